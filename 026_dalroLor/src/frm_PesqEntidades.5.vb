' Runs the entity search for this form: Pesquisar turns the chosen field (cmb_Campos), the match
' method (cmb_Metodo) and the typed text (txt_Texto) into a WHERE condition, narrows it by the
' calling form's name in frm_Chamou, and shows the rows in dgv_Pesquisa. The condition is built in
' a fixed order: a field filter, a role filter for the caller, an active-only filter for most
' callers, then the Monta_Filtro_Like and Filtro_Binding_Source_Pesquisa passes. Method index 2
' wraps the condition in a ranked FREETEXTTABLE query, and the other methods query
' DBO.SEL_ENTIDADES ordered by CD_ENTIDADE. One BindingSource feeds both the grid and Nav_Bar, and
' any exception goes to Trata_Erros.
Imports dalroLor.ClassesImportacao
Imports dalroLor.CodigoBarra
Imports dalroLor.EntEntidades

Partial Public Class frm_PesqEntidades
    Inherits Form

    ''' <summary>
    ''' Builds the filter string step by step in StrSQL and the final statement in StrSQL_Pesquisa,
    ''' then binds the result. Every exit before Loading_Inicia returns without touching the grid,
    ''' so the previous result stays on screen when validation fails.
    ''' </summary>
    Private Sub Pesquisar()

        Try

            Dim StrSQL As String
            Dim StrSQL_Pesquisa As String

            ' When no caller name was set, the form's own name is used, so the caller switches
            ' below fall through to the generic cases for a standalone search.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dt_Atual = Busca_DataHora_Servidor(1)

            Dim resultado As Boolean
            Dim Bind_Source As New BindingSource
            Dim data_set As New Data.DataSet

            ' Get_Texto_Pesquisa gets the text box and True, and a False result stops the search
            ' before any SQL is built.
            resultado = Get_Texto_Pesquisa(txt_Texto, True)

            If resultado = False Then Return

            ' CD_ENTIDADE > 0 is the seed condition that is always true, so every later piece can
            ' start with AND without checking whether something came before it.
            StrSQL = "(CD_ENTIDADE > 0)"

            ' With blank text, or with method 2 (full text), no field filter is added: blank text
            ' lists all entities allowed by the role filters, and full text matches through
            ' FREETEXTTABLE further down.
            If Trim(txt_Texto.Text) = "" OrElse cmb_Metodo.SelectedIndex = 2 Then
            Else

                ' The index of cmb_Campos picks the column. For text columns, method 0 builds a
                ' prefix match and any other method builds a contains match; for example, field 1
                ' with "SILVA" gives "(CD_ENTIDADE > 0) AND (DS_ENTIDADE Like 'SILVA%')" under
                ' method 0 and "Like '%SILVA%'" under method 1. No branch handles index 17, so
                ' that choice adds no field filter.
                Select Case cmb_Campos.SelectedIndex

                    Case 0
                        ' The code is inserted without quotes, so the typed text must be a number
                        ' for the statement to be valid; otherwise the database error ends up in
                        ' the Catch block.
                        StrSQL = StrSQL & " AND (CD_ENTIDADE =" & txt_Texto.Text & ")"

                    Case 1
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DS_ENTIDADE Like '" & txt_Texto.Text & "%')"
                        Else
                            StrSQL = StrSQL & " AND (DS_ENTIDADE Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 2
                        ' The document number must pass Verifica_CNPJ first. On False the method
                        ' leaves before any query, and on True the match is exact equality, not
                        ' LIKE.
                        resultado = Verifica_CNPJ()

                        If resultado = False Then
                            Exit Sub
                        Else
                            StrSQL = StrSQL & " AND (NR_CPFCNPJ = '" & txt_Texto.Text & "')"
                        End If

                    Case 3
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DS_CIDADE Like '" & txt_Texto.Text & "%')"
                        Else 'Contendo
                            StrSQL = StrSQL & " AND (DS_CIDADE Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 4
                        ' The seller code is compared as a number without quotes, like the entity
                        ' code in field 0.
                        StrSQL = StrSQL & " AND (CD_VENDEDOR =" & txt_Texto.Text & ")"

                    Case 5
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DS_FANTASIA Like '" & txt_Texto.Text & "%')"
                        Else
                            StrSQL = StrSQL & " AND (DS_FANTASIA Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 6
                        ' The state registration column is passed through DBO.NUMEROS_STRING on
                        ' the server and then compared for equality with the text exactly as
                        ' typed.
                        StrSQL = StrSQL & " AND (DBO.NUMEROS_STRING(NR_IE) = '" & txt_Texto.Text & "')"

                    Case 7
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DS_UF Like '" & txt_Texto.Text & "%')"
                        Else
                            StrSQL = StrSQL & " AND (DS_UF Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 8
                        If cmb_Metodo.SelectedIndex = 0 Then
                            ' Phone, fax and mobile columns are also passed through
                            ' DBO.NUMEROS_STRING before the LIKE, so the pattern is matched
                            ' against that function's output and not the stored value.
                            StrSQL = StrSQL & " AND (DBO.NUMEROS_STRING(NR_TELEFONE) Like '" & txt_Texto.Text & "%')"
                        Else
                            StrSQL = StrSQL & " AND (DBO.NUMEROS_STRING(NR_TELEFONE) Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 9
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DBO.NUMEROS_STRING(NR_FAX) Like '" & txt_Texto.Text & "%')"
                        Else
                            StrSQL = StrSQL & " AND (DBO.NUMEROS_STRING(NR_FAX) Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 10
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DBO.NUMEROS_STRING(NR_CELULAR) Like '" & txt_Texto.Text & "%')"
                        Else
                            StrSQL = StrSQL & " AND (DBO.NUMEROS_STRING(NR_CELULAR) Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 11
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DS_ENDERECO Like '" & txt_Texto.Text & "%')"
                        Else 'Contendo
                            StrSQL = StrSQL & " AND (DS_ENDERECO Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 12
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DS_VENDEDOR Like '" & txt_Texto.Text & "%')"
                        Else 'Contendo
                            StrSQL = StrSQL & " AND (DS_VENDEDOR Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 13
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DS_GRUPO Like '" & txt_Texto.Text & "%')"
                        Else 'Contendo
                            StrSQL = StrSQL & " AND (DS_GRUPO Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 14
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DS_EMAIL Like '" & txt_Texto.Text & "%')"
                        Else 'Contendo
                            StrSQL = StrSQL & " AND (DS_EMAIL Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 15
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DS_COMENTARIO Like '" & txt_Texto.Text & "%')"
                        Else 'Contendo
                            StrSQL = StrSQL & " AND (DS_COMENTARIO Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 16
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (DS_BAIRRO Like '" & txt_Texto.Text & "%')"
                        Else 'Contendo
                            StrSQL = StrSQL & " AND (DS_BAIRRO Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 18
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (NR_REGISTRO_INTERNACIONAL Like '" & txt_Texto.Text & "%')"
                        Else 'Contendo
                            StrSQL = StrSQL & " AND (NR_REGISTRO_INTERNACIONAL Like '%" & txt_Texto.Text & "%')"
                        End If

                    Case 19
                        If cmb_Metodo.SelectedIndex = 0 Then
                            StrSQL = StrSQL & " AND (NR_CEP Like '" & txt_Texto.Text & "%')"
                        Else 'Contendo
                            StrSQL = StrSQL & " AND (NR_CEP Like '%" & txt_Texto.Text & "%')"
                        End If

                End Select

            End If

            ' Picks the role filter from the calling form's name. A name that appears in none of
            ' these lists gets no role or branch filter here, so any entity type can come back;
            ' frm_Outras_Notas_Entidade gets only its branch filter further down.
            Select Case frm_Chamou

                Case "DeclaracaoImportacaoView_Fornecedor"
                    ' String.Format gives the same result as concatenation here: supplier flag
                    ' plus the branch filter returned by Get_Filtro_Entidade_Filial.
                    StrSQL = String.Format("{0} AND (X_FORNECEDOR = 1){1}", StrSQL, Get_Filtro_Entidade_Filial(Me))
                Case "frm_Avaliacao_Mercado_Usuario", "frm_Usuario_Funcionario", "frm_Custos_Desdobramentos", "frm_Rel_Contabil_Colaborador", "frm_Receita_Realizar", "frm_Custos_Orcados", "frmProjecaoCustosReceitas", "frm_Filial_Receita_Crea"
                    StrSQL = StrSQL & " AND (X_FUNCIONARIO = 1)" & Get_Filtro_Entidade_Filial(Me)

                Case "frm_NotaFiscal_Entrada_Fornecedor",
                     "frm_NotaFiscal_Entrada_Conferencia_Fornecedor",
                     "frm_Fornecedor",
                     "frm_Financeiro_Titulos_APagar",
                     "frm_Compras_Ordem_Compra_Fornecedor",
                     "frm_Compras_Sugestao_Fornecedor",
                     "frm_Historico_Fornecedor",
                     "frm_Compras_Cotacao_Fornecedor",
                     "frm_PDV_Impressoras_Fornecedor",
                     "frm_Lotes_Fornecedor",
                     "frm_Lotes_Fabricante",
                     "frm_NotaFiscal_Entrada_Importar_NFe",
                     "frm_Materiais_Fornecedor",
                     "frm_Rel_Faturamento_Fornecedor",
                     "frm_Materiais_Manutencao_Fornecedor",
                     "frm_Tabela_Precos_Manutencao_Fornecedor",
                     "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_CP",
                     "frm_Financeiro_GNRE_CP",
                     "frm_Empresa_Configuracao_Imposto_Retido_CP",
                     "frm_Compras_Cotacao_Multipla_Fornecedor",
                     "frm_Importar_NFe_NotaFiscal_Entrada_Fornecedor",
                     "DeclaracaoImportacaoImportarView_Fornecedor"

                    ' Supplier lookups also reveal the _DT_ULTIMA_COMPRA column and the info
                    ' panel. Nothing in this method hides them again, so they stay visible for
                    ' later searches on the same form instance.
                    StrSQL = StrSQL & " AND (X_FORNECEDOR = 1)" & Get_Filtro_Entidade_Filial(Me)
                    dgv_Pesquisa.Columns("_DT_ULTIMA_COMPRA").Visible = True
                    pnl_Info_Entidades.Visible = True

                Case "frm_Materiais_Fornecedor_Detalhamento"
                    ' The material-supplier detail lookup accepts entities flagged as either
                    ' supplier or client, with the same branch filter and the same columns shown
                    ' as the supplier group.
                    StrSQL = StrSQL & " AND ((X_FORNECEDOR = 1) OR (X_CLIENTE = 1))" & Get_Filtro_Entidade_Filial(Me)
                    dgv_Pesquisa.Columns("_DT_ULTIMA_COMPRA").Visible = True
                    pnl_Info_Entidades.Visible = True

                Case "frm_NotaFiscal_Entrada_Transportador",
                     "frm_Controle_Entrega_Transportador",
                     "frm_Transportador",
                     "frm_Orcamentos_Transportador",
                     "frm_Compras_Ordem_Compra_Transportador",
                     "frm_Outras_Notas_Transportador",
                     "frm_Notas_Faturamento_Transportador",
                     "frm_Clientes_Transportador",
                     "frm_Rel_Compras_Transportador",
                     "frm_Rel_Fiscal_Transportador",
                     "frm_Rel_Faturamento_Transportador",
                     "frm_Clientes_Transportador_Redespacho",
                     "frm_Transportador_Veiculos",
                     "frm_Fornecedor_Transportador",
                     "frm_Pedidos_Transportador",
                     "frm_Pedidos_Balcao_Transportador",
                     "frm_Pedidos_Rapido_Transportador",
                     "frm_Importar_Lancamentos_Transportador",
                     "frm_Orcamentos_Balcao_Transportador",
                     "frm_Notas_Faturamento_Transportador_Redespacho",
                     "frm_Outras_Notas_Transportador_Redespacho",
                     "frm_Pedidos_Transportador_Redespacho",
                     "frm_Importar_Lancamentos_Transportador_Redespacho",
                     "frm_Ordem_Producao_Transportador",
                     "frm_Pedidos_Faturamento_Agrupado_Transportador",
                     "frm_Entidades_Dados_Padroes_Transportador",
                     "frm_Importa_Dados_Ultimos_Lancamentos_Transportador",
                     "frm_Importa_Dados_Ultimos_Lancamentos_Transportador_Gerar",
                     "frm_Entidades_Manutencao_Transportador",
                     "frm_Tabela_Frete_PedidoWeb_Transportador",
                     "frm_NFe_Gerenciamento_Transportador",
                     "frm_Rel_Cadastros_Transportador",
                     "DeclaracaoImportacaoView_Transportador",
                     "TRANSPORTADOR"

                    ' Carrier lookups, including the plain "TRANSPORTADOR" caller name, only
                    ' require the carrier flag plus the branch filter, and leave the extra columns
                    ' and panel as they are.
                    StrSQL = StrSQL & " AND (X_TRANSPORTADOR = 1)" & Get_Filtro_Entidade_Filial(Me)

                Case "frm_Filial",
                     "frm_Empresa",
                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal",
                     "frm_Contratos_Gestao",
                     "frm_Clientes_Simplificado",
                     "frm_Orcamentos",
                     "frm_Orcamentos_Cliente",
                     "frm_Orcamentos_Balcao_Cliente",
                     "frm_Pedidos_Rapido_Cliente",
                     "frm_Notas_Faturamento_Cliente",
                     "frm_Financeiro_Titulos_AReceber",
                     "frm_Rel_Faturamento_Entidade",
                     "frm_Notas_Faturamento_Contabil",
                     "frm_Notas_Faturamento_Simplificado",
                     "frm_Pedidos_Cliente",
                     "frm_Pedidos_Balcao_Cliente",
                     "frm_Pre_Venda",
                     "frm_Pre_Venda_Simplificado",
                     "frm_Clientes_Configuracao_Financeira",
                     "frm_Historico_Clientes",
                     "frm_Historico_Clientes_Resumido",
                     "frm_Materiais",
                     "frm_Notas_Faturamento_Itens_Venda_Ordem",
                     "frm_Pedidos_Itens_Venda_Ordem",
                     "frm_Rel_Fiscal_Entidade",
                     "frm_Pedidos_Faturamento_Agrupado",
                     "frm_Notas_Faturamento_Dinamico",
                     "frm_Transportador_Veiculos_Proprietario",
                     "frm_Ordem_Servico_Manutencao_Cliente",
                     "frm_Mapas",
                     "frm_Notas_Faturamento_NFSe_Cliente",
                     "frm_Requisicao_Configuracoes_Cliente_Padrao",
                     "frm_Agenda_Entidades",
                     "frm_Financeiro_Recibos_Impressao_Coletiva",
                     "frm_Financeiro_PEFIN_Ocorrencias",
                     "frm_Importa_Dados_Ultimos_Lancamentos_Entidade",
                     "frm_Importa_Dados_Ultimos_Lancamentos_Entidade_Gerar",
                     "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_CR",
                     "frm_Entidades_Pessoas_Autorizadas",
                     "frm_Clientes_Empresa_Convenio",
                     "frm_Entidades_Manutencao",
                     "frm_Ordem_Servico_Simplificado_Cliente",
                     "frm_Ordem_Servico_Cliente",
                     "frm_Financeiro_Conta_Corrente_Transferencias",
                     "frm_Financeiro_Lancamentos_Diarios",
                     "frm_Financeiro_Baixa_Titulos",
                     "frmAcertoFinanceiroPesquisaTitulosChequesEntidade",
                     "frmAcertoFinanceiroTitulosTerceirosCliente",
                     "frm_Clientes"

                    ' A second switch on the same caller name refines the client group. Only the
                    ' cases listed here change the filter; every other name in the group gets the
                    ' default client flag plus branch filter.
                    Select Case frm_Chamou

                        Case "frm_Rel_Fiscal_Entidade"

                            ' Searches the active MDI child of frm_Principal one level deep: only
                            ' the direct children of its Panel controls are checked for a ComboBox
                            ' named cmb_Relatorio. If no such combo is found, this caller gets
                            ' neither a role filter nor a branch filter.
                            For Each Ctrl As Object In My.Forms.frm_Principal.ActiveMdiChild.Controls
                                If TypeName(Ctrl) = "Panel" Then
                                    For Each Ctrl_Panel As Object In Ctrl.Controls
                                        If TypeName(Ctrl_Panel) = "ComboBox" AndAlso Ctrl_Panel.Name = "cmb_Relatorio" Then
                                            ' The report type decides the role: "Entradas" limits
                                            ' the search to suppliers, and any other text limits
                                            ' it to clients.
                                            If Ctrl_Panel.Text = "Entradas" Then
                                                StrSQL = StrSQL & " AND (X_FORNECEDOR = 1)" & Get_Filtro_Entidade_Filial(Me)
                                            Else
                                                StrSQL = StrSQL & " AND (X_CLIENTE = 1)" & Get_Filtro_Entidade_Filial(Me)
                                            End If
                                        End If
                                    Next
                                End If
                            Next

                        Case "frm_Financeiro_Lancamentos_Diarios", "frm_Financeiro_Conta_Corrente_Transferencias"
                            ' Financial entry and account transfer callers get no role flag at
                            ' all, only the branch filter, so any type of entity can be picked.
                            StrSQL = StrSQL & Get_Filtro_Entidade_Filial(Me)

                        Case "frm_Financeiro_Baixa_Titulos", "frmAcertoFinanceiroPesquisaTitulosChequesEntidade"
                            ' Accepts any entity that is a client, employee, seller or supplier,
                            ' which leaves out entities with none of those four flags.
                            StrSQL = StrSQL & " AND (X_CLIENTE = 1 OR X_FUNCIONARIO = 1 OR X_VENDEDOR = 1 OR X_FORNECEDOR = 1) " & Get_Filtro_Entidade_Filial(Me)

                        Case "frm_Notas_Faturamento_Simplificado"
                            StrSQL = StrSQL & "AND X_VENDEDOR = 1"

                        Case Else
                            ' Default for the client group: client flag followed by the branch
                            ' filter.
                            StrSQL = StrSQL & " And (X_CLIENTE = 1)"
                            StrSQL = StrSQL & Get_Filtro_Entidade_Filial(Me)

                    End Select

                    ' All client-group callers show the last-sale column and the info panel,
                    ' including those whose inner case chose a different role.
                    dgv_Pesquisa.Columns("DT_ULTIMA_VENDA").Visible = True
                    pnl_Info_Entidades.Visible = True

                    ' When the logged-in user is tied to a seller code (Codigo_Usuario_Vendedor >
                    ' 0), the string returned by Verifica_Vendedores_Entidade is appended. This
                    ' only happens for the client-group callers.
                    If Codigo_Usuario_Vendedor > 0 Then
                        StrSQL = StrSQL & Verifica_Vendedores_Entidade()
                    End If

                Case "frm_Notas_Faturamento_NFSe_IntermediarioServico"
                    StrSQL = StrSQL & " AND (X_CLIENTE = 1 OR X_FUNCIONARIO = 1 OR X_VENDEDOR = 1 OR X_FORNECEDOR = 1) " & Get_Filtro_Entidade_Filial(Me)

                Case "frm_Usuarios_VendedorInterno"
                    ' The internal seller lookup for users adds only the seller flag, with no
                    ' branch filter.
                    StrSQL = StrSQL & "AND (X_VENDEDOR = 1)"

                Case "frm_Vendedor",
                     "frm_Financeiro_GNRE_Vendedor",
                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Vendedor",
                     "frm_Notas_Faturamento_Itens",
                     "frm_Pedidos_Servicos",
                     "frm_Notas_Faturamento_Servicos",
                     "frm_Orcamentos_Vendedor",
                     "frm_Outras_Notas_Itens",
                     "frm_Outras_Notas_Servicos",
                     "frm_Clientes_Vendedor",
                     "frm_Notas_Faturamento_Dinamico_Vendedor",
                     "frm_Outras_Notas_Dinamico_Vendedor",
                     "frm_Fornecedor_Vendedor",
                     "frm_Financeiro_Cheques_Recebidos_Vendedor",
                     "frm_Financeiro_Titulos_AReceber_Vendedor",
                     "frm_Rel_Financeiro_Vendedor",
                     "frm_Orcamentos_Balcao_Vendedor",
                     "frm_Rel_Faturamento_Vendedor",
                     "frm_Financeiro_Projecoes_Vendedor",
                     "frm_Importar_Lancamentos_Vendedor",
                     "frm_Usuarios",
                     "frm_Pedidos_Vendedor",
                     "frm_Pedidos_Balcao_Vendedor",
                     "frm_Pedidos_Itens",
                     "frm_Rel_Cadastros_Vendedor",
                     "frm_Notas_Faturamento_Itens_Comissao",
                     "frm_Vendedor_Comissao",
                     "frm_Pedidos_Itens_Comissao",
                     "frm_Materiais_SubGrupo_Comissao",
                     "frm_Pre_Venda_Vendedor",
                     "frm_Pre_Venda_Simplificado_Vendedor",
                     "frm_Pedidos_Impressao_Coletiva_Vendedor",
                     "frm_Requisicao_Vendedor",
                     "frm_Clientes_Vendedores",
                     "frm_Pedidos_Rapido_Vendedor",
                     "frm_Rel_Fiscal_Vendedor",
                     "frm_Rel_Fiscal_Vendedor_Origem",
                     "frm_Montagem_Cargas_Detalhamento_Vendedor",
                     "frm_Ordem_Servico_Vendedor",
                     "frm_Clientes_Simplificado_Vendedor",
                     "frm_Entidades_Dados_Padroes_Vendedor",
                     "frm_Ordem_Servico_Simplificado_Vendedor",
                     "frm_Notas_Faturamento_Servicos_Comissao",
                     "frm_Requisicao_Configuracoes_Vendedor_Padrao",
                     "frm_Entidades_Metas_Vendedor",
                     "frm_Clientes_Vendedor_Indicador_Venda",
                     "frm_Rel_Materiais_Vendedor",
                     "frm_Importar_Lancamentos_Vendedor_Indicador_Venda",
                     "frm_Importa_Dados_Ultimos_Lancamentos_Vendedor",
                     "frm_Importa_Dados_Ultimos_Lancamentos_Vendedor_Gerar",
                     "frm_Importa_Dados_Ultimos_Lancamentos_Vendedor_Indicador_Venda",
                     "frm_Rel_Faturamento_Vendedor_Indicador_Venda",
                     "frm_Entidades_Manutencao_Vendedor",
                     "frm_Entidades_Manutencao_Vendedor_Indicador",
                     "frm_Contratos_Gestao_Valores_Fixos_Vendedor",
                     "frm_Contratos_Gestao_Valores_Variaveis_Vendedor",
                     "frm_Impressao_Coletiva_Notas_Fiscais_Vendedor",
                     "frm_Rel_Compras_Vendedor",
                     "frm_Rel_Cadastros_Vendedor_Indicador_Venda",
                     "frm_Ordem_Servico_Vendedor_Indicador_Venda",
                     "frm_Ordem_Servico_Simplificado_Vendedor_Indicador_Venda",
                     "frm_Comissao_Manutencao",
                     "frmAcertoFinanceiroPesquisaTitulosChequesVendedor",
                     "frmAcertoFinanceiroPesquisaTitulosChequesVendedorPrincipal",
                     "frmAcertoFinanceiroChequesRecebidosVendedor",
                     "frmAcertoFinanceiroTitulosTerceirosVendedor",
                     "frmFlexConfiguracoes",
                     "frmFlexSaldos",
                     "frmFlexSaldosLancamento",
                     "frm_Painel_Gerencial",
                     "frm_Importar_NFe",
                     "frm_Importar_NFCe"

                    ' Limits sellers to those with access to the current branch. DS_FILIAIS_ACESSO
                    ' holds codes separated by semicolons, and the four patterns cover one code
                    ' alone, a middle, a first and a last position. With Codigo_Filial 3, the
                    ' values NULL, "3", "1;3;5", "3;7" and "5;3" all match, while "13" or "1;13"
                    ' do not, because each pattern is anchored on a semicolon or an exact match.
                    StrSQL = StrSQL & " And (DS_FILIAIS_ACESSO Is NULL Or DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')"

                    ' After the branch access check, the seller flag and the general branch filter
                    ' are added.
                    StrSQL = StrSQL & " AND (X_VENDEDOR = 1)" & Get_Filtro_Entidade_Filial(Me)

                Case "frm_Funcionario",
                     "frm_Filial_Tecnico",
                     "frm_Fracionamento",
                     "frm_Ordem_Servico_Agrupamento_Tecnico",
                     "frm_Ordem_Servico_Tecnico",
                     "frm_Filial_Dados_Adicionais",
                     "frm_Ordem_Servico_Produtos",
                     "frm_Requisicao_Servicos",
                     "frm_Ordem_Servico_Servicos",
                     "frm_Rel_Faturamento_Tecnico",
                     "frm_Requisicao_Funcionario",
                     "frm_Montagem_Cargas_Detalhamento_Ajudante_Um",
                     "frm_Montagem_Cargas_Detalhamento_Ajudante_Dois",
                     "frm_Montagem_Cargas_Detalhamento_Ajudante_Tres",
                     "frm_Montagem_Cargas_Detalhamento_Conferente",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Limpeza",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Inspecao_Inicial",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Raspagem",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_NDI",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Escareacao",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Cimentacao",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Conserto",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Enchimento",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Aplicacao_Banda",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Envelopamento",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Montagem",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Vulcanizacao",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Inspecao_Final",
                     "frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Preparacao_Banda",
                     "frm_Rel_Faturamento_Ajudante_Funcionário",
                     "frm_Compras_Ordem_Compra_Motorista",
                     "frm_Veiculos_Horas_Trabalhadas_Itens_Funcionario",
                     "frm_Receituarios_Tecnico",
                     "frm_ControleEntregaFechamentoCarga",
                     "frm_Rel_Entregas_Motorista"
                    ' Employee-type lookups (technicians, operators, helpers, drivers) require the
                    ' employee flag plus the branch filter.
                    StrSQL = StrSQL & " AND (X_FUNCIONARIO = 1)" & Get_Filtro_Entidade_Filial(Me)

                Case "frm_Rel_Cadastros"
                    ' The cadastral report only takes the branch filter, with no role flag.
                    StrSQL = StrSQL & Get_Filtro_Entidade_Filial(Me)

                Case "frm_Funcionario_Gerente"
                    ' The manager lookup requires active employees and no branch filter. The
                    ' active flag is added again by the next switch, which repeats the same test.
                    StrSQL = String.Format("{0} AND (X_FUNCIONARIO = 1) AND (X_ATIVO = 1)", StrSQL)

                Case "frm_Pedidos_Faturamento_Agrupado_Vendedor"
                    StrSQL = String.Format("{0} AND (X_VENDEDOR= 1)", StrSQL)

            End Select

            ' The callers listed here have no statements and so can also find inactive entities;
            ' every other caller, including one with no case above, only gets rows with X_ATIVO =
            ' 1.
            Select Case frm_Chamou

                Case "frm_Vendedor",
                     "frm_Transportador",
                     "frm_Funcionario",
                     "frm_Fornecedor",
                     "frm_Clientes",
                     "frm_Clientes_Simplificado",
                     "frm_Financeiro_PEFIN_Ocorrencias",
                     "frm_PreVenda_Configuracoes"

                Case Else
                    StrSQL = StrSQL & " AND (X_ATIVO = 1)"

            End Select

            Select Case frm_Chamou
                Case "frm_Outras_Notas_Entidade"
                    ' This caller gets its branch filter only here, after the active-only filter,
                    ' because it matches none of the role cases above.
                    StrSQL = StrSQL & Get_Filtro_Entidade_Filial(Me)
            End Select

            ' For the contains method, Monta_Filtro_Like gets the whole condition and the text
            ' box, and its return replaces the condition.
            If cmb_Metodo.SelectedIndex = 1 Then

                StrSQL = Monta_Filtro_Like(StrSQL, txt_Texto)

            End If

            ' Every method passes the finished condition through Filtro_Binding_Source_Pesquisa,
            ' and its return is what goes into the WHERE clause.
            StrSQL = Filtro_Binding_Source_Pesquisa(StrSQL)

            ' The full-text path first checks X_FullText and then for blank text. Both messages
            ' leave before Loading_Inicia, so no loading state is left open.
            If cmb_Metodo.SelectedIndex = 2 Then 'TEXTO COMPLEXO

                If X_FullText = False Then

                    MsgBox("FUNÇÃO NÃO HABILITADA EM SEU BANCO DE DADOS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub

                End If

                If Trim(txt_Texto.Text) = "" Then

                    MsgBox("PARA CORRETA UTILIZAÇÃO DO QUALQUER TEXTO INFORME UM TEXTO COMPLEXO PARA PESQUISA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub

                End If

                ' FREETEXTTABLE searches every indexed column of SEL_ENTIDADES_PESQUISA_FULL_TEXT.
                ' The IN subquery applies the role, active and branch filters built above through
                ' DBO.SEL_ENTIDADES, and the rows come back best RANK first instead of by code.
                StrSQL_Pesquisa = "SELECT FT.RANK, E.* FROM SEL_ENTIDADES_PESQUISA_FULL_TEXT E JOIN FREETEXTTABLE(SEL_ENTIDADES_PESQUISA_FULL_TEXT, *, '" & txt_Texto.Text & "') FT ON E.CD_ENTIDADE = FT.[KEY] WHERE E.CD_ENTIDADE IN (SELECT CD_ENTIDADE FROM DBO.SEL_ENTIDADES WHERE (" & StrSQL & ")) ORDER BY FT.RANK DESC"

            Else

                ' Blank text selects every column of the view, while a search with text selects a
                ' fixed column list. The grid must therefore bind correctly to either shape; both
                ' are ordered by CD_ENTIDADE.
                If Trim(txt_Texto.Text) = "" Then
                    StrSQL_Pesquisa = "SELECT * FROM DBO.SEL_ENTIDADES WHERE (" & StrSQL & ") ORDER BY CD_ENTIDADE"
                Else
                    StrSQL_Pesquisa = "SELECT " &
                    "CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, DS_GRUPO, NR_CEP, NR_CNH, PR_COMISSAO, PR_COMISSAO_SERV, " &
                    "DS_FILIAIS_ACESSO, DS_FANTASIA, DS_VENDEDOR, VL_LIMITE, DS_EMAIL, NR_FAX, " &
                    "NR_CELULAR, NR_TELEFONE, NR_DDD, NR_DDD_CELULAR, X_ATIVO_EXTENSO, " &
                    "X_FATURAMENTO_BLOQUEADO_EXTENSO, DS_OBS, DS_ENDERECO, DS_CIDADE, DS_UF, " &
                    "DS_CIDADE, CD_VENDEDOR, NR_IE, DT_ULTIMA_COMPRA, VL_ULTIMA_COMPRA, " &
                    "DT_ULTIMA_VENDA, VL_ULTIMA_VENDA, DS_CONTATO, X_FORNECEDOR_DESPESA, " &
                    "DS_COMENTARIO, X_UTILIZA_GRADE_TRIBUTARIA, DS_TIPO, DS_BAIRRO,NR_REGISTRO_INTERNACIONAL " &
                    "FROM DBO.SEL_ENTIDADES WHERE (" & StrSQL & ") ORDER BY CD_ENTIDADE"
                End If

            End If

            ' DoEvents lets the status text repaint before the query call blocks the UI thread.
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            Loading_Inicia(False)
            ' The table name given here has to match the one read back through data_set.Tables on
            ' the next lines; a different name would leave that lookup without a table and end in
            ' the Catch block.
            Set_Data_Pesquisa(StrSQL_Pesquisa, data_set, "SEL_ENTIDADES", 0)

            Bind_Source.DataSource = data_set
            Bind_Source.DataMember = data_set.Tables("SEL_ENTIDADES").TableName

            ' Ordenar_Dados_Configuracao_Usuario gets the binding source before it is attached, so
            ' the grid and Nav_Bar show rows in that order from the first paint.
            Ordenar_Dados_Configuracao_Usuario(Bind_Source)

            ' Nav_Bar and dgv_Pesquisa share the same BindingSource, so moving with either one
            ' changes the current row of both.
            Nav_Bar.BindingSource = Bind_Source

            dgv_Pesquisa.DataSource = Bind_Source

            ' The row count is read after binding, so an empty result shows the message instead of
            ' moving focus to the empty grid.
            If dgv_Pesquisa.RowCount = 0 Then

                MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

            Else

                dgv_Pesquisa.Focus()

            End If

            Loading_Fim(False)

            ' Both strings are cleared once the data has been loaded.
            StrSQL = String.Empty
            StrSQL_Pesquisa = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch EX As Exception

            ' The message passed to Trata_Erros adds the running method's name (Pesquisar), found
            ' through reflection, and the form's name is passed separately so the error can be
            ' traced to this search.
            Trata_Erros(EX.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
