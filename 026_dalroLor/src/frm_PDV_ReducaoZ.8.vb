' Links fiscal coupons in TBL_PDV to their Z-reduction records for one printer and movement date,
' and lets the user open the change history. Atualiza_Reducao_Z_Cupons reads the matching
' TBL_PDV_REDUCAO_Z rows, disables the TRG_TBL_PDV_REGATUALIZAR trigger, and runs one UPDATE per
' row that writes CD_LANCAMENTO into CD_REDUCAO_Z. The coupons are matched either by their number
' range or by the movement date alone. Afterwards it calls GravarMD5 for the printer's rows and
' re-enables the trigger, which the error path also does. The history button hands this form's
' name to the search form through frm_Nome.
Partial Public Class frm_PDV_ReducaoZ
    Inherits System.Windows.Forms.Form

#Region " ROTINAS "

    ''' <summary>
    ''' When X_Todos is True the user must confirm first; otherwise the update runs without a
    ''' prompt.
    ''' </summary>
    Private Sub Atualiza_Reducao_Z_Cupons(ByVal X_Todos As Boolean)

        Dim Rst_Redução_Z As New ADODB.Recordset, Rst_Cupom_PDV As New ADODB.Recordset
        Dim Comando_Sql As String = String.Empty, Inicial As String = String.Empty, Final As String = String.Empty
        Dim Ck_Controlador As Boolean = False, Str_Query As String = Nothing
        Dim Str_Alterar As New System.Text.StringBuilder
        Dim Msg As MsgBoxResult = Nothing
        Dim Data_Anterior As Date = Nothing, Data_Posterior As Date = Nothing

        Try

            '----------------------------------------------------------------------------------------------------
            ' VERIFICA INTERGRIDADE ENTRE OS CAMPOS ANTES DE CONTINUAR...
            '----------------------------------------------------------------------------------------------------
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' Printer code and date are pasted straight into the SQL below, so these checks stop
            ' non-numeric or non-date text from reaching the queries.
            If Not IsNumeric(txt_Impressora.Text) Then Exit Sub
            If Not IsDate(txt_DtMovimento.Text) Then Exit Sub
            '----------------------------------------------------------------------------------------------------

            If X_Todos Then

                ' Answering No ends the routine before any query runs.
                Msg = MsgBox("Confirma Atualização da Redução Z dos Cupons?" & vbCrLf &
                             "  [Sim] Atualiza as movimentações dos Cupons em " & txt_DtMovimento.Text & "." & vbCrLf &
                             "  [Não] Encerra a atualização dos Cupons.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)

                If Msg = MsgBoxResult.No Then Exit Sub

                If Msg = MsgBoxResult.Yes Then Ck_Controlador = False

            End If

            ' DoEvents lets the status bar repaint during this synchronous database work.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Redução Z."
            Application.DoEvents()

            Rst_Cupom_PDV.ActiveConnection = CnBanco
            Rst_Cupom_PDV.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            With Rst_Redução_Z
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If Ck_Controlador = False Then

                    ' The movement date is matched through SQL Server CONVERT, so only the Z
                    ' reductions for this printer and day are read.
                    Comando_Sql = "SELECT CD_LANCAMENTO, DT_MOVIMENTO, NR_DOCUMENTO_INICIAL, NR_DOCUMENTO_FINAL" _
                                & " FROM DBO.TBL_PDV_REDUCAO_Z" _
                                & " WHERE CD_IMPRESSORA  = " & txt_Impressora.Text _
                                & " AND DT_MOVIMENTO = CONVERT(DATETIME, '" & Format(CDate(txt_DtMovimento.Text), "yyMMdd") & "', 102)"

                Else

                    Comando_Sql = "SELECT CD_LANCAMENTO, DT_MOVIMENTO, NR_DOCUMENTO_INICIAL, NR_DOCUMENTO_FINAL" _
                                & " FROM DBO.TBL_PDV_REDUCAO_Z" _
                                & " WHERE CD_IMPRESSORA  = " & txt_Impressora.Text

                End If

                ' The client-side cursor makes RecordCount a real count, and the guard below
                ' depends on that.
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Redução_Z, Comando_Sql)
                Comando_Sql = String.Empty

                If .RecordCount > 0 Then

                    Inicial = String.Empty
                    Final = String.Empty

                    frm_Principal.st_Status.Text = "Aguarde... Desativando Trigger PDV."
                    Application.DoEvents()

                    ' The trigger stays off for the whole loop and is turned back on after
                    ' GravarMD5, or in the Catch block if anything fails.
                    CnBanco.Execute("ALTER TABLE DBO.TBL_PDV DISABLE TRIGGER TRG_TBL_PDV_REGATUALIZAR")

                    While Not .EOF

                        ' Range matches also accept coupons dated one day before or after the
                        ' movement date.
                        Data_Anterior = Rst_Redução_Z.Fields("DT_MOVIMENTO").Value
                        Data_Anterior = Data_Anterior.AddDays(-1)
                        Data_Posterior = Rst_Redução_Z.Fields("DT_MOVIMENTO").Value
                        Data_Posterior = Data_Posterior.AddDays(+1)

                        Str_Query = String.Empty

                        ' A missing or non-numeric document number becomes "0", which sends the
                        ' row to the date-only update.
                        If IsNumeric(.Fields("NR_DOCUMENTO_INICIAL").Value) Then
                            Inicial = .Fields("NR_DOCUMENTO_INICIAL").Value
                        Else
                            Inicial = "0"
                        End If

                        If IsNumeric(.Fields("NR_DOCUMENTO_FINAL").Value) Then
                            Final = .Fields("NR_DOCUMENTO_FINAL").Value
                        Else
                            Final = "0"
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Redução Z do Cupom."
                        Application.DoEvents()

                        ' Example: Inicial 100 and Final 150 update the coupons numbered 100 to
                        ' 150 within the three-day window. Inicial 150 and Final 150 fail the
                        ' "greater than" test and fall back to the exact date.
                        If CDbl(Inicial) > 0 And CDbl(Final) > 0 Then

                            If CDbl(Final) > CDbl(Inicial) Then

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cupons Inicial [" & Inicial & "] Final [" & Final & "]."
                                Application.DoEvents()

                                ' Style 120 turns the datetime into 'yyyy-mm-dd' text, so
                                ' comparing it as a string orders the dates correctly.
                                Str_Query = "UPDATE DBO.TBL_PDV SET CD_REDUCAO_Z = " & Rst_Redução_Z.Fields("CD_LANCAMENTO").Value _
                                         & " WHERE CD_IMPRESSORA = " & txt_Impressora.Text _
                                         & " AND CONVERT(VARCHAR(10), DT_CUPOM_FISCAL, 120) >= '" & Format(Data_Anterior, "yyyy-MM-dd") _
                                         & "' AND CONVERT(VARCHAR(10), DT_CUPOM_FISCAL, 120) <= '" & Format(Data_Posterior, "yyyy-MM-dd") _
                                         & "' AND NR_CUPOM_FISCAL BETWEEN " & Inicial _
                                         & " AND " & Final
                            Else

                                ' A range with Final not above Inicial is not used; every coupon
                                ' of the printer on the movement date gets this reduction.
                                Str_Query = "UPDATE DBO.TBL_PDV SET CD_REDUCAO_Z = " & Rst_Redução_Z.Fields("CD_LANCAMENTO").Value _
                                            & " WHERE CD_IMPRESSORA = " & txt_Impressora.Text _
                                            & " AND CONVERT(VARCHAR(10), DT_CUPOM_FISCAL, 120) = '" & Format(CDate(Rst_Redução_Z.Fields("DT_MOVIMENTO").Value), "yyyy-MM-dd") & "'"
                            End If

                        Else

                            ' This runs when either number is zero or non-numeric.
                            Str_Query = "UPDATE DBO.TBL_PDV SET CD_REDUCAO_Z = " & Rst_Redução_Z.Fields("CD_LANCAMENTO").Value _
                                        & " WHERE CD_IMPRESSORA = " & txt_Impressora.Text _
                                        & " AND CONVERT(VARCHAR(10), DT_CUPOM_FISCAL, 120) = '" & Format(CDate(Rst_Redução_Z.Fields("DT_MOVIMENTO").Value), "yyyy-MM-dd") & "'"
                        End If

                        Str_Alterar.AppendLine(Str_Query)

                        ' Each Z-reduction row runs its own UPDATE. If two rows match the same
                        ' coupons, the later row wins.
                        CnBanco.Execute(Str_Query)

                        .MoveNext()

                    End While

                    frm_Principal.st_Status.Text = "Aguarde... Ativando Trigger PDV."
                    Application.DoEvents()

                    ' GravarMD5 runs while the trigger is still disabled and is scoped to every
                    ' TBL_PDV row of this printer.
                    GravarMD5(String.Format("CD_IMPRESSORA  = {0}", txt_Impressora.Text), "TBL_PDV", "")

                    CnBanco.Execute("ALTER TABLE DBO.TBL_PDV ENABLE TRIGGER TRG_TBL_PDV_REGATUALIZAR")

                End If

                .Close()

                Rst_Redução_Z = Nothing
            End With

            ' The success message also appears when no Z reduction was found, because nothing
            ' above reports zero rows.
            MsgBox("CÓDIGOS DA REDUÇÃO Z DO CUPONS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch Exception As Exception

            ' Re-enabling the trigger here keeps TBL_PDV from being left without it after a failed
            ' UPDATE.
            CnBanco.Execute("ALTER TABLE DBO.TBL_PDV ENABLE TRIGGER TRG_TBL_PDV_REGATUALIZAR")

            Trata_Erros(Exception.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            ' Fechar_Recordset is called on every exit path, including the early Exit Sub returns
            ' inside Try.
            Fechar_Recordset(Rst_Redução_Z)

        End Try
    End Sub

#End Region

#Region " BOTOES "

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The history search opens only when lbl_Cod holds a numeric code, which means a record is
        ' loaded.
        If IsNumeric(lbl_Cod.Text) Then

            ' frm_Nome is set before opening the search, so that form knows which form requested
            ' the history.
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes, String.Empty, False, False)

        End If

    End Sub

#End Region

End Class
