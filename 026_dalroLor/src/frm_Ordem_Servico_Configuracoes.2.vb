' Drives the service-order configuration form's toolbar, access rights, printing, edit, cancel and
' delete actions. The permission lookup fills the shared TbPermissoes recordset, and
' Controla_Botoes, Relatorio and the button handlers read its X_INCLUIR, X_ALTERAR and X_EXCLUIR
' flags afterwards, so it must be open before any of them runs. Controla_Botoes switches the form
' between new, edit and saved modes. On save it also compares screen snapshots kept in
' Vetor_Dados_Anterior and Vetor_Dados_Atual to record change history. Alterar, Cancelar and
' Excluir each end by calling back into Controla_Botoes, Localizar or Novo to put the form in a
' consistent state.
Imports ADODB

Partial Public Class frm_Ordem_Servico_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "PERMISSÕES DE USUÁRIOS"
    ''' <summary>
    ''' Opens TbPermissoes on the current user's permission row for this form, keyed by the form's
    ''' Name and the user code, and marks the caption read-only when all three rights are False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim SQL As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is adUseClient in ADODB, so the recordset is held on the client
                ' side.
                .CursorLocation = 3
            End With

            SQL = "SELECT * FROM " & _
                  "DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)

            SQL = String.Empty

            ' The test needs include, delete and alter all False; any single True keeps the
            ' caption unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
#End Region

#Region "CARREGAR IMAGENS NO MENU"
    ''' <summary>
    ''' Icons are taken by fixed position in the main form's shared image list, 0 to 9 in button
    ''' order and 96 for the history button; an index past the list's end raises an exception
    ''' handled below.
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
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CONTROLA BOTÕES MENU E PERMISSÕES"
    ''' <summary>
    ''' Comando 1 prepares a new record, 3 enables editing and 4 resets after a save; any other
    ''' value only updates the status text. A user with no include, delete or alter rights gets the
    ''' same locked state whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Mode 2 of Habilita_Campo goes with Salvar disabled here, and mode 1 with Salvar
                ' enabled.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'INCLUIR
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to one element makes the history check in case
                        ' 4 skip the first save of a new record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.SelectedIndex = 1

                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'EDITAR
                        ' Without alter rights, case 3 leaves every button and field as it was.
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
                    Case 4  'SALVAR 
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

                        '-----------------------------------------------------
                        'HISTORICO ALTERAÇÃO
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when an earlier snapshot exists; after Comando 1
                        ' the previous vector has Length 1, so nothing is recorded.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_ORDEM_SERVICO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The saved snapshot becomes the baseline for the next save's comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        '-----------------------------------------------------
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "RELATÓRIO"
    ''' <summary>
    ''' Makes sure the record is stored before printing: with no numeric code it tries Gravar(0) and
    ''' stops if there is still no code; while editing, it offers to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Gravar(0)
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula filters on the configuration code shown in lbl_Cod.
            Ds_Formula_Relatorio = "{SEL_CONFIGURACOES_ORDEM_SERVICO.CD_CONFIGURACAO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Configuracoes_Compra.lay", "RELAÇÃO DA CONFIGURAÇÃO DE COMPRA.", "Relatório de Configurações de Compra", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "HABILITAR EDIÇÃO REGISTRO"
    Private Sub Alterar()
        Try
            ' Editar is enabled only after a save for users with alter rights, so this guard also
            ' keeps out users without them.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)
            If txt_Empresa.Enabled = True Then
                txt_Empresa.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CANCELAR EDIÇÃO DE CADASTRO"
    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database through Localizar. An unsaved new one
            ' is cleared by Type_Cast and the form goes back to new mode.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EXCLUIR CADASTRO"
    Private Sub Excluir()
        Try
            ' Excluir is enabled only in new or edit mode with the matching rights, so the guard
            ' stops keyboard or other calls outside those states.
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                ' Removes the configuration row by its code before the form is reset below.
                Deleta_Dados("TBL_CONFIGURACOES_ORDEM_SERVICO", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If
            ' Reached both after a delete and after confirming the cancel of an unsaved record;
            ' Novo(2) resets the form in either case.
            Novo(2)
            If txt_Empresa.Enabled = True Then
                txt_Empresa.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
