' Two form routines export fiscal notes for the Mivorio_Tributario integration, one for outgoing
' notes and one for incoming notes, and they follow the same steps. Each asks for confirmation,
' checks the date, company and branch fields, and builds a query on a per-branch, per-company
' table. It opens an ADODB recordset on the shared CnBanco connection and passes each note number
' in turn to a single Mivorio_Tributario instance. Progress is shown through the form-level
' counters Nr_Registro and Nr_Registro_Atual, the progress bar and the form title.
Imports ADODB

Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    Private Sub Gerar_Arquivo_Saidas_Outras()

        Dim Str_SQL As String

        Dim Rst_Cabeca As ADODB.Recordset

        Dim Mivorio_Tributario As Mivorio_Tributario

        Try

            ' Confirmation comes before validation, so answering No leaves without checking or
            ' flagging any field.
            If MsgBox(cMensagem1, vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Each invalid field is passed to Provider_Erro without exiting, so every problem is
            ' gathered before the single Verifica_ErrorProvider check below stops the run.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(ErrorProvider, txt_DtInicial, cMensagem7)
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(ErrorProvider, txt_DtFinal, cMensagem8)
            End If

            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(ErrorProvider, txt_Empresa, cMensagem20)
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(ErrorProvider, txt_Filial, cMensagem21)

            If Verifica_ErrorProvider(Me, ErrorProvider) = True Then
                MsgBox(cMensagem6, vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(ErrorProvider, Me)
                Exit Sub
            End If

            Str_SQL = "SELECT NR_NOTA_FISCAL "

            ' The table name is built from the branch and then the company, so branch 2 and
            ' company 1 give NOTAS_FISCAIS_SAIDAS_2_1.
            Str_SQL = Str_SQL & " FROM NOTAS_FISCAIS_SAIDAS_" & txt_Filial.Text & "_" & txt_Empresa.Text & " NF"

            ' Both bounds are written month first with a four-digit year, whatever date layout the
            ' user typed, and BETWEEN includes both ends.
            Str_SQL = Str_SQL & " WHERE NF.DT_DOCUMENTO_FISCAL_SAIDA BETWEEN '" & Format(CDate(txt_DtInicial.Text), "MM/dd/yyyy") & "' AND '" & Format(CDate(txt_DtFinal.Text), "MM/dd/yyyy") & "'"

            ' The series filter is added only when the field is numeric, so a blank field means
            ' every series.
            If IsNumeric(txt_SerieNF.Text) Then Str_SQL = Str_SQL & " AND NF.NR_SERIE_NOTA_FISCAL = " & txt_SerieNF.Text & ""

            ' The number range applies only when both bounds are numeric; if only one is filled,
            ' no number filter is added.
            If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                Str_SQL = Str_SQL & " AND NF.NR_NOTA_FISCAL BETWEEN " & txt_NrDocumento_Inicial.Text & " AND " & txt_NrDocumento_Final.Text & ""
            End If

            Rst_Cabeca = New ADODB.Recordset
            With Rst_Cabeca
                .ActiveConnection = CnBanco
                ' A client-side cursor is used so RecordCount gives the full row count, which
                ' sizes the progress bar and the percentage.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The query is wrapped as derived table TB with an always-true condition, so it
                ' returns the same rows as the inner query.
                Str_SQL = "SELECT * FROM (" & Str_SQL & ")" & " TB " & " WHERE 1=1 "
                .Open(Str_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Str_SQL = String.Empty

                ' With no matching notes, only cMensagem11 is shown and nothing is sent to
                ' Mivorio_Tributario.
                If .RecordCount > 0 Then
                    ' Both counters are form-level fields and not locals; the current counter
                    ' starts at 1 so the first message reads "1 de N".
                    Nr_Registro = Rst_Cabeca.RecordCount()
                    Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = Rst_Cabeca.RecordCount()
                    Application.DoEvents()

                    ' One instance handles every note in this run.
                    Mivorio_Tributario = New Mivorio_Tributario

                    .MoveFirst()

                    'Seta cursor de ampulheta
                    Call Loading_Inicia()

                    Do While Not .EOF

                        ' The percentage includes the record about to be processed, so record 3 of
                        ' 8 shows 37.50 % before its note is handled.
                        Me.Text = "Mivorio Integração xxx - " & Format(Nr_Registro_Atual / Nr_Registro * 100, "###0.00") & " %"
                        txt_Processados.Text = "Processando Registro " & Nr_Registro_Atual & " de " & Nr_Registro & ". Nota Fiscal de Saída: " & Rst_Cabeca.Fields("NR_NOTA_FISCAL").Value
                        ' DoEvents lets the title and label repaint between notes while the loop
                        ' holds the UI thread.
                        Application.DoEvents()

                        Call Mivorio_Tributario.LctoFisSai_Outras_Notas_Saidas(Rst_Cabeca.Fields("NR_NOTA_FISCAL").Value, False, True)

                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual += 1
                        Application.DoEvents()

                        Rst_Cabeca.MoveNext()
                    Loop

                    'Seta cursor padrão
                    Call Loading_Fim()

                    MsgBox(cMensagem10, vbInformation, My.Application.Info.Title)

                Else
                    MsgBox(cMensagem11, vbExclamation, My.Application.Info.Title)
                End If

                ' The normal path closes the recordset here, and the Finally block closes it only
                ' if it is still open, for example after an exception.
                .Close()
            End With

            Rst_Cabeca = Nothing

        Catch ex As Exception
            ' The message passed to Trata_Erros has the method name appended, so the report shows
            ' which routine failed.
            Call Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            If Rst_Cabeca IsNot Nothing AndAlso Rst_Cabeca.State = ObjectStateEnum.adStateOpen Then Rst_Cabeca.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same flow for incoming notes. It uses the ENTRADAS table, DT_DOCUMENTO_FISCAL_ENTRADA and
    ''' LctoFisEnt_Outras_Notas_Entradas, asks cMensagem3 and ends with cMensagem12; the no-rows
    ''' message cMensagem11 is the same as for outgoing notes.
    ''' </summary>
    Private Sub Gerar_Arquivo_Entrada_Outras()

        Dim Str_SQL As String

        Dim Rst_Cabeca As ADODB.Recordset

        Dim Mivorio_Tributario As Mivorio_Tributario

        Try

            If MsgBox(cMensagem3, vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(ErrorProvider, txt_DtInicial, cMensagem7)
            End If
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(ErrorProvider, txt_DtFinal, cMensagem8)

            If Not IsNumeric(txt_Empresa.Text) Then
                Call Provider_Erro(ErrorProvider, txt_Empresa, cMensagem20)
            End If
            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(ErrorProvider, txt_Filial, cMensagem21)
            End If

            If Verifica_ErrorProvider(Me, ErrorProvider) = True Then
                MsgBox(cMensagem6, vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(ErrorProvider, Me)
                Exit Sub
            End If

            Str_SQL = "SELECT NR_NOTA_FISCAL "
            Str_SQL = Str_SQL & " FROM NOTAS_FISCAIS_ENTRADAS_" & txt_Filial.Text & "_" & txt_Empresa.Text & " NF"
            ' The date column has no NF prefix here; it still resolves because only one table is
            ' in the query.
            Str_SQL = Str_SQL & " WHERE DT_DOCUMENTO_FISCAL_ENTRADA BETWEEN '" & Format(CDate(txt_DtInicial.Text), "MM/dd/yyyy") & "' AND '" & Format(CDate(txt_DtFinal.Text), "MM/dd/yyyy") & "'"

            If IsNumeric(txt_SerieNF.Text) Then Str_SQL = Str_SQL & " AND NF.NR_SERIE_NOTA_FISCAL = " & txt_SerieNF.Text & ""

            If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                Str_SQL = Str_SQL & " AND NF.NR_NOTA_FISCAL BETWEEN " & txt_NrDocumento_Inicial.Text & " AND " & txt_NrDocumento_Final.Text & ""
            End If

            Rst_Cabeca = New ADODB.Recordset
            With Rst_Cabeca
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The wrapper changes no rows; it only makes TB the outer source.
                Str_SQL = "SELECT * FROM (" & Str_SQL & ")" & " TB " & " WHERE 1=1 "
                .Open(Str_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Str_SQL = String.Empty

                If .RecordCount > 0 Then
                    Nr_Registro = Rst_Cabeca.RecordCount()
                    Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = Rst_Cabeca.RecordCount()
                    Application.DoEvents()

                    Mivorio_Tributario = New Mivorio_Tributario

                    .MoveFirst()

                    'Seta cursor de ampulheta
                    Call Loading_Inicia()

                    Do While Not .EOF

                        Me.Text = "Mivorio Integração xxx - " & Format(Nr_Registro_Atual / Nr_Registro * 100, "###0.00") & " %"
                        txt_Processados.Text = "Processando Registro " & Nr_Registro_Atual & " de " & Nr_Registro & ". Nota Fiscal de Entrada: " & Rst_Cabeca.Fields("NR_NOTA_FISCAL").Value
                        Application.DoEvents()

                        ' The note number and the same False, True arguments as the outgoing
                        ' routine are passed, once per row in recordset order.
                        Call Mivorio_Tributario.LctoFisEnt_Outras_Notas_Entradas(Rst_Cabeca.Fields("NR_NOTA_FISCAL").Value, False, True)

                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual += 1
                        Application.DoEvents()

                        Rst_Cabeca.MoveNext()
                    Loop

                    'Seta cursor padrão
                    Call Loading_Fim()

                    MsgBox(cMensagem12, vbInformation, My.Application.Info.Title)

                Else
                    MsgBox(cMensagem11, vbExclamation, My.Application.Info.Title)
                End If

                .Close()
            End With

            Rst_Cabeca = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            ' This guard only closes a recordset that is still open, so the earlier Close does not
            ' cause a second one.
            If Rst_Cabeca IsNot Nothing AndAlso Rst_Cabeca.State = ObjectStateEnum.adStateOpen Then Rst_Cabeca.Close()
        End Try

    End Sub

End Class
