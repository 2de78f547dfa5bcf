''' <summary>
''' The SPED table codes (SEL_SPED) for the PIS/COFINS credit or debit types: the opener's
''' frm_Nome suffix (_Tipo_Credito_Pis_Cofins, _Dacon_Tipo_Debito_Pis_Cofins...) names its field,
''' and credit types are the codes of groups 4.3.06, 4.3.07 and 4.3.09, debit types the others.
''' </summary>
Public Class frm_PesqSPED
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Tabelas SPED", "CD_TABELA_SPED", "DS_TABELA_SPED")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Grupos As String = "(SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.06' OR SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.07' OR SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.09')"
        Return "SELECT CD_TABELA_SPED, DS_TABELA_SPED FROM DBO.SEL_SPED WHERE (CD_TABELA_SPED <> '') AND " &
               If(Nome_Chamou.Contains("Credito"), Grupos, "NOT " & Grupos) & " ORDER BY CD_TABELA_SPED"
    End Function
End Class
