''' <summary>
''' The sales note an order went into, shown under the order as frm_Pedidos shows it: the note whose
''' CD_PEDIDO is the order, or whose imported-orders list (CD_PEDIDOS_IMPORTADOS, codes separated by
''' ';') holds it.
''' </summary>
Partial Public Class frm_Pedidos_Rapido

    Private Sub Get_Nota_Fiscal()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Vinculada."
            Application.DoEvents()

            Dim Codigo_Pedido As Long = CLng(lbl_Cod.Text)
            Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO, DT_EMISSAO, CD_PEDIDO, CD_PEDIDOS_IMPORTADOS " &
                                                           "FROM DBO.TBL_NOTAS_FATURAMENTO " &
                                                           "WHERE CD_PEDIDO = ? OR (';' + CD_PEDIDOS_IMPORTADOS + ';' LIKE ?)",
                                                           Codigo_Pedido, "%;" & Codigo_Pedido & ";%")
            lbl_Nota_Fiscal.Text = ""
            If Not Rst.EOF Then
                lbl_Nota_Fiscal.Text = "Pedido Vinculado a Nota Fiscal : " & Rst.Fields("NR_DOCUMENTO").Value & " Emitida em: " & Rst.Fields("DT_EMISSAO").Value
            End If
            Rst.Close()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
