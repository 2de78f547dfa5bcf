Partial Public Class frm_Materiais

    ''' <summary>
    ''' A volume/index value shown with the branch's quantity decimals (TBL_EMPRESAS_FILIAIS
    ''' NR_CASAS_DECIMAIS_QUANTIDADES; 4, as the other index fields, when the branch has none).
    ''' </summary>
    Private Function ObterQuantidadeCasasDecimaisVolume(ByVal Valor As String) As String
        Dim Casas As Integer = 4
        Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT NR_CASAS_DECIMAIS_QUANTIDADES FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?",
                                                      CLng(Codigo_Filial), CLng(Codigo_Empresa))
        If Not Rs.EOF AndAlso IsNumeric(Rs.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then Casas = CInt(Rs.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value)
        Rs.Close()
        Return Format(If(IsNumeric(Valor), CDbl(Valor), 0), "N" & Casas)
    End Function

End Class
