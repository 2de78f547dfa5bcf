' Handles the item-entry form's accounting table code, two FCP value/percentage pairs and a set of
' tax amount boxes, filtering each keystroke and reformatting the fields when the user leaves a
' box. The accounting table code is checked against the database on Validating, and a search form
' opens from a key or a button. Each FCP pair is kept in step: leaving the value box recomputes
' the percentage against a tax base, and leaving the percentage box recomputes the value from the
' item total. Most validators return early when the box holds Variaveis.txt_DescCampo, and they
' route exceptions to Procedures.Trata_Erros tagged with the handler name.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks a typed accounting table code against TBL_CONTABIL_TABELA_CONTABIL. A code that is
    ''' found writes its description into lbl_TabelaContabil and clears the error icon. An unknown
    ''' code shows the error icon and sets e.Cancel, which keeps focus in the box until the code is
    ''' corrected. Non-numeric text, including an empty box, clears the label and the icon and lets
    ''' focus leave without a lookup.
    ''' </summary>
    Private Sub txt_TabelaContabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating

        Try
            ' When the box holds the value in Variaveis.txt_DescCampo, the lookup is skipped and
            ' the label and error icon are left as they are.
            If txt_TabelaContabil.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_TabelaContabil.Text) = True Then

                ' The status text is set and DoEvents runs so the message is painted before the
                ' query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                Application.DoEvents()

                Dim Rst_TabelaContabil As New Recordset
                Dim Query As String

                With Rst_TabelaContabil

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives RecordCount an actual row count, which the zero
                    ' check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    Query = "" +
                            "SELECT DS_TABELA_CONTABIL " +
                            "FROM DBO.TBL_CONTABIL_TABELA_CONTABIL " +
                            "WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text

                    ' Abrir_RecordSet receives the handler and form names along with the recordset
                    ' and the query text.
                    Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_TabelaContabil, Query)

                    Query = ""

                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    Rst_TabelaContabil = Nothing

                End With
            Else
                lbl_TabelaContabil.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the same search as the button and
    ''' passes the KeyDown arguments through.
    ''' </summary>
    Private Sub txt_TabelaContabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_TabelaContabil_Click(sender, e)
            End If
        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each typed character is replaced by whatever Funcoes.Numeros returns for its code, so that
    ''' function decides what actually reaches the box.
    ''' </summary>
    Private Sub txt_TabelaContabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_TabelaContabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.LostFocus

        Call Procedures.SemFocus(Me, txt_TabelaContabil, 1)

    End Sub

    Private Sub txt_TabelaContabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.GotFocus

        Call Procedures.ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)

    End Sub

    Private Sub btn_TabelaContabil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_TabelaContabil.Click

        Try

            ' Variaveis.frm_Nome is set before the search form is shown, so the shared value
            ' already names this form's accounting-table field when frm_PesqTabela_Contabil runs.
            Variaveis.frm_Nome = Me.Name + "_Tabela_Contabil"
            Call Procedures.Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Notas_Faturamento", False, False)

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_VlFcpSt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFcpSt.KeyPress
        ' Unlike Numeros, NumerosD also receives the current text of the focused control, so its
        ' decision for a key can depend on what is already typed. Every decimal box below uses
        ' this same filter.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFcpSt_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFcpSt.Validating

        CalcularPorcentagemFcp(txt_VlFcpSt, txt_PrFcpSt)

    End Sub

    ''' <summary>
    ''' Derives an FCP percentage from the amount in the value box. The amount is first compared to
    ''' ed_VlTotal; if it is larger, a warning is shown, both boxes are set to 0 and focus returns
    ''' to the value box. Called from Validating of both value boxes, each paired with its
    ''' percentage box.
    ''' </summary>
    Private Sub CalcularPorcentagemFcp(valorFcp As TextBox, porcentagemFcp As TextBox)
        If valorFcp.Text = Variaveis.txt_DescCampo Then Exit Sub

        ' Formata_Campos runs before the texts are parsed with CDbl and again after each write, so
        ' the boxes are reformatted on the early-exit path as well as the normal one.
        Call Formata_Campos()

        If CDbl(valorFcp.Text) > CDbl(ed_VlTotal.Text) Then
            MsgBox("Valor do Fcp não pode ser Maior que o Valor Total", vbExclamation + vbOKOnly, My.Application.Info.Title)
            valorFcp.Text = 0
            porcentagemFcp.Text = 0
            valorFcp.Focus()
            Call Formata_Campos()
            Exit Sub
        End If

        ' The If operator evaluates only the chosen branch. With 0 in ed_TotalVlBase_ICMSSubst,
        ' the computed base is used. With 500 there, 500 is the divisor and
        ' ObterValorTotalBaseIcms is never called.
        Dim TotalValorBase As Decimal = If(CDbl(ed_TotalVlBase_ICMSSubst.Text) = 0, CDec(ObterValorTotalBaseIcms), CDbl(ed_TotalVlBase_ICMSSubst.Text))

        ' The numerator is the amount in the box passed in as valorFcp; the result is written to
        ' porcentagemFcp. Example: 24.2 / 1210 *
        ' 100 = 2.
        porcentagemFcp.Text =
            CDbl(valorFcp.Text) / TotalValorBase * 100

        Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' Adds item total, IPI, freight ICMS and accessory expenses, subtracts the discount, and
    ''' raises the result by the percentage in txt_PrReducaoST. Example: 1000 + 100 + 0 + 0 - 0 =
    ''' 1100, and with 10 in txt_PrReducaoST, 1100 * 1.1 = 1210. Any box whose text CDbl cannot
    ''' parse makes the call throw.
    ''' </summary>
    Private Function ObterValorTotalBaseIcms() As Decimal
        Return (CDbl(ed_VlTotal.Text) + CDbl(ed_TotalVl_IPI.Text) +
                 CDbl(ed_VlICMS_Frete.Text) + CDbl(txt_Vl_Despesas_Acessorias.Text) - CDbl(txt_VlDesconto.Text)) * (1 + CDbl(txt_PrReducaoST.Text) / 100)
    End Function

    ''' <summary>
    ''' Leaving the percentage box recomputes the value from it. The Enter check in KeyDown runs
    ''' earlier and may already have reset both boxes to 0.
    ''' </summary>
    Private Sub txt_PrFcpSt_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrFcpSt.Validating
        CalcularValorFcp(txt_VlFcpSt, txt_PrFcpSt)

    End Sub

    ''' <summary>
    ''' Only Enter triggers this check; other keys pass through. A value above 100 resets both the
    ''' percentage and the FCP value to 0 and returns focus to the percentage box.
    ''' </summary>
    Private Sub txt_PrFcpSt_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrFcpSt.KeyDown
        If e.KeyCode = Keys.Enter Then

            Call Formata_Campos()

            If CDbl(txt_PrFcpSt.Text) > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", vbExclamation + vbOKOnly, My.Application.Info.Title)
                txt_PrFcpSt.Text = 0
                txt_VlFcpSt.Text = 0
                txt_PrFcpSt.Focus()
                Call Formata_Campos()
                Exit Sub
            End If

        End If
    End Sub

    Private Sub txt_PrFcpSt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrFcpSt.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Base_ICMS_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Base_ICMS_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Pr_ST_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pr_ST_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Vl_ICMSST_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vl_ICMSST_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtICMSSubstituto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtICMSSubstituto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' The retained ICMS, ST and substitute boxes only reformat the form on Validating; they
    ''' neither cancel nor recompute anything.
    ''' </summary>
    Private Sub txt_Base_ICMS_Retido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Base_ICMS_Retido.Validating
        Try

            If txt_Base_ICMS_Retido.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Pr_ST_Retido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Pr_ST_Retido.Validating
        Try

            If txt_Pr_ST_Retido.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Vl_ICMSST_Retido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vl_ICMSST_Retido.Validating
        Try

            If txt_Vl_ICMSST_Retido.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txtICMSSubstituto_Retido_Validating(sender As Object, e As CancelEventArgs) Handles txtICMSSubstituto.Validating
        Try

            If txtICMSSubstituto.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txtPorcentagemFCP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPorcentagemFCP.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtPorcentagemFCP_Validating(sender As Object, e As CancelEventArgs) Handles txtPorcentagemFCP.Validating
        CalcularValorFcp(txtValorFCP, txtPorcentagemFCP)
    End Sub

    ''' <summary>
    ''' Derives the FCP amount as a percentage of ed_VlTotal. Example: 2 in the percentage box with
    ''' 1000 in ed_VlTotal gives 2 / 100 * 1000 = 20. A percentage above 100 only shows a warning
    ''' and exits, leaving the value box unchanged and the fields unformatted. Called with
    ''' txt_VlFcpSt/txt_PrFcpSt and with txtValorFCP/txtPorcentagemFCP.
    ''' </summary>
    Private Sub CalcularValorFcp(txtValorFCP As TextBox, txtPorcentagemFCP As TextBox)
        If txtPorcentagemFCP.Text = Variaveis.txt_DescCampo Then Exit Sub

        If CDbl(txtPorcentagemFCP.Text) > 100 Then
            MsgBox("Valor da porcentagem não pode ser Maior que 100%", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Exit Sub
        End If

        ' ed_VlTotal.Text is a string here; multiplying it by a Double converts it to a number at
        ' run time.
        txtValorFCP.Text = CDbl(txtPorcentagemFCP.Text) / 100 * ed_VlTotal.Text
        Call Formata_Campos()
    End Sub

    Private Sub txtValorFCP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorFCP.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtValorFCP_Validating(sender As Object, e As CancelEventArgs) Handles txtValorFCP.Validating
        CalcularPorcentagemFcp(txtValorFCP, txtPorcentagemFCP)
    End Sub

    ''' <summary>
    ''' An item still in edit state is saved before the suspension detail form opens. If txt_Produto
    ''' is still enabled after Gravar(0), the save is taken as not completed, and nothing opens.
    ''' </summary>
    Private Sub btnDetalhamentoSuspensaoImpostos_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoSuspensaoImpostos.Click
        If txt_Produto.Enabled Then
            Gravar(0)
            If txt_Produto.Enabled Then Exit Sub
        End If

        ' The detail form opens modally with the entry and item numbers as text, but only when
        ' ed_Item holds a number above zero. A blank item box skips it without a message.
        If ed_Item.Text.Trim <> "" AndAlso CDbl(ed_Item.Text) > 0 Then
            Dim form = New frmComprasItensSuspensaoTributos(ed_Entrada.Text, ed_Item.Text)
            form.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Picks the warehouse code for the current product in three steps. First it uses the
    ''' repository's default for the product, company and branch if that is above zero. Otherwise it
    ''' uses Cod_Almoxarifado_Padrao when numeric, and otherwise 0. Non-numeric product text is sent
    ''' as 0. Example: the repository returns 0 and Cod_Almoxarifado_Padrao is "3", so 3 is
    ''' returned.
    ''' </summary>
    Private Function ObterCodigoAlmoxarifadoPadrao() As Integer

        Dim Cod_Almoxarifado As Integer

        Dim Almoxarifado As Integer = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(
            If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0), 0, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial
        )

        If Almoxarifado > 0 Then
            Cod_Almoxarifado = Almoxarifado
        ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
            Cod_Almoxarifado = CInt(Cod_Almoxarifado_Padrao)
        Else
            Cod_Almoxarifado = 0
        End If

        Return Cod_Almoxarifado

    End Function

    Private Sub txtValorICMSMono_GotFocus(sender As Object, e As EventArgs) Handles txtValorICMSMono.GotFocus
        Call Procedures.ComFocus(Me, txtValorICMSMono, "Aliquota de ICMS Monofásico.", 0)
    End Sub

    Private Sub txtValorICMSMono_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorICMSMono.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtValorICMSMono_LostFocus(sender As Object, e As EventArgs) Handles txtValorICMSMono.LostFocus
        Call Procedures.SemFocus(Me, txtValorICMSMono, 1)
    End Sub

    Private Sub txtValorICMSMono_Validating(sender As Object, e As CancelEventArgs) Handles txtValorICMSMono.Validating
        Try

            If txtValorICMSMono.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The UF boxes below follow the same pattern: exit early on Variaveis.txt_DescCampo, otherwise
    ''' reformat, with errors sent to Trata_Erros.
    ''' </summary>
    Private Sub txt_BaseIcmsUfDest_Validating(sender As Object, e As CancelEventArgs) Handles txt_BaseIcmsUfDest.Validating
        Try

            If txt_BaseIcmsUfDest.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_BaseIcmsUfDest_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_BaseIcmsUfDest.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_BaseFcpUfDest_Validating(sender As Object, e As CancelEventArgs) Handles txt_BaseFcpUfDest.Validating
        Try

            If txt_BaseFcpUfDest.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_BaseFcpUfDest_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_BaseFcpUfDest.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFcpUfDest_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFcpUfDest.Validating
        Try

            If txt_VlFcpUfDest.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_VlFcpUfDest_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFcpUfDest.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlIcmsUfDest_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlIcmsUfDest.Validating
        Try

            If txt_VlIcmsUfDest.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_VlIcmsUfDest_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlIcmsUfDest.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlIcmsUfRemet_Validating(sender As Object, e As CancelEventArgs)
        Try
            If textVlIcmsUfRemet.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_VlIcmsUfRemet_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' The IBS/CBS and selective tax base boxes reformat on Validating. Whether the user edited
    ''' them is tracked separately by the TextChanged handlers at the end.
    ''' </summary>
    Private Sub txtValorBaseIbsCbs_Validating(sender As Object, e As CancelEventArgs) Handles txtValorBaseIbsCbs.Validating
        Try

            If txtValorBaseIbsCbs.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txtValorBaseImpostoSeletivo_Validating(sender As Object, e As CancelEventArgs) Handles txtValorBaseImpostoSeletivo.Validating
        Try

            If txtValorBaseImpostoSeletivo.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception

            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The flag is set only while the box has focus, so text written by code into an unfocused box
    ''' does not mark the base as edited. Once True, nothing here resets it.
    ''' </summary>
    Private Sub txtValorBaseIbsCbs_TextChanged(sender As Object, e As EventArgs) Handles txtValorBaseIbsCbs.TextChanged
        If txtValorBaseIbsCbs.Focused Then X_Alterou_Base_IbsCbs = True
    End Sub

    ''' <summary>
    ''' Same focus rule as the IBS/CBS base: only changes made while the box is focused set
    ''' X_Alterou_Base_Imposto_Seletivo.
    ''' </summary>
    Private Sub txtValorBaseImpostoSeletivo_TextChanged(sender As Object, e As EventArgs) Handles txtValorBaseImpostoSeletivo.TextChanged
        If txtValorBaseImpostoSeletivo.Focused Then X_Alterou_Base_Imposto_Seletivo = True
    End Sub
End Class
