' Builds the filters for a contract price-adjustment history report from this form's controls. For
' the "Histórico" layout it also fills a per-user temporary table before calling Relatorio. The
' method first checks the date range and any pending ErrorProvider marks. It then assembles two
' SQL WHERE fragments side by side. Ds_Filtro_Contrato_Geral drives an INSERT … SELECT from
' SRE_CONTRATOS_GESTAO_HISTORICO_REAJUSTE, Ds_Filtro_Contrato gets a subset of the same
' conditions, and the class-level Ds_Filtro_Relatorio caption describes the chosen filters; status
' text on frm_Principal is refreshed between steps and any exception goes to Trata_Erros.
Imports dalroLor.Enumeracoes
Imports dalroLor.Utilitario.Funcoes.Extensions
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports System.Globalization

Partial Public Class frm_Rel_Faturamento
    Inherits Form

    ''' <summary>
    ''' Runs on the UI thread from start to finish. It returns early, with no database work, when
    ''' validation fails. For the Histórico layout it also returns early when the temporary table
    ''' ends up with no rows for the current user.
    ''' </summary>
    Private Sub Contratos_Gestao_Historico_Reajuste()
        Dim regexOr As System.Text.RegularExpressions.Regex
        ' Matches a leading " OR " and captures the rest of the line as group 2. Replacing the
        ' match with "$2" removes the first connector from the OR chain built for the adjustment
        ' months.
        Dim pattern As String = "^( OR )(.*)$"
        Dim replaceString As String
        ' Stays empty unless a month is checked in clb_Periodo_Reajuste while cmb_Data_Filtrar is
        ' not at index 3. An empty value adds no adjustment-month condition later on.
        Dim Ds_Mes_Reajuste As String = ""

        ' Multiline lets ^ and $ match at line breaks, but the chain is built on one line, so only
        ' the very start of the string can match. IgnoreCase also accepts a lowercase " or ".
        regexOr = New System.Text.RegularExpressions.Regex(pattern, CType(System.Text.RegularExpressions.RegexOptions.Multiline Or System.Text.RegularExpressions.RegexOptions.IgnoreCase, System.Text.RegularExpressions.RegexOptions))

        replaceString = "$2"

        Try

            ' DoEvents lets the status bar repaint before the validation and database work that
            ' follows blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            With Me
                ' Both boxes must parse as dates. If either is blank or invalid, the order check
                ' is skipped here and no date-range condition is added later.
                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                    If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                        ' This only marks the start-date box on the shared ErrorProvider. The run
                        ' is actually stopped by the next check, which also catches marks left by
                        ' other field validations.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If

                ' Any field flagged on frm_Principal.ErrorProvider stops the run here, before the
                ' loading indicator starts or any SQL is built.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

                ' Paired with Loading_Fim, which is reached only inside the Histórico case, after
                ' the insert.
                Call Loading_Inicia(False)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
                Application.DoEvents()

                ' The first fragment feeds the history INSERT below. The second gets only the
                ' base, entity, company, branch, login-period, date and status conditions, not the
                ' contract, work, portfolio, service, equipment, period or adjustment-month ones.
                Dim Ds_Filtro_Contrato_Geral As String = ""
                Dim Ds_Filtro_Contrato As String = ""

                ' Only the "Histórico" layout builds filters and fills the temporary table. Any
                ' other text in cmb_Layout goes straight to Relatorio.
                Select Case cmb_Layout.Text
                    Case "Histórico"
                        ' Index 3 switches to an update-date mode. Here rows need a non-null
                        ' DT_ATUALIZACAO_ALTERACAO instead of a positive NR_QUANTIDADE, and the
                        ' second fragment gets no base condition.
                        If cmb_Data_Filtrar.SelectedIndex <> 3 Then
                            Ds_Filtro_Contrato_Geral = "(CD_ENTIDADE > 0) AND (NR_QUANTIDADE > 0)"
                            Ds_Filtro_Contrato = "(CD_ENTIDADE > 0) AND (NR_QUANTIDADE > 0)"
                        Else
                            Ds_Filtro_Contrato_Geral = "(CD_ENTIDADE > 0) AND (DT_ATUALIZACAO_ALTERACAO IS NOT NULL)"
                        End If

                        ' Outside index 3, the month list clb_Periodo adds flag conditions tied to
                        ' the year of the period end shown on frm_Principal's status bar.
                        If cmb_Data_Filtrar.SelectedIndex <> 3 Then
                            If clb_Periodo.CheckedItems.Count > 0 Then
                                If clb_Periodo.GetItemChecked(0) Then
                                    ' Each checked month appends its X_PERIODO flag plus a
                                    ' YEAR(DT_FIM_FIXO) clause. The year is read from the status
                                    ' text from character 14 on, parsed, formatted as yyyy-MM-dd
                                    ' and parsed again. Because every clause is joined with AND,
                                    ' checking January and March keeps only rows whose January and
                                    ' March flags are both 1, and the same year clause appears
                                    ' twice.
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_JANEIRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(1) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_FEVEREIRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(2) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_MARCO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(3) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_ABRIL = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(4) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_MAIO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(5) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_JUNHO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(6) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_JULHO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(7) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_AGOSTO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(8) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_SETEMBRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(9) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_OUTUBRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(10) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_NOVEMBRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If

                                If clb_Periodo.GetItemChecked(11) Then
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_DEZEMBRO = 1) AND (YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd"))) & ")"
                                End If
                            End If

                            ' The adjustment months are collected as an OR chain, each item
                            ' prefixed with " OR ". Within this group, checking more months widens
                            ' the match instead of narrowing it.
                            If clb_Periodo_Reajuste.CheckedItems.Count > 0 Then
                                If clb_Periodo_Reajuste.GetItemChecked(0) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 1)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(1) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 2)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(2) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 3)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(3) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 4)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(4) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 5)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(5) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 6)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(6) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 7)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(7) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 8)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(8) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 9)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(9) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 10)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(10) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 11)"
                                End If

                                If clb_Periodo_Reajuste.GetItemChecked(11) Then
                                    Ds_Mes_Reajuste =
                                        Ds_Mes_Reajuste & " OR (NR_MES_REAJUSTE = 12)"
                                End If

                                ' Removes only the first " OR ". Example: with months 3 and 7
                                ' checked, " OR (NR_MES_REAJUSTE = 3) OR (NR_MES_REAJUSTE = 7)"
                                ' becomes "(NR_MES_REAJUSTE = 3) OR (NR_MES_REAJUSTE = 7)".
                                Ds_Mes_Reajuste = regexOr.Replace(Ds_Mes_Reajuste, replaceString)
                            End If

                            ' The chain is wrapped in parentheses so it combines with the
                            ' preceding AND conditions as one unit. In the example above this
                            ' gives " AND ((NR_MES_REAJUSTE = 3) OR (NR_MES_REAJUSTE = 7)) ". With
                            ' no month checked, nothing is appended.
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & If(String.IsNullOrEmpty(Ds_Mes_Reajuste), "", " AND (" & Ds_Mes_Reajuste & ")" & " ")
                        Else
                            ' In update-date mode, clb_Periodo_Reajuste is read instead of
                            ' clb_Periodo and each checked item maps to an X_PERIODO flag. These
                            ' flags are ANDed together, with no year restriction, and only the
                            ' history fragment receives them.
                            If clb_Periodo_Reajuste.GetItemChecked(0) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_JANEIRO = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(1) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_FEVEREIRO = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(2) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_MARCO = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(3) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_ABRIL = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(4) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_MAIO = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(5) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_JUNHO = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(6) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_JULHO = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(7) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_AGOSTO = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(8) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_SETEMBRO = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(9) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_OUTUBRO = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(10) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_NOVEMBRO = 1)"
                            End If

                            If clb_Periodo_Reajuste.GetItemChecked(11) Then
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & "AND (X_PERIODO_DEZEMBRO = 1)"
                            End If
                        End If

                        ' The date-range conditions depend on cmb_Data_Filtrar. They are skipped
                        ' entirely unless both boxes hold valid dates.
                        If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                            Select Case cmb_Data_Filtrar.SelectedIndex
                                Case 0
                                    ' CONVERT to VARCHAR(10) with style 120 yields yyyy-mm-dd, so
                                    ' the stored timestamp loses its time part. The comparison is
                                    ' then between ISO date strings, which sort in calendar order,
                                    ' and BETWEEN includes both end days.
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CONVERT(VARCHAR(10), DT_ATUALIZACAO_ALTERACAO, 120) BETWEEN CONVERT(VARCHAR(10), '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 120) AND CONVERT(VARCHAR(10), '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 120))"

                                    ' When X_Filtrar_Dt_Login_Vl_Variavel_Contrato is set, the
                                    ' second fragment skips the typed range here and gets the
                                    ' login period after this Select instead.
                                    If Not X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then
                                        ' Unlike the style-120 string comparison above, this
                                        ' compares full datetime values against bounds parsed from
                                        ' the yyyy-MM-dd text with style 102.
                                        Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                                    End If

                                    ' This assigns rather than appends, so the caption restarts
                                    ' here. Every filter below appends to whatever value the
                                    ' caption holds at that point.
                                    Ds_Filtro_Relatorio = "Data Início: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text
                                Case 1
                                    ' Index 1 filters the history fragment by the same update date
                                    ' as index 0. Only the second fragment and the caption label
                                    ' switch to DT_FIM.
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CONVERT(VARCHAR(10), DT_ATUALIZACAO_ALTERACAO, 120) BETWEEN CONVERT(VARCHAR(10), '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 120) AND CONVERT(VARCHAR(10), '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 120))"

                                    If Not X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then
                                        Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                                    End If

                                    Ds_Filtro_Relatorio = "Data Fim: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text
                                Case 2
                                    Ds_Filtro_Relatorio = "Data Início: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text

                                    ' Index 2 requires both DT_INICIO and DT_FIM to lie inside the
                                    ' typed range. The same pair of conditions also goes into the
                                    ' second fragment unless the login-period flag is set.
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)) AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                                    If Not X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then
                                        Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)) AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                                    End If
                                Case 3
                                    Ds_Filtro_Relatorio = "Data Início: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text

                                    ' Index 3 filters only by update date, matching the non-null
                                    ' requirement set earlier. The second fragment gets no date
                                    ' condition in this mode.
                                    Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CONVERT(VARCHAR(10), DT_ATUALIZACAO_ALTERACAO, 120) BETWEEN CONVERT(VARCHAR(10), '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 120) AND CONVERT(VARCHAR(10), '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 120))"
                            End Select
                        End If

                        If X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then
                            ' The login period comes from frm_Principal.st_Periodo.Text, with
                            ' characters 1 to 10 as the start and up to 24 characters from
                            ' position 14 as the end. It applies whether or not typed dates exist,
                            ' and only to the second fragment.
                            Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
                        End If

                        If Trim(ed_Empresa.Text) <> "" Then
                            ' Lista_Codigos receives the typed text and the column name. Its
                            ' result is placed right after "CD_EMPRESA = ", so it has to form
                            ' valid SQL in that position; the same holds for every filter below.
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, "CD_EMPRESA") & ")"
                            Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, "CD_EMPRESA") & ")"
                            ' The separator closes the current quoted text, inserts Chr(13) and
                            ' reopens a quote. Once the whole caption is wrapped in single quotes,
                            ' it reads as a string expression with a carriage return before each
                            ' filter line.
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text
                        End If

                        If Trim(ed_Filial.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, "CD_FILIAL") & ")"
                            Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, "CD_FILIAL") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text
                        End If

                        If Trim(txt_Entidade.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_ENTIDADE = " & Lista_Codigos(txt_Entidade.Text, "CD_ENTIDADE") & ")"
                            Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (CD_ENTIDADE = " & Lista_Codigos(txt_Entidade.Text, "CD_ENTIDADE") & ")"
                            ' Single quotes in the entity name are doubled, so an apostrophe in
                            ' the name stays part of the quoted caption text instead of ending it.
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Entidade: " & txt_Entidade.Text & " - " & Replace(lbl_Entidade.Text, "'", "''")
                        End If

                        If Trim(txt_Grupo_Entidade.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_GRUPO_ENTIDADE = " & Lista_Codigos(txt_Grupo_Entidade.Text, "CD_GRUPO_ENTIDADE") & ")"
                            Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (CD_GRUPO_ENTIDADE = " & Lista_Codigos(txt_Grupo_Entidade.Text, "CD_GRUPO_ENTIDADE") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Grupo Entidade: " & txt_Grupo_Entidade.Text & " - " & lbl_Grupo_Entidade.Text
                        End If

                        If Trim(txt_Regiao.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_REGIAO_ENTIDADE = " & Lista_Codigos(txt_Regiao.Text, "CD_REGIAO_ENTIDADE") & ")"
                            Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (CD_REGIAO_ENTIDADE = " & Lista_Codigos(txt_Regiao.Text, "CD_REGIAO_ENTIDADE") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Região: " & txt_Regiao.Text & " - " & lbl_Regiao.Text
                        End If

                        If Trim(txt_Cidade.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_CIDADE_ENTIDADE = " & Lista_Codigos(txt_Cidade.Text, "CD_CIDADE_ENTIDADE") & ")"
                            Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (CD_CIDADE_ENTIDADE = " & Lista_Codigos(txt_Cidade.Text, "CD_CIDADE_ENTIDADE") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Cidade: " & txt_Cidade.Text & " - " & lbl_Cidade.Text
                        End If

                        If Trim(txt_Tipo_Entidade.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_TIPO_ENTIDADE = " & Lista_Codigos(txt_Tipo_Entidade.Text, "CD_TIPO_ENTIDADE") & ")"
                            Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (CD_TIPO_ENTIDADE = " & Lista_Codigos(txt_Tipo_Entidade.Text, "CD_TIPO_ENTIDADE") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Tipo Entidade: " & txt_Tipo_Entidade.Text & " - " & lbl_Tipo_Entidade.Text
                        End If

                        If Trim(txt_Classificacao.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_CLASSIFICACAO_ENTIDADE = " & Lista_Codigos(txt_Classificacao.Text, "CD_CLASSIFICACAO_ENTIDADE") & ")"
                            Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (CD_CLASSIFICACAO_ENTIDADE = " & Lista_Codigos(txt_Classificacao.Text, "CD_CLASSIFICACAO_ENTIDADE") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Classificação Entidade: " & txt_Classificacao.Text & " - " & lbl_Classificacao.Text
                        End If

                        If Trim(txt_NrMelhor_Dia.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (NR_MELHOR_DIA = " & Lista_Codigos(txt_NrMelhor_Dia.Text, "NR_MELHOR_DIA") & ")"
                            Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (NR_MELHOR_DIA = " & Lista_Codigos(txt_NrMelhor_Dia.Text, "NR_MELHOR_DIA") & ")"
                            ' Same pattern as the filters above, but the caption shows only the
                            ' typed value, with no description label after it.
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Melhor Dia Vencimento: " & txt_NrMelhor_Dia.Text
                        End If

                        ' From here on, conditions go only into the history fragment. CD_OBRA,
                        ' CD_CONTRATO, NR_CONTRATO, CD_CARTEIRA, CD_FORMA_PAGAMENTO,
                        ' NR_ANO_REAJUSTE, CD_SERVICO and CD_EQUIPAMENTO never narrow the second
                        ' fragment.
                        If Trim(txt_Obra.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_OBRA = " & Lista_Codigos(txt_Obra.Text, "CD_OBRA") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Obra: " & txt_Obra.Text
                        End If

                        If Trim(txt_Contrato_Alteracao.Text) <> "" Then
                            ' Both txt_Contrato_Alteracao and txt_Contratos add a CD_CONTRATO
                            ' condition. When both are filled the two conditions are ANDed, and
                            ' the caption gets a Contrato line for each.
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_CONTRATO = " & Lista_Codigos(txt_Contrato_Alteracao.Text, "CD_CONTRATO") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Contrato: " & txt_Contrato_Alteracao.Text
                        End If

                        If Trim(txt_Nro_Contrato.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (NR_CONTRATO = " & Lista_Codigos(txt_Nro_Contrato.Text, "NR_CONTRATO") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Número Contrato: " & txt_Nro_Contrato.Text
                        End If

                        If Trim(txt_Carteira.Text) <> "" Then
                            ' CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_SERVICO and CD_EQUIPAMENTO
                            ' narrow the data but add no caption line.
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_CARTEIRA = " & Lista_Codigos(txt_Carteira.Text, "CD_CARTEIRA") & ")"
                        End If

                        If Trim(txt_FrPagto.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_FORMA_PAGAMENTO = " & Lista_Codigos(txt_FrPagto.Text, "CD_FORMA_PAGAMENTO") & ")"
                        End If

                        If Trim(txt_Ano_Reajuste_Contrato.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (NR_ANO_REAJUSTE = " & Lista_Codigos(txt_Ano_Reajuste_Contrato.Text, "NR_ANO_REAJUSTE") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Ano Reajuste Contrato: " & txt_Ano_Reajuste_Contrato.Text
                        End If

                        If Trim(txt_Servico.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_SERVICO = " & Lista_Codigos(txt_Servico.Text, "CD_SERVICO") & ")"
                        End If

                        If Trim(txt_Equipamento.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_EQUIPAMENTO = " & Lista_Codigos(txt_Equipamento.Text, "CD_EQUIPAMENTO") & ")"
                        End If

                        If Trim(txt_Contratos.Text) <> "" Then
                            Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (CD_CONTRATO = " & Lista_Codigos(txt_Contratos.Text, "CD_CONTRATO") & ")"
                            Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Contrato: " & txt_Contratos.Text
                        End If

                        ' Only index 1 adds a condition. Any other selection, including -1 when
                        ' nothing is chosen, leaves the rows unfiltered by X_ATIVO.
                        Select Case cmb_Entidades_Ativas.SelectedIndex
                            Case 1
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (X_ATIVO = 1)"
                                Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (X_ATIVO = 1)"
                                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Somente Entidades Ativas: Sim"
                        End Select

                        ' Index 1 keeps active contracts and index 2 inactive ones. Any other
                        ' index adds nothing, so contracts of both states remain.
                        Select Case cmb_Exibir_Todos_Contratos.SelectedIndex
                            Case 1
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (X_CONTRATO_ATIVO = 1)"
                                Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (X_CONTRATO_ATIVO = 1)"
                                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Somente Contratos Ativos: Sim"
                            Case 2
                                Ds_Filtro_Contrato_Geral = Ds_Filtro_Contrato_Geral & " AND (X_CONTRATO_ATIVO = 0)"
                                Ds_Filtro_Contrato = Ds_Filtro_Contrato + " AND (X_CONTRATO_ATIVO = 0)"
                                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Somente Contratos Inativos: Sim"
                        End Select

                        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                        Application.DoEvents()

                        ' Rows are removed only for Codigo_Usuario, so each run starts from an
                        ' empty set and users sharing these tables do not clear each other's rows.
                        ' TMP_CONTRATOS_GESTAO is cleared as well, although this method fills only
                        ' the history table.
                        CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
                        CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO_HISTORICO  WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Histórico de Alterações."
                        Application.DoEvents()

                        ' Copies the matching history rows and stamps each with Codigo_Usuario as
                        ' a literal. Columns map by position: CD_SERVICO_REAJUSTE goes into
                        ' CD_SERVICO, DT_ATUALIZACAO_ALTERACAO into DT_ATUALIZACAO,
                        ' DS_ORIGEM_MUDANCA into DS_ORIGEM and CD_USUARIOAT into
                        ' CD_USUARIO_ALTERACAO. The whole history fragment sits inside one pair of
                        ' parentheses as the WHERE clause.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO_HISTORICO (CD_CONTRATO,   CD_USUARIO,           CD_SERVICO,          DS_SERVICO, DT_ATUALIZACAO,           VL_ANTERIOR, VL_NOVO, DS_ORIGEM,         CD_USUARIO_ALTERACAO) SELECT                                          CD_CONTRATO, " & Codigo_Usuario & ", CD_SERVICO_REAJUSTE, DS_SERVICO, DT_ATUALIZACAO_ALTERACAO, VL_ANTERIOR, VL_NOVO, DS_ORIGEM_MUDANCA, CD_USUARIOAT  FROM DBO.SRE_CONTRATOS_GESTAO_HISTORICO_REAJUSTE WHERE (" & Ds_Filtro_Contrato_Geral & ")")

                        Ds_Filtro_Contrato_Geral = String.Empty

                        ' The indicator is closed before the row check, so it is already off if
                        ' the method leaves on the next line.
                        Call Loading_Fim(False)

                        ' When Busca_RecordCount returns False the method returns here. Relatorio
                        ' is then not called, and the status bar keeps the "Gerando Histórico de
                        ' Alterações" text.
                        If Not Busca_RecordCount("TMP_CONTRATOS_GESTAO_HISTORICO", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub
                End Select

                ' Reached for every layout. For Histórico it is reached only after the temporary
                ' table has rows for this user.
                Call Relatorio()

                frm_Principal.st_Status.Text = "Pronto."
            End With
        Catch ex As Exception
            ' The current method's name, read by reflection, is appended to the message and the
            ' form's name is passed along, so the error can be traced to its origin. The status
            ' bar keeps whatever text it last showed.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
