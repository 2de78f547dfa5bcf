Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The remittance-date condition of the search, added to both the staging insert and the grid
    ''' filter. Empty when no valid final remittance date is typed; CONVERT(DATE, ...) drops the
    ''' time, so the final day counts in full.
    ''' </summary>
    Private Function Filtro_Data_Remessa() As String
        If Not IsDate(txt_DtRemessa_Final.Text) OrElse Not IsDate(txt_DtRemessa_Inicial.Text) Then Return ""
        Return " AND (CONVERT(DATE,DT_GERACAO_REMESSA) BETWEEN '" & Format(CDate(txt_DtRemessa_Inicial.Text), "yyyy-MM-dd") & "'  AND '" & Format(CDate(txt_DtRemessa_Final.Text), "yyyy-MM-dd") & "')"
    End Function

    ''' <summary>
    ''' Flags the agreement field when no registered agreement is loaded, the same check its
    ''' Validating handler makes.
    ''' </summary>
    Private Sub ValidarConvenio()
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, If(IsNumeric(txt_Convenio.Text) AndAlso Cd_Convenio.ToLongNew > 0, "", "Convênio não cadastrado!"), ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' False, with a message, when no title of the staged remittance is ticked for generation.
    ''' </summary>
    Private Function IsGerarArquivo() As Boolean
        Dim Selecionados As Integer = Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_BOLETOS_REMESSA").Select("X_BAIXAR = 1").Length
        If Selecionados = 0 Then
            MsgBox("Nenhum Título Selecionado para Gerar a Remessa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The next Daycoval remittance sequence of the day: one more than the highest sequence stamped
    ''' on instalments remitted today, 1 for the first file of the day.
    ''' </summary>
    Private Function ObterNumeroSequencialRemessaDaycoval() As String
        Return CStr(retornarValorConsulta(Of Integer)("SELECT ISNULL(MAX(NR_SEQUENCIAL_REMESSA_DAYCOVAL), 0) + 1 FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CONVERT(DATE, DT_GERACAO_REMESSA) = CONVERT(DATE, GETDATE())", 1, False))
    End Function

    ''' <summary>
    ''' The title codes (Item1) and instalment numbers (Item2) of the staged rows ticked for the
    ''' remittance, as two lists read by the same index.
    ''' </summary>
    Private Function ObterNumeroRemessasSelecionadasDaycoval() As Tuple(Of List(Of Long), List(Of Integer))
        Dim Lancamentos As New List(Of Long)
        Dim Parcelas As New List(Of Integer)
        For Each Registro As DataRow In Ds_Titulos.Tables("DBO.TMP_FINANCEIRO_BOLETOS_REMESSA").Select("X_BAIXAR = 1")
            Lancamentos.Add(CLng(Registro("CD_LANCAMENTO")))
            Parcelas.Add(CInt(Registro("NR_PARCELA")))
        Next
        Return Tuple.Create(Lancamentos, Parcelas)
    End Function

End Class
