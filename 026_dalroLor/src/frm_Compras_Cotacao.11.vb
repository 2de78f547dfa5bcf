' Event handlers for the purchase-quotation form. They cover re-pricing a quotation from its
' currency's latest exchange rate, rejecting and authorizing it, printing it in three layouts,
' opening linked registration forms, and focus and key handling for the freight ICMS rate box.
' Handlers read record codes from the form's controls, run ADODB recordsets and direct SQL through
' the shared connection CnBanco, and then reload the record by setting Codigo_Pesquisado and
' calling Localizar. The shared variables frm_Nome and frm_Chamou are set just before another form
' is opened. Exceptions are passed to Procedures.Trata_Erros together with the handler's name.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Re-prices the whole quotation: it reads the newest rate for the quotation's currency, writes
    ''' it to the header, converts each item's currency values into local values, recalculates taxes
    ''' per item and finally the totals.
    ''' </summary>
    Private Sub btn_AtualizarValorDaUltimaCotacao_Click(
        sender As Object,
        e As EventArgs) Handles btn_AtualizarValorDaUltimaCotacao.Click
        Try
            ' Both codes are concatenated unquoted into SQL, so a non-numeric value makes the
            ' handler return silently.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub

            ' Only status 1 allows re-pricing. CDbl throws on non-numeric status text, and the
            ' Catch block handles that.
            If CDbl(ed_Status.Text) <> 1 Then
                MsgBox("Status não Permite Atualização no Valor da Cotação de Moeda!",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Última Cotação."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()

            Dim RdoTmp As New Recordset
            Dim SQL As String

            With RdoTmp
                .ActiveConnection = CnBanco
                ' A client-side cursor gives a real RecordCount; a server-side forward-only ADO
                ' cursor would report -1, and the RecordCount > 0 checks below would fail.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'BUSCANDO DATA ÚLTIMA COTAÇÃO
            SQL = "SELECT DT_COTACAO, VL_COTACAO " &
                "FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO " &
                "WHERE (CD_MOEDA = " & txt_Moeda.Text & ") " &
                "ORDER BY DT_COTACAO DESC"

            ' Because the query sorts DT_COTACAO descending, the current row after opening is the
            ' most recent rate, and only that row is used.
            Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name,
                                    Name,
                                    0,
                                    RdoTmp,
                                    SQL)
            SQL = String.Empty

            If RdoTmp.RecordCount > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
                Application.DoEvents()

                ' A zero or negative rate would zero or flip the sign of every item price, so the
                ' update is refused.
                If CDbl(RdoTmp.Fields("VL_COTACAO").Value) <= 0 Then
                    MsgBox("Valor da Última Cotação é Menor ou Igual a Zero!" & vbNewLine &
                           "Atualização não pode ser Realizada",
                           MsgBoxStyle.Exclamation,
                           My.Application.Info.Title)
                    RdoTmp.Close()
                    Exit Sub
                Else
                    ' The prompt shows the rate with four decimals, so 5.2 appears as 5.2000 (the
                    ' decimal separator follows the current culture).
                    If MsgBox("Confirma Atualizar o Valor da Cotação?" & vbNewLine &
                              "Data Última Cotação: " & Format(CDate(RdoTmp.Fields("DT_COTACAO").Value), "dd/MM/yyyy") & vbNewLine &
                              "Valor Última Cotação: " & Format(CDbl(RdoTmp.Fields("VL_COTACAO").Value), "#,####0.0000"),
                              MsgBoxStyle.Question Or MsgBoxStyle.YesNo,
                              My.Application.Info.Title) = MsgBoxResult.No Then
                        RdoTmp.Close()
                        Exit Sub
                    End If

                    ' The rate is kept as a string because RdoTmp is closed and reopened for the
                    ' items query; CDbl converts it back inside the loop.
                    Dim VL_COTACAO As String = RdoTmp.Fields("VL_COTACAO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor da Cotação."
                    Application.DoEvents()

                    ' CDbl turns into text using the current culture, so in a comma-decimal
                    ' culture 5,25 becomes 5.25 after Replace, which SQL reads as a decimal
                    ' literal.
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO SET " &
                                    "VL_COTACAO = " & Replace(CDbl(RdoTmp.Fields("VL_COTACAO").Value), ",", ".") & " " &
                                    "WHERE CD_COTACAO = " & lbl_Cod.Text)

                    ' A State of 1 is adStateOpen; the recordset must be closed before it can be
                    ' reopened with the items query.
                    If RdoTmp.State = 1 Then RdoTmp.Close()

                    'ATUALIZANDO VALORES DOS ITENS
                    SQL = "SELECT CD_MATERIAL, CD_ITEM, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA " &
                          "FROM DBO.TBL_COMPRAS_COTACAO_ITENS " &
                          "WHERE (CD_COTACAO = " & lbl_Cod.Text & ")"

                    Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name,
                                                    Name,
                                                    0,
                                                    RdoTmp,
                                                    SQL)
                    SQL = String.Empty

                    ' For each item, the local value is the rate times the currency value. For
                    ' example, a rate of 5.2 and VL_UNITARIO_MOEDA of 10 give VL_UNITARIO 52.
                    If RdoTmp.RecordCount > 0 Then
                        Do While Not RdoTmp.EOF
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor da Cotação Itens."
                            Application.DoEvents()

                            ' Items are matched by quotation and CD_ITEM, so only the current
                            ' row's item is changed.
                            CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO_ITENS SET " &
                                            "VL_UNITARIO = " & Replace(CDbl(VL_COTACAO) * CDbl(RdoTmp.Fields("VL_UNITARIO_MOEDA").Value), ",", ".") & ", " &
                                            "VL_TOTAL = " & Replace(CDbl(VL_COTACAO) * CDbl(RdoTmp.Fields("VL_TOTAL_MOEDA").Value), ",", ".") & " " &
                                            "WHERE (CD_COTACAO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & RdoTmp.Fields("CD_ITEM").Value & ")")


                            frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                            Application.DoEvents()

                            ' The tax procedure runs once per item, right after that item's new
                            ' values are written, and receives the quotation, item and material
                            ' codes.
                            CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_COTACAO " & lbl_Cod.Text & "," &
                                            RdoTmp.Fields("CD_ITEM").Value & "," &
                                            RdoTmp.Fields("CD_MATERIAL").Value)

                            RdoTmp.MoveNext()
                        Loop
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                    Application.DoEvents()

                    ' Totals are calculated once, after every item has been re-priced and
                    ' re-taxed.
                    CnBanco.Execute("SP_TOTAL_COMPRAS_COTACAO " & lbl_Cod.Text)
                End If

            Else
                ' No rate exists for the currency, so nothing has been written.
                MsgBox("Nenhuma Cotação de Moeda Localizada!",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)

                RdoTmp.Close()
                RdoTmp = Nothing
                Exit Sub
            End If

            RdoTmp.Close()
            RdoTmp = Nothing

            MsgBox("VALORES DA COTAÇÃO ATUALIZADA COM SUCESSO!",
                   MsgBoxStyle.Information,
                   My.Application.Info.Title)

            ' Reloading the form shows the values the procedures recalculated.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Only a saved quotation has a change history; frm_Nome is set to this form's name before the
    ''' log search opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

        frm_Nome = Me.Name
        Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, String.Empty, False, False)
    End Sub
    Private Sub txt_AliquotaICMS_Conhecimento_Frete_GotFocus(
        sender As Object,
        e As EventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.GotFocus
        ' The hint text and the trailing 0 are passed to ComFocus; SemFocus receives 1 on leaving
        ' the box.
        Call Procedures.ComFocus(
            Me,
            txt_AliquotaICMS_Conhecimento_Frete,
            "Aliquota de ICMS do Frete a Pagar.",
            0)
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_KeyPress(
        sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.KeyPress
        ' The key is discarded when Verifica_Itens returns True. Otherwise NumerosD maps the
        ' character code, given the box's current text, to the character that is kept.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(
            Convert.ToInt32(e.KeyChar),
            Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_LostFocus(
        sender As Object,
        e As EventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.LostFocus
        Call Procedures.SemFocus(
            Me,
            txt_AliquotaICMS_Conhecimento_Frete,
            1)
    End Sub
    Private Sub txt_AliquotaICMS_Conhecimento_Frete_Validating(
        sender As Object, e As CancelEventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.Validating
        Try
            ' Formatting is skipped while the box still holds the text in txt_DescCampo.
            If txt_AliquotaICMS_Conhecimento_Frete.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_TextChanged(sender As Object, e As EventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.TextChanged
        ' Any edit, including one made by code, marks the values as changed.
        X_Alterou_Valores = True
    End Sub

    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Call Finaliza_Cotacao()
    End Sub
    Private Sub btn_CancelaOP_Click(sender As Object, e As EventArgs) Handles btn_CancelaOP.Click
        Call Cancela_Cotacao()
    End Sub
    Private Sub btn_Gerar_Ordem_Compra_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Ordem_Compra.Click
        Call Gerar_Ordem_Compra()
    End Sub

    ''' <summary>
    ''' Authorization needs a saved quotation with a positive total.
    ''' </summary>
    Private Sub btn_Autorizar_Click(sender As Object, e As EventArgs) Handles btn_Autorizar.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If CDbl(ed_VlTotalNF.Text) <= 0 Then Exit Sub

            ' The dialog opens only when no authorizing user is shown or the status is 5, the
            ' status that rejection writes.
            If Trim(lbl_Usuario_Autorizou.Text) = "" Or CDbl(ed_Status.Text) = 5 Then 'SE reprovado ou pendente
                frm_Chamou = Me.Name
                Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                ' X_Autorizou_Credito is read as soon as the dialog call returns, and the form
                ' reloads only when it is set.
                If X_Autorizou_Credito Then
                    Codigo_Pesquisado = lbl_Cod.Text
                    Call Localizar()
                End If
            End If

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' The checks run in order: an existing purchase order blocks rejection, then the user's
    ''' permission flag, then confirmation, then a required reason. Only after all of them does the
    ''' status change.
    ''' </summary>
    Private Sub btn_Reprovar_Click(sender As Object, e As EventArgs) Handles btn_Reprovar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Usuário Reprova Cotação de Compra."
            Application.DoEvents()

            'Verificação - Se Usuario não tem Permissão para Reprovar Cotação de Compras, a Operação não poderá ser Realizada.
            'Caso contrario, Atualizar Cotação

            Dim Cod_OC As String = Busca_Campo_Tabela(
                Reflection.MethodBase.GetCurrentMethod().Name,
                Me.Name,
                "CD_ORDEM_COMPRA",
                "TBL_COMPRAS_ORDEM_COMPRA",
                "CD_COTACAO = " & lbl_Cod.Text,
                "",
                "")

            ' A numeric result means a purchase order row exists for this quotation.
            If IsNumeric(Cod_OC) Then
                MsgBox("Existe uma Ordem de Compra Gerada para a Cotação Nr: " & Cod_OC & vbNewLine &
                       "Não será possível reprovar a Cotação de Compra ",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Exit Sub
            End If

            ' CBool turns the user's flag into a Boolean; a value it cannot convert raises an
            ' exception that the Catch block handles.
            If Not CBool(Busca_Campo_Tabela(
                Reflection.MethodBase.GetCurrentMethod().Name,
                Me.Name,
                "X_REPROVA_COTACAO_COMPRA",
                "TBL_USUARIOS",
                "CD_CODUSUARIO = " & Codigo_Usuario,
                "",
                "")) Then
                MsgBox("Usuário sem Permissão para Reprovar Cotação de Compras.",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Reprovar Cotação de Compra?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                      My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If


            Dim MOTIVO As String = ""

            MOTIVO = InputBox("Digite o Motivo da Reprovação : ", "Motivo Reprovação")
            ' InputBox returns an empty string when cancelled, so Cancel is refused the same way
            ' as a blank reason.
            If Trim(MOTIVO) = "" Then
                MsgBox("O Motivo da Reprovação deve ser Informado. Operação não Realizada.",
                       MsgBoxStyle.Critical,
                       My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status."
            Application.DoEvents()

            ' Single quotes in the reason are doubled so it stays one SQL literal; "d'água" is
            ' stored as "d''água". The server's GETDATE() supplies the rejection time.
            CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO SET " &
                            "CD_STATUS = 5, " &
                            "CD_USUARIO_REPROVOU = " & Codigo_Usuario & ", " &
                            "DT_REPROVACAO = GETDATE(), " &
                            "DS_MOTIVO_REPROVADO = '" & Replace(MOTIVO, "'", "''") & "' " &
                            "WHERE CD_COTACAO = " & lbl_Cod.Text)

            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' The three print buttons differ only in the layout index passed to Relatorio: 0, 1 or 2.
    ''' </summary>
    Private Sub btn_Imprimir_LeiautePadrao_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_LeiautePadrao.Click
        Relatorio(0)
    End Sub
    Private Sub btn_ImprimirLeiaute2_Click(sender As Object, e As EventArgs) Handles btn_ImprimirLeiaute2.Click
        Relatorio(1)
    End Sub
    Private Sub btn_ImprimirLeiaute3_Click(sender As Object, e As EventArgs) Handles btn_ImprimirLeiaute3.Click
        Relatorio(2)
    End Sub

    ''' <summary>
    ''' Each link opens its registration form as an MDI child. The code is passed only when it is
    ''' numeric; otherwise Codigo_Pesquisado keeps whatever value it already held.
    ''' </summary>
    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Carteira.Text) Then Codigo_Pesquisado = txt_Carteira.Text
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub lkb_Moeda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Moeda.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Moeda.Text) Then Codigo_Pesquisado = txt_Moeda.Text
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Financeiro_Moedas, 0)
    End Sub

    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Filial.Text) Then Codigo_Pesquisado = txt_Filial.Text
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_FrPagto.Text) Then Codigo_Pesquisado = txt_FrPagto.Text
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub lkb_Solicitacao_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Solicitacao.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Solicitacao.Text) Then Codigo_Pesquisado = txt_Solicitacao.Text
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Compras_Solicitacao, 0)
    End Sub

    Private Sub lkb_Fornecedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Fornecedor.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Fornecedor.Text) Then Codigo_Pesquisado = txt_Fornecedor.Text
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Fornecedor, 0)
    End Sub

    Private Sub lkb_Prazo_Entrega_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Prazo_Entrega.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_PrEntrega.Text) Then Codigo_Pesquisado = txt_PrEntrega.Text
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Prazo_Entrega, 0)
    End Sub

    Private Sub btn_Solicitacao_ChangeUICues(sender As Object, e As UICuesEventArgs) Handles btn_Solicitacao.ChangeUICues
    End Sub

    ''' <summary>
    ''' Importing documents needs a saved quotation; frm_Chamou is set to this form before the
    ''' import form opens.
    ''' </summary>
    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

        frm_Chamou = Me.Name
        Call Procedures.Centra_Detalhamento(frm_Importar_Arquivos, 0)
    End Sub
End Class
