' Shows a hint naming the field the user is about to search whenever the search text box of this
' three-column lookup form gets focus. The handler reads Variaveis.frm_Chamou, which holds the
' name of the form that opened the lookup, to pick a group of labels. It then reads
' cmb_Campos.SelectedIndex to pick one label within that group. Most groups write the label to
' st_Pesquisa, but the country, e-mail and electronic-document configuration groups write to
' sta_Info. A caller name that no case lists, or an index that no branch covers, leaves both
' labels as they were, and any exception is passed to Trata_Erros instead of escaping the event.
Partial Class frm_PesqPadrao_Tres_Colunas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on every focus entry, including focus returning from the combo box, so the hint always
    ''' follows the field currently chosen in cmb_Campos rather than the one chosen when the form
    ''' opened.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Texto.GotFocus
        ' The Try covers the whole handler, so a failure in ComFocus or in setting a label text
        ' never leaves the GotFocus event unhandled.
        Try

            ' ComFocus is called before the label is chosen, and it runs for every caller,
            ' including those that no case below lists.
            Call Procedures.ComFocus(Me, Me.txt_Texto, "", 0)
            ' The outer Select matches the caller name against each Case list from top to bottom
            ' and runs only the first match, so a name added to two lists takes its labels only
            ' from the earlier one.
            Select Case Variaveis.frm_Chamou

                ' Each inner Select treats SelectedIndex as the position of the chosen field in
                ' cmb_Campos, so the labels assume a fixed field order per caller; reordering that
                ' caller's combo items without changing this branch shows the wrong hint.
                Case "frmCadastroPOS"

                    ' When nothing is selected SelectedIndex is -1, which matches no case here, so
                    ' the label keeps its previous text; for example index 3 for this caller also
                    ' changes nothing.
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo POS
                            Me.st_Pesquisa.Text = "Código POS"

                        Case Is = 1 ' Nome POS
                            Me.st_Pesquisa.Text = "Nome POS"

                        Case Is = 2 ' Serie POS
                            Me.st_Pesquisa.Text = "Série POS"

                    End Select

                ' Only index 0 has a label for this caller, so choosing any other field leaves the
                ' previous hint showing.
                Case "frm_Outras_Notas_Copia_Declaracao_Adicao"

                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código."


                    End Select

                ' Same single-field mapping as the branch above: index 0 gives "Código." and any
                ' other index keeps the old text.
                Case "frm_Receita_Realizar"

                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código."


                    End Select

                ' Again only index 0 is mapped, to the same "Código." label as the two preceding
                ' callers.
                Case "frm_Custos_Orcados"

                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código."


                    End Select

                ' This caller has five mapped fields, the widest range in this handler, running
                ' from index 0 to 4.
                Case "frm_Configuracoes_Periodo_Contabil"

                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código."
                        Case Is = 1 ' Empresa

                            Me.st_Pesquisa.Text = "Empresa."
                        Case Is = 2 ' Filial

                            Me.st_Pesquisa.Text = "Filial"
                        ' Index 3 and 4 cover the start and end of the period, so a date search
                        ' shows "Data Início" or "Data Fim".
                        Case Is = 3 ' Inicio

                            Me.st_Pesquisa.Text = "Data Início"
                        Case Is = 4 ' Fim

                            Me.st_Pesquisa.Text = "Data Fim"

                    End Select

                ' Two callers share this branch, so any change to these labels affects both forms
                ' at once.
                Case "frm_Tabela_Frete_PedidoWeb", "frm_Entidades_Tabela_Frete_Vinculadas"

                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo Frete

                            Me.st_Pesquisa.Text = "Código do Frete."
                        Case Is = 1 ' Nome da Tabela de Frete

                            Me.st_Pesquisa.Text = "Nome da Tabela de Frete."
                        Case Is = 2 ' Transportador

                            Me.st_Pesquisa.Text = "Transportador"

                    End Select

                ' One list serves every form that opens the lookup to pick a storage location; a
                ' new caller of this kind has to be added to this list to get the hints.
                Case "frm_Materiais_Almoxarifado", "frm_Pedidos_Configuracoes_Almoxarifado", "frm_Pedidos_Balcao_Almoxarifado", "frm_Pedidos_Rapido_Almoxarifado", "frm_Importar_NFe_Almoxarifado", "frm_Importar_CTe_Almoxarifado", "frm_Materiais_Ficha_Tecnica_Almoxarifado", "frm_Importar_NFe_NotaFiscal_Entrada_Almoxarifado", "frm_Importar_NFe_Outras_Notas_Almoxarifado", "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Saida", "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Entrada", "frm_Consulta_Estoque_Almoxarifado", "frm_Rel_Materiais_Almoxarifado", "frm_Materiais_Contagem_Estoque_Itens_Almoxarifado", "frm_Filial_Almoxarifado", "frm_Fracionamento_Saida_Almoxarifado", "frm_Fracionamento_Entrada_Almoxarifado", "frm_Ordem_Producao_Produto_Produzido_Almoxarifado", "frm_Ordem_Producao_Consumo_Almoxarifado", "frm_Pedidos_Itens_Almoxarifado", "frm_Orcamentos_Itens_Almoxarifado", "frm_Requisicao_Itens_Almoxarifado", "frm_Outras_Notas_Itens_Almoxarifado", "frm_Outras_Notas_Itens_Almoxarifado_Destino", "frm_NotaFiscal_Entrada_Itens_Almoxarifado", "frm_Notas_Faturamento_Itens_Almoxarifado", "frm_Vendedor_Almoxarifado", "frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Almoxarifado"

                    ' For example, frm_Consulta_Estoque_Almoxarifado with SelectedIndex 1 sets
                    ' st_Pesquisa to "Nome do Almoxarifado.", while index 3 leaves it unchanged.
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo Almoxarifado

                            Me.st_Pesquisa.Text = "Código do Almoxarifado."
                        Case Is = 1 ' Nome do Almoxarifado

                            Me.st_Pesquisa.Text = "Nome do Almoxarifado."
                        Case Is = 2 ' Observações

                            Me.st_Pesquisa.Text = "Observações"


                    End Select

                ' Six callers share these five operation labels, from index 0 for the code up to
                ' index 4 for the adjustment code.
                Case "frm_CME_Operacao_ST", "frm_NotaFiscal_Entrada_Complementar_Operacao", "frm_Notas_Faturamento_Complementar_Operacao", "frm_Outras_Notas_Complementar_Operacao", "frm_CME_Operacao_Integracao", "frm_CME"

                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo 

                            Me.st_Pesquisa.Text = "Código da Operação."
                        Case Is = 1 ' Nome 

                            Me.st_Pesquisa.Text = "Nome da Operação."
                        Case Is = 2 ' Grupo

                            Me.st_Pesquisa.Text = "Grupo da Operação."
                        ' For example, frm_CME with SelectedIndex 3 shows "Sigla UF/Estado." and
                        ' index 4 shows "Código do Ajuste/Operação.".
                        Case Is = 3 ' UF

                            Me.st_Pesquisa.Text = "Sigla UF/Estado."
                        Case Is = 4 ' Ajuste

                            Me.st_Pesquisa.Text = "Código do Ajuste/Operação."


                    End Select

                ' Index 1 here is labelled as the attachment description rather than as a name,
                ' unlike most two-field callers.
                Case "frm_CME_Anexo"

                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código."
                        Case Is = 1 ' Nome

                            Me.st_Pesquisa.Text = "Descrição do Anexo."


                    End Select

                ' Index 2 is a date field, so its hint tells the user that the typed text is
                ' matched against the promotion's validity date.
                Case "frm_Materiais_Promocao_Nome", "frm_Rel_Faturamento_Promocao", "frm_Rel_Materiais_Promocao", "frm_Materiais_Etiquetas", "frm_Materiais_Promocao_Agrupamento", "frm_Materiais_Promocao"

                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código da Promoção."
                        Case Is = 1 ' Nome

                            Me.st_Pesquisa.Text = "Nome da Promoção."
                        Case Is = 2 ' Data da Validade

                            Me.st_Pesquisa.Text = "Data da Validade da Promoção"

                    End Select

                ' Both cheque movement forms map only two fields; any index from 2 upward leaves
                ' the hint unchanged.
                Case "frm_Financeiro_Cheques_Emitidos_Movimentacao_Linha", "frm_Financeiro_Cheques_Recebidos_Movimentacao_Linha"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código da Linha."
                        Case Is = 1 ' Nome da Linha

                            Me.st_Pesquisa.Text = "Nome da Linha."

                    End Select

                ' Sixteen callers that look up a unit share this two-field mapping, so index 0
                ' gives the unit code and index 1 the unit name for all of them.
                Case "frm_Materiais_Unidade_Unidade", "frm_Materiais_Unidade_Indice", "frm_Importar_NFe_Produtos_Semelhantes", "frm_Importar_NFe_Produtos_Semelhantes_Multiplo", "DeclaracaoImportacaoProdutosSemelhantes", "frm_Compras_Ordem_Compra_Itens_Unidade", "frm_Ordem_Servico_Materia_Prima_Unidade", "frm_Materiais_Contagem_Estoque_Itens_Unidade", "frm_Outras_Notas_Itens_Unidade", "frm_Servicos_Unidade", "frm_Materiais_Unidade", "frm_Lotes_Unidade", "frm_NotaFiscal_Entrada_Itens_Unidade", "frm_Requisicao_Itens_Unidade", "frm_Materiais_Fornecedor_Unidade", "frm_Materiais_FCI_Unidade"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código da Unidade."
                        Case Is = 1 ' Nome da Unidade

                            Me.st_Pesquisa.Text = "Nome da Unidade."

                    End Select

                ' Index 2 is the CNAE field, shown without any further wording.
                Case "frm_Atividade_Federal_Atividade_Federal", "frm_Clientes_Atividade_Federal", "frm_Vendedor_Atividade_Federal", "frm_Fornecedor_Atividade_Federal", "frm_Transportador_Atividade_Federal", "frm_Servicos_Atividade_Federal"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código da Atividade."
                        Case Is = 1 ' Nome da Atividade

                            Me.st_Pesquisa.Text = "Nome da Atividade."
                        Case Is = 2 ' CNAE

                            Me.st_Pesquisa.Text = "CNAE."

                    End Select

                ' Index 1 and 2 separate the screen name from the form name, so the hint tells the
                ' user which of the two texts is being searched.
                Case "frm_Formularios_Formularios"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código do Formulario."
                        Case Is = 1 ' Nome da Tela

                            Me.st_Pesquisa.Text = "Nome da Tela."
                        Case Is = 2 ' Nome do Formulario

                            Me.st_Pesquisa.Text = "Nome do Formulario."

                    End Select

                ' Uses the same three-field layout as the form lookup above, with program wording
                ' in place of form wording.
                Case "frm_Programas_Externos_Formularios"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código do Programa."
                        Case Is = 1 ' Nome da Tela

                            Me.st_Pesquisa.Text = "Nome da Tela."
                        Case Is = 2 ' Nome do Programa

                            Me.st_Pesquisa.Text = "Nome do Programa."

                    End Select

                ' The largest caller list in the handler; for example frm_Cidades_Estados with
                ' SelectedIndex 2 sets st_Pesquisa to "Sigla UF.".
                Case "frm_Busca_Dados_SEFAZ_UF", "frm_Estados_Estados", "frm_Grade_Tributaria_Duplicar_UF_Estados", "frm_Transportador_Veiculos_Detalhamento_Estados", "frm_Transportador_Veiculos_Detalhamento_Reboque_Estados", "frm_Transportador_Veiculos_Detalhamento_Reboque_Extra_Estados", "frm_Rel_Faturamento_Estados_Prestacao_Servico", "frm_UF_Consumo_Produto_NF_Estados", "frm_Simulador_Venda_Estados_Origem", "frm_Simulador_Venda_Estados_Destino", "frm_Rel_Fiscal_Estados", "frm_Rel_Faturamento_Estados", "frm_Rel_Faturamento_Estados_Busca", "frm_Transportador_Veiculos_Estados", "frm_Transportador_Veiculos_Reboque_Estados", "frm_Transportador_Veiculos_Reboque_Extra_Estados", "frm_Cidades_Estados", "frm_Grade_Tributaria_Manutencao_Estados", "frm_Grade_Tributaria_Itens_Estados", "frm_Materiais_Indice_Margem_Lucro_Estados", "frm_Filial_Substituto_Tributario_Estados", "frm_Materiais_Margem_ST_Estados_Estados", "frm_Rel_Cadastros_UF_Estados", "frm_NotaFiscal_Entrada_Documento_Arrecadacao_Estados", "frm_Entidades_Funcionario_Salarios_Estados", "frm_Entidades_Manutencao_Estados", "frm_Contabilidade_Cadastro_de_Complementares_Estados", "frm_Metas_Estados_Estados", "frm_Rel_Faturamento_Metas_Vendas_Estados", "frm_Rel_Faturamento_Metas_Venda_Analise_Estados", "frm_Filial_Configuracoes_Markup_UF_Estados", "frm_Notas_Faturamento_Documento_Arrecadacao", "frm_Materiais_Aliquota_DIFAL_FCP_Estados", "DeclaracaoImportacaoView_Estados", "frm_Materiais_NBS_Estado_Estados"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código do Estado."
                        Case Is = 1 ' Nome do Estado

                            Me.st_Pesquisa.Text = "Nome do Estado."
                        Case Is = 2 ' Sigla UF

                            Me.st_Pesquisa.Text = "Sigla UF."

                    End Select

                ' Unlike the branches above, this group writes to sta_Info, so st_Pesquisa keeps
                ' whatever text it had before focus arrived.
                Case "frm_Pais_Pais", "frm_Estados_Pais", "frm_Ordem_Servico_Pais_Origem", "frm_Ordem_Servico_Pais_Destino", "frm_Ordem_Servico_Pais_Origem_Carga", "frm_Ordem_Servico_Pais_Destino_Carga"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            ' For example, frm_Estados_Pais with SelectedIndex 0 puts "Código do
                            ' País." in sta_Info.
                            Me.sta_Info.Text = "Código do País."

                        Case Is = 1 ' Nome do País

                            Me.sta_Info.Text = "Nome do País."

                    End Select

                ' Also writes to sta_Info; three callers share the code, name and SMTP data
                ' labels.
                Case "frm_Email_Configuracao_Email_Configuracao", "frm_Usuarios_Email_Configuracao", "frm_Financeiro_Configuracoes_CartaCobranca"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.sta_Info.Text = "Código da Configuração de Email."

                        Case Is = 1 ' Nome da Configuração

                            Me.sta_Info.Text = "Nome da Configuração."

                        Case Is = 2 ' Dados do SMTP

                            Me.sta_Info.Text = "Dados do SMTP."

                    End Select

                ' This branch and the NFe, DCe and CTe branches below set the same two texts in
                ' sta_Info, each keyed on its own caller name.
                Case "frm_NFSe_Configuracoes"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.sta_Info.Text = "Código da Configuração."

                        Case Is = 1 ' Nome da Filial

                            Me.sta_Info.Text = "Nome da Filial."

                    End Select
                ' Same mapping as the NFSe branch: index 0 for the configuration code, index 1 for
                ' the branch name.
                Case "frm_NFe_Configuracoes"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.sta_Info.Text = "Código da Configuração."

                        Case Is = 1 ' Nome da Filial

                            Me.sta_Info.Text = "Nome da Filial."

                    End Select
                ' Same two sta_Info labels, used when the caller is the DCe configuration form.
                Case "frm_DCe_Configuracoes"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.sta_Info.Text = "Código da Configuração."

                        Case Is = 1 ' Nome da Filial

                            Me.sta_Info.Text = "Nome da Filial."

                    End Select
                ' Last of the four configuration branches that write to sta_Info; later branches
                ' go back to st_Pesquisa.
                Case "frm_CTe_Configuracoes"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.sta_Info.Text = "Código da Configuração."

                        Case Is = 1 ' Nome da Filial

                            Me.sta_Info.Text = "Nome da Filial."

                    End Select

                ' Three fields here: index 1 is the company name and index 2 the branch name, in
                ' that order.
                Case "frm_Compras_Configuracoes"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código da Configuração."
                        Case Is = 1 ' Nome da Empresa

                            Me.st_Pesquisa.Text = "Nome da Empresa."

                        Case Is = 2 ' Nome da Filial

                            Me.st_Pesquisa.Text = "Nome da Filial."

                    End Select

                ' Three index-related callers share these labels; index 2 is the index type.
                Case "frm_Contratos_Gestao_Indices_Indices", "frm_Contratos_Gestao_Indices", "frmOrcamentosGerarContratos_Indices"

                    Select Case Me.cmb_Campos.SelectedIndex
                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código do Indíce."
                        Case Is = 1 ' Nome do Indíce

                            Me.st_Pesquisa.Text = "Nome do Indíce."
                        Case Is = 2 ' Tipo do Indíce

                            Me.st_Pesquisa.Text = "Tipo de Indíce."


                    End Select
                ' Index 2 searches the observation text of the tax grid, as its hint says.
                Case "frm_Grade_Tributaria_Grade_Tributaria"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código da Grade."
                        Case Is = 1 ' Nome da Grade

                            Me.st_Pesquisa.Text = "Nome da Grade."
                        Case Is = 2 ' Observação

                            Me.st_Pesquisa.Text = "Observação da Grade."
                    End Select

                ' Index 1 is the CST group, so the hint there names that field rather than a name
                ' or description.
                Case "frm_CME_EnquadramentoIPI"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código do Enquadramento."
                        Case Is = 1 ' Grupo do CST

                            Me.st_Pesquisa.Text = "Grupo do CST."
                        Case Is = 2 ' Observação

                            Me.st_Pesquisa.Text = "Observação da Enquadramento."
                    End Select

                ' The empty Case Else matches every index other than 0 and 1, including -1, and
                ' does nothing, so the result is the same as leaving it out.
                Case "frm_Financeiro_Titulos_APagar_Parcelas_Conta_Corrente_Analise_Credito", "frm_Conta_Corrente_Analise_Credito"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código da Conta."
                        Case Is = 1 ' Nome do Banco

                            Me.st_Pesquisa.Text = "Nome do Banco."

                        ' Nothing runs here, so the previous hint stays for any unmapped field.
                        Case Else

                    End Select

                ' Index 1 is labelled as the NCM description, and any index past 2 falls into the
                ' empty Case Else below.
                Case "frm_Materiais_CEST"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código CEST."
                        Case Is = 1 ' Descrição NCM

                            Me.st_Pesquisa.Text = "Descrição NCM."
                        Case Is = 2 ' Observação

                            Me.st_Pesquisa.Text = "Observação."
                        Case Else

                    End Select

                ' These labels carry no trailing period, unlike most of the other branches.
                Case "frmSituacaoTitulos", "frm_Financeiro_Baixa_TitulosSituacaoTitulo"
                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código"
                        Case Is = 1 ' Situação

                            Me.st_Pesquisa.Text = "Situação"
                        Case Is = 2 ' Tipo

                            Me.st_Pesquisa.Text = "Tipo"
                        Case Else

                    End Select
                ' Three classification callers share these labels; any index past 2 reaches the
                ' empty Case Else and changes nothing.
                Case "frm_Materiais_Classificacao_Classificacao_Item", "frm_Materiais_Classificacao_Item_Classificacao_Item", "frm_Materiais_Classificacao_Item_Classificacao"

                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo

                            Me.st_Pesquisa.Text = "Código"
                        Case Is = 1 ' Classificação

                            Me.st_Pesquisa.Text = "Classificação"
                        Case Is = 2 ' Observação

                            Me.st_Pesquisa.Text = "Observação"
                        Case Else

                    End Select
                ' Uses the same three storage-location labels as the long list above but is kept
                ' as a separate case for these two item-update callers.
                Case "frm_Atualiza_Almoxarifado_Item", "frm_Atualiza_Almoxarifado_Item_Destino"

                    Select Case Me.cmb_Campos.SelectedIndex

                        Case Is = 0 ' Codigo Almoxarifado

                            Me.st_Pesquisa.Text = "Código do Almoxarifado."
                        Case Is = 1 ' Nome do Almoxarifado

                            Me.st_Pesquisa.Text = "Nome do Almoxarifado."
                        Case Is = 2 ' Observações

                            Me.st_Pesquisa.Text = "Observações"


                    End Select

            End Select


        Catch ex As Exception
            ' The error text joins the exception message with the name of the running method,
            ' found at run time through reflection, and passes the form name as well.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
