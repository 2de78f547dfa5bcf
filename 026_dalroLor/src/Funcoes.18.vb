' Builds the observation text for a fiscal note from per-item rules stored in DS_REGRA_OBS_NF. It
' reads the note's items grouped by rates and rule text, replaces each @FIELD placeholder in a
' rule with that group's aggregated value, and evaluates calculation lines through
' Get_Calculo_SQL. Each resulting text is merged with the caller's observation or with the text
' already built. Outgoing notes also run their service rules the same way. Finally line feeds and
' repeated spaces are removed. Status-bar messages and DoEvents keep the main form responsive
' during the queries.
Imports System.Text.RegularExpressions
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Conexao

Partial Public Module Funcoes

    ''' <summary>
    ''' Nr_Origem selects the source: 0 entry items, 1 outgoing items plus services, 2 the
    ''' emitted-note items. Ds_Observacao is used as the starting text and is returned unchanged
    ''' when no rule produces anything. The return value is the merged, space-normalized text, or
    ''' the empty string when both the rules and Ds_Observacao are blank.
    ''' </summary>
    Public Function Get_Regra_OBS_NF(Cod_Lancamento As String, Ds_Observacao As String, Nr_Origem As Long) As String
        Dim I As Integer, X As Integer
        Dim R_NF As ADODB.Recordset = New ADODB.Recordset
        Dim SQL As String = ""
        Dim DS_REGRA_OBS_NF As String = ""
        Dim ChParaAdicionar As String = ""
        Dim DS_REGRA_OBS_NF1 As String = ""
        Dim DS_REGRA_OBS_NF2 As String = ""
        Dim Complemento As String = ""
        Dim Cod_Lancamento_Sql As String = ""

        Try

            ' Val reads only the leading number and CLng rounds it, so only digits reach the SQL
            ' text. For example, "00123abc" becomes "123" and a non-numeric code becomes "0"; a
            ' value beyond Long's range raises an error that the Catch handles.
            Cod_Lancamento_Sql = CStr(CLng(Val(Cod_Lancamento)))
            ' DoEvents lets the status label repaint before the possibly slow query runs.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Observações Impostos."
            Application.DoEvents()
            With R_NF
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' Each branch aliases its columns to the same names, such as VL_OUTRAS or
                ' VL_FUNRURAL, so one rule text can use the same placeholders for any origin. Any
                ' other Nr_Origem leaves SQL empty.
                Select Case Nr_Origem
                    Case 0 'ENTRADA
                        ' Grouping by rates and rule text gives one row per distinct rate/rule
                        ' combination, with quantities and values summed inside it. Entry notes
                        ' have no FUNRURAL here, so both columns are fixed at 0. The retained-ST
                        ' credit totals are grouped on, not summed.
                        SQL = "SELECT AL_ICMS, AL_ICMS_SUBST, AL_IPI, SUM(VL_OUTROS) AS VL_OUTRAS, PR_COTA_CAPITAL_FUNRURAL, 0 AS AL_FUNRURAL, " &
                              "0          AS VL_FUNRURAL, DS_REGRA_OBS_NF, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, SUM(VL_IPI) AS VL_IPI, SUM(VL_BASE_ICMS) AS VL_BASE_ICMS, " &
                              "SUM(VL_BASE_ICMS_SUBST) AS VL_BASE_ICMS_SUBST, SUM(VL_ICMS) AS VL_ICMS, SUM(VL_ICMS_SUBST) AS VL_ICMS_SUBST, DT_EMISSAO, YEAR(DT_EMISSAO) AS ANO, MONTH(DT_EMISSAO) AS MES, DAY(DT_EMISSAO) AS DIA, " &
                              "SUM(VL_BASE_IPI) AS VL_BASE_IPI, VL_TOTAL_CREDITO_ICMS_ST_RETIDO, VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO, SUM(VL_BASE_ICMS_ST_GNRE) AS VL_BASE_ICMS_ST_GNRE, SUM(VL_ICMS_ST_GNRE) AS VL_ICMS_ST_GNRE, " &
                              "SUM(VL_ST_GUIA) AS VL_ST_GUIA, SUM(VL_FCP_ICMS) AS VL_FCP_ICMS, SUM(VL_FCP_ST) AS VL_FCP_ST FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                              "WHERE CD_ENTRADA = " & Cod_Lancamento_Sql & " " &
                              "GROUP BY AL_ICMS, AL_ICMS_SUBST, AL_IPI, PR_COTA_CAPITAL_FUNRURAL, DS_REGRA_OBS_NF, DT_EMISSAO, VL_TOTAL_CREDITO_ICMS_ST_RETIDO, VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO"
                    Case 1 'SAIDA
                        ' Outgoing items also expose VALOR_FRETE_FOB. Here the retained-ST credit
                        ' values are summed per item into the same TOTAL aliases the other
                        ' branches use. The GNRE and guide columns are fixed at 0.
                        SQL = "SELECT AL_ICMS, AL_ICMS_SUBST, AL_IPI, SUM(VL_OUTRAS) AS VL_OUTRAS, PR_COTA_CAPITAL_FUNRURAL, 0 AS AL_FUNRURAL, " &
                              "0          AS VL_FUNRURAL, DT_EMISSAO, YEAR(DT_EMISSAO) AS ANO, MONTH(DT_EMISSAO) AS MES, DAY(DT_EMISSAO) AS DIA, DS_REGRA_OBS_NF, " &
                              "SUM(VALOR_FRETE_FOB) AS VALOR_FRETE_FOB, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, SUM(VL_IPI) AS VL_IPI, " &
                              "SUM(VL_BASE_ICMS) AS VL_BASE_ICMS, SUM(VL_BASE_ICMS_SUBST) AS VL_BASE_ICMS_SUBST, SUM(VL_ICMS) AS VL_ICMS, SUM(VL_ICMS_SUBST) AS VL_ICMS_SUBST, " &
                              "SUM(VL_BASE_CREDITO_ICMS_ST_RETIDO) AS VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO, SUM(VL_CREDITO_ICMS_ST_RETIDO) AS VL_TOTAL_CREDITO_ICMS_ST_RETIDO, " &
                              "0 AS VL_BASE_ICMS_ST_GNRE, 0 AS VL_ICMS_ST_GNRE, 0  AS VL_ST_GUIA, SUM(VL_FCP_ST) AS VL_FCP_ST, SUM(VL_FCP_ICMS) AS VL_FCP_ICMS " &
                              "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " &
                              "WHERE CD_LANCAMENTO = " & Cod_Lancamento_Sql & " " &
                              "GROUP BY AL_ICMS, AL_ICMS_SUBST, AL_IPI, PR_COTA_CAPITAL_FUNRURAL, DT_EMISSAO, DS_REGRA_OBS_NF"
                    Case 2 'NFP
                        ' Only this origin reads the real FUNRURAL rate and sums its value, so
                        ' AL_FUNRURAL is part of the grouping.
                        SQL = "SELECT AL_ICMS, AL_ICMS_SUBST, AL_IPI, SUM(VL_OUTRAS) AS VL_OUTRAS, PR_COTA_CAPITAL_FUNRURAL, AL_FUNRURAL, " &
                              "SUM(VL_FUNRURAL) AS VL_FUNRURAL, DT_EMISSAO, YEAR(DT_EMISSAO) AS ANO, MONTH(DT_EMISSAO) AS MES, DAY(DT_EMISSAO) AS DIA, DS_REGRA_OBS_NF, " &
                              "SUM(VALOR_FRETE_FOB) AS VALOR_FRETE_FOB, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, SUM(VL_IPI) AS VL_IPI, " &
                              "SUM(VL_BASE_ICMS) AS VL_BASE_ICMS, SUM(VL_BASE_ICMS_SUBST) AS VL_BASE_ICMS_SUBST, SUM(VL_ICMS) AS VL_ICMS, SUM(VL_ICMS_SUBST) AS VL_ICMS_SUBST, " &
                              "VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO, VL_TOTAL_CREDITO_ICMS_ST_RETIDO, 0 AS VL_BASE_ICMS_ST_GNRE, 0 AS VL_ICMS_ST_GNRE, 0  AS VL_ST_GUIA, SUM(VL_FCP_ICMS) AS VL_FCP_ICMS, " &
                              "SUM(VL_FCP_ST) AS VL_FCP_ST FROM DBO.SEL_NOTAS_EMITIDAS_ITENS    WHERE CD_NOTA       = " & Cod_Lancamento_Sql & " " &
                              "GROUP BY AL_ICMS,AL_ICMS_SUBST, AL_IPI, PR_COTA_CAPITAL_FUNRURAL, AL_FUNRURAL, DT_EMISSAO, DS_REGRA_OBS_NF, " &
                              "VL_TOTAL_BASE_CREDITO_ICMS_ST_RETIDO, VL_TOTAL_CREDITO_ICMS_ST_RETIDO"
                End Select
                ' Opens R_NF with the chosen query. The current method name is passed, presumably
                ' for error reporting by Abrir_RecordSet. SQL is cleared once the recordset is
                ' open.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, R_NF, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then

                    ' Both hold the FCP rates as formatted text. They are declared outside the row
                    ' loop, so rates fetched for one row stay in effect for later rows that do not
                    ' fetch them again.
                    Dim Al_Fcp_Cab As String = 0
                    Dim Al_Fcp_St_Cab As String = 0

                    While Not .EOF
                        ' Each row starts with empty text, so a row with a NULL rule adds nothing
                        ' to the result.
                        DS_REGRA_OBS_NF = ""

                        If Not IsDBNull(.Fields("DS_REGRA_OBS_NF").Value) Then
                            DS_REGRA_OBS_NF = .Fields("DS_REGRA_OBS_NF").Value
                            ' Splitting on CR alone leaves the LF of a CRLF at the start of each
                            ' following piece; the final cleanup removes those LFs.
                            Dim Vetor() As String = Split(DS_REGRA_OBS_NF, Chr(13))

                            ' The second test also matches "AL_FCP_ST", so any rule that mentions
                            ' an FCP rate triggers the lookup. The lookup is given the raw
                            ' Cod_Lancamento, not the sanitized one.
                            If DS_REGRA_OBS_NF.IndexOf("AL_FCP_ST") >= 0 Or DS_REGRA_OBS_NF.IndexOf("AL_FCP") >= 0 Then
                                Dim AliFCP = BuscarAliquotasFCP(Cod_Lancamento, Nr_Origem, "")

                                If Not IsNothing(AliFCP) Then
                                    ' The material FCP rate fills @AL_FCP and PR_FCP fills
                                    ' @AL_FCP_ST. "Standard" gives two decimals with group
                                    ' separators in the current culture.
                                    Al_Fcp_Cab = Format(AliFCP.PR_FCP_MATERIAL, "Standard")
                                    Al_Fcp_St_Cab = Format(AliFCP.PR_FCP, "Standard")
                                End If
                            End If

                            ' A multi-line rule is rebuilt piece by piece. Only a single-line rule
                            ' goes through the FCP renaming and length-ordered substitution
                            ' further down.
                            If Vetor.Length > 1 Then
                                DS_REGRA_OBS_NF = ""
                                For I = 0 To Vetor.Length - 1
                                    ' A piece containing "#" is a calculation. Every "#" is
                                    ' dropped, fields are substituted, and the expression is
                                    ' evaluated by Get_Calculo_SQL.
                                    If Vetor(I).IndexOf("#") >= 0 Then
                                        Complemento = Replace(Vetor(I), "#", "")
                                        For X = 0 To .Fields.Count - 1
                                            ' The trailing \b stops @VL_ICMS from matching inside
                                            ' @VL_ICMS_SUBST, since underscore is a word
                                            ' character. "$" is doubled because Regex treats it as
                                            ' the start of a substitution in replacement text.
                                            Complemento = Regex.Replace(Complemento, "@" & .Fields(X).Name & "\b", CStr(.Fields(X).Value).Replace("$", "$$"))
                                        Next
                                        ' Converts comma-decimal text into SQL form. Dots are
                                        ' removed, commas become decimal points, and semicolons
                                        ' become argument separators. With VL_ICMS = 1234,5,
                                        ' "ROUND(@VL_ICMS * 0,5;2)" becomes "ROUND(1234.5 *
                                        ' 0.5,2)". Dots in literal words are removed too.
                                        Complemento = Replace(Complemento, ".", "")
                                        Complemento = Replace(Complemento, ",", ".")
                                        Complemento = Replace(Complemento, ";", ",")
                                        Complemento = Get_Calculo_SQL(Complemento)
                                        DS_REGRA_OBS_NF = DS_REGRA_OBS_NF & " " & Complemento
                                    Else
                                        ' For entry notes a plain piece is kept only when it ends
                                        ' with a column name. Only that one placeholder is
                                        ' replaced, once for each column whose name is a suffix of
                                        ' the piece. Pieces that end in other text are dropped.
                                        If Nr_Origem = 0 Then
                                            If Trim(DS_REGRA_OBS_NF) = "" Then
                                                For X = 0 To .Fields.Count - 1
                                                    If X = 0 Then
                                                        If .Fields(X).Name = Microsoft.VisualBasic.Right(Vetor(I), Len(.Fields(X).Name)) Then
                                                            DS_REGRA_OBS_NF = Trim(DS_REGRA_OBS_NF) & " " & Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                        End If
                                                    Else
                                                        If .Fields(X).Name = Microsoft.VisualBasic.Right(Vetor(I), Len(.Fields(X).Name)) Then
                                                            DS_REGRA_OBS_NF = DS_REGRA_OBS_NF & " " & Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                        End If
                                                    End If
                                                Next
                                            Else
                                                For X = 0 To .Fields.Count - 1
                                                    If X = 0 Then
                                                        If .Fields(X).Name = Microsoft.VisualBasic.Right(Vetor(I), Len(.Fields(X).Name)) Then
                                                            DS_REGRA_OBS_NF = DS_REGRA_OBS_NF & " " & Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                        End If
                                                    Else
                                                        If .Fields(X).Name = Microsoft.VisualBasic.Right(Vetor(I), Len(.Fields(X).Name)) Then
                                                            DS_REGRA_OBS_NF = DS_REGRA_OBS_NF & " " & Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        Else
                                            ' For other origins every plain piece is kept. The
                                            ' first piece starts the text, and each column is then
                                            ' replaced in the query's column order using plain
                                            ' substring replacement.
                                            If Trim(DS_REGRA_OBS_NF) = "" Then
                                                For X = 0 To .Fields.Count - 1
                                                    If X = 0 Then
                                                        DS_REGRA_OBS_NF = Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                    Else
                                                        DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "@" & .Fields(X).Name, .Fields(X).Value)
                                                    End If
                                                Next
                                            Else
                                                ' Later pieces are appended with only the first
                                                ' column replaced in the piece itself. The remaining
                                                ' columns are then replaced across the whole
                                                ' accumulated text, including earlier pieces.
                                                For X = 0 To .Fields.Count - 1
                                                    If X = 0 Then
                                                        DS_REGRA_OBS_NF = DS_REGRA_OBS_NF & " " & Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                    Else
                                                        DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "@" & .Fields(X).Name, .Fields(X).Value)
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next
                            Else
                                ' The three renames map @VL_FCP to @VL_FCP_ICMS and leave existing
                                ' names intact. "@VL_FCP_ST" becomes "@VL_FCP_ICMS_ST" and then
                                ' "@VL_FCP_ST" again. "@VL_FCP_ICMS" becomes "@VL_FCP_ICMS_ICMS"
                                ' and then "@VL_FCP_ICMS" again.
                                DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "VL_FCP", "VL_FCP_ICMS")
                                DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "VL_FCP_ICMS_ST", "VL_FCP_ST")
                                DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "VL_FCP_ICMS_ICMS", "VL_FCP_ICMS")
                                ' @AL_FCP_ST is replaced before @AL_FCP because the shorter name
                                ' is a prefix of the longer one.
                                DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "@AL_FCP_ST", Format(Al_Fcp_St_Cab, "Standard"))
                                DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "@AL_FCP", Format(Al_Fcp_Cab, "Standard"))

                                ' Each column is packed as name, value and ADO type name joined by
                                ' "-#-#-". This lets the list be reordered and then split back
                                ' into those three parts.
                                Dim str As String() = New String(0) {}
                                Dim iparaAdicionar As Long = 0

                                ReDim str(.Fields.Count - 1)
                                iparaAdicionar = 0

                                For X = 0 To .Fields.Count - 1
                                    ' DataTypeEnum.ToString yields the member name, such as
                                    ' "adDecimal", which the Select Case below compares against.
                                    str(X) = .Fields(X).Name & "-#-#-" & .Fields(X).Value & "-#-#-" & .Fields(X).Type.ToString
                                Next

                                ' The order returned by Ordena_Vetor_String_Por_Tamanho decides
                                ' which placeholder is replaced first. That matters because some
                                ' names contain others, such as @VL_ICMS inside @VL_ICMS_SUBST.
                                For Each Str_InOrder As String In Ordena_Vetor_String_Por_Tamanho(str)
                                    str(iparaAdicionar) = Str_InOrder
                                    iparaAdicionar += 1
                                Next

                                For Y As Integer = 0 To str.Length - 1
                                    Dim str_Campos As String() = Split(str(Y).ToString, "-#-#-")

                                    ' Decimal and numeric columns are written with "Standard"
                                    ' formatting, for example 1234.5 as "1.234,50" in a
                                    ' comma-decimal culture. Other types are inserted as their raw
                                    ' text.
                                    Select Case str_Campos(2)
                                        Case "adDecimal", "adNumeric"
                                            DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "@" & str_Campos(0), Format(CDbl(str_Campos(1)), "Standard"))
                                        Case Else
                                            DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "@" & str_Campos(0), str_Campos(1))
                                    End Select
                                Next
                            End If
                        End If

                        ' The whole row text is normalized and passed to Get_Calculo_SQL. For
                        ' example, "1.234,50" becomes "1234.50" before evaluation. Calculation
                        ' pieces were already evaluated once before this call.
                        If Trim(DS_REGRA_OBS_NF) <> "" Then
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Observações Impostos."
                            Application.DoEvents()
                            DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, ".", "")
                            DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, ",", ".")
                            DS_REGRA_OBS_NF = Get_Calculo_SQL(DS_REGRA_OBS_NF)
                            ' The base is Ds_Observacao for the first producing row and the
                            ' accumulated text after that. Any copy of the new text is removed
                            ' from the base before it is appended, so it appears once. For
                            ' example, "Obs ICMS 12.00" plus rule "ICMS 12.00" gives "Obs  ICMS
                            ' 12.00", and the final cleanup collapses the double space.
                            ChParaAdicionar = Replace(If(Trim(DS_REGRA_OBS_NF2) = "", Ds_Observacao, DS_REGRA_OBS_NF2), DS_REGRA_OBS_NF, "")
                            ChParaAdicionar = Replace(ChParaAdicionar, " " & DS_REGRA_OBS_NF, "")
                            ChParaAdicionar = ChParaAdicionar & " " & DS_REGRA_OBS_NF
                            DS_REGRA_OBS_NF2 = ChParaAdicionar
                        End If

                        .MoveNext()
                    End While
                End If
                ' The item recordset is closed and released before the services query, if any, is
                ' opened.
                If R_NF.State = ADODB.ObjectStateEnum.adStateOpen Then R_NF.Close()
                R_NF = Nothing
            End With

            ' Only outgoing notes look for service rules, and the query runs only when Busca_Count
            ' finds service rows for this entry.
            If Nr_Origem = 1 Then
                'PEGAR OS IMPOSTOS
                If Busca_Count("SEL_NOTAS_FATURAMENTO_SERVICOS", "CD_LANCAMENTO = " & Cod_Lancamento_Sql) > 0 Then
                    Dim R_IS As ADODB.Recordset = New ADODB.Recordset
                    Dim SQL_SERVICOS As String = ""
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Observações Impostos."
                    Application.DoEvents()
                    With R_IS
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                        ' Groups by rule text only, so each distinct service rule gets one row
                        ' with the service taxes and retentions summed.
                        SQL_SERVICOS = "SELECT  DS_REGRA_OBS_NF, SUM(VL_ISS) As VL_ISS, SUM(VL_PIS) AS VL_PIS, SUM(VL_COFINS) AS VL_COFINS, SUM(VL_INSS) AS VL_INSS, SUM(VL_ISS_RETIDO) AS VL_ISS_RETIDO, SUM(VL_IRRF) AS VL_IRRF, " &
                                   "SUM(VL_CSLL) AS VL_CSLL, SUM(VL_INSS_RETIDO) AS VL_INSS_RETIDO, SUM(VL_CSLL_RETIDO) AS VL_CSLL_RETIDO, SUM(VL_PIS_RETIDO) AS VL_PIS_RETIDO, SUM(VL_COFINS_RETIDO) AS VL_COFINS_RETIDO, " &
                                   "SUM(VL_IRRF_RETIDO) AS VL_IRRF_RETIDO   FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = " & Cod_Lancamento_Sql & " GROUP BY  DS_REGRA_OBS_NF"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, R_IS, SQL_SERVICOS)
                        SQL_SERVICOS = String.Empty
                        If .RecordCount > 0 Then
                            While Not .EOF
                                DS_REGRA_OBS_NF = ""

                                If Not IsDBNull(.Fields("DS_REGRA_OBS_NF").Value) Then
                                    DS_REGRA_OBS_NF = .Fields("DS_REGRA_OBS_NF").Value
                                    ' Service rules are split and substituted in the same way as
                                    ' the item rules above, but without the FCP rate lookup or the
                                    ' FCP renaming.
                                    Dim Vetor() As String = Split(DS_REGRA_OBS_NF, Chr(13))
                                    If Vetor.Length > 1 Then
                                        DS_REGRA_OBS_NF = ""
                                        For I = 0 To Vetor.Length - 1
                                            If Vetor(I).IndexOf("#") >= 0 Then
                                                Complemento = Replace(Vetor(I), "#", "")
                                                For X = 0 To .Fields.Count - 1
                                                    Complemento = Regex.Replace(Complemento, "@" & .Fields(X).Name & "\b", CStr(.Fields(X).Value).Replace("$", "$$"))
                                                Next
                                                Complemento = Replace(Complemento, ".", "")
                                                Complemento = Replace(Complemento, ",", ".")
                                                Complemento = Replace(Complemento, ";", ",")
                                                Complemento = Get_Calculo_SQL(Complemento)
                                                DS_REGRA_OBS_NF = DS_REGRA_OBS_NF & " " & Complemento
                                            Else
                                                If Nr_Origem = 0 Then
                                                    If Trim(DS_REGRA_OBS_NF) = "" Then
                                                        For X = 0 To .Fields.Count - 1
                                                            If X = 0 Then
                                                                If .Fields(X).Name = Microsoft.VisualBasic.Right(Vetor(I), Len(.Fields(X).Name)) Then
                                                                    DS_REGRA_OBS_NF = Trim(DS_REGRA_OBS_NF) & " " & Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                                End If
                                                            Else
                                                                If .Fields(X).Name = Microsoft.VisualBasic.Right(Vetor(I), Len(.Fields(X).Name)) Then
                                                                    DS_REGRA_OBS_NF = DS_REGRA_OBS_NF & " " & Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                                End If
                                                            End If
                                                        Next
                                                    Else
                                                        For X = 0 To .Fields.Count - 1
                                                            If X = 0 Then
                                                                If .Fields(X).Name = Microsoft.VisualBasic.Right(Vetor(I), Len(.Fields(X).Name)) Then
                                                                    DS_REGRA_OBS_NF = DS_REGRA_OBS_NF & " " & Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                                End If
                                                            Else
                                                                If .Fields(X).Name = Microsoft.VisualBasic.Right(Vetor(I), Len(.Fields(X).Name)) Then
                                                                    DS_REGRA_OBS_NF = DS_REGRA_OBS_NF & " " & Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                Else
                                                    If Trim(DS_REGRA_OBS_NF) = "" Then
                                                        For X = 0 To .Fields.Count - 1
                                                            If X = 0 Then
                                                                DS_REGRA_OBS_NF = Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                            Else
                                                                DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "@" & .Fields(X).Name, .Fields(X).Value)
                                                            End If
                                                        Next
                                                    Else
                                                        For X = 0 To .Fields.Count - 1
                                                            If X = 0 Then
                                                                DS_REGRA_OBS_NF = DS_REGRA_OBS_NF & " " & Replace(Vetor(I), "@" & .Fields(X).Name, .Fields(X).Value)
                                                            Else
                                                                DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "@" & .Fields(X).Name, .Fields(X).Value)
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            End If
                                        Next
                                    Else
                                        ' Same length-ordered, type-aware substitution as for
                                        ' single-line item rules.
                                        Dim str As String() = New String(0) {}
                                        Dim iparaAdicionar As Long = 0
                                        ReDim str(.Fields.Count - 1)
                                        iparaAdicionar = 0
                                        For X = 0 To .Fields.Count - 1
                                            str(X) = .Fields(X).Name & "-#-#-" & .Fields(X).Value & "-#-#-" & .Fields(X).Type.ToString
                                        Next
                                        For Each Str_InOrder As String In Ordena_Vetor_String_Por_Tamanho(str)
                                            str(iparaAdicionar) = Str_InOrder
                                            iparaAdicionar += 1
                                        Next
                                        For Y As Integer = 0 To str.Length - 1
                                            Dim str_Campos As String() = Split(str(Y).ToString, "-#-#-")
                                            Select Case str_Campos(2)
                                                Case "adDecimal", "adNumeric"
                                                    DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "@" & str_Campos(0), Format(CDbl(str_Campos(1)), "Standard"))
                                                Case Else
                                                    DS_REGRA_OBS_NF = Replace(DS_REGRA_OBS_NF, "@" & str_Campos(0), str_Campos(1))
                                            End Select
                                        Next
                                    End If
                                End If

                                ' Unlike product rules, service text skips the period and comma
                                ' conversion and Get_Calculo_SQL. Ds_Observacao is taken in only
                                ' when no product rule produced text, otherwise DS_REGRA_OBS_NF1
                                ' ends up as a space followed by the rule.
                                If Trim(DS_REGRA_OBS_NF) <> "" Then
                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Observações Impostos."
                                    Application.DoEvents()
                                    DS_REGRA_OBS_NF1 = Replace(If(Trim(DS_REGRA_OBS_NF2) = "", Ds_Observacao, ""), DS_REGRA_OBS_NF, "")
                                    DS_REGRA_OBS_NF1 = DS_REGRA_OBS_NF1 & " " & DS_REGRA_OBS_NF
                                    If Trim(DS_REGRA_OBS_NF2) = "" Then
                                        DS_REGRA_OBS_NF2 = DS_REGRA_OBS_NF1
                                    Else
                                        ' The service text is appended after the item text without
                                        ' removing earlier copies. An identical service rule
                                        ' therefore appears once more.
                                        DS_REGRA_OBS_NF2 = DS_REGRA_OBS_NF2 & " " & DS_REGRA_OBS_NF1
                                    End If
                                End If
                                .MoveNext()
                            End While
                        End If
                        If R_IS.State = ADODB.ObjectStateEnum.adStateOpen Then R_IS.Close()
                        R_IS = Nothing
                    End With
                End If
            End If

            ' When no rule produced anything, the caller's observation is returned as it is, apart
            ' from the cleanup below.
            If Trim(DS_REGRA_OBS_NF2) = "" Then
                DS_REGRA_OBS_NF2 = Ds_Observacao
            End If

            If Trim(DS_REGRA_OBS_NF2) <> "" Then
                ' Removes the LFs left by splitting on CR, then collapses runs of spaces and
                ' trims. ChParaAdicionar is assigned here so the cleaned text becomes the result.
                ChParaAdicionar = Replace(DS_REGRA_OBS_NF2, Chr(10), "")
                ChParaAdicionar = Regex.Replace(ChParaAdicionar, " +", " ")
                ChParaAdicionar = Trim(ChParaAdicionar)
            End If

            frm_Principal.st_Status.Text = "Pronto."
            ' When both the rules and Ds_Observacao are blank, ChParaAdicionar is still the empty
            ' string it started as.
            Get_Regra_OBS_NF = ChParaAdicionar
        Catch ex As Exception
            ' On error the status label is not reset to "Pronto.". The function returns whatever
            ' ChParaAdicionar held at that point, which may be item text merged before the failure
            ' and not yet cleaned.
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
            Get_Regra_OBS_NF = ChParaAdicionar
        End Try
    End Function

End Module
