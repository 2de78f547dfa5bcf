' Drives the toolbar and edit lifecycle of a form that records items consumed by a production
' order. Controla_Botoes is the central state switch. Commands 1 (new), 3 (edit) and 4 (after
' save) decide which buttons and fields are enabled from the TbPermissoes permission record, and
' command 4 also snapshots the screen for change history. Alterar, Cancelar and Excluir check the
' parent order's status, button state and the user's confirmation first. They then reuse
' Controla_Botoes, Localizar, Novo and the lot-availability helpers to return the screen to a
' consistent state. Lot fields follow the product typed, via ConfiguraCamposLote and _loteServico.
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Utilitarios
Partial Public Class frm_Ordem_Producao_Consumo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigns toolbar images by position from the main form's shared image list, so each index
    ''' depends on the order of images in frm_Principal.img_Menus. Any failure, such as an index
    ''' beyond the list, is reported through Trata_Erros instead of being thrown.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Ficha_Tecnica.Image = frm_Principal.img_Menus.Images(36)
            btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Dados_Importacao.Image = frm_Principal.img_Menus.Images(10)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects a screen state: 1 prepares a new record, 3 enters editing and 4 locks the
    ''' screen after a save. Any other value only updates the status text. A user with none of the
    ''' include, delete or alter rights ends up with all fields disabled and the edit buttons off,
    ''' whatever the command.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the rest of the work runs on the UI
            ' thread.
            Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    Case 1 ' Novo

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' On an unsaved record Excluir asks whether to cancel the entry rather
                            ' than delete anything, which is why delete is enabled for a new
                            ' record.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to one element makes the Length > 1 test in
                        ' command 4 fail. As a result, the first save of a new record writes no
                        ' change history.
                        ReDim Vetor_Dados_Atual(0 To 0)
                        ReDim Vetor_Dados_Anterior(0 To 0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Produto.Enabled Then txt_Produto.Focus()

                        ' Lot fields follow the product code. On a new record with txt_Produto
                        ' still empty, the check runs for product 0.
                        ConfiguraCamposLote()

                        ' Warehouse fields are editable only when warehouse control equals 1 and
                        ' the user may choose a warehouse; in every other case they stay disabled.
                        ' The default warehouse below can still fill them in either case.
                        If Usa_Controle_por_Almoxarifado = 1 Then
                            If X_Permitir_Usuario_Almoxarifado Then
                                txt_Almoxarifado.Enabled = True
                                lbl_Almoxarifado.Enabled = True
                                btn_Almoxarifado.Enabled = True
                                lab_Almoxarifado.Enabled = True
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                lab_Almoxarifado.Enabled = False
                            End If
                        Else
                            txt_Almoxarifado.Enabled = False
                            lbl_Almoxarifado.Enabled = False
                            btn_Almoxarifado.Enabled = False
                            lab_Almoxarifado.Enabled = False
                        End If


                        ' The default warehouse is applied only when its code is numeric, so a
                        ' blank default leaves the fields as they are.
                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If

                        ed_NrQuantidade_FT.Text = 0
                        ed_VlCusto_Medio.Text = 0
                        ed_VlCustoFT.Text = 0

                        ' When no production item is chosen yet and the produced-products grid has
                        ' rows, the grid's current row supplies it. Column 0 gives the item
                        ' number, column 1 the product code, and columns 1 and 2 are joined for
                        ' the label, e.g. code 15 and description X give "15 - X".
                        If Trim(lbl_Item_Producao.Text) = "" AndAlso dgv_Produtos_Produzido.RowCount > 0 Then
                            ed_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(0).Value
                            lbl_Cod_Produto_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value
                            lbl_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells(1).Value & " - " & dgv_Produtos_Produzido.CurrentRow.Cells(2).Value
                        End If


                        Formata_Campos(False)
                        Carrega_Dados_Cabecalho()

                        ' The item number is cleared so the previous record's item does not carry
                        ' into the new one.
                        ed_Item.Text = ""
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ' Alterar

                        ' Without alter permission, command 3 leaves every button and field
                        ' untouched.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            ' While editing, delete depends on its own permission, independent of
                            ' the alter right that opened the edit.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                            ConfiguraCamposLote()

                            If Usa_Controle_por_Almoxarifado = 1 Then
                                If X_Permitir_Usuario_Almoxarifado Then
                                    txt_Almoxarifado.Enabled = True
                                    lbl_Almoxarifado.Enabled = True
                                    btn_Almoxarifado.Enabled = True
                                    lab_Almoxarifado.Enabled = True
                                Else
                                    txt_Almoxarifado.Enabled = False
                                    lbl_Almoxarifado.Enabled = False
                                    btn_Almoxarifado.Enabled = False
                                    lab_Almoxarifado.Enabled = False
                                End If
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                lab_Almoxarifado.Enabled = False
                            End If

                        End If

                    Case 4 ' Salvar

                        ' After a save, the screen returns to read-only. Novo and Editar are
                        ' re-enabled only for users holding the matching rights.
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

                        ' The current screen values are captured. History is written against
                        ' lbl_ID only when the previous snapshot holds more than one element,
                        ' meaning it was not just reset by command 1. The current snapshot then
                        ' becomes the baseline for the next save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_PRODUCAO_CONSUMO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ConfiguraCamposLote()

        Dim intProduto As Integer
        ' TryParse leaves 0 when the text is empty or not numeric, so the lot check then runs for
        ' product 0.
        Integer.TryParse(txt_Produto.Text, intProduto)

        If _loteServico.UsaControleLote(intProduto) Then
            txt_Lote.Enabled = True
            lbl_Lote.Enabled = True
            btn_Lote.Enabled = True
            lkb_Lote.Enabled = True
        Else
            txt_Lote.Enabled = False
            lbl_Lote.Enabled = False
            btn_Lote.Enabled = False
            lkb_Lote.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' An unsaved record (non-numeric ID) is saved first, and the report is abandoned if that save
    ''' still leaves no ID. A saved record that is being edited (edit button disabled) is saved only
    ''' when the user has alter permission and answers Yes.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report's selection formula filters on the entry code from ed_Entrada,
            ' concatenated as text.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_ENTRADA} = " & ed_Entrada.Text

            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' Editing is refused outright when the parent production order form shows status 2.
            ' Otherwise it proceeds only if the edit button is enabled and
            ' Verifica_Dias_Alterar_Dados accepts the registration date.
            If frm_Ordem_Producao.ed_Status.Text = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & frm_Ordem_Producao.lbl_Cod.Text & " FINALIZADA OU FATURADA." & Chr(13) &
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            Else
                If Not btn_Editar.Enabled Then Exit Sub
                If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then
                    Exit Sub
                End If
            End If

            ' LotesIndisponiveis is refreshed for this entry before the fields are unlocked for
            ' editing.
            CarregarLotesQuantidadeIndisponivel(Me.ed_Entrada.Text, "TBL_ORDEM_PRODUCAO_CONSUMO", LotesIndisponiveis)

            Call Controla_Botoes(3)
            If txt_Produto.Enabled Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved record is reloaded through Localizar, with ed_Item as the search key, which
            ' discards unsaved edits. An unsaved one is cleared by Type_Cast and put back into the
            ' new-record state.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            Dim Item As Integer
            ' The product code is parsed before the branch because the lot recheck after both
            ' branches needs it. A blank product gives 0.
            Integer.TryParse(txt_Produto.Text, Item)

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                ' The user must also confirm the removal of distributed costs; declining stops the
                ' deletion before anything is removed.
                If Not Confirma_Exclusao_Custos_Desdobramentos() Then Exit Sub
                Loading_Inicia(False)

                Dim CodEntrada As Long
                Dim CodItem As Long
                Dim CodItemProduzido As Long
                Long.TryParse(ed_Entrada.Text, CodEntrada)
                Long.TryParse(ed_Item.Text, CodItem)
                Long.TryParse(ed_Item_Producao.Text, CodItemProduzido)

                ' Serial numbers go first, then the consumption row matched on entry, item and
                ' produced item. Next, the distributed costs for the whole entry (CD_LANCAMENTO
                ' equal to the entry code) are removed, not only this item's. Blank fields parse
                ' to 0 and produce conditions on 0.
                Call Deleta_Dados("TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE", "CD_ENTRADA = " & CodEntrada & " AND CD_ITEM_NF = " & CodItem)
                Call Deleta_Dados("TBL_ORDEM_PRODUCAO_CONSUMO", "(CD_ENTRADA = " & CodEntrada & ") AND (CD_ITEM = " & CodItem & ") AND (CD_ITEM_PRODUZIDO = " & CodItemProduzido & ")")
                Call Deleta_Dados("DBO.TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & CodEntrada)

                ' The shared row position moves back one to account for the removed row before
                ' Atualiza_Item refreshes the item list.
                Linha_Atual = Linha_Atual - 1

                Call Atualiza_Item()

                ' The unavailable lots are reloaded after deletion so that the recheck below sees
                ' the current consumption.
                CarregarLotesQuantidadeIndisponivel(Me.ed_Entrada.Text, "TBL_ORDEM_PRODUCAO_CONSUMO", LotesIndisponiveis)
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            ' The lot recheck runs only for lot-controlled products when an automatic lot search
            ' mode other than Nenhum is configured. Clearing loteIndisponivel before calling
            ' VerificarDisponibilidadeLote releases lots that are no longer used.
            If _loteServico.UsaControleLote(Item) AndAlso _loteServico.ObterTipoBuscaLoteAutomatica <> TipoBuscaAutomaticaLote.Nenhum Then
                'Limpando todos os lotes disponíveis que não foram utilizados
                loteIndisponivel = ""
                VerificarDisponibilidadeLote(CInt(ed_Entrada.Text))
            End If

            ' Totals are recalculated before Novo(2) resets the screen, so they reflect the
            ' deletion or cancellation.
            Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Produto.Enabled Then txt_Produto.Focus()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
