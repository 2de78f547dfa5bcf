' Builds the header and totals of the item-entry screen for a budget. Carrega_Dados_Cabecalho
' copies the header from the open frm_Orcamentos form into this form's controls and fields.
' Carrega_Totais_Itens then sums the item rows of the budget code in ed_Orcamento through the
' shared ADODB recordset TbOrcamento_Total and fills the total boxes. That means the header must
' be loaded before the totals, since CLng on an empty code raises an error. Both methods pass any
' exception to Trata_Erros and stop there.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Repositorio.Cadastros

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads frm_Orcamentos at the moment of the call, so that form must already hold the current
    ''' budget.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            ' Lets the status label repaint before the work starts.
            Application.DoEvents()

            ed_Orcamento.Text = frm_Orcamentos.lbl_Cod.Text
            ed_Cliente.Text = frm_Orcamentos.txt_Cliente.Text
            lbl_Cliente.Text = frm_Orcamentos.txt_Cliente_Digitado.Text
            ed_DtEmissao.Text = frm_Orcamentos.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Orcamentos.lbl_Usuario.Text

            Vl_Ultima_Cotacao = frm_Orcamentos.txt_VlCotacao.Text
            ' When the text is not numeric, Cod_Vendedor_Indicador keeps whatever value it already
            ' had.
            If IsNumeric(frm_Orcamentos.txt_Vendedor_Indicador_Venda.Text) Then
                Cod_Vendedor_Indicador = frm_Orcamentos.txt_Vendedor_Indicador_Venda.Text
            End If
            X_Usa_Desconto_Valor = frm_Orcamentos.X_Usa_Desconto_Valor

            ' A non-numeric status makes CInt throw, which skips every later step, and the label
            ' is left at "Aguarde".
            StatusOrcamento = CInt(frm_Orcamentos.ed_Status.Text)
            ' Status 2 disables Excluir. Nothing in this method turns it back on.
            If StatusOrcamento = 2 Then
                btn_Excluir.Enabled = False
            End If

            ' Appends the description whose code matches the last classification. With no match,
            ' FirstOrDefault gives Nothing and only " - " is added.
            If Not String.IsNullOrEmpty(frm_Orcamentos.txtUltimaClassificacao.Text) Then
                lbl_Cliente.Text += String.Format(" - {0}", _entidadeRepositorio.ObterMultiplasClassificacoes().Where(Function(x) x.CodigoClassificacao = frm_Orcamentos.txtUltimaClassificacao.Text).[Select](Function(y) y.DescricaoClassificacao).FirstOrDefault())
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the item totals, then reloads the grid and reformats the fields.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Dim SQL As String = ""
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            ' The SQL is built only on the first call, while Source is empty. Later calls just
            ' requery, so the WHERE keeps the budget code read at that first call.
            If TbOrcamento_Total.Source = "" Then
                With TbOrcamento_Total
                    ' A State of 1 means the recordset is open. It is closed so Abrir_RecordSet
                    ' can reopen it.
                    If .State = 1 Then .Close()

                    ' ISNULL turns the SUMs into 0 for a budget with no items, so the text boxes
                    ' get 0 instead of NULL.
                    SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, " _
                    & "ISNULL(SUM(VL_TOTAL),0) AS VL_PRODUTOS, " _
                    & "ISNULL(SUM(VL_ICMS_SUBST),0) AS VL_ICMS_SUBST, " _
                    & "ISNULL(SUM(VL_ICMS),0) AS VL_ICMS, " _
                    & "ISNULL(SUM(VL_IPI),0) AS VL_IPI, " _
                    & "ISNULL(SUM(VL_DESCONTO),0) AS VL_DESCONTO, " _
                    & "ISNULL(SUM(VL_FCP_ST),0) AS VL_FCP_ST, " _
                    & "ISNULL(SUM(VL_BASE_IMPOSTO_SELETIVO),0) AS VL_BASE_IMPOSTO_SELETIVO, " _
                    & "ISNULL(SUM(VL_IMPOSTO_SELETIVO),0) AS VL_IMPOSTO_SELETIVO, " _
                    & "ISNULL(SUM(VL_BASE_CBS),0) AS VL_BASE_CBS, " _
                    & "ISNULL(SUM(VL_CBS),0) AS VL_CBS, " _
                    & "ISNULL(SUM(VL_IBS_ESTADUAL),0) AS VL_IBS_ESTADUAL, " _
                    & "ISNULL(SUM(VL_IBS_MUNICIPAL),0) AS VL_IBS_MUNICIPAL " _
                    & "FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = " & CLng(ed_Orcamento.Text) & ")"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbOrcamento_Total, SQL)
                    SQL = String.Empty
                End With
            End If

            With TbOrcamento_Total
                ' Re-running the query picks up items saved since the previous call.
                .Requery()
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVl_ICMS.Text = .Fields("VL_ICMS").Value
                ed_TotalVl_ICMSSubst.Text = .Fields("VL_ICMS_SUBST").Value
                ed_TotalVl_IPI.Text = .Fields("Vl_IPI").Value
                ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value
                ed_TotalVl_Desconto.Text = .Fields("VL_DESCONTO").Value
                ' Net value is products minus discount, for example 1000 - 50 = 950.
                ed_VlTotal_Liquido.Text = .Fields("VL_PRODUTOS").Value - .Fields("VL_DESCONTO").Value

                ed_VlFcpSt.Text = .Fields("VL_FCP_ST").Value

                Dim VL_IMPOSTO_SELETIVO = .Fields("VL_IMPOSTO_SELETIVO").Value
                Dim VL_IBS_MUNICIPAL = .Fields("VL_IBS_MUNICIPAL").Value
                Dim VL_IBS_ESTADUAL = .Fields("VL_IBS_ESTADUAL").Value
                Dim VL_CBS = .Fields("VL_CBS").Value

                ed_ValorBaseImpostoSeletivo.Text = .Fields("VL_BASE_IMPOSTO_SELETIVO").Value
                ed_ValorBaseIbsCbs.Text = .Fields("VL_BASE_CBS").Value
                ed_ValorImpostoSeletivo.Text = VL_IMPOSTO_SELETIVO
                ed_ValorIbsMunicipal.Text = VL_IBS_MUNICIPAL
                ed_ValorIbsEstadual.Text = VL_IBS_ESTADUAL
                ed_ValorCbs.Text = VL_CBS

            End With

            ' Runs only if every field read above succeeded.
            Carrega_Grid_Itens()

            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
