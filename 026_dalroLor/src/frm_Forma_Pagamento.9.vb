' Maintains a payment method's list of day intervals in TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS,
' keyed by the code shown in lbl_Cod, and wires the focus, key and validation handlers for the
' other fields on the form. Intervals are added one at a time or generated as an evenly spaced
' series, and removed through the grid's "Remover" column. After each change
' Carrega_Grid_Intervalos reloads the grid from the database. A removal renumbers the items first
' through Atualiza_Numero_Intervalos, so CD_ITEM stays 1..n, which the single-add path relies on
' when it takes the grid row count plus one as the next item number. Both add paths call Gravar(0)
' first when lbl_Cod is not yet numeric, so intervals are only written once the payment method has
' a saved code, and every handler routes exceptions to Trata_Erros with its own method name.
Partial Public Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

#Region " Intervalos "
    ''' <summary>
    ''' Reacts only to clicks in the X_EXCLUIR column, which the load query fills with the constant
    ''' text "Remover". Clicks in any other column skip the delete and only reset the status text.
    ''' </summary>
    Private Sub dgv_Intervalos_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Intervalos.CellContentClick
        Try
            If dgv_Intervalos.RowCount <= 0 Then Exit Sub

            If dgv_Intervalos.Columns(e.ColumnIndex).Name = "X_EXCLUIR" Then
                ' The prompt shows the NR_DIAS of the current row. Answering No leaves the handler
                ' at once, so the status text is left unchanged.
                If MsgBox("Confirma Remover Intervalo " & dgv_Intervalos.CurrentRow.Cells("NR_DIAS").Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Intervalo."
                ' DoEvents lets the status label repaint before the blocking DELETE runs on the
                ' shared connection.
                System.Windows.Forms.Application.DoEvents()

                With ConexaoBd.CnBanco
                    ' The delete filters on both CD_ITEM and CD_FORMA_PAGAMENTO because item
                    ' numbers restart at 1 for every payment method. It reads the row from
                    ' CurrentRow, so it assumes the clicked row is the current one.
                    .Execute("DELETE FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE CD_ITEM = " & dgv_Intervalos.CurrentRow.Cells("CD_ITEM").Value & " AND CD_FORMA_PAGAMENTO = " & lbl_Cod.Text)
                End With

                ' Renumbering comes before the reload so the grid shows the compacted numbers. For
                ' example, deleting item 2 of 1,2,3 turns item 3 into 2, and the next single add
                ' then gets RowCount+1 = 3 without colliding.
                Call Atualiza_Numero_Intervalos()
                Call Carrega_Grid_Intervalos()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds dgv_Intervalos to a fresh DataSet and BindingSource on every call, showing the
    ''' intervals of the payment method in lbl_Cod. It then resets the two entry boxes to 0.
    ''' </summary>
    Private Sub Carrega_Grid_Intervalos()
        Try
            ' A code that is not numeric, such as an unsaved record, is cleared and the grid keeps
            ' whatever it last showed.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = ""
                Exit Sub
            End If
            Dim ds_Pesquisa As New DataSet
            Dim bs_Dados As New BindingSource
            ' The ORDER BY CD_ITEM matches the order used when renumbering. The constant X_EXCLUIR
            ' column gives every row a "Remover" cell that the click handler recognises by column
            ' name.
            Dim strSQL As String = "SELECT CD_ITEM, " &
                                   "CD_FORMA_PAGAMENTO, " &
                                   "NR_DIAS, " &
                                   "NR_DIAS_LIMITE, " &
                                   "'Remover' AS X_EXCLUIR " &
                                   "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " &
                                   "WHERE (CD_FORMA_PAGAMENTO = " & lbl_Cod.Text & ") " &
                                   "ORDER BY CD_ITEM"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Intervalos da Forma de Pagamento."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)
            ' The table name passed here must match the one read back on the DataMember line, or
            ' the Tables lookup finds nothing.
            Call Set_Data_Pesquisa(strSQL, ds_Pesquisa, "TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", 0)

            bs_Dados.DataSource = ds_Pesquisa
            bs_Dados.DataMember = ds_Pesquisa.Tables("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS").TableName
            dgv_Intervalos.DataSource = bs_Dados

            If dgv_Intervalos.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Clears the default selection on the first row so no interval looks picked after
                ' a reload.
                dgv_Intervalos.Rows(0).Selected = False
            End If

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

            ' Both add handlers end with this reload, so the entry boxes return to 0 after each
            ' successful insert.
            txt_NrDias.Text = 0
            txt_NrDias_Limite.Text = 0

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites CD_ITEM for the current payment method to 1,2,3… in the existing CD_ITEM order,
    ''' closing the gaps left by removals.
    ''' </summary>
    Private Sub Atualiza_Numero_Intervalos()
        Try
            Dim rs_Grupo As New ADODB.Recordset
            Dim strSQL As String = ""
            With rs_Grupo
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives a usable RecordCount and keeps the snapshot of rows
                ' stable while the UPDATEs run through the same connection.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                strSQL = "SELECT * FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = " & lbl_Cod.Text & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Grupo, strSQL)
                strSQL = ""
                If .RecordCount > 0 Then
                    Dim contador As Integer = 1
                    .MoveFirst()
                    Do While Not .EOF

                        ' Rows are visited in ascending CD_ITEM order, so with distinct positive
                        ' item numbers the counter never exceeds the old value and never hits a
                        ' row not yet visited. For example, items 1,3,5 become 1,2,3.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS SET CD_ITEM = " & contador & " WHERE (CD_FORMA_PAGAMENTO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        contador += 1
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With
            rs_Grupo = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub btn_Copiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub
    ''' <summary>
    ''' Also serves txtTabelaContabil. The typed key is replaced by the character whose code
    ''' NumerosP returns for it.
    ''' </summary>
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress, txtTabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' Pressing the key whose code is held in Cd_Campo_Pesq opens the same entity search as
            ' the button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Entidade_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' When the text equals txt_DescCampo, validation is skipped entirely. The same guard
            ' appears in every Validating handler here.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                System.Windows.Forms.Application.DoEvents()

                Dim rs_Pesquisa As New ADODB.Recordset
                Dim strSQL As String = ""
                With rs_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Only DS_ENTIDADE from the result is shown on the form.
                    strSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Pesquisa, strSQL)
                    strSQL = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the validation keeps focus in the field until the user types
                        ' an existing code or a non-numeric value.
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs_Pesquisa = Nothing
            Else
                ' Empty or non-numeric text is accepted. It clears both the entity description and
                ' the error icon.
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            ' Sets frm_Nome to this form's name before opening the entity search form.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrAdministradora_TEF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrAdministradora_TEF.GotFocus
        Call ComFocus(Me, txt_PrAdministradora_TEF, "Percental Administrador Cartão Crédito.", 0)
    End Sub
    Private Sub txt_PrAdministradora_TEF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrAdministradora_TEF.LostFocus
        Call SemFocus(Me, txt_PrAdministradora_TEF, 1)
    End Sub
    Private Sub txt_PrAdministradora_TEF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrAdministradora_TEF.KeyPress
        ' NumerosD receives the active control's current text along with the key, so its result
        ' can depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrAdministradora_TEF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrAdministradora_TEF.Validating
        Try
            If txt_PrAdministradora_TEF.Text = txt_DescCampo Then Exit Sub

            ' After each accepted edit of the percentage, Formata_Campos is run again.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrMarkup_Tabela_Preco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMarkup_Tabela_Preco.GotFocus
        Call ComFocus(Me, txt_PrMarkup_Tabela_Preco, "Percental Adicional Reajuste Tabela de Preço por Markup.", 0)
    End Sub
    Private Sub txt_PrMarkup_Tabela_Preco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMarkup_Tabela_Preco.LostFocus
        Call SemFocus(Me, txt_PrMarkup_Tabela_Preco, 1)
    End Sub
    Private Sub txt_PrMarkup_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMarkup_Tabela_Preco.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrMarkup_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMarkup_Tabela_Preco.Validating
        Try
            If txt_PrMarkup_Tabela_Preco.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDia_Padrao_Vencimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDia_Padrao_Vencimento.GotFocus
        Call ComFocus(Me, txt_NrDia_Padrao_Vencimento, "Dia Padrão de Vencimento.", 0)
    End Sub
    Private Sub txt_NrDia_Padrao_Vencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDia_Padrao_Vencimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDia_Padrao_Vencimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDia_Padrao_Vencimento.LostFocus
        Call SemFocus(Me, txt_NrDia_Padrao_Vencimento, 1)
    End Sub
    Private Sub txt_NrDia_Padrao_Vencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDia_Padrao_Vencimento.Validating
        Try
            If txt_NrDia_Padrao_Vencimento.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text becomes 0. The next line caps the value at 30 through VB's implicit
            ' string-to-number comparison, so "45" becomes 30.
            If Not IsNumeric(txt_NrDia_Padrao_Vencimento.Text) Then txt_NrDia_Padrao_Vencimento.Text = 0
            If txt_NrDia_Padrao_Vencimento.Text > 30 Then txt_NrDia_Padrao_Vencimento.Text = 30

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDia_Padrao_Virada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDia_Padrao_Virada.GotFocus
        ' Uses the same hint text as the due-day field.
        Call ComFocus(Me, txt_NrDia_Padrao_Virada, "Dia Padrão de Vencimento.", 0)
    End Sub
    Private Sub txt_NrDia_Padrao_Virada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDia_Padrao_Virada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDia_Padrao_Virada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDia_Padrao_Virada.LostFocus
        Call SemFocus(Me, txt_NrDia_Padrao_Virada, 1)
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' Looks up an existing payment method by the typed code. A hit loads it through Localizar; a
    ''' miss resets the form, because this box is only used for searching.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                Dim rs_Pesquisa As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                Dim strSQL As String = ""
                With rs_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    strSQL = "SELECT CD_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Pesquisa, strSQL)
                    strSQL = ""
                    If .RecordCount > 0 Then
                        ' The found code is stored in Codigo_Pesquisado before Localizar is
                        ' called.
                        Codigo_Pesquisado = .Fields("CD_FORMA_PAGAMENTO").Value
                        Call Localizar()
                    Else
                        ' For a code that does not exist, the user is told, focus moves to
                        ' txt_FrPagto if it is enabled, the search box is cleared and Novo(0) is
                        ' called. The typed number is not kept as the new record's code.
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
                rs_Pesquisa = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Adds one interval with the days and limit typed into the entry boxes.
    ''' </summary>
    Private Sub btn_Adicionar_Intervalo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Adicionar_Intervalo.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                ' Gravar(0) tries to save the payment method first. If lbl_Cod is still not
                ' numeric afterwards, the save did not produce a code and the add is abandoned.
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    MsgBox("A Forma de Pagamento ainda não Foi Salva", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Non-numeric days or limit ends the handler silently, with no message.
            If Not IsNumeric(txt_NrDias.Text) Then Exit Sub
            If Not IsNumeric(txt_NrDias_Limite.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Intervalo Existe."
            System.Windows.Forms.Application.DoEvents()

            ' Duplicates are checked on NR_DIAS only, within this payment method. An existing
            ' 30-day interval blocks another 30 whatever its limit.
            If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", "NR_DIAS = " & CDbl(txt_NrDias.Text) & " AND CD_FORMA_PAGAMENTO = " & lbl_Cod.Text) > 0 Then
                MsgBox("Já Existe um Intervalo com o Código Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Intervalos da Forma de Pagamento."
            System.Windows.Forms.Application.DoEvents()

            With ConexaoBd.CnBanco
                ' The new CD_ITEM is the grid row count plus one. This relies on the grid being
                ' loaded and the items being numbered 1..n, so 3 rows give item 4.
                .Execute("INSERT INTO DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " &
                         "(     CD_ITEM, " &
                         "                               CD_FORMA_PAGAMENTO, " &
                         "     NR_DIAS, " &
                         "                         NR_DIAS_LIMITE)" &
                         "VALUES " &
                         "                                               (" & dgv_Intervalos.RowCount + 1 & ", " &
                         lbl_Cod.Text & ", " &
                         CDbl(txt_NrDias.Text) & ", " &
                         CDbl(txt_NrDias_Limite.Text) & ")")
            End With

            Call Carrega_Grid_Intervalos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Generates a series of intervals spaced by the typed number of days, all sharing the same
    ''' limit.
    ''' </summary>
    Private Sub btn_Adicionar_Intervalo_Multiplo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Adicionar_Intervalo_Multiplo.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    MsgBox("A Forma de Pagamento ainda não Foi Salva", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Runs only on an empty list, so the generated item numbers 1..n cannot clash with
            ' existing rows.
            If dgv_Intervalos.RowCount > 0 Then
                MsgBox("Já Existem Intervalos Informados!" & vbCrLf & "Não é Possível Informar Intervalos Múltiplos.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' A missing or non-numeric limit defaults to 0 instead of stopping the handler.
            If Not IsNumeric(txt_NrDias_Limite.Text) Then txt_NrDias_Limite.Text = 0
            If Not IsNumeric(txt_NrDias.Text) Then
                MsgBox("Número de Dias para Intevalo Inválido!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If txt_NrDias.Text <= 0 Then
                MsgBox("Número de Dias para Intevalo deve ser Maior que Zero!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' The count must be numeric and at most 240. A count of 0 or less passes these checks,
            ' but the loop then runs no times and only the grid is reloaded.
            Dim strVariavel As String = InputBox("Digite o Número de Intervalos a Gerar: ", "Número de Intervalos")
            If Not IsNumeric(strVariavel) Then
                MsgBox("Número de Intervalos Inválido!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            ElseIf strVariavel > 240 Then
                MsgBox("Número Máximo de Intervalos Permitido Excedido!" & vbCrLf & "Máximo de Intervalos Permitido: 240", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The first interval equals the step itself.
            Dim strDias As Long = txt_NrDias.Text
            ' The string count converts implicitly to the loop's upper bound. The loop index i
            ' becomes each row's CD_ITEM.
            For i As Integer = 1 To strVariavel

                frm_Principal.st_Status.Text = "Aguarde... Gravando Intervalo [" & i & "]."
                System.Windows.Forms.Application.DoEvents()

                With ConexaoBd.CnBanco
                    .Execute("INSERT INTO DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " &
                             "(     CD_ITEM, " &
                             "         CD_FORMA_PAGAMENTO, " &
                             "     NR_DIAS, " &
                             "              NR_DIAS_LIMITE)" &
                             "VALUES " &
                             "                                               (" & i & ", " &
                             lbl_Cod.Text & ", " &
                             strDias & ", " &
                             CDbl(txt_NrDias_Limite.Text) & ")")
                End With

                ' Adds the step after each insert. For example, a step of 30 with count 3 inserts
                ' items 1,2,3 with 30, 60 and 90 days.
                strDias = strDias + txt_NrDias.Text
            Next

            Call Carrega_Grid_Intervalos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ' Sets the focus hint for the currency code box; its LostFocus handler below calls
        ' SemFocus with mode 1, as the other boxes do.
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub
    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub

End Class
