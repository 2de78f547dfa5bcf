''' <summary>
''' The serial numbers of the opener's product (its ed_Produto) still in stock: the rows of the
''' user's stock-serials list (TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE, as Verifica_Numero_Serie reads
''' it) that have not left. The chosen one goes to the opener's txt_Serie, which validates it.
''' </summary>
Public Class frm_PesqNumero_Serie
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Números de Série Disponíveis", "DS_NR_SERIE", "DS_NR_SERIE")
    End Sub

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "Serie"
        End Get
    End Property

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Produto = Valor_Chamou("ed_Produto", "txt_Produto")
        If Produto = "" Then Return Nothing
        Valores.Add(CLng(Produto))
        Valores.Add(CLng(Codigo_Usuario))
        Return "SELECT DISTINCT DS_NR_SERIE, DS_ORIGEM, CD_LANCAMENTO, DS_OBS FROM DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE" &
               " WHERE CD_MATERIAL = ? AND CD_USUARIO = ? AND CD_LANCAMENTO > 0 AND ISNULL(X_SAIU, 0) = 0 ORDER BY DS_NR_SERIE"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        Dim Campo = Campo_Chamou("txt")
        If Campo Is Nothing Then Exit Sub
        Campo.Text = Convert.ToString(Linha_Escolhida.Cells("DS_NR_SERIE").Value)
        Campo.Focus()
    End Sub
End Class
