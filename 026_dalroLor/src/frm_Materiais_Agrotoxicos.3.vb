' Manages the agrochemical data of one material record on this form, gating every action on the
' user's permission row. The permission query fills TbPermissoes, and Controla_Botoes, Relatorio
' and the other actions later read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags. A numeric
' ed_Produto marks a record that is already saved; any other text marks a new, unsaved one.
' Vetor_Dados_Anterior and Vetor_Dados_Atual hold screen snapshots: mode 1 resets them, and mode 4
' compares them to write change history before the current snapshot becomes the new baseline.
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Materiais_Agrotoxicos
    Inherits System.Windows.Forms.Form

#Region " Declaracoes "

#End Region

#Region " Funcoes "

    ''' <summary>
    ''' Obtem as permissoes de acesso do usuario conectado para este formulario.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
            End With

            Dim SQlw As String

            ' Filters the permissions view by this form's name and the connected user's code; the
            ' flags are then read from the current row of the opened recordset.
            SQlw = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = " & "'" & Me.Name & "')" &
                   " AND " & "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQlw)

            SQlw = String.Empty

            '-- Ajusta os campos de controle de permissoes de acesso do usuario ao formulario. 
            If TbPermissoes!X_INCLUIR = False And
                 TbPermissoes!X_EXCLUIR = False And
                 TbPermissoes!X_ALTERAR = False Then

                ' The title suffix is added only when all three flags are False, meaning the user
                ' may only view records.
                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                                   Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Carrega as Imagens da Barra de Menus.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            ' Every index used below must exist in the main form's image list; an index out of
            ' range raises an error that goes to the handler, and the buttons after it keep no
            ' image.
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
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                                   Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Inibe ou Libera os Botoes de Controles em função da permissao de acesso
    ''' concedida ao usuário.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With no insert, delete or alter right, the four editing buttons are disabled
            ' whatever Comando is. Habilita_Campo gets 2 here and in mode 4, and gets 1 wherever
            ' saving is enabled.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' Only modes 1 (new record), 3 (edit) and 4 (browse after load or save) act. Any
                ' other value changes nothing but the status text.
                Select Case Comando
                    Case 1
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resizing to one element makes Length equal 1, so the next mode 4 call
                        ' skips the history write and only stores a baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_NrRisco.Enabled = True Then txt_NrRisco.Focus()
                        ' Clearing ed_Produto marks the screen as unsaved, which Relatorio,
                        ' Cancelar and Excluir check with IsNumeric.
                        ed_Produto.Text = ""
                        Call Formata_Campos()
                        Call frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without the alter right, mode 3 leaves every button and field as it was.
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
                    Case 4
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
                        Call frm_Principal.ErrorProvider.Clear()

                        ' Captures the current screen values so they can be compared with the
                        ' previous snapshot.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' When mode 4 follows mode 1, Anterior still has length 1, so nothing is
                        ' written. A later mode 4 call passes both snapshots, keyed by
                        ' ed_CodMaterial, to record what changed.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me,
                                                        "TBL_MATERIAIS_AGROTOXICOS",
                                                        Me.ed_CodMaterial.Text,
                                                        Vetor_Dados_Atual,
                                                        Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                                       "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                                       Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Gera o Relatório de Agrotóxicos.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' An unsaved record is saved first. If ed_Produto is still not numeric, the save did
            ' not complete, and the report is skipped because there is no material code to filter
            ' on.
            If IsNumeric(ed_Produto.Text) = False Then
                Call Gravar(0)
                If IsNumeric(ed_Produto.Text) = False Then Exit Sub
            ElseIf TbPermissoes!X_ALTERAR = True Then
                ' A disabled edit button means editing is in progress, so a user with the alter
                ' right is offered a save before printing.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", _
                           vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula limits the output to the material whose code is in
            ' ed_CodMaterial.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_AGROTOXICOS.CD_MATERIAL} = " & ed_CodMaterial.Text

            Call Centra_Relatorio("rel_Materiais_Agrotoxicos.lay", "DADOS DE AGROTOXICOS.", "Relatório de Agrotóxicos", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                                   Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Libera a edição dos Dados de Agrotóxicos.
    ''' </summary>
    Private Sub Alterar()

        Try

            ' Makes the action do nothing when the edit button is disabled, whatever triggered it.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)
            If txt_NrRisco.Enabled = True Then txt_NrRisco.Focus()
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                                   Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rotina que cancela o cadastro em criacao ou em edição.
    ''' </summary>
    Private Sub Cancelar()

        Try

            ' A saved record is reloaded through Localizar using Codigo_Pesquisado, which discards
            ' unsaved edits. An unsaved one is reset by Type_Cast and returned to new-record mode.
            If IsNumeric(ed_Produto.Text) = True Then
                Codigo_Pesquisado = CLng(ed_Produto.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                                  Me.Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Exclui cadastro de Agrotóxicos do Material.
    ''' </summary>
    Private Sub Excluir()

        Try

            ' Deletion is refused when the button is disabled, so the permission and mode rules of
            ' Controla_Botoes also hold for other callers.
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A saved record is deleted from TBL_MATERIAIS_AGROTOXICOS by its CD_MATERIAL after
            ' confirmation. Otherwise only discarding the unsaved entry is confirmed.
            If IsNumeric(ed_Produto.Text) = True Then

                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item : " & _
                                 ed_Material.Text & "?", _
                                 vbYesNo + vbQuestion + vbDefaultButton2, _
                                 My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                Call Deleta_Dados("TBL_MATERIAIS_AGROTOXICOS", "(CD_MATERIAL = " + ed_CodMaterial.Text + ")")

            Else

                If MsgBox("Cancelar Cadastro?", _
                              vbYesNo + vbQuestion + vbDefaultButton2, _
                              My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' Both the delete path and the discard path end by preparing the screen for a new
            ' entry.
            Call Novo(2)
            If txt_NrRisco.Enabled = True Then txt_NrRisco.Focus()
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                                          "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                                          Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
