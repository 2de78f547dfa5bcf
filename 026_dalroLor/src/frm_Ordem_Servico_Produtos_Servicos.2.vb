' Handles the permission lookup, toolbar images, edit-state switching and printing for the
' service-order products and services form. Permission flags are read into the TbPermissoes
' recordset, and Controla_Botoes and Relatorio then read from it, so that recordset must be open
' before either runs. Controla_Botoes moves the form between new, edit and saved states. It copies
' the linked-product fields from the grid and, on save, compares screen snapshots to record
' changes. Relatorio saves the record when needed, then opens the report filtered by the order
' number.
Imports ADODB

Partial Public Class frm_Ordem_Servico_Produtos_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads this user's permission row for this form into TbPermissoes and marks the window title
    ''' read-only when no include, delete or alter flag is set.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            Dim Ds_Sql As String = ""
            With Me.TbPermissoes
                .ActiveConnection = CnBanco
                ' Connection and cursor location are configured before Abrir_RecordSet opens the
                ' recordset, because ADO only accepts these settings while it is closed.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Filters on the form's Name and the logged-in user's code, so the row returned
            ' belongs to this form and this user.
            Ds_Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, Ds_Sql)

            Ds_Sql = String.Empty
            ' This is the same read-only test that Controla_Botoes uses to lock the whole form.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Text = Text + " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            ' Errors are passed to Trata_Erros with the routine's name, as in every routine here.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()
        '-----------------------------------------------------------
        'Carrega as imagens do Menu de Btns'
        '-----------------------------------------------------------
        Try
            ' Each image is taken by position from the shared list on the main form; position 3 is
            ' not used here, and the history button takes position 96.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Serie.Image = frm_Principal.img_Menus.Images(10)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the state: 1 for new, 3 for edit, 4 for after save; any other value only
    ''' updates the status text. A user with no include, delete or alter permission is locked down
    ''' whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                ' Habilita_Campo is called with 2 in the denied branches and with 1 where editing
                ' is allowed.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    'NOVO'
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
                        Call Configura_Campos(Me)
                        ' Resetting both snapshots to one-element arrays means the first save
                        ' after New finds Vetor_Dados_Anterior.Length = 1 and skips change
                        ' logging.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Produto.Enabled = True Then txt_Produto.Focus()

                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()

                        ' The RowCount guard means CurrentRow is only read when the linked-product
                        ' grid has rows; the three fields mirror the selected row.
                        If dgv_Produtos_Vinculado.RowCount > 0 Then
                            ed_Item_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value
                            ed_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_MATERIAL_VINCULADO").Value
                            lbl_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("DS_MATERIAL_VINCULADO").Value
                        End If

                        frm_Principal.ErrorProvider.Clear()
                    'EDITAR'
                    Case 3
                        ' Without alter permission nothing is changed, so the buttons keep their
                        ' current state.
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    'SALVAR'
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
                        ' After a save, delete and cancel stay off until Controla_Botoes is called
                        ' again with new or edit.
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        If dgv_Produtos_Vinculado.RowCount > 0 Then
                            ed_Item_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value
                            ed_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_MATERIAL_VINCULADO").Value
                            lbl_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("DS_MATERIAL_VINCULADO").Value
                        End If

                        dgv_Detalhamento.Enabled = True
                        dgv_Produtos_Vinculado.Enabled = True
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the screen after saving. It is compared with the
                        ' previous snapshot and written against TBL_ORDEM_SERVICO_ITENS_SERVICO,
                        ' keyed by lbl_ID, only when the previous snapshot has more than one
                        ' element, for example after an earlier save but not straight after New.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_SERVICO_ITENS_SERVICO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        ' The current snapshot becomes the baseline that the next save is compared
                        ' against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try

            ' A non-numeric lbl_ID means the record has no ID yet, so it is saved first; if it is
            ' still non-numeric afterwards, the save did not complete and no report is opened.
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes!X_ALTERAR = True Then
                ' Editar is disabled while the form is in new or edit mode (see Controla_Botoes),
                ' so there may be unsaved changes and the user is asked whether to save them.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter limits the report to the order number in ed_Ordem and is stored in the
            ' shared Ds_Formula_Relatorio before Centra_Relatorio is called.
            Ds_Formula_Relatorio = "{SEL_ORDEM_SERVICO_ITENS_SERVICO.CD_ORDEM} = " & ed_Ordem.Text
            Call Centra_Relatorio("rel_Ordem_Servico_Materia_Prima.lay", "MATÉRIA PRIMA - ORDEM DE SERVIÇO", "Relatório das Matéria Prima Ordem de Serviço.", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
End Class
