' Builds and runs the material search behind this form, then binds the result to the grid and
' navigator. Pesquisar assembles a WHERE filter from shared Variaveis state and from fields on
' whichever form opened the search. It then adds the field and method chosen in cmb_Campos and
' cmb_Metodo. Typed text goes into a positional parameter list rather than into the SQL.
' EstoqueRepositorio turns the filter, or the full-text term, into the final SQL.
' Preencher_DataSet loads that SQL into the table SEL_MATERIAIS_PESQUISA, which the binding
' source, navigator and grid then share.
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.DBO
Imports System.Reflection

Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

#Region "Pesquisar"

    ''' <summary>
    ''' X_Promocao limits results to rows whose DT_INICIO..DT_FIM range includes today, and it also
    ''' picks the promotion form of the repository SQL. The filter is always built in the same
    ''' order: base clause, caller rules, service and active flags, branch, typed field, pattern
    ''' rewrite, binding-source rewrite, and finally the promotion window.
    ''' </summary>
    Private Sub Pesquisar(ByVal X_Promocao As Boolean)

        Try
            Dim x_where As String
            Dim x_sql As String
            ' Each typed value goes to the query as a parameter: Parametro keeps it, in the order of its "?".
            Dim Valores As New List(Of Object)
            Dim Parametro = Function(Valor As Object) As String
                                Valores.Add(Valor)
                                Return "?"
                            End Function

            ' Every caller-specific branch below keys on frm_Chamou, so an empty value is replaced
            ' with this form's own name. None of the caller cases are then taken.
            If Variaveis.frm_Chamou = "" Then Variaveis.frm_Chamou = Variaveis.frm_Nome
            ' A fresh DataSet and BindingSource on each run keeps rows from an earlier search out
            ' of the new table.
            Ds_Pesquisa = New DataSet
            Bs_Pesquisa = New BindingSource

            Dim _EstoqueRepositorio As EstoqueRepositorio =
                New EstoqueRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            ' When the text check returns False, the method stops before any filter is built or
            ' any query runs.
            If Funcoes.Get_Texto_Pesquisa(Me.txt_Texto, True) = False Then Exit Sub

            ' Each later clause starts with " AND (", so this base condition keeps the
            ' concatenated text valid SQL.
            x_where = "(CD_MATERIAL > 0)"

            Select Case Variaveis.frm_Chamou
                Case "frm_Compras_Cotacao_Itens"
                    ' This branch compares the visible text of the combo, not its index, so
                    ' renaming that entry turns the branch off.
                    If Me.cmb_Campos.Text = "COMPRAS FORNEC. ATUAL" Then
                        x_where += Funcoes.Get_Produtos_Compras_Fornecedor(frm_Compras_Cotacao.txt_Fornecedor.Text)
                    End If
            End Select

            ' For these two callers, the active flag follows the toggle: checked asks for X_ATIVO
            ' = 0 and unchecked asks for 1. The generic toggle check further down skips these
            ' callers.
            If (Variaveis.frm_Chamou.Equals("frm_Rel_Faturamento") Or Variaveis.frm_Chamou.Equals("frm_Materiais")) Then
                x_where += String.Format(" AND (X_ATIVO = {0})", IIf(Me.btn_ExibirProdutos.Checked, "0", 1))
            End If

            ' Most sales, order and budget callers add the entity filter built from the client
            ' field of their own form, then exclude item type '07'. frm_Outras_Notas_Itens gets
            ' the entity filter without that exclusion.
            Select Case Variaveis.frm_Chamou
                Case "frm_Pedidos_Conferencia_Entrega"
                    x_where = x_where + " AND (CD_CODBARRA = " & Parametro(frm_Pedidos_Conferencia_Entrega.txt_Produto.Text) & ")"
                Case "frm_Pedidos_Itens"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Pedidos.txt_Cliente.Text)

                    x_where = x_where & " AND (CD_TIPO_ITEM <> '07')"
                Case "frm_Pedidos_Balcao"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Pedidos_Balcao.txt_Cliente.Text)

                    x_where = x_where & " AND (CD_TIPO_ITEM <> '07')"
                Case "frm_Pre_Venda_Simplificado"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Pre_Venda_Simplificado.txt_Cliente.Text)

                    x_where = x_where & " AND (CD_TIPO_ITEM <> '07')"
                Case "frm_Pre_Venda_Itens"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Pre_Venda.txt_Cliente.Text)

                    x_where = x_where & " AND (CD_TIPO_ITEM <> '07')"
                Case "frm_Pedidos_Rapido"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Pedidos_Rapido.txt_Cliente.Text)

                    x_where = x_where & " AND (CD_TIPO_ITEM <> '07')"
                Case "frm_Pedidos_Troca_Item"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Pedidos_Troca_Item.ed_Cliente.Text)

                    x_where = x_where & " AND (CD_TIPO_ITEM <> '07')"
                Case "frm_Outras_Notas_Itens"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Outras_Notas.txt_Entidade.Text)
                Case "frm_Notas_Faturamento_Itens"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Notas_Faturamento.txt_Cliente.Text)

                    x_where = x_where & " AND (CD_TIPO_ITEM <> '07')"
                Case "frm_Notas_Faturamento_Simplificado"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Notas_Faturamento_Simplificado.txt_Cliente.Text)

                    x_where = x_where & " AND (CD_TIPO_ITEM <> '07')"
                Case "frm_Contratos_Gestao_Equipamentos"
                    ' Unlike the other cases, this assignment replaces the whole filter built so
                    ' far, including the base CD_MATERIAL clause, with the equipment filter.
                    x_where = Funcoes.Get_Equipamentos_Autorizada_Pesquisa(frm_Contratos_Gestao_Equipamentos.ed_Entidade.Text)
                Case "frm_Ordem_Servico_Equipamentos"
                    ' The equipment filter replaces the current filter only when the supplier
                    ' field is numeric. Otherwise the filter keeps the base and active-flag
                    ' clauses.
                    If IsNumeric(frm_Ordem_Servico_Equipamentos.ed_Fornecedor.Text) Then
                        x_where = Funcoes.Get_Equipamentos_Autorizada_Pesquisa(frm_Ordem_Servico_Equipamentos.ed_Fornecedor.Text)
                    End If
                ' ObterProdutoServicoDescricao shares this branch, so it reads the client from
                ' frm_Orcamentos_Balcao.
                Case "frm_Orcamentos_Balcao", "ObterProdutoServicoDescricao"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Orcamentos_Balcao.txt_Cliente.Text)

                    x_where = x_where & " AND (CD_TIPO_ITEM <> '07')"
                Case "frm_Orcamentos_Itens"
                    x_where = x_where + Funcoes.Get_Entidade_Especifica_Filtro(frm_Orcamentos.txt_Cliente.Text)

                    x_where = x_where & " AND (CD_TIPO_ITEM <> '07')"
            End Select

            'pesquisa apenas materiais controlados
            Select Case Variaveis.frm_Chamou
                Case "frm_Entidades_Produtos_Policia_Federal"
                    x_where = x_where + " AND (X_CONTROLADO = 1)"
            End Select

            'pesquisa apenas materiais controlados pelo exercito
            Select Case Variaveis.frm_Chamou
                Case "frm_Entidades_Produtos_Exercito"
                    x_where = x_where + " AND (X_CONTROLE_EXERCITO = 1)"
            End Select

            ' The three branches here are exclusive. The price-table caller hides services only
            ' when its first option is selected and services are not stock-controlled. The listed
            ' report and cost callers accept both X_SERVICO values. Any caller missing from the
            ' long exclusion list hides services unless X_Controlar_Estoque_Servicos is set.
            If Variaveis.frm_Chamou = "frm_Tabela_Precos_Itens" Then
                If frm_Tabela_Precos.cmb_Utilizar_Servicos.SelectedIndex = 0 AndAlso Variaveis.X_Controlar_Estoque_Servicos = False Then
                    x_where += " AND (X_SERVICO = 0)"
                End If
            ElseIf (Variaveis.frm_Chamou = "frm_Materiais_Metas_Produtos") Or (Variaveis.frm_Chamou = "frm_Ordem_Producao_Custos_Agregados_Itens") Or (Variaveis.frm_Chamou = "frm_Produto_Produzido_Custos_Agregados") Or (Variaveis.frm_Chamou = "frm_Rel_Fiscal") Or (Variaveis.frm_Chamou = "frm_Rel_Compras") Then
                x_where += " AND (X_SERVICO = 1 OR X_SERVICO = 0)"
            ElseIf (Variaveis.frm_Chamou <> "frm_Compras_Ordem_Compra_Itens") And (Variaveis.frm_Chamou <> "frm_NotaFiscal_Entrada_Itens") And (Variaveis.frm_Chamou <> "frm_Pedidos_Balcao") And (Variaveis.frm_Chamou <> "frm_Orcamentos_Balcao") And (Variaveis.frm_Chamou <> "frm_Pedidos_Rapido") And (Variaveis.frm_Chamou <> "frm_Ordem_Producao_Consumo") And (Variaveis.frm_Chamou <> "frm_Correcao_Apontamentos_Producao") And (Variaveis.frm_Chamou <> "frm_Correcao_Apontamentos_Estoque") And (Variaveis.frm_Chamou <> "frm_Correcao_Apontamentos_Producao_Insumos") And (Variaveis.frm_Chamou <> "frm_Correcao_Apontamentos_Producao_Insumos_Substituto") And (Variaveis.frm_Chamou <> "frm_Ordem_Producao_Produto_Produzido") And (Variaveis.frm_Chamou <> "frm_Ordem_Servico_Produtos") And (Variaveis.frm_Chamou <> "frm_Entidades_Condicoes_Especiais") And (Variaveis.frm_Chamou <> "frm_Ordem_Servico_Equipamentos") And (Variaveis.frm_Chamou <> "frm_Ordem_Servico") And (Variaveis.frm_Chamou <> "frm_Contratos_Gestao") And (Variaveis.frm_Chamou <> "frm_Pre_Venda_Simplificado") And (Variaveis.frm_Chamou <> "frm_Contratos_Gestao_Equipamentos") And (Variaveis.frm_Chamou <> "frm_Outras_Notas_Itens") And (Variaveis.frm_Chamou <> "frm_Materiais_Ordem_Producao_Tabela_Producao_Itens") And (Variaveis.frm_Chamou <> "frm_Ordem_Producao_Terceiros_Consumo") And (Variaveis.frm_Chamou <> "frm_Ordem_Producao_Terceiros_Produto_Produzido") And (Variaveis.frm_Chamou <> "frm_Ordem_Producao_Terceiros_Consumo_Substituto") And (Variaveis.frm_Chamou <> "frm_Ordem_Producao_Consumo_Substituto") And (Variaveis.frm_Chamou <> "frm_Materiais_Ficha_Tecnica") And (Variaveis.frm_Chamou <> "ObterProdutoServico") And (Variaveis.frm_Chamou <> "ObterProdutoServicoDescricao") Then
                If Variaveis.X_Controlar_Estoque_Servicos = False Then x_where += " AND (X_SERVICO = 0)"
            End If

            ' These two callers always get products only, even though frm_Ordem_Servico_Produtos
            ' is in the exclusion list above.
            If (Variaveis.frm_Chamou = "frm_Ordem_Servico_Simplificado_Ordem_Servico_Produtos") Or (Variaveis.frm_Chamou = "frm_Ordem_Servico_Produtos") Then
                x_where += " AND (X_SERVICO = 0)"
            End If

            ' For every other caller, leaving the toggle unchecked restricts results to active
            ' materials.
            If Variaveis.frm_Chamou.Equals("frm_Materiais") = False And Variaveis.frm_Chamou.Equals("frm_Rel_Faturamento") = False Then
                If Me.btn_ExibirProdutos.Checked = False Then x_where += " AND (X_ATIVO = 1)"
            End If

            ' This clause depends only on the global setting, not on the caller, and is appended
            ' on top of any X_ATIVO clause already present.
            If Variaveis.X_Visualiza_Produtos_Inativos = False Then
                x_where += " AND (X_ATIVO = 1)"
            End If

            ' The branch code is concatenated into the text, not passed through Parametro, so it
            ' adds nothing to Valores.
            x_where = x_where + " AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")"

            ' A field clause is added only when the text is not blank after Trim. The cases follow
            ' the item order of cmb_Campos. Method 0 builds a prefix pattern: "PARAF" becomes
            ' "PARAF%". Any other method builds a contains pattern, "%PARAF%".
            If Trim(Me.txt_Texto.Text) <> "" Then
                Select Case Me.cmb_Campos.SelectedIndex
                    Case 0
                        ' Val reads leading digits, so "12abc" searches code 12. Text with no
                        ' digits gives 0, which the base clause CD_MATERIAL > 0 never matches.
                        x_where = x_where + " AND (CD_MATERIAL = " & Parametro(CLng(Val(Me.txt_Texto.Text))) & ")"
                    Case 1
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (DS_MATERIAL Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (DS_MATERIAL Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 2
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (DS_MATERIAL_NF Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (DS_MATERIAL_NF Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 3
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (CD_CODBARRA Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (CD_CODBARRA Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 4
                        ' With the linked-code setting on, the text from
                        ' Get_Materiais_Codigo_Identificacao is appended inside the same
                        ' parentheses, right after the parameter.
                        If Me.X_Pesquisa_Cod_Identificacao_Vinculado = False Then
                            If Me.cmb_Metodo.SelectedIndex = 0 Then
                                x_where = x_where + " AND (CD_IDENTIFICACAO Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                            Else
                                x_where = x_where + " AND (CD_IDENTIFICACAO Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                            End If
                        Else
                            If Me.cmb_Metodo.SelectedIndex = 0 Then
                                x_where = x_where + " AND (CD_IDENTIFICACAO Like " & Parametro(Me.txt_Texto.Text & "%") & Funcoes.Get_Materiais_Codigo_Identificacao(Me.txt_Texto.Text, True, False) & ")"
                            Else
                                x_where = x_where + " AND (CD_IDENTIFICACAO Like " & Parametro("%" & Me.txt_Texto.Text & "%") & Funcoes.Get_Materiais_Codigo_Identificacao(Me.txt_Texto.Text, True, False) & ")"
                            End If
                        End If
                    Case 5
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (DS_SUBGRUPO Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (DS_SUBGRUPO Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 6
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (DS_MARCA Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (DS_MARCA Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 7
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (DS_OBS Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (DS_OBS Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 8
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (CD_INTELIGENTE Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (CD_INTELIGENTE Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 9
                        ' Item type is matched exactly, with no pattern, whatever method is
                        ' chosen.
                        x_where = x_where + " AND (CD_TIPO_ITEM = " & Parametro(Me.txt_Texto.Text) & ")"
                    Case 10
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (DS_TIPO Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (DS_TIPO Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 11
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (DS_FORNECEDOR Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (DS_FORNECEDOR Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 12
                        ' This field is handled by Procedures.Get_Produtos_Fornecedor, which
                        ' receives the form, the method, the text and the filter. Nothing is added
                        ' to Valores here.
                        Procedures.Get_Produtos_Fornecedor(Me, Me.cmb_Metodo.SelectedIndex, Me.txt_Texto.Text, x_where)
                    Case 13
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (DS_MEDIDA Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (DS_MEDIDA Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 14
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (DS_COR Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (DS_COR Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 15
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (DS_TAMANHO Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (DS_TAMANHO Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 16
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = x_where + " AND (CD_NCM Like " & Parametro(Me.txt_Texto.Text & "%") & ")"
                        Else
                            x_where = x_where + " AND (CD_NCM Like " & Parametro("%" & Me.txt_Texto.Text & "%") & ")"
                        End If
                    Case 17
                        ' Seven digits, with or without dots, are rewritten into the text box in
                        ' dotted form. For example, "2801900" becomes "28019.00" after the first
                        ' Insert and "28.019.00" after the second. The pattern and later steps
                        ' then use the formatted text.
                        Dim cest As String = Me.txt_Texto.Text.Replace(".", "")

                        If cest.Length = 7 Then
                            Me.txt_Texto.Text = cest.Insert(cest.Length - 2, ".").Insert(2, ".")
                        End If

                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = String.Format("{0} AND (CD_CEST Like {1})", x_where, Parametro(Me.txt_Texto.Text & "%"))
                        Else
                            x_where = String.Format("{0} AND (CD_CEST Like {1})", x_where, Parametro("%" & Me.txt_Texto.Text & "%"))
                        End If
                    Case 18
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = String.Format("{0} AND (DS_TIPO_EMBALAGEM Like {1})", x_where, Parametro(Me.txt_Texto.Text & "%"))
                        Else
                            x_where = String.Format("{0} AND (DS_TIPO_EMBALAGEM Like {1})", x_where, Parametro("%" & Me.txt_Texto.Text & "%"))
                        End If
                    Case 19
                        If Me.cmb_Metodo.SelectedIndex = 0 Then
                            x_where = String.Format("{0} AND (DS_CARACTERISTICA Like {1})", x_where, Parametro(Me.txt_Texto.Text & "%"))
                        Else
                            x_where = String.Format("{0} AND (DS_CARACTERISTICA Like {1})", x_where, Parametro("%" & Me.txt_Texto.Text & "%"))
                        End If
                End Select
            Else
                ' With no text typed, the ObterProduto callers are limited to the code list held
                ' in Variaveis, which is inserted directly into the IN clause.
                If Funcoes.Contains(Variaveis.frm_Chamou, {"ObterProduto", "ObterProdutoServico", "ObterProdutoTroca"}) Then
                    x_where = String.Format("{0} AND (CD_MATERIAL IN ({1}))", x_where, Variaveis.ListaCodigosProdutoPesquisado)
                End If
            End If

            ' Method 1 rewrites the filter with Monta_Filtro_Like, and this happens before the
            ' binding-source rewrite. Valores is reassigned to a new list; the Parametro lambda
            ' captures the variable, so any later call would add to the new list.
            If Me.cmb_Metodo.SelectedIndex = 1 Then
                x_where = Funcoes.Monta_Filtro_Like(x_where, Me.txt_Texto)
                ' The typed values, outside the filter, take the same change.
                Valores = Valores.Select(Function(Valor) If(TypeOf Valor Is String, Funcoes.Monta_Filtro_Like(Valor, Me.txt_Texto), Valor)).ToList()
            End If
            ' Every step after this one, including the promotion clause and the branch material
            ' filter, works on the rewritten filter.
            x_where = Procedures.Filtro_Binding_Source_Pesquisa(x_where)

            ' CAST to date drops the time of day on both sides. A promotion whose DT_FIM is today
            ' at 08:00 therefore still matches at 17:00.
            If X_Promocao Then
                x_where += " AND (CAST(DT_INICIO AS date) <= CAST(GETDATE() AS date) AND CAST(DT_FIM AS date) >= CAST(GETDATE() AS date))"
            End If

            ' Method 2 is the full-text search. It needs X_FullText enabled and non-blank text,
            ' and it shows a message and returns without querying when either check fails.
            If Me.cmb_Metodo.SelectedIndex = 2 Then

                If Variaveis.X_FullText = False Then
                    MsgBox("FUNÇÃO NÃO HABILITADA EM SEU BANCO DE DADOS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                If Trim(Me.txt_Texto.Text) = "" Then
                    MsgBox("PARA CORRETA UTILIZAÇÃO DO QUALQUER TEXTO INFORME UM " &
                           "TEXTO COMPLEXO PARA PESQUISA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Here the repository receives the typed text and an empty filter. The promotion
                ' argument is always False, so X_Promocao does not affect this path. The last flag
                ' is set when the characteristic field (index 19) is selected.
                x_sql = _EstoqueRepositorio.ObterSqlPesquisaCaracteristica(
                    Funcoes.BuscarConfiguracaoPesquisaProdutos(), True, False, (Me.cmb_Campos.SelectedIndex = 19), Me.txt_Texto.Text, "")
                ' This search leaves the filter out, and its values with it.
                Valores.Clear()

            Else

                ' Only the non-full-text path appends the branch material filter returned by
                ' Get_Filtro_Material_Filial.
                x_where &= Funcoes.Get_Filtro_Material_Filial(Me)

                x_sql = _EstoqueRepositorio.ObterSqlPesquisaCaracteristica(
                    Funcoes.BuscarConfiguracaoPesquisaProdutos(), False, X_Promocao, (Me.cmb_Campos.SelectedIndex = 19), "", x_where)
            End If


            Me.st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Executar_Consulta receives the values in the order Parametro added them, and that
            ' order must match the left-to-right order of the "?" markers in the SQL. The table
            ' name given here must match the DataMember lookup below.
            Preencher_DataSet(Ds_Pesquisa, Executar_Consulta(x_sql, Valores.ToArray()), "SEL_MATERIAIS_PESQUISA")
            Me.Bs_Pesquisa.DataSource = Ds_Pesquisa
            Me.Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_MATERIAIS_PESQUISA").TableName
            ' The user's saved sort order is applied to the binding source before the navigator
            ' and grid are bound to it.
            Procedures.Ordenar_Dados_Configuracao_Usuario(Me.Bs_Pesquisa)
            Me.Nav_Bar.BindingSource = Me.Bs_Pesquisa
            Me.dgv_Pesquisa.DataSource = Me.Bs_Pesquisa
            ' DoEvents processes pending window messages so the grid and the status text are
            ' updated before the row count is read.
            Application.DoEvents()

            ' An empty result shows a message. Otherwise focus moves to the grid so the user can
            ' pick a row with the keyboard.
            If Me.dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                Me.dgv_Pesquisa.Focus()
            End If
            x_where = String.Empty
            x_sql = String.Empty
            ' The status returns to "Pronto." only on success. An exception skips this line and
            ' goes to the handler.
            Me.st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            ' The error text is the exception message followed by the current method name, which
            ' is obtained through reflection.
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region


End Class
