''' <summary>
''' The branch's pre-sales (TBL_PDV_PRE_VENDA), newest first, with the customer's name; the
''' chosen one goes back as Codigo_Pesquisado, which frm_Pre_Venda loads.
''' </summary>
Public Class frm_PesqPreVenda
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Pré-Vendas", "CD_PRE_VENDA", "DS_ENTIDADE")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Valores.AddRange({Codigo_Empresa, Codigo_Filial})
        Return "SELECT P.CD_PRE_VENDA, P.DT_EMISSAO, P.CD_CLIENTE, E.DS_ENTIDADE, P.VL_TOTAL, P.CD_STATUS FROM DBO.TBL_PDV_PRE_VENDA P" &
               " LEFT JOIN DBO.TBL_ENTIDADES E ON E.CD_ENTIDADE = P.CD_CLIENTE WHERE P.CD_EMPRESA = ? AND P.CD_FILIAL = ? ORDER BY P.CD_PRE_VENDA DESC"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class
