' Event handlers for a promotion-entry form: its buttons, the detail grid, the start and end date
' boxes, the promotional value, discount and minimum quantity boxes, and the product,
' payment-method and sub-group code boxes. Validating handlers check typed codes against the
' database through ADODB recordsets opened on CnBanco with Abrir_RecordSet, and fill the matching
' description labels. They also recompute the promotional value from the sale price and discount
' percentage. Results go to frm_Principal's ErrorProvider, and a failed lookup sets e.Cancel so
' focus stays on the box. Lookups hand control to search forms through Centra_Pesquisa after
' setting the shared frm_Nome.
Imports ADODB
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Materiais_Promocao
    Inherits System.Windows.Forms.Form

#Region "Botões do Form"

#Region "Btn Informacoes"
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try

            ' The button only sends the keystroke whose name Busca_Descricao_Tecla returns for
            ' Cd_InfoTab, wrapped in braces as SendKeys expects, so clicking acts as if that key
            ' had been pressed.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception
            ' The message passed to Trata_Erros carries the exception text plus the handler's own
            ' name, read by reflection, so the same catch block can be pasted into every handler
            ' unchanged.
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Btn Sair"
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try

            ' Same keystroke route as the information button, here using the key code held in
            ' Cd_Sair.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Grid do Detalhamento"
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            ' A double-click on an empty grid would leave CurrentRow as Nothing, so the handler
            ' stops before reading cells.
            If dgv_Detalhamento.RowCount <= 0 Then _
               Exit Sub

            ' The row's CD_ID goes into Codigo_Pesquisado and its index into Linha_Atual before
            ' Localizar runs, so both are set when Localizar is called.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value)

            '---> Busca a Linha Atual
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Btn Historico de Alteracoes"
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-history form is opened only when lbl_ID holds a number. frm_Nome is set
        ' first, so whatever reads it during Centra_Pesquisa sees this form's name.
        If IsNumeric(lbl_ID.Text) = True Then
            '---> Chama tela para visualizar as alterações desta tabela
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region

#End Region

#Region "txt_DtInicio"
    Private Sub txt_DtInicio_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtInicio.GotFocus
        Call ComFocus(Me, txt_DtInicio, "Data de Inínio a Promoção.", 0)
    End Sub

    Private Sub txt_DtInicio_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtInicio.LostFocus
        Call SemFocus(Me, txt_DtInicio, 1)
    End Sub

    Private Sub txt_DtInicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicio.KeyPress
        ' The typed character is replaced by the character code Numeros returns for it. The same
        ' call is used on every date and code box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicio.Validating
        Try

            ' An empty start date gets a required-field icon and also empties the end date, so no
            ' end date is left without a start.
            If txt_DtInicio.Text <> "" Then
                ' When Format_Data returns False, e.Cancel keeps focus in the box and the error
                ' icons are left as they were.
                If Format_Data(txt_DtInicio, txt_DtInicio.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' If the end date is not yet a valid date, it is filled with the start date.
                    ' For example, a start of 01/05 leaves the end at 01/05 until the user changes
                    ' it.
                    If Not IsDate(txt_DtFim.Text) Then
                        txt_DtFim.Text = txt_DtInicio.Text
                    End If
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "A Data de Inínio a Promoção é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_DtFim.Text = ""
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "txt_DtFim"
    Private Sub txt_DtFim_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtFim.GotFocus
        Call ComFocus(Me, txt_DtFim, "Data do Fim a Promoção.", 0)
    End Sub

    Private Sub txt_DtFim_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtFim.LostFocus
        Call SemFocus(Me, txt_DtFim, 1)
    End Sub

    Private Sub txt_DtFim_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFim.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFim_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFim.Validating
        Try

            If txt_DtFim.Text <> "" Then
                ' The end date is formatted the same way as the start date. A failed format
                ' cancels validation before any comparison is made.
                If Format_Data(txt_DtFim, txt_DtFim.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' A missing start date is flagged on the start box, not the end box, because
                    ' no comparison is possible without it.
                    If Not IsDate(txt_DtInicio.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "A Data de Inínio a Promoção é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    ElseIf CDate(txt_DtFim.Text) < CDate(txt_DtInicio.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "A Data Final deve ser Maior que a Data Inicial da Promoção.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "A Data do Fim da Promoção é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "txt_VlPromocao"
    Private Sub txt_VlPromocao_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlPromocao.GotFocus
        Call ComFocus(Me, txt_VlPromocao, "Informa o Valor Promocional.", 0)
    End Sub

    Private Sub txt_VlPromocao_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlPromocao.LostFocus
        Call SemFocus(Me, txt_VlPromocao, 1)
    End Sub

    Private Sub txt_VlPromocao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlPromocao.KeyPress
        ' NumerosD also receives the active control's current text, so its result can depend on
        ' what is already typed, not only on the new key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlPromocao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_VlPromocao.KeyDown
        ' Enter in the promotional value box saves through Gravar(0), but only after a Yes/No
        ' prompt whose default button is No.
        If e.KeyCode = Keys.Enter Then
            '---> Grava / Atualiza
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

    Private Sub txt_VlPromocao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlPromocao.Validating
        Try

            ' Validation is skipped entirely when the box's text equals txt_DescCampo.
            If txt_VlPromocao.Text = txt_DescCampo Then _
               Exit Sub

            Call Formata_Campos()

            ' A positive promotional value resets the discount box to "0,00" and copies that into
            ' Pr_Desconto. A price typed by hand therefore replaces any percentage entered before
            ' it.
            If CDbl(txt_VlPromocao.Text) > 0 Then
                txt_PrDesconto.Text = "0,00"

                Pr_Desconto = txt_PrDesconto.Text

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlPromocao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "txtQuantidadeMinima"
    Private Sub txtQuantidadeMinima_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtQuantidadeMinima.Validating
        ' Same txt_DescCampo check as the value box; otherwise it only runs Formata_Campos.
        If txtQuantidadeMinima.Text = txt_DescCampo Then _
           Exit Sub

        Call Formata_Campos()
    End Sub
#End Region

#Region "txt_PrDesconto"
    Private Sub txt_PrDesconto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, txt_PrDesconto, 1)
    End Sub

    Private Sub txt_PrDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        Try

            ' Pr_Desconto takes the box's text before Formata_Campos runs.
            Pr_Desconto = txt_PrDesconto.Text

            Call Formata_Campos()

            ' The price is recomputed only when both the discount and the sale price are positive.
            ' For example, a sale price of 50,00 with 10 percent off gives 50 - 50 × 0,10 = 45.
            ' The Double is put into the text box through VB's implicit string conversion.
            If CDbl(txt_PrDesconto.Text) > 0 And CDbl(lbl_VlVenda.Text) > 0 Then
                txt_VlPromocao.Text = CDbl(lbl_VlVenda.Text) - (CDbl(lbl_VlVenda.Text) * (CDbl(txt_PrDesconto.Text) / 100))
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "txt_Produto"
    Private Sub txt_Produto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Letras filters the product code keystroke and is given True as its second argument.
        ' Codes may therefore contain more than digits, which suits barcodes and identification
        ' codes.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the product search exactly as the
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try

            ' Validation is skipped when the box's text equals txt_DescCampo.
            If txt_Produto.Text = txt_DescCampo Then _
               Exit Sub

            ' A numeric entry is looked up directly. Non-numeric text opens the product search,
            ' and an empty box only clears the label and icon.
            If IsNumeric(txt_Produto.Text) = True Then
                ' The status text is set and Application.DoEvents runs so the message is painted
                ' before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim RsDados As New Recordset
                Dim WhSql As String = ""

                With RsDados
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed text is tried as the material code (compared unquoted), the
                    ' barcode and the identification code. Only rows with X_ATIVO = 1 are kept,
                    ' and the branch filter keeps materials with no branch list or whose list
                    ' contains Codigo_Filial. Wrapping the space-stripped list in semicolons
                    ' forces whole-item matches. For example, a list of "11; 12" becomes
                    ' ";11;12;", which does not match branch 1's pattern '%;1;%'.
                    WhSql = "SELECT CD_MATERIAL, " & _
                            "       DS_MATERIAL, " & _
                            "       DS_ABREVIATURA, " & _
                            "       VL_VENDA " & _
                            "  FROM DBO.SEL_MATERIAIS " & _
                            " WHERE (CD_MATERIAL = " & txt_Produto.Text & _
                            "        OR CD_CODBARRA = '" & txt_Produto.Text & "'" & _
                            "        OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "')" & _
                            "   AND (X_ATIVO = 1)" & _
                            "   AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsDados, WhSql)

                    WhSql = String.Empty

                    '---> Busca pelo codigo de identificacao do produto
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True AndAlso _
                       .RecordCount = 0 Then

                        ' The recordset is reused, so it is closed first when it is open, before
                        ' Abrir_RecordSet opens it again with the new text.
                        If .State = ObjectStateEnum.adStateOpen Then .Close()

                        WhSql = "SELECT CD_MATERIAL, " & _
                                "       DS_MATERIAL, " & _
                                "       DS_ABREVIATURA, " & _
                                "       VL_VENDA " & _
                                "  FROM DBO.SEL_MATERIAIS " & _
                                " WHERE (CD_MATERIAL = " & txt_Produto.Text & _
                                "        OR CD_CODBARRA = '" & txt_Produto.Text & "'" & _
                                "        OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & _
                                "        " & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ")" & _
                                "   AND (X_ATIVO = 1)" & _
                                "   AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsDados, WhSql)

                        WhSql = String.Empty
                    End If

                    ' The inner Try/Finally closes the recordset even if reading a field throws.
                    ' The State check in Finally prevents a second Close after the normal one.
                    Try
                        ' No match puts an icon on the box and cancels validation, so the user
                        ' cannot leave with an unknown product.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            Dim Ds_Produto As String = CStr(!DS_MATERIAL.Value)
                            Dim Vl_Venda_Produto As Double = CDbl(!VL_VENDA.Value)
                            ' The discount already in the box is read before the fields change, so
                            ' a percentage typed earlier is applied to the newly chosen product.
                            Dim Pr_Desconto_Produto As Double = CDbl(txt_PrDesconto.Text)

                            lbl_Produto.Text = Ds_Produto
                            ' The box is overwritten with CD_MATERIAL, so a barcode or
                            ' identification code that was typed is replaced by the material code.
                            txt_Produto.Text = !CD_MATERIAL.Value

                            ' lbl_VlVenda holds the price in "Standard" format. The discount
                            ' handler later reads it back with CDbl.
                            lbl_VlVenda.Text = Format(Vl_Venda_Produto, "Standard")

                            ' The label shows the description, then the raw VL_VENDA value, then
                            ' the average cost returned by Busca_CustoMedio for this material and
                            ' branch, formatted as "Standard".
                            lbl_Produto.Text = lbl_Produto.Text & "   VALOR VENDA: " & !VL_VENDA.Value

                            '---> Mostra o custo médio
                            lbl_Produto.Text += "   CUSTO MÉDIO: " + Format(CDbl(Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)), "Standard")

                            ' With a positive discount the promotional value is derived from the
                            ' sale price. For example, 80 with 25 percent gives 80 - 20 = 60.
                            ' Otherwise the full sale price is proposed.
                            If Pr_Desconto_Produto > 0 Then
                                txt_VlPromocao.Text = Vl_Venda_Produto - (Vl_Venda_Produto * (Pr_Desconto_Produto / 100))
                            Else
                                txt_VlPromocao.Text = !VL_VENDA.Value
                            End If

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                    Finally
                        If .State = ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With

                ' The recordset reference is dropped once the lookup ends.
                RsDados = Nothing

            ElseIf txt_Produto.Text <> "" Then
                ' After the search form returns, a box that still is not numeric is emptied along
                ' with its label, so no unresolved text remains.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                If IsNumeric(txt_Produto.Text) = False Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Formata_Campos runs on every path through the handler, except the txt_DescCampo exit
            ' and a caught exception.
            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs) Handles btn_Produto.Click
        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            ' Fields are formatted only when the search left a numeric code in the product box.
            If IsNumeric(txt_Produto.Text) = True Then
                Call Formata_Campos()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Btn_Pesquisar"
    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' frm_Chamou is set to this form's name before the search keystroke is sent, so it is
            ' already set when that key is handled.
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "txt_FrPagto"
    Private Sub txt_FrPagto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Payment-method codes use the same Numeros filter as the dates.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key opens the payment-method search, the same as clicking its button.
                Call btn_FrPagto_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try

            ' Validation is skipped when the box's text equals txt_DescCampo.
            If txt_FrPagto.Text = txt_DescCampo Then _
               Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim RsDados As New Recordset

                With RsDados
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim WhSql As String

                    ' The query comes from ValidarFiliaisFormaPagamento when
                    ' validarFiliaisCarteiraPagamento is set. Otherwise an inline query keeps only
                    ' rows with X_SOMENTE_VENDA = 1 and X_ATIVO = 1. Either query must return
                    ' DS_FORMA_PAGAMENTO, because the label is filled from that field.
                    If Me.validarFiliaisCarteiraPagamento Then
                        WhSql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                    Else
                        WhSql = "SELECT DS_FORMA_PAGAMENTO " & _
                            "  FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                            " WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & _
                            "   AND (X_SOMENTE_VENDA = 1) " & _
                            "   AND (X_ATIVO = 1)"
                    End If
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsDados, WhSql)

                    WhSql = String.Empty

                    ' An unknown code is flagged and validation is cancelled. A match fills
                    ' lbl_FrPagto and clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = !DS_FORMA_PAGAMENTO.Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                RsDados = Nothing

            Else
                ' Any non-numeric text, including an empty box, clears the description and icon
                ' without a query.
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto.Click
        Try

            ' The "_FrPagto" suffix sets frm_Nome apart from the plain form name used by the
            ' product and history searches. frm_PesqPadrao is opened for "frm_Forma_Pagamento".
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "txt_SubGrupo"
    Private Sub txt_SubGrupo_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        ' The last ComFocus argument is 1 here and in the payment-method box, while the date,
        ' value, discount and product boxes pass 0.
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try

            ' Same search-key route as the product and payment-method boxes, opening the sub-group
            ' search through btn_SubGrupo_Click.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
