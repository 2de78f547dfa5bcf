' Manages permissions and toolbar state for the requisition settings form. Get_Permissao_User_OLD
' loads the current user's permission row for this form into TbPermissoes and marks the title
' read-only when no write flag is set. Carrega_Imagens copies toolbar icons from the main form's
' shared image list. Controla_Botoes reads the same TbPermissoes row, so it must be opened first.
' On cancel or save it also snapshots the screen and passes before and after values to
' Grava_Vetor_Dados_Tela.
Imports ADODB
Imports Microsoft.VisualBasic.CallType
Imports System.Reflection
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Requisicao_Configuracoes
    Inherits System.Windows.Forms.Form

#Region " Declaração de Variáveis Privadas "
#End Region


#Region " Declaração de Métodos Privados "

    Private Function Get_Permissao_User_OLD() As Byte

        Try
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With Me.TbPermissoes
                ' A client-side cursor is set on the recordset before Abrir_RecordSet runs the
                ' query into it.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter uses the form's Name and the logged user's code, so the flags read below
            ' come from the row the recordset is positioned on after opening.
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                "WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                                "AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' The title gets the read-only suffix only when all three flags are False; for
            ' example, X_INCLUIR True with the other two False leaves the title unchanged.
            If Me.TbPermissoes.Fields("X_INCLUIR").Value = False And Me.TbPermissoes.Fields("X_EXCLUIR").Value = False And Me.TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function
    Private Sub Carrega_Imagens()
        Try
            ' Indices 0 to 9 fill the standard toolbar buttons and 96 the history button; a
            ' missing index throws, goes to Trata_Erros, and leaves the remaining buttons without
            ' icons.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 starts an insert, 3 an edit, and 4 a cancel or save; any other value only updates
    ''' the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            System.Windows.Forms.Application.DoEvents()

            ' With no write flag set, this branch overrides every Comando: fields are locked and
            ' the editing buttons disabled.
            If Me.TbPermissoes.Fields("X_INCLUIR").Value = False And Me.TbPermissoes.Fields("X_EXCLUIR").Value = False And Me.TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'INCLUSÃO
                        If Me.TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots are shrunk to one element so the Length > 1 test below
                        ' skips the change log for a brand-new record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'ALTERAÇÃO
                        ' Without X_ALTERAR, nothing here changes, so the buttons keep their
                        ' previous state.
                        If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            If Me.TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True
                        End If
                    Case 4 'CANCELAR/GRAVAR
                        Call Habilita_Campo(2, Me)

                        If Me.TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The current screen values are captured after the fields are locked,
                        ' whether the action was a cancel or a save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' After an insert, Anterior has length 1, so nothing is logged. After a
                        ' later edit, both arrays hold full snapshots and the differences are
                        ' passed on.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_REQUISICAO", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next edit's
                        ' comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            ' The status returns to Pronto only if no exception was raised.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
