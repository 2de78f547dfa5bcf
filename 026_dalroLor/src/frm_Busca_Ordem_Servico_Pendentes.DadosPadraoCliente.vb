Partial Public Class frm_Busca_Ordem_Servico_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Customer defaults the generated invoice takes from the register (SEL_CLIENTES) of the
    ''' order's customer: the redispatch carrier. Cleared when the customer has none, so a previous
    ''' customer's carrier is not carried over.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()
        Cd_Transportador_Redespacho = String.Empty
        If dgv_Pesquisa.CurrentRow Is Nothing OrElse Not IsNumeric(dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value) Then Exit Sub

        Dim cliente As ADODB.Recordset = Nothing
        Try
            cliente = Executar_Consulta("SELECT CD_TRANSPORTADOR_REDESPACHO FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE = ?", CLng(dgv_Pesquisa.CurrentRow.Cells.Item("CD_CLIENTE").Value))
            If Not cliente.EOF AndAlso IsNumeric(cliente.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                Cd_Transportador_Redespacho = CStr(cliente.Fields("CD_TRANSPORTADOR_REDESPACHO").Value)
            End If
        Finally
            If cliente IsNot Nothing AndAlso cliente.State = ADODB.ObjectStateEnum.adStateOpen Then cliente.Close()
        End Try
    End Sub

End Class
