Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Accounting account of the note's entity (txt_Entidade) in this company, from
    ''' TBL_ENTIDADES_CONTA_CONTABEIS: the supplier account (CD_CONTA_CTB_FOR) for "FORNECEDOR",
    ''' otherwise the customer account (CD_CONTA_CTB_CLI). Empty when the entity has none.
    ''' </summary>
    Private Function Busca_Conta_Contabil(ByVal Tipo_Entidade As String) As String
        If Not IsNumeric(txt_Entidade.Text) Then Return String.Empty

        Dim coluna As String = If(Convert.ToString(Tipo_Entidade) = "FORNECEDOR", "CD_CONTA_CTB_FOR", "CD_CONTA_CTB_CLI")
        Dim tabela As ADODB.Recordset = Nothing
        Try
            tabela = Executar_Consulta("SELECT TOP 1 " & coluna & " AS CD_CONTA FROM DBO.TBL_ENTIDADES_CONTA_CONTABEIS " &
                                       "WHERE CD_ENTIDADE = ? AND CD_EMPRESA = ? AND " & coluna & " IS NOT NULL",
                                       CLng(txt_Entidade.Text), CLng(Codigo_Empresa))
            If tabela.EOF Then Return String.Empty
            Return Convert.ToString(tabela.Fields("CD_CONTA").Value)
        Finally
            If tabela IsNot Nothing AndAlso tabela.State = ADODB.ObjectStateEnum.adStateOpen Then tabela.Close()
        End Try
    End Function

End Class
