' Handles the events of a form that records consumed items for a production order, working against
' an ADO connection and shared state in Variaveis. The substitute product box is checked in its
' Validating handler: the typed value must not be the item being produced, and it must match a
' material by code, barcode or identification that belongs to the current branch. The toolbar
' buttons send configured keystrokes rather than calling actions directly. Double-clicking a grid
' records the selected row in Linha_Atual or Linha_Atual_Produzido and
' Variaveis.Codigo_Pesquisado, then calls Localizar. Lookup forms are opened only after
' Variaveis.frm_Nome or frm_Chamou has been set to identify this form.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Ordem_Producao_Terceiros_Consumo
    Inherits System.Windows.Forms.Form

    Private Sub txt_Produto_Substituto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto_Substituto.Validating
        Dim Rst As Recordset = Nothing
        Try

            ' An empty box clears the description and passes validation without any database
            ' access.
            If txt_Produto_Substituto.Text = "" Then
                lbl_Produto_Substituto.Text = ""
                Exit Sub
            End If

            ' When the box holds exactly Variaveis.txt_DescCampo, the handler leaves both the text
            ' and the label untouched.
            If txt_Produto_Substituto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric input is looked up. Non-numeric text clears the label but does not
            ' cancel validation, so that text stays in the box.
            If IsNumeric(txt_Produto_Substituto.Text) = True Then
                ' A count above zero means the typed code is already a produced product for this
                ' entry and item. ed_Entrada and ed_Item_Producao are placed into the condition
                ' unquoted, so they must hold numbers; otherwise the query fails and the Catch
                ' below cancels validation.
                If Busca_Count("TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", "CD_ENTRADA = " & ed_Entrada.Text & " AND CD_MATERIAL  = " & txt_Produto_Substituto.Text & " AND CD_ITEM = " & ed_Item_Producao.Text) > 0 Then

                    MsgBox("Código do Produto não pode ser Igual ao Produto Produzido.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    txt_Produto_Substituto.Text = ""
                    lbl_Produto_Substituto.Text = ""
                    ' Cancelling keeps focus on the cleared box so the user must enter another
                    ' code.
                    e.Cancel = True

                    Exit Sub

                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Rst = New RecordsetClass
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives an accurate RecordCount, which the empty-result
                    ' checks below depend on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed value is matched against the code, the barcode and the
                    ' identification. CD_FILIAL_MATERIAL holds a semicolon-separated branch list,
                    ' or NULL for all branches. With Codigo_Filial 3, the lists "3", "1;3", "3;7"
                    ' and "1;3;7" match through the four patterns, while "13" or "31" do not.
                    Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto_Substituto.Text &
                            " OR CD_CODBARRA = '" & txt_Produto_Substituto.Text &
                            "' OR CD_IDENTIFICACAO = '" & txt_Produto_Substituto.Text &
                        "') AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    ' The second lookup runs only when the flag is set and the first lookup found
                    ' nothing. The open recordset (State 1) is closed first so that the same
                    ' object can be reopened.
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True AndAlso .RecordCount = 0 Then

                        If .State = 1 Then
                            .Close()
                        End If

                        ' The fragment from Get_Materiais_Codigo_Identificacao is spliced inside
                        ' the OR group, just before its closing parenthesis, so the branch filter
                        ' still applies to every alternative.
                        Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto_Substituto.Text &
                                " OR CD_CODBARRA = '" & txt_Produto_Substituto.Text &
                                "' OR CD_IDENTIFICACAO = '" & txt_Produto_Substituto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto_Substituto.Text, False, False) & ") " &
                            "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty

                    End If

                    ' When neither lookup finds a row, an error icon is shown and focus stays on
                    ' the box.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Substituto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' The box is overwritten with CD_MATERIAL, so a barcode or identification
                        ' typed by the user becomes the material code.
                        txt_Produto_Substituto.Text = .Fields("CD_MATERIAL").Value
                        lbl_Produto_Substituto.Text = .Fields("DS_MATERIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto_Substituto, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    ' Clearing the reference after closing means Fechar_Recordset in the Catch
                    ' only receives a recordset that is still live.
                    Rst = Nothing
                End With
            Else
                lbl_Produto_Substituto.Text = ""
            End If

        Catch ex As Exception

            ' Any failure, including malformed SQL, releases the recordset, keeps focus on the box
            ' and reports the error with the handler name.
            Fechar_Recordset(Rst)
            e.Cancel = True

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Produto_Substituto_Click(sender As Object, e As EventArgs) Handles btn_Produto_Substituto.Click
        Try

            ' The "_Substituto" suffix distinguishes this search from the plain Me.Name that the
            ' history button sets.
            Variaveis.frm_Nome = Me.Name & "_Substituto"
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try

            ' Busca_Descricao_Tecla turns the configured key code into a key name. The braces form
            ' SendKeys syntax for a named key, so the click produces the same keystroke the user
            ' could press. Every toolbar button below follows this pattern with its own Variaveis
            ' key.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try

            ' The information button sends the key stored in Variaveis.Cd_InfoTab.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_NrQuantidade_Apontada_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Apontada.GotFocus
        ComFocus(Me, txt_NrQuantidade_Apontada, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_Apontada_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Apontada.LostFocus
        SemFocus(Me, txt_NrQuantidade_Apontada, 1)
    End Sub

    Private Sub txt_NrQuantidade_Apontada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Apontada.KeyPress
        ' The typed character is replaced by whatever the filter returns. NumerosD also receives
        ' the current text of the active control, which is this box while it has focus, and is
        ' used when the unit is not whole-numbered. Numeros sees only the character.
        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_Apontada_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Apontada.Validating
        Try
            If txt_NrQuantidade_Apontada.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos runs before CDbl. If the text still cannot be converted, the
            ' exception is reported but validation is not cancelled.
            Call Formata_Campos(True)

            ' The error icon is cleared only for a positive quantity. Zero or a negative value
            ' leaves any existing icon in place.
            If CDbl(txt_NrQuantidade_Apontada.Text) > 0 Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Apontada, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try

            ' The configured search key opens the product search by reusing the button's click
            ' handler.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            ' Codigo_Pesquisado and Linha_Atual are both set before Localizar is called.
            If dgv_Detalhamento.RowCount > 0 Then
                Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Localizar()
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub dgv_Produtos_Produzido_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Produtos_Produzido.DoubleClick
        Try

            If dgv_Produtos_Produzido.RowCount > 0 Then
                ' Novo(0) runs before the header labels are filled, so whatever it resets cannot
                ' overwrite the produced item just selected.
                Call Novo(0)

                Linha_Atual_Produzido = dgv_Produtos_Produzido.CurrentRow.Index

                ed_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells("CD_ITEM_PRODUZIR").Value
                lbl_Cod_Produto_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value
                lbl_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value & " - " &
                                         dgv_Produtos_Produzido.CurrentRow.Cells("DS_MATERIAL_PRODUZIR").Value
            End If

            ' The item grid is reloaded even when the produced-products grid is empty. Its current
            ' row is then loaded automatically, in the same way as a double-click on the detail
            ' grid.
            Call Carrega_Grid_Itens()

            If dgv_Detalhamento.RowCount > 0 Then
                Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Localizar()
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_NrQuantidade_Apontada_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade_Apontada.KeyDown
        ' F5 opens the stock-lot lookup with frm_Chamou naming this form as the caller.
        If e.KeyCode = Keys.F5 Then
            Variaveis.frm_Chamou = Me.Name

            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If

        ' Enter saves only when Ctrl is not the modifier, and only after confirmation.
        ' vbDefaultButton2 makes No the default answer, so a second Enter does not save by
        ' accident.
        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Enter Then
                If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                    Call Gravar(0)
                End If
            End If
        End If
    End Sub


    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when lbl_ID holds a number, that is, once a record has an
        ' identifier.
        If IsNumeric(lbl_ID.Text) = True Then

            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try

            ' Item deletion also goes through the configured keystroke instead of a direct call.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub


    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try

            Variaveis.frm_Nome = Me.Name

            ' After the multiple-deletion form is called, the item grid, the current item and the
            ' totals are reloaded in that order. Novo(2) then resets the entry fields.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            Call Carrega_Grid_Itens()

            Call Atualiza_Item()

            Call Carrega_Totais_Itens()

            Novo(2)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

End Class
