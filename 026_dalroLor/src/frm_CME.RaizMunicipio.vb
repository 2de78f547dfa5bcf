Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' City root code (CD_RAIS) of the branch: branch → its entity → the entity's city, as
    ''' frm_Servicos.ObterCodigoRaizMunicipio does. Empty when the branch has no city.
    ''' </summary>
    Private Function getRaizMunicipioFilial(ByVal codigoFilial As Object) As String
        Dim tabela As ADODB.Recordset = Nothing
        Try
            tabela = Executar_Consulta("SELECT C.CD_RAIS FROM DBO.TBL_ENDERECO_CIDADES C " &
                                       "INNER JOIN DBO.TBL_ENTIDADES E ON E.CD_CIDADE = C.CD_CIDADE " &
                                       "INNER JOIN DBO.TBL_EMPRESAS_FILIAIS F ON F.CD_ENTIDADE = E.CD_ENTIDADE " &
                                       "WHERE F.CD_FILIAL = ?", CInt(codigoFilial))
            If tabela.EOF Then Return String.Empty
            Return tabela.Fields("CD_RAIS").Value.ToString()
        Finally
            If tabela IsNot Nothing AndAlso tabela.State = ADODB.ObjectStateEnum.adStateOpen Then tabela.Close()
        End Try
    End Function

End Class
