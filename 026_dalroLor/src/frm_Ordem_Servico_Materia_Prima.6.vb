' Handles the material fields of a service-order item: it checks the typed or searched material
' code, fills in its description, unit, weight index and average cost, and keeps the value and
' quantity boxes formatted and converted. Several handlers share form-level state:
' Nr_Indice_Calculo_Peso_Produto, X_Unidade_Inteira, Codigo_Pesquisado, Linha_Atual and frm_Nome,
' which is set to this form's name before each search window opens. Toolbar buttons do no work of
' their own; they send the matching shortcut key so that the form's keyboard handling does it.
' Double-clicking a grid loads the chosen row through Localizar.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports calviFen.Global.Bibliotecas

Partial Public Class frm_Ordem_Servico_Materia_Prima
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides in stages: an empty box shows an error, text equal to txt_DescCampo is skipped, a
    ''' number is looked up in SEL_MATERIAIS, and anything else opens the material search window.
    ''' Only the "no product" result sets e.Cancel, so that is the only case where focus is held in
    ''' the box.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' The error icon is shown but e.Cancel is not set, so the user can still leave the
            ' empty field.
            If txt_Produto.Text = "" Then : Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft) : Exit Sub : End If

            ' When the box still holds the txt_DescCampo text, no lookup is done and
            ' Formata_Campos is not reached either.
            If txt_Produto.Text = txt_DescCampo Then : Exit Sub : End If

            If IsNumeric(txt_Produto.Text) Then
                Dim rs As ADODB.Recordset
                Dim Sql As String

                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                rs = New ADODB.Recordset
                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives a real RecordCount after opening, which the
                    ' zero-row checks below depend on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The typed text is matched as material code, barcode or identification code,
                    ' and the row must be a non-service, active material. The branch filter
                    ' accepts NULL, an exact match or a member of a semicolon list: with
                    ' Codigo_Filial "3", the value "1;3;5" matches '%;3;%', "3;7" matches '3;%',
                    ' and "13" matches none of the four patterns.
                    Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, NR_INDICE_CALCULO_QUANTIDADE_PESO, VL_VENDA " _
                        & "FROM DBO.SEL_MATERIAIS " _
                        & "WHERE (X_SERVICO = 0) " _
                        & "AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') " _
                        & "AND (X_ATIVO = 1) " _
                        & "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                    ' The Finally releases the recordset even when opening it or reading its
                    ' fields throws, and the outer Catch then reports the error.
                    Try
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                    Sql = ""

                    'Se Código de Identificação estiver Ligado, pesquisa Também na Tabela de Barras de Materiais
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                        ' The wider search only runs when the first query found nothing. The open
                        ' recordset is closed first because the same rs object is reopened with
                        ' the new query.
                        If .RecordCount = 0 Then
                            If .State = 1 Then : .Close() : End If

                            ' The text from Get_Materiais_Codigo_Identificacao is placed inside
                            ' the OR group, before its closing parenthesis, so it must be either
                            ' empty or begin with further OR conditions for the statement to stay
                            ' valid.
                            Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, NR_INDICE_CALCULO_QUANTIDADE_PESO, VL_VENDA " _
                                & "FROM DBO.SEL_MATERIAIS " _
                                & "WHERE (X_SERVICO = 0) " _
                                & "AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") " _
                                & "AND (X_ATIVO = 1) " _
                                & "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                            Sql = ""
                        End If
                    End If

                    ' Reached after one or both queries, whichever ran last.
                    If .RecordCount = 0 Then
                        ' Setting e.Cancel keeps focus in the code box until a valid code is
                        ' entered.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                    Else
                        ' This index is stored at form level so that later quantity and weight
                        ' calculations can read it.
                        Nr_Indice_Calculo_Peso_Produto = CDbl(.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                        ' Replaces a typed barcode or identification code with the real
                        ' CD_MATERIAL. Every later call in this method that reads txt_Produto.Text
                        ' therefore works with the material code.
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value

                        'Unidade Inteira
                        X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                        ' Runs after X_Unidade_Inteira is set, so the conversion sees the unit
                        ' rule of the product just loaded.
                        Call Conversao_Unidade()

                        ' The unit value defaults to the branch's average cost, overwriting
                        ' whatever was typed before.
                        txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)

                        ' An empty message clears any earlier error icon on the code box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Runs whether or not a product was found, passing the current code so the lot
                    ' controls can be set to match.
                    _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, Label16, txtLote, lbl_Lote, btnLote, False)
                    ' The explicit Close runs only on success; Fechar_Recordset in the Finally
                    ' covers both the success and the failure paths.
                    .Close()
                    Finally
                        Fechar_Recordset(rs)
                    End Try
                End With

                rs = Nothing
            Else                '' Não achou o código e dá um Duplo click no Código, chama a tela para pesquisar o Produto requisitado
                If txt_Produto.Text <> String.Empty Then
                    frm_Nome = Me.Name
                    ' txt_Produto is read again right after this call, so any code placed in it by
                    ' the search window is the one that gets loaded.
                    Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                    ' If no numeric code came back, the item fields are reset and an error is
                    ' shown. Focus is not held here.
                    If Not IsNumeric(txt_Produto.Text) Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        txt_VlUnitario.Text = "0,00"
                        lbl_Unidade.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' Only the weight index is fetched here, using the same filter as the main
                        ' query. The description and unit labels are not filled on this path.
                        Nr_Indice_Calculo_Peso_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_INDICE_CALCULO_QUANTIDADE_PESO",
                                                                            "DBO.SEL_MATERIAIS",
                                                                            "(X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') " _
                                                                          & "AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')",
                                                                            "", "")

                        'Unidade Inteira
                        X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                        Call Conversao_Unidade()

                        txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)
                    End If
                Else
                    lbl_Produto.Text = ""
                    txt_VlUnitario.Text = "0,00"
                    lbl_Unidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Formatting runs on every path that did not leave early at the empty-code or
            ' txt_DescCampo checks.
            Call Formata_Campos()
        Catch ex As Exception
            ' The error text includes the handler's name so the message shows which event failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Also reached from txt_Produto_KeyDown. After the search window, the unit rule, the
    ''' conversion and the average cost are refreshed even when no numeric code was chosen. The
    ''' weight index is refreshed only when a numeric code was chosen.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            'Unidade Inteira
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

            If IsNumeric(txt_Produto.Text) Then
                Nr_Indice_Calculo_Peso_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_INDICE_CALCULO_QUANTIDADE_PESO",
                                                              "DBO.SEL_MATERIAIS",
                                                              "(X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') " _
                                                            & "AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')",
                                                              "", "")
            End If

            Call Conversao_Unidade()

            txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ' Busca_Descricao_Tecla gives the key name for the configured shortcut, and the braces
        ' make SendKeys treat it as a named key. For example, a return of "F2" would send "{F2}".
        ' Every toolbar button below follows this same pattern with its own shortcut code.
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try : SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus
        Call ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)

        Call Formata_Campos()

        ' Only a positive value clears the error icon; a zero leaves any existing icon in place.
        If txt_VlUnitario.Text > 0 Then : Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft) : End If
    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' NumerosD receives the key code and the current text of the active control, and its
        ' return value becomes the character actually typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.LostFocus
        Call SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    Private Sub txt_VlUnitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlUnitario.Validating
        Try
            If txt_VlUnitario.Text = txt_DescCampo Then : Exit Sub : End If
            ' Text that is not a number becomes 0, so the comparison with zero below always
            ' compares a number.
            If Not IsNumeric(txt_VlUnitario.Text) Then : txt_VlUnitario.Text = 0 : End If

            Call Formata_Campos()
            If txt_VlUnitario.Text > 0 Then : Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft) : End If

            ' The conversion is recomputed each time the unit value is validated.
            Call Conversao_Unidade()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' X_Unidade_Inteira, set when the product is loaded, chooses the key filter. NumerosD is
        ' used for fractional units, and Numeros, which does not get the current text, is used for
        ' whole-number units.
        If X_Unidade_Inteira = False Then : e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
        Else : e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            If txt_NrQuantidade.Text = txt_DescCampo Then : Exit Sub : End If

            Call Formata_Campos()
            ' As with the unit value, only a positive quantity clears the error icon; the
            ' conversion is then recomputed.
            If txt_NrQuantidade.Text > 0 Then : Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft) : End If

            Call Conversao_Unidade()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub ed_VlTotal_GotFocus(sender As Object, e As EventArgs) Handles ed_VlTotal.GotFocus
        Try : Call ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub ed_VlTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_VlTotal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub ed_VlTotal_LostFocus(sender As Object, e As EventArgs) Handles ed_VlTotal.LostFocus
        Call SemFocus(Me, ed_VlTotal, 1)
    End Sub

    Private Sub ed_VlTotal_Validating(sender As Object, e As CancelEventArgs) Handles ed_VlTotal.Validating
        Try
            ' Only reformats; the total does not trigger a unit conversion.
            If ed_VlTotal.Text = txt_DescCampo Then : Exit Sub : End If
            Call Formata_Campos()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The configured search key opens the same search as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then : Call btn_Produto_Click(sender, e) : End If
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    ''' <summary>
    ''' Loads the linked product from the current row, then reloads the item grid and opens its
    ''' current item.
    ''' </summary>
    Private Sub dgv_Produtos_Vinculado_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Produtos_Vinculado.DoubleClick
        Try
            If dgv_Produtos_Vinculado.RowCount > 0 Then
                ' Novo(0) is called before any field is filled from the selected row.
                Call Novo(0)

                ' The row index is kept in Linha_Atual_Vinculado so that other handlers can find
                ' the linked row again.
                Linha_Atual_Vinculado = dgv_Produtos_Vinculado.CurrentRow.Index
                ed_Item_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value
                ed_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_MATERIAL_VINCULADO").Value
                lbl_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("DS_MATERIAL_VINCULADO").Value
                ' ed_Item gets the same CD_ITEM_VINCULADO value as ed_Item_Vinculado.
                ed_Item.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value
            End If

            ' The item grid is reloaded even when the linked grid has no rows.
            Call Carrega_Grid_Itens()

            '' Verifica se existe itens cadastrados
            If dgv_Detalhamento.RowCount > 0 Then
                ' The grid's current row after reloading decides which item Localizar opens.
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar()
            End If

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            With dgv_Detalhamento
                ' The scroll position is saved before Localizar runs so the grid can be put back
                ' where it was.
                iTopRow = .FirstDisplayedScrollingRowIndex

                If dgv_Detalhamento.RowCount <= 0 Then : Exit Sub : End If

                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Call Localizar()

                ' The top row and selection are restored by index. This relies on Linha_Atual
                ' still being inside the grid after Localizar.
                .FirstDisplayedScrollingRowIndex = iTopRow
                dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            End With
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Informações Adicionais do Produto.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txtLote_GotFocus(sender As Object, e As EventArgs) Handles txtLote.GotFocus
        Call ComFocus(Me, txtLote, "Informações do Lote.", 0)
    End Sub

    Private Sub txtLote_LostFocus(sender As Object, e As EventArgs) Handles txtLote.LostFocus
        Call SemFocus(Me, txtLote, 1)
    End Sub

    Private Sub txtAlmoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txtAlmoxarifado.GotFocus
        Call ComFocus(Me, txtAlmoxarifado, "Informações do Almoxarifado.", 0)
    End Sub

    Private Sub txtAlmoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txtAlmoxarifado.LostFocus
        Call SemFocus(Me, txtAlmoxarifado, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' Pressing Enter in the notes box asks for confirmation before saving.
            ' vbDefaultButton2 makes "No" the default answer, so an extra Enter does not save.
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then

                ' A numeric order number means the order already exists, so it is checked for a
                ' linked fiscal receipt. New orders skip this check.
                If IsNumeric(ed_Ordem.Text) Then
                    Dim NrNotaFiscal As String = ""

                    NrNotaFiscal = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV_OS = " & ed_Ordem.Text, "", "")

                    ' With a receipt number found, saving is blocked and the order is reloaded
                    ' through Localizar, which drops the unsaved edits shown on screen.
                    If IsNumeric(NrNotaFiscal) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & NrNotaFiscal, vbExclamation, My.Application.Info.Title)

                        If IsNumeric(ed_Ordem.Text) Then
                            Codigo_Pesquisado = ed_Ordem.Text
                            Call Localizar()
                        End If
                        Exit Sub
                    End If
                End If

                ' Gravar(0) is reached only after the user confirms and no linked receipt is
                ' found.
                Call Gravar(0)
            End If
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history search opens only when lbl_ID holds a number, meaning a record is loaded.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Unidade_Conversao_GotFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Conversao.GotFocus
        Call ComFocus(Me, txt_Unidade_Conversao, "Código da Unidade.", 0)
    End Sub

    Private Sub txt_Unidade_Conversao_LostFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Conversao.LostFocus
        Call SemFocus(Me, txt_Unidade_Conversao, 1)
    End Sub

    Private Sub txt_Unidade_Conversao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Unidade_Conversao.KeyDown
        Try
            ' The search key on the conversion-unit box runs the same handler as its search
            ' button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then : Call btn_Unidade_Conversao_Click(sender, e) : End If
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) : End Try
    End Sub

End Class
