' Sets up a shared lookup window the first time it is shown. It loads toolbar images and saved
' form settings. It then uses the caller key in frm_Chamou to set the caption, rename the DS_NOME
' grid header, add bound columns and fill cmb_Campos with field labels. CÓDIGO is item 0 and most
' branches add one label at index 1. For a set of history callers, a second Select copies the
' calling form's non-numeric history text into txt_Texto and sets X_Pesquisa_Nome_Digitado.
' Codigo_Campo and X_Metodo then set both combos, and Pesquisar runs if the flag is set.
Imports System.Reflection
Imports System.Resources
Imports dalroLor.AccessDados
Imports dalroLor.ClassesGenericas
Imports dalroLor.Funcoes

Partial Public Class frm_PesqPadrao
    Inherits System.Windows.Forms.Form

    ' Set when a caller's history lookup prefills txt_Texto, so Shown runs the search at once.
    Private X_Pesquisa_Nome_Digitado As Boolean = False

    ''' <summary>
    ''' Points the toolbar and its buttons at images in the main window's image list, so this lookup
    ''' shows the same icons as frm_Principal instead of holding its own. Images are picked by
    ''' position in that list, not by key, so inserting or reordering images in img_Menus changes
    ''' which icon each button shows here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            ' The navigation bar is given the same ImageList object, so its items refer to images
            ' by their index in img_Menus, and any change to that list shows here too.
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus
            ' Indices are read in the order 3, 7, 11, 8, 9, and each read throws if the list is
            ' too short. With ten images (indices 0 to 9), the read of index 11 for
            ' btn_MultiSelecao fails and the catch below reports it. btn_Informacao and btn_Sair
            ' then get no image from here, because the assignments after the failing one are
            ' skipped.
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_MultiSelecao.Image = frm_Principal.img_Menus.Images.Item(11)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        Catch ex As Exception
            ' Failures are reported, not raised. The report holds the exception text, a line
            ' naming the running method (Carrega_Imagens) and the form name, so the Shown handler
            ' goes on with whatever images were already set.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centers the header of the CD_CODIGO column and stops the grid from creating columns by
    ''' itself when a data source is bound. Only columns defined on the grid, each bound through its
    ''' DataPropertyName, are then shown.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            ' The column is looked up by its Name. If the grid has no column called CD_CODIGO, the
            ' lookup gives Nothing, the property access throws and the next line is skipped, so
            ' AutoGenerateColumns keeps its previous value. Keep this order in mind when editing:
            ' the header change must succeed for the generation setting to be applied.
            dgv_Pesquisa.Columns.Item("CD_CODIGO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' With automatic generation off, a field of the bound data appears only if some column
            ' names it in DataPropertyName, as the columns added in the Shown handler do with
            ' NR_AGENCIA, VL_FRETE or NR_CD_OBRA.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the first time the window is displayed, after the designer controls exist and before
    ''' the user can type. The work follows a fixed order: shared setup, then a Select on the caller
    ''' key that shapes the grid and the field list, then a second Select that may prefill the
    ''' search text from the caller, then the default field and method, then an optional automatic
    ''' search. Every step sits inside one Try, so the first exception ends all the steps after it
    ''' and the window opens with only the changes made so far.
    ''' </summary>
    Private Sub frm_PesqPadrao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' Carrega_Imagens catches and reports its own errors, so a short image list does not
            ' stop Dicas_BarraMenu, the settings load or the caller-specific setup that follow.
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            ' Saved settings are applied before the caller-specific changes below. Where both
            ' touch the same property, the assignment inside the Select runs later and wins.
            Carrega_Configuracoes_Formulario(Me)
            ' When no caller key was set, frm_Nome becomes the key, so the Select below still has
            ' a string to match. If neither value matches any Case, the grid keeps its designed
            ' headers and cmb_Campos keeps only the CÓDIGO item.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            ' Clearing first makes item positions predictable. CÓDIGO becomes index 0 and the
            ' label that most branches add becomes index 1, which is the index the history prefill
            ' selects further down.
            cmb_Campos.Items.Clear()
            cmb_Campos.Items.Add("CÓDIGO")
            ' VB runs only the first Case whose list contains frm_Chamou, so a key that appears in
            ' more than one Case always gets the earlier branch. Check the lists above before
            ' adding a key lower down. Most branches follow one pattern: set the window caption,
            ' rename the header of the designed DS_NOME column, and add one upper-case label to
            ' cmb_Campos that describes that column.
            Select Case frm_Chamou
                ' This caller only gets three bound columns and no second field label. cmb_Campos
                ' holds just CÓDIGO and the DS_NOME header keeps its designed text, so a
                ' Codigo_Campo above 0 makes the later SelectedIndex assignment throw.
                Case "frm_Produto_Produzido_Custos_Agregados"
                    ' Each extra column is fixed in size (AutoSizeMode None with an explicit
                    ' Width) and bound through DataPropertyName, so it fills only if the bound
                    ' data has a field with exactly that name. Its Name is set as well, so code
                    ' can fetch it later with dgv_Pesquisa.Columns and the field name.
                    Dim Coluna_MaterialCustoAgregado As New DataGridViewTextBoxColumn
                    Coluna_MaterialCustoAgregado.HeaderText = "Material"
                    Coluna_MaterialCustoAgregado.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Coluna_MaterialCustoAgregado.DataPropertyName = "DS_MATERIAL"
                    Coluna_MaterialCustoAgregado.Name = "DS_MATERIAL"
                    Coluna_MaterialCustoAgregado.Width = 100
                    ' Columns.Add appends at the end, so these columns appear after the grid's
                    ' designed ones, in the order DS_MATERIAL, PR_CUSTO, VL_CUSTO.
                    dgv_Pesquisa.Columns.Add(Coluna_MaterialCustoAgregado)

                    Dim Coluna_MaterialCustoAgregadoCusto As New DataGridViewTextBoxColumn
                    Coluna_MaterialCustoAgregadoCusto.HeaderText = "Pr. Custo"
                    Coluna_MaterialCustoAgregadoCusto.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Coluna_MaterialCustoAgregadoCusto.DataPropertyName = "PR_CUSTO"
                    Coluna_MaterialCustoAgregadoCusto.Name = "PR_CUSTO"
                    Coluna_MaterialCustoAgregadoCusto.Width = 100
                    dgv_Pesquisa.Columns.Add(Coluna_MaterialCustoAgregadoCusto)

                    Dim Coluna_MaterialCustoAgregadoQtde As New DataGridViewTextBoxColumn
                    Coluna_MaterialCustoAgregadoQtde.HeaderText = "Vl. Custo"
                    Coluna_MaterialCustoAgregadoQtde.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Coluna_MaterialCustoAgregadoQtde.DataPropertyName = "VL_CUSTO"
                    Coluna_MaterialCustoAgregadoQtde.Name = "VL_CUSTO"
                    Coluna_MaterialCustoAgregadoQtde.Width = 100
                    dgv_Pesquisa.Columns.Add(Coluna_MaterialCustoAgregadoQtde)


                ' These first branches rename the header and add the field label but leave the
                ' window caption as it was, unlike most later branches.
                Case "frm_Departamento"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Departamento"
                    cmb_Campos.Items.Add("DEPARTAMENTO")
                Case "frm_TipoAcesso"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Tipo de Acesso"
                    cmb_Campos.Items.Add("TIPO DE ACESSO")
                ' Gives the same header and label as the frm_TipoAcesso Case above; the two keys
                ' sit in separate Cases but produce the same grid.
                Case "frm_Rel_Fiscal_Tipo_Acesso"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Tipo de Acesso"
                    cmb_Campos.Items.Add("TIPO DE ACESSO")
                Case "frm_FinalidadeSaida"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Finalidade de Saída"
                    cmb_Campos.Items.Add("FINALIDADE DE SAIDA")
                Case "frm_Rel_Fiscal_Finalidade_Saida"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Finalidade de Saída"
                    cmb_Campos.Items.Add("FINALIDADE DE SAIDA")
                ' The two columns added here get no Name, so they can be found only by position or
                ' by checking DataPropertyName, not by name. Only BANCO is added to cmb_Campos, so
                ' agency and account are shown in the grid but are not offered as search fields.
                Case "frm_Importar_Folha_Pagamento_Conta"
                    ' Text is the window caption; branches that set it replace the caption left by
                    ' the designer or by the settings load.
                    Text = "Pesquisa de Contas"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Banco"
                    cmb_Campos.Items.Add("BANCO")

                    Dim Coluna_AgenciaBanco As New DataGridViewTextBoxColumn
                    Coluna_AgenciaBanco.HeaderText = "Agência"
                    Coluna_AgenciaBanco.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Coluna_AgenciaBanco.DataPropertyName = "NR_AGENCIA"
                    Coluna_AgenciaBanco.Width = 100
                    dgv_Pesquisa.Columns.Add(Coluna_AgenciaBanco)

                    Dim Coluna_ContaBanco As New DataGridViewTextBoxColumn
                    Coluna_ContaBanco.HeaderText = "CC"
                    Coluna_ContaBanco.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Coluna_ContaBanco.DataPropertyName = "NR_CONTA"
                    Coluna_ContaBanco.Width = 100
                    dgv_Pesquisa.Columns.Add(Coluna_ContaBanco)
                Case "frm_Faturamento_Cultura"
                    Text = "Pesquisa Culturas"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Cultura"
                    cmb_Campos.Items.Add("CULTURA")

                ' One Case can list several caller keys separated by commas; both rateio keys get
                ' the same caption, header and the MODELO DE RATEIO label at index 1.
                Case "frm_Contabil_Modelo_Rateio", "frm_Custos_Desdobramentos_Modelo_Rateio"
                    Text = "Pesquisa Modelo de Rateio"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Modelo de Rateio"
                    cmb_Campos.Items.Add("MODELO DE RATEIO")

                Case "frm_Tipo_Pedido_Tipo_Pedido",
                     "frm_Pedidos_Faturamento_Agrupado_Tipo_Pedido",
                     "frm_Pedidos_Tipo_Pedido",
                     "frm_Pedidos_Balcao_Tipo_Pedido",
                     "frm_Pedidos_Rapido_Tipo_Pedido",
                     "frm_Rel_Faturamento_Tipo_Pedido",
                     "frm_Pedidos_Configuracoes_Tipo_Pedido"
                    Text = "Pesquisa Tipo de Pedido"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Tipo Pedido"
                    cmb_Campos.Items.Add("TIPO PEDIDO")

                ' All seven keys get the same caption and header. The field label is OPERADORA,
                ' shorter than the Operadora Celular header, because labels and headers are set as
                ' separate strings.
                Case "frm_Clientes_Operadora_Celular",
                     "frm_Fornecedor_Operadora_Celular",
                     "frm_Transportador_Operadora_Celular",
                     "frm_Funcionario_Operadora_Celular",
                     "frm_Vendedor_Operadora_Celular",
                     "frm_Clientes_Simplificado_Operadora_Celular",
                     "frm_Operadoras_Celular_Operadoras_Celular"
                    Text = "Pesquisa Operadora Celular"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Operadora Celular"
                    cmb_Campos.Items.Add("OPERADORA")

                ' All five keys get the Tipo Orçamento caption, header and label; the nested
                ' Select that follows adds a freight column for one of them only.
                Case "frm_Tipo_Orcamento_Tipo_Orcamento",
                     "frm_Materiais_Atualiza_Estoque_Minimo_Filial_Tipo_Orcamento",
                     "frm_Orcamentos_Tipo_Orcamento",
                     "frm_Orcamentos_Balcao_Tipo_Orcamento",
                     "frm_Orcamentos_Configuracoes_Tipo_Orcamento"
                    Text = "Pesquisa Tipo de Orçamento"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Tipo Orçamento"
                    cmb_Campos.Items.Add("TIPO ORÇAMENTO")

                    ' A second test on the same key inside the branch. Only
                    ' frm_Orcamentos_Balcao_Tipo_Orcamento reaches the VL_FRETE column; the other
                    ' four keys of this Case skip it.
                    Select Case frm_Chamou
                        Case "frm_Orcamentos_Balcao_Tipo_Orcamento"
                            Dim ColunaValorFrete As New DataGridViewTextBoxColumn
                            ColunaValorFrete.HeaderText = "Vl. Frete"
                            ColunaValorFrete.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                            ColunaValorFrete.DataPropertyName = "VL_FRETE"
                            ColunaValorFrete.Name = "VL_FRETE"
                            ColunaValorFrete.Width = 85
                            ' This BottomRight setting does not last. Right after the Add, the
                            ' same column is fetched by its Name and set to MiddleRight, which is
                            ' what the user sees. That lookup works only because Name was set to
                            ' VL_FRETE before the column was added.
                            ColunaValorFrete.DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
                            dgv_Pesquisa.Columns.Add(ColunaValorFrete)
                            dgv_Pesquisa.Columns("VL_FRETE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End Select

                ' Single and multiple PEFIN occurrence screens share each lookup; the motive and
                ' nature branches differ only in caption, header and label.
                Case "frm_Financeiro_PEFIN_Ocorrencias_Motivo_Baixa",
                     "frm_Financeiro_PEFIN_Ocorrencias_Multipla_Motivo_Baixa"
                    Text = "Pesquisa Financeiro Motivo Baixas PEFIN"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Motivo"
                    cmb_Campos.Items.Add("MOTIVO")

                Case "frm_Financeiro_PEFIN_Ocorrencias_Natureza",
                     "frm_Financeiro_PEFIN_Ocorrencias_Multipla_Natureza"
                    Text = "Pesquisa Financeiro Naturezas PEFIN"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Natureza"
                    cmb_Campos.Items.Add("NATUREZA")

                Case "frm_Financeiro_Cheques_Linhas_Linha",
                     "frm_Financeiro_Cheques_Emitidos_Movimentacao_Linha",
                     "frm_Financeiro_Cheques_Recebidos_Movimentacao_Linha"
                    Text = "Pesquisa Linhas de Cheque"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Linha de Cheque"
                    cmb_Campos.Items.Add("LINHA")

                ' Every key in this list gets the Formas de Pagamento caption, the FORMA DE
                ' PAGAMENTO label and a grid in which only the PR_ADMINISTRADORA_TEF column is
                ' left writable. A key repeated inside this list changes nothing. A key that is
                ' also listed in a later Case never reaches that later branch, because this Case
                ' is matched first.
                Case "frm_Forma_Pagamento_FrPagto",
                     "frm_Financeiro_Renegociacao_FrPagto",
                     "frm_Pre_Venda_Simplificado_FrPagto",
                     "frm_Outras_Notas_Dinamico_FrPagto",
                     "frm_Impressao_Coletiva_Notas_Fiscais_FrPagto",
                     "frm_Entidades_Manutencao_FrPagto",
                     "frm_Consulta_Estoque_FrPagto",
                     "frm_Consulta_Indices_Venda_Forma_Pagto_FrPagto",
                     "frm_Forma_Pagamento_Vinculadas_FrPagto",
                     "frm_Empresa_Configuracao_Imposto_Retido_CP_FrPagto",
                     "frm_Financeiro_GNRE_CP_FrPagto",
                     "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_FrPagto_CP",
                     "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_FrPagto_CR",
                     "frm_Requisicao_FrPagto",
                     "frm_Importa_Dados_Ultimos_Lancamentos_FrPagto_Gerar",
                     "frm_Importa_Dados_Ultimos_Lancamentos_FrPagto",
                     "frm_Importar_NFe_FrPagto",
                     "frm_Importar_CTe_FrPagto",
                     "frm_Notas_Faturamento_NFSe_FrPagto",
                     "frm_Ordem_Servico_Manutencao_FrPagto",
                     "frm_Ordem_Servico_Simplificado_FrPagto",
                     "frm_Ordem_Servico_Configuracoes_FrPagto",
                     "frm_Importar_Conferencia_Estoque_FrPagto",
                     "frm_Contratos_Gestao_FrPagto",
                     "frm_Entidades_Dados_Padroes_FrPagto",
                     "frm_Consulta_Documentos_Fiscais_FrPagto",
                     "frm_Requisicao_Configuracoes_FrPagto",
                     "frm_Orcamentos_Balcao_FrPagto",
                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal_FrPagto_Entidade",
                     "frm_Montagem_Cargas_Detalhamento_FrPagto",
                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal_FrPagto",
                     "frm_Materiais_Forma_Pagamento_Autorizada_FrPagto",
                     "frm_Ordem_Servico_Agrupamento_FrPagto",
                     "frm_Ordem_Servico_Agrupamento_FrPagto_OS",
                     "frm_PDV_Configuracoes_FrPagto",
                     "frm_Rel_Materiais_FrPagto",
                     "frm_Financeiro_Agrupamento_Fatura_FrPagto_Boleto",
                     "frm_Financeiro_GNRE_FrPagto",
                     "frm_Financeiro_Impressao_Coletiva_Duplicata_FrPagto",
                     "frm_Tabela_Precos_Manutencao_FrPagto",
                     "frm_Materiais_Promocao_Agrupamento_FrPagto",
                     "frm_NotaFiscal_Entrada_FrPagto",
                     "frm_Pre_Calculo_Importacao_FrPagto",
                     "frm_Notas_Faturamento_FrPagto",
                     "frm_Notas_Faturamento_Simplificado_FrPagto",
                     "frm_Financeiro_Titulos_APagar_FrPagto",
                     "frm_Financeiro_Titulos_AReceber_FrPagto",
                     "frm_Entidades_Condicoes_Especiais_FrPagto",
                     "frm_Orcamentos_FrPagto",
                     "frm_Outras_Notas_FrPagto",
                     "frm_Financeiro_Manutencao_FrPagto",
                     "frm_Filial_Configuracoes_Importar_Folha_Pagamento_FrPagto",
                     "frm_Compras_Ordem_Compra_FrPagto",
                     "frm_Compras_Sugestao_FrPagto",
                     "frm_Compras_Cotacao_FrPagto",
                     "frm_Clientes_FrPagto",
                     "frm_CTe_FrPagto",
                     "frm_Pedidos_Rapido_FrPagto",
                     "frm_Rel_Compras_FrPagto",
                     "frm_Pedidos_FrPagto",
                     "frm_Pedidos_Balcao_FrPagto",
                     "frm_Financeiro_Projecoes_FrPagto",
                     "frm_Ordem_Servico_FrPagto",
                     "frm_Fornecedor_FrPagto",
                     "frm_Pre_Venda_FrPagto",
                     "frm_Importar_Lancamentos_FrPagto",
                     "frm_Financeiro_Baixa_Titulos_FrPagto",
                     "frm_Importar_NFe_NotaFiscal_Entrada_FrPagto",
                     "frm_Importar_NFe_Outras_Notas_FrPagto",
                     "frm_Pedidos_Impressao_Coletiva_FrPagto",
                     "frm_Pedidos_Configuracoes_FrPagto",
                     "frm_Financeiro_Boletos_Impressao_Coletiva_FrPagto",
                     "frm_Rel_Faturamento_FrPagto",
                     "frm_Rel_Financeiro_FrPagto",
                     "frm_Rel_Contabil_FrPagto",
                     "frm_Rel_Fiscal_FrPagto",
                     "frm_Rel_CTE_FrPagto",
                     "frm_Tipo_Documentos_FrPagto",
                     "frm_Tabela_Precos_Itens_FrPagto",
                     "frm_Entidades_Forma_Pagamento_Autorizada_FrPagto",
                     "frm_Financeiro_Configuracoes_FrPagto",
                     "frm_Financeiro_Agrupamento_Fatura_FrPagto",
                     "frm_Pedidos_Faturamento_Agrupado_FrPagto",
                     "frm_Notas_Faturamento_Dinamico_FrPagto",
                     "frm_Materiais_Promocao_FrPagto",
                     "frm_Requisicao_Simplificada_FrPagto",
                     "frm_Orcamentos_Configuracoes_FrPagto",
                     "frm_PreVenda_Configuracoes_FrPagto",
                     "frm_Carteira_Forma_Pagamento_Vinculada_FrPagto",
                     "frm_Financeiro_Baixa_Titulos_Baixa_FrPagto",
                     "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_FrPagto",
                     "frm_Financeiro_Configuracoes_FormaPagamentoCooperado",
                     "frm_Financeiro_Baixa_Titulos_Baixa_FrPagto_Contas_AReceber",
                     "frm_Financeiro_Baixa_Titulos_Baixa_FrPagto_Contas_APagar",
                     "frm_Contratos_Manutencao_FrPagto",
                     "frm_Entidades_Cota_Capital_FrPagto",
                     "frm_Forma_Pagamento",
                     "frm_Importar_NFSe_NotaFiscal_Entrada_FormaPagamento",
                     "frm_Importar_NFSe_FormaPagamento",
                     "frmAcertoFinanceiroPesquisaTitulosChequesFormaPagamento",
                     "frmAcertoFinanceiroContaCaixaFormaPagamento",
                     "frmAcertoFinanceiroTitulosTerceirosFormaPagamento",
                     "frm_Pedidos_Faturamento_Agrupado_FormaPagamentoGerarNF",
                     "frm_Contratos_Manutencao_FrPagto",
                     "frm_Importar_NFCom_FrPagto",
                     "frm_Importar_NFCom_NotaFiscal_Entrada_FrPagto",
                     "frm_Importar_NFCe_FrPagto"
                    Text = "Pesquisa Formas de Pagamento"
                    ' EditOnEnter opens the editor as soon as a cell gets focus, so the writable
                    ' percentage cell can be typed into without a double-click or F2. For the
                    ' read-only columns set below, focus opens no editor.
                    dgv_Pesquisa.EditMode = DataGridViewEditMode.EditOnEnter
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Forma de Pagamento"
                    ' FORMA DE PAGAMENTO becomes index 1, next to CÓDIGO at index 0.
                    cmb_Campos.Items.Add("FORMA DE PAGAMENTO")

                    ' The percentage column is bound to PR_ADMINISTRADORA_TEF and marked writable.
                    ' Its Name matches the field, so it can be fetched by that name.
                    Dim ColunaTextoPRAdminTEF As New DataGridViewTextBoxColumn
                    ColunaTextoPRAdminTEF.HeaderText = "% Adm. Cartão Crédito"
                    ColunaTextoPRAdminTEF.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    ColunaTextoPRAdminTEF.DataPropertyName = "PR_ADMINISTRADORA_TEF"
                    ColunaTextoPRAdminTEF.Width = 200
                    ColunaTextoPRAdminTEF.ReadOnly = False
                    ColunaTextoPRAdminTEF.Name = "PR_ADMINISTRADORA_TEF"
                    ' Added before the loop below, so the loop checks it too. A column added after
                    ' the loop would not be checked and would keep its own ReadOnly value.
                    dgv_Pesquisa.Columns.Add(ColunaTextoPRAdminTEF)

                    ' Goes through every column, the designed ones and the one just added. Each
                    ' column becomes read-only unless it is bound to PR_ADMINISTRADORA_TEF, so
                    ' after the loop only the percentage column accepts edits.
                    For Each Coluna As DataGridViewColumn In dgv_Pesquisa.Columns
                        With Coluna
                            ' The test uses DataPropertyName, not Name. An unbound column, whose
                            ' DataPropertyName is empty, also becomes read-only, and any other
                            ' column bound to this same field would stay writable.
                            If .DataPropertyName <> "PR_ADMINISTRADORA_TEF" Then
                                ' ReadOnly is set on the whole column, so every cell in it refuses
                                ' edits even though EditOnEnter is on.
                                .ReadOnly = True
                            End If
                        End With
                    Next
                ' Three characteristic screens share the Característica Químicas caption and the
                ' CARACTERÍSTICA label at index 1.
                Case "frm_Laudo_Analise_Caracteristicas_Caracteristicas",
                     "frm_Laudo_Analise_Caracteristicas_Quimicas_Caracteristicas",
                     "frm_Materiais_Caracteristicas_Caracteristicas"
                    Text = "Pesquisa Característica Químicas"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Característica"
                    cmb_Campos.Items.Add("CARACTERÍSTICA")

                ' All freight keys get the Fretes caption, the Frete header and the FRETE label,
                ' including one key without the frm_ prefix.
                Case "frm_Frete_Frete",
                     "frm_Entidades_Manutencao_Frete",
                     "frm_Importar_Conferencia_Estoque_Frete",
                     "frm_Entidades_Dados_Padroes_Frete",
                     "frm_Requisicao_Configuracoes_Frete",
                     "frm_Orcamentos_Balcao_Frete",
                     "frm_Fornecedor_Frete",
                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Frete",
                     "frm_Rel_Faturamento_Frete",
                     "frm_Orcamentos_Frete",
                     "frm_NotaFiscal_Entrada_Frete",
                     "frm_Notas_Faturamento_Frete",
                     "frm_Notas_Faturamento_Simplificado_Frete",
                     "frm_Notas_Faturamento_Configuracoes_Frete",
                     "frm_Outras_Notas_Frete",
                     "frm_Ordem_Servico_Frete",
                     "frm_Importar_Lancamentos_Frete",
                     "frm_Clientes_Frete",
                     "frm_Pedidos_Frete",
                     "frm_Pedidos_Balcao_Frete",
                     "frm_Compras_Ordem_Compra_Frete",
                     "frm_Compras_Cotacao_Frete",
                     "frm_Pedidos_Configuracoes_Frete",
                     "frm_Pedidos_Rapido_Frete",
                     "frm_Pedidos_Faturamento_Agrupado_Frete",
                     "frm_Orcamentos_Configuracoes_Frete",
                     "DeclaracaoImportacaoDadosNFView_Frete"
                    Text = "Pesquisa Fretes"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Frete"
                    cmb_Campos.Items.Add("FRETE")

                ' frm_Rel_Compras_Tipo_Entidade, frm_Rel_Faturamento_Tipo_Item and
                ' frm_Rel_Faturamento_Tipo_Entidade also appear in the Tipos Case further down.
                ' This Case comes first, so those callers get the Tipos de Entidades caption from
                ' here.
                Case "frm_Entidades_Tipos_Tipos",
                     "frm_Entidades_Manutencao_Tipos",
                     "frm_Contatos_Tipos",
                     "frm_Rel_Compras_Tipo_Entidade",
                     "frm_Rel_Faturamento_Tipo_Item",
                     "frm_Rel_Faturamento_Tipo_Entidade",
                     "frm_Rel_Financeiro_Tipos",
                     "frm_Clientes_Tipos",
                     "frm_Rel_Cadastros_Tipos",
                     "frm_Fornecedor_Tipos"
                    Text = "Pesquisa Tipos de Entidades"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Tipo"
                    cmb_Campos.Items.Add("TIPO")

                ' Entity-group lookups; GRUPO at index 1 describes the renamed DS_NOME column.
                Case "frm_Entidades_Grupos_Grupos",
                     "frm_Financeiro_Renegociacao_Grupos",
                     "frm_Entidades_Manutencao_Grupos",
                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Grupos",
                     "frm_Clientes_Grupos",
                     "frm_Fornecedor_Grupos",
                     "frm_Financeiro_Baixa_Titulos_Grupos",
                     "frm_Financeiro_Conciliacao_Grupos",
                     "frm_Financeiro_Conciliacao_Extrato_Manual_Grupos",
                     "frm_Financeiro_Manutencao_Grupos",
                     "frm_Rel_Financeiro_Grupos",
                     "frm_Rel_Cadastros_Grupos",
                     "frm_Rel_Faturamento_Grupos",
                     "frm_Rel_Compras_Grupos",
                     "frm_Pedidos_Faturamento_Agrupado_Grupos",
                     "frmAcertoFinanceiroPesquisaTitulosChequesGrupo",
                     "frm_Contratos_Manutencao_Grupos"
                    Text = "Pesquisa Grupo de Entidades"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Grupo"
                    cmb_Campos.Items.Add("GRUPO")

                ' Entity classification keys get the same caption, header and label that the
                ' material classification Case further down sets; the two lists differ only in
                ' which keys they accept.
                Case "frm_Entidades_Classificacao_Classificacao",
                     "frm_Entidades_Manutencao_Classificacao",
                     "frm_Contatos_Classificacao",
                     "frm_Clientes_Simplificado_Classificacao",
                     "frm_Rel_Cadastros_Classificacao",
                     "frm_Rel_Faturamento_Classificacao",
                     "frm_Fornecedor_Classificacao",
                     "frm_Grade_Tributaria_Itens_Classificacao",
                     "frm_Tabela_Precos_Manutencao_Classificacao",
                     "frm_Materiais_Promocao_Agrupamento_Classificacao",
                     "frm_Clientes_Classificacao",
                     "frm_Notas_Faturamento_Configuracoes_Classificacao_Nacional",
                     "frm_Notas_Faturamento_Configuracoes_Classificacao_Estrangeiro"
                    Text = "Pesquisa Classificação"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Classificação"
                    cmb_Campos.Items.Add("CLASSIFICAÇÃO")

                ' Two keys share the Conta Corrente configuration; the accounting-account key in
                ' the next Case gets its own caption and label.
                Case "frm_Notas_Faturamento_Configuracoes_Conta_Corrente_Darf",
                     "frm_Financeiro_DDA_Arquivo_Remessa_ContaCorrente"
                    Text = "Pesquisa Conta Corrente"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Conta Corrente"
                    cmb_Campos.Items.Add("CONTA CORRENTE")

                Case "frm_Notas_Faturamento_Configuracoes_Conta_Contabil_Darf"
                    Text = "Pesquisa Conta Contábil"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Conta Contábil"
                    cmb_Campos.Items.Add("CONTA CONTÁBIL")

                ' Marca lookups. Two keys in this list, frm_Consulta_Estoque_Almoxarifado and
                ' frmRelatorioEstoqueLotesSuspensaoTributos, do not end in Marca but still get the
                ' Marcas caption and the MARCA label.
                Case "frm_Compras_Cotacao_Multipla_Marca",
                     "frm_Materiais_Marca_Marca",
                     "frm_Materiais_Atualiza_Estoque_Minimo_Filial_Marca",
                     "frm_Consulta_Indices_Venda_Forma_Pagto_Marca",
                     "frm_Ordem_Servico_Servicos_Dados_Adicionais_Marca",
                     "frm_Materiais_Conferencia_Estoque_Marca",
                     "frm_Ordem_Servico_Equipamentos_Marca",
                     "frm_Rel_Compras_Marca",
                     "frm_Tabela_Precos_Manutencao_Marca",
                     "frm_Materiais_Promocao_Agrupamento_Marca",
                     "frm_Materiais_Marca",
                     "frm_Ordem_Servico_Marca",
                     "frm_Ordem_Servico_Simplificado_Marca",
                     "frm_Materiais_Etiquetas_Marca",
                     "frm_Rel_Materiais_Marca",
                     "frm_Materiais_Manutencao_Marca",
                     "frm_Rel_Faturamento_Marca",
                     "frm_Rel_Faturamento_Marca_Equipamento",
                     "frm_Rel_Fiscal_Marca",
                     "frm_Ordem_Servico_Produtos_Marca",
                     "frm_Exportar_Outros_Marca",
                     "frm_Consulta_Estoque_Marca",
                     "frm_Compras_Sugestao_Marca",
                     "frm_Materiais_Promocao_Exclusao_Multipla_Marca",
                     "frm_Materiais_Manutencao_Estoque_Auditado_Marca",
                     "frm_Comissao_Manutencao_Marca",
                     "frm_Consulta_Estoque_Almoxarifado",
                     "frmRelatorioEstoqueLotesSuspensaoTributos",
                     "frm_Materiais_Promocao_Marca"

                    Text = "Pesquisa Marcas"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Marca"
                    cmb_Campos.Items.Add("MARCA")

                Case "frm_Formularios_Modulos_Modulos",
                     "frm_Formularios_Modulos"
                    Text = "Pesquisa Módulos"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Módulo"
                    cmb_Campos.Items.Add("MÓDULO")

                Case "frm_Materiais_Tipo_Garantia_Tipo_Garantia",
                     "frm_Materiais_Tipo_Garantia"
                    Text = "Pesquisa Tipo de Garantia"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Garantia"
                    cmb_Campos.Items.Add("GARANTIA")

                Case "frm_Compras_Cotacao_Multipla_Classificacao",
                     "frm_Materiais_Classificacao_Classificacao",
                     "frm_Materiais_Classificacao",
                     "frm_Materiais_Etiquetas_Classificacao",
                     "frm_Materiais_Manutencao_Classificacao",
                     "frm_Rel_Materiais_Classificacao",
                     "frm_Rel_Faturamento_Classificacao_Material",
                     "frm_Grade_Tributaria_Manutencao_Classificacao",
                     "frm_Materiais_Promocao_Exclusao_Multipla_Classificacao",
                     "frm_Materiais_Classificacao_Item"
                    Text = "Pesquisa Classificação"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Classificação"
                    cmb_Campos.Items.Add("CLASSIFICAÇÃO")

                Case "frm_Materiais_Formas_Formas",
                     "frm_Materiais_Formas"
                    Text = "Pesquisa Formas"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Forma"
                    cmb_Campos.Items.Add("FORMA")

                Case "frm_Materiais_Formas_Dispositivo_Peso_Dispositivo_Peso",
                     "txt_Dispostivo_Dispositivo_Peso",
                     "frm_Materiais_Formas_Dispositivo_Peso"
                    Text = "Pesquisa Dispositivos de Peso para Formas"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Dispositivo"
                    cmb_Campos.Items.Add("DISPOSITIVO")

                Case "frm_Funcao_Funcao",
                     "frm_Entidades_Funcionario_Salarios_Funcao"
                    Text = "Pesquisa de Funções"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Função"
                    cmb_Campos.Items.Add("FUNÇÃO")

                ' Promotion-name lookups; besides the key ending in _Nome, three bare form names
                ' also land here.
                Case "frm_Materiais_Promocao_Nome",
                     "frm_Materiais_Etiquetas",
                     "frm_Materiais_Promocao_Agrupamento",
                     "frm_Materiais_Promocao"
                    Text = "Pesquisa de Nome das Promoções"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Promoção"
                    cmb_Campos.Items.Add("PROMOÇÃO")

                Case "frm_Materiais_Genero_Genero",
                     "frm_Materiais_Genero",
                     "frm_Servicos_Genero"
                    Text = "Pesquisa Gêneros"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Gênero"
                    cmb_Campos.Items.Add("GÊNERO")

                Case "frm_Materiais_Modelo_Modelo",
                     "frm_Ordem_Servico_Servicos_Dados_Adicionais_Modelo",
                     "frm_Ordem_Servico_Equipamentos_Modelo",
                     "frm_Ordem_Servico_Modelo",
                     "frm_Ordem_Servico_Simplificado_Modelo",
                     "frm_Ordem_Servico_Produtos_Modelo"
                    Text = "Pesquisa Modelos"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Modelo"
                    cmb_Campos.Items.Add("MODELO")

                Case "frm_Materiais_Medidas_Medidas",
                     "frm_Materiais_Medidas"
                    Text = "Pesquisa Medidas"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Medida"
                    cmb_Campos.Items.Add("MEDIDA")

                ' The tax-situation Cases that start here all add the same SIT. TRIBUTÁRIA label
                ' at index 1 and the same Situação Tributária header; they differ only in the
                ' caption naming the tax.
                Case "frm_CME_SitTributaria_ISS"
                    Text = "Pesquisa Situação Tributária ISS"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Situação Tributária"
                    cmb_Campos.Items.Add("SIT. TRIBUTÁRIA")

                Case "frm_Materiais_SitTributaria_IPI_IPI",
                     "frm_CME_SitTributaria_IPI_Entrada_IPI",
                     "frm_CME_SitTributaria_IPI_Saida_IPI"
                    Text = "Pesquisa Situação Tributária IPI"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Situação Tributária"
                    cmb_Campos.Items.Add("SIT. TRIBUTÁRIA")

                Case "frm_Materiais_SitTributaria_PIS_COFINS_PIS_COFINS",
                     "frm_Materiais_Dacon_SitTributaria_PIS_COFINS_Entrada",
                     "frm_Servicos_Dacon_SitTributaria_PIS_COFINS_Entrada",
                     "frm_Materiais_Dacon_SitTributaria_PIS_COFINS_Saida",
                     "frm_Servicos_Dacon_SitTributaria_PIS_COFINS_Saida",
                     "frm_CME_SitTributaria_PIS_COFINS_Entrada_PIS_COFINS",
                     "frm_CME_SitTributaria_PIS_COFINS_Saida_PIS_COFINS",
                     "frm_Materiais_SitTributaria_PIS_COFINS_Saida_PIS",
                     "frm_Materiais_SitTributaria_PIS_COFINS_Saida_COFINS"
                    Text = "Pesquisa Situação Tributária PIS / COFINS"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Situação Tributária"
                    cmb_Campos.Items.Add("SIT. TRIBUTÁRIA")

                ' The CME and Dacon COFINS keys are split across two Cases with the same body, so
                ' a new COFINS key gives the same result in either list.
                Case "frm_CME_SitTributaria_COFINS_Entrada",
                     "frm_CME_SitTributaria_COFINS_Saida"
                    Text = "Pesquisa Situação Tributária COFINS"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Situação Tributária"
                    cmb_Campos.Items.Add("SIT. TRIBUTÁRIA")

                Case "frm_Materiais_Dacon_SitTributaria_COFINS_Entrada",
                     "frm_Materiais_Dacon_SitTributaria_COFINS_Saida"
                    Text = "Pesquisa Situação Tributária COFINS"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Situação Tributária"
                    cmb_Campos.Items.Add("SIT. TRIBUTÁRIA")

                ' The three report keys shared with the Tipos de Entidades Case above are matched
                ' there first, so this branch serves the remaining keys.
                Case "frm_Materiais_Tipos_Tipos",
                     "frm_Rel_Materiais_Tipos",
                     "frm_Rel_Compras_Tipo_Entidade",
                     "frm_Rel_Faturamento_Tipo_Item",
                     "frm_Rel_Faturamento_Tipo_Entidade",
                     "frm_Tabela_Precos_Manutencao_Tipos",
                     "frm_Materiais_Tipos",
                     "frm_Servicos_Tipos",
                     "frm_Rel_Faturamento_Materiais_Tipos"
                    Text = "Pesquisa Tipos"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Tipo"
                    cmb_Campos.Items.Add("TIPO")

                ' Message lookups from note, import and SPED screens all get the Mensagens caption
                ' and the MESSAGE label... more precisely the MENSAGEM label at index 1.
                Case "frm_Mensagem_Mensagem",
                     "frm_Pedidos_Mensagens_Pedidos",
                     "frm_Importar_NFe_Mensagem",
                     "frm_Importar_NFCe_Mensagem",
                     "frm_Importar_CTe_Mensagem",
                     "frm_Importar_NFe_NotaFiscal_Entrada_Mensagem",
                     "frm_Importar_NFe_Outras_Notas_Mensagem",
                     "frm_Grade_Tributaria_Itens_Mensagem",
                     "frm_NotaFiscal_Entrada_Mensagem",
                     "frm_PesqCME_Mensagens_Mensagem",
                     "frm_Notas_Faturamento_Mensagem",
                     "frm_Outras_Notas_Mensagem",
                     "frm_NotaFiscal_Entrada_Documento_Arrecadacao_Mensagem",
                     "frm_Notas_Faturamento_Simplificado_Mensagem_SPED",
                     "frm_Notas_Faturamento_Mensagem_SPED",
                     "frm_Notas_Faturamento_NFSe_Mensagem_SPED",
                     "frm_Outras_Notas_Mensagem_SPED",
                     "frm_Tipo_Documentos_Mensagem_SPED",
                     "frm_Notas_Faturamento_Documento_Arrecadacao_Mensagem",
                     "frm_Importar_NFCom_Mensagem",
                     "frm_Importar_NFCom_NotaFiscal_Entrada_Mensagem"
                    Text = "Pesquisa Mensagens"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Mensagem"
                    cmb_Campos.Items.Add("MENSAGEM")

                ' One key here, frm_Materiais_Manutencao_Manutencao_Dados, does not end in Origem
                ' but is set up the same way as the origin lookups.
                Case "frm_Origem_Origem",
                    "frm_Entidades_Manutencao_Origem",
                    "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Origem",
                    "frm_Clientes_Origem",
                    "frm_Fornecedor_Origem",
                    "frm_Transportador_Origem",
                    "frm_Vendedor_Origem",
                    "frm_Materiais_Manutencao_Manutencao_Dados",
                    "frm_Contratos_Manutencao_Origem"
                    Text = "Pesquisa Origem"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Origem"
                    cmb_Campos.Items.Add("ORIGEM")

                ' This Case and the two after it set headers that begin with a space, for example
                ' " Descrição Origem". The space is part of the header text shown in the grid.
                Case "frm_Origem_Evento_Origem",
                     "frm_Clientes_Eventos_Origem_Evento",
                     "frm_Rel_Cadastros_Entidades_Clientes_Origem_Evento"
                    Text = "Pesquisa Origem Evento"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = " Descrição Origem"
                    cmb_Campos.Items.Add("DESCRIÇÃO ORIGEM")

                Case "frm_Status_Evento_Status",
                     "frm_Clientes_Eventos_Status_Evento",
                     "frm_Rel_Cadastros_Entidades_Clientes_Status_Evento"
                    Text = "Pesquisa Status Evento"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = " Descrição do Status do Evento"
                    cmb_Campos.Items.Add("DESCRIÇÃO STATUS EVENTO")

                Case "frm_Tipo_Evento_Tipo",
                     "frm_Usuarios_Tipo_Eventos",
                     "frm_Clientes_Eventos_Tipo_Evento",
                     "frm_Rel_Cadastros_Entidades_Clientes_Tipo_Evento"
                    Text = "Pesquisa Tipo Evento"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = " Descrição Tipo Evento"
                    cmb_Campos.Items.Add("DESCRIÇÃO TIPO EVENTO")

                Case "frm_PDV_Impressoras_Modelo_Impressoras_Modelo",
                     "frm_PDV_Impressoras_Impressoras_Modelo"
                    Text = "Pesquisa Modelos Impressoras PDV"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Modelo"
                    cmb_Campos.Items.Add("MODELO")

                ' Route lookups; frm_ControleEntrega is a bare form name listed with the suffixed
                ' keys.
                Case "frm_Rotas_Rotas",
                     "frm_Rel_Faturamento_Rotas",
                     "frm_Pedidos_Faturamento_Agrupado_Rotas",
                     "frm_Montagem_Cargas_Rotas",
                     "frm_Montagem_Cargas_Detalhamento_Rotas",
                     "frm_ControleEntrega"
                    Text = "Pesquisa Rotas"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Rota"
                    cmb_Campos.Items.Add("ROTA")

                Case "frm_Veiculos_Marca_Marca",
                     "frm_Veiculos_Modelo_Marca"
                    Text = "Pesquisa Marca"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Marca"
                    cmb_Campos.Items.Add("MARCA")

                ' One of the few branches that add two field labels: MODELO becomes index 1 and
                ' TIPO index 2. A Codigo_Campo of 2 is therefore valid here, but it makes the
                ' final SelectedIndex assignment throw for a branch with one label.
                Case "frm_Veiculos_Modelo_Modelo",
                     "frm_Transportador_Veiculos_Modelo"
                    Text = "Pesquisa Modelo"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Modelo"
                    cmb_Campos.Items.Add("MODELO")
                    cmb_Campos.Items.Add("TIPO")

                    ' Adds a DS_TIPO_VEICULO column to go with the TIPO label. It gets no Name, so
                    ' it cannot be fetched by name.
                    Dim Coluna_DsTipoVeiculo As New DataGridViewTextBoxColumn
                    Coluna_DsTipoVeiculo.HeaderText = "Tipo"
                    Coluna_DsTipoVeiculo.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Coluna_DsTipoVeiculo.DataPropertyName = "DS_TIPO_VEICULO"
                    Coluna_DsTipoVeiculo.Width = 200
                    dgv_Pesquisa.Columns.Add(Coluna_DsTipoVeiculo)

                ' This branch replaces the standard layout instead of adjusting it. The search box
                ' and field list are disabled, the field list is cut to one entry, all grid
                ' columns are removed and four new ones are added, and the search runs at once
                ' without user input.
                Case "frmInsucessoEntregaNFe"
                    Text = "Pesquisa dos Insucessos de Entrega"
                    ' With txt_Texto and cmb_Campos disabled, the user cannot change the criteria,
                    ' so what is listed depends only on how Pesquisar handles this caller.
                    txt_Texto.Enabled = False
                    cmb_Campos.Enabled = False
                    ' The CÓDIGO item added before the Select is cleared here, so Código
                    ' Lançamento is the only item and index 0 the only valid selection. The final
                    ' assignment of Codigo_Campo therefore throws for any value above 0, and by
                    ' then Pesquisar has already run.
                    cmb_Campos.Items.Clear()
                    cmb_Campos.Items.Add("Código Lançamento")
                    ' This selection is later replaced by Codigo_Campo, so for this caller that
                    ' value has to be 0 or -1.
                    cmb_Campos.SelectedIndex = 0

                    ' Columns.Clear also removes the designed columns, including DS_NOME. Unlike
                    ' the other branches, this one never touches DS_NOME, which no longer exists
                    ' after the clear.
                    dgv_Pesquisa.Columns.Clear()
                    ' The four replacement columns bind CD_LANCAMENTO, NR_SEQUENCIAL, DT_EMISSAO
                    ' and NR_MOTIVO at 100 pixels each. Their headers are written without spaces,
                    ' and none of them gets a Name.
                    Dim Colunacd_Lancamento As New DataGridViewTextBoxColumn
                    Colunacd_Lancamento.HeaderText = "CodigoLancamento"
                    Colunacd_Lancamento.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Colunacd_Lancamento.DataPropertyName = "CD_LANCAMENTO"
                    Colunacd_Lancamento.Width = 100
                    dgv_Pesquisa.Columns.Add(Colunacd_Lancamento)

                    Dim Colunanr_Sequencia As New DataGridViewTextBoxColumn
                    Colunanr_Sequencia.HeaderText = "Sequencia"
                    Colunanr_Sequencia.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Colunanr_Sequencia.DataPropertyName = "NR_SEQUENCIAL"
                    Colunanr_Sequencia.Width = 100
                    dgv_Pesquisa.Columns.Add(Colunanr_Sequencia)

                    Dim Colunadt_Emissao As New DataGridViewTextBoxColumn
                    Colunadt_Emissao.HeaderText = "DataEmissao"
                    Colunadt_Emissao.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Colunadt_Emissao.DataPropertyName = "DT_EMISSAO"
                    Colunadt_Emissao.Width = 100
                    dgv_Pesquisa.Columns.Add(Colunadt_Emissao)

                    Dim Colunanr_Motivo As New DataGridViewTextBoxColumn
                    Colunanr_Motivo.HeaderText = "MotivoInsucesso"
                    Colunanr_Motivo.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Colunanr_Motivo.DataPropertyName = "NR_MOTIVO"
                    Colunanr_Motivo.Width = 100
                    ' All four columns are added before Pesquisar is called, so the grid already
                    ' has its final columns when the search runs.
                    dgv_Pesquisa.Columns.Add(Colunanr_Motivo)

                    ' Pesquisar is called here, inside the Select and before Codigo_Campo and
                    ' X_Metodo are applied. No prefill Case matches this key, so the flag stays
                    ' False and the search is not run again at the end of the handler.
                    Pesquisar()
                Case "frm_Regiao_Regiao",
                     "frm_Outras_Notas_Dinamico_Regiao",
                     "frm_Impressao_Coletiva_Notas_Fiscais_Regiao",
                     "frm_Montagem_Cargas_Detalhamento_Regiao",
                     "frm_Entidades_Manutencao_Regiao",
                     "frm_Notas_Faturamento_Dinamico_Regiao",
                     "frm_Clientes_Regiao",
                     "frm_Fornecedor_Regiao",
                     "frm_Transportador_Regiao",
                     "frm_Vendedor_Regiao",
                     "frm_Rel_Faturamento_Regiao",
                     "frm_Rel_Financeiro_Regiao",
                     "frm_Rel_Cadastros_Entidades_Regiao",
                     "frm_Regiao"
                    Text = "Pesquisa Regiões"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Região"
                    cmb_Campos.Items.Add("REGIÃO")

                Case "frm_Setor_Setor",
                     "frm_Materiais_Ficha_Tecnica_Setor"
                    Text = "Pesquisa Setor"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Setor"
                    cmb_Campos.Items.Add("SETOR")

                ' Every currency key, including those without the frm_ prefix, gets the Moedas
                ' caption, the Moeda header and the MOEDA label at index 1.
                Case "frm_Financeiro_Moedas_Moeda",
                     "frm_Financeiro_Renegociacao_Moeda",
                     "frm_Orcamentos_Moeda",
                     "frm_Entidades_Manutencao_Moeda",
                     "frm_Tabela_Precos_Itens_Moeda",
                     "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Moeda",
                     "frm_Entidades_Dados_Padroes_Moeda",
                     "frm_Forma_Pagamento_Moeda",
                     "frm_Financeiro_Lancamentos_Diarios_Moeda",
                     "frm_Financeiro_Configuracoes_Moeda",
                     "frm_Rel_Financeiro_Moeda",
                     "frm_Financeiro_Baixa_Titulos_Baixa_Moeda",
                     "frm_Financeiro_Baixa_Titulos_Contas_AReceber_Moeda",
                     "frm_Financeiro_Baixa_Titulos_Contas_APagar_Moeda",
                     "frm_Pedidos_Moeda",
                     "frm_Pedidos_Balcao_Moeda",
                     "frm_Compras_Cotacao_Moeda",
                     "frm_Compras_Ordem_Compra_Moeda",
                     "frm_Financeiro_Baixa_Titulos_Moeda",
                     "frm_Financeiro_Boletos_Arquivo_Retorno_Moeda",
                     "frm_Clientes_Moeda",
                     "frm_Financeiro_Conta_Corrente_Transferencias_Moeda",
                     "frm_Pedidos_Configuracoes_Moeda",
                     "frm_Financeiro_Titulos_APagar_Moeda",
                     "frm_Financeiro_Titulos_AReceber_Moeda",
                     "frm_NotaFiscal_Entrada_Moeda",
                     "frm_Pedidos_Rapido_Moeda",
                     "frm_Pre_Calculo_Importacao_Moeda",
                     "frm_Importar_Lancamentos_Moeda",
                     "frm_Notas_Faturamento_Moeda",
                     "frm_Notas_Faturamento_Simplificado_Moeda",
                     "frm_Financeiro_Manutencao_Moeda",
                     "frm_Outras_Notas_Informacao_Importacao_Moeda",
                     "frm_NotaFiscal_Entrada_Informacao_Importacao_Moeda",
                     "frm_Notas_Faturamento_Exportacao_Moeda",
                     "frm_Modelo_Baixa_Titulos_Itens_Moeda",
                     "frm_Importacao_Financeira_Moeda",
                     "DeclaracaoImportacaoView_Moeda",
                     "frmAcertoFinanceiroContaCaixaMoeda",
                     "frmAcertoFinanceiroTitulosTerceirosMoeda"
                    Text = "Pesquisa Moedas"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Moeda"
                    cmb_Campos.Items.Add("MOEDA")

                ' frm_Filial_Configuracoes_Importar_Folha_Pagamento_Carteira is listed here and
                ' again in the payroll Case that follows. This Case is matched first, so that
                ' caller gets the Carteira setup.
                Case "frm_Carteira_Carteira", "frm_Financeiro_Renegociacao_Carteira",
                     "frm_Pre_Venda_Simplificado_Carteira",
                     "frm_Outras_Notas_Dinamico_Carteira",
                     "frm_Impressao_Coletiva_Notas_Fiscais_Carteira",
                     "frm_Entidades_Manutencao_Carteira",
                     "frm_Financeiro_Impressao_Coletiva_Duplicata_Carteira_Parcela",
                     "frm_Empresa_Configuracao_Imposto_Retido_CP_Carteira",
                     "frm_Financeiro_GNRE_CP_Carteira",
                     "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Carteira_CP",
                     "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Carteira_CR",
                     "frm_Requisicao_Carteira",
                     "frm_Importa_Dados_Ultimos_Lancamentos_Carteira_Gerar",
                     "frm_Importa_Dados_Ultimos_Lancamentos_Carteira",
                     "frm_Importar_NFe_Carteira",
                     "frm_Importar_CTe_Carteira",
                     "frm_Notas_Faturamento_NFSe_Carteira",
                     "frm_Ordem_Servico_Manutencao_Carteira",
                     "frm_Ordem_Servico_Simplificado_Carteira",
                     "frm_Ordem_Servico_Configuracoes_Carteira",
                     "frm_Importar_Conferencia_Estoque_Carteira",
                     "frm_Contratos_Gestao_Carteira",
                     "frm_Entidades_Dados_Padroes_Carteira",
                     "frm_Consulta_Documentos_Fiscais_Carteira",
                     "frm_Tabela_Precos_Itens_Carteira",
                     "frm_Requisicao_Configuracoes_Carteira",
                     "frm_Financeiro_Projecoes_Carteira",
                     "frm_Orcamentos_Balcao_Carteira",
                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Carteira_Entidade",
                     "frm_Montagem_Cargas_Detalhamento_Carteira",
                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Carteira",
                     "frm_Materiais_Carteiras_Autorizada_Carteira",
                     "frm_Ordem_Servico_Agrupamento_Carteira",
                     "frm_Ordem_Servico_Agrupamento_Carteira_OS",
                     "frm_Financeiro_Agrupamento_Fatura_Carteira_Boleto",
                     "frm_Financeiro_GNRE_Carteira",
                     "frm_Financeiro_Impressao_Coletiva_Duplicata_Carteira",
                     "frm_NotaFiscal_Entrada_Carteira",
                     "frm_Financeiro_Cheques_Recebidos_Carteira",
                     "frm_Notas_Faturamento_Carteira",
                     "frm_Notas_Faturamento_Simplificado_Carteira",
                     "frm_Financeiro_Titulos_APagar_Carteira",
                     "frm_Financeiro_Titulos_APagar_Parcelas_Carteira",
                     "frm_Financeiro_Titulos_AReceber_Carteira",
                     "frm_Financeiro_Titulos_AReceber_Parcelas_Carteira",
                     "frm_Filial_Configuracoes_Importar_Folha_Pagamento_Carteira",
                     "frm_Orcamentos_Carteira",
                     "frm_Outras_Notas_Carteira",
                     "frm_Compras_Ordem_Compra_Carteira",
                     "frm_Compras_Sugestao_Carteira",
                     "frm_Compras_Cotacao_Carteira",
                     "frm_Clientes_Carteira",
                     "frm_Financeiro_Manutencao_Carteira",
                     "frm_Rel_Compras_Carteira",
                     "frm_Financeiro_Boletos_Arquivo_Remessa_Carteira",
                     "frm_Financeiro_DDA_Arquivo_Remessa_Carteira",
                     "frm_Financeiro_DDA_Arquivo_Retorno_Carteira",
                     "frm_Pedidos_Carteira",
                     "frm_Pedidos_Balcao_Carteira",
                     "frm_Ordem_Servico_Carteira",
                     "frm_Fornecedor_Carteira",
                     "frm_Pre_Venda_Carteira",
                     "frm_Importar_Lancamentos_Carteira",
                     "frm_Financeiro_Baixa_Titulos_Carteira",
                     "frm_Importar_NFe_Outras_Notas_Carteira",
                     "frm_Importar_NFe_NotaFiscal_Entrada_Carteira",
                     "frm_Pedidos_Impressao_Coletiva_Carteira",
                     "frm_Financeiro_Boletos_Impressao_Coletiva_Carteira",
                     "frm_Forma_Pagamento_Carteira",
                     "frm_Pedidos_Rapido_Carteira",
                     "frm_Pedidos_Configuracoes_Carteira",
                     "frm_Rel_Faturamento_Carteira",
                     "frm_Rel_Financeiro_Carteira",
                     "frm_Rel_Financeiro_Carteira_Parcela",
                     "frm_Rel_Contabil_Carteira",
                     "frm_Rel_Fiscal_Carteira",
                     "frm_CTe_Carteira",
                     "frm_Rel_CTE_Carteira",
                     "frm_Notas_Faturamento_Parcelas_Carteira",
                     "frm_Pedidos_Parcelas_Carteira",
                     "frm_Tipo_Documentos_Carteira",
                     "frm_Entidades_Carteiras_Autorizada_Carteira",
                     "frm_Financeiro_Configuracoes_Carteira",
                     "frm_Financeiro_Configuracoes_Carteira_Cheque",
                     "frm_Financeiro_Agrupamento_Fatura_Carteira",
                     "frm_Pedidos_Faturamento_Agrupado_Carteira",
                     "frm_Notas_Faturamento_Dinamico_Carteira",
                     "frm_Requisicao_Simplificada_Carteira",
                     "frm_Orcamentos_Configuracoes_Carteira",
                     "frm_PreVenda_Configuracoes_Carteira",
                     "frm_Rel_Cadastros_Carteira",
                     "frm_Contratos_Manutencao_Carteira",
                     "frm_Financeiro_Configuracoes_CarteiraCooperado",
                     "frm_Entidades_Cota_Capital_Carteira",
                     "frm_Carteira",
                     "frm_Importar_NFSe_NotaFiscal_Entrada_Carteira",
                     "frm_Importar_NFSe_Carteira",
                     "frmAcertoFinanceiroPesquisaTitulosChequesCarteira",
                     "frmAcertoFinanceiroChequesRecebidosCarteira",
                     "frmAcertoFinanceiroTitulosTerceirosCarteira",
                     "frm_Pedidos_Faturamento_Agrupado_CarteiraGerarNF",
                     "frmAcertoFinanceiroOperacoesCarteira",
                     "frmAcertoFinanceiroTitulosTerceirosParcelas",
                     "frm_Contratos_Manutencao_Carteira",
                     "frm_NotaFiscal_Entrada_Parcelas_Carteira",
                     "frm_Importar_NFCom_Carteira",
                     "frm_Importar_NFCom_NotaFiscal_Entrada_Carteira",
                     "frm_Financeiro_Baixa_Titulos_CarteiraParcela",
                     "frm_Importar_NFCe_Carteira"
                    Text = "Pesquisa Carteira"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Carteira"
                    cmb_Campos.Items.Add("CARTEIRA")

                ' Only the two payroll keys without the _Carteira suffix reach this branch. The
                ' header reads Filial while the field label is ATIVIDADE; labels and headers are
                ' separate strings.
                Case "frm_Filial_Configuracoes_Importar_Folha_Pagamento",
                     "frm_Importar_Folha_Pagamento",
                     "frm_Filial_Configuracoes_Importar_Folha_Pagamento_Carteira"
                    Text = "Pesquisa Configuração Importar Folha de Pagamento"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Filial"
                    cmb_Campos.Items.Add("ATIVIDADE")

                ' User lookups offer two fields, USUÁRIO at index 1 and LOGIN at index 2.
                Case "frm_Usuarios_Usuarios",
                     "frm_Mensagem_Mobile_Usuarios",
                     "frm_Agenda_Compromissos_Filtro_Usuarios",
                     "frm_Rel_Cadastros_Usuarios",
                     "frm_Rel_Compras_Usuarios",
                     "frm_Agenda_Compromissos_Itens_Usuarios",
                     "frm_Computadores_Usuarios",
                     "frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_Comprador",
                     "frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_Conferente",
                     "frm_Usuarios_Supervisor",
                     "frm_Clientes_Eventos_Usuarios"
                    Text = "Pesquisa Usuários"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Usuário"
                    cmb_Campos.Items.Add("USUÁRIO")
                    ' No column bound to a login field is added here, so LOGIN is offered as a
                    ' field while the grid shows only the designed columns.
                    cmb_Campos.Items.Add("LOGIN")

                Case "frm_Tipo_Embalagem_Tipo_Embalagem",
                     "frm_Orcamentos_Balcao_Tipo_Embalagem",
                     "frm_Rel_Fiscal_Tipo_Embalagem",
                     "frm_Rel_Faturamento_Tipo_Embalagem",
                     "frm_Pedidos_Itens_Tipo_Embalagem",
                     "frm_Pedidos_Rapido_Tipo_Embalagem",
                     "frm_Pedidos_Balcao_Tipo_Embalagem",
                     "frm_Materiais_Tipo_Embalagem"
                    Text = "Pesquisa Tipos de Embalagem"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Tipo de Embalagem"
                    cmb_Campos.Items.Add("TIPO")

                ' frm_Rel_Compras_Status appears twice in this list; the second entry makes no
                ' difference to matching.
                Case "frm_Status_Status",
                     "frm_Rel_NFe_Status",
                     "frm_Busca_Orcamentos_Pendentes_Status",
                     "frm_Rel_Compras_Status",
                     "frm_Montagem_Cargas_Status",
                     "frm_Rel_Faturamento_Status",
                     "frm_Rel_Compras_Status",
                     "frm_Ordem_Servico_Configuracoes_Status",
                     "frm_Orcamentos_Configuracoes_Status",
                     "frm_Compras_Cotacao_Status",
                     "frm_Compras_Solicitacao_Status",
                     "frm_Notas_Faturamento_Status",
                     "frm_Rel_Materiais_Status",
                     "frm_Ordem_Servico_Agrupamento_Staus_Filtro",
                     "frm_Busca_Ordem_Servico_Pendentes_Status",
                     "DeclaracaoImportacaoView_Status"
                    Text = "Pesquisa Status"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Status"
                    cmb_Campos.Items.Add("STATUS")

                Case "frm_Financeiro_Portador_Portador",
                     "frm_Financeiro_GNRE_CP_Portador",
                     "frm_NotaFiscal_Entrada_Portador",
                     "frm_Rel_Financeiro_Portador",
                     "frm_Financeiro_GNRE_Portador",
                     "frm_Financeiro_Titulos_APagar_Portador",
                     "frm_Financeiro_Titulos_AReceber_Portador",
                     "frm_Financeiro_Manutencao_Portador",
                     "frm_Importar_NFe_Portador"
                    Text = "Pesquisa Portador"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Portador"
                    cmb_Campos.Items.Add("PORTADOR")

                Case "frm_Grade_Tributaria_Grade_Tributaria",
                     "frm_Grade_Tributaria_Manutencao_Grade_Tributaria",
                     "frm_Importar_NFe_Grade_Tributaria",
                     "frm_Simulador_Venda_Grade_Tributaria",
                     "frm_Importar_NFe_NotaFiscal_Entrada_Grade_Tributaria",
                     "frm_Importar_NFe_Outras_Notas_Grade_Tributaria",
                     "frm_Materiais_SubGrupo_Grade_Tributaria",
                     "frm_Materiais_Grade_Tributaria",
                     "DeclaracaoImportacaoImportarView_Grade_Tributaria",
                     "frm_Importar_NFCom_Grade_Tributaria",
                     "frm_Importar_NFCom_NotaFiscal_Entrada_Grade_Tributaria",
                     "frm_Importar_NFCe_Grade_Tributaria",
                     "frm_Importar_NFCe_Grade_Tributaria"
                    Text = "Pesquisa Grade Tributária"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Grade"
                    cmb_Campos.Items.Add("GRADE")

                ' Department lookups from many screens. The earlier frm_Departamento Case is a
                ' different key with the same header and label but no caption.
                Case "frm_Departamentos_Departamentos",
                     "frm_Rel_Faturamento_Departamento",
                     "frm_Agenda_Compromissos_Filtro_Departamentos",
                     "frm_Ordem_Servico_Servicos_Departamento",
                     "frm_Orcamentos_Servicos_Departamentos",
                     "frm_Ordem_Servico_Produtos_Departamento",
                     "frm_SubDepartamentos_Departamento",
                     "frm_Contatos_Departamentos",
                     "frm_Usuarios_Departamentos",
                     "frm_Usuarios_Departamentos_Permitidos_Departamentos",
                     "frm_Agenda_Compromissos_Itens_Departamentos",
                     "frm_Entidades_Funcionario_Salarios_Departamentos",
                     "frm_Orcamentos_Itens_Departamento",
                     "frm_Clientes_Eventos_Departamentos",
                     "frm_Compras_Solicitacao_Departamentos"
                    Text = "Pesquisa Departamentos"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Departamento"
                    cmb_Campos.Items.Add("DEPARTAMENTO")

                ' frm_TipoAcesso is matched by the earlier Case with the same key. Only
                ' frm_Materiais_Almoxarifado_Transferencias_Tipo_Acesso reaches this branch and
                ' gets the Pesquisa Tipo de Acesso caption and the TIPO ACESSO label.
                Case "frm_TipoAcesso",
                     "frm_Materiais_Almoxarifado_Transferencias_Tipo_Acesso"
                    Text = "Pesquisa Tipo de Acesso"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Tipo de Acesso"
                    cmb_Campos.Items.Add("TIPO ACESSO")

                ' frm_FinalidadeSaida is matched by the earlier Case with the same key. Only
                ' frm_Materiais_Almoxarifado_Transferencias_Finalidade_Saida reaches this branch
                ' and gets this caption and the FINALIDADE SAIDA label.
                Case "frm_FinalidadeSaida",
                     "frm_Materiais_Almoxarifado_Transferencias_Finalidade_Saida"
                    Text = "Pesquisa Finalidade de saída"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Finalidade de Saída"
                    cmb_Campos.Items.Add("FINALIDADE SAIDA")

                ' Accounting history lookups. The HISTÓRICO label added here lands at index 1,
                ' which is the item the prefill block below selects for fifteen of these keys. Any
                ' change to the labels this branch adds shifts what that prefill searches on.
                Case "frm_Contabil_Historicos_Historicos",
                     "frm_Importar_CTe_Historicos",
                     "frm_Financeiro_Configuracoes_Historico_CTB_Padrao_CHQ_Emitido",
                     "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Historicos",
                     "frm_Empresa_Historico_Tarifa_TEF",
                     "frm_Rel_Financeiro_Historicos",
                     "frm_Rel_Contabil_Historicos",
                     "frm_Financeiro_Configuracoes_Historicos_CR_Automatico",
                     "frm_Financeiro_Configuracoes_Historicos_CP_Automatico",
                     "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Historicos",
                     "frm_Financeiro_Pagamento_Maior_Historicos",
                     "frm_Filial_Historico_Devolucao",
                     "frm_Filial_Recebimentos_Adiantamento_Historicos",
                     "frm_Filial_Pagamentos_Adiantamento_Historicos",
                     "frm_Financeiro_Configuracoes_Historicos",
                     "frm_Financeiro_Configuracoes_Historicos_CP",
                     "frm_Materiais_Historicos",
                     "frm_Tabela_Contabil_Historicos",
                     "frm_Financeiro_Conta_Corrente_Transferencias_Historicos",
                     "frm_Financeiro_Cheques_Recebidos_Baixas_Historicos",
                     "frm_Financeiro_Cheques_Emitidos_Historicos",
                     "frm_Financeiro_Cheques_Emitidos_Movimentacao_Historicos",
                     "frm_Financeiro_Cheques_Recebidos_Movimentacao_Historicos",
                     "frm_Financeiro_Titulos_APagar_Historicos",
                     "frm_Filial_Configuracoes_Importar_Folha_Pagamento_Historicos",
                     "frm_Financeiro_Titulos_AReceber_Historicos",
                     "frm_NotaFiscal_Entrada_Itens_Historicos",
                     "frm_Financeiro_Lancamentos_Diarios_Historicos",
                     "frm_Financeiro_Baixa_Titulos_Baixa_Historicos",
                     "frm_Filial_Recebimentos_Historicos",
                     "frm_Filial_Pagamentos_Historicos",
                     "frm_Financeiro_Baixa_Titulos_Historicos",
                     "frm_Filial_Juros_Pagamento_Historicos",
                     "frm_Filial_Multa_Pagamento_Historicos",
                     "frm_Filial_Juros_Recebimentos_Historicos",
                     "frm_Filial_Multa_Recebimentos_Historicos",
                     "frm_Filial_Desconto_Pagamento_Historicos",
                     "frm_Filial_Desconto_Recebimentos_Historicos",
                     "frm_PDV_Impressoras_Historico_PDV_Historicos",
                     "frm_PDV_Impressoras_Historico_Recebimento_TEF_Historicos",
                     "frm_PDV_Impressoras_Historico_Sangria_PDV_Historicos",
                     "frm_Filial_Historico_RecebimentosAVista_Historicos",
                     "frm_Financeiro_Recibos_Historicos",
                     "frm_Financeiro_Boletos_Arquivo_Retorno_Historicos",
                     "frm_Contabil_Lancamentos_CTB_Historicos",
                     "frm_Importar_Folha_Pagamento_Historicos",
                     "frm_Plano_Contas_Gerencial_Historicos",
                     "frm_Importar_NFe_NotaFiscal_Entrada_Historicos",
                     "frm_PDV_Impressoras_Historico_Adiantamentos_TEF_Historicos",
                     "frm_Modelo_Baixa_Titulos_Itens_Historicos",
                     "frm_Importacao_Financeira_Historicos",
                     "frm_Consulta_Lancamentos_Contabeis_Historicos",
                     "frm_Requisicao_Contabilizacao",
                     "frmAcertoFinanceiroContaCaixaHistorico",
                     "frmAcertoFinanceiroTitulosTerceirosHistorico",
                     "frmSituacaoTitulosHistoricoContabilTaxa",
                     "frmSituacaoTitulosHistoricoContabilTransferencia",
                     "frmAcertoFinanceiroOperacoesHistorico",
                     "frm_Notas_Faturamento_Configuracoes_Historico_Contabil_Darf",
                     "frm_Usuarios_Historicos",
                     "frm_Fornecedor_Historicos_Juros",
                     "frm_Fornecedor_Historicos_Multa",
                     "frm_Fornecedor_Historicos_Desconto",
                     "frm_Fornecedor_Historicos_Variacao",
                     "frm_Filial_HistoricoVariacaoAtiva",
                     "frm_Filial_HistoricoVariacaoPassiva",
                     "frm_Importar_NFCom_Historicos",
                     "frm_Importar_NFCom_NotaFiscal_Entrada_Historicos"
                    Text = "Pesquisa Histórico Contábil"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Histórico"
                    cmb_Campos.Items.Add("HISTÓRICO")

                ' Situation-status lookups from service-order, quote and user screens; the header
                ' and the label are both Status.
                Case "frm_Status_Ordem_Servico_Status_Situacao_OS",
                     "frm_Compras_Configuracoes_Status_Situacao_OS",
                     "frm_Ordem_Servico_Manutencao_Situacao",
                     "frm_Busca_Orcamentos_Pendentes_Status_Situacao_OS",
                     "frm_Ordem_Servico_Simplificado_Status_Situacao_OS",
                     "frm_Forma_Pagamento_Status_Situacao",
                     "frm_Usuarios_Status_Situacoes",
                     "frm_Empresa_Fluxograma_Situacoes",
                     "frm_Ordem_Servico_Agrupamento",
                     "frm_Ordem_Servico_Agrupamento_Status_Situacao_Filtro",
                     "frm_Orcamentos_Configuracoes_Status_Situacao_Orcamento",
                     "frm_Orcamentos_Status_Situacao_Orcamento",
                     "frm_Orcamentos_Balcao_Status_Situacao_Orcamento",
                     "frm_Ordem_Servico_Configuracoes_Status_Situacao_OS",
                     "frm_Rel_Faturamento_Status_Situacao_OS",
                     "frm_Ordem_Servico_Status_Situacao_OS",
                     "frm_Busca_Ordem_Servico_Pendentes_Status_Situacao_OS",
                     "frm_Usuarios_Situacoes"
                    Text = "Pesquisa Status de Situação de Ordem de Serviço"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Status"
                    cmb_Campos.Items.Add("STATUS")
                Case "frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Tabela_Consumo",
                     "frm_Materiais_Ficha_Tecnica_Tabela_Consumo",
                     "frm_Materiais_Ordem_Producao_Tabela_Producao_Tabela_Consumo"
                    Text = "Pesquisa Tabela de Consumo"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Tabela"
                    cmb_Campos.Items.Add("TABELA")

                ' The header is Status while the field label added is TABELA.
                Case "frm_Rel_NFe_Status_NFe"
                    Text = "Pesquisa Tabela de Status NF-e"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Status"
                    cmb_Campos.Items.Add("TABELA")

                ' Obra lookups add a second field label and a matching NR_CD_OBRA column: OBRA is
                ' index 1 and CÓDIGO DA OBRA index 2.
                Case "frm_Obras",
                     "frm_Veiculos_Horas_Trabalhadas_Obras",
                     "frm_Custos_Desdobramentos_Obras",
                     "frm_Notas_Faturamento_Servicos_Obras",
                     "frm_Notas_Faturamento_Itens_Obras",
                     "frm_Contratos_Gestao_Obras",
                     "frm_Contratos_Gestao_Valores_Variaveis_Obras",
                     "frm_Pedidos_Obras",
                     "frm_Pedidos_Balcao_Obras",
                     "frm_Pedidos_Rapido_Obras",
                     "frm_Ordem_Servico_Obras",
                     "frm_Ordem_Servico_Simplificado_Obras",
                     "frm_Requisicao_Obras",
                     "frm_Requisicao_Simplificada_Obras",
                     "frm_Rel_Materiais_Obras",
                     "frm_Ordem_Producao_Obras",
                     "frm_Rel_Contabil_Obras",
                     "frm_Rel_Faturamento_Obras",
                     "frm_Orcamentos_Balcao_Obras",
                     "frm_Importar_Lancamentos_Obras",
                     "frm_Orcamentos_Obras",
                     "frm_Compras_Solicitacao_Obras",
                     "frm_Pedidos_Itens_Obras",
                     "frm_Pedidos_Servicos_Obras",
                     "frm_Orcamentos_Itens_Obras",
                     "frm_Orcamentos_Servicos_Obras",
                     "frm_Ordem_Servico_Servicos_Obras",
                     "frm_Ordem_Servico_Produtos_Obras",
                     "frm_Orcamentos_Balcao_Obras_Item",
                     "frm_NotaFiscal_Entrada_Obra",
                     "frm_Importar_NFe",
                     "frm_Importar_NFSe_NotaFiscal_Entrada_Obras",
                     "frm_Importar_NFSe_Obras",
                     "frm_Importar_CTe_Obras"
                    Text = "Pesquisa Tabela de Obra"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Obra"
                    cmb_Campos.Items.Add("OBRA")
                    cmb_Campos.Items.Add("CÓDIGO DA OBRA")

                    ' This column gets no Name, so it is identified only by its DataPropertyName
                    ' NR_CD_OBRA.
                    Dim Coluna_NrCdObra As New DataGridViewTextBoxColumn
                    Coluna_NrCdObra.HeaderText = "Código da Obra"
                    Coluna_NrCdObra.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Coluna_NrCdObra.DataPropertyName = "NR_CD_OBRA"
                    Coluna_NrCdObra.Width = 200
                    dgv_Pesquisa.Columns.Add(Coluna_NrCdObra)
                    ' Called only in this branch and after the NR_CD_OBRA column is added, so the
                    ' grid passed in already has every column this lookup shows. It receives the
                    ' form's own Name, not the caller key.
                    ConfigurarExibicaoColunasGrid(Name, dgv_Pesquisa, True)

                Case "frm_Tipo_Atendimento",
                     "frm_Compras_Configuracoes_Tipo_Atendimento",
                     "frm_Compras_Configuracoes_Tipo_Atendimento",
                     "frm_Rel_Faturamento_Tipo_Atendimento",
                     "frm_Ordem_Servico_Tipo_Atendimento",
                     "frm_Ordem_Servico_Simplificado_Tipo_Atendimento",
                     "frm_Usuarios_Tipo_Atendimento"
                    Text = "Pesquisa Tipo de Atendimento"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Tipo"
                    cmb_Campos.Items.Add("TIPO")

                Case "frm_Configuracoes_Mivorio_EDoc"
                    Text = "Pesquisa Configurações Mivorio e-Doc"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Email"
                    cmb_Campos.Items.Add("EMAIL")

                ' The user-group branch adds TIPO as its field label, although the header reads
                ' Grupo.
                Case "frm_Usuarios_Grupo_Grupo",
                     "frm_Usuarios_Grupo"
                    Text = "Pesquisa Grupo de Usuários"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Grupo"
                    cmb_Campos.Items.Add("TIPO")

                Case "frm_Materiais_Promocao_Exclusao_Multipla_FrPagto"
                    Text = "Pesquisa Forma de Pagamento"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Forma de Pagamento"
                    cmb_Campos.Items.Add("FORMA DE PAGAMENTO")
                ' frm_Entidades_Cota_Capital_FrPagto is also in the forms-of-payment list above,
                ' which is matched first. That caller therefore gets the writable
                ' PR_ADMINISTRADORA_TEF layout set up there, not this branch.
                Case "frm_Entidades_Cota_Capital_FrPagto"
                    Text = "Pesquisa Forma de Pagamento"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Forma de Pagamento"
                    cmb_Campos.Items.Add("FORMA DE PAGAMENTO")
                Case "frm_Avaliacao_Mercado"
                    Text = "Pesquisa Avaliação de Mercado"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Material Avaliado"
                    cmb_Campos.Items.Add("MATERIAL")
                Case "frm_Concorrente"
                    Text = "Pesquisa Concorrente"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Nome do Concorrente"
                    cmb_Campos.Items.Add("NOME")
                Case "frm_Contabil_Imposto_Variacao"
                    Text = "Pesquisa Imposto"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Descrição do Imposto"
                    cmb_Campos.Items.Add("DESCRICAO")
                Case "frm_Contabil_Imposto_Variacao_Imposto"
                    Text = "Pesquisa Imposto"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Descrição do Imposto"
                    cmb_Campos.Items.Add("DESCRICAO")
                ' Import-declaration lookups show the supplier in DS_NOME and add NR_DI:
                ' FORNECEDOR is index 1 and NÚMERO DI index 2, with a Número DI column that gets
                ' no Name.
                Case "DeclaracaoImportacaoView"
                    Text = "Pesquisa Declaração Importação"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Fornecedor"
                    cmb_Campos.Items.Add("FORNECEDOR")
                    cmb_Campos.Items.Add("NÚMERO DI")
                    Dim Coluna_NrDi As New DataGridViewTextBoxColumn
                    Coluna_NrDi.HeaderText = "Número DI"
                    Coluna_NrDi.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    Coluna_NrDi.DataPropertyName = "NR_DI"
                    Coluna_NrDi.Width = 200
                    dgv_Pesquisa.Columns.Add(Coluna_NrDi)

                ' Both unit keys, the plain unit and the conversion unit, share one setup.
                Case "DeclaracaoImportacaoAdicaoItensView_Unidade",
                     "DeclaracaoImportacaoAdicaoItensView_UnidadeConversao"
                    Text = "Pesquisa Unidades"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Unidade"
                    cmb_Campos.Items.Add("UNIDADE")
                Case "DeclaracaoImportacaoAdicaoItensView_Adicao"
                    Text = "Pesquisa Adições"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Nr Adição"
                    cmb_Campos.Items.Add("ADIÇÃO")
                Case "frm_FuncionariosExpediente"
                    Text = "Pesquisa Funcionários Expedientes"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Descrição"
                    cmb_Campos.Items.Add("DESCRIÇÃO")
                Case "frm_FuncionariosExpediente_Expediente"
                    Text = "Pesquisa Funcionários Expedientes"
                    dgv_Pesquisa.Columns("DS_NOME").HeaderText = "Descrição"
                    cmb_Campos.Items.Add("DESCRIÇÃO")
            End Select

            ' Second pass over the same key, run once the layout is final. For history callers it
            ' reads the history box of the calling form. If that box holds free text instead of a
            ' numeric code, the text is copied into txt_Texto, the name field and index 1 of
            ' cmb_Metodo are selected, and X_Pesquisa_Nome_Digitado is set so the search runs at
            ' the end of this handler. Numeric or blank text leaves everything as set up above.
            Select Case frm_Chamou
                ' Example: if the receivable form's history box holds "JUROS SOBRE ATRASO",
                ' IsNumeric returns False and the trimmed text is not empty, so the prefill runs.
                ' "125" is numeric and "   " trims to empty; both skip it, leaving txt_Texto
                ' untouched and the flag False.
                Case "frm_Financeiro_Titulos_AReceber_Historicos"
                    'Se Texto do Historico Antecipação for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Financeiro_Titulos_AReceber.txt_Historico.Text) = False AndAlso Trim(frm_Financeiro_Titulos_AReceber.txt_Historico.Text) <> "" Then
                        ' Setting the flag instead of calling Pesquisar here puts off the search
                        ' until Codigo_Campo and X_Metodo have been applied at the end of the
                        ' handler.
                        X_Pesquisa_Nome_Digitado = True
                        ' Index 1 exists because the history branch above added HISTÓRICO after
                        ' CÓDIGO. Had that branch added nothing, this assignment would throw and
                        ' the catch would end the handler before the text is copied.
                        cmb_Campos.SelectedIndex = 1
                        ' cmb_Metodo gets no items in this handler, so index 1 must already exist
                        ' there, or this assignment throws.
                        cmb_Metodo.SelectedIndex = 1
                        ' The caller's text is copied as it is, not trimmed; Trim is used only in
                        ' the emptiness test.
                        txt_Texto.Text = frm_Financeiro_Titulos_AReceber.txt_Historico.Text
                    End If
                ' Same test and steps as the receivable case, reading the payable form's history
                ' box.
                Case "frm_Financeiro_Titulos_APagar_Historicos"
                    'Se Texto do Historico Antecipação for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Financeiro_Titulos_APagar.txt_Historico.Text) = False AndAlso Trim(frm_Financeiro_Titulos_APagar.txt_Historico.Text) <> "" Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Titulos_APagar.txt_Historico.Text
                    End If
                Case "frm_Financeiro_Conta_Corrente_Transferencias_Historicos"
                    'Se Texto do Historico for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Financeiro_Conta_Corrente_Transferencias.txt_Historico.Text) = False AndAlso Trim(frm_Financeiro_Conta_Corrente_Transferencias.txt_Historico.Text) <> "" Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Conta_Corrente_Transferencias.txt_Historico.Text
                    End If
                Case "frm_Financeiro_Cheques_Recebidos_Baixas_Historicos"
                    'Se Texto do Historico for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Financeiro_Cheques_Recebidos_Baixas.txt_Historico.Text) = False AndAlso Trim(frm_Financeiro_Cheques_Recebidos_Baixas.txt_Historico.Text) <> "" Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Cheques_Recebidos_Baixas.txt_Historico.Text
                    End If
                Case "frm_Financeiro_Boletos_Arquivo_Retorno_Historicos"
                    'Se Texto do Historico for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Financeiro_Boletos_Arquivo_Retorno.txt_Historico.Text) = False AndAlso Trim(frm_Financeiro_Boletos_Arquivo_Retorno.txt_Historico.Text) <> "" Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Boletos_Arquivo_Retorno.txt_Historico.Text
                    End If
                Case "frm_Financeiro_Lancamentos_Diarios_Historicos"
                    'Se Texto do Historico for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Financeiro_Lancamentos_Diarios.txt_Historico.Text) = False AndAlso Trim(frm_Financeiro_Lancamentos_Diarios.txt_Historico.Text) <> "" Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Lancamentos_Diarios.txt_Historico.Text
                    End If
                Case "frm_Importar_Folha_Pagamento_Historicos"
                    'Se Texto do Historico for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Importar_Folha_Pagamento.txt_Historico.Text) = False AndAlso Trim(frm_Importar_Folha_Pagamento.txt_Historico.Text) <> "" Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Importar_Folha_Pagamento.txt_Historico.Text
                    End If
                Case "frm_Financeiro_Cheques_Emitidos_Historicos"
                    'Se Texto do Historico for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Financeiro_Cheques_Emitidos.txt_Historico.Text) = False AndAlso Trim(frm_Financeiro_Cheques_Emitidos.txt_Historico.Text) <> "" Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Cheques_Emitidos.txt_Historico.Text
                    End If
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Historicos"
                    'Se Texto do Historico Antecipação for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Historico.Text) = False AndAlso Trim(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Historico.Text) <> "" Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Historico.Text
                    End If
                Case "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Historicos"
                    'Se Texto do Historico Antecipação for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento.txt_Historico.Text) = False AndAlso Trim(frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento.txt_Historico.Text) <> "" Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento.txt_Historico.Text
                    End If
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Historicos"
                    'Se Texto do Historico Antecipação for Númerico ou Código, deixo somente o cód. no Campo para facilitar a pesquisa por Descrição
                    If IsNumeric(frm_Financeiro_Baixa_Titulos_Baixa.txt_Historico.Text) = False AndAlso Trim(frm_Financeiro_Baixa_Titulos_Baixa.txt_Historico.Text) <> "" Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_Historico.Text
                    End If
                ' The supplier cases read four different boxes of frm_Fornecedor. They test
                ' emptiness with String.IsNullOrEmpty on the trimmed text, which gives the same
                ' result as the <> "" test above because VB's Trim returns an empty string for
                ' Nothing.
                Case "frm_Fornecedor_Historicos_Juros"
                    If IsNumeric(frm_Fornecedor.txtContabilHistoricoJuros.Text) = False AndAlso Not String.IsNullOrEmpty(Trim(frm_Fornecedor.txtContabilHistoricoJuros.Text)) Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Fornecedor.txtContabilHistoricoJuros.Text
                    End If
                Case "frm_Fornecedor_Historicos_Multa"
                    If IsNumeric(frm_Fornecedor.txtContabilHistoricoMulta.Text) = False AndAlso Not String.IsNullOrEmpty(Trim(frm_Fornecedor.txtContabilHistoricoMulta.Text)) Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Fornecedor.txtContabilHistoricoMulta.Text
                    End If

                ' Reads the supplier form's discount history box, with the same steps as the juros
                ' and multa cases.
                Case "frm_Fornecedor_Historicos_Desconto"
                    If IsNumeric(frm_Fornecedor.txtContabilHistoricoDesconto.Text) = False AndAlso Not String.IsNullOrEmpty(Trim(frm_Fornecedor.txtContabilHistoricoDesconto.Text)) Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Fornecedor.txtContabilHistoricoDesconto.Text
                    End If
                ' Last prefill case. A key not listed in this Select leaves the flag False and the
                ' search box as set up above.
                Case "frm_Fornecedor_Historicos_Variacao"
                    If IsNumeric(frm_Fornecedor.txtHistoricoVariacao.Text) = False AndAlso Not String.IsNullOrEmpty(Trim(frm_Fornecedor.txtHistoricoVariacao.Text)) Then
                        X_Pesquisa_Nome_Digitado = True
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1
                        txt_Texto.Text = frm_Fornecedor.txtHistoricoVariacao.Text
                    End If
            End Select
            ' Runs after both Select blocks for every caller, so these values decide the final
            ' field and method and replace the index 1 chosen by a history prefill. If
            ' Codigo_Campo is outside -1 to the last item index, for example 2 when only CÓDIGO
            ' and one label exist, the setter throws. The method line and the automatic search are
            ' then skipped, and the catch reports the error.
            cmb_Campos.SelectedIndex = Codigo_Campo
            ' X_Metodo is applied the same way; cmb_Metodo must hold more items than this value.
            cmb_Metodo.SelectedIndex = X_Metodo
            ' Runs the search only when a prefill copied text into txt_Texto; otherwise the window
            ' waits for the user. frmInsucessoEntregaNFe is the exception, since its branch has
            ' already searched.
            If X_Pesquisa_Nome_Digitado = True Then Pesquisar()
        Catch Ex As Exception
            ' Reports any failure in the sequence, such as a missing DS_NOME column (the name
            ' lookup gives Nothing and setting HeaderText throws) or an out-of-range
            ' SelectedIndex, together with the handler's name. Steps after the failing one do not
            ' run, so the window can open only partly set up.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & CStr(MethodInfo.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

End Class
