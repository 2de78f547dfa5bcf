' Renews the end dates of the contracts ticked in the grid. The chosen period is validated, the
' user confirms, and then each ticked row gets a new date: either its current end date plus a
' number of years or months, or one fixed date. A row is written to the database only if its new
' date is later than its current one. For rows whose service type is FIXO or VARIAVEL, the
' matching values table is also updated, and an audit log entry and a history entry are recorded.
' A summary message follows and the grid is reloaded.
Partial Public Class frm_Contratos_Manutencao
    Inherits System.Windows.Forms.Form

    Private Sub btnRenovacaoContratos_Click(sender As Object, e As EventArgs) Handles btnRenovacaoContratos.Click
        Try
            ' Both fields are first cleared with an empty message, so leftover marks from an
            ' earlier click don't block this one and only the checks below can raise new errors.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDataFixa, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtPeriodoAtualizacao, "", ErrorIconAlignment.MiddleLeft)

            'Trata os campos
            If (cmbPeriodoAtualizacao.SelectedIndex = 0 Or cmbPeriodoAtualizacao.SelectedIndex = 1) Then
                If txtPeriodoAtualizacao.Text = "" Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtPeriodoAtualizacao, "Nenhum período informado!", ErrorIconAlignment.MiddleLeft)
                End If
            ElseIf cmbPeriodoAtualizacao.SelectedIndex = 2 Then
                If Not IsDate(txtDataFixa.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDataFixa, "Informe uma data válida!", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' If the provider still holds an error message for a control on this form, the user is
            ' warned, focus moves to that control, and nothing is changed.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            If Not Tem_Itens_Selecionados(dgv_Nota, Ds_Nota, "X_ATUALIZAR") Then
                MsgBox("Nenhum Contrato foi selecionado para atualização. Verifique Novamente!", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels.
            If MsgBox("Confirma executar a atualização das datas de vencimento dos contratos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim iCont As Integer = 0
            Dim DataRenovada As Date = Now.Date
            Dim Formulario As String = String.Empty

            ' The loading indicator started here is closed by Loading_Fim only after the loop and
            ' the summary message.
            Loading_Inicia(False)

            Dim VarMsgIntegridade As Integer = 0
            Dim VariavelMsgNaoAtualizado As Integer = 0

            ' Every grid row is visited, and only rows whose X_ATUALIZAR cell is True are
            ' processed. Rows still holding DBNull were never ticked and are skipped without being
            ' counted.
            For iCont = 0 To dgv_Nota.RowCount - 1
                ' The date is reset to the Date default (midnight of day one) for each row. If the
                ' period index is not 0, 1 or 2, that value is never later than a real end date,
                ' so the row is counted as not updated.
                DataRenovada = #12:00:00 AM#

                If IsDBNull(dgv_Nota.Rows(iCont).Cells("X_ATUALIZAR").Value) Then
                    Continue For
                End If

                If dgv_Nota.Rows(iCont).Cells("X_ATUALIZAR").Value = True Then
                    ' A ticked row without a valid current end date cannot be renewed. It is
                    ' counted as not updated, so the warning message appears even though its text
                    ' talks only about later dates.
                    If Not IsDate(dgv_Nota.Rows(iCont).Cells("DT_FINAL_SERVICO").Value) Then
                        VariavelMsgNaoAtualizado += 1
                        Continue For
                    End If

                    If cmbPeriodoAtualizacao.SelectedIndex = 0 Then '"Anos"
                        ' The text box is converted to an integer implicitly. AddYears and
                        ' AddMonths clamp to the last valid day, so an end date of 31 January plus
                        ' 1 month gives the last day of February.
                        DataRenovada = CDate(dgv_Nota.Rows(iCont).Cells("DT_FINAL_SERVICO").Value).AddYears(txtPeriodoAtualizacao.Text)

                    ElseIf cmbPeriodoAtualizacao.SelectedIndex = 1 Then '"Meses"
                        DataRenovada = CDate(dgv_Nota.Rows(iCont).Cells("DT_FINAL_SERVICO").Value).AddMonths(txtPeriodoAtualizacao.Text)

                    ElseIf cmbPeriodoAtualizacao.SelectedIndex = 2 Then '"Defini Data"
                        ' In fixed-date mode, every selected row gets the same date, whatever its
                        ' current end date is.
                        DataRenovada = CDate(txtDataFixa.Text)
                    End If

                    'Não permite a inserção de data inferior à atual
                    If DataRenovada > CDate(dgv_Nota.Rows(iCont).Cells("DT_FINAL_SERVICO").Value) Then
                        ' The new date is embedded as text through Date.ToString, which uses the
                        ' current culture's format, and the contract code is appended after the
                        ' formatted string.
                        CnBanco.Execute(String.Format(" UPDATE DBO.TBL_CONTRATOS_GESTAO SET DT_FIM = '{0}', CD_USUARIOAT = {1} , DT_ATUALIZACAO = GETDATE() " &
                                                     " WHERE CD_CONTRATO = ",
                                                     DataRenovada.ToString, Codigo_Usuario) & dgv_Nota.Rows(iCont).Cells("CD_CONTRATO").Value)

                        ' A FIXO service also moves the end of its fixed-values row, which is
                        ' matched by contract and service. It then logs the change and records
                        ' history.
                        If Trim(CStr(dgv_Nota.Rows(iCont).Cells("DS_TIPO_SERVICO").Value)) = "FIXO" Then

                            CnBanco.Execute("UPDATE DBO.TBL_CONTRATOS_GESTAO_VALORES_FIXOS" &
                                            " SET DT_FIM = '" & DataRenovada.ToString & "', CD_USUARIOAT = " & Codigo_Usuario & " , DT_ATUALIZACAO = GETDATE()" &
                                            " WHERE CD_CONTRATO =" & dgv_Nota.Rows(iCont).Cells("CD_CONTRATO").Value &
                                            " AND CD_SERVICO =  " & dgv_Nota.Rows(iCont).Cells("CD_SERVICO").Value)

                            ' The form code is read from TBL_FORMULARIOS by form name, for use as
                            ' CD_FORMULARIO in the log row.
                            Formulario = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = 'frm_Contratos_Gestao_Valores_Fixos'", "", "")

                            ' A failed log insert is swallowed by the empty Catch, so logging
                            ' never stops the renewal. Placeholder {5} (the new date) fills
                            ' DS_DADOS_ATUAIS and {4} (the old date) fills DS_DADOS_ANTERIORES.
                            ' Apostrophes in the login are doubled.
                            Try
                                CnBanco_Log.Execute(String.Format("INSERT INTO DBO.TBL_LOG (    CD_USUARIO,            CD_CHAVE_TABELA,                                                     CD_FORMULARIO,       DS_FORMULARIO,                            DS_NOMEFORM,                     DS_DATABASE_LOG,       DT_LOG,    DS_CAMPO,    DS_DADOS_ATUAIS,                                                     DS_DADOS_ANTERIORES, DS_TABELA,                             DS_LOGIN)
                                                          VALUES                  ({0},{1} , {2} , 'frm_Contratos_Gestao_Valores_Fixos', 'frm_Contratos_Gestao_Valores_Fixos', '{3}', GETDATE(), 'DT_FIM','{5}','{4}'    , 'TBL_CONTRATOS_GESTAO_VALORES_FIXOS', '{6}')",
                                                          Codigo_Usuario, dgv_Nota.Rows(iCont).Cells("CD_ID_SERVICO_FIXO").Value, Formulario, CnBanco_Log.DefaultDatabase, CDate(dgv_Nota.Rows(iCont).Cells("DT_FINAL_SERVICO").Value), DataRenovada, Replace(frm_Principal.st_Usuario.Text, "'", "''")))
                            Catch ex As Exception
                            End Try

                            ' The history row keeps the previous and new end dates with origin
                            ' FIXO. Unlike the log insert, a failure here reaches the outer
                            ' handler.
                            CnBanco.Execute(String.Format("INSERT INTO dbo.TBL_CONTRATOS_HISTORICO_VALORES ( CD_CONTRATO,                                                 CD_SERVICO,                                                DS_ORIGEM_MUDANCA,   CD_USUARIOAT,         DT_FINAL_ANTERIOR,                                                                          DT_FINAL_ATUAL) 
                                                    VALUES ( {0} , {1} ,'FIXO', {2} , '{3}', '{4}')" _
                                                         , dgv_Nota.Rows(iCont).Cells("CD_CONTRATO").Value, dgv_Nota.Rows(iCont).Cells("CD_SERVICO").Value, Codigo_Usuario, CDate(dgv_Nota.Rows(iCont).Cells("DT_FINAL_SERVICO").Value), DataRenovada))
                        End If

                        ' A VARIAVEL service is matched through CD_CONTRATO_VINCULADO rather than
                        ' CD_CONTRATO. Any other service type gets only the main contract update.
                        If Trim(CStr(dgv_Nota.Rows(iCont).Cells("DS_TIPO_SERVICO").Value)) = "VARIAVEL" Then
                            CnBanco.Execute("UPDATE DBO.TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS" &
                                            " SET DT_FIM = '" & DataRenovada.ToString & "', CD_USUARIOAT = " & Codigo_Usuario & " , DT_ATUALIZACAO = GETDATE()" &
                                            " WHERE CD_CONTRATO_VINCULADO =" & dgv_Nota.Rows(iCont).Cells("CD_CONTRATO").Value &
                                            " AND CD_SERVICO =  " & dgv_Nota.Rows(iCont).Cells("CD_SERVICO").Value)

                            Formulario = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = 'frm_Contratos_Gestao_Valores_Variaveis'", "", "")
                            Try
                                CnBanco_Log.Execute(String.Format("INSERT INTO DBO.TBL_LOG (    CD_USUARIO,            CD_CHAVE_TABELA,                                                     CD_FORMULARIO,       DS_FORMULARIO,                            DS_NOMEFORM,                     DS_DATABASE_LOG,       DT_LOG,    DS_CAMPO,    DS_DADOS_ATUAIS,                                                     DS_DADOS_ANTERIORES, DS_TABELA,                             DS_LOGIN)
                                                          VALUES                  ({0},{1} , {2} , 'frm_Contratos_Gestao_Valores_Variaveis', 'frm_Contratos_Gestao_Valores_Variaveis', '{3}', GETDATE(), 'DT_FIM','{5}','{4}'    , 'TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS', '{6}')",
                                                          Codigo_Usuario, dgv_Nota.Rows(iCont).Cells("CD_ID_SERVICO_FIXO").Value, Formulario, CnBanco_Log.DefaultDatabase, CDate(dgv_Nota.Rows(iCont).Cells("DT_FINAL_SERVICO").Value), DataRenovada, Replace(frm_Principal.st_Usuario.Text, "'", "''")))
                            Catch ex As Exception
                            End Try

                            CnBanco.Execute(String.Format("INSERT INTO dbo.TBL_CONTRATOS_HISTORICO_VALORES ( CD_CONTRATO,                                                 CD_SERVICO,                                                DS_ORIGEM_MUDANCA,   CD_USUARIOAT,         DT_FINAL_ANTERIOR,                                                                          DT_FINAL_ATUAL) 
                                                    VALUES ( {0} , {1} ,'VARIAVEL', {2} , '{3}', '{4}')" _
                                                         , dgv_Nota.Rows(iCont).Cells("CD_CONTRATO").Value, dgv_Nota.Rows(iCont).Cells("CD_SERVICO").Value, Codigo_Usuario, CDate(dgv_Nota.Rows(iCont).Cells("DT_FINAL_SERVICO").Value), DataRenovada))
                        End If
                        ' The row counts as updated once the main contract update has run,
                        ' whatever its service type.
                        VarMsgIntegridade += 1
                    Else
                        VariavelMsgNaoAtualizado += 1
                    End If
                End If
            Next

            ' If any row was skipped, a warning is shown, with the success sentence added only
            ' when some rows were updated. Otherwise, the information message appears only if at
            ' least one row changed.
            If VariavelMsgNaoAtualizado > 0 Then
                MsgBox("Os contratos cuja data final atual seja posterior à nova data de atualização não foram modificados. Verifique! " & vbNewLine &
                        If(VarMsgIntegridade > 0, "Os demais contratos selecionados foram atualizados com sucesso!", ""),
                          MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else
                If (VarMsgIntegridade > 0) Then
                    MsgBox("A Data de vencimento foi atualizada para o(s) contrato(s) selecionado(s)!", MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            End If

            Loading_Fim(False)

            'Recarrega o Grid com as alterações
            Call Carrega_Grid("")

        Catch ex As Exception
            ' Any exception, including one from a database statement partway through the loop,
            ' ends the run here with the message and this method's name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
