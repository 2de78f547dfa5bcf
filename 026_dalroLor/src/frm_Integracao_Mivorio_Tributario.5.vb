' Builds the integration of "other" fiscal notes for the Mivorio_Tributario class, one routine for
' outgoing notes (LCTOFISORNOTA) and one for incoming notes (LCTOFISENTNOTA). Each routine runs
' the same path: confirm with the user, validate the period, company and branch fields, and build
' a filtered SELECT. It then opens the SELECT through sp_Exec_rs and passes each note number to a
' Mivorio_Tributario method while updating the title, label and progress bar. The routines share
' the form-level counters Nr_Registro and Nr_Registro_Atual and the connection CnBanco.
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Integracao_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends every outgoing "other" note in the chosen period, company, branch and optional series
    ''' to Mivorio_Tributario.LctoFisSai_Outras_Notas_Saidas, one call per row.
    ''' </summary>
    Private Sub Gerar_Arquivo_Saidas_Outras()
        Dim Rstm_Tabela As ADODB.Recordset = Nothing
        Try
            If MsgBox("Deseja Gerar Arquivo Integrado ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' All four checks run before any exit, so every invalid field is flagged in a single
            ' pass rather than only the first one.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Valor obrigatório inválido")
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Valor obrigatório inválido")
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Valor obrigatório inválido")
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Valor obrigatório inválido")

            ' Stops before any query is built if the shared error provider reports errors, then
            ' moves focus to a flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Call MsgBox("Existem Erros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Company and branch are placed unquoted because they passed IsNumeric. Dates are
            ' rewritten as two-digit day, two-digit month and four-digit year separated by dots,
            ' whatever format the user typed.
            Dim SQL As String = "SELECT LCTOFISORNOTA.*" & vbCrLf _
                                & "  FROM LCTOFISORNOTA" & vbCrLf _
                                & " WHERE (LCTOFISORNOTA.CD_FILIAL = " & txt_Filial.Text & ")" & vbCrLf _
                                & "   AND (LCTOFISORNOTA.CD_EMPRESA = " & txt_Empresa.Text & ")" & vbCrLf _
                                & "   AND (LCTOFISORNOTA.DT_MOVIMENTO BETWEEN '" & Format(CDate(txt_DtInicial.Text), "dd.MM.yyyy") & "' AND '" & Format(CDate(txt_DtFinal.Text), "dd.MM.yyyy") & "')" & vbCrLf

            ' A blank or non-numeric series adds no filter, so notes of every series in the period
            ' are returned.
            If IsNumeric(txt_SerieNF.Text) Then
                SQL += "   AND (LCTOFISORNOTA.DS_SERIE_NOTA_FISCAL = " & txt_SerieNF.Text & ")" & vbCrLf
            End If


            ' A client-side cursor makes RecordCount hold the real row count, which the empty
            ' check, the counters and the progress bar maximum all depend on.
            Rstm_Tabela = New ADODB.Recordset
            With Rstm_Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The whole SELECT text, line breaks included, is appended as the argument of
            ' sp_Exec_rs.
            Dim RsSql As String = "EXEC sp_Exec_rs " & SQL & ""
            Rstm_Tabela.Open(RsSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            RsSql = String.Empty

            ' With zero rows, only the "Não há dados!" message is shown and the recordset is
            ' closed below.
            If Rstm_Tabela.RecordCount > 0 Then

                Nr_Registro = Rstm_Tabela.RecordCount
                ' Counting starts at 1 so the first row already shows progress; with 8 rows the
                ' first shows 12.5% and the last shows 100.0%.
                Nr_Registro_Atual = 1

                ProgressBar.Visible = True
                ProgressBar.Value = 0
                ' Maximum equals the row count and Value rises by one per row, so the bar reaches
                ' Maximum exactly after the last note.
                ProgressBar.Maximum = Rstm_Tabela.RecordCount

                Application.DoEvents()

                Dim mTabelas As New Mivorio_Tributario

                With Rstm_Tabela
                    .MoveFirst()

                    Do While Not .EOF
                        ' REGISTRO DO ARQUIVO
                        Text = "Integração para o Mivorio Tributário - " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "0.0") & "% Processado(s)..."
                        txt_Processados.Text = "Lcto Sai Nota Outras " & Nr_Registro_Atual & " de " & Nr_Registro & " | Nota Fiscal: " & .Fields("NR_NOTA_FISCAL").Value
                        ' Yields to the message loop so the new title and label are painted before
                        ' the possibly slow per-note call.
                        Application.DoEvents()

                        ' Each note is handled by its number alone, with False as the second
                        ' argument on every call.
                        mTabelas.LctoFisSai_Outras_Notas_Saidas(.Fields("NR_NOTA_FISCAL").Value, False)

                        ProgressBar.Value += 1

                        Nr_Registro_Atual += 1
                        Application.DoEvents()
                        .MoveNext()
                    Loop
                End With

                MsgBox("Arquico(s) integrado(s) com sucesso para o Mivorio Tributário !", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("Não há dados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            ' Closing here and clearing the variable means the Finally test sees Nothing and does
            ' not close again. If an exception occurred before this point, the Finally block
            ' performs the close instead.
            Rstm_Tabela.Close()
            Rstm_Tabela = Nothing

        Catch Ex As Exception
            ' The current method's name is taken by reflection, so the error text identifies which
            ' of the two routines failed.
            Call Trata_Erros(Ex.Message & vbCrLf & "Erro na procedure: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            ' Closes only when the open bit is set in State, covering exceptions raised after Open
            ' succeeded.
            If Rstm_Tabela IsNot Nothing AndAlso (Rstm_Tabela.State And ObjectStateEnum.adStateOpen) = ObjectStateEnum.adStateOpen Then Rstm_Tabela.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the outgoing routine for incoming "other" notes. It reads LCTOFISENTNOTA with the
    ''' same filters and calls LctoFisSai_Outras_Notas_Entradas for each row.
    ''' </summary>
    Private Sub Gerar_Arquivo_Entrada_Outras()
        Dim Rstm_Tabela As ADODB.Recordset = Nothing
        Try
            If MsgBox("Deseja Gerar Arquivo Integrado ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Valor obrigatório inválido")
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Valor obrigatório inválido")
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Valor obrigatório inválido")
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Valor obrigatório inválido")

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Call MsgBox("Existem Erros!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The same filters as the outgoing query apply, against the incoming-note table.
            Dim SQL As String = "SELECT LCTOFISENTNOTA.*" & vbCrLf _
                                & "  FROM LCTOFISENTNOTA" & vbCrLf _
                                & " WHERE (LCTOFISENTNOTA.CD_FILIAL = " & txt_Filial.Text & ")" & vbCrLf _
                                & "   AND (LCTOFISENTNOTA.CD_EMPRESA = " & txt_Empresa.Text & ")" & vbCrLf _
                                & "   AND (LCTOFISENTNOTA.DT_MOVIMENTO BETWEEN '" & Format(CDate(txt_DtInicial.Text), "dd.MM.yyyy") & "' AND '" & Format(CDate(txt_DtFinal.Text), "dd.MM.yyyy") & "')" & vbCrLf

            If IsNumeric(txt_SerieNF.Text) Then
                SQL += "   AND (LCTOFISENTNOTA.DS_SERIE_NOTA_FISCAL = " & txt_SerieNF.Text & ")" & vbCrLf
            End If


            Rstm_Tabela = New ADODB.Recordset
            With Rstm_Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim RsSql As String = "EXEC sp_Exec_rs " & SQL & ""
            Rstm_Tabela.Open(RsSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            RsSql = String.Empty

            ' RecordCount relies on the client-side cursor set above, and zero rows leads to the
            ' "Não há dados!" branch.
            If Rstm_Tabela.RecordCount > 0 Then

                Nr_Registro = Rstm_Tabela.RecordCount
                Nr_Registro_Atual = 1

                ProgressBar.Visible = True
                ProgressBar.Value = 0
                ProgressBar.Maximum = Rstm_Tabela.RecordCount

                Application.DoEvents()

                Dim mTabelas As New Mivorio_Tributario

                With Rstm_Tabela
                    .MoveFirst()

                    Do While Not .EOF
                        ' REGISTRO DO ARQUIVO
                        Text = "Integração para o Mivorio Tributário - " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "0.0") & "% Processado(s)..."
                        txt_Processados.Text = "Lcto Sai Nota Outras " & Nr_Registro_Atual & " de " & Nr_Registro & " | Nota Fiscal: " & .Fields("NR_NOTA_FISCAL").Value
                        Application.DoEvents()

                        ' Each incoming note number is passed with False, one call per row, in the
                        ' recordset's order.
                        mTabelas.LctoFisSai_Outras_Notas_Entradas(.Fields("NR_NOTA_FISCAL").Value, False)

                        ProgressBar.Value += 1

                        Nr_Registro_Atual += 1
                        Application.DoEvents()
                        .MoveNext()
                    Loop
                End With

                MsgBox("Arquico(s) integrado(s) com sucesso para o Mivorio Tributário !", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("Não há dados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            Rstm_Tabela.Close()
            Rstm_Tabela = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Erro na procedure: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            ' The same open-state check as the outgoing routine releases the recordset when an
            ' exception skipped the normal close.
            If Rstm_Tabela IsNot Nothing AndAlso (Rstm_Tabela.State And ObjectStateEnum.adStateOpen) = ObjectStateEnum.adStateOpen Then Rstm_Tabela.Close()
        End Try
    End Sub

End Class
