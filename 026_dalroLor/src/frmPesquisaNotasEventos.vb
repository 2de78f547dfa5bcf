''' <summary>
''' Search of the branch's notes for the tax-reform events screen, opened as an MDI child from its
''' btnLancamento: with tipoLancamento 1 the entry notes (SEL_COMPRAS_NOTAFISCAL_ENTRADA, by
''' CD_ENTRADA), with 2 the sales notes (SEL_NOTAS_FATURAMENTO, by CD_LANCAMENTO). The chosen note
''' goes into the events screen's txtLancamento, which loads it when the field is left.
''' </summary>
Public Class frmPesquisaNotasEventos
    Inherits Pesquisa_Lista

    ''' <summary>The events screen that opened the search.</summary>
    Public frm_Eventos_Reforma_Tributaria As frm_Eventos_Reforma_Tributaria
    ''' <summary>1 entry notes, 2 sales notes; any other value lists none.</summary>
    Public tipoLancamento As Integer

    Public Sub New()
        MyBase.New("Pesquisa de Notas - Eventos da Reforma Tributária", "CD_LANCAMENTO", "DS_ENTIDADE")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Valores.AddRange({Codigo_Empresa, Codigo_Filial})
        Select Case tipoLancamento
            Case 1
                Return "SELECT CD_ENTRADA AS CD_LANCAMENTO, NR_DOCUMENTO, DT_EMISSAO, DS_FORNECEDOR AS DS_ENTIDADE, VL_TOTAL, NR_CHAVE_NFE" &
                       " FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_EMPRESA = ? AND CD_FILIAL = ? ORDER BY DT_EMISSAO DESC, NR_DOCUMENTO DESC"
            Case 2
                Return "SELECT CD_LANCAMENTO, NR_DOCUMENTO, DT_EMISSAO, DS_CLIENTE AS DS_ENTIDADE, VL_TOTAL, NR_CHAVE_NFE" &
                       " FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_EMPRESA = ? AND CD_FILIAL = ? ORDER BY DT_EMISSAO DESC, NR_DOCUMENTO DESC"
            Case Else
                Return Nothing
        End Select
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        If frm_Eventos_Reforma_Tributaria Is Nothing Then Exit Sub
        With frm_Eventos_Reforma_Tributaria
            .txtLancamento.Text = Convert.ToString(Linha_Escolhida.Cells("CD_LANCAMENTO").Value)
            .Activate()
            .txtLancamento.Focus()
        End With
    End Sub

End Class
