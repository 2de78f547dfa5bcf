' Reprices every item of the budget shown on the form, maps function keys to form actions,
' releases the form's recordsets on close, and loads permissions and settings when the form first
' appears. Both repricing routines follow the same path: refuse an empty, invoiced, merged or
' zero-value budget, save pending edits through Gravar, update every item row in a single
' transaction on CnBanco, then refresh the screen with Localizar and Carrega_Totais_Itens.
' TbOrcamentoItens, TbOrcamento_Total and TbPermissoes are shared form-level recordsets. The Shown
' handler connects the first two to CnBanco before it calls Novo or Localizar, and the FormClosed
' handler closes all three.
Imports ADODB
Imports dalroLor.async
Imports dalroLor.Declaracoes
Imports Mivorio.Empresarial.IntegracaoDUIMP

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets VL_UNITARIO on every item of the budget in ed_Orcamento to the value from
    ''' Busca_CustoMedio for that material and the branch in frm_Orcamentos.ed_Filial, then
    ''' recomputes VL_TOTAL from it.
    ''' </summary>
    Private Sub Atualizar_Valor_Unitario_Com_Base_Custo_Medio()
        Try
            ' DoEvents lets the status bar repaint before the blocking database work starts.
            frm_Principal.st_Status.Text = "Aguarde... Verificando dados do documento atual."
            System.Windows.Forms.Application.DoEvents()

            ' An empty grid means there is nothing to reprice, so the method leaves without a
            ' message.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            If IsLancamentoFinalizadoFaturado() Then
                MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", vbInformation, My.Application.Info.Title)
                Exit Sub
            ElseIf IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. IMPOSSÍVEL FAZER ALTERAÇÕES.", vbInformation, My.Application.Info.Title)
                Exit Sub
            ElseIf CDbl(ed_VlTotal.Text) <= 0 Then
                MsgBox("Documento sem Valor.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Pending edits are saved first so the updates below act on stored rows. Gravar's
            ' result is not returned; it is read back from the error provider on the next line.
            Call Gravar(0, False)

            ' If any control carries an error after Gravar, the repricing stops before any item
            ' row is changed.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Foco no primeiro controle com erro.
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Itens da Nota Atual."
            System.Windows.Forms.Application.DoEvents()

            Dim TbRegistros As Recordset
            Dim Sql As String

            ' A client-side cursor gives a static recordset whose RecordCount is the real row
            ' count, which the check further down relies on.
            TbRegistros = New Recordset
            With TbRegistros
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Val turns non-numeric text into 0, so a bad budget number queries budget 0 instead
            ' of raising an error.
            Sql = "SELECT CD_ORCAMENTO, CD_ITEM, CD_MATERIAL FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & Val(ed_Orcamento.Text)

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbRegistros, Sql)

            Sql = String.Empty

            ' The transaction is opened only when rows exist, and the whole loop is one unit:
            ' either every item is repriced or none is.
            If TbRegistros.RecordCount > 0 Then
                CnBanco.BeginTrans()
                Try
                Do While Not TbRegistros.EOF
                    ' The comma in the price text is replaced with a dot so SQL reads it as one
                    ' decimal literal; for example "12,50" becomes 12.50. Each row is matched by
                    ' budget, item and material.
                    CnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_UNITARIO = " & Replace(Busca_CustoMedio(CStr(TbRegistros.Fields("CD_MATERIAL").Value), CLng(frm_Orcamentos.ed_Filial.Text)), ",", ".") & " WHERE CD_ORCAMENTO = " & TbRegistros.Fields("CD_ORCAMENTO").Value & " AND CD_ITEM =" & TbRegistros.Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & TbRegistros.Fields("CD_MATERIAL").Value)
                    ' This runs as a separate statement after the unit price is written, so the
                    ' total uses the new price; for example 12.50 × 4 gives 50.00.
                    CnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_TOTAL = VL_UNITARIO * NR_QUANTIDADE WHERE CD_ORCAMENTO = " & TbRegistros.Fields("CD_ORCAMENTO").Value & " AND CD_ITEM =" & TbRegistros.Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & TbRegistros.Fields("CD_MATERIAL").Value)

                    ' This call runs inside the transaction, so an exception from it rolls back
                    ' the price updates already made.
                    Call Atualiza_Registro_D4(ed_Orcamento.Text, TbRegistros.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM")

                    TbRegistros.MoveNext()
                Loop
                CnBanco.CommitTrans()
                Catch
                    CnBanco.RollbackTrans()
                    If TbRegistros.State = ADODB.ObjectStateEnum.adStateOpen Then TbRegistros.Close()
                    Throw
                End Try
            End If

            ' Reached on success and when the query returned no rows, since the recordset was
            ' opened in both cases.
            TbRegistros.Close()
            TbRegistros = Nothing

            ' Codigo_Pesquisado is set immediately before Localizar: to the budget number when
            ' ed_Item is numeric, otherwise to 1.
            If IsNumeric(ed_Item.Text) = True Then
                Codigo_Pesquisado = CLng(ed_Orcamento.Text)
            Else
                Codigo_Pesquisado = 1
            End If

            ' The prices were written straight to the database, so the grid and totals are
            ' reloaded to show them.
            Call Localizar()
            Call Carrega_Totais_Itens()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try
    End Sub
    ''' <summary>
    ''' Follows the same path as the average-cost routine, but takes the price from
    ''' Busca_Valor_Venda_Cad_Produto, keyed only by material code and with no branch.
    ''' </summary>
    Private Sub Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando dados do documento atual."
            System.Windows.Forms.Application.DoEvents()

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            If IsLancamentoFinalizadoFaturado() Then
                MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", vbInformation, My.Application.Info.Title)
                Exit Sub
            ElseIf IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. IMPOSSÍVEL FAZER ALTERAÇÕES.", vbInformation, My.Application.Info.Title)
                Exit Sub
            ElseIf CDbl(ed_VlTotal.Text) <= 0 Then
                MsgBox("Documento sem Valor.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Call Gravar(0, False)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Foco no primeiro controle com erro.
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Itens da Nota Atual."
            System.Windows.Forms.Application.DoEvents()

            Dim TbRegistros As Recordset
            Dim Sql As String

            TbRegistros = New Recordset
            With TbRegistros
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT CD_ORCAMENTO, CD_ITEM, CD_MATERIAL FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & Val(ed_Orcamento.Text)

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbRegistros, Sql)

            Sql = String.Empty

            If TbRegistros.RecordCount > 0 Then
                CnBanco.BeginTrans()
                Try
                Do While Not TbRegistros.EOF
                    ' CD_MATERIAL is converted with CLng here, so a material code that is not an
                    ' integer raises an exception inside the transaction and rolls back the whole
                    ' batch.
                    CnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_UNITARIO = " & Replace(Busca_Valor_Venda_Cad_Produto(CLng(TbRegistros.Fields("CD_MATERIAL").Value)), ",", ".") & " WHERE CD_ORCAMENTO = " & TbRegistros.Fields("CD_ORCAMENTO").Value & " AND CD_ITEM =" & TbRegistros.Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & TbRegistros.Fields("CD_MATERIAL").Value)
                    CnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_TOTAL = VL_UNITARIO * NR_QUANTIDADE WHERE CD_ORCAMENTO = " & TbRegistros.Fields("CD_ORCAMENTO").Value & " AND CD_ITEM =" & TbRegistros.Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & TbRegistros.Fields("CD_MATERIAL").Value)

                    Call Atualiza_Registro_D4(ed_Orcamento.Text, TbRegistros.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM")

                    TbRegistros.MoveNext()
                Loop
                ' The commit is reached only after every row has been updated without error.
                CnBanco.CommitTrans()
                Catch
                    CnBanco.RollbackTrans()
                    If TbRegistros.State = ADODB.ObjectStateEnum.adStateOpen Then TbRegistros.Close()
                    Throw
                End Try
            End If

            TbRegistros.Close()
            TbRegistros = Nothing

            If IsNumeric(ed_Item.Text) = True Then
                Codigo_Pesquisado = CLng(ed_Orcamento.Text)
            Else
                Codigo_Pesquisado = 1
            End If

            Call Localizar()
            Call Carrega_Totais_Itens()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try
    End Sub
    ''' <summary>
    ''' Each recordset is closed only if it is open, because ADO raises an error when Close is
    ''' called on a closed recordset. The fields are then cleared before the form is handed to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Orcamentos_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbOrcamentoItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrcamentoItens.Close()
            TbOrcamentoItens = Nothing

            If TbOrcamento_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrcamento_Total.Close()
            TbOrcamento_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try
    End Sub
    ''' <summary>
    ''' Compares the key against the configured codes Cd_Novo, Cd_Salvar and so on. Every branch
    ''' requires Shift to be up, and e.Handled stays False, so normal key processing continues.
    ''' </summary>
    Private Sub frm_Orcamentos_Itens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Dim Cupom_Fiscal As String = ""

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                ' Novo Cadastro.
                e.Handled = False

                Call Novo(0)

                ' Focus goes to the product field only if it is enabled, because Focus on a
                ' disabled control has no effect.
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                ' Salvar. 
                e.Handled = False

                ' Before saving, TBL_PDV is searched for a fiscal receipt whose CD_DAV equals this
                ' budget. A numeric NR_CUPOM_FISCAL blocks the save and reloads the budget; an
                ' empty or non-numeric result lets the save go ahead.
                If IsNumeric(ed_Orcamento.Text) = True Then
                    Cupom_Fiscal = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & ed_Orcamento.Text)
                    If IsNumeric(Cupom_Fiscal) = True Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine &
                               "Cupom Fiscal Nr.: " & Cupom_Fiscal, vbExclamation, My.Application.Info.Title)

                        If IsNumeric(ed_Orcamento.Text) = True Then
                            Codigo_Pesquisado = CLng(ed_Orcamento.Text)
                            Call Localizar()
                        End If

                        Exit Sub
                    End If
                End If

                Call Gravar(0, False)

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                ' Editar Cadastro.
                e.Handled = False

                ' Editing is refused under the same receipt rule as saving, and the budget is
                ' reloaded in the same way before leaving.
                If IsNumeric(ed_Orcamento.Text) = True Then
                    Cupom_Fiscal = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & ed_Orcamento.Text)
                    If IsNumeric(Cupom_Fiscal) = True Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine &
                               "Cupom Fiscal Nr.: " & Cupom_Fiscal, vbExclamation, My.Application.Info.Title)

                        If IsNumeric(ed_Orcamento.Text) = True Then
                            Codigo_Pesquisado = CLng(ed_Orcamento.Text)
                            Call Localizar()
                        End If

                        Exit Sub
                    End If
                End If

                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                ' Excluir.
                e.Handled = False

                ' Delete and Cancel run without the receipt lookup.
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                ' Cancelar.
                e.Handled = False

                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                ' Informação das Tabelas do Formulário.
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_ORCAMENTOS_ITENS", "SEL_ORCAMENTOS_ITENS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                ' Fechar Formulário Atual.
                e.Handled = False

                Me.Close()

            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try
    End Sub
    Private Sub frm_Orcamentos_Itens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is passed to Enter_Tab together with its event args.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try
    End Sub
    Private Sub frm_Orcamentos_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Permissions are loaded first, then the menu, header, images and layout, and only
            ' after that the recordsets and settings.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Define qual Recordset vai ser utilizado, e a fonte dos dados do mesmo.
            With TbOrcamentoItens
                ' Both recordsets get the connection and a client-side cursor here, before Novo or
                ' Localizar is called near the end of this handler.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbOrcamento_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Carrega_Configuracoes_Empresa()
            Call Carrega_Configuracoes_Filial()

            ' The price-by-average-cost flag depends on the client selected on the parent form
            ' frm_Orcamentos.
            X_Preco_Venda_Custo_Medio = Get_Vender_Preco_Custo_Medio_Entidade(frm_Orcamentos.txt_Cliente.Text)

            Dim TbConfiguracoes_Padrao As New DataSet

            TbConfiguracoes_Padrao = Get_Configuracoes_Padrao_Sistema()

            ' Every settings block reads only the first row of the first table. When either is
            ' missing, the flags keep whatever values they already held.
            If TbConfiguracoes_Padrao.Tables.Count > 0 Then
                If TbConfiguracoes_Padrao.Tables(0).Rows.Count > 0 Then
                    ' CBool of the field text accepts "True", "False" or numeric text. A null
                    ' field yields "" and CBool("") raises an exception, which aborts the rest of
                    ' this handler through the outer Catch.
                    X_Cod_Identificacao_OBS = CBool(TbConfiguracoes_Padrao.Tables(0).Rows(0)("X_IDENTIFICACAO_MATERIAL_OBS").ToString)
                    X_Pesquisa_Cod_Identificacao_Vinculado = CBool(TbConfiguracoes_Padrao.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString)
                End If
            End If

            Dim TbConfiguracoes_Orcamentos As New DataSet

            TbConfiguracoes_Orcamentos = Get_Configuracoes_Orcamentos()

            If TbConfiguracoes_Orcamentos.Tables.Count > 0 Then
                If TbConfiguracoes_Orcamentos.Tables(0).Rows.Count > 0 Then
                    X_Sugerir_OBS_NF = CBool(TbConfiguracoes_Orcamentos.Tables(0).Rows(0)("X_SUGERIR_OBS_NF_PRODUTO").ToString)
                    X_Valida_Estoque = CBool(TbConfiguracoes_Orcamentos.Tables(0).Rows(0)("X_VALIDA_ESTOQUE").ToString)
                    X_Validar_Comissao_Tabela_Preco = CBool(TbConfiguracoes_Orcamentos.Tables(0).Rows(0)("X_VALIDAR_COMISSAO_TABELA_PRECO").ToString)
                    ' Kept as text and replaced with "0" further down when it is not numeric,
                    ' including when it is still empty.
                    Nr_Registro_Ultimas_Vendas = TbConfiguracoes_Orcamentos.Tables(0).Rows(0)("NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_ORCAMENTOS").ToString
                    X_Utiliza_Custo_Digitado = CBool(TbConfiguracoes_Orcamentos.Tables(0).Rows(0)("X_UTILIZAR_VL_CUSTO_DIGITADO").ToString)
                    X_Metodo_Calculo_Margem = CBool(TbConfiguracoes_Orcamentos.Tables(0).Rows(0)("X_METODO_CALCULO_MARGEM").ToString)
                    UtilizarMetodoGlobalCalculoMargem = CBool(TbConfiguracoes_Orcamentos.Tables(0).Rows(0)("X_METODO_GLOBAL_CALCULO_MARGEM").ToString)

                End If
            End If

            Dim TbConfiguracoes_Usuario As New DataSet

            TbConfiguracoes_Usuario = Get_Configuracoes_Usuario()

            If TbConfiguracoes_Usuario.Tables.Count > 0 Then
                If TbConfiguracoes_Usuario.Tables(0).Rows.Count > 0 Then
                    X_Bloquear_Janela_Orcamento = CBool(TbConfiguracoes_Usuario.Tables(0).Rows(0)("X_BLOQUEAR_TELA_AUTORIZACAO_PENDENTE").ToString)
                    X_Permite_Desconto_Item_Promocao = CBool(TbConfiguracoes_Usuario.Tables(0).Rows(0)("X_PERMITE_DESCONTO_ITEM_EM_PROMOCAO_PDV").ToString)
                End If
            End If

            Dim TbConfiguracoes_Faturamento As New DataSet

            TbConfiguracoes_Faturamento = Get_Configuracoes_Faturamento()

            If TbConfiguracoes_Faturamento.Tables.Count > 0 Then
                If TbConfiguracoes_Faturamento.Tables(0).Rows.Count > 0 Then
                    X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = CBool(TbConfiguracoes_Faturamento.Tables(0).Rows(0)("X_PERMITIR_DESCONTO_CONDICAO_ESPECIAL_SUPERIOR_USUARIO").ToString)
                End If
            End If

            Dim TbConfiguracoes_Filial As New DataSet

            TbConfiguracoes_Filial = Get_Configuracoes_Filial()

            If TbConfiguracoes_Filial.Tables.Count > 0 Then
                If TbConfiguracoes_Filial.Tables(0).Rows.Count > 0 Then
                    ' Only a non-blank value is converted, so a blank setting leaves
                    ' X_Nome_Venda_Produto unchanged instead of failing in CBool.
                    If Trim(TbConfiguracoes_Filial.Tables(0).Rows(0)("X_NOME_VENDA_MATERIAIS").ToString) <> "" Then
                        X_Nome_Venda_Produto = CBool(TbConfiguracoes_Filial.Tables(0).Rows(0)("X_NOME_VENDA_MATERIAIS").ToString)
                    End If
                End If
            End If

            If IsNumeric(Nr_Registro_Ultimas_Vendas) = False Then
                Nr_Registro_Ultimas_Vendas = "0"
            End If

            ' The button that updates the selected item's cost is enabled only when typed cost
            ' values are in use.
            If X_Utiliza_Custo_Digitado = True Then
                btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado.Enabled = True
            Else
                btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado.Enabled = False
            End If

            Call Carrega_Dados_Cabecalho()

            Call Get_Indice_FrPagto(Me, Pr_Indice_Forma_Pagamento, Nr_Metodo_Calculo_Indice_Forma_Pagamento, frm_Orcamentos.txt_FrPagto.Text)

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Exibe Histórico Movimentação."
            System.Windows.Forms.Application.DoEvents()

            ' ed_Cliente is read after Carrega_Dados_Cabecalho has run. Val gives 0 for blank
            ' text, and the history tab is shown only when the entity's flag converts to True.
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_EXIBIR_HISTORICO_MOVIMENTACAO", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(ed_Cliente.Text))) = True Then
                tab_Principal.Visible = True
            Else
                tab_Principal.Visible = False
            End If

            WindowState = FormWindowState.Maximized

            ' An invoiced or merged budget is opened for viewing with Codigo_Pesquisado = 1 and
            ' Localizar. Any other budget starts a new item with Novo(0).
            If IsLancamentoFinalizadoFaturado() OrElse IsLancamentoMesclado() Then
                Codigo_Pesquisado = 1
                Call Localizar()
            Else
                Call Novo(0)
            End If

            ' Runs after the item display is set up, loading into LotesIndisponiveis the lots
            ' whose quantity is unavailable for this budget's items.
            CarregarLotesQuantidadeIndisponivel(ed_Orcamento.Text, "TBL_ORCAMENTOS_ITENS", LotesIndisponiveis)

            ' Totals are computed last, once the items and lot data are in place.
            Call Carrega_Totais_Itens()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)

        End Try
    End Sub

End Class
