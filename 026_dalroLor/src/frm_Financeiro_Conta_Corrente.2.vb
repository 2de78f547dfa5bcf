' Runs the current-account screen of a financial module. It reads the user's rights for this form
' and user from a permissions view into TbPermissoes. It sets the toolbar icons. It switches
' fields and buttons between new, edit and idle modes, and it offers report, cancel and delete
' actions. lbl_Cod.Text marks whether a record is saved: a numeric value means it exists in
' TBL_FINANCEIRO_CONTA_CORRENTE. TbPermissoes must be open before Controla_Botoes, Alterar or
' Relatorio run, since they read its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields. Vetor_Dados_Atual
' and Vetor_Dados_Anterior carry before and after snapshots of the screen for change history.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Financeiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

#Region "Funcoes"
    ''' <summary>
    ''' Leaves its result in TbPermissoes rather than in a return value. It filters the view by this
    ''' form's Name and the current user code. When all three rights are false, it appends a
    ''' read-only suffix to the window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()
            Dim Sql As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor keeps the fetched permission row readable by the other
                ' methods after this call returns.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT * FROM " &
                "DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " &
                "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
            ' The field reads that follow expect this query to have returned a row for this form
            ' and user.
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = vbNullString

            'Caso o usuário não tenha permissão de inclusao, exclusao ou alteraçao, apenas visualizaçao
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            ' A failure is reported through Trata_Erros with the method name. The title and
            ' TbPermissoes are then left as they were.
            Call Trata_Erros(ex.Message & vbNewLine &
                                      "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()

        Try
            ' Icons are picked by position in the shared image list, so reordering that list
            ' changes every button here. The list must hold at least 97 images for index 96, or
            ' the exception is caught below.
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
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                      "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 starts editing, and 4 returns to idle after save, cancel
    ''' or search. Other values only reset the status text. A user with no insert, delete or alter
    ''' right always gets locked fields and disabled buttons, whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Habilita_Campo is called with 2 wherever the save button is also disabled, and
                ' with 1 wherever it is enabled.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 'Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True ' Necessário para saber se cancela ou exclui o cadastro
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)
                        ' ReDim to index 0 leaves arrays of length 1. The Length > 1 check in mode
                        ' 4 then skips writing history on the first save of a new record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        cmb_Ativo.SelectedIndex = 1
                        cmb_FluxoCaixa.SelectedIndex = 1

                        ' The validating handlers run as if focus had left the fields, so company
                        ' and filial details are filled in. The Cancel flag they may set is not
                        ' checked here.
                        Dim Cancela As New CancelEventArgs

                        frm_Principal.st_Status.Text = "Buscando dados da Empresa."
                        Application.DoEvents()
                        txt_Empresa.Text = Codigo_Empresa
                        txt_Empresa_Validating(Me, Cancela)
                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()
                        txt_Filial.Text = Codigo_Filial
                        ' The same Cancela instance is reused, so a cancel set by the company
                        ' check is still set when the filial check runs.
                        txt_Filial_Validating(Me, Cancela)

                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    ' Without the alter right, this branch changes nothing, and the buttons keep
                    ' their current state.
                    Case 3 'Alterar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Call Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    ' Edit is offered only to users with the alter right, and New only to those
                    ' with the insert right. Delete and Cancel are always turned off in this mode.
                    Case 4 '4 Gravar, Cancelar, Pesquisar

                        Call Habilita_Campo(2, Me)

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

                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the screen as it is now, after saving or loading.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when a real previous snapshot exists, meaning
                        ' length above 1. For example, the length-1 array set in mode 1 skips this
                        ' step.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_CONTA_CORRENTE", lbl_Cod.Text,
                                                        Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline, so the next save is compared
                        ' against the screen as it stands now.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                      "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A report needs a saved record. If lbl_Cod is not numeric, it tries Gravar(0) and aborts if
    ''' that still yields no code. If the form is in edit mode (alter right present, edit button
    ''' off), it offers to save first.
    ''' </summary>
    Private Sub Relatorio()

        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0) '0 normal; 1 Novo; 2 Excluir; 3 Alterar
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                   btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0) '0 normal; 1 Novo; 2 Excluir; 3 Alterar
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Call Centra_Relatorio("rel_Conta_Corrente.lay",
                                  "RELAÇÃO DE CONTAS CORRENTES CADASTRADAS.",
                                  "Relatório de Contas Correntes Cadastradas", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                      "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botoes"
    ''' <summary>
    ''' Runs only while the edit button is enabled, so the action respects the mode set by
    ''' Controla_Botoes.
    ''' </summary>
    Private Sub Alterar()

        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)
            ' The DDA layout combo is enabled only when TbUnidade has a non-null NR_LAYOUT_DDA and
            ' the Bacen code is "48" or "80". For example, Bacen "48" with a null layout leaves it
            ' disabled.
            cmbLayoutDDA.Enabled = If(IsDBNull(TbUnidade.Fields("NR_LAYOUT_DDA").Value) = False _
                                       AndAlso
                                       (txt_Bacen.Text = "48" Or
                                        txt_Bacen.Text = "80"), True, False)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                      "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, it reloads the stored data through Localizar using Codigo_Pesquisado.
    ''' For an unsaved one, it clears the screen with Type_Cast and starts a fresh new record.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                      "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Runs only while the delete button is enabled. In new mode that button doubles as cancel for
    ''' an unsaved record.
    ''' </summary>
    Private Sub Excluir()

        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Conta Corrente : " & txt_Conta.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                ' The row is deleted by its primary code taken from lbl_Cod, which was checked to
                ' be numeric just above.
                Call Deleta_Dados("TBL_FINANCEIRO_CONTA_CORRENTE", "(CD_CONTA_CORRENTE = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Both paths, a deleted record and a cancelled new one, end by calling Novo with 2.
            ' The comments beside the Gravar calls list 2 as the Excluir code.
            Call Novo(2)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                      "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


End Class
