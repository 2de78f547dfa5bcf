' Builds SQL for a per-user temporary receivables table and adjusts its due dates.
' ObterInsertAdiantamento returns an INSERT…SELECT that adds each client's net advance as a
' negative balance dated on a given day. Antecipar_Postergar_CR_CP moves any weekend due dates in
' a named table to Friday or Monday, depending on a combo choice.
Imports System.Text
Imports ADODB

Imports Mivorio.Empresarial.BD
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Conexao

Imports nMivorio.Feed
Imports nMivorio.ServicosBancarios
Imports nMivorio.TabOrder
Imports dalroLor.Enums

Partial Public Class frm_Rel_Financeiro
    Inherits Form

    ''' <summary>
    ''' Filtro is placed unchanged inside WHERE, so it must be a valid SQL condition on
    ''' SRE_REL_ENTIDADES_ADIANTAMENTOS. dataAtual must parse with CDate.
    ''' </summary>
    Private Function ObterInsertAdiantamento(Filtro As String, dataAtual As String) As String
        Dim sb As New StringBuilder()
        sb.AppendLine("INSERT INTO TMP_FINANCEIRO_CONTAS_ARECEBER(      CD_USUARIO, CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,                                                   DT_EMISSAO,                                                     DT_VENCIMENTO,                    DS_REFERENTE, DS_ORIGEM,  NR_DOCUMENTO, NR_PARCELAS,                        VL_SALDO)")
        ' The net balance is negated, so entries of 500 and exits of 200 become a VL_SALDO of
        ' -300. Issue and due dates are both dataAtual.
        sb.AppendLine(String.Format("SELECT " & vbTab & "                      " & vbTab & vbTab & "      {0},             0,          1, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CONVERT(DATETIME, '{1}', 102), CONVERT(DATETIME, '{2}', 102), 'Adiantamento de Cliente',     'ADT',           '0',           1, SUM(VL_ENTRADA - VL_SAIDA) * -1", Variaveis.Codigo_Usuario, Format(CDate(dataAtual), "yyyy-MM-dd"), Format(CDate(dataAtual), "yyyy-MM-dd")))
        sb.AppendLine("FROM SRE_REL_ENTIDADES_ADIANTAMENTOS")
        sb.AppendLine(String.Format("WHERE ({0}) GROUP BY CD_EMPRESA, CD_FILIAL, CD_ENTIDADE", Filtro))
        ' At index 1, only entities whose advance balance is still positive are included.
        If cmbTitulosSaldoZerado.SelectedIndex = 1 Then
            sb.AppendLine("HAVING SUM(VL_ENTRADA - VL_SAIDA) > 0")
        End If
        Return sb.ToString()
    End Function

    Private Sub Antecipar_Postergar_CR_CP(Tabela As String)
        Try
            ' Index 0 means no adjustment.
            If cmb_Antecipar_Postergar_CR_CP.SelectedIndex = 0 Then
                Exit Sub
            End If
            ' DoEvents lets the status text repaint before the query runs.
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            Dim rs As New ADODB.Recordset
            Dim sql As String = ""
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                ' The client-side cursor keeps a snapshot, so RecordCount is available and the
                ' updates below do not change the rows being looped over.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Weekday 1 and 7 are Sunday and Saturday under SQL Server's default DATEFIRST.
                ' GROUP BY yields each weekend date once, so each date is shifted only once.
                sql = "SELECT DT_VENCIMENTO, DATEPART(WEEKDAY, DT_VENCIMENTO) AS DIA FROM DBO." & Tabela & " WHERE DATEPART(WEEKDAY, DT_VENCIMENTO) IN (1,7) AND CD_USUARIO = " & Variaveis.Codigo_Usuario & " GROUP BY DT_VENCIMENTO"
                .Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                sql = String.Empty
                If .RecordCount > 0 Then
                    Dim dias As Long = 0
                    Do While Not .EOF
                        ' Index 1 moves Sunday back by 2 and Saturday back by 1, both to Friday.
                        ' Otherwise Sunday moves forward by 1 and Saturday by 2, both to Monday.
                        If cmb_Antecipar_Postergar_CR_CP.SelectedIndex = 1 Then
                            If .Fields("DIA").Value = 1 Then
                                dias = -2
                            Else
                                dias = -1
                            End If
                        Else
                            If .Fields("DIA").Value = 1 Then
                                dias = 1
                            Else
                                dias = 2
                            End If
                        End If
                        ConexaoBd.CnBanco.Execute("UPDATE DBO." & Tabela & " SET DT_VENCIMENTO = DT_VENCIMENTO + " & CDbl(dias) & " WHERE DT_VENCIMENTO = '" & Format(CDate(.Fields("DT_VENCIMENTO").Value), "yyMMdd") & "' AND CD_USUARIO = " & Variaveis.Codigo_Usuario)
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
        Catch ex As Exception
            ' Errors are reported with this method's name and are not rethrown.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
