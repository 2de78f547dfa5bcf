' Builds a tax-observation text for a document by reading its grouped item rows, filling each
' row's observation-rule template with that row's values, and appending the result to an
' observation supplied by the caller. Get_Regra_OBS_Tipo_DOC chooses the item view and key column
' from Nr_Origem, opens the query through Abrir_RecordSet on the shared connection CnBanco, and
' hands lines marked with # to Get_Calculo_SQL. It updates the status bar of frm_Principal while
' it works and reports failures through Trata_Erros instead of raising them.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities
Imports SummaryDataGrid
Imports System.Drawing.Printing
Imports System.Reflection
Imports ADODB


Partial Module Funcoes
    ''' <summary>
    ''' Returns the combined observation with line feeds removed and repeated spaces collapsed. If
    ''' no row yields rule text it returns an empty string, and Ds_Observacao is not returned
    ''' either.
    ''' </summary>
    Public Function Get_Regra_OBS_Tipo_DOC(ByVal Cod_Lancamento As String, _
                                           ByVal Ds_Observacao As String, _
                                           ByVal Nr_Origem As Long) As String
        Dim Ds_Observacao_Regras_Impostos As String = ""
        Dim Texto_OBS As String = ""
        Dim Texto_Regra_OBS As String = ""
        Dim Aux_OBS As String = ""
        Dim Vl_Base_ICMS As String = "0"
        Dim Vl_Ipi As String = "0"
        Dim Vl_Frete As String = "0"
        Dim Vl_Despesas As String = "0"
        Dim Vl_Seguro As String = "0"
        Dim Vl_Desconto As String = "0"

        Dim RsAux As New ADODB.Recordset

        Try
            Dim Vl_Matriz() As String
            Dim Sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Observações Impostos."
            Application.DoEvents()

            With RsAux
                .ActiveConnection = CnBanco
                ' A client-side cursor gives a dependable RecordCount for the check further down.
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' Val keeps only the leading number of the code, and invariant formatting writes
                ' any decimal point as ".", so the filter is always numeric text. Input that is
                ' not numeric becomes 0.
                Dim Cd_Filtro As String = Val(Cod_Lancamento).ToString(System.Globalization.CultureInfo.InvariantCulture)

                ' Origin 1 reads billing items by CD_LANCAMENTO and origin 2 reads issued-note
                ' items by CD_NOTA. Rows are grouped by rates and rule text, so each distinct
                ' combination arrives once with its quantities and values summed.
                Select Case Nr_Origem
                    Case 1
                        Sql = "SELECT AL_ICMS, AL_ICMS_SUBST, AL_IPI, DS_REGRA_OBSERVACAO_DEVOLUCAO, " & _
                              "SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, SUM(VL_IPI) AS VL_IPI, " & _
                              "SUM(VL_BASE_ICMS) AS VL_BASE_ICMS, SUM(VL_BASE_ICMS_SUBST) AS VL_BASE_ICMS_SUBST, " & _
                              "SUM(VL_ICMS) AS VL_ICMS, SUM(VL_ICMS_SUBST) AS VL_ICMS_SUBST " & _
                              "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " & _
                              "WHERE CD_LANCAMENTO = " & Cd_Filtro & " " & _
                              "GROUP BY AL_ICMS, AL_ICMS_SUBST, AL_IPI, DS_REGRA_OBSERVACAO_DEVOLUCAO"
                    Case 2
                        Sql = "SELECT AL_ICMS, AL_ICMS_SUBST, AL_IPI, DS_REGRA_OBSERVACAO_DEVOLUCAO, " & _
                              "SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, SUM(VL_TOTAL) AS VL_TOTAL, SUM(VL_IPI) AS VL_IPI, " & _
                              "SUM(VL_BASE_ICMS) AS VL_BASE_ICMS, SUM(VL_BASE_ICMS_SUBST) AS VL_BASE_ICMS_SUBST, " & _
                              "SUM(VL_ICMS) AS VL_ICMS, SUM(VL_ICMS_SUBST) AS VL_ICMS_SUBST " & _
                              "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS    " & _
                              "WHERE CD_NOTA       = " & Cd_Filtro & " " & _
                              "GROUP BY AL_ICMS, AL_ICMS_SUBST, AL_IPI, DS_REGRA_OBSERVACAO_DEVOLUCAO"
                End Select
                ' Passes this function's name together with the query.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, RsAux, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Vl_Base_ICMS = 0
                    Vl_Ipi = 0
                    Vl_Frete = 0
                    Vl_Despesas = 0
                    Vl_Seguro = 0
                    Vl_Desconto = 0
                    Do While Not .EOF
                        Texto_OBS = ""
                        If IsDBNull(.Fields("DS_REGRA_OBSERVACAO_DEVOLUCAO").Value) = False Then
                            Texto_OBS = .Fields("DS_REGRA_OBSERVACAO_DEVOLUCAO").Value
                            ' A rule with several CR-separated lines is handled line by line. A
                            ' one-line rule only has its placeholders filled, so a # in it is not
                            ' evaluated.
                            Vl_Matriz = Split(Texto_OBS, vbCr)
                            If Vl_Matriz.Length > 1 Then
                                Texto_OBS = ""
                                For x As Integer = 0 To Vl_Matriz.Length - 1
                                    ' A line containing # is a formula: the # is dropped and each
                                    ' @FIELD placeholder is replaced by this row's value for that
                                    ' column.
                                    If Vl_Matriz(x).IndexOf("#") >= 0 Then
                                        Texto_Regra_OBS = Replace(Vl_Matriz(x), "#", "")
                                        For y As Integer = 0 To .Fields.Count - 1
                                            Texto_Regra_OBS = Replace(Texto_Regra_OBS, "@" & .Fields(y).Name, .Fields(y).Value)
                                        Next
                                        ' Values are converted to text in the current culture, so
                                        ' separators are normalised before evaluation. For
                                        ' example, "@VL_ICMS*2" with a value of 1234.5 shown as
                                        ' "1.234,5" becomes "1.234,5*2", then "1234,5*2", then
                                        ' "1234.5*2". Any literal period in the formula line is
                                        ' removed as well.
                                        Texto_Regra_OBS = Replace(Texto_Regra_OBS, ".", "")
                                        Texto_Regra_OBS = Replace(Texto_Regra_OBS, ",", ".")
                                        Texto_Regra_OBS = Get_Calculo_SQL(Texto_Regra_OBS)
                                        ' The result from Get_Calculo_SQL is appended after a
                                        ' space.
                                        Texto_OBS = Texto_OBS & " " & Texto_Regra_OBS
                                    Else
                                        ' For a plain text line, the first one replaces an empty
                                        ' Texto_OBS and later ones are appended after a space.
                                        ' Placeholders are filled from the raw line at y = 0 and
                                        ' in the accumulated text after that.
                                        If Trim(Texto_OBS) = "" Then
                                            For y As Integer = 0 To .Fields.Count - 1
                                                If y = 0 Then
                                                    Texto_OBS = Replace(Vl_Matriz(x), "@" & .Fields(y).Name, .Fields(y).Value)
                                                Else
                                                    Texto_OBS = Replace(Texto_OBS, "@" & .Fields(y).Name, .Fields(y).Value)
                                                End If
                                            Next
                                        Else
                                            For y As Integer = 0 To .Fields.Count - 1
                                                If y = 0 Then
                                                    Texto_OBS = Texto_OBS & " " & Replace(Vl_Matriz(x), "@" & .Fields(y).Name, .Fields(y).Value)
                                                Else
                                                    Texto_OBS = Replace(Texto_OBS, "@" & .Fields(y).Name, .Fields(y).Value)
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            Else
                                ' This is the single-line rule case: placeholders are replaced in
                                ' the whole rule text.
                                For y As Integer = 0 To .Fields.Count - 1
                                    Texto_OBS = Replace(Texto_OBS, "@" & .Fields(y).Name, .Fields(y).Value)
                                Next
                            End If
                        End If

                        If Trim(Texto_OBS) <> "" Then
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Observações Impostos."
                            Application.DoEvents()
                            ' Accumulation starts from Ds_Observacao and then continues on the
                            ' text built so far. Removing an earlier " " & Texto_OBS before
                            ' appending keeps repeated texts to one copy at the end. For example,
                            ' "Obs A X" plus "X" becomes "Obs A" and then "Obs A X".
                            Aux_OBS = If(Trim(Ds_Observacao_Regras_Impostos) = "", Ds_Observacao, Ds_Observacao_Regras_Impostos)
                            Aux_OBS = Replace(Aux_OBS, " " & Texto_OBS, "")
                            Aux_OBS = Aux_OBS & " " & Texto_OBS
                            Ds_Observacao_Regras_Impostos = Aux_OBS
                        End If
                        .MoveNext()
                    Loop
                End If

                If RsAux.State = 1 Then RsAux.Close()
                RsAux = Nothing
            End With
            If Trim(Ds_Observacao_Regras_Impostos) <> "" Then
                ' Splitting on vbCr leaves the vbLf from CRLF pairs inside the text, so it is
                ' removed here before runs of spaces are collapsed and the result is trimmed.
                Aux_OBS = Replace(Ds_Observacao_Regras_Impostos, vbLf, "")
                Aux_OBS = Trim(Regex.Replace(Aux_OBS, " +", " "))
            End If
            frm_Principal.st_Status.Text = "Pronto."
            Get_Regra_OBS_Tipo_DOC = Aux_OBS
        Catch ex As Exception
            ' On failure the error is reported, and whatever Aux_OBS held at that point is
            ' returned. This may be a partial result or an empty string.
            Fechar_Recordset(RsAux)
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Get_Regra_OBS_Tipo_DOC = Aux_OBS
        End Try

    End Function

End Module
