' Event handlers for the item-entry part of the requisition form: picking a product, entering
' price, quantity and discount, and checking the lot and conversion-unit codes. The product search
' sets shared flags that later handlers read: X_Unidade_Inteira chooses how quantity keystrokes
' are filtered, and X_Produto_Promocao blocks any discount. The discount value and discount
' percentage are kept in step with ed_VlTotal, and DescontoDigitado records which of the two was
' derived from the other. Lot and unit codes are checked against the database through ADODB
' recordsets, and a code that matches no record cancels validation so focus stays in the box. Most
' Validating handlers exit early when the field text equals txt_DescCampo, so no formatting or
' recalculation runs in that case.
Imports ADODB
Imports Microsoft.Win32
Imports Microsoft.Win32.SafeHandles
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Utilitarios
Imports Message = System.Windows.Forms.Message
Imports Mivorio.Empresarial.Negocios
Imports System.Data.SqlClient
Imports System.Reflection
Imports dalroLor.frm_PrincipalInternoNovo
Imports Mivorio.Empresarial.Repositorio


Partial Public Class frm_Requisicao_Itens
    Inherits Form

    ''' <summary>
    ''' Opens one of two product searches, chosen by X_Gravar_Item_Requisicao_Pesquisa. In the first
    ''' search mode, items are recorded from the search itself, so this form only clears the product
    ''' box and reloads the grid and totals. In the other mode, a single product is picked, and its
    ''' stock, price and promotion are then loaded into the fields.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs)
        Try
            ' frm_Nome is shared state that is set to this form's name before a search opens, as
            ' the lot and history handlers also do.
            frm_Nome = Name

            If X_Gravar_Item_Requisicao_Pesquisa Then
                Centra_Pesquisa(frm_PesqMateriais_Gravar_Itens, "frm_PesqMateriais_Gravar_Itens", False, False)

                ' Focus is moved before the box is cleared, and only if the box is enabled,
                ' because Focus on a disabled control does nothing.
                If txt_Produto.Enabled Then
                    txt_Produto.Focus()
                End If

                txt_Produto.Text = ""

                Carrega_Grid_Itens()
                Carrega_Totais_Itens()
            Else
                ' The flag is read once the search returns. Clearing it first stops a True value
                ' left over from an earlier search from counting as a new selection.
                X_Retornou_Pesquisa_Produto = False
                Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                If X_Retornou_Pesquisa_Produto = True Then

                    Dim X_Ds_Estoque_Produto = New DataSet
                    X_Ds_Estoque_Produto = Get_Estoque_Produto(txt_Produto.Text, CStr(Codigo_Filial), "")

                    ' The message is appended only when the query returned a table with at least
                    ' one row; otherwise lbl_Estoque is left as it was.
                    If X_Ds_Estoque_Produto.Tables.Count > 0 Then
                        If X_Ds_Estoque_Produto.Tables(0).Rows.Count > 0 Then
                            ' The text is appended to the label rather than replacing it. The
                            ' allowed stock is the available stock minus pending requisitions,
                            ' shown with seven decimals; for example, 120 in stock and 20 pending
                            ' gives 100.0000000.
                            lbl_Estoque.Text = lbl_Estoque.Text & "  Estoque Disponível: " & X_Ds_Estoque_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString &
                                                                   "   Requisições Pendentes: " & X_Ds_Estoque_Produto.Tables(0).Rows(0)("NR_QUANTIDADE_REQUISICAO").ToString & "  Estoque Permitido: " & Format(CDbl(X_Ds_Estoque_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) - CDbl(X_Ds_Estoque_Produto.Tables(0).Rows(0)("NR_QUANTIDADE_REQUISICAO").ToString()), "#,#######0.0000000")
                        End If
                    End If

                    ' This result decides whether txt_NrQuantidade_KeyPress filters keys with
                    ' Numeros or with NumerosD.
                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                    ' The branch price-table lookup receives the current unit price and the
                    ' requisition's issue date, and its result becomes the new unit price.
                    txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", "", frm_Requisicao.txt_DtEmissao.Text, "")

                    ' The promotion lookup runs only for the operation at index 0 of the combo,
                    ' and it can overwrite the table price. Through its other arguments it also
                    ' feeds X_Produto_Promocao and the promotion message and discount values.
                    If frm_Requisicao.cmb_Operacao.SelectedIndex = 0 Then
                        txt_VlUnitario.Text = Get_Produto_Promocao(Me, False,
                                                                 txt_Produto.Text,
                                                                 Cod_FrPagto_Padrao,
                                                                 frm_Requisicao.txt_DtEmissao.Text,
                                                                 txt_VlUnitario,
                                                                 X_Produto_Promocao,
                                                                 Ds_Mensagem_Promocao,
                                                                 Pr_Maximo_Desconto_Promocao,
                                                                 True,
                                                                 Promocao)
                    End If

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                End If
            End If

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, MethodBase.GetCurrentMethod.Name), Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A price above zero clears the error icon on entry. CDbl runs on the text as it stands after
    ''' Formata_Campos.
    ''' </summary>
    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus

        ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)

        Formata_Campos()

        If CDbl(txt_VlUnitario.Text) > 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' The typed character is swapped for whatever NumerosD returns. NumerosD also receives the
        ' text already in the box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.LostFocus
        SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    ''' <summary>
    ''' Any change to the unit price resets both discount fields to zero, so a discount worked out
    ''' on the old price is not carried over. Text that is not numeric becomes 0 before CDbl runs,
    ''' and the unit conversion is then recomputed.
    ''' </summary>
    Private Sub txt_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating
        Try
            If txt_VlUnitario.Text = txt_DescCampo Then
                Exit Sub
            End If

            txt_VlDesconto.Text = 0
            txt_PrDesconto.Text = 0

            if IsNumeric(txt_VlUnitario.Text) = False then
                txt_VlUnitario.Text = 0
            End if

            Formata_Campos()

            If CDbl(txt_VlUnitario.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

            Conversao_Unidade()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' X_Unidade_Inteira, which is set after a product search, chooses between Numeros and
        ' NumerosD. Only the NumerosD path is given the current text.
        If X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        Else
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    ''' <summary>
    ''' After the quantity changes, the conversion is recomputed first. A percentage discount is
    ''' then applied to ed_VlTotal as Conversao_Unidade leaves it; for example, 10% of a total of
    ''' 500 gives a discount of 50. If the total is zero, both discount fields are cleared instead.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try

            If txt_NrQuantidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            If CDbl(txt_NrQuantidade.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If

            Conversao_Unidade()

            If CDbl(txt_PrDesconto.Text) > 0 Then
                If CDbl(ed_VlTotal.Text) > 0 Then
                    txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                End If

                Formata_Campos()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' These ed_VlTotal handlers have no Handles clause here. They follow the same focus,
    ''' key-filter and formatting pattern as the other numeric fields.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(sender As Object, e As EventArgs)
        Try
            ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlTotal_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_LostFocus(sender As Object, e As EventArgs)
        Try
            SemFocus(Me, ed_VlTotal, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlTotal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try
            If ed_VlTotal.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto, 1)
    End Sub

    ''' <summary>
    ''' Turns a typed discount value into a percentage of ed_VlTotal and sets DescontoDigitado to
    ''' True, which marks the value as the figure the user entered.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating

        If txt_VlDesconto.Text = txt_DescCampo Then
            Exit Sub
        End If

        Formata_Campos()

        ' A promotional product accepts no discount, so both discount fields are forced back to
        ' zero.
        If X_Produto_Promocao Then
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0

            Formata_Campos()

            Exit Sub
        End If

        ' A discount larger than the total is rejected: both fields are reset and focus goes back
        ' to the value box.
        If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
            MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, My.Application.Info.Title)
            txt_VlDesconto.Text = 0
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Focus()

            Formata_Campos()

            Exit Sub
        End If

        ' The percentage is the value divided by the total, times 100; for example, 30 off 200
        ' gives 15. A zero total yields 0 so that no division by zero occurs.
        txt_PrDesconto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100)
        DescontoDigitado = True

        Formata_Campos()

    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        SemFocus(Me, txt_PrDesconto, 1)
    End Sub

    ''' <summary>
    ''' The reverse of the value handler: a typed percentage is turned into a discount value based
    ''' on ed_VlTotal.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating

        If txt_PrDesconto.Text = txt_DescCampo Then
            Exit Sub
        End If

        Formata_Campos()

        If X_Produto_Promocao Then
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0

            Formata_Campos()

            Exit Sub
        End If

        ' The percentage is capped at 100. Anything above that resets both fields and returns
        ' focus to the percentage box.
        If CDbl(txt_PrDesconto.Text) > 100 Then
            MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", Microsoft.VisualBasic.MsgBoxStyle.Exclamation, My.Application.Info.Title)
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0
            txt_PrDesconto.Focus()

            Formata_Campos()

            Exit Sub
        End If

        ' For example, 15% of a total of 200 sets the value to 30. A zero percentage clears the
        ' value and exits before DescontoDigitado is changed, so that flag keeps its earlier
        ' state.
        If CDbl(txt_PrDesconto.Text) > 0 Then
            txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)
        Else
            txt_VlDesconto.Text = 0

            Formata_Campos()

            Exit Sub
        End If

        ' False marks the percentage as the figure the user entered, with the value derived from
        ' it.
        DescontoDigitado = False

        Formata_Campos()
    End Sub

    ''' <summary>
    ''' Loads the double-clicked item through Localizar. It then reselects the same row index and
    ''' restores the saved scroll position, so the grid stays where the user left it.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' The scroll position is captured before anything else, because Localizar runs before
            ' the grid position is restored.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The item code comes from the CD_ITEM cell of the current row, and is handed to
            ' Localizar through Codigo_Pesquisado.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

            ' If the grid has fewer rows than Linha_Atual after Localizar, this line throws, and
            ' the error goes to Trata_Erros.
            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True

            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Informações Adicionais do Produto.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_Obs_Interna_GotFocus(sender As Object, e As EventArgs) Handles txt_Obs_Interna.GotFocus
        ComFocus(Me, txt_Obs_Interna, "Observações Internas do Produto", 0)
    End Sub

    Private Sub txt_Obs_Interna_LostFocus(sender As Object, e As EventArgs) Handles txt_Obs_Interna.LostFocus
        SemFocus(Me, txt_Obs_Interna, 1)
    End Sub

    Private Sub txt_Obs_Interna_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obs_Interna.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the internal-notes box asks for confirmation before Gravar(0) runs. The
            ' second button, No, is the default, so pressing Enter again does not save.
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then

                Gravar(0)

            End If
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' History is shown only when lbl_ID holds a number, which ties it to an item that already
        ' has an identifier.
        If IsNumeric(lbl_ID.Text) = False Then
            Exit Sub
        End If

        frm_Nome = Name

        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End Sub

    Private Sub txt_Lote_GotFocus(sender As Object, e As EventArgs) Handles txt_Lote.GotFocus
        ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the lot search, in the same way the
            ' unit and warehouse boxes open theirs.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Lote_Click(sender, e)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As EventArgs) Handles txt_Lote.LostFocus
        SemFocus(Me, txt_Lote, 1)
    End Sub

    ''' <summary>
    ''' An empty lot code shows the required-field icon and clears the lot label, but does not
    ''' cancel validation. A numeric code is looked up in SEL_LOTES, and a code with no match
    ''' cancels validation.
    ''' </summary>
    Private Sub txt_Lote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Try

            If txt_Lote.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Lote.Text = ""
                Exit Sub
            End If

            If txt_Lote.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Lote.Text) Then

                ' DoEvents lets the status text be drawn before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                Dim Ds_Sql As New ADODB.Recordset
                Dim RsAponta As ADODB.Recordset
                Dim Ds_Select As String

                ' RsAponta and Ds_Sql refer to the same Recordset object. Abrir_RecordSet opens it
                ' through Ds_Sql, and the results are read through RsAponta.
                RsAponta = Ds_Sql
                With RsAponta
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount, which the
                    ' zero-match test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Ds_Select = "SELECT DS_LOTE, CD_SAFRA, DS_SAFRA, DS_ESPECIE, DS_PENEIRA, DS_CERTIFICADO " &
                          "FROM DBO.SEL_LOTES " &
                          "WHERE CD_LOTE = " & txt_Lote.Text

                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Ds_Sql, Ds_Select)

                Ds_Select = String.Empty

                If RsAponta.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the lot box until a code that exists is entered or
                    ' the box is emptied.
                    e.Cancel = True
                Else
                    lbl_Lote.Text = RsAponta.Fields("DS_LOTE").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                End If

                RsAponta.Close()

                Ds_Sql = Nothing
                RsAponta = Nothing
            Else
                ' Text that is not numeric clears the lot description and the error icon without
                ' querying.
                lbl_Lote.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the lot stock query, but only once a numeric product code is present. frm_Chamou and
    ''' frm_Nome are both set to this form's name first.
    ''' </summary>
    Private Sub btn_Lote_Click(sender As Object, e As EventArgs)

        Try
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            frm_Chamou = Name
            frm_Nome = Name

            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Unidade_Conversao_GotFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Conversao.GotFocus
        ComFocus(Me, txt_Unidade_Conversao, "Código da Unidade.", 0)
    End Sub

    Private Sub txt_Unidade_Conversao_LostFocus(sender As Object, e As EventArgs) Handles txt_Unidade_Conversao.LostFocus
        SemFocus(Me, txt_Unidade_Conversao, 1)
    End Sub

    Private Sub txt_Unidade_Conversao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Unidade_Conversao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Unidade_Conversao_Click(sender, e)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Unidade_Conversao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Unidade_Conversao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the conversion unit in TBL_MATERIAIS_UNIDADE. On a match, it shows the unit
    ''' description and recomputes the conversion. An empty or non-numeric code skips the query and
    ''' resets Nr_Fator_Conversao and both converted labels to zero.
    ''' </summary>
    Private Sub txt_Unidade_Conversao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade_Conversao.Validating
        Try

            If txt_Unidade_Conversao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Unidade_Conversao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
                Application.DoEvents()

                Dim Ds_Sql As New ADODB.Recordset
                Dim RsAponta As ADODB.Recordset
                Dim Ds_Select As String

                RsAponta = Ds_Sql
                With RsAponta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Ds_Select = "SELECT NR_FATOR_CONVERSAO, DS_UNIDADE " &
                            "FROM DBO.TBL_MATERIAIS_UNIDADE " &
                            "WHERE CD_UNIDADE = " & txt_Unidade_Conversao.Text

                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Ds_Sql, Ds_Select)

                Ds_Select = String.Empty

                If RsAponta.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' With no matching unit, validation is cancelled and the description label is
                    ' left unchanged.
                    e.Cancel = True
                Else
                    lbl_Unidade_Conversao.Text = RsAponta.Fields("DS_UNIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)

                    Conversao_Unidade()
                End If

                RsAponta.Close()

                Ds_Sql = Nothing
                RsAponta = Nothing
            Else
                Nr_Fator_Conversao = 0
                lbl_NrQuantidade_Convertida.Text = 0
                lbl_VlUnitario_Convertido.Text = 0

                lbl_Unidade_Conversao.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Unidade_Conversao_Click(sender As Object, e As EventArgs) Handles btn_Unidade_Conversao.Click
        Try
            ' The "_Unidade" suffix gives this lookup a frm_Nome value different from the plain
            ' form name used by the other searches opened here.
            frm_Nome = Name & "_Unidade"

            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)

            ' The conversion is recomputed once the generic three-column search closes, whether or
            ' not a unit was chosen.
            Conversao_Unidade()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Serie_Click(sender As Object, e As EventArgs) Handles btn_Serie.Click
        ' The serial-number detail opens only for an item whose lbl_ID is numeric.
        If IsNumeric(lbl_ID.Text) = False Then

            Exit Sub

        End If

        Centra_Detalhamento(frm_Requisicao_Itens_Numero_Serie, 3)
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq opens the warehouse search, through
            ' btn_Almoxarifado_Click.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Almoxarifado_Click(sender, e)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

End Class
