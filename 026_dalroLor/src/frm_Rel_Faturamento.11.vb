' Builds SQL filter text from the report form's fields, copies the matching contract rows into
' temporary tables owned by the current user, and then calls Relatorio. Contratos_Gestao branches
' on the layout chosen in cmb_Layout. The entity and value layouts fill TMP_CONTRATOS_GESTAO with
' fixed values, variable values or change history. The header layout fills
' TMP_CONTRATOS_GESTAO_CABECALHO, and the detail layout fills TMP_CONTRATOS_GESTAO_DETALHAMENTO.
' Each branch that runs a query first deletes this user's rows, then inserts with Codigo_Usuario
' as the owner, then stops early when Busca_RecordCount finds nothing for that user. Progress
' appears in the main form's status bar, and a readable summary of the chosen filters is built in
' Ds_Filtro_Relatorio along the way.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Text.RegularExpressions
Imports ADODB

Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports System.Drawing.Printing
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresa
Imports dalroLor.frm_Principal

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the UI thread from start to finish and has three phases: validate the date boxes,
    ''' build filters and fill the temporary table for the selected layout, then call Relatorio. Two
    ''' filter strings are kept apart. Filtro feeds the fixed-value, history, header and
    ''' fixed-detail queries, while Filtro_Transacao feeds only the variable-value queries, so each
    ''' source gets conditions on its own column names. Any exception, including a CDate failure on
    ''' an unparsable date box, is passed to Trata_Erros instead of propagating.
    ''' </summary>
    Private Sub Contratos_Gestao()
        ' Both strings are WHERE clause bodies without the WHERE keyword. Each insert later wraps
        ' one of them in parentheses, so a condition added here must be a complete boolean
        ' expression joined with AND.
        Dim Filtro, Filtro_Transacao As String
        ' Collects the adjustment-month conditions, each one prefixed with " OR ". It starts empty
        ' on every call, and the regex below removes only the first prefix, so the string needs no
        ' special case for the first checked month.
        Dim Filtro_Cabecalho As String = ""

        ' Expressão Regular para retirar o primeiro OR
        Dim padraoOrInicio As String = "^( OR )(.*)$"
        ' "$2" keeps only the second capture group, the text after the leading " OR ". For
        ' example, " OR (NR_MES_REAJUSTE = 3) OR (NR_MES_REAJUSTE = 6)" becomes "(NR_MES_REAJUSTE
        ' = 3) OR (NR_MES_REAJUSTE = 6)"; the later " OR " pieces stay because the pattern is
        ' anchored at the start.
        Dim padraoOrInicioSubstituto As String = "$2"
        ' The built string never contains a line break, so Multiline does not change the result: ^
        ' matches only at position zero and a single replacement happens. A string that does not
        ' start with " OR " passes through unchanged.
        Dim regexOrInicio As New System.Text.RegularExpressions.Regex(padraoOrInicio, RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        ' Stays empty when no adjustment month is checked. The String.IsNullOrEmpty tests further
        ' down then add no clause, which leaves the query unrestricted by adjustment month.
        Dim resultOrInicio As String = ""

        Try

            ' Application.DoEvents after each status change lets the status bar repaint before the
            ' next blocking step. Without it, the label would only update once the whole method
            ' returned.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' The order check runs only when both boxes parse as dates. Equal dates pass, because
            ' only a final date strictly earlier than the initial one is flagged, and blank boxes
            ' skip the check entirely.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    ' The error is attached to txt_DtInicial on the main form's shared
                    ' ErrorProvider. It is detected by the Verifica_ErrorProvider call that
                    ' follows rather than stopping the method here.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Verifica se existe a ErrorProvider
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' This is the only validation gate. It exits before Loading_Inicia and before any
                ' SQL, so a rejected run leaves the temporary tables and the loading state
                ' untouched.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Loading_Inicia(False) starts the loading state. Each query branch calls
            ' Loading_Fim(False) after its inserts and before checking the row count.
            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
            Application.DoEvents()

            ' Both filters start empty. Each layout branch then assigns its own base condition
            ' before appending anything, so no layout inherits text from another.
            Filtro = ""
            Filtro_Transacao = ""

            ' The branch is chosen by the combo's displayed text, so renaming an item changes
            ' which branch runs. Text that matches no case skips every query and reaches
            ' Gera_Relatorio directly.
            Select Case cmb_Layout.Text
                ' Both layouts fill the same temporary table with the same queries. In this
                ' branch, cmb_Data_Filtrar index 3 switches from current fixed and variable values
                ' to the change-history source.
                Case "Entidade", "Valores"
                    ' For the fixed and variable sources, both filters require a positive entity
                    ' code and a positive quantity. Rows with a zero or NULL quantity never reach
                    ' the report.
                    If cmb_Data_Filtrar.SelectedIndex <> 3 Then
                        Filtro = "(CD_ENTIDADE > 0) AND (NR_QUANTIDADE > 0)"
                        Filtro_Transacao = "(CD_ENTIDADE > 0) AND (NR_QUANTIDADE > 0)"
                    Else
                        ' History mode needs only a recorded change date and drops the quantity
                        ' rule. Filtro_Transacao stays empty here because no variable-value query
                        ' runs in this mode.
                        Filtro = "(CD_ENTIDADE > 0) AND (DT_ATUALIZACAO_ALTERACAO IS NOT NULL)"
                    End If

                    ' This is the same index test as above, repeated. Period and adjustment-month
                    ' conditions belong to the fixed and variable modes, and history mode takes
                    ' the Else branch with its own month handling.
                    If cmb_Data_Filtrar.SelectedIndex <> 3 Then
                        ' Index 0 is January through index 11 for December, so the list must hold
                        ' at least twelve items or GetItemChecked throws
                        ' ArgumentOutOfRangeException. The block is entered only when some item is
                        ' checked. Inside it, the checked state of each index decides the filter.
                        If clb_Periodo.CheckedItems.Count > 0 Then

                            If clb_Periodo.GetItemChecked(0) Then
                                ' The year comes from the main form's period text. Mid from
                                ' character 14 takes the second date, CDate parses it, Format and
                                ' CDate round-trip it through yyyy-MM-dd, and Year keeps the year,
                                ' so the row's DT_FIM_FIXO must fall in the period's final year.
                                ' The clause is joined with no space before AND, which SQL Server
                                ' still parses because it follows a closing parenthesis. Several
                                ' checked months combine with AND, so a row must carry every
                                ' checked month's flag.
                                Filtro = Filtro & "AND (X_PERIODO_JANEIRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(1) Then
                                Filtro = Filtro & "AND (X_PERIODO_FEVEREIRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(2) Then
                                Filtro = Filtro & "AND (X_PERIODO_MARCO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(3) Then
                                Filtro = Filtro & "AND (X_PERIODO_ABRIL = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(4) Then
                                Filtro = Filtro & "AND (X_PERIODO_MAIO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(5) Then
                                Filtro = Filtro & "AND (X_PERIODO_JUNHO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(6) Then
                                Filtro = Filtro & "AND (X_PERIODO_JULHO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(7) Then
                                Filtro = Filtro & "AND (X_PERIODO_AGOSTO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(8) Then
                                Filtro = Filtro & "AND (X_PERIODO_SETEMBRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(9) Then
                                Filtro = Filtro & "AND (X_PERIODO_OUTUBRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(10) Then
                                Filtro = Filtro & "AND (X_PERIODO_NOVEMBRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                            If clb_Periodo.GetItemChecked(11) Then
                                Filtro = Filtro & "AND (X_PERIODO_DEZEMBRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                            End If

                        End If

                        ' Adjustment months work differently from the period months above. Index i
                        ' stands for month i + 1, and the checked months are combined with OR. For
                        ' example, checking indexes 2 and 5 builds " OR (NR_MES_REAJUSTE = 3) OR
                        ' (NR_MES_REAJUSTE = 6)".
                        If clb_Periodo_Reajuste.CheckedItems.Count > 0 Then

                            If clb_Periodo_Reajuste.GetItemChecked(0) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(1) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 2)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(2) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 3)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(3) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 4)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(4) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 5)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(5) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 6)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(6) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 7)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(7) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 8)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(8) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 9)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(9) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 10)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(10) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 11)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(11) Then
                                Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 12)"
                            End If

                            ' This strips the leading " OR " from the collected conditions. The
                            ' result is assigned only inside this If, so with no checked item
                            ' resultOrInicio keeps its empty initial value.
                            resultOrInicio = regexOrInicio.Replace(Filtro_Cabecalho, padraoOrInicioSubstituto)

                        End If

                        ' The surrounding parentheses keep the ORs from mixing with the ANDs. With
                        ' months 3 and 6 checked, Filtro ends in " AND ((NR_MES_REAJUSTE = 3) OR
                        ' (NR_MES_REAJUSTE = 6)) ". Only Filtro receives this clause, so
                        ' variable-value rows are not limited by adjustment month.
                        Filtro = Filtro + If(String.IsNullOrEmpty(resultOrInicio), "", " AND (" & resultOrInicio & ") ")
                    Else

                        'Filtro do Relatório - Histórico
                        If clb_Periodo_Reajuste.GetItemChecked(0) Then
                            ' In history mode the month flags are read from clb_Periodo_Reajuste,
                            ' not clb_Periodo. No year condition is added, and there is no
                            ' CheckedItems guard, so all twelve indexes are read on every run and
                            ' the list must hold at least twelve items. Checked months combine
                            ' with AND and join with no space, as in the period block above.
                            Filtro = Filtro & "AND (X_PERIODO_JANEIRO = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(1) Then
                            Filtro = Filtro & "AND (X_PERIODO_FEVEREIRO = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(2) Then
                            Filtro = Filtro & "AND (X_PERIODO_MARCO = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(3) Then
                            Filtro = Filtro & "AND (X_PERIODO_ABRIL = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(4) Then
                            Filtro = Filtro & "AND (X_PERIODO_MAIO = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(5) Then
                            Filtro = Filtro & "AND (X_PERIODO_JUNHO = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(6) Then
                            Filtro = Filtro & "AND (X_PERIODO_JULHO = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(7) Then
                            Filtro = Filtro & "AND (X_PERIODO_AGOSTO = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(8) Then
                            Filtro = Filtro & "AND (X_PERIODO_SETEMBRO = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(9) Then
                            Filtro = Filtro & "AND (X_PERIODO_OUTUBRO = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(10) Then
                            Filtro = Filtro & "AND (X_PERIODO_NOVEMBRO = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(11) Then
                            Filtro = Filtro & "AND (X_PERIODO_DEZEMBRO = 1)"
                        End If
                    End If

                    ' Date conditions apply only when both boxes parse. Otherwise no date
                    ' restriction is added, and Ds_Filtro_Relatorio is not reassigned in this
                    ' block, so the items added further down append to whatever it already held.
                    If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then

                        ' Index 0 filters by start date, 1 by end date, 2 by both, and 3 by the
                        ' change date in history mode. Any other index adds no date condition.
                        Select Case cmb_Data_Filtrar.SelectedIndex
                            Case 0 'Dt Inicial
                                ' CDate parses the typed text using the current culture, and
                                ' Format rewrites it as yyyy-MM-dd, so the SQL literal does not
                                ' depend on how the user typed it. CONVERT with style 102 turns it
                                ' back into a DATETIME at midnight, and BETWEEN includes both
                                ' ends.
                                Filtro = Filtro & " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                                ' Tem execução antes para buscar a Dt Varíavel com base na Dt do Series do Login
                                ' Establece antes de executar a consulta
                                If Not X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then
                                    ' When the flag is False, variable rows get the same
                                    ' start-date range as fixed rows. When it is True, this range
                                    ' is skipped and the login-period condition added after this
                                    ' Select restricts the variable rows instead.
                                    Filtro_Transacao = Filtro_Transacao & " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                                End If

                                ' This is a plain assignment, not an append, so it starts a fresh
                                ' summary for this run. Every later filter item is appended after
                                ' it.
                                Ds_Filtro_Relatorio = "Data Início: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text
                            Case 1 'Dt Final
                                Filtro = Filtro & " AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                                ' Tem execução antes para buscar a Dt Varíavel com base na Dt do Series do Login
                                ' Establece antes de executar a consulta
                                If Not X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then
                                    Filtro_Transacao = Filtro_Transacao & " AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                                End If

                                Ds_Filtro_Relatorio = "Data Fim: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text
                            Case 2 'Ambos
                                Ds_Filtro_Relatorio = "Data Início: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text

                                ' Both columns must fall inside the range, so a contract that
                                ' starts inside the range but ends after it is excluded.
                                Filtro = Filtro & " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)) AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                                ' Tem execução antes para buscar a Dt Varíavel com base na Dt do Series do Login
                                ' Establece antes de executar a consulta
                                If Not X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then
                                    ' The same two-column condition is applied to the variable
                                    ' source under the same flag rule as the single-date cases
                                    ' above.
                                    Filtro_Transacao = Filtro_Transacao & " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)) AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                                End If
                            ' History mode filters only Filtro by the change date.
                            ' Filtro_Transacao is not touched, since no variable query runs for
                            ' index 3.
                            Case 3
                                Ds_Filtro_Relatorio = "Data Início: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text

                                ' CONVERT(VARCHAR(10), ..., 120) gives the column's date part as
                                ' yyyy-mm-dd text, so the time of day is dropped. A change made at
                                ' any hour of the final day therefore still falls inside the
                                ' range. The comparison is between strings, which sort in date
                                ' order because the year-month-day format has a fixed width.
                                Filtro = Filtro & " AND (CONVERT(VARCHAR(10), DT_ATUALIZACAO_ALTERACAO, 120) BETWEEN CONVERT(VARCHAR(10), '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 120) AND CONVERT(VARCHAR(10), '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 120))"
                        End Select
                    End If

                    ' This runs whatever the date boxes hold. The first ten characters of
                    ' st_Periodo are read as the period's start date and the text from character
                    ' 14 as its end date. Variable rows must then have DT_FIM inside that login
                    ' period, in addition to any typed range already added to Filtro.
                    If X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then
                        Filtro_Transacao = Filtro_Transacao & " AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
                    End If

                    If Trim(ed_Empresa.Text) <> "" Then
                        ' The result of Filtro_Codigos is wrapped in parentheses so it joins with
                        ' AND as one unit. Each code filter from here on is applied to both
                        ' sources, unless noted otherwise.
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text) & ")"
                        ' The separator is the literal text ' & Chr(13) & ', not a line break. The
                        ' summary only breaks into lines where the value is used inside a
                        ' single-quoted string expression that this text closes and reopens.
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text
                    End If

                    If Trim(ed_Filial.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_FILIAL", ed_Filial.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_FILIAL", ed_Filial.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text
                    End If

                    If Trim(txt_Entidade.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text) & ")"
                        ' Apostrophes in the entity label are doubled here. This matches the
                        ' single-quote delimiters that the ' & Chr(13) & ' separator relies on.
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Entidade: " & txt_Entidade.Text & " - " & Replace(lbl_Entidade.Text, "'", "''")
                    End If

                    If Trim(txt_Grupo_Entidade.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Grupo Entidade: " & txt_Grupo_Entidade.Text & " - " & lbl_Grupo_Entidade.Text
                    End If

                    If Trim(txt_Regiao.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_REGIAO_ENTIDADE", txt_Regiao.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_REGIAO_ENTIDADE", txt_Regiao.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Região: " & txt_Regiao.Text & " - " & lbl_Regiao.Text
                    End If

                    If Trim(txt_Cidade.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_CIDADE_ENTIDADE", txt_Cidade.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_CIDADE_ENTIDADE", txt_Cidade.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Cidade: " & txt_Cidade.Text & " - " & lbl_Cidade.Text
                    End If

                    If Trim(txt_Servico.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_SERVICO", txt_Servico.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_SERVICO", txt_Servico.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Servico: " & txt_Servico.Text & " - " & lbl_Servico.Text
                    End If

                    If Trim(txt_Tipo_Entidade.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_TIPO_ENTIDADE", txt_Tipo_Entidade.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_TIPO_ENTIDADE", txt_Tipo_Entidade.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Tipo Entidade: " & txt_Tipo_Entidade.Text & " - " & lbl_Tipo_Entidade.Text
                    End If

                    If Trim(txt_Classificacao.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_CLASSIFICACAO_ENTIDADE", txt_Classificacao.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_CLASSIFICACAO_ENTIDADE", txt_Classificacao.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Classificação Entidade: " & txt_Classificacao.Text & " - " & lbl_Classificacao.Text
                    End If

                    If Trim(txt_NrMelhor_Dia.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("NR_MELHOR_DIA", txt_NrMelhor_Dia.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("NR_MELHOR_DIA", txt_NrMelhor_Dia.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Melhor Dia Vencimento: " & txt_NrMelhor_Dia.Text
                    End If

                    If Trim(txt_Obra.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_OBRA", txt_Obra.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_OBRA", txt_Obra.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Obra: " & txt_Obra.Text
                    End If

                    ' The contract code, contract number and adjustment-year filters go into
                    ' Filtro only. Variable-value rows are not narrowed by them.
                    If Trim(txt_Contrato_Alteracao.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_CONTRATO", txt_Contrato_Alteracao.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Contrato: " & txt_Contrato_Alteracao.Text
                    End If

                    If Trim(txt_Nro_Contrato.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("NR_CONTRATO", txt_Nro_Contrato.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Número Contrato: " & txt_Nro_Contrato.Text
                    End If

                    If Trim(txt_Ano_Reajuste_Contrato.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("NR_ANO_REAJUSTE", txt_Ano_Reajuste_Contrato.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Ano Reajuste Contrato: " & txt_Ano_Reajuste_Contrato.Text
                    End If

                    ' Only index 1 adds a condition, requiring active entities in both sources.
                    ' Index 0 and any other index leave entity status unrestricted.
                    Select Case cmb_Entidades_Ativas.SelectedIndex
                        Case 1 'Ativos
                            Filtro = Filtro & " AND (X_ATIVO = 1)"
                            Filtro_Transacao = Filtro_Transacao & " AND (X_ATIVO = 1)"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Somente Entidades Ativas: Sim"
                    End Select

                    ' Index 1 keeps active contracts, index 2 keeps inactive ones, and index 0
                    ' adds nothing. X_CONTRATO_ATIVO is compared in both sources.
                    Select Case cmb_Exibir_Todos_Contratos.SelectedIndex
                        Case 1 'Ativos
                            Filtro = Filtro & " AND (X_CONTRATO_ATIVO = 1)"
                            Filtro_Transacao = Filtro_Transacao & " AND (X_CONTRATO_ATIVO = 1)"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Somente Contratos Ativos: Sim"
                        Case 2 'Inativos
                            Filtro = Filtro & " AND (X_CONTRATO_ATIVO = 0)"
                            Filtro_Transacao = Filtro_Transacao & " AND (X_CONTRATO_ATIVO = 0)"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Somente Contratos Inativos: Sim"
                        Case 0
                    End Select

                    frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                    Application.DoEvents()
                    ' The temporary table is shared and each row is tagged with its user code.
                    ' Deleting only this user's rows before inserting keeps reruns from piling up
                    ' duplicates and leaves other users' rows alone.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                    If cmb_Data_Filtrar.SelectedIndex <> 3 Then 'Esta alteração é diferente das demais
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados dos Contratos."
                        Application.DoEvents()
                        ' Codigo_Usuario is placed into the SELECT list as a literal, so every
                        ' inserted row is stamped with this user's code. A service code that is
                        ' zero, negative or NULL fails "> 0" and falls back to
                        ' CD_SERVICO_CONTRATO, and a NULL description falls back to
                        ' DS_SERVICO_CONTRATO. The source's VL_TOTAL fills both VL_UNITARIO and
                        ' VL_TOTAL.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO (CD_CONTRATO,     CD_USUARIO,         DS_ORIGEM, DT_INICIO, DT_FIM, CD_ENTIDADE, DS_ENTIDADE, CD_SERVICO,                                                            DS_SERVICO,                                                                    DS_OBS, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, CD_VALOR_FIXO, NR_CONTRATO, NR_MES_REAJUSTE, NR_ANO_REAJUSTE)" _
                                         & "SELECT                               CD_CONTRATO, " & Codigo_Usuario & ", 'FIXO',     DT_INICIO, DT_FIM, CD_ENTIDADE, DS_ENTIDADE, CASE WHEN CD_SERVICO > 0 THEN CD_SERVICO ELSE CD_SERVICO_CONTRATO END, CASE WHEN DS_SERVICO IS NOT NULL THEN DS_SERVICO ELSE DS_SERVICO_CONTRATO END, DS_OBS, NR_QUANTIDADE, VL_TOTAL,    VL_TOTAL, CD_VALOR_FIXO, NR_CONTRATO, NR_MES_REAJUSTE, NR_ANO_REAJUSTE " _
                                         & "FROM DBO.SRE_CONTRATOS_GESTAO_VALORES_FIXOS " _
                                         & "WHERE (" & Filtro & ")")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Valores Variáveis."
                        Application.DoEvents()
                        ' Variable rows are tagged 'VARIAVEL' and filtered by Filtro_Transacao,
                        ' not Filtro. VL_UNITARIO fills both the unit and total columns, and the
                        ' service code is copied with no fallback.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO (CD_CONTRATO,     CD_USUARIO,          DS_ORIGEM, DT_INICIO, DT_FIM, CD_ENTIDADE, DS_ENTIDADE, CD_SERVICO, DS_SERVICO, DS_OBS, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL,    CD_VALOR_VARIAVEL)" _
                                         & "SELECT                                CD_CONTRATO, " & Codigo_Usuario & ", 'VARIAVEL', DT_INICIO, DT_FIM, CD_ENTIDADE, DS_ENTIDADE, CD_SERVICO, DS_SERVICO, DS_OBS, NR_QUANTIDADE, VL_UNITARIO, VL_UNITARIO, CD_VALOR_VARIAVEL " _
                                         & "FROM DBO.SRE_CONTRATOS_GESTAO_VALORES_VARIAVEIS " _
                                         & "WHERE (" & Filtro_Transacao & ")")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Histórico de Alterações."
                        Application.DoEvents()
                        ' History rows take their origin label from DS_ORIGEM_MUDANCA instead of a
                        ' fixed tag, and store VL_CONTRATO as VL_TOTAL. The change date lands in
                        ' DT_ATUALIZACAO next to the previous and new values.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO (CD_CONTRATO,     CD_USUARIO,          DS_ORIGEM,         DT_INICIO, DT_FIM, CD_ENTIDADE, DS_ENTIDADE, CD_SERVICO, DS_SERVICO, DS_OBS, VL_TOTAL,    VL_ANTERIOR, VL_NOVO, DT_ATUALIZACAO,           NR_ANO_REAJUSTE, NR_MES_REAJUSTE, NR_CONTRATO)" _
                                         & "SELECT                                CD_CONTRATO, " & Codigo_Usuario & ",  DS_ORIGEM_MUDANCA, DT_INICIO, DT_FIM, CD_ENTIDADE, DS_ENTIDADE, CD_SERVICO, DS_SERVICO, DS_OBS, VL_CONTRATO, VL_ANTERIOR, VL_NOVO, DT_ATUALIZACAO_ALTERACAO, NR_ANO_REAJUSTE, NR_MES_REAJUSTE, NR_CONTRATO " _
                                         & "FROM DBO.SRE_CONTRATOS_GESTAO_HISTORICO_ALTERACAO " _
                                         & "WHERE (" & Filtro & ")")
                    End If

                    ' Filtro is cleared once the inserts have used it. Nothing after this point in
                    ' the branch reads it.
                    Filtro = String.Empty

                    ' Loading_Fim runs before the row count, so the loading state ends on both the
                    ' report path and the empty-result exit.
                    Loading_Fim(False)

                    ' Only this user's rows are counted. Jumping to Gera_Relatorio has the same
                    ' effect as leaving the Select, because the label follows End Select directly.
                    ' With no rows, the method exits without calling Relatorio and the status bar
                    ' keeps its last message.
                    If Busca_RecordCount("TMP_CONTRATOS_GESTAO", "CD_USUARIO = " & Codigo_Usuario) Then
                        GoTo Gera_Relatorio
                    Else
                        Exit Sub
                    End If

                ' The header layout reads a single source and fills
                ' TMP_CONTRATOS_GESTAO_CABECALHO. It has filters for wallet, payment method,
                ' product and equipment that the other layouts do not offer.
                Case "Cabeçalho"
                    Filtro = "(CD_ENTIDADE > 0)"

                    If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                        ' The header layout always filters on DT_INICIO and ignores
                        ' cmb_Data_Filtrar. The trailing spaces inside the string do not affect
                        ' the SQL.
                        Filtro = Filtro & " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))                       "
                    End If

                    If Trim(ed_Empresa.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text) & ")"
                    End If

                    If Trim(ed_Filial.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_FILIAL", ed_Filial.Text) & ")"
                    End If

                    If Trim(txt_Entidade.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text) & ")"
                    End If

                    ' Wallet, payment method, product and equipment codes are header-only filters.
                    ' They add conditions but no lines to Ds_Filtro_Relatorio.
                    If Trim(txt_Carteira.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_CARTEIRA", txt_Carteira.Text) & ")"
                    End If

                    If Trim(txt_FrPagto.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text) & ")"
                    End If

                    If Trim(txt_Produto.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_PRODUTO", txt_Produto.Text) & ")"
                    End If

                    If Trim(txt_Servico.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_SERVICO", txt_Servico.Text) & ")"
                    End If

                    If Trim(txt_Grupo_Entidade.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Grupo Entidade: " & txt_Grupo_Entidade.Text & " - " & lbl_Grupo_Entidade.Text
                    End If

                    If Trim(txt_Obra.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_OBRA", txt_Obra.Text) & ")"
                        Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_OBRA", txt_Obra.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Obra: " & txt_Obra.Text
                    End If

                    If Trim(txt_Equipamento.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_EQUIPAMENTO", txt_Equipamento.Text) & ")"
                    End If

                    If Trim(txt_Contratos.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("CD_CONTRATO", txt_Contratos.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Contrato: " & txt_Contratos.Text
                    End If

                    Select Case cmb_Exibir_Todos_Contratos.SelectedIndex
                        Case 1 'Ativos
                            ' In the header source, contract status is the X_ATIVO column rather
                            ' than X_CONTRATO_ATIVO. Index 0 leaves status unrestricted.
                            Filtro &= " AND (X_ATIVO = 1)"
                            Ds_Filtro_Relatorio &= "' & Chr(13) & 'Somente Contratos Ativos: Sim"
                        Case 2 'Inativos
                            Filtro &= " AND (X_ATIVO = 0)"
                            Ds_Filtro_Relatorio &= "' & Chr(13) & 'Somente Contratos Inativos: Sim"
                        Case 0
                    End Select

                    If Trim(txt_Nro_Contrato.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("NR_CONTRATO", txt_Nro_Contrato.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Número Contrato: " & txt_Nro_Contrato.Text
                    End If

                    ' Same scheme as in the entity branch: index i stands for month i + 1, checked
                    ' months are combined with OR, and the regex removes the first " OR ".
                    If clb_Periodo_Reajuste.CheckedItems.Count > 0 Then

                        If clb_Periodo_Reajuste.GetItemChecked(0) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 1)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(1) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 2)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(2) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 3)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(3) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 4)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(4) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 5)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(5) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 6)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(6) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 7)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(7) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 8)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(8) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 9)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(9) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 10)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(10) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 11)"
                        End If

                        If clb_Periodo_Reajuste.GetItemChecked(11) Then
                            Filtro_Cabecalho = Filtro_Cabecalho & " OR (NR_MES_REAJUSTE = 12)"
                        End If

                        resultOrInicio = regexOrInicio.Replace(Filtro_Cabecalho, padraoOrInicioSubstituto)

                    End If

                    ' With months 1 and 12 checked, this appends " AND ((NR_MES_REAJUSTE = 1) OR
                    ' (NR_MES_REAJUSTE = 12)) ". With none checked, resultOrInicio is still empty
                    ' and nothing is added.
                    Filtro = Filtro + If(String.IsNullOrEmpty(resultOrInicio), "", " AND (" & resultOrInicio & ") ")

                    If Trim(txt_Ano_Reajuste_Contrato.Text) <> "" Then
                        Filtro = Filtro & " AND (" & Filtro_Codigos("NR_ANO_REAJUSTE", txt_Ano_Reajuste_Contrato.Text) & ")"
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Ano Reajuste Contrato: " & txt_Ano_Reajuste_Contrato.Text
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                    Application.DoEvents()
                    ' Only this user's header rows are cleared, so other users' report data in the
                    ' same table is kept.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO_CABECALHO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados dos Contratos - Cabeçalho."
                    Application.DoEvents()
                    ' Each selected header row is stamped with Codigo_Usuario, and the source's
                    ' VL_CONTRATO is stored as VL_TOTAL. All other columns are copied under the
                    ' same names.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO_CABECALHO (CD_CONTRATO,     CD_USUARIO,         CD_EMPRESA, CD_FILIAL, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_INDICE, DS_INDICE, CD_ENTIDADE, DS_ENTIDADE, CD_SERVICO, DS_SERVICO, CD_EQUIPAMENTO, CD_OBRA, DS_OBRA, DS_OBS_INTERNA, DS_COMENTARIOS, DT_INICIO, DT_FIM, DS_OBS, VL_TOTAL,    NR_CONTRATO, NR_MES_REAJUSTE, NR_ANO_REAJUSTE, NR_FORMA_FATURAMENTO, DT_ATUALIZACAO)" _
                                     & "SELECT                                          CD_CONTRATO, " & Codigo_Usuario & ", CD_EMPRESA, CD_FILIAL, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_INDICE, DS_INDICE, CD_ENTIDADE, DS_ENTIDADE, CD_SERVICO, DS_SERVICO, CD_EQUIPAMENTO, CD_OBRA, DS_OBRA, DS_OBS_INTERNA, DS_COMENTARIOS, DT_INICIO, DT_FIM, DS_OBS, VL_CONTRATO, NR_CONTRATO, NR_MES_REAJUSTE, NR_ANO_REAJUSTE, NR_FORMA_FATURAMENTO, DT_ATUALIZACAO " _
                                     & "FROM DBO.SRE_CONTRATOS_GESTAO_CABECALHO " _
                                     & "WHERE (" & Filtro & ")")

                    Filtro = String.Empty

                    Loading_Fim(False)

                    ' The count is limited to this user's header rows. An empty result exits
                    ' without calling Relatorio.
                    If Busca_RecordCount("TMP_CONTRATOS_GESTAO_CABECALHO", "CD_USUARIO = " & Codigo_Usuario) Then
                        GoTo Gera_Relatorio
                    Else
                        Exit Sub
                    End If

                ' The detail layout has three modes chosen by cmb_Exibir_Detalhamento_Contratos:
                ' fixed values only, variable values only, or both. All three fill
                ' TMP_CONTRATOS_GESTAO_DETALHAMENTO, but each mode marks its owner in a different
                ' user column.
                Case "Detalhamento"
                    ' Both conversions run before any IsDate test. A blank or unparsable date box
                    ' therefore throws here and goes to the Catch, even though the date conditions
                    ' below are guarded.
                    Dim dtInicial_String = Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                    Dim dtFinal_String = Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")

                    ' Index 0 reads only the fixed-value source. Mode 0 never reads
                    ' Filtro_Transacao.
                    If cmb_Exibir_Detalhamento_Contratos.SelectedIndex = 0 Then
                        Filtro = "(1 = 1)"

                        ' Detail modes handle only indexes 0 to 2. With index 3 selected, no date
                        ' condition is added at all.
                        Select Case cmb_Data_Filtrar.SelectedIndex
                            Case 0 'Dt Inicial
                                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                                    ' Filtro starts with an always-true condition in this mode,
                                    ' so each date condition carries a leading AND.
                                    Filtro &= String.Format(" AND (DT_INICIO_FIXO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                End If
                            Case 1 'Dt Final
                                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                                    Filtro &= String.Format(" AND (DT_FIM_FIXO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                End If
                            Case 2 'Ambos
                                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                                    Filtro &= String.Format(" AND (DT_INICIO_FIXO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                    Filtro &= String.Format(" AND (DT_FIM_FIXO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                End If
                        End Select

                        If Trim(ed_Empresa.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text) & ")"
                        End If

                        If Trim(ed_Filial.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_FILIAL", ed_Filial.Text) & ")"
                        End If

                        If Trim(txt_Entidade.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text) & ")"
                        End If

                        ' The seller filter is available only in the detail layout. In combined
                        ' mode it is applied to both sources.
                        If Trim(txt_Vendedor.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_VENDEDOR", txt_Vendedor.Text) & ")"
                        End If

                        If Trim(txt_Servico.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_SERVICO", txt_Servico.Text) & ")"
                        End If

                        If Trim(txt_Contratos.Text) <> "" Then
                            ' Fixed-value rows are matched on CD_CONTRATO. The variable mode
                            ' matches the same box against CD_CONTRATO_VINCULADO.
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_CONTRATO", txt_Contratos.Text) & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Contrato: " & txt_Contratos.Text
                        End If

                        Select Case cmb_Exibir_Todos_Contratos.SelectedIndex
                            Case 1 'Ativos
                                Filtro &= " AND (X_CONTRATO_ATIVO = 1)"
                                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Somente Contratos Ativos: Sim"
                            Case 2 'Inativos
                                Filtro &= " AND (X_CONTRATO_ATIVO = 0)"
                                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Somente Contratos Inativos: Sim"
                            Case 0
                        End Select

                        ' Unlike the entity branch, these month clauses carry a leading space and
                        ' no year condition. Checked months still combine with AND.
                        If clb_Periodo.CheckedItems.Count > 0 Then

                            If clb_Periodo.GetItemChecked(0) Then
                                Filtro &= " AND (X_PERIODO_JANEIRO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(1) Then
                                Filtro &= " AND (X_PERIODO_FEVEREIRO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(2) Then
                                Filtro &= " AND (X_PERIODO_MARCO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(3) Then
                                Filtro &= " AND (X_PERIODO_ABRIL = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(4) Then
                                Filtro &= " AND (X_PERIODO_MAIO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(5) Then
                                Filtro &= " AND (X_PERIODO_JUNHO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(6) Then
                                Filtro &= " AND (X_PERIODO_JULHO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(7) Then
                                Filtro &= " AND (X_PERIODO_AGOSTO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(8) Then
                                Filtro &= " AND (X_PERIODO_SETEMBRO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(9) Then
                                Filtro &= " AND (X_PERIODO_OUTUBRO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(10) Then
                                Filtro &= " AND (X_PERIODO_NOVEMBRO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(11) Then
                                Filtro &= " AND (X_PERIODO_DEZEMBRO = 1)"
                            End If

                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                        Application.DoEvents()
                        ' Fixed-only mode owns its rows through CD_USUARIO_FIXO. Only rows with
                        ' this user in that column are removed, so rows stored under the other
                        ' user columns stay untouched.
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO_DETALHAMENTO WHERE (CD_USUARIO_FIXO = " & Codigo_Usuario & ")")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados dos Contratos - Detalhamento Fixo."
                        Application.DoEvents()
                        ' The fixed columns take the source's _FIXO fields. The service code and
                        ' description are copied as stored here, without the contract-level
                        ' fallback used in combined mode. VL_VALOR_FIXO becomes VL_TOTAL_FIXO.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO_DETALHAMENTO (CD_CONTRATO_FIXO, CD_USUARIO_FIXO,    DS_ORIGEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE_CABECALHO, DS_ENTIDADE_CABECALHO, CD_SERVICO_FIXO, DS_SERVICO_FIXO, DT_INICIO_FIXO, DT_FIM_FIXO, DT_REAJUSTE_FIXO, NR_QUANTIDADE_FIXO, VL_TOTAL_FIXO, DS_OBS_FIXO, DS_COMPLEMENTO_SERVICO_FIXO, DS_CODIGO_AUXILIAR_FIXO, CD_VENDEDOR_FIXO, DS_VENDEDOR_FIXO, CD_VALOR_FIXO)" _
                                         & "SELECT                                             CD_CONTRATO,  " & Codigo_Usuario & ", 'FIXO',    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,           DS_ENTIDADE,           CD_SERVICO,      DS_SERVICO,      DT_INICIO_FIXO, DT_FIM_FIXO, DT_REAJUSTE_FIXO, NR_QUANTIDADE_FIXO, VL_VALOR_FIXO, DS_OBS_FIXO, DS_COMPLEMENTO_SERVICO,      DS_CODIGO_AUXILIAR,      CD_VENDEDOR,      DS_VENDEDOR,      CD_VALOR_FIXO " _
                                         & "FROM DBO.SRE_CONTRATOS_GESTAO_VALORES_FIXOS " _
                                         & "WHERE (" & Filtro & ")")

                        Filtro = String.Empty

                        Loading_Fim(False)

                        ' The delete, insert and count all use the same user column,
                        ' CD_USUARIO_FIXO. Changing that column in one place only would make the
                        ' count look at the wrong rows.
                        If Not Busca_RecordCount("TMP_CONTRATOS_GESTAO_DETALHAMENTO", "CD_USUARIO_FIXO = " & Codigo_Usuario) Then
                            Exit Sub
                        End If

                    ElseIf cmb_Exibir_Detalhamento_Contratos.SelectedIndex = 1 Then
                        ' Variable-only mode builds its conditions in Filtro and applies them to
                        ' the variable-value source, using that source's DT_INICIO and DT_FIM.
                        Filtro = "(CD_ENTIDADE > 0)"

                        Select Case cmb_Data_Filtrar.SelectedIndex
                            Case 0 'Dt Inicial
                                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                                    Filtro &= String.Format(" AND (DT_INICIO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                End If
                            Case 1 'Dt Final
                                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                                    Filtro &= String.Format(" AND (DT_FIM BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                End If
                            Case 2 'Ambos
                                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                                    Filtro &= String.Format(" AND (DT_INICIO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                    Filtro &= String.Format(" AND (DT_FIM BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                End If
                        End Select

                        If Trim(ed_Empresa.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text) & ")"
                        End If

                        If Trim(ed_Filial.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_FILIAL", ed_Filial.Text) & ")"
                        End If

                        If Trim(txt_Entidade.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text) & ")"
                        End If

                        If Trim(txt_Vendedor.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_VENDEDOR", txt_Vendedor.Text) & ")"
                        End If

                        If Trim(txt_Servico.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_SERVICO", txt_Servico.Text) & ")"
                        End If

                        If Trim(txt_Obra.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_OBRA", txt_Obra.Text) & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Obra: " & txt_Obra.Text
                        End If

                        If Trim(txt_Contratos.Text) <> "" Then
                            ' In the variable source, the contracts box matches
                            ' CD_CONTRATO_VINCULADO. That column is stored as
                            ' CD_CONTRATO_VINCULADO_VARIAVEL in the temporary table.
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_CONTRATO_VINCULADO", txt_Contratos.Text) & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Contrato: " & txt_Contratos.Text
                        End If

                        If Trim(txt_Nro_Contrato.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("NR_CONTRATO", txt_Nro_Contrato.Text) & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Número Contrato: " & txt_Nro_Contrato.Text
                        End If

                        Select Case cmb_Exibir_Todos_Contratos.SelectedIndex
                            Case 1 'Ativos
                                ' Contract status for variable rows is read from
                                ' X_CONTRATO_ATIVO_VARIAVEL.
                                Filtro &= " AND (X_CONTRATO_ATIVO_VARIAVEL = 1)"
                                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Somente Contratos Ativos: Sim"
                            Case 2 'Inativos
                                Filtro &= " AND (X_CONTRATO_ATIVO_VARIAVEL = 0)"
                                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Somente Contratos Inativos: Sim"
                            Case 0
                        End Select

                        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                        Application.DoEvents()
                        ' Variable-only mode clears by CD_USUARIO_VARIAVEL, so rows stored under
                        ' the fixed-only and combined user columns are untouched.
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO_DETALHAMENTO WHERE (CD_USUARIO_VARIAVEL = " & Codigo_Usuario & ")")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados dos Contratos - Detalhamento Variável."
                        Application.DoEvents()
                        ' Each source column goes into its _VARIAVEL counterpart, and the row is
                        ' tagged 'VARIAVEL' and stamped with the user code in CD_USUARIO_VARIAVEL.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO_DETALHAMENTO (CD_CONTRATO_VINCULADO_VARIAVEL, CD_USUARIO_VARIAVEL, DS_ORIGEM,  CD_EMPRESA, CD_FILIAL, CD_ENTIDADE_VARIAVEL, DS_ENTIDADE_VARIAVEL, CD_SERVICO_VARIAVEL, DS_SERVICO_VARIAVEL, CD_OBRA_VARIAVEL, DT_LANCAMENTO_VARIAVEL, DT_INICIO_VARIAVEL, DT_FIM_VARIAVEL, DS_OBS_VARIAVEL, VL_TOTAL_VARIAVEL, VL_MATERIAIS_VARIAVEL, VL_UNITARIO_VARIAVEL, NR_CONTRATO_VARIAVEL, NR_QUANTIDADE_VARIAVEL)" _
                                         & "SELECT                                             CD_CONTRATO_VINCULADO,      " & Codigo_Usuario & ",  'VARIAVEL', CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,          DS_ENTIDADE,          CD_SERVICO,          DS_SERVICO,          CD_OBRA,          DT_LANCAMENTO,          DT_INICIO,          DT_FIM,          DS_OBS,          VL_TOTAL,          VL_MATERIAIS,          VL_UNITARIO,          NR_CONTRATO,          NR_QUANTIDADE          " _
                                         & "FROM DBO.SRE_CONTRATOS_GESTAO_VALORES_VARIAVEIS " _
                                         & "WHERE (" & Filtro & ")")

                        Filtro = String.Empty

                        Loading_Fim(False)

                        ' The count uses CD_USUARIO_VARIAVEL, matching the delete and insert
                        ' above.
                        If Not Busca_RecordCount("TMP_CONTRATOS_GESTAO_DETALHAMENTO", "CD_USUARIO_VARIAVEL = " & Codigo_Usuario) Then
                            Exit Sub
                        End If

                    ElseIf cmb_Exibir_Detalhamento_Contratos.SelectedIndex = 2 Then
                        ' In the combined mode, Filtro (fixed values) starts with an always-true
                        ' condition. Filtro_Transacao (variable values) starts with the
                        ' entity condition. Each source has its own date columns: DT_INICIO_FIXO
                        ' and DT_FIM_FIXO for fixed rows, DT_INICIO and DT_FIM for variable rows.
                        Filtro = "(1 = 1)"
                        Filtro_Transacao = "(CD_ENTIDADE > 0)"

                        Select Case cmb_Data_Filtrar.SelectedIndex
                            Case 0 'Dt Inicial
                                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                                    Filtro &= String.Format(" AND (DT_INICIO_FIXO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                    Filtro_Transacao &= String.Format(" AND (DT_INICIO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                End If
                            Case 1 'Dt Final
                                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                                    Filtro &= String.Format(" AND (DT_FIM_FIXO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                    Filtro_Transacao &= String.Format(" AND (DT_FIM BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                End If
                            Case 2 'Ambos
                                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                                    Filtro &= String.Format(" AND (DT_INICIO_FIXO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                    Filtro &= String.Format(" AND (DT_FIM_FIXO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                    Filtro_Transacao &= String.Format(" AND (DT_INICIO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                    Filtro_Transacao &= String.Format(" AND (DT_FIM BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", dtInicial_String, dtFinal_String)
                                End If
                        End Select

                        If Trim(ed_Empresa.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text) & ")"
                            Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text) & ")"
                        End If

                        If Trim(ed_Filial.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_FILIAL", ed_Filial.Text) & ")"
                            Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_FILIAL", ed_Filial.Text) & ")"
                        End If

                        If Trim(txt_Entidade.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text) & ")"
                            Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text) & ")"
                        End If

                        If Trim(txt_Vendedor.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_VENDEDOR", txt_Vendedor.Text) & ")"
                            Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_VENDEDOR", txt_Vendedor.Text) & ")"
                        End If

                        If Trim(txt_Servico.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_SERVICO", txt_Servico.Text) & ")"
                            Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_SERVICO", txt_Servico.Text) & ")"
                        End If

                        If Trim(txt_Obra.Text) <> "" Then
                            ' The site filter goes only into Filtro_Transacao, so fixed rows are
                            ' not narrowed by site. It is still listed in the summary.
                            Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_OBRA", txt_Obra.Text) & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Obra: " & txt_Obra.Text
                        End If

                        If Trim(txt_Contratos.Text) <> "" Then
                            Filtro = Filtro & " AND (" & Filtro_Codigos("CD_CONTRATO", txt_Contratos.Text) & ")"
                            ' The same contract codes are matched on CD_CONTRATO for fixed rows
                            ' and on CD_CONTRATO_VINCULADO for variable rows.
                            Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("CD_CONTRATO_VINCULADO", txt_Contratos.Text) & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Contrato: " & txt_Contratos.Text
                        End If

                        If Trim(txt_Nro_Contrato.Text) <> "" Then
                            ' The contract-number filter applies only to variable rows in combined
                            ' mode.
                            Filtro_Transacao = Filtro_Transacao & " AND (" & Filtro_Codigos("NR_CONTRATO", txt_Nro_Contrato.Text) & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Número Contrato: " & txt_Nro_Contrato.Text
                        End If

                        Select Case cmb_Exibir_Todos_Contratos.SelectedIndex
                            Case 1 'Ativos
                                Filtro &= " AND (X_CONTRATO_ATIVO = 1)"
                                ' Each source's own status column is used: X_CONTRATO_ATIVO for
                                ' fixed rows and X_CONTRATO_ATIVO_VARIAVEL for variable rows.
                                Filtro_Transacao &= " AND (X_CONTRATO_ATIVO_VARIAVEL = 1)"
                                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Somente Contratos Ativos: Sim"
                            Case 2 'Inativos
                                Filtro &= " AND (X_CONTRATO_ATIVO = 0)"
                                Filtro_Transacao &= " AND (X_CONTRATO_ATIVO_VARIAVEL = 0)"
                                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Somente Contratos Inativos: Sim"
                            Case 0
                        End Select

                        ' The month flags exist only on fixed rows. Variable rows in combined mode
                        ' are not filtered by period.
                        If clb_Periodo.CheckedItems.Count > 0 Then

                            If clb_Periodo.GetItemChecked(0) Then
                                Filtro &= " AND (X_PERIODO_JANEIRO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(1) Then
                                Filtro &= " AND (X_PERIODO_FEVEREIRO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(2) Then
                                Filtro &= " AND (X_PERIODO_MARCO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(3) Then
                                Filtro &= " AND (X_PERIODO_ABRIL = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(4) Then
                                Filtro &= " AND (X_PERIODO_MAIO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(5) Then
                                Filtro &= " AND (X_PERIODO_JUNHO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(6) Then
                                Filtro &= " AND (X_PERIODO_JULHO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(7) Then
                                Filtro &= " AND (X_PERIODO_AGOSTO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(8) Then
                                Filtro &= " AND (X_PERIODO_SETEMBRO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(9) Then
                                Filtro &= " AND (X_PERIODO_OUTUBRO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(10) Then
                                Filtro &= " AND (X_PERIODO_NOVEMBRO = 1)"
                            End If

                            If clb_Periodo.GetItemChecked(11) Then
                                Filtro &= " AND (X_PERIODO_DEZEMBRO = 1)"
                            End If

                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                        Application.DoEvents()
                        ' Combined mode clears by CD_USUARIO_TODOS. Both inserts below stamp that
                        ' same column, so one delete covers the fixed and the variable rows.
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO_DETALHAMENTO WHERE (CD_USUARIO_TODOS = " & Codigo_Usuario & ")")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados dos Contratos - Detalhamento Fixo."
                        Application.DoEvents()
                        ' Entity and service are written twice: into shared _TODOS or generic
                        ' columns and into the fixed-specific columns. Only the generic CD_SERVICO
                        ' and DS_SERVICO apply the "> 0" and NULL fallback to the contract-level
                        ' service.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO_DETALHAMENTO (CD_CONTRATO_FIXO, CD_USUARIO_TODOS,   DS_ORIGEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE_TODOS, DS_ENTIDADE_TODOS, CD_ENTIDADE_CABECALHO, DS_ENTIDADE_CABECALHO, CD_SERVICO_FIXO, DS_SERVICO_FIXO, CD_SERVICO,                                                            DS_SERVICO,                                                                    DT_INICIO_FIXO, DT_FIM_FIXO, DT_REAJUSTE_FIXO, NR_QUANTIDADE_FIXO, VL_TOTAL_FIXO, DS_OBS_FIXO, DS_COMPLEMENTO_SERVICO_FIXO, DS_CODIGO_AUXILIAR_FIXO, CD_VENDEDOR_FIXO, DS_VENDEDOR_FIXO, CD_VALOR_FIXO)" _
                                         & "SELECT                                             CD_CONTRATO,  " & Codigo_Usuario & ", 'FIXO',    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,       DS_ENTIDADE,       CD_ENTIDADE,           DS_ENTIDADE,           CD_SERVICO,      DS_SERVICO,      CASE WHEN CD_SERVICO > 0 THEN CD_SERVICO ELSE CD_SERVICO_CONTRATO END, CASE WHEN DS_SERVICO IS NOT NULL THEN DS_SERVICO ELSE DS_SERVICO_CONTRATO END, DT_INICIO_FIXO, DT_FIM_FIXO, DT_REAJUSTE_FIXO, NR_QUANTIDADE_FIXO, VL_VALOR_FIXO, DS_OBS_FIXO, DS_COMPLEMENTO_SERVICO,      DS_CODIGO_AUXILIAR,      CD_VENDEDOR,      DS_VENDEDOR,      CD_VALOR_FIXO " _
                                         & "FROM DBO.SRE_CONTRATOS_GESTAO_VALORES_FIXOS " _
                                         & "WHERE (" & Filtro & ")")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados dos Contratos - Detalhamento Variável."
                        Application.DoEvents()
                        ' The variable insert fills the same shared _TODOS and generic service
                        ' columns as the fixed insert. The two kinds of rows can then be read
                        ' together through those columns, with DS_ORIGEM telling them apart.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO_DETALHAMENTO (CD_CONTRATO_VINCULADO_VARIAVEL, CD_USUARIO_TODOS,   DS_ORIGEM,  CD_EMPRESA, CD_FILIAL, CD_ENTIDADE_TODOS, DS_ENTIDADE_TODOS, CD_ENTIDADE_VARIAVEL, DS_ENTIDADE_VARIAVEL, CD_SERVICO_VARIAVEL, DS_SERVICO_VARIAVEL, CD_SERVICO, DS_SERVICO, CD_OBRA_VARIAVEL, DT_LANCAMENTO_VARIAVEL, DT_INICIO_VARIAVEL, DT_FIM_VARIAVEL, DS_OBS_VARIAVEL, VL_TOTAL_VARIAVEL, VL_MATERIAIS_VARIAVEL, VL_UNITARIO_VARIAVEL, NR_CONTRATO_VARIAVEL, NR_QUANTIDADE_VARIAVEL)" _
                                         & "SELECT                                             CD_CONTRATO_VINCULADO,      " & Codigo_Usuario & ", 'VARIAVEL', CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,       DS_ENTIDADE,       CD_ENTIDADE,          DS_ENTIDADE,          CD_SERVICO,          DS_SERVICO,          CD_SERVICO, DS_SERVICO, CD_OBRA,          DT_LANCAMENTO,          DT_INICIO,          DT_FIM,          DS_OBS,          VL_TOTAL,          VL_MATERIAIS,          VL_UNITARIO,          NR_CONTRATO,          NR_QUANTIDADE          " _
                                         & "FROM DBO.SRE_CONTRATOS_GESTAO_VALORES_VARIAVEIS " _
                                         & "WHERE (" & Filtro_Transacao & ")")

                        Filtro = String.Empty

                        Loading_Fim(False)

                        ' One count covers both inserts. The report runs if either the fixed or
                        ' the variable query produced rows for this user.
                        If Not Busca_RecordCount("TMP_CONTRATOS_GESTAO_DETALHAMENTO", "CD_USUARIO_TODOS = " & Codigo_Usuario) Then
                            Exit Sub
                        End If

                    End If

            End Select

' Reached through GoTo from the entity and header branches, by falling out of the Select after the
' detail branch, or directly when the layout text matches no case.
Gera_Relatorio:
            Relatorio()

            ' The status shows "Pronto." only after Relatorio returns. Early exits and errors
            ' leave the last progress message in place.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' GetCurrentMethod().Name supplies "Contratos_Gestao" as the event source, and the
            ' form's Name is passed as well. The temporary tables keep whatever rows were inserted
            ' before the failure.
            Trata_Erros(ex.Message + vbNewLine + _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Name, Nothing)
        End Try

    End Sub

End Class
