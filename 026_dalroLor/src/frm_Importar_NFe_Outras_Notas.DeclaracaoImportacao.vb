Partial Public Class frm_Importar_NFe_Outras_Notas

    ''' <summary>
    ''' The import declaration (DI) of one item of the NF-e being imported, as read from its XML
    ''' (GetDeclaracaoImportacao, GetDeclaracaoImportacaoAdicoes): the dates in yyMMdd and the
    ''' numbers as the XML text, for the TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO scripts.
    ''' </summary>
    Private Class DeclaracaoImportacao
        Public Property NumeroDocumento As String
        Public Property DataRegistro As String
        Public Property LocalDesembaraco As String
        Public Property UfDesembaraco As String
        Public Property DataDesembaraco As String
        Public Property TipoTransporteInternacional As TipoTransporteInternacional
        Public Property ValorAdicionalFreteRenovacaoMarinhaMercante As String
        Public Property TipoIntermedio As TipoIntermedio
        Public Property CNPJ As String
        Public Property CodigoExportador As String
        Public Property NumeroAdicao As String
        Public Property NumeroSequencialAdicao As String
        Public Property CodigoFabricante As String
    End Class

End Class
