''' <summary>
''' The totals of the order's services (TBL_PEDIDOS_SERVICOS), as the billing service screen
''' totals its items: count, ISS base and taxes, retained ISS, discount and the net value (services
''' less discount); then the grid is reloaded and the fields formatted.
''' </summary>
Partial Public Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Totais_Itens()

        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim Totais As ADODB.Recordset = Executar_Consulta("SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_BASE_ISS),0) AS VL_BASE_ISS, ISNULL(SUM(VL_ISS),0) AS VL_ISS, " &
                                                              "ISNULL(SUM(VL_ISS_RETIDO),0) AS VL_ISS_RETIDO, ISNULL(SUM(VL_INSS),0) AS VL_INSS, ISNULL(SUM(VL_IRRF),0) AS VL_IRRF, " &
                                                              "ISNULL(SUM(VL_CSLL),0) AS VL_CSLL, ISNULL(SUM(VL_DESCONTO),0) AS VL_DESCONTO, ISNULL(SUM(VL_TOTAL),0) AS VL_SERVICOS " &
                                                              "FROM DBO.TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = ?", CLng(Val(ed_Pedido.Text)))

            ' An aggregate without GROUP BY always returns one row, also for an order without
            ' services.
            ed_TotalQuantidade.Text = Totais.Fields("NR_QUANTIDADE").Value
            ed_TotalVlBase_ISS.Text = Totais.Fields("VL_BASE_ISS").Value
            ed_TotalVl_ISS.Text = Totais.Fields("VL_ISS").Value
            ed_TotalVl_ISSRetido.Text = Totais.Fields("VL_ISS_RETIDO").Value
            ed_TotalVl_INSS.Text = Totais.Fields("VL_INSS").Value
            ed_TotalVl_IRRF.Text = Totais.Fields("VL_IRRF").Value
            ed_TotalVlCSLL.Text = Totais.Fields("VL_CSLL").Value
            ed_TotalVlDesconto.Text = Totais.Fields("VL_DESCONTO").Value
            ed_TotalVl_Servicos.Text = Totais.Fields("VL_SERVICOS").Value
            ed_TotalVl_Liquido.Text = CDbl(Totais.Fields("VL_SERVICOS").Value) - CDbl(Totais.Fields("VL_DESCONTO").Value)
            Totais.Close()

            Carrega_Grid_Itens()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
