' Runs the toolbar, permission, printing, edit, cancel and delete logic of the configuration form
' whose rows are stored in TBL_NOTAS_FATURAMENTO_CONFIGURACOES, keyed by the code shown in
' lbl_Cod. The permission query fills the shared ADODB recordset TbPermissoes. Controla_Botoes
' then reads its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags to set fields and buttons for new (1),
' edit (3) or normal (4) mode. Alterar and Excluir act only when their buttons are enabled, so
' button state also serves as the permission check. Normal mode also snapshots the screen and
' records changes against the previous snapshot.
Imports ADODB

Partial Public Class frm_Notas_Faturamento_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queries the permission view for this form's Name and the current user's code into
    ''' TbPermissoes, which the other methods here read later; when the include, delete and alter
    ''' flags are all false, the caption gets a read-only suffix.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                ' Connection and cursor location must be set before Abrir_RecordSet opens the
                ' recordset.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
            "(DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, SQL)

            SQL = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Text = Text & " - " & "SOMENTE LEITURA"

            End If

        Catch ex As Exception
            ' Errors go to Trata_Erros with the failing method's name appended and are not
            ' rethrown; every method in this file uses the same pattern.
            Trata_Erros(ex.Message & vbCrLf & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Assigns toolbar icons by position in the main form's shared image list, so changing that
    ''' list's order changes these icons; the history button uses position 96.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando selects the mode: 1 new, 3 edit, 4 normal or cancel; any other value falls through
    ''' the Select with no change. TbPermissoes must already be open on the user's permission row.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with no include, delete or alter right is kept read-only, whatever Comando
            ' asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case Is = 1 ' NOVO

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' With both snapshots reset to one element, the next normal-mode pass
                        ' finds Vetor_Dados_Anterior.Length = 1 and skips the change log for the
                        ' brand-new record; logging starts from the following save.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Both combos start on their second item (index 1) for a new record.
                        cmb_Validar_Pendencia_Financeira_Montagem_Carga.SelectedIndex = 1
                        cmbCalculaQuantidadeMetragem.SelectedIndex = 1

                        frm_Principal.ErrorProvider.Clear()


                    Case Is = 3 ' EDITAR

                        ' Without the alter right, this case leaves every button as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                                btn_Excluir.Enabled = True

                            Else

                                btn_Excluir.Enabled = False

                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    Case Is = 4 ' NORMAL/CANCELAR

                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then : btn_Novo.Enabled = True
                        Else : btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then : btn_Editar.Enabled = True
                        Else : btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The screen is compared with the snapshot from the last normal-mode pass;
                        ' for example, after a record is loaded, Anterior holds its values, so
                        ' saving an edit logs the differences under lbl_Cod.Text.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' An unsaved record is saved first; if lbl_Cod still has no numeric code afterwards,
            ' no code was produced and the report is not opened.
            If Not IsNumeric(lbl_Cod.Text) Then : Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then : Exit Sub : End If

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    ' With the alter right, a disabled edit button means the form is in new or
                    ' edit mode, so pending changes can be saved before printing.
                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If


                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter keeps only the configuration whose code is on screen.
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_CONFIGURACAO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Configuracoes_Compra.lay", "RELAÇÃO DA CONFIGURAÇÃO DE COMPRA.", "Relatório de Configurações de Compra", Nothing, "", 0)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' btn_Editar is enabled only in normal mode with the alter right, so this guard checks
            ' both.
            If btn_Editar.Enabled = False Then : Exit Sub : End If 'se não tiver acesso a alteração
            Controla_Botoes(3)
            If txt_Especie.Enabled = True Then : txt_Especie.Focus() : End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' A saved record is reloaded through Localizar, discarding unsaved edits; an unsaved
            ' one is reset by Type_Cast and the form goes back to new-record mode.
            If IsNumeric(lbl_Cod.Text) Then : Codigo_Pesquisado = lbl_Cod.Text : Call Localizar()
            Else : Type_Cast(Me) : Controla_Botoes(1) : End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub Excluir()

        Try

            ' btn_Excluir is enabled in new mode with the include right, or in edit mode with the
            ' delete right.
            If btn_Excluir.Enabled = False Then : Exit Sub : End If 'se não tiver acesso a exclusão
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Without a numeric code nothing is stored yet, so the confirmation only discards the
            ' unsaved entry.
            If IsNumeric(lbl_Cod.Text) Then

                ' vbDefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", vbYesNo + vbDefaultButton2 + vbQuestion, My.Application.Info.Title) = vbNo Then : Exit Sub : End If

                Loading_Inicia(False)
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")

            Else : If MsgBox("Cancelar Cadastro?", vbYesNo + vbDefaultButton2 + vbQuestion, My.Application.Info.Title) = vbNo Then : Exit Sub : End If
            End If

            ' Both a deletion and a discarded entry end by calling Novo(2).
            Call Novo(2)

            If txt_Especie.Enabled = True Then : txt_Especie.Focus() : End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

End Class
