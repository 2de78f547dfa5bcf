''' <summary>
''' The withheld taxes (TBL_IMPOSTOS_RETIDOS) with their variation; the chosen code goes back in
''' Codigo_Pesquisado (with SelecionouRegistroPesquisa), which the openers look up again.
''' </summary>
Public Class frm_PesqImpostos_Retido
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Impostos Retidos", "CD_IMPOSTO", "VL_VARIACAO_IMPOSTO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        SelecionouRegistroPesquisa = False
        Return "SELECT * FROM DBO.TBL_IMPOSTOS_RETIDOS ORDER BY CD_IMPOSTO"
    End Function
End Class
