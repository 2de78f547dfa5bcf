' Drives the NF-e configuration screen's toolbar and record actions for the current user. A
' permissions recordset is read for this form and user, and its three flags (include, delete,
' alter) decide which buttons and fields Controla_Botoes enables for command codes 1 (new), 3
' (edit) and 4 (after save). The menu actions Relatorio, Alterar, Cancelar and Excluir treat a
' numeric lbl_Cod.Text as a stored record and anything else as an unsaved new one. TbPermissoes
' must be open before Controla_Botoes or Relatorio read its fields. The two string arrays hold
' before and after snapshots of the screen, used to record changes on save.
Imports ADODB

Partial Public Class frm_NFe_Configuracoes
    Inherits System.Windows.Forms.Form

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmb_ImprimirBoleto As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_Versao As System.Windows.Forms.ComboBox
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmb_Recepcao_Eventos As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbHabilitaNotaTecnica As System.Windows.Forms.ComboBox

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
    '''''''''''''''''''''''''''''''''' Variáveis De Controle De Rotinas ''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
    Private TbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Screen snapshots: Anterior is the baseline from the last save, Atual is the state being
    ''' saved now. A length of 1 marks a fresh new record with no baseline.
    ''' </summary>
    Private Vetor_Dados_Atual() As String
    Private Vetor_Dados_Anterior() As String
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 

#Region "Rotinas De Controle"

    ''' <summary>
    ''' Binds the permissions recordset to the shared connection, opens it for this form and user,
    ''' and flags the title as read-only when the user has none of the three write rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            'Variavel de Controle de Permissoes do Usuarios'
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is ADO's adUseClient, a client-side cursor.
                .CursorLocation = 3
            End With
            ' The permission row is keyed by the form's runtime Name, so renaming the form changes
            ' which row is found. The user code is concatenated unquoted as a number.
            Dim Consulta_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" & _
                                         " WHERE (DS_NOMEFORM = '" & Me.Name & "')" & _
                                         " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Consulta_Sql)

            Consulta_Sql = String.Empty

            ' Read-only only when all three flags are False. For example, Incluir False, Excluir
            ' False and Alterar True leaves the title unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False _
                And TbPermissoes.Fields("X_EXCLUIR").Value = False _
                And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch Ex As Exception
            ' The error text carries the current method's name so Trata_Erros can report where it
            ' failed.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Points the toolbar's image list and each button image at fixed positions in the main form's
    ''' shared image list: 0 to 9 follow the button order, and 96 is the history button.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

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

            ' If the shared list has fewer than 97 images, this index throws, the Catch reports
            ' it, and this button keeps no image.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas do Menu"

    ''' <summary>
    ''' Sets the toolbar and field state for a command: 1 new, 3 edit, 4 after save. Any other value
    ''' only updates the status text. When the user has no write flag at all, the read-only branch
    ''' applies whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False _
                And TbPermissoes.Fields("X_EXCLUIR").Value = False _
                And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Throughout, Habilita_Campo(1) is paired with enabling Salvar and
                ' Habilita_Campo(2) with disabling it.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1   'Botão Novo'

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir stays enabled on a new record. On an unsaved record it acts
                            ' as "cancel registration", not as a delete.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots shrink to one element, so the Length > 1 test in case 4
                        ' skips the change history on the first save of a new record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' A new record starts with the second option of the boleto combo selected.
                        cmb_ImprimirBoleto.SelectedIndex = 1
                        frm_Principal.ErrorProvider.Clear()

                    ' Without the alter right nothing changes, and the buttons keep their previous
                    ' state.
                    Case 3   'Botão Alterar'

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

                    Case 4   'Grava registro'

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

                        ' Captures the screen as saved, to compare with the previous baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when a real baseline exists. After Novo the
                        ' baseline has length 1, so the first save writes nothing. A later save
                        ' compares against the snapshot from the previous save.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_NFE_CONFIGURACOES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The array just saved becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Prints the current record. An unsaved record is saved first, and printing stops if it still
    ''' has no numeric code. A record being edited (Editar disabled) offers a save first, but only
    ''' to users with the alter right.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Not btn_Editar.Enabled Then 'Quer dizer que está em edição
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then 'Salva antes de imprimir
                        Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print-settings form is shown before the report is built.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter is the configuration code. By here lbl_Cod.Text has passed
            ' IsNumeric on every path that reaches it.
            Ds_Formula_Relatorio = "{SEL_NFE_CONFIGURACOES.CD_CONFIGURACAO} = " & lbl_Cod.Text
            Centra_Relatorio("rel_ConfiguracaoNFe.lay", "RELAÇÃO DE CONFIGURAÇÕES DE NF-e.", "Relatório de Configurações NF-e", Nothing, "", 0)


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless Editar is enabled, so callers rely on the toolbar state for permission
    ''' and mode checks.
    ''' </summary>
    Private Sub Alterar()
        Try

            If Not btn_Editar.Enabled Then
                Exit Sub
            End If

            Controla_Botoes(3)

            ' Focus is moved only when the field is enabled, since Controla_Botoes(3) may have
            ' left the fields disabled.
            If txt_Filial.Enabled Then
                txt_Filial.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. A stored record is reloaded through Localizar, while an unsaved one is
    ''' cleared by Type_Cast and the form returns to new-record state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                ' Localizar uses the shared Codigo_Pesquisado, so it must be set to this record's
                ' code first.
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the stored record by CD_CONFIGURACAO after confirmation, or abandons an unsaved one.
    ''' Either way the form then goes through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try


            If Not btn_Excluir.Enabled Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' vbDefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Configuração : " & txt_Filial.Text & "?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Loading_Inicia(False)
                Deleta_Dados("TBL_NFE_CONFIGURACOES", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Reached after a confirmed delete or an abandoned new record. Either No answer
            ' returns earlier.
            Novo(2)

            If txt_Filial.Enabled Then
                txt_Filial.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region


End Class
