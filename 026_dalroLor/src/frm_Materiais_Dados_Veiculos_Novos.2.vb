' Drives a form for the additional data of new-vehicle materials, using ADODB recordsets. Reading
' the user's permission row for this form fills TbPermissoes, and the form title gets a read-only
' suffix when that row grants no rights. Controla_Botoes reads the X_INCLUIR, X_EXCLUIR and
' X_ALTERAR flags from that row to set the toolbar buttons and field state for the new, alter and
' cancel commands. Novo and Relatorio treat a disabled btn_Editar as a sign of unsaved edits and
' offer Gravar(0) first. TbPermissoes must already be open on a row before Controla_Botoes or
' Relatorio read its fields.
Imports ADODB

Partial Public Class frm_Materiais_Dados_Veiculos_Novos
    Inherits System.Windows.Forms.Form

#Region "Rotina de Get Permissões de Acesso do Usuário." 'Este bloco de Códigos traz as permissões de Acesso para o usuário nesta rotina.... 
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            '#######################################################
            'Faz a coleta das permissões para o usuário em questão...
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint the waiting message before the query blocks the UI
            ' thread.
            Application.DoEvents()

            Dim Ls_Pesquisa As String = ""
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The permission row is keyed on the form's Name and the user code, so renaming
                ' the form would stop it from matching its permission rows.
                Ls_Pesquisa = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                'Abre a tabela com as Permissões de acesso do usuário a este Formulário....
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ls_Pesquisa)
                Ls_Pesquisa = String.Empty
                ' The suffix is added only when all three flags are False, so any one granted
                ' right leaves the title unchanged.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch ex As Exception
            ' The error is reported with the method and form names and is not rethrown, so the
            ' caller carries on.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function
#End Region

#Region "Rotina de atualização de informações de formulário"
    Private Sub Carrega_Imagens()

        Try

            ' Every button takes its image by fixed index from the shared list, so index 96 needs
            ' at least 97 images there, otherwise the Catch below reports the error.
            bar_Menu.ImageList = frm_Principal.img_Menus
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Rotina de Controle de Botões....."
    ''' <summary>
    ''' Only the values 1, 3 and 4 are handled, and any other value changes nothing except the
    ''' status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            '##################################################################################
            ' 1 - Rotina para o comando Novo.
            ' 0 - Rotina para o comando Gravar....
            ' 2 - Rotina para o comando Excluir.....
            ' 3 - Rotina para o comando Alterar.....
            ' 4 - Rotina para o comando Cancelar.....

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When the user has no rights at all, this branch runs whatever Comando is: fields get
            ' Habilita_Campo(2) and the new, save, edit and delete buttons are disabled.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False

                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                If Comando = 1 Then
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        ' Habilita_Campo is called with 1 on the paths that enable Salvar and with
                        ' 2 where Salvar stays disabled.
                        Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True

                        btn_Excluir.Enabled = True
                    Else
                        Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False

                        btn_Excluir.Enabled = False
                    End If

                    ' Both snapshots shrink to one element, so a later Cancel sees
                    ' Vetor_Dados_Anterior.Length = 1 and skips writing history for the new
                    ' record.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    ' The code and description are shown only when a material is already chosen,
                    ' so with 0 the labels keep their text.
                    If Cod_Material > 0 Then
                        lbl_Cod.Text = Cod_Material
                        lbl_Material.Text = Desc_Entidade
                    End If

                    Formata_Campos()

                    frm_Principal.ErrorProvider.Clear()

                ElseIf Comando = 3 Then 'Alterar...
                    ' Without X_ALTERAR this branch changes nothing and the buttons stay as they
                    ' were.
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

                ElseIf Comando = 4 Then 'Cancelar....
                    ' Cancel resets the buttons from the rights: Novo follows X_INCLUIR, Editar
                    ' follows X_ALTERAR, and Salvar, Excluir and Cancelar are always turned off.
                    Habilita_Campo(2, Me)

                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        btn_Novo.Enabled = True
                    Else
                        btn_Novo.Enabled = False
                    End If
                    btn_Salvar.Enabled = False
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        btn_Editar.Enabled = True
                    Else
                        btn_Editar.Enabled = False
                    End If
                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()

                    Formata_Campos()

                    ' The screen is read into a fresh snapshot after the fields are formatted, so
                    ' both snapshots use the same formatting.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' History is written only when a previous snapshot with content exists, for
                    ' example after the first Cancel following Novo, where Length is 1, nothing is
                    ' written.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_VEICULOS_NOVOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' The current snapshot becomes the baseline for the next Cancel.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
                End If
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Rotina para Emissão de relatório...."
    Private Sub Relatorio()

        'Carrega o relatório para o objeto.
        Try
            ' The save prompt appears only for users who may alter records and only while
            ' btn_Editar is disabled, which marks the form as in edit mode.
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                'Caso ele tenha alterado o Texto para o botão Salvar alterado....
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The formula is emptied so this call to Centra_Relatorio starts without a formula set
            ' here.
            Ds_Formula_Relatorio = ""

            Call Centra_Relatorio("rel_Materiais_Dados_Adicionais.lay", "RELATÓRIO DADOS ADICIONAIS.", "Relatório de Dados Adicionais - Produtos", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Rotina de Novo Registro"
    ''' <summary>
    ''' Comando 0 means the user asked for a new record and 2 means the data recordset must be
    ''' closed first, while other values go straight to the reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            '##################################################################################
            'Faz o tratamento para o botão NOVO....
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' This returns early while Novo is disabled, so a new record cannot start without
                ' inclusion rights or during editing.
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                'Caso ele tenha alterado o Texto para o botão Salvar alterado....
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' State 1 is the ADODB open state, and the check avoids calling Close on a
                ' recordset that is not open.
                If Tb_DadosAdicionais.State = 1 Then
                    Tb_DadosAdicionais.Close()
                End If
            End If

            ' The form is reset before Controla_Botoes(1) puts it into new-record mode and clears
            ' the snapshots.
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
