' Runs the edit cycle for one item of a stock-count entry: include, edit, cancel, delete, save and
' print. Controla_Botoes is the shared state machine; the other routines call it or depend on the
' button states it sets. Gravar writes the item through an ADODB recordset, reloads it with
' Localizar and refreshes the grid. For products that need serial numbers, Gravar then keeps the
' user in the serial-number form until enough numbers exist, or deletes the item. The form-level
' arrays Vetor_Dados_Anterior and Vetor_Dados_Atual carry the before and after field snapshots
' used for the change log.
Imports ADODB
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.ContagemEstoque
Imports Mivorio.Empresarial.Negocios.Estoque

Partial Public Class frm_Materiais_Contagem_Estoque_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets field and button states for a mode: 1 starts a new item, 3 edits the current one, and 4
    ''' is the state after a save. Any other value matches no case, but the lot check at the end
    ''' still runs.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the include, delete or alter permissions gets mode 2 and every
            ' editing button disabled, whatever Comando asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 'Incluir

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else

                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element makes
                        ' Vetor_Dados_Anterior.Length equal 1, so the first save of a new item
                        ' skips the change log.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ed_NrEstoque_Atual.Text = 0
                        ed_NrQuantidade.Text = 0

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Produto.Enabled Then
                            txt_Produto.Focus()
                        End If

                        ' Clears the conversion factor so a unit conversion from the previous item
                        ' is not carried into the new one.
                        Nr_Fator_Conversao = 0

                        Formata_Campos()
                        Carrega_Dados_Cabecalho()

                        ' Lot fields are editable only when lot control is switched on (value 1);
                        ' Gravar's lot-required check depends on txt_Lote.Enabled set here.
                        If Usa_Controle_por_Lote = 1 Then
                            txt_Lote.Enabled = True
                            lbl_Lote.Enabled = True
                            btn_Lote.Enabled = True
                        Else
                            txt_Lote.Enabled = False
                            lbl_Lote.Enabled = False
                            btn_Lote.Enabled = False
                        End If

                        ' The warehouse fields need both the global warehouse setting and the
                        ' user-level permission; if either is off, all four controls are disabled.
                        If Usa_Controle_por_Almoxarifado = 1 Then
                            If X_Permitir_Usuario_Almoxarifado Then
                                txt_Almoxarifado.Enabled = True
                                lbl_Almoxarifado.Enabled = True
                                btn_Almoxarifado.Enabled = True
                                label_Almoxarifado.Enabled = True
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                label_Almoxarifado.Enabled = False
                            End If
                        Else
                            txt_Almoxarifado.Enabled = False
                            lbl_Almoxarifado.Enabled = False
                            btn_Almoxarifado.Enabled = False
                            label_Almoxarifado.Enabled = False
                        End If

                        ' Pre-fills the default warehouse only when its code is numeric, so an
                        ' empty default leaves the field as it is.
                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If

                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission this case changes nothing, and the form keeps its
                    ' current read-only state.
                    Case 3 'Alterar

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

                            If Usa_Controle_por_Lote = 1 Then
                                txt_Lote.Enabled = True
                                lbl_Lote.Enabled = True
                                btn_Lote.Enabled = True
                            Else
                                txt_Lote.Enabled = False
                                lbl_Lote.Enabled = False
                                btn_Lote.Enabled = False
                            End If

                            If Usa_Controle_por_Almoxarifado = 1 Then
                                If X_Permitir_Usuario_Almoxarifado Then
                                    txt_Almoxarifado.Enabled = True
                                    lbl_Almoxarifado.Enabled = True
                                    btn_Almoxarifado.Enabled = True
                                    label_Almoxarifado.Enabled = True
                                Else
                                    txt_Almoxarifado.Enabled = False
                                    lbl_Almoxarifado.Enabled = False
                                    btn_Almoxarifado.Enabled = False
                                    label_Almoxarifado.Enabled = False
                                End If
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                label_Almoxarifado.Enabled = False
                            End If
                        End If

                    ' After a save, Novo and Editar follow the include and alter permissions,
                    ' while Salvar, Excluir and Cancelar are turned off until a new mode starts.
                    Case 4 'Salvar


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

                        ' Adds the converted quantity to the conversion label only when a
                        ' conversion unit code is present.
                        If IsNumeric(txt_Unidade_Conversao.Text) Then lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text

                        frm_Principal.ErrorProvider.Clear()

                        'Buscando dados atuais para gravar log de alteração-----------------------------------
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A length above 1 means an earlier load filled the snapshot, so the
                        ' differences between the old and new screen values are logged for this
                        ' item's ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline, so the next save logs only
                        ' changes made after this one.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' Runs after every mode, including the permission-denied path, so lot-field
            ' availability also depends on the product's own lot setting.
            _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, label_Lote, txt_Lote, lbl_Lote, btn_Lote, False)

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)


        End Try

    End Sub
    ''' <summary>
    ''' Opens the print setup for the current launch. If the item has no ID yet, it tries to save it
    ''' first and stops if the save does not produce one.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            Else
                ' A disabled Editar button together with alter permission means the form is in
                ' edit mode, so the user is asked whether to save pending changes before printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report selection formula filters on the launch code, so every item of the launch
            ' is printed, not only the current one.
            Ds_Formula_Relatorio = "{SEL_REQUISICAO.CD_LANCAMENTO} = " & ed_Lancamento.Text

            Call Centra_Relatorio("rel_Requisicao.lay", "REQUISIÇÃO", "Relatório das Requisições.")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)


        End Try

    End Sub
    ''' <summary>
    ''' Switches to edit mode, unless the parent launch is finalized or the form is not in a state
    ''' where editing is offered.
    ''' </summary>
    Private Sub Alterar()

        Try

            ' Status 2 on the parent form's header marks the launch as finalized, and items of a
            ' finalized launch may not be changed.
            If frm_Materiais_Contagem_Estoque.ed_Status.Text = 2 Then
                MsgBox("Atenção... LANÇAMENTO ATUAL JÁ FINALIZADO!" & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Editar's enabled state, set by Controla_Botoes, also serves as the guard when this
            ' routine is reached in other ways.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)


        End Try

    End Sub
    ''' <summary>
    ''' Discards unsaved edits. A saved item is reloaded from the database by its item number; an
    ''' unsaved one is reset to a blank include state.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text

                Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub
    ''' <summary>
    ''' Deletes the current saved item, or only abandons an unsaved one after confirmation, then
    ''' reloads the grid and starts a new item.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A numeric lbl_ID means the item exists in the database; otherwise only the screen
            ' entry is dropped.
            If IsNumeric(lbl_ID.Text) Then

                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Loading_Inicia(False)

                ' Serial numbers for the item are deleted before the item row itself, matched on
                ' launch, item and material.
                Call Deleta_Dados("TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE",
                                         $"CD_LANCAMENTO = {CInt(ed_Lancamento.Text)} And CD_ITEM_CONTAGEM_ESTOQUE = {CInt(ed_Item.Text)} And CD_MATERIAL = {CLng(txt_Produto.Text)}")

                Call Deleta_Dados("TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS",
                                         "(CD_LANCAMENTO = " & CInt(ed_Lancamento.Text) & ")" &
                                         " And (CD_ITEM = " & CInt(ed_Item.Text) & ")")

                ' Moves the grid position back one row, since the deleted item's row is gone.
                Linha_Atual -= 1

                Call Atualiza_Item()

                txt_DescCampo = Nothing
            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' Both paths, the real delete and the abandoned new entry, end with a refreshed grid
            ' and a new blank item.
            Carrega_Grid_Itens()

            Call Novo(2)

            If txt_Produto.Enabled Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub
    ''' <summary>
    ''' Validates the screen, writes the item through TbRequisicaoItens, reloads it and enforces
    ''' serial-number entry. Comando is not read in this routine.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moves focus off the current field with a simulated Tab keystroke before the
            ' required-field checks run.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(txt_Produto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If txt_Lote.Enabled = True Then
                If Not IsNumeric(txt_Lote.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Can flag txt_Produto in the error provider when the same material is already in the
            ' grid; the check below then stops the save like any other validation error.
            Call Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, False)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbRequisicaoItens

                Dim Ds_Sql As String

                ' If the recordset is closed, it is opened on a filter that matches launch 0, just
                ' to get a writable recordset of this table; 2, 2 are ADO's dynamic cursor and
                ' pessimistic lock.
                If .State = 0 Then
                    Ds_Sql = "SELECT * FROM DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS WHERE (CD_LANCAMENTO = 0)"
                    .Open(Ds_Sql, , 2, 2)
                    Ds_Sql = String.Empty
                End If

                ' A new item gets a new row, its creating user, and the next item number within
                ' the header's launch; an existing item updates the recordset's current row.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS", "CD_LANCAMENTO = " & CInt(frm_Materiais_Contagem_Estoque.lbl_Cod.Text))
                End If

                .Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                ' Optional codes and the note are stored as NULL when blank or non-numeric rather
                ' than as empty text or zero.
                If IsNumeric(txt_Lote.Text) Then .Fields("CD_LOTE").Value = txt_Lote.Text Else .Fields("CD_LOTE").Value = System.DBNull.Value
                If IsNumeric(txt_Almoxarifado.Text) Then .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text Else .Fields("CD_ALMOXARIFADO").Value = System.DBNull.Value
                If IsNumeric(txt_Unidade_Conversao.Text) Then .Fields("CD_UNIDADE_CONVERSAO").Value = txt_Unidade_Conversao.Text Else .Fields("CD_UNIDADE_CONVERSAO").Value = System.DBNull.Value
                If Trim(txt_OBS.Text) <> "" Then .Fields("DS_OBS").Value = txt_OBS.Text Else .Fields("DS_OBS").Value = System.DBNull.Value
                ' CDbl fails on blank or non-numeric quantity or cost text; the exception lands in
                ' the Catch block, which cancels the pending update.
                .Fields("NR_QUANTIDADE_CONVERTIDA").Value = CDbl(lbl_NrQuantidade_Convertida.Text)
                .Fields("NR_QUANTIDADE_CONTAGEM").Value = CDbl(txt_NrQuantidade_Contagem.Text)
                .Fields("NR_QUANTIDADE_ESTOQUE").Value = CDbl(ed_NrQuantidade.Text)
                .Fields("NR_ESTOQUE_ATUAL").Value = CDbl(ed_NrEstoque_Atual.Text)
                .Fields("VL_CUSTO").Value = CDbl(txt_VlCusto.Text)
                ' The timestamp comes from the database server, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor()
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new item receives its database identity in lbl_ID; both branches then reload the
            ' saved item by its item number so the screen reflects what was written.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS")
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Grid_Itens()

            ' Serial-number handling applies only to products under that control that have no
            ' serial numbers for this launch, product and item.
            If ValidarProdutoControleArmamento(txt_Produto.Text) AndAlso
               RetornarNumeroSerie(ed_Lancamento.Text, txt_Produto.Text, ed_Item.Text).Count = 0 Then

                MsgBox("Produto com controle de número de série. Necessário informá-lo.", vbExclamation + vbOKOnly, My.Application.Info.Title)

                frm_Nome = Me.Name

                Centra_Detalhamento(frm_Contagem_Estoque_Itens_Numero_Serie, 1)

                ' Keeps asking until the serial count reaches the quantity difference; for
                ' example, stock 10 and count 7 require 3 numbers.
                While RetornarNumeroSerie(ed_Lancamento.Text, txt_Produto.Text, ed_Item.Text).Count <
                        RetornarQuantidadeSerieNecessaria()

                    If MsgBox($"Para o produto {txt_Produto.Text}, é obrigatório o preenchimento total dos números de série. Deseja inseri-lo?",
                           MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                           My.Application.Info.Title) = DialogResult.Yes Then

                        Centra_Detalhamento(frm_Contagem_Estoque_Itens_Numero_Serie, 1)

                    Else

                        ' Declining removes the serial numbers and the item just saved, so a
                        ' controlled product is never left with an incomplete serial list.
                        _contexto.ExecutarComando($"DELETE FROM TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE WHERE CD_LANCAMENTO = {CInt(ed_Lancamento.Text)} AND CD_ITEM_CONTAGEM_ESTOQUE = {CInt(ed_Item.Text)} AND CD_MATERIAL = {CLng(txt_Produto.Text)}")
                        _contexto.ExecutarComando($"DELETE FROM TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS WHERE CD_LANCAMENTO = {CInt(ed_Lancamento.Text)} AND CD_ITEM = {CInt(ed_Item.Text)} AND CD_MATERIAL = {CLng(txt_Produto.Text)}")

                        Carrega_Grid_Itens()

                        ' Exit While is required here because the loop condition could still be
                        ' true after the item is deleted.
                        Novo(0)
                        Exit While

                    End If

                End While

                ' Also reached after the delete path above; the IsNumeric guard skips the note
                ' update when the product field no longer holds a number.
                If IsNumeric(txt_Produto.Text) Then _
                    AdicionarNumerosSerieObservacaoItem(
                        RetornarNumeroSerie(ed_Lancamento.Text, txt_Produto.Text, ed_Item.Text),
                        CInt(ed_Lancamento.Text),
                        CInt(ed_Item.Text))

            End If

            ' When the setting for automatic new items is on, the key bound to the Novo command is
            ' sent, which starts the next item right away.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' CancelUpdate is called only when the recordset is open and on a record, so a failure
            ' before Open or on an empty recordset does not raise a second error here.
            If TbRequisicaoItens.State <> 0 AndAlso Not TbRequisicaoItens.BOF AndAlso Not TbRequisicaoItens.EOF Then TbRequisicaoItens.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Returns how many serial numbers the item needs: the absolute difference between current
    ''' stock and counted quantity, with the screen text converted by the subtraction.
    ''' </summary>
    Private Function RetornarQuantidadeSerieNecessaria() As Decimal

        Dim estoqueAtual = ed_NrEstoque_Atual.Text
        Dim contagem = txt_NrQuantidade_Contagem.Text

        ' A difference of zero returns 0, so the loop in Gravar ends at once when stock and count
        ' agree; for example, stock 5 and count 8 gives 3, stock 8 and count 5 also gives 3.
        If (estoqueAtual - contagem = 0) Then Return estoqueAtual - contagem

        Return Math.Abs(estoqueAtual - contagem)

    End Function

    ''' <summary>
    ''' Adds the item's serial numbers to its note, both on screen and in the database row for the
    ''' given launch and item; an empty list changes nothing.
    ''' </summary>
    Private Sub AdicionarNumerosSerieObservacaoItem(quantidadeNumeroSerieInformada As List(Of Mivorio.Empresarial.BD.Tabelas.Estoque.ContagemEstoque.ContagemEstoqueItemNumeroSerie), codigoNota As Int32, codigoItem As Int32)

        If quantidadeNumeroSerieInformada.Count > 0 Then
            ' Numbers are joined with ", " after a space following the existing note; for example,
            ' note "Caixa" with A1 and B2 becomes "Caixa A1, B2".
            txt_OBS.Text = String.Format("{0} {1}", txt_OBS.Text, String.Join(", ", quantidadeNumeroSerieInformada.Select(Function(d) d.NumeroDsSerie)))
            ' The combined note is cut to its first 500 characters before it is written.
            If Len(txt_OBS.Text) > 500 Then txt_OBS.Text = txt_OBS.Text.Substring(0, 500)

            ' Single quotes in the note are doubled so that the text stays inside the SQL string
            ' literal.
            _contexto.ExecutarComando($"UPDATE TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS SET DS_OBS = '{txt_OBS.Text.Replace("'", "''")}' WHERE CD_LANCAMENTO = {codigoNota} AND CD_ITEM = {codigoItem}")
        End If

    End Sub

End Class
