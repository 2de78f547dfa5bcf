' Runs the item-entry form of a service order. It sets the button images, switches the toolbar and
' fields between new, edit and view states, and carries out the edit, cancel, delete and print
' actions for one item. Button state depends on the X_INCLUIR, X_ALTERAR and X_EXCLUIR fields of
' TbPermissoes and on the status text of the service order form. Controla_Botoes is the central
' state switch, and Alterar and Cancelar call it. Values that belong to the order are read from
' whichever parent form opened this one, chosen by comparing frm_Chamou_Item with that form's
' name.
Imports System.Data.SqlClient
Imports CrystalDecisions.[Shared]
Imports ADODB
Imports MRG.Controls.UI
Imports System.Drawing.Imaging
Imports AutoMapper
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contratos
Imports System.Reflection

Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies icons from the main form's shared image list into the toolbar buttons by fixed index.
    ''' Index 10 is used twice, so btn_Serie and btn_Detalhamento show the same image. If an index
    ''' is past the end of the list, the Item call throws. The Catch then reports it, and the
    ''' buttons after that point keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            'Carrega as Imagens para os Botões de Comando.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Serie.Image = frm_Principal.img_Menus.Images.Item(10)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            btn_Custos.Image = frm_Principal.img_Menus.Images.Item(69)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the toolbar and fields into a state chosen by Comando: 1 resets for a new item, 3
    ''' enters editing, and 4 returns to viewing and records changes. When the user has none of the
    ''' include, delete or alter permissions, Comando is ignored and the form is forced read-only.
    ''' Any exception, including CDbl on a non-numeric status text, ends in the Catch, and the
    ''' status bar then keeps its "Aguarde" text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents repaints the status bar before the work that follows runs on the UI thread.
            System.Windows.Forms.Application.DoEvents()

            ' This read-only branch is taken only when all three permissions are False. If any one
            ' of them is True, the Select below runs instead.
            If (TbPermissoes.Fields.Item("X_INCLUIR").Value = False And
                TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And
                TbPermissoes.Fields.Item("X_ALTERAR").Value = False) Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Excluir.Enabled = False

                ' Editar stays as it is only when the status text of the simplified order form
                ' parses to 7. For example, an empty status disables Editar, "3" disables it, and
                ' "7" leaves it unchanged. OrElse keeps CDbl from running on an empty string.
                If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) _
                   OrElse CDbl(frm_Ordem_Servico_Simplificado.ed_Status.Text) <> 7 Then
                    btn_Editar.Enabled = False
                End If

            Else
                Select Case Comando
                    'Novo/Cancelar/Salvar.

                    Case 1

                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)

                        ' Both snapshots shrink to one element. The next Comando 4 pass then sees
                        ' Length 1 and only stores a fresh snapshot, without writing a change
                        ' record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' Clears the promotion state left by the previous item so that a new item
                        ' starts with no promotion message or discount limit.
                        X_Produto_Promocao = False
                        Promocao = Nothing
                        Ds_Mensagem_Promocao = ""

                        lbl_Tabela_Preco.Text = ""
                        lbl_Tabela_Preco_Nome.Text = ""
                        Cod_Tabela_Preco_Validar = ""

                        btn_Novo.Enabled = False
                        If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) _
                           OrElse CDbl(frm_Ordem_Servico_Simplificado.ed_Status.Text) <> 7 Then
                            btn_Editar.Enabled = False
                        End If
                        btn_Cancelar.Enabled = True

                        If txt_Produto.Enabled Then
                            txt_Produto.Focus()
                        End If

                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False

                        ' The foreign-currency unit price is enabled if either parent form's
                        ' txt_Moeda holds a number. Both forms are checked no matter which one
                        ' opened this form.
                        If IsNumeric(frm_Ordem_Servico.txt_Moeda.Text) = True Or IsNumeric(frm_Ordem_Servico_Simplificado.txt_Moeda.Text) = True Then
                            txt_Vl_Unitario_Moeda.Enabled = True
                            Label_Vl_Unitario_Moeda.Enabled = True
                        Else
                            txt_Vl_Unitario_Moeda.Enabled = False
                            Label_Vl_Unitario_Moeda.Enabled = False
                        End If

                        ' The two currency columns of the grid follow the enabled state of the
                        ' currency field, so they are shown only when a currency is set.
                        If txt_Vl_Unitario_Moeda.Enabled = False Then
                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                        Else
                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                        End If

                        ' The field formatting and the header data are reloaded after the reset,
                        ' so the new item starts from the order's current header values.
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        Call frm_Principal.ErrorProvider.Clear()

                    ' Edit mode is entered only when the simplified form's status is not 7 and the
                    ' user may alter. Otherwise nothing in this case changes. Excluir is enabled
                    ' separately, by the delete permission.
                    Case 3

                        If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) _
                           OrElse CDbl(frm_Ordem_Servico_Simplificado.ed_Status.Text) <> 7 Then
                            If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                                Call Habilita_Campo(1, Me)
                                btn_Salvar.Enabled = True

                                btn_Editar.Enabled = False
                                Call Configura_Campos(Me)

                                If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                                    btn_Excluir.Enabled = True
                                Else
                                    btn_Excluir.Enabled = False
                                End If

                                btn_Cancelar.Enabled = True

                                If IsNumeric(frm_Ordem_Servico.txt_Moeda.Text) = True Or IsNumeric(frm_Ordem_Servico_Simplificado.txt_Moeda.Text) = True Then
                                    txt_Vl_Unitario_Moeda.Enabled = True
                                    Label_Vl_Unitario_Moeda.Enabled = True
                                Else
                                    txt_Vl_Unitario_Moeda.Enabled = False
                                    Label_Vl_Unitario_Moeda.Enabled = False
                                End If

                                If txt_Vl_Unitario_Moeda.Enabled = False Then
                                    dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                                    dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                                Else
                                    dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                                    dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                                End If

                            End If
                        End If

                    ' Returns to view state. Novo follows the include permission, and Editar
                    ' follows the alter permission unless the simplified form's status is 7. The
                    ' promotion lookup runs again for the saved product, and the screen snapshot
                    ' is compared for the change history.
                    Case 4

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False

                        If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) _
                           OrElse CDbl(frm_Ordem_Servico_Simplificado.ed_Status.Text) <> 7 Then
                            If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                                btn_Editar.Enabled = True
                            Else
                                btn_Editar.Enabled = False
                            End If
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        Call frm_Principal.ErrorProvider.Clear()

                        ' Exactly one of these two calls runs, depending on which form opened this
                        ' one. Each passes that form's payment method and emission date. If
                        ' frm_Chamou_Item matches neither name, no promotion lookup happens.
                        If frm_Chamou_Item = "frm_Ordem_Servico" Then
                            Call Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Ordem_Servico.txt_FrPagto.Text, frm_Ordem_Servico.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, False, Promocao)
                        End If
                        If frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" Then
                            Call Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Ordem_Servico_Simplificado.txt_FrPagto.Text, frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, False, Promocao)
                        End If

                        ' Takes a snapshot of the current screen values. The change record for
                        ' TBL_ORDEM_SERVICO_ITENS is written only when a previous snapshot with
                        ' more than one element exists, which is not the case right after a reset
                        ' by Comando 1.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me,
                                                    "TBL_ORDEM_SERVICO_ITENS",
                                                    lbl_ID.Text,
                                                    Vetor_Dados_Atual,
                                                    Vetor_Dados_Anterior)
                        End If

                        ' Both variables now refer to the same array, since arrays are reference
                        ' types. The next Comando 4 pass compares against this snapshot.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

                ' Runs after every case, so the per-user flag always has the last word on
                ' txt_VlUnitario, whatever the case did to it.
                HabilitarValorUnitario()
            End If

            ' The lot check runs in both the read-only and the normal branch, so the lot controls
            ' always reflect the current product.
            _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, Label8, txtLote, lbl_Lote, btnLote, False)

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the unit-price field only when the logged-in user's record allows changing the value
    ''' on service orders.
    ''' </summary>
    Private Sub HabilitarValorUnitario()
        If ObterPermissaoValorUnitarioUsuario() Then
            txt_VlUnitario.Enabled = True
        Else
            txt_VlUnitario.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reads X_ALTERA_VALOR_ORDEM_SERVICO from TBL_USUARIOS for Codigo_Usuario. The query text is
    ''' built by formatting the code into it.
    ''' </summary>
    Private Function ObterPermissaoValorUnitarioUsuario() As Boolean
        Return retornarValorConsulta(Of Boolean)(String.Format("SELECT X_ALTERA_VALOR_ORDEM_SERVICO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Codigo_Usuario), False, False)
    End Function

    ''' <summary>
    ''' Prints the order. An item that has never been saved is saved first, and an item being edited
    ''' can be saved after the user confirms.
    ''' </summary>
    Private Sub Relatorio()
        Try

            ' When lbl_ID is still non-numeric after Gravar, the save did not produce an ID, and
            ' printing stops.
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) _
                   OrElse CDbl(frm_Ordem_Servico_Simplificado.ed_Status.Text) <> 7 Then
                    ' Editar being disabled while the user has alter permission means the form is
                    ' in edit mode, so the user is asked whether to save the pending changes
                    ' before printing.
                    If TbPermissoes.Fields.Item("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report selection formula filters on the order number in ed_Ordem.
            ' Centra_Relatorio reads it through Variaveis.Ds_Formula_Relatorio.
            Variaveis.Ds_Formula_Relatorio = "{SEL_ORDEM_SERVICO.CD_ORDEM} = " & ed_Ordem.Text

            Call Centra_Relatorio("rel_NotaFiscal_Entrada.lay", "DADOS DA NOTA FISCAL DE ENTRADA.", "Relatório de Nota Fiscal de Entrada", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to edit mode only after several checks pass in order: the permission by situation,
    ''' the status of the calling form, the state of the Editar button, and the allowed number of
    ''' days since the record was created. The first check that fails ends the method.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not ValidarEdicaoPermissaoSituacao("ALTERAR") Then
                Exit Sub
            End If

            ' For the calling form, the messages mark status "2" as a concluded or finalized order
            ' and "7" as a grouped order. Neither may be altered.
            If frm_Chamou_Item = "frm_Ordem_Servico" Then
                If frm_Ordem_Servico.ed_Status.Text = "2" Then
                    MsgBox("Não é Possível Alterar uma Ordem de Serviço Concluída/Finalizada.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                ElseIf frm_Ordem_Servico.ed_Status.Text = "7" Then
                    MsgBox("Não é Possível Alterar uma Ordem de Serviço Agrupada.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            If frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" Then
                If frm_Ordem_Servico_Simplificado.ed_Status.Text = "2" Then
                    MsgBox("Não é Possível Alterar uma Ordem de Serviço Concluída/Finalizada.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                ElseIf frm_Ordem_Servico_Simplificado.ed_Status.Text = "7" Then
                    MsgBox("Não é Possível Alterar uma Ordem de Serviço Agrupada.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                End If
            End If


            ' When the simplified form's status is not 7, a disabled Editar also blocks editing.
            ' This matches the rule Controla_Botoes uses to disable the button.
            If String.IsNullOrWhiteSpace(frm_Ordem_Servico_Simplificado.ed_Status.Text) _
               OrElse CDbl(frm_Ordem_Servico_Simplificado.ed_Status.Text) <> 7 Then
                If (btn_Editar.Enabled = False) Then
                    Exit Sub
                End If
            End If


            ' Checks the creation date in ed_DtCadastro against the day limit for changes. When it
            ' returns False, no edit state is entered.
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If txt_Produto.Enabled Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved item (numeric lbl_ID), cancelling reloads it from the database by its item
    ''' number. For an unsaved item, the fields are reset by Type_Cast and the form goes back to the
    ''' new-item state.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current item and its dependent rows. It then renumbers the items, refreshes the
    ''' agenda, payments and totals, and finally leaves the form ready for a new item. For an
    ''' unsaved item, the same cleanup runs after the user confirms the cancellation.
    ''' </summary>
    Private Sub Excluir()
        Try

            ' The Excluir button state acts as the permission gate, so a call from a shortcut
            ' cannot bypass what Controla_Botoes set.
            If Not btn_Excluir.Enabled Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' Every delete filter below concatenates these values into SQL, so the order and
                ' item numbers must be numeric before anything is removed.
                If Not IsNumeric(ed_Ordem.Text) OrElse Not IsNumeric(ed_Item.Text) Then
                    Exit Sub
                End If

                ' DefaultButton2 makes "No" the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item de Entrada : " & lbl_Produto.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' Atualiza_Registro_D4 runs before the rows are removed, while the item still
                ' exists.
                Call Atualiza_Registro_D4(ed_Ordem.Text, ed_Item.Text, "ORDEM_SERVICO_ITEM", IsNumeric(ed_Item.Text), 2)
                ' The serial numbers tied to the item are removed before the item row itself. The
                ' linked raw-material rows are removed only when the product code is numeric,
                ' because it is part of their filter.
                Call Deleta_Dados("TBL_ORDEM_SERVICO_NUMEROS_SERIE", "(CD_ORDEM = " & ed_Ordem.Text & ") AND (CD_ITEM_ORDEM = " & ed_Item.Text & ")")
                Call Deleta_Dados("TBL_ORDEM_SERVICO_ITENS", "(CD_ORDEM = " & ed_Ordem.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")")
                If IsNumeric(txt_Produto.Text) Then
                    Call Deleta_Dados("TBL_ORDEM_SERVICO_MATERIA_PRIMA", "(CD_ITEM_VINCULADO = " & ed_Item.Text & ") AND (CD_MATERIAL_VINCULADO = " & txt_Produto.Text & ") AND (CD_ORDEM = " & ed_Ordem.Text & ")")
                End If
                ' Linha_Atual is decreased before Atualiza_Item, so the renumbering starts from
                ' one line fewer.
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()

                ' Agenda entries are per product and per item only when this option is on, so they
                ' are deleted and renumbered only in that case.
                If X_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega Then
                    If IsNumeric(txt_Produto.Text) Then
                        Call Deleta_Dados("TBL_AGENDA_COMPROMISSOS", "(CD_ORDEM_SERVICO = " & ed_Ordem.Text & ") AND (CD_MATERIAL = " & txt_Produto.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")")
                    End If
                    Call Atualiza_Item_Agenda()
                End If

                ' Payments are regenerated and recalculated after the item is gone, so their
                ' values no longer include the deleted item.
                Call GerarPagamentoAutomaticamente()
                Call RecalcularPagamentos()

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' This runs for both the deletion and the cancellation of an unsaved item: totals are
            ' refreshed and the form is reset with Novo(2).
            Call Carrega_Totais_Itens()
            Call Novo(2)


            If txt_Produto.Enabled Then
                txt_Produto.Focus()
            End If


            ' GravarMD5 runs last for both the order table and the items table, after every delete
            ' and recalculation, and only when an order number is present.
            If IsNumeric(ed_Ordem.Text) Then
                GravarMD5($"CD_ORDEM = {ed_Ordem.Text}", "TBL_ORDEM_SERVICO", "")
                GravarMD5($"CD_ORDEM = {ed_Ordem.Text}", "TBL_ORDEM_SERVICO_ITENS", "")
            End If


            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills lbl_Desconto_especial with the special-condition discount for the entity in
    ''' ed_Fornecedor and the product in txt_Produto. It first picks a payment method, then searches
    ''' the condition table from the most specific level (product) to the least specific
    ''' (entity-wide).
    ''' </summary>
    Private Sub Get_lbl_Desconto_Condicao_Especial()
        Dim rst As ADODB.Recordset = Nothing
        Try

            lbl_Desconto_especial.Text = ""

            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            If Not IsNumeric(ed_Fornecedor.Text) Then Exit Sub

            Dim Cd_Forma_Pagamento As String = ""

            ' Takes the payment method from whichever parent form opened this one. It stays empty
            ' when frm_Chamou_Item matches neither form.
            If frm_Chamou_Item = "frm_Ordem_Servico" Then
                Cd_Forma_Pagamento = frm_Ordem_Servico.txt_FrPagto.Text
            End If
            If frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" Then
                Cd_Forma_Pagamento = frm_Ordem_Servico_Simplificado.txt_FrPagto.Text
            End If

            Dim Cd_Forma_Pagamento_tbl_Entidades_Condicoes_Especiais As String = ""
            ' A general condition marked X_GERAL_CONDICAO_ESPECIAL = 1 takes priority. Its payment
            ' method is used even when it differs from the one on the order.
            Cd_Forma_Pagamento_tbl_Entidades_Condicoes_Especiais = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & ed_Fornecedor.Text & " AND X_GERAL_CONDICAO_ESPECIAL = 1", "", "")

            ' Without a general condition, the order's own payment method is used, but only if the
            ' entity has a condition registered for that method.
            If IsNumeric(Cd_Forma_Pagamento_tbl_Entidades_Condicoes_Especiais) = False AndAlso IsNumeric(Cd_Forma_Pagamento) Then
                Cd_Forma_Pagamento_tbl_Entidades_Condicoes_Especiais = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & ed_Fornecedor.Text & ") AND (CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento & ")", "", "")
            End If

            ' Without a payment method from either lookup there is no condition to search, so the
            ' label stays empty.
            If IsNumeric(Cd_Forma_Pagamento_tbl_Entidades_Condicoes_Especiais) = False Then Exit Sub

            rst = New ADODB.Recordset
            Dim ssql As String

            With rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' First level: a condition for this exact product.
                ssql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & ed_Fornecedor.Text & ") AND (CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento_tbl_Entidades_Condicoes_Especiais & ") AND (CD_MATERIAL = " & txt_Produto.Text & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                     Me.Name,
                                     0,
                                     rst,
                                     ssql)
                ssql = String.Empty

                ' When no level matches, lbl_Desconto_especial stays empty.
                If .RecordCount > 0 Then

                    lbl_Desconto_especial.Text = .Fields.Item("PR_DESCONTO").Value

                Else

                    st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                    System.Windows.Forms.Application.DoEvents()

                    ' Second level: the product's subgroup from TBL_MATERIAIS. The recordset is
                    ' closed before it is reopened with the new query.
                    Dim cdSubGrupo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                    If IsNumeric(cdSubGrupo) Then

                        If .State = CInt(ObjectStateEnum.adStateOpen) Then .Close()

                        ssql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & ed_Fornecedor.Text & ") AND (CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento_tbl_Entidades_Condicoes_Especiais & ") AND (CD_SUBGRUPO = " & cdSubGrupo & ")"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                             Me.Name,
                                             0,
                                             rst,
                                             ssql)
                        ssql = String.Empty

                    End If
                        ' AndAlso skips RecordCount when there is no subgroup, so a non-numeric
                        ' subgroup goes straight to the third level.
                        If IsNumeric(cdSubGrupo) AndAlso .RecordCount > 0 Then

                            lbl_Desconto_especial.Text = .Fields.Item("PR_DESCONTO").Value

                        Else

                            If .State = CInt(ObjectStateEnum.adStateOpen) Then .Close()

                            ' Third level: an entity-wide condition that names neither a subgroup
                            ' nor a product. It applies when neither of the narrower levels
                            ' matched.
                            ssql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & ed_Fornecedor.Text & ") AND (CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento_tbl_Entidades_Condicoes_Especiais & ")  AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"

                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                 Me.Name,
                                                 0,
                                                 rst,
                                                 ssql)

                            If .RecordCount > 0 Then

                                lbl_Desconto_especial.Text = .Fields.Item("PR_DESCONTO").Value

                            End If
                        End If
                End If

                ' The recordset is closed and released on the normal path. The Catch closes it
                ' only while its State is 1 (adStateOpen).
                .Close()
            End With

            rst = Nothing

            ' The fields are formatted again after the label changes, so the discount is shown in
            ' the form's usual number format.
            Call Formata_Campos()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            If rst IsNot Nothing AndAlso rst.State = 1 Then rst.Close()
            Call Trata_Erros(Ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

End Class
