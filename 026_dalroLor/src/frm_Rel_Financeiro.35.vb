' Builds SQL text for a financial report form. One function appends a status condition to a filter
' string, chosen by the selected index of the status combo box. The other returns a CASE
' expression that names a row's status from the same flag columns. Both work on the flag columns
' named X_…, each tested against 1 or 0.
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region " Métodos Privados "

    ''' <summary>
    ''' Appends one "AND …" condition to the filter it is given, so the caller must pass text after
    ''' which an AND clause is valid. Index 0, -1 (nothing selected) or any index above 17 matches
    ''' no Case and returns the input unchanged. For example, index 9 with "WHERE 1=1" gives "WHERE
    ''' 1=1 AND X_BAIXADO = 1".
    ''' </summary>
    Private Function GeraFiltroSituacao(ByVal filtroSituacao As String) As String
        Select Case cmb_Situacao.SelectedIndex
            Case 1
                filtroSituacao = filtroSituacao & " AND X_DESCONTADO = 1"
            Case 2
                filtroSituacao = filtroSituacao & " AND X_ENDOSSO    = 1"
            Case 3
                filtroSituacao = filtroSituacao & " AND X_SEM_LUCRO  = 1"
            Case 4
                filtroSituacao = filtroSituacao & " AND X_CARTORIO   = 1"
            Case 5
                filtroSituacao = filtroSituacao & " AND X_PROTESTADO = 1"
            Case 6
                filtroSituacao = filtroSituacao & " AND X_SPC = 1"
            Case 7
                filtroSituacao = filtroSituacao & " AND X_SERASA = 1"
            Case 8
                filtroSituacao = filtroSituacao & " AND X_SUSTADO = 1"
            Case 9
                filtroSituacao = filtroSituacao & " AND X_BAIXADO = 1"
            Case 10
                filtroSituacao = filtroSituacao & " AND X_CANCELADO = 1"
            Case 11
                filtroSituacao = filtroSituacao & " AND X_CHEQUE_DEVOLVIDO = 1"
            Case 12
                filtroSituacao = filtroSituacao & " AND X_PROCEDIMENTO_COBRANCA = 1"
            Case 13
                filtroSituacao = filtroSituacao & " AND X_PRIMEIRA_CARTA = 1"
            Case 14
                filtroSituacao = filtroSituacao & " AND X_SEGUNDA_CARTA = 1"
            Case 15
                ' Index 15 is the only case that tests several columns: it keeps rows where all
                ' fifteen listed flags are 0.
                filtroSituacao = filtroSituacao & " AND (X_PROCEDIMENTO_COBRANCA = 0 AND X_EM_EXECUCAO = 0 AND X_CANCELADO = 0 AND X_CHEQUE_DEVOLVIDO = 0 AND X_BAIXADO = 0 AND X_SPC = 0 AND X_SERASA = 0 AND X_DESCONTADO = 0 AND X_ENDOSSO = 0 AND X_SEM_LUCRO = 0 AND X_CARTORIO = 0 AND X_SUSTADO = 0 AND X_PROTESTADO = 0 AND X_PRIMEIRA_CARTA = 0 AND X_SEGUNDA_CARTA = 0)"
            Case 16
                filtroSituacao = filtroSituacao & " AND X_EM_EXECUCAO = 1"
            Case 17
                filtroSituacao = filtroSituacao & " AND X_LIQUIDACAO_DESCONTO = 1"
        End Select

        ' The parameter is passed ByVal, so the caller's own variable stays the same unless it
        ' assigns this return value.
        Return filtroSituacao
    End Function

    ''' <summary>
    ''' The WHEN branches are checked top to bottom and the first flag equal to 1 sets the label. A
    ''' row with both X_SERASA and X_BAIXADO set is labelled SERASA. The value is returned by
    ''' assigning to the function name.
    ''' </summary>
    Private Function QueryBuscaSituacao() As String
        QueryBuscaSituacao = "CASE 
                    WHEN X_DESCONTADO = 1 THEN 'DESCONTADO'
                    WHEN X_ENDOSSO = 1 THEN 'ENDOSSO'
                    WHEN X_SEM_LUCRO = 1 THEN 'SEM LUCRO'
                    WHEN X_CARTORIO = 1 THEN 'CARTÓRIO'
                    WHEN X_PROTESTADO = 1 THEN 'PROTESTADO'
                    WHEN X_SPC = 1 THEN 'SPC'
                    WHEN X_SERASA = 1 THEN 'SERASA'
                    WHEN X_SUSTADO = 1 THEN 'SUSTADO'
                    WHEN X_BAIXADO = 1 THEN 'BAIXADO'
                    WHEN X_CANCELADO = 1 THEN 'CANCELADO'
                    WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CHEQUE DEVOLVIDO'
                    WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PROCEDIMENTO COBRANÇA'
                    WHEN X_PRIMEIRA_CARTA = 1 THEN 'PRIMEIRA CARTA'
                    WHEN X_SEGUNDA_CARTA = 1 THEN 'SEGUNDA CARTA'
                    WHEN X_EM_EXECUCAO = 1 THEN 'EM EXECUÇÃO'
                    WHEN X_LIQUIDACAO_DESCONTO = 1 THEN 'LIQUIDAÇÃO DESCONTO'
                    ELSE ''
                END"

    End Function

#End Region

End Class
