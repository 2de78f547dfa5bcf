' Handles the entry screen for consumption items of a third-party production order. The permission
' row loaded into TbPermissoes is shared state, and every later step reads it. Controla_Botoes
' uses it to switch the screen between new-entry mode (1), edit mode (3) and idle mode (4), and it
' is called by the editing, cancelling and deleting routines. Idle mode also keeps two snapshots
' of the screen values, so that changes since the last snapshot can be written to history.
Imports ADODB

Partial Public Class frm_Ordem_Producao_Terceiros_Consumo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the permission row for this form's name and the current user into TbPermissoes with a
    ''' client-side cursor, for Controla_Botoes to read later. If the include, delete and alter
    ''' flags are all False, the window title gets a read-only suffix.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status label repaint before the database call blocks the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim Comando_SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
                                            "(DS_NOMEFORM = '" & Me.Name & "') AND " & _
                                            "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPermissoes, Comando_SQL)
                Comando_SQL = String.Empty
                If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Images are picked by position from the main form's shared list, so these indexes
            ' must follow that list's order; index 3 is not used here.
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
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando picks the mode: 1 prepares a new entry, 3 enables editing, and 4 returns to the idle
    ''' state after a save or load. Any other value leaves the controls unchanged.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            ' With no include, delete or alter permission, Comando is ignored: mode 2 is passed to
            ' Habilita_Campo and the four editing buttons are turned off. btn_Cancelar is not
            ' touched in this case.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case Is = 1 'NOVO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Both snapshots are reset to one-element arrays. Because of this, the
                        ' first idle transition after a new entry finds a length of 1 and skips
                        ' the history write.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Produto.Enabled Then txt_Produto.Focus()

                        ' The production item header is filled only when it is blank and the grid
                        ' has rows. Columns 0, 1 and 2 of the current row give the item, the
                        ' product code and the text. For example, code 105 and text X give the
                        ' label "105 - X".
                        If Trim(lbl_Item_Producao.Text) = "" Then
                            If dgv_Produtos_Produzido.RowCount > 0 Then
                                ed_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(0).Value
                                lbl_Cod_Produto_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value
                                lbl_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value & " - " & dgv_Produtos_Produzido.CurrentRow.Cells(2).Value

                            End If
                        End If

                        Call Formata_Campos(False)
                        Call Carrega_Dados_Cabecalho()
                        Call frm_Principal.ErrorProvider.Clear()

                    Case Is = 3 'ALTERAR
                        ' Without alter permission, mode 3 changes nothing, so the screen stays as
                        ' it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Disabling btn_Editar here is what Relatorio later reads as "record
                            ' is being edited".
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case Is = 4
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
                        Call frm_Principal.ErrorProvider.Clear()


                        ' The current screen values are captured. History is written only when a
                        ' previous snapshot of more than one element exists, which means a record
                        ' was loaded or saved before. The assignment after it makes both variables
                        ' refer to the same array until the next capture replaces
                        ' Vetor_Dados_Atual.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' A record with no numeric ID is saved first. If the ID is still not numeric
            ' afterwards, the save did not produce one, and the report is skipped.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' A user with alter permission whose edit button is disabled is in edit mode, so
                ' they are asked whether to save pending changes. Style 36 is question (32) plus
                ' Yes/No (4).
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter is built from ed_Entrada.Text as written in the field, so the
            ' field must hold a numeric entry code for the formula to be valid.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_ENTRADA} = " & ed_Entrada.Text
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' Editing is blocked when the parent order form shows status 2. CDbl raises on
            ' non-numeric text, and that exception is routed to Trata_Erros.
            If CDbl(frm_Ordem_Producao_Terceiros.ed_Status.Text) = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & frm_Ordem_Producao_Terceiros.lbl_Cod.Text & " FINALIZADA OU FATURADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If Not btn_Editar.Enabled Then Exit Sub
            ' The entry date is checked against the allowed window for changes before edit mode is
            ' entered.
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Produto.Enabled Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved record (numeric ID) is reloaded from the database by item code, which
            ' discards any edits. An unsaved one is cleared and returned to new-entry mode.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(ed_Item.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' The button's state acts as the guard, so that the permission rules set in
            ' Controla_Botoes also apply to keyboard or menu calls.
            If Not btn_Excluir.Enabled Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                ' A row is identified by entry, item and produced item together. Each part goes
                ' through CLng, so non-numeric text raises before the delete is issued.
                Call Deleta_Dados("TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", "(CD_ENTRADA = " & CLng(ed_Entrada.Text) & ") AND " & _
                                                                          "(CD_ITEM = " & CLng(ed_Item.Text) & ") AND " & _
                                                                          "(CD_ITEM_PRODUZIDO = " & CLng(ed_Item_Producao.Text) & ")")
                ' Linha_Atual is moved back one position to account for the removed row before the
                ' item list is refreshed.
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Both the delete path and the cancel path recalculate totals and reset the form
            ' through Novo(2).
            Call Carrega_Totais_Itens()
            Call Novo(2)
            If txt_Produto.Enabled Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
