' Controls the branch-record form: one method sets which fields and buttons are active for a new
' record, an edit, or a saved or loaded record, and the edit, cancel, delete and report actions
' drive the form through it. Buttons do two jobs: they reflect the TbPermissoes flags and the
' current mode, and the actions check their Enabled state before running. Vetor_Dados_Anterior and
' Vetor_Dados_Atual carry snapshots of the screen between calls; mode 1 clears them and mode 4
' compares and rolls them forward.
Imports ADODB

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 an edit, and 4 the state after a save or load; any other
    ''' value leaves the controls as they are and only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            ' DoEvents lets the status bar repaint before the control changes run.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the insert, delete or alter flags gets all four buttons disabled
            ' whatever Comando is, and btn_Cancelar is left unchanged.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 ' Novo

                        ' Save and delete are enabled only with insert permission, but Novo and
                        ' Editar are disabled for every user in this mode.
                        If TbPermissoes("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        Call Configura_Campos(Me)
                        Call Verifica_Configuracao_Multa()

                        ' ReDim (0) leaves one-element arrays, so Length is 1; mode 4 treats that
                        ' length as "no earlier snapshot" and skips the compare.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The warehouse controls open for a new record only when
                        ' X_Controle_por_Almoxarifado equals 1.
                        If X_Controle_por_Almoxarifado = 1 Then

                            txt_Almoxarifado.Enabled = True
                            lbl_Almoxarifado.Enabled = True
                            btn_Almoxarifado.Enabled = True
                            lab_Almoxarifado.Enabled = True

                        Else

                            txt_Almoxarifado.Enabled = False
                            lbl_Almoxarifado.Enabled = False
                            btn_Almoxarifado.Enabled = False
                            lab_Almoxarifado.Enabled = False

                        End If

                        txt_URLWebService.Enabled = True
                        lab_URLWebService.Enabled = True
                        lab_Integra_WebService.Enabled = True
                        cmb_Integra_WebService.Enabled = True

                        ' SelectedIndex 1 is the default status for a new branch.
                        cmb_Ativa.SelectedIndex = 1

                        ' The proposed code comes from Busca_MaxItem over CD_FILIAL in
                        ' TBL_EMPRESAS_FILIAIS, with an empty third argument.
                        txt_Codigo.Text = Busca_MaxItem("CD_FILIAL", "TBL_EMPRESAS_FILIAIS", "")

                        cmbCodigoFabricanteDfpc.Clear()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ' Alterar

                        ' Without alter permission, mode 3 changes nothing, so the form keeps its
                        ' mode 4 state.
                        If TbPermissoes("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Call Configura_Campos(Me)
                            Call Verifica_Configuracao_Multa()

                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                            If X_Controle_por_Almoxarifado = 1 Then

                                txt_Almoxarifado.Enabled = True
                                lbl_Almoxarifado.Enabled = True
                                btn_Almoxarifado.Enabled = True
                                lab_Almoxarifado.Enabled = True

                            Else

                                ' A record that already holds a numeric warehouse code keeps the
                                ' warehouse fields editable even when X_Controle_por_Almoxarifado
                                ' is not 1; a blank value stays locked.
                                If IsNumeric(txt_Almoxarifado.Text) = True Then

                                    txt_Almoxarifado.Enabled = True
                                    lbl_Almoxarifado.Enabled = True
                                    btn_Almoxarifado.Enabled = True
                                    lab_Almoxarifado.Enabled = True

                                Else

                                    txt_Almoxarifado.Enabled = False
                                    lbl_Almoxarifado.Enabled = False
                                    btn_Almoxarifado.Enabled = False
                                    lab_Almoxarifado.Enabled = False

                                End If

                            End If

                            txt_URLWebService.Enabled = True
                            lab_URLWebService.Enabled = True
                            lab_Integra_WebService.Enabled = True
                            cmb_Integra_WebService.Enabled = True

                        End If

                    ' Read-only state after a save or a load: Novo and Editar follow the insert
                    ' and alter flags, and save, delete and cancel are disabled.
                    Case 4

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The screen is captured, and the previous snapshot is passed along with
                        ' it only when one exists. After a new record, Length is 1 and nothing is
                        ' written; on the next mode 4 the prior values are available.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next mode 4 call.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Every method here sends the exception text plus its own name to Trata_Erros instead
            ' of letting it propagate.
            Call Trata_Erros(ex.Message _
                             & vbCrLf & "Natureza do Evento: " _
                             & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The report needs a numeric code, because that code is spliced into the report filter
    ''' formula.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(txt_Codigo.Text) = False Then

                ' An unsaved record is saved first; if Gravar still leaves no numeric code, the
                ' report is abandoned.
                Call Gravar(0)

                If IsNumeric(txt_Codigo.Text) = False Then
                    Exit Sub
                End If

            Else

                If TbPermissoes("X_ALTERAR").Value = True Then

                    ' A disabled Editar with alter permission means the form is in an edit mode,
                    ' so the user is offered a save before printing.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' For example, code 7 gives the filter {SEL_EMPRESAS_FILIAIS.CD_FILIAL} = 7, so the
            ' report shows only this branch.
            Ds_Formula_Relatorio = "{SEL_EMPRESAS_FILIAIS.CD_FILIAL} = " & txt_Codigo.Text

            Call Centra_Relatorio("rel_Filial.lay",
                                  "RELAÇÃO DE FILIAIS CADASTRADAS.",
                                  "Relatório de Filiais Cadastradas", Nothing, "",
                                  0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message _
                             & vbCrLf & "Natureza do Evento: " _
                             & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' Editar's Enabled state is the gate, so the action respects both the permission and
            ' the current mode even when it is triggered without a click.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message _
                             & vbCrLf & "Natureza do Evento: " _
                             & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' A numeric code means a stored record, so it is reloaded through Localizar using
            ' Codigo_Pesquisado. Otherwise the fields are reset with Type_Cast and the form goes
            ' back to mode 1.
            If IsNumeric(txt_Codigo.Text) = True Then
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message _
                             & vbCrLf & "Natureza do Evento: " _
                             & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try

            ' The delete button's state carries the permission check from Controla_Botoes.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Filial : " & txt_Filial.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' The delete filter is built from the displayed code, which IsNumeric checked just
                ' above.
                Call Deleta_Dados("TBL_EMPRESAS_FILIAIS",
                              "(CD_FILIAL = " & txt_Codigo.Text & ")")
            Else
                ' With no numeric code nothing is stored yet, so the same button only asks whether
                ' to discard the entry.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' After a delete or a discard, Novo(2) resets the form.
            Call Novo(2)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message _
                             & vbCrLf & "Natureza do Evento: " _
                             & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
