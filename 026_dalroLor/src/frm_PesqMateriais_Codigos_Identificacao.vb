''' <summary>
''' The identification codes (TBL_MATERIAIS_CODIGOS_IDENTIFICACAO) of the product of the items
''' screen that opened it (its txt_Produto); the chosen code goes into that screen's txt_OBS,
''' from which the search was opened.
''' </summary>
Public Class frm_PesqMateriais_Codigos_Identificacao
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Códigos de Identificação", "CD_IDENTIFICACAO", "CD_IDENTIFICACAO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Produto = Valor_Chamou("txt_Produto")
        If Produto = "" Then Return Nothing
        Valores.Add(CLng(Produto))
        Return "SELECT * FROM DBO.TBL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE CD_MATERIAL = ? ORDER BY CD_IDENTIFICACAO"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        Dim Observacao = If(Chamou Is Nothing, Nothing, Chamou.Controls.Find("txt_OBS", True).FirstOrDefault())
        If Observacao IsNot Nothing Then Observacao.Text = Convert.ToString(Linha_Escolhida.Cells("CD_IDENTIFICACAO").Value)
    End Sub
End Class
