' Searches of tax tables that the registrations of services and stock natures open and no file
' held, over the search screen Pesquisa_Lista.

''' <summary>
''' The NBS service codes (TBL_MATERIAIS_NBS): the number goes to the opener's txt_NBS (and the
''' description to lbl_NBS); the NBS registration loads the chosen row by its id (Codigo_Pesquisado).
''' </summary>
Public Class frm_PesqMateriais_NBS
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de NBS", "NR_NBS", "DS_NBS")
    End Sub

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "NBS"
        End Get
    End Property

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT * FROM DBO.TBL_MATERIAIS_NBS ORDER BY NR_NBS"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        If dgv_Pesquisa.Columns.Contains("CD_ID") AndAlso IsNumeric(Linha_Escolhida.Cells("CD_ID").Value) Then Codigo_Pesquisado = CLng(Linha_Escolhida.Cells("CD_ID").Value)
        MyBase.Devolver(Linha_Escolhida)
    End Sub
End Class

''' <summary>
''' The operation indicators (TBL_INDICADOR_OPERACAO) of the IBS/CBS reform: the id goes to the
''' stock nature's txtCodigoIndicadorOperacao and "(code) - type" to lblCodigoIndicadorOperacao.
''' </summary>
Public Class frm_PesqCodigoIndicadorOperacao
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Indicador de Operação", "CD_ID", "DS_TIPO_OPERACAO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT CD_ID, DS_CODIGO_OPERACAO, DS_TIPO_OPERACAO FROM DBO.TBL_INDICADOR_OPERACAO ORDER BY DS_CODIGO_OPERACAO"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        If Chamou Is Nothing Then Exit Sub
        Dim Codigo = Chamou.Controls.Find("txtCodigoIndicadorOperacao", True).FirstOrDefault()
        Dim Descricao = Chamou.Controls.Find("lblCodigoIndicadorOperacao", True).FirstOrDefault()
        If Codigo IsNot Nothing Then Codigo.Text = Convert.ToString(Linha_Escolhida.Cells("CD_ID").Value)
        If Descricao IsNot Nothing Then Descricao.Text = $"({Linha_Escolhida.Cells("DS_CODIGO_OPERACAO").Value}) - {Linha_Escolhida.Cells("DS_TIPO_OPERACAO").Value}"
        If Codigo IsNot Nothing Then Provider_Erro(frm_Principal.ErrorProvider, Codigo, "", ErrorIconAlignment.MiddleLeft)
    End Sub
End Class

''' <summary>
''' The IBS/CBS tax classifications with their CST (TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS): the id
''' goes to the stock nature's txtClassificacaoTributariaIBSCBS and the CST and classification to
''' lblClassificacaoTributariaIBSCBS, as the field's own validation shows them.
''' </summary>
Public Class frm_PesqClassificacaoTributariaCstIbsCbs
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Classificação Tributária IBS/CBS", "CD_ID", "DS_CLASSIFICACAO_TRIBUTARIA")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT CD_ID, CD_CST_IBS_CBS, DS_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA, DS_CLASSIFICACAO_TRIBUTARIA FROM DBO.TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS ORDER BY CD_CLASSIFICACAO_TRIBUTARIA"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        If Chamou Is Nothing Then Exit Sub
        Dim Codigo = Chamou.Controls.Find("txtClassificacaoTributariaIBSCBS", True).FirstOrDefault()
        Dim Descricao = Chamou.Controls.Find("lblClassificacaoTributariaIBSCBS", True).FirstOrDefault()
        If Codigo IsNot Nothing Then Codigo.Text = Convert.ToString(Linha_Escolhida.Cells("CD_ID").Value)
        If Descricao IsNot Nothing Then Descricao.Text = Linha_Escolhida.Cells("CD_CST_IBS_CBS").Value & " - " & Linha_Escolhida.Cells("DS_CST_IBS_CBS").Value & " - " &
                                                         Linha_Escolhida.Cells("CD_CLASSIFICACAO_TRIBUTARIA").Value & " - " & Linha_Escolhida.Cells("DS_CLASSIFICACAO_TRIBUTARIA").Value
        If Codigo IsNot Nothing Then Provider_Erro(frm_Principal.ErrorProvider, Codigo, "", ErrorIconAlignment.MiddleLeft)
    End Sub
End Class

''' <summary>The ICMS tax situations (TBL_MATERIAIS_SITTRIBUTARIA): the code goes to the stock nature's txt_SitTributaria and the name to lbl_SitTributaria.</summary>
Public Class frm_PesqMateriais_SitTributaria
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Situações Tributárias", "CD_SITTRIBUTARIA", "DS_SITTRIBUTARIA")
    End Sub

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "SitTributaria"
        End Get
    End Property

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT CD_SITTRIBUTARIA, DS_SITTRIBUTARIA FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA ORDER BY CD_SITTRIBUTARIA"
    End Function
End Class
