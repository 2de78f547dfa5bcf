' Builds the data behind two financial reports on this form: entity advances with a per-entity
' opening balance, and issued cheques. Each routine checks the date range through the main form's
' ErrorProvider, turns the filter controls into a SQL WHERE string, clears the current user's rows
' in a temporary table, and refills it with one INSERT ... SELECT over CnBanco. Relatorio is
' called only when the table has rows for this user. All of them share CnBanco, Codigo_Usuario and
' the status bar of frm_Principal. Lista_Codigos turns semicolon lists into OR chains, and
' ConsultaSaldoInicial builds the advances SELECT.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Forms

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region "Método Relatorio - Sres"
#Region "Rotinas Chamadas pelo Sre"

    ''' <summary>
    ''' Fills TMP_ENTIDADES_ADIANTAMENTOS for the current user with the period's advance movements,
    ''' each carrying its entity's balance from before the start date. It can then drop entities
    ''' whose total comes to zero before calling Relatorio.
    ''' </summary>
    Private Sub Adiantamentos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' A failed check only marks the control and does not exit, so every bad field is
            ' flagged in one pass before Verifica_ErrorProvider decides.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This exit comes before any table is touched and before Loading_Inicia, so there is
            ' no loading state to close.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' The temporary table is shared by users and split by CD_USUARIO. Clearing this user's
            ' rows first keeps an earlier run from mixing into this one.
            CnBanco.Execute("DELETE FROM DBO.TMP_ENTIDADES_ADIANTAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            'Consultar Relatório
            Call Loading_Inicia(False)

            Dim StrSQLSaldoInicial As String = ""
            ' The always-true seed lets every later filter be appended with a leading " AND ".
            Dim StrSQL As String = "(CD_ID > 0)"
            Dim tipoEntidade As String
            ' The opening balance ends the day before the start date, so a movement on the start
            ' date itself falls only in the listed period.
            dataAnterior = Format(CDate(txt_DtInicial.Text).Subtract(TimeSpan.FromDays(1)), "yyyy-MM-dd")
            ' The earliest launch date in the whole source, read with no filters, is the lower
            ' bound. The opening balance therefore covers all history before dataAnterior.
            Dim dataLancamentoMenor As String = retornarValorConsulta(Of String)("SELECT MIN(DT_LANCAMENTO) FROM DBO.SRE_REL_ENTIDADES_ADIANTAMENTOS", Nothing, False)

            StrSQL &= " AND (SRE_REL_ENTIDADES_ADIANTAMENTOS.DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            ' The leading parenthesis is left open on purpose. The template in
            ' ConsultaSaldoInicial closes it after adding the entity correlation, so every filter
            ' appended here lands inside it.
            StrSQLSaldoInicial = String.Format("(DT_LANCAMENTO  BETWEEN CONVERT(DATETIME, {0}, 102)  AND CONVERT(DATETIME, '{1}', 102)", FormatStandardDateTime(dataLancamentoMenor), dataAnterior)

            If Trim(ed_Empresa.Text) <> "" Then
                ' For example, "3;7" gives "(SRE_REL_ENTIDADES_ADIANTAMENTOS.CD_EMPRESA = 3 OR
                ' CD_EMPRESA = 7)". The balance copy leaves the column unqualified, so inside the
                ' subquery it binds to alias t and not to the outer row.
                StrSQL &= " AND (SRE_REL_ENTIDADES_ADIANTAMENTOS.CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, " OR CD_EMPRESA = ") & ")"
                StrSQLSaldoInicial &= " AND (CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                StrSQL &= " AND (SRE_REL_ENTIDADES_ADIANTAMENTOS.CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, " OR CD_FILIAL = ") & ")"
                StrSQLSaldoInicial &= " AND (CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, " OR CD_FILIAL = ") & ")"
            End If

            ' Only the listed rows get the entity filter, because the balance subquery is already
            ' tied to each row's own CD_ENTIDADE.
            If Trim(txt_Entidade.Text) <> "" Then
                StrSQL &= " AND (SRE_REL_ENTIDADES_ADIANTAMENTOS.CD_ENTIDADE = " & Lista_Codigos(txt_Entidade.Text, " OR CD_ENTIDADE = ") & ")"
            End If

            If Trim(txt_Conta_Corrente.Text) <> "" Then
                StrSQL &= " AND (SRE_REL_ENTIDADES_ADIANTAMENTOS.CD_CONTA_CORRENTE_ENTRADA = " & Lista_Codigos(txt_Conta_Corrente.Text, " OR CD_CONTA_CORRENTE_ENTRADA = ") & ")"
                StrSQLSaldoInicial &= " AND (CD_CONTA_CORRENTE_ENTRADA = " & Lista_Codigos(txt_Conta_Corrente.Text, " OR CD_CONTA_CORRENTE_ENTRADA = ") & ")"
            End If

            tipoEntidade = ""
            ' Index 1 means clients, 2 suppliers and 3 employees. Index 0 or any other index
            ' leaves the entity type unrestricted.
            If cmb_Tipo_Entidade.SelectedIndex = 1 Then
                tipoEntidade = " AND (X_ADTO_CLIENTE = 1 )"
            End If

            If cmb_Tipo_Entidade.SelectedIndex = 2 Then
                tipoEntidade = " AND (X_ADTO_FORNECEDOR = 1 ) "
            End If

            If cmb_Tipo_Entidade.SelectedIndex = 3 Then
                tipoEntidade = " AND (X_ADTO_FUNCIONARIO = 1 ) "
            End If

            StrSQL &= tipoEntidade
            ' The opening balance gets the entity-type, company, branch and account filters. The
            ' Recebimentos layout narrows the listed rows but not VL_SALDO_INICIAL.
            StrSQLSaldoInicial &= String.Format("{0}", tipoEntidade)

            Select Case cmb_Layout.Text
                Case "Recebimentos"
                    StrSQL &= " AND (X_ADTO_CLIENTE = 1)"
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Adiantamentos Emitidos."
            ' The INSERT column list and the SELECT list from ConsultaSaldoInicial match by
            ' position, 18 columns each with Codigo_Usuario first and VL_SALDO_INICIAL last. A new
            ' column must go into both at the same place.
            Dim SqlFinanceiroAuxiliar As Object = "INSERT INTO DBO.TMP_ENTIDADES_ADIANTAMENTOS(CD_USUARIO, CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, VL_ENTRADA, VL_SAIDA, DT_LANCAMENTO, CD_LCTO_TRANSFERENCIA, DS_REFERENTE, CD_CONTA_CORRENTE_ENTRADA, CD_LCTO_CP, NR_PARCELA, CD_ITEM, X_ADTO_FORNECEDOR, X_ADTO_CLIENTE, CD_LCTO_CR, CD_CONTA_CORRENTE_SAIDA, VL_SALDO_INICIAL) " & ConsultaSaldoInicial(StrSQLSaldoInicial, StrSQL)
            Application.DoEvents()
            CnBanco.Execute(SqlFinanceiroAuxiliar)

            'Remover Adiantamentos com Saldo Zerado
            If cmb_Adiantamento_Superior_Zero.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Adiantamentos Valores Zerados."
                Application.DoEvents()
                Dim RsAux As New Recordset
                Dim SqlAux As String = ""
                With RsAux
                    .ActiveConnection = CnBanco
                    ' A client-side cursor fetches all matching entity codes up front. This gives
                    ' a usable RecordCount, and the DELETEs below do not disturb the rows being
                    ' walked.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The period rows are summed together with the entity's VL_SALDO_INICIAL, so
                    ' only an entity whose whole balance is zero is removed.
                    SqlAux = "SELECT CD_ENTIDADE FROM DBO.TMP_ENTIDADES_ADIANTAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_ENTIDADE HAVING ISNULL(MAX(VL_SALDO_INICIAL), 0) + SUM(VL_ENTRADA) - SUM(VL_SAIDA) = 0"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsAux, SqlAux)

                    SqlAux = String.Empty
                    If .RecordCount > 0 Then
                        While Not .EOF
                            frm_Principal.st_Status.Text = "Aguarde... Excluindo Adiantamentos Valores Zerados."
                            Application.DoEvents()
                            ' Each zero-balance entity's rows are deleted separately, and only
                            ' within this user's CD_USUARIO partition.
                            CnBanco.Execute("DELETE FROM DBO.TMP_ENTIDADES_ADIANTAMENTOS WHERE CD_ENTIDADE = " & .Fields("CD_ENTIDADE").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                            .MoveNext()
                        End While
                    End If
                    .Close()
                    RsAux = Nothing
                End With
            End If

            StrSQL = String.Empty
            Call Loading_Fim(False)

            'Se não houver Dados sai do processo.
            If Not Busca_RecordCount("TMP_ENTIDADES_ADIANTAMENTOS", "CD_USUARIO = " & Codigo_Usuario) Then
                ' With no rows, the routine leaves without calling Relatorio. The status bar keeps
                ' its last message instead of "Pronto.".
                Exit Sub
            End If

            'Montar Relatorio
            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the SELECT used by Adiantamentos' INSERT. It lists the period rows matching filtro
    ''' and adds, for each row, a correlated subquery summing entries minus exits of the same entity
    ''' under filtroDataInicial. That filter must arrive with its leading parenthesis still open.
    ''' </summary>
    Private Function ConsultaSaldoInicial(ByVal filtroDataInicial As String, ByVal filtro As String)

        Dim sqlMontar As New System.Text.StringBuilder

        sqlMontar.AppendLine("SELECT " & Codigo_Usuario & ", SRE_REL_ENTIDADES_ADIANTAMENTOS.CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, VL_ENTRADA, VL_SAIDA, DT_LANCAMENTO, CD_LCTO_TRANSFERENCIA, DS_REFERENTE, ")
        sqlMontar.AppendLine("CD_CONTA_CORRENTE_ENTRADA, CD_LCTO_CP, NR_PARCELA,CD_ITEM, X_ADTO_FORNECEDOR, X_ADTO_CLIENTE, CD_LCTO_CR, CD_CONTA_CORRENTE_SAIDA, ")
        sqlMontar.AppendLine("(SELECT (SUM(t.VL_ENTRADA)- SUM(t.VL_SAIDA)) ")
        sqlMontar.AppendLine("FROM DBO.SRE_REL_ENTIDADES_ADIANTAMENTOS t ")
        ' The ")" after the correlation closes the parenthesis left open by the caller. The next
        ' ")" closes the subquery. Since t is limited to one entity, GROUP BY t.CD_ENTIDADE yields
        ' at most one value, or no row, which gives NULL.
        sqlMontar.AppendLine(String.Format("WHERE {0} and t.CD_ENTIDADE = SRE_REL_ENTIDADES_ADIANTAMENTOS.CD_ENTIDADE) group by t.CD_ENTIDADE) as VL_SALDO_INICIAL", filtroDataInicial))
        sqlMontar.AppendLine("FROM DBO.SRE_REL_ENTIDADES_ADIANTAMENTOS")
        sqlMontar.AppendLine(String.Format("WHERE {0}", filtro))
        ' The grouping covers every selected column except the subquery, so identical movement
        ' rows are collapsed into one.
        sqlMontar.AppendLine("GROUP BY SRE_REL_ENTIDADES_ADIANTAMENTOS.CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, VL_ENTRADA, VL_SAIDA, DT_LANCAMENTO, CD_LCTO_TRANSFERENCIA, DS_REFERENTE, CD_CONTA_CORRENTE_ENTRADA, ")
        sqlMontar.AppendLine("CD_LCTO_CP, NR_PARCELA, CD_ITEM, X_ADTO_FORNECEDOR, X_ADTO_CLIENTE, CD_LCTO_CR, CD_CONTA_CORRENTE_SAIDA")
        Return sqlMontar.ToString

    End Function

    ''' <summary>
    ''' Splits valor on ";" and parses each part as a Long with invariant culture. It then rejoins
    ''' the numbers with separador, so "3; 7" with " OR X = " gives "3 OR X = 7". An empty or
    ''' non-numeric part, such as from a trailing ";", raises an exception that the caller's Catch
    ''' reports.
    ''' </summary>
    Private Function Lista_Codigos(ByVal valor As String, ByVal separador As String) As String
        Dim codigos As New System.Collections.Generic.List(Of String)
        For Each parte As String In valor.Split(";"c)
            codigos.Add(Long.Parse(parte.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(separador, codigos)
    End Function

    ''' <summary>
    ''' Fills TMP_FINANCEIRO_CHEQUES_EMITIDOS for the current user with the CD_LANCAMENTO codes of
    ''' the issued cheques that match the filters, then calls Relatorio.
    ''' </summary>
    Private Sub Cheques_Emitidos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Consultar Relatório
            Call Loading_Inicia(False)

            Dim StrSQL As String = "(CD_LANCAMENTO > 0)"

            ' Index 1 keeps only cheques not yet cleared, and index 2 only cleared ones. Any other
            ' index adds no condition on X_BAIXADO.
            Select Case cmb_Situacao.SelectedIndex
                Case 1
                    StrSQL &= " And X_BAIXADO = 0"
                Case 2
                    StrSQL &= " And X_BAIXADO = 1"
            End Select

            ' The same date range is applied to the emission, good-for or clearing date, depending
            ' on the index. Any other index leaves the dates unfiltered.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0 'EMISSAO
                    StrSQL &= " And (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Case 1 'BOMPARA
                    StrSQL &= " AND (DT_BOMPARA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Case 2 'BAIXA
                    StrSQL &= " AND (DT_BAIXA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End Select

            If Trim(ed_Empresa.Text) <> "" Then
                StrSQL &= " AND (CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                StrSQL &= " AND (CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                StrSQL &= " AND (CD_ENTIDADE = " & Lista_Codigos(txt_Entidade.Text, " OR CD_ENTIDADE = ") & ")"
            End If

            If Trim(txt_Conta_Corrente.Text) <> "" Then
                StrSQL &= " AND (CD_CONTA_CORRENTE = " & Lista_Codigos(txt_Conta_Corrente.Text, " OR CD_CONTA_CORRENTE = ") & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Here the filters are built before the delete. A bad code list therefore fails in
            ' Lista_Codigos while this user's previous rows are still in place.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CHEQUES_EMITIDOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Cheques Emitidos."
            Application.DoEvents()
            ' Only the user code and CD_LANCAMENTO are stored. The temporary table keys which
            ' source rows belong to this run.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CHEQUES_EMITIDOS(CD_USUARIO,          CD_LANCAMENTO) " &
                            "SELECT 	                      		     " & Codigo_Usuario & " , CD_LANCAMENTO " &
                            "FROM DBO.SRE_FINANCEIRO_CHEQUES_EMITIDOS " &
                            "WHERE (" & StrSQL & ")")

            StrSQL = String.Empty
            Call Loading_Fim(False)

            'Se não houver Dados sai do processo.
            If Not Busca_RecordCount("TMP_FINANCEIRO_CHEQUES_EMITIDOS", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            'Montar Relatorio
            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

End Class
