' Handles two jobs for the invoice form: undoing the links between an invoice entry and its
' orders, budgets and service orders, and reloading the invoice totals from the database.
' Cancela_Relacionamentos reads the entry's linked codes, then writes status updates to orders,
' budgets and service orders through the shared CnBanco connection. Carrega_Totais_NF sums the
' header amounts for the entry in lbl_Cod into the form's recordset TbNotaFaturamento_Total and
' copies them into the edit boxes and form fields. It then runs the currency and formatting
' routines. Verifica_Itens reads those boxes afterwards to test whether the product or invoice
' total is zero or below.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Cadastros

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cascades a status change from one invoice entry to everything it came from, in three
    ''' independent passes keyed on the entry's CD_PEDIDO, CD_ORCAMENTO and CD_ORDEM_SERVICO
    ''' columns. Each pass runs whenever its column holds a number, so a row with both an order and
    ''' a budget updates both chains. Cod_Lancamento is pasted into the SQL text, so it must be a
    ''' numeric literal.
    ''' </summary>
    Private Sub Cancela_Relacionamentos(ByVal Cod_Lancamento As String, ByVal Origem As Long)

        Dim Tb_Pendencias As New ADODB.Recordset

        Try

            Dim SQL_Busca_Pendencias As String = ""

            With Tb_Pendencias

                .ActiveConnection = CnBanco
                ' A client-side cursor is what lets RecordCount below return a real count instead
                ' of -1.
                .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient
                SQL_Busca_Pendencias = "SELECT CD_PEDIDO, CD_ORCAMENTO, CD_ORDEM_SERVICO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Pendencias, SQL_Busca_Pendencias)
                SQL_Busca_Pendencias = ""
                ' Status code of the row flagged X_PERDIDO = 1. Orders are only moved to this
                ' status when the result passes IsNumeric, so an empty lookup leaves orders
                ' untouched.
                Dim vStCodigoPedido As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_PERDIDO = 1", "", "")

                If .RecordCount > 0 Then
                    Dim Cod_Orc, Cod_Ped, Cod_OS As String
                    Cod_Orc = ""
                    Cod_Ped = ""
                    Cod_OS = ""

                    ' CD_PEDIDOS_IMPORTADOS is a ";"-separated list. An empty or single-code value
                    ' splits into one element, so Count > 1 only when at least two parts exist.
                    ' For example "12;15" gives two elements and takes the loop below.
                    Dim codigosPedidosImportados As String() = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                          Me.Name, "CD_PEDIDOS_IMPORTADOS", "TBL_NOTAS_FATURAMENTO",
                                                                          " CD_LANCAMENTO = " & Cod_Lancamento, "", "").Split(";")

                    If codigosPedidosImportados.Count > 1 Then

                        ' Each imported order gets the X_PERDIDO status. Blank or non-numeric
                        ' parts such as a trailing "" after "12;15;" fail TryParse and are
                        ' skipped. This branch does not go on to budgets or service orders of
                        ' those orders.
                        For Each codigoPedido As String In codigosPedidosImportados

                            Dim codPedidoImportado As Long

                            If IsNumeric(vStCodigoPedido) AndAlso Long.TryParse(codigoPedido.Trim(), codPedidoImportado) Then

                                CnBanco.Execute(String.Format("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = {0} WHERE CD_PEDIDO = {1}", vStCodigoPedido, codPedidoImportado))

                            End If

                        Next

                    ElseIf IsNumeric(Tb_Pendencias.Fields("CD_PEDIDO").Value) Then
                        ' With no X_PERDIDO status configured, the order is left as is and the
                        ' user is warned instead.
                        If IsNumeric(vStCodigoPedido) Then
                            ' The order takes the X_PERDIDO status only when the helper returns
                            ' True for this entry and order. Otherwise it gets the partial status
                            ' from BuscarStatusRealPedido, provided an X_PARCIAL row exists
                            ' (lookup result above 0).
                            If VerificarQuantidadeProdutosSemelhantesNotaFiscalPedido(Cod_Lancamento, Tb_Pendencias.Fields("CD_PEDIDO").Value) Then
                                CnBanco.Execute(String.Format("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = {0} WHERE CD_PEDIDO = {1}", vStCodigoPedido, Tb_Pendencias.Fields("CD_PEDIDO").Value))
                            Else
                                Dim cdStatusPedidoParcial As Integer = retornarValorConsulta(Of Integer)("SELECT CD_STATUS FROM TBL_STATUS_GLOBAL WHERE X_PARCIAL = 1", 0, False)
                                If cdStatusPedidoParcial > 0 Then
                                    CnBanco.Execute(
                                $"UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = {BuscarStatusRealPedido(StatusPedido.Parcial)} WHERE CD_PEDIDO = " & Tb_Pendencias.Fields("CD_PEDIDO").Value)
                                End If
                            End If
                        Else
                            MsgBox("O Pedido Nr.: " & Tb_Pendencias.Fields("CD_PEDIDO").Value & " não pode ser Cancelado!" & vbCrLf & "Não Existe Status de Cancelamento de Pedidos!",
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        End If

                        ' Runs whatever the order's status outcome was. The order's own budget and
                        ' service order are both set to status 4 when their codes are numeric.
                        Cod_Orc = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORCAMENTO", "TBL_PEDIDOS", "CD_PEDIDO = " & Tb_Pendencias.Fields("CD_PEDIDO").Value, "", "")

                        If IsNumeric(Cod_Orc) Then

                            CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4 WHERE CD_ORCAMENTO = " & Cod_Orc)

                        End If

                        Cod_OS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORDEM_SERVICO", "TBL_PEDIDOS", "CD_PEDIDO = " & Tb_Pendencias.Fields("CD_PEDIDO").Value, "", "")

                        If IsNumeric(Cod_OS) Then

                            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & Cod_OS)

                        End If

                    End If

                    ' Second pass, from the entry's own budget: the budget gets status 4, the
                    ' order recorded on the budget gets the X_PERDIDO status, and the budget's
                    ' service order gets status 4.
                    If IsNumeric(Tb_Pendencias.Fields("CD_ORCAMENTO").Value) Then

                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4 WHERE CD_ORCAMENTO = " & Tb_Pendencias.Fields("CD_ORCAMENTO").Value)
                        Cod_Ped = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PEDIDO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & Tb_Pendencias.Fields("CD_ORCAMENTO").Value, "", "")

                        If IsNumeric(Cod_Ped) AndAlso IsNumeric(vStCodigoPedido) Then

                            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & vStCodigoPedido & " WHERE CD_PEDIDO = " & Cod_Ped)

                        End If

                        Cod_OS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORDEM_SERVICO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & Tb_Pendencias.Fields("CD_ORCAMENTO").Value, "", "")

                        If IsNumeric(Cod_OS) Then

                            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & Cod_OS)

                        End If

                    End If

                    ' Third pass, from the entry's own service order: it gets status 4, and so
                    ' does the budget recorded on it.
                    If IsNumeric(Tb_Pendencias.Fields("CD_ORDEM_SERVICO").Value) Then

                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & Tb_Pendencias.Fields("CD_ORDEM_SERVICO").Value)
                        Cod_Orc = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORCAMENTO", "TBL_ORDEM_SERVICO", "CD_ORDEM = " & Tb_Pendencias.Fields("CD_ORDEM_SERVICO").Value, "", "")

                        If IsNumeric(Cod_Orc) Then

                            CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4 WHERE CD_ORCAMENTO = " & Cod_Orc)

                        End If

                        ' Re-reads CD_ORDEM for the same service order, so Cod_OS is numeric only
                        ' if that row exists.
                        Cod_OS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORDEM", "TBL_ORDEM_SERVICO", "CD_ORDEM = " & Tb_Pendencias.Fields("CD_ORDEM_SERVICO").Value, "", "")

                        ' When the repository returns a cancelled-situation code above 0,
                        ' CD_STATUS_SITUACAO is written along with status 4. Otherwise only
                        ' CD_STATUS is set.
                        Dim cdStatusOS As Integer = _statusOrdemServico.BuscarStatusCancelado().Codigo

                        If IsNumeric(Cod_OS) AndAlso cdStatusOS > 0 Then

                            CnBanco.Execute($"UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4, CD_STATUS_SITUACAO = {cdStatusOS} WHERE CD_ORDEM = " & Cod_OS)

                        ElseIf IsNumeric(Cod_OS) Then

                            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 4 WHERE CD_ORDEM = " & Cod_OS)

                        End If

                    End If

                End If

                .Close()
                ' Clearing the variable after Close makes the Finally block skip it on the normal
                ' path. Finally only closes the recordset when an exception left it open.
                Tb_Pendencias = Nothing

            End With

        Catch ex As Exception

            ' Errors are reported through Trata_Erros and not rethrown. Updates already executed
            ' before the failure stay in the database.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            If Tb_Pendencias IsNot Nothing AndAlso Tb_Pendencias.State = Global.ADODB.ObjectStateEnum.adStateOpen Then
                Tb_Pendencias.Close()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the chosen amount is zero or negative, i.e. the invoice has nothing
    ''' billable. X_Validar_Total selects ed_VlTotalNF, otherwise ed_VlProdutos is tested. Example:
    ''' "0" gives True, "150" gives False.
    ''' </summary>
    Private Function Verifica_Itens(Optional X_Validar_Total As Boolean = False) As Boolean

        Try

            Dim VlProdutos As String = ""

            If X_Validar_Total Then

                VlProdutos = ed_VlTotalNF.Text

            Else

                VlProdutos = ed_VlProdutos.Text

            End If

            ' CDbl converts the box text using the current culture. Text it cannot convert, such
            ' as an empty box, throws, is reported in the Catch, and the function then returns its
            ' default False.
            If CDbl(VlProdutos) <= 0 Then

                Verifica_Itens = True

            Else

                Verifica_Itens = False

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Rebuilds every total shown on the form from the header row of the entry in lbl_Cod, then
    ''' recalculates currency values and reformats the boxes. Call it after anything that changes
    ''' the stored header amounts.
    ''' </summary>
    Private Sub Carrega_Totais_NF()

        Try

            Dim strSql As New System.Text.StringBuilder

            With Me

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
                ' DoEvents lets the status bar text paint before the query blocks the UI thread.
                Application.DoEvents()
                Loading_Inicia(False)

                ' The recordset is form-level and reused between calls, so it is closed first. ADO
                ' raises an error when an already open recordset is opened again.
                If TbNotaFaturamento_Total.State = Global.ADODB.ObjectStateEnum.adStateOpen Then

                    TbNotaFaturamento_Total.Close()

                End If

                ' Every column is wrapped in ISNULL(SUM(...),0), so a matching row always yields
                ' numbers, never NULL. The GROUP BY on CD_LANCAMENTO means an entry with no row
                ' returns no row at all. The field reads below then fail and control goes to the
                ' Catch.
                strSql.AppendLine("SELECT ISNULL(SUM(NR_ITENS),0) AS NR_ITENS, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_TRIBUTOS_NF), 0) AS VL_TRIBUTOS_NF,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_ICMS_TOTAL_NF),0) AS VL_ICMS_TOTAL_NF,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_PRE_EMPREGO),0) AS VL_PRE_EMPREGO, ISNULL(SUM(VL_DESCONTO_ITENS),0) AS VL_DESCONTO_ITENS,")
                strSql.AppendLine("ISNULL(SUM(VL_DESCONTO_SERVICOS),0) AS VL_DESCONTO_SERVICOS, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_DESCONTO_PIS_COFINS),0) AS VL_DESCONTO_PIS_COFINS,")
                strSql.AppendLine("ISNULL(SUM(VL_PRODUTOS),0) AS VL_MATERIAIS, ISNULL(SUM(VL_IMPOSTO_RETIDO_SERVICOS),0) AS VL_RETENCOES, ISNULL(SUM(VL_IMPOSTO_RETIDO_PRODUTOS),0) AS VL_RETENCOES_PRODUTOS,")
                strSql.AppendLine("ISNULL(SUM(VL_SERVICOS),0) AS VL_SERVICOS, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_BASE_ICMS),0) AS VL_BASE_ICMS, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_BASE_ICMS_SUBST),0) AS VL_BASE_ICMS_SUBST,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_ICMS),0) AS VL_ICMS, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_IPI),0) AS VL_IPI, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_ICMS_SUBST),0)  AS VL_ICMS_SUBST,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_TOTAL),0) AS VL_TOTAL, ISNULL(SUM(VL_MATERIAIS_CONTRATO),0) AS VL_MATERIAIS_CONTRATO,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_TRIBUTOS_NF_FEDERAL), 0) AS VL_TRIBUTOS_NF_FEDERAL, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_TRIBUTOS_NF_ESTADUAL), 0) AS VL_TRIBUTOS_NF_ESTADUAL,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_TRIBUTOS_NF_MUNICIPAL), 0) AS VL_TRIBUTOS_NF_MUNICIPAL,")

                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_CBS), 0) AS VL_CBS,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_BASE_CBS), 0) AS VL_BASE_CBS,")

                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_BASE_IBS_MUNICIPAL), 0) AS VL_BASE_IBS_MUNICIPAL,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_IBS_MUNICIPAL), 0) AS VL_IBS_MUNICIPAL,")

                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_BASE_IMPOSTO_SELETIVO), 0) AS VL_BASE_IMPOSTO_SELETIVO,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_IMPOSTO_SELETIVO), 0) AS VL_IMPOSTO_SELETIVO,")

                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_BASE_IBS_ESTADUAL), 0) AS VL_BASE_IBS_ESTADUAL,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_IBS_ESTADUAL), 0) AS VL_IBS_ESTADUAL,")

                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_FUST), 0) AS VL_FUST,")
                strSql.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_FUNTTEL), 0) AS VL_FUNTTEL")

                strSql.AppendLine("FROM DBO.TBL_NOTAS_FATURAMENTO")
                ' lbl_Cod.Text is inserted directly into the WHERE clause and must hold the
                ' numeric entry code.
                strSql.AppendLine(String.Format("WHERE (TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {0})", Me.lbl_Cod.Text))
                strSql.AppendLine("GROUP BY TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO")

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbNotaFaturamento_Total, strSql.ToString())

                TbNotaFaturamento_Total.Requery()

                .ed_ValorBaseImpostoSeletivo.Text = TbNotaFaturamento_Total.Fields("VL_BASE_IMPOSTO_SELETIVO").Value
                .ed_ValorImpostoSeletivo.Text = TbNotaFaturamento_Total.Fields("VL_IMPOSTO_SELETIVO").Value

                .ed_ValorIbsMunicipal.Text = TbNotaFaturamento_Total.Fields("VL_IBS_MUNICIPAL").Value
                .ed_ValorIbsEstadual.Text = TbNotaFaturamento_Total.Fields("VL_IBS_ESTADUAL").Value

                .ed_ValorBaseIbsCbs.Text = TbNotaFaturamento_Total.Fields("VL_BASE_CBS").Value
                .ed_ValorCbs.Text = TbNotaFaturamento_Total.Fields("VL_CBS").Value

                .ed_VlTotalNF.Text = TbNotaFaturamento_Total.Fields("VL_TOTAL").Value
                ' Item and service discounts are kept in form fields rather than boxes, for use by
                ' other routines of the form.
                Vl_Desconto_Itens = TbNotaFaturamento_Total.Fields("VL_DESCONTO_ITENS").Value
                Vl_Desconto_Servicos = TbNotaFaturamento_Total.Fields("VL_DESCONTO_SERVICOS").Value

                .ed_VlBase_ICMS.Text = TbNotaFaturamento_Total.Fields("VL_BASE_ICMS").Value
                .ed_VlBase_ICMS_Subst.Text = TbNotaFaturamento_Total.Fields("VL_BASE_ICMS_SUBST").Value
                .ed_VlICMS.Text = TbNotaFaturamento_Total.Fields("Vl_ICMS").Value
                .ed_VlICMS_Subst.Text = TbNotaFaturamento_Total.Fields("Vl_ICMS_SUBST").Value
                .ed_VlIPI.Text = TbNotaFaturamento_Total.Fields("Vl_IPI").Value
                .ed_VlProdutos.Text = TbNotaFaturamento_Total.Fields("VL_MATERIAIS").Value
                .ed_VlServicos.Text = TbNotaFaturamento_Total.Fields("VL_SERVICOS").Value
                ' The approximate tax box shows the sum of the generic, federal, state and
                ' municipal tribute columns. For example 10 + 4 + 3 + 1 gives 18.
                .ed_VlAproxTributos.Text = TbNotaFaturamento_Total.Fields("VL_TRIBUTOS_NF").Value +
                    TbNotaFaturamento_Total.Fields("VL_TRIBUTOS_NF_FEDERAL").Value +
                    TbNotaFaturamento_Total.Fields("VL_TRIBUTOS_NF_ESTADUAL").Value +
                    TbNotaFaturamento_Total.Fields("VL_TRIBUTOS_NF_MUNICIPAL").Value
                .ed_NrItens.Text = TbNotaFaturamento_Total.Fields("NR_ITENS").Value
                .ed_VlRetencoes.Text = TbNotaFaturamento_Total.Fields("VL_RETENCOES").Value
                .ed_VlRetencoes_Produtos.Text = TbNotaFaturamento_Total.Fields("VL_RETENCOES_PRODUTOS").Value
                ' Total discounts add the item, service and PIS/COFINS discounts from the database
                ' to the manual discount typed in txt_VlDesconto. For example 10 + 5 + 2 + 3 gives
                ' 20. The leading CDbl makes the whole expression numeric addition. A non-numeric
                ' txt_VlDesconto throws and aborts the refresh.
                .ed_VlTotal_Descontos.Text = CDbl(TbNotaFaturamento_Total.Fields("VL_DESCONTO_ITENS").Value) +
                    TbNotaFaturamento_Total.Fields("VL_DESCONTO_SERVICOS").Value +
                    CDbl(TbNotaFaturamento_Total.Fields("VL_DESCONTO_PIS_COFINS").Value) +
                    CDbl(txt_VlDesconto.Text)
                .ed_VlTotal_Materiais_Contrato.Text = TbNotaFaturamento_Total.Fields("VL_MATERIAIS_CONTRATO").Value
                Vl_Pre_Emprego = TbNotaFaturamento_Total.Fields("VL_PRE_EMPREGO").Value
                Vl_ICMS_Total_NF = TbNotaFaturamento_Total.Fields("VL_ICMS_TOTAL_NF").Value
                ' FCP ST is not a header column, so it is summed from the item table for the same
                ' entry. 0 is used as the value when the query yields nothing.
                .ed_VlFcpSt.Text = retornarValorConsulta(Of Double)($"SELECT ISNULL(SUM(TBL_NOTAS_FATURAMENTO_ITENS.VL_FCP_ST),0) FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO =  {Me.lbl_Cod.Text})", 0, False)
                .ed_VlFUST.Text = TbNotaFaturamento_Total.Fields("VL_FUST").Value
                .ed_VlFunttel.Text = TbNotaFaturamento_Total.Fields("VL_FUNTTEL").Value

                ' Runs after all boxes are filled, because the currency total and the formatting
                ' read the raw values just assigned. Loading_Fim is reached only when no exception
                ' occurred before it.
                CalcularTotalMoeda()

                Formata_Campos()

                Loading_Fim(False)

            End With

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
