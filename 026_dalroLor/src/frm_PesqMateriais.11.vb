' Runs when the material search form is first shown: it loads images, menu hints and saved form
' settings, then sets the search field and method combos from Variaveis. It then reads two system
' default settings, adds extra grid columns and branches on Variaveis.frm_Chamou, the name of the
' form or request that opened the search. For most callers it copies a typed product text from
' that caller into txt_Texto and switches the combos to index 1. It starts a search right away
' only when a caller branch set X_Pesquisa_Nome_Digitado or the caller is one of the ObterProduto
' names. Any exception stops the remaining steps and goes to Trata_Erros with this method's name.
Partial Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WinForms raises Shown only the first time the form is displayed, so this setup runs once per
    ''' form instance, after the controls exist and the form is visible.
    ''' </summary>
    Private Sub frm_PesqMateriais_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Reset first so that only the caller branches below can switch on the automatic
            ' search at the end of this method.
            X_Pesquisa_Nome_Digitado = False

            Carrega_Imagens()

            Dicas_BarraMenu(Me, Nav_Bar)

            ' Saved form settings are applied before the combo indexes below, so the values taken
            ' from Variaveis and the caller branches are the ones left in place.
            Carrega_Configuracoes_Formulario(Me)

            ' Setting SelectedIndex to a value outside -1 to Items.Count - 1 throws
            ' ArgumentOutOfRangeException, which skips all the later steps and reaches the Catch,
            ' so no search runs.
            cmb_Campos.SelectedIndex = Variaveis.Codigo_Campo
            ' Default search method; caller branches that copy a typed text replace both this
            ' index and the field index with 1.
            cmb_Metodo.SelectedIndex = Variaveis.X_Metodo

            Dim dst_Configuracoes_Padrao As New DataSet
            ' The DataSet built on the line above is replaced by the one this call returns.
            dst_Configuracoes_Padrao = Get_Configuracoes_Padrao_Sistema()
            ' Both checks guard the Rows(0) read: with no table or no rows the two fields below
            ' are not assigned here and keep whatever value they already held.
            If dst_Configuracoes_Padrao.Tables.Count > 0 Then
                If dst_Configuracoes_Padrao.Tables(0).Rows.Count > 0 Then
                    ' Only the first row is read. A DBNull column becomes an empty string through
                    ' ToString, so the field is never Nothing after this line.
                    X_Pesquisa_Cod_Identificacao_Vinculado = dst_Configuracoes_Padrao.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                    X_Cod_Identificacao_OBS = dst_Configuracoes_Padrao.Tables(0).Rows(0)("X_IDENTIFICACAO_MATERIAL_OBS").ToString
                End If
            End If

            ' The same column check runs on both the stock grid and the price table grid, before
            ' any search can fill them.
            Verifica_Colunas_Grid_Extras_Pesquisas(dgv_Estoque)
            Verifica_Colunas_Grid_Extras_Pesquisas(dgv_Tabela_Preco)

            ' The caller name is matched exactly, with case counted. A name with no Case here
            ' changes nothing, and it leads to a search only if it passes the check at the end.
            Select Case Variaveis.frm_Chamou
                Case "frm_Rel_Compras"
                    ' The three report callers set txt_Relatorio before
                    ' Get_Campo_Digitado_Relatorios runs, so that call sees "txt_Produto". The
                    ' value is cleared again after the Select, so it exists only while this Select
                    ' runs.
                    txt_Relatorio = "txt_Produto"
                    Get_Campo_Digitado_Relatorios()
                Case "frm_Rel_Fiscal"
                    txt_Relatorio = "txt_Produto"
                    Get_Campo_Digitado_Relatorios()
                Case "frm_Rel_Faturamento"
                    txt_Relatorio = "txt_Produto"
                    Get_Campo_Digitado_Relatorios()
                ' No Get_Campo_Digitado_Relatorios call follows for this caller, so only the
                ' assignment runs before the clear after the Select.
                Case "frm_Rel_Materiais"
                    txt_Relatorio = "txt_Produto"
                ' Each caller branch below reads txt_Produto through the default instance of the
                ' calling form and follows the same three-way test.
                Case "frm_Importar_CTe"
                    ' Numeric input such as "123" matches this empty branch, and so does
                    ' whitespace-only input on the next test. In both cases the combos keep their
                    ' saved indexes and this branch does not start a search. Text such as "ABC 10"
                    ' reaches the Else.
                    If IsNumeric(frm_Importar_CTe.txt_Produto.Text) Then
                    ElseIf Trim(frm_Importar_CTe.txt_Produto.Text) = "" Then
                    Else
                        ' This flag is what makes the check after the Select call Pesquisar(False)
                        ' for this caller.
                        X_Pesquisa_Nome_Digitado = True

                        ' Index 1 is picked for both combos whenever the caller passed
                        ' non-numeric, non-blank text, replacing the indexes set from Variaveis
                        ' above.
                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        ' The text is copied as typed, without Trim, so leading or trailing spaces
                        ' reach the search.
                        txt_Texto.Text = frm_Importar_CTe.txt_Produto.Text
                    End If
                Case "frm_Apuracao_Estoque_Terceiros_Itens"
                    ' Same test as the frm_Importar_CTe branch: numeric or blank text leaves the
                    ' form as configured, and any other text is copied and searched.
                    If IsNumeric(frm_Apuracao_Estoque_Terceiros_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_Apuracao_Estoque_Terceiros_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Apuracao_Estoque_Terceiros_Itens.txt_Produto.Text
                    End If
                Case "frm_Entidades_Condicoes_Especiais"
                    If IsNumeric(frm_Entidades_Condicoes_Especiais.txt_Produto.Text) Then
                    ElseIf Trim(frm_Entidades_Condicoes_Especiais.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Entidades_Condicoes_Especiais.txt_Produto.Text
                    End If
                Case "frm_Materiais_Promocao"
                    If IsNumeric(frm_Materiais_Promocao.txt_Produto.Text) Then
                    ElseIf Trim(frm_Materiais_Promocao.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Materiais_Promocao.txt_Produto.Text
                    End If
                Case "frm_Consulta_Estoque_Lotes"
                    ' The two stock query callers each have their own branch, but each one runs
                    ' the same steps on its own txt_Produto.
                    If IsNumeric(frm_Consulta_Estoque_Lotes.txt_Produto.Text) Then
                    ElseIf Trim(frm_Consulta_Estoque_Lotes.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Consulta_Estoque_Lotes.txt_Produto.Text
                    End If
                Case "frm_Consulta_Estoque"
                    If IsNumeric(frm_Consulta_Estoque.txt_Produto.Text) Then
                    ElseIf Trim(frm_Consulta_Estoque.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Consulta_Estoque.txt_Produto.Text
                    End If
                Case "frm_Consulta_Estoque_Simplificado"
                    If IsNumeric(frm_Consulta_Estoque_Simplificado.txt_Produto.Text) Then
                    ElseIf Trim(frm_Consulta_Estoque_Simplificado.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Consulta_Estoque_Simplificado.txt_Produto.Text
                    End If
                Case "frm_Materiais_Manutencao"
                    If IsNumeric(frm_Materiais_Manutencao.txt_Produto.Text) Then
                    ElseIf Trim(frm_Materiais_Manutencao.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Materiais_Manutencao.txt_Produto.Text
                    End If
                Case "frm_Pre_Venda_Itens"
                    ' The sales-side callers that follow (pre-sales, service orders, orders,
                    ' quotes) repeat the same pattern, and only the form whose txt_Produto is read
                    ' differs.
                    If IsNumeric(frm_Pre_Venda_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_Pre_Venda_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Pre_Venda_Itens.txt_Produto.Text
                    End If
                Case "frm_Ordem_Servico_Produtos"
                    If IsNumeric(frm_Ordem_Servico_Produtos.txt_Produto.Text) Then
                    ElseIf Trim(frm_Ordem_Servico_Produtos.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Ordem_Servico_Produtos.txt_Produto.Text
                    End If
                Case "frm_Compras_Solicitacao_Transferencias"
                    If IsNumeric(frm_Compras_Solicitacao_Transferencias.txt_Produto.Text) Then
                    ElseIf Trim(frm_Compras_Solicitacao_Transferencias.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Compras_Solicitacao_Transferencias.txt_Produto.Text
                    End If
                Case "frm_Pedidos_Itens"
                    If IsNumeric(frm_Pedidos_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_Pedidos_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Pedidos_Itens.txt_Produto.Text
                    End If
                Case "frm_Orcamentos_Balcao"
                    If IsNumeric(frm_Orcamentos_Balcao.txt_Produto.Text) Then
                    ElseIf Trim(frm_Orcamentos_Balcao.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Orcamentos_Balcao.txt_Produto.Text
                    End If
                Case "frm_Pre_Venda_Simplificado"
                    If IsNumeric(frm_Pre_Venda_Simplificado.txt_Produto.Text) Then
                    ElseIf Trim(frm_Pre_Venda_Simplificado.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Pre_Venda_Simplificado.txt_Produto.Text
                    End If
                Case "frm_Pedidos_Balcao"
                    If IsNumeric(frm_Pedidos_Balcao.txt_Produto.Text) Then
                    ElseIf Trim(frm_Pedidos_Balcao.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Pedidos_Balcao.txt_Produto.Text
                    End If
                Case "frm_Pedidos_Rapido"
                    If IsNumeric(frm_Pedidos_Rapido.txt_Produto.Text) Then
                    ElseIf Trim(frm_Pedidos_Rapido.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Pedidos_Rapido.txt_Produto.Text
                    End If
                Case "frm_Outras_Notas_Itens"
                    ' The invoice, purchasing, fractioning and requisition callers below keep the
                    ' same rule: numeric or blank product text leaves the search idle.
                    If IsNumeric(frm_Outras_Notas_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_Outras_Notas_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Outras_Notas_Itens.txt_Produto.Text
                    End If
                Case "frm_Notas_Faturamento_Itens"
                    If IsNumeric(frm_Notas_Faturamento_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_Notas_Faturamento_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Notas_Faturamento_Itens.txt_Produto.Text
                    End If
                Case "frm_Compras_Cotacao_Itens"
                    If IsNumeric(frm_Compras_Cotacao_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_Compras_Cotacao_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Compras_Cotacao_Itens.txt_Produto.Text
                    End If
                Case "frm_Compras_Ordem_Compra_Itens"
                    If IsNumeric(frm_Compras_Ordem_Compra_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_Compras_Ordem_Compra_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Compras_Ordem_Compra_Itens.txt_Produto.Text
                    End If
                Case "frm_Compras_Solicitacao_Itens"
                    If IsNumeric(frm_Compras_Solicitacao_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_Compras_Solicitacao_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Compras_Solicitacao_Itens.txt_Produto.Text
                    End If
                Case "frm_NotaFiscal_Entrada_Itens"
                    If IsNumeric(frm_NotaFiscal_Entrada_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_NotaFiscal_Entrada_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_NotaFiscal_Entrada_Itens.txt_Produto.Text
                    End If
                Case "frm_Fracionamento_Entrada"
                    If IsNumeric(frm_Fracionamento_Entrada.txt_Produto.Text) Then
                    ElseIf Trim(frm_Fracionamento_Entrada.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Fracionamento_Entrada.txt_Produto.Text
                    End If
                Case "frm_Fracionamento_Saida"
                    If IsNumeric(frm_Fracionamento_Saida.txt_Produto.Text) Then
                    ElseIf Trim(frm_Fracionamento_Saida.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Fracionamento_Saida.txt_Produto.Text
                    End If
                Case "frm_Requisicao_Itens"
                    If IsNumeric(frm_Requisicao_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_Requisicao_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Requisicao_Itens.txt_Produto.Text
                    End If
                Case "frm_Orcamentos_Itens"
                    If IsNumeric(frm_Orcamentos_Itens.txt_Produto.Text) Then
                    ElseIf Trim(frm_Orcamentos_Itens.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Orcamentos_Itens.txt_Produto.Text
                    End If
                Case "frm_Materiais_Promocao_Exclusao_Multipla"
                    If IsNumeric(frm_Materiais_Promocao_Exclusao_Multipla.txt_Produto.Text) Then
                    ElseIf Trim(frm_Materiais_Promocao_Exclusao_Multipla.txt_Produto.Text) = "" Then
                    Else
                        X_Pesquisa_Nome_Digitado = True

                        cmb_Campos.SelectedIndex = 1
                        cmb_Metodo.SelectedIndex = 1

                        txt_Texto.Text = frm_Materiais_Promocao_Exclusao_Multipla.txt_Produto.Text
                    End If
                ' These two request names get no form text check. The description in
                ' Variaveis.DescricaoProdutoPesquisado is always used and the search is always
                ' armed, even when that description is empty.
                Case "ObterProdutoDescricao", "ObterProdutoServicoDescricao"
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1

                    ' If DescricaoProdutoPesquisado is Nothing, assigning it to Text leaves the
                    ' box empty and raises no error.
                    txt_Texto.Text = Variaveis.DescricaoProdutoPesquisado
                Case "frm_Materiais"
                    ' For this caller only the selected grid is set, to dgv_Pesquisa.
                    ' X_Pesquisa_Nome_Digitado stays False, so this branch does not start a
                    ' search.
                    GridSelecionada = dgv_Pesquisa
            End Select

            ' Both report fields are cleared on every path, so a report target set above does not
            ' carry over past this method.
            txt_Relatorio = ""
            lbl_Relatorio = ""

            ' OrElse skips the Funcoes.Contains call when a branch already set the flag. Otherwise
            ' the search also runs when Funcoes.Contains returns True for the caller name and the
            ' listed ObterProduto names.
            If X_Pesquisa_Nome_Digitado _
                OrElse Funcoes.Contains(Variaveis.frm_Chamou, "ObterProduto", "ObterProdutoServico", "ObterProdutoTroca") Then
                ' The search runs after the combos and txt_Texto hold their final values for this
                ' caller. With numeric or blank caller text it is not reached, except through the
                ' ObterProduto names.
                Pesquisar(False)
            End If
        Catch ex As Exception
            ' Only the message text is passed on, with the name of the current method added. Steps
            ' after the failing one are skipped.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
