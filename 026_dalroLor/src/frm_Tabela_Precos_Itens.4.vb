' Handles the record actions of a price-table item form: printing, entering edit mode, cancelling,
' deleting and saving the item shown. Gravar validates the fields, writes them through the ADODB
' recordset TbTabela_PrecosItens, reloads the item through Localizar and refreshes the totals, and
' Relatorio calls it before printing. The methods share state: lbl_ID becomes numeric once the
' item is stored, ed_Tabela and ed_Item form its key, Codigo_Pesquisado names the item Localizar
' reloads, and Linha_Atual tracks the current row. Each method catches its own exceptions and
' hands them to Trata_Erros with its method name.
Partial Public Class frm_Tabela_Precos_Itens
    Inherits System.Windows.Forms.Form

#Region "RELATÓRIO"
    Private Sub Relatorio()
        Try
            ' An item without a numeric ID has never been stored, so it is saved first; if
            ' validation stops the save, lbl_ID stays non-numeric and the report is not opened.
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(Me.lbl_ID.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            Me.st_Status.Text = "Aguarde... Configurando Relatório."
            ' DoEvents lets the status text repaint before the slower report setup runs.
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter selects by price table only, so the report covers every item of the
            ' table. For example, ed_Tabela "15" yields "{SEL_TABELA_PRECOS.CD_TABELA_PRECO} =
            ' 15", and a non-numeric value throws into the handler.
            Ds_Formula_Relatorio = "{SEL_TABELA_PRECOS.CD_TABELA_PRECO} = " & CLng(Me.ed_Tabela.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)

            Centra_Relatorio("rel_Tabela_Preco_Itens.lay", "DADOS DA TABELA DE PREÇO.", "Relatório de Tabela de Preços", New Opcoes_Relatorio(True, True), "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "ALTERAÇÃO"
    Private Sub Alterar()
        Try
            ' Nothing happens unless the Editar button is enabled, so callers follow the same
            ' button state as the user.
            If Me.btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If Me.txt_Produto.Enabled = True Then
                Me.txt_Produto.Focus()
            End If

            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CANCELAR"
    Private Sub Cancelar()
        Try
            ' A stored item is restored by reloading it from the database by its item number. An
            ' unsaved one has nothing to reload, so the form is cleared and the buttons go back to
            ' state 1.
            If IsNumeric(Me.lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(Me.ed_Item.Text)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EXCLUIR"
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then Exit Sub

            Me.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_ID.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item : " & Me.lbl_Produto.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)

                ' The row is removed by its composite key of table and item. Both values pass
                ' through CLng, so only numbers reach the SQL text.
                Deleta_Dados("TBL_TABELA_PRECOS_ITENS", "(CD_TABELA_PRECO = " & CLng(Me.ed_Tabela.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ") AND (CD_ITEM = " & CLng(Me.ed_Item.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")")

                ' The grid position is moved back one row because the deleted row is gone, before
                ' the item list is refreshed.
                Linha_Atual = Linha_Atual - 1
                Atualiza_Item()
            Else
                ' An unsaved item has nothing in the database, so confirming only discards the
                ' entry and then runs the same cleanup.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Both paths then recompute the cost and totals and prepare a blank item with Novo(2).
            Valida_Custo()

            Carrega_Totais_Itens()

            Novo(2)

            If Me.txt_Produto.Enabled = True Then
                Me.txt_Produto.Focus()
            End If

            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "GRAVAR"
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Me.btn_Salvar.Enabled = False Then Exit Sub

            ' Outside file import, a TAB keystroke moves focus off the field being edited before
            ' validation.
            If ValidaExisteItensAImportarArquivo() = False Then
                SendKeys.Send("{TAB}")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check only marks its control, and Verifica_ErrorProvider then decides
            ' whether to stop, so every error is flagged at once. A non-numeric txt_VlUnitario
            ' makes CDbl throw into the handler.
            If Not IsNumeric(Me.txt_Produto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(Me.txt_VlUnitario.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlUnitario, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim TbQuery As String = ""
            With TbTabela_PrecosItens
                ' The recordset is opened only when closed, and the table-0 filter gives an empty,
                ' editable set. An existing item gets no AddNew, so its fields are written to the
                ' recordset's current row.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    TbQuery = "SELECT * FROM DBO.TBL_TABELA_PRECOS_ITENS WHERE (CD_TABELA_PRECO = 0)"
                    ' A dynamic cursor with pessimistic locking allows AddNew and Update on the
                    ' open set.
                    .Open(TbQuery, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    TbQuery = String.Empty
                End If

                If Not IsNumeric(Me.lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_TABELA_PRECO").Value = Me.ed_Tabela.Text
                .Fields("CD_ITEM").Value = Me.ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = Me.txt_Produto.Text
                .Fields("DS_MATERIAL").Value = Me.lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = Me.lbl_Unidade.Text
                .Fields("VL_UNITARIO").Value = CDbl(Me.txt_VlUnitario.Text)
                .Fields("VL_CUSTO").Value = CDbl(Me.ed_VlCusto.Text)
                .Fields("VL_MARGEM").Value = CDbl(Me.txt_VlMargem.Text)
                .Fields("VL_BASE_TABELA").Value = CDbl(Me.txt_VlBase_Tabela.Text)
                .Fields("PR_COMISSAO").Value = CDbl(Me.txt_PrComissao.Text)
                .Fields("PR_LUCRO_ESTIMADO").Value = CDbl(Me.txt_PrLucroEstimado.Text)
                .Fields("PR_LUCRO_MINIMO_ESTIMADO").Value = CDbl(Me.txt_PrLucroMinimoEstimado.Text)
                .Fields("VL_MINIMO").Value = CDbl(Me.txt_VlMinimo_Tabela.Text)
                ' Optional codes are stored as NULL, not as text, when the box is not numeric; the
                ' descriptions below do the same when blank.
                If IsNumeric(Me.txt_FrPagto.Text) Then
                    .Fields("CD_FORMA_PAGAMENTO").Value = Me.txt_FrPagto.Text
                Else
                    .Fields("CD_FORMA_PAGAMENTO").Value = System.DBNull.Value
                End If
                If IsNumeric(Me.txt_Carteira.Text) Then
                    .Fields("CD_CARTEIRA").Value = Me.txt_Carteira.Text
                Else
                    .Fields("CD_CARTEIRA").Value = System.DBNull.Value
                End If
                If IsNumeric(Me.txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = Me.txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = System.DBNull.Value
                End If
                If Trim(Me.txt_Desconto_Adicional.Text) <> "" Then
                    .Fields("DS_DESCONTO_ADICIONAL").Value = Me.txt_Desconto_Adicional.Text
                Else
                    .Fields("DS_DESCONTO_ADICIONAL").Value = System.DBNull.Value
                End If
                If Trim(Me.txt_Desconto_Promocional.Text) <> "" Then
                    .Fields("DS_DESCONTO_PROMOCIONAL").Value = Me.txt_Desconto_Promocional.Text
                Else
                    .Fields("DS_DESCONTO_PROMOCIONAL").Value = System.DBNull.Value
                End If
                ' The update stamp comes from Busca_DataHora_Servidor(4), not from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            ' Non-blank discount texts are kept in Desconto_Adicional and Desconto_Promocional; a
            ' blank box leaves the earlier value in place.
            If Trim(Me.txt_Desconto_Adicional.Text) <> "" Then Desconto_Adicional = Me.txt_Desconto_Adicional.Text

            If Trim(Me.txt_Desconto_Promocional.Text) <> "" Then Desconto_Promocional = Me.txt_Desconto_Promocional.Text

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new item takes its ID from the table's identity value, and both branches then
            ' reload the item through Localizar so the form shows what was stored.
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Me.lbl_ID.Text = CStr(Busca_Identity("TBL_TABELA_PRECOS_ITENS"))
                Codigo_Pesquisado = CLng(Me.ed_Item.Text)
                Localizar()
            Else
                Codigo_Pesquisado = CLng(Me.ed_Item.Text)
                Localizar()
            End If

            Carrega_Totais_Itens()

            If ValidaExisteItensAImportarArquivo() = False Then
                ' When X_Novo_Registro_Item is set, the key mapped to Cd_Novo is sent so that a
                ' new item is started.
                If X_Novo_Registro_Item Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            ' During file import, the saved product is passed to
            ' ValidaAjusteManualItemImportadoArquivo.
            If _importarItensArquivo = True Then
                ValidaAjusteManualItemImportadoArquivo(Me.txt_Produto.Text)
            End If

            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any failure cancels the pending edit on the recordset, so the next Gravar does not
            ' start from a half-written row.
            Me.TbTabela_PrecosItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
