''' <summary>
''' Search over the branch's sales invoices (SEL_NOTAS_FATURAMENTO, origin "NFV", CD_ORIGEM 0)
''' and other invoices (SEL_NOTAS_EMITIDAS, origin "NFO", CD_ORIGEM 1). The chosen one goes back
''' as Codigo_Pesquisado with its origin in Ds_Origem_Nota_Devolucao (the return of an entry
''' invoice), and into the opener's txt_NrDocumento / lbl_NrDocumento with the origin in its Tag
''' (the delivery screens).
''' </summary>
Public Class frm_PesqNotas_Faturamento_Outras
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Notas de Faturamento e Outras Notas", "CD_CODIGO", "DS_ENTIDADE")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Ds_Origem_Nota_Devolucao = ""
        Valores.AddRange({Codigo_Empresa, Codigo_Filial, Codigo_Empresa, Codigo_Filial})
        Return "SELECT 'NFV' AS DS_ORIGEM, 0 AS CD_ORIGEM, CD_LANCAMENTO AS CD_CODIGO, NR_DOCUMENTO, DT_EMISSAO, DS_CLIENTE AS DS_ENTIDADE, VL_TOTAL" &
               " FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_EMPRESA = ? AND CD_FILIAL = ?" &
               " UNION ALL SELECT 'NFO', 1, CD_NOTA, NR_DOCUMENTO, DT_EMISSAO, DS_ENTIDADE, VL_TOTAL" &
               " FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_EMPRESA = ? AND CD_FILIAL = ? ORDER BY DT_EMISSAO DESC"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        Ds_Origem_Nota_Devolucao = Convert.ToString(Linha_Escolhida.Cells("DS_ORIGEM").Value)
        If Chamou Is Nothing Then Exit Sub
        Dim Documento = Chamou.Controls.Find("txt_NrDocumento", True).FirstOrDefault()
        If Documento Is Nothing Then Exit Sub
        Documento.Text = Convert.ToString(Linha_Escolhida.Cells("NR_DOCUMENTO").Value)
        Dim Cliente = Chamou.Controls.Find("lbl_NrDocumento", True).FirstOrDefault()
        If Cliente IsNot Nothing Then Cliente.Text = Convert.ToString(Linha_Escolhida.Cells("DS_ENTIDADE").Value)
        Chamou.Tag = Linha_Escolhida.Cells("CD_ORIGEM").Value
    End Sub
End Class
