' Partial form code for purchase configurations that drives toolbar buttons and field access from
' the user's permission flags in TbPermissoes, which is shared by the permission check, button
' control, report and edit paths. Controla_Botoes is the central state switch: 1 prepares a new
' record, 3 opens the current one for editing and 4 returns to viewing, where it also snapshots
' screen data to record changes. Alterar, Cancelar, Excluir and Relatorio each check button state
' or the numeric record code in lbl_Cod before acting, and route errors to Trata_Erros with the
' method name.
Imports ADODB

Partial Public Class frm_Compras_Configuracoes
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the database query blocks the UI thread.
            Application.DoEvents()

            ' Both names refer to the same recordset object, so the connection and client cursor
            ' set here apply to TbPermissoes before Abrir_RecordSet fills it.
            Dim TbPermissoesTemp As ADODB.Recordset = TbPermissoes
            With TbPermissoesTemp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The permission row is looked up by this form's Name and the current user's code, so
            ' renaming the form changes which row matches.
            Dim ComandoSql As String = "SELECT * " &
                                       "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                       "WHERE (DS_NOMEFORM = '" & Name & "') " &
                                       "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPermissoes, ComandoSql)

            ComandoSql = String.Empty

            ' Same all-false test as the read-only branch of Controla_Botoes; it only changes the
            ' window title here.
            If TbPermissoes!X_INCLUIR = False And
                TbPermissoes!X_EXCLUIR = False And
                TbPermissoes!X_ALTERAR = False Then
                Text += " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Icons come from fixed positions in the shared image list on frm_Principal, so
            ' reordering that list changes these buttons; the history button uses position 96.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            BtnPermissaoGrupos.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With insert, delete and update all denied, the mode in Comando is ignored and only
            ' the read-only setup runs.
            If TbPermissoes!X_INCLUIR = False And
                TbPermissoes!X_EXCLUIR = False And
                TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Dim Cases As Byte = Comando

                Select Case Cases
                    Case Is = 1
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element marks a new record; the Length >
                        ' 1 test in case 4 relies on this.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' A new record always starts with index 1 selected in this combo.
                        cmb_Gerar_OC_Sugestao_Sem_Autorizacao.SelectedIndex = 1
                        frm_Principal.ErrorProvider.Clear()
                    Case Is = 3
                        ' Without update permission this case changes nothing, leaving the buttons
                        ' as they were.
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    Case Is = 4

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes!X_INCLUIR = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes!X_ALTERAR = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Worked case: after case 1 the previous snapshot has length 1, so the
                        ' first case 4 only stores the snapshot; a later case 4 with a longer
                        ' previous snapshot passes both arrays to Grava_Vetor_Dados_Tela for this
                        ' record code.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_COMPRAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            ' Runs for every mode and for read-only users, keeping this field disabled whatever
            ' Habilita_Campo did.
            txt_Perfil_RoleType.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' A non-numeric code means the record is unsaved, so it is saved first; if the code is
            ' still not numeric, the save failed and no report is made.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes!X_ALTERAR = True Then
                    ' btn_Editar is disabled while editing (case 3 of Controla_Botoes), so this
                    ' asks to save pending edits only in that state.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered to the current record, for example code 12 gives
            ' "{SEL_CONFIGURACOES_COMPRAS.CD_CONFIGURACAO} = 12".
            Ds_Formula_Relatorio = "{SEL_CONFIGURACOES_COMPRAS.CD_CONFIGURACAO} = " + lbl_Cod.Text

            Call Centra_Relatorio("rel_Configuracoes_Compra.lay", "RELAÇÃO DA CONFIGURAÇÃO DE COMPRA.", "Relatório de Configurações de Compra", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' Checking the button makes this a no-op whenever Controla_Botoes has disabled
            ' editing, whatever the caller.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If txt_Empresa.Enabled = True Then
                txt_Empresa.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' A saved record is reloaded by code through Localizar, discarding edits; an unsaved
            ' one is reset and put back into new-record mode.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Saved records are deleted by code after a confirmation whose default is No; unsaved
            ' ones only ask whether to abandon the entry.
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                Call Deleta_Dados("TBL_CONFIGURACOES_COMPRAS", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Both paths end by clearing the form through Novo(2), so a deleted or abandoned
            ' record is no longer shown.
            Call Novo(2)

            If txt_Empresa.Enabled = True Then
                txt_Empresa.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

End Class
