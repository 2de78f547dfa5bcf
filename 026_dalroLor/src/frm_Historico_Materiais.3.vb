' Builds a report filter from the material history grid on the selected tab, then hands it to the
' shared report routine. Relatorio takes the optional product code and the key column of each row
' in the grid whose tab caption matches. From these it builds a filter in the {VIEW.FIELD} syntax
' used by the .lay layouts. The filter is stored in the shared Ds_Formula_Relatorio field, and it
' is fully built before Centra_Relatorio is called with that tab's layout file and titles.
' frm_Chamou is set to this form's name just before the print settings form is opened.
Imports System
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.TalsaRo
Partial Public Class frm_Historico_Materiais

#Region "Parciais do Formulário"

#Region "Relatório"
    ''' <summary>
    ''' Each call clears the shared formula, opens the print settings form and builds a base filter.
    ''' It then either warns and leaves on an empty grid, or finishes the filter and starts the
    ''' report for the selected tab. Exceptions go to Trata_Erros and are not passed to the caller.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' DoEvents lets the status bar repaint with the waiting message before the work below
            ' keeps the UI thread busy.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' This reset is required because every loop below tests for an empty string to tell
            ' the first row from the rest. Without it, text left from an earlier print would be
            ' extended with OR clauses.
            Ds_Formula_Relatorio = String.Empty

            ' frm_Chamou takes this form's name before the print settings form is opened, so that
            ' form is opened with the caller already recorded.
            frm_Chamou = Me.Name
            ' The settings form is opened before any grid is checked, so it appears even when an
            ' empty grid later ends the method with a warning.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' One counter serves every case's loop; each For sets it back to 0, so no value
            ' carries between tabs.
            Dim Ctrl_Linhas As Int64 = 0

            ' TABELA is a placeholder that each case swaps for the name of the view its report
            ' reads, so one base filter serves every tab. The > 0 test keeps only rows with a
            ' positive material code.
            Dim Ds_Formula As String = "({TABELA.CD_MATERIAL} > 0)"

            ' Only a numeric product code narrows the filter; blank or non-numeric text leaves all
            ' materials in. Example: txt_Produto = 15 gives ({TABELA.CD_MATERIAL} > 0) AND
            ' ({TABELA.CD_MATERIAL} = 15).
            If IsNumeric(txt_Produto.Text) Then Ds_Formula = Ds_Formula & " AND ({TABELA.CD_MATERIAL} = " & txt_Produto.Text & ")"

            ' The case is chosen by the tab page's caption text, so a tab renamed without editing
            ' its Case string falls to Case Else.
            Select Case tab_Historico.SelectedTab.Text

                ' Purchases tab: rows of dgv_Compras are matched by CD_ENTRADA against the
                ' purchase history view.
                Case "Compras"

                    ' An empty grid gives no keys to filter by; leaving here keeps the formula
                    ' from ending in an empty "()" group.
                    If dgv_Compras.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' Each grid row adds one equality on its CD_ENTRADA, so the report lists only
                    ' entries shown in the grid. Cell values are concatenated as-is, so each key
                    ' must read as a number in the formula.
                    For Ctrl_Linhas = 0 To dgv_Compras.RowCount - 1

                        ' An empty formula marks the first row, which is written without a leading
                        ' OR.
                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA.CD_ENTRADA} = " & dgv_Compras.Rows(Ctrl_Linhas).Cells("CD_ENTRADA").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA.CD_ENTRADA} = " & dgv_Compras.Rows(Ctrl_Linhas).Cells("CD_ENTRADA").Value & ")"

                        End If

                    Next

                    ' Joins the base filter, with TABELA replaced by the purchase view, to the
                    ' grouped row list, then the report call follows. Example: product 15 and
                    ' entries 101 and 102 give
                    ' ({SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA.CD_MATERIAL} > 0) AND
                    ' ({SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA.CD_MATERIAL} = 15) AND
                    ' (({SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA.CD_ENTRADA} = 101) OR
                    ' ({SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA.CD_ENTRADA} = 102)).
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Compras.lay", "HISTÓRICO DE COMPRAS.", "Histórico de Compras", Nothing, "", 0)

                ' Quotations tab: the same steps over dgv_Cotacao, keyed by CD_COTACAO in the
                ' quotation view.
                Case "Cotações"

                    ' Nothing is printed when the quotations grid is empty.
                    If dgv_Cotacao.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' One CD_COTACAO equality per row; the outer parentheses added afterwards keep
                    ' the OR chain from binding to the product filter.
                    For Ctrl_Linhas = 0 To dgv_Cotacao.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_COTACAO.CD_COTACAO} = " & dgv_Cotacao.Rows(Ctrl_Linhas).Cells("CD_COTACAO").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_COTACAO.CD_COTACAO} = " & dgv_Cotacao.Rows(Ctrl_Linhas).Cells("CD_COTACAO").Value & ")"

                        End If

                    Next

                    ' Without the surrounding parentheses, A AND B AND C OR D would let any row
                    ' matching D through regardless of the material filter.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_COTACAO") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Cotacoes.lay", "HISTÓRICO DE COTAÇÕES DE COMPRA.", "Histórico de Cotações de Compra", Nothing, "", 0)

                Case "Transferências"

                ' Purchase requests tab: dgv_Solicitacao rows are matched by CD_SOLICITACAO.
                Case "Solicitações"

                    ' An empty requests grid ends the method with the warning, after the settings
                    ' form was already shown.
                    If dgv_Solicitacao.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' The first pass sets the formula and later passes append OR clauses, all
                    ' against the request view.
                    For Ctrl_Linhas = 0 To dgv_Solicitacao.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_SOLICITACAO.CD_SOLICITACAO} = " & dgv_Solicitacao.Rows(Ctrl_Linhas).Cells("CD_SOLICITACAO").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_SOLICITACAO.CD_SOLICITACAO} = " & dgv_Solicitacao.Rows(Ctrl_Linhas).Cells("CD_SOLICITACAO").Value & ")"

                        End If

                    Next

                    ' The placeholder is replaced only in the base filter; the row clauses already
                    ' name the request view explicitly.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_SOLICITACAO") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Solicitacoes.lay", "HISTÓRICO DE SOLICITAÇÕES DE COMPRA.", "Histórico de Solicitações de Compra", Nothing, "", 0)

                ' Sales tab: rows are matched by CD_LANCAMENTO in the sales view.
                Case "Vendas"

                    ' Nothing to print when the sales grid is empty.
                    If dgv_Vendas.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' With three sales rows the loop runs for 0, 1 and 2 and yields two OR
                    ' operators.
                    For Ctrl_Linhas = 0 To dgv_Vendas.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_VENDA.CD_LANCAMENTO} = " & dgv_Vendas.Rows(Ctrl_Linhas).Cells("CD_LANCAMENTO").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_VENDA.CD_LANCAMENTO} = " & dgv_Vendas.Rows(Ctrl_Linhas).Cells("CD_LANCAMENTO").Value & ")"

                        End If

                    Next

                    ' Final sales filter: the base filter on the sales view AND the grouped launch
                    ' codes.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_VENDA") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Venda.lay", "HISTÓRICO DE VENDA.", "Histórico de Venda de Produtos", Nothing, "", 0)

                ' Other invoices tab: dgv_OutrasNF rows are matched by CD_NOTA in the issued
                ' invoices view.
                Case "Outras NF"

                    If dgv_OutrasNF.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' Each row contributes its CD_NOTA as one equality clause.
                    For Ctrl_Linhas = 0 To dgv_OutrasNF.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_NOTAS_EMITIDAS.CD_NOTA} = " & dgv_OutrasNF.Rows(Ctrl_Linhas).Cells("CD_NOTA").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_NOTAS_EMITIDAS.CD_NOTA} = " & dgv_OutrasNF.Rows(Ctrl_Linhas).Cells("CD_NOTA").Value & ")"

                        End If

                    Next

                    ' The view named here must be the same one used in the row clauses, or the
                    ' filter refers to two different views.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_NOTAS_EMITIDAS") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Outras_Notas.lay", "HISTÓRICO DE OUTRAS NOTAS.", "Histórico de Outras Notas", Nothing, "", 0)

                ' Budgets tab: dgv_Orcamentos rows are matched by CD_ORCAMENTO.
                Case "Orçamentos"

                    If dgv_Orcamentos.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' Builds the OR chain of budget codes, one clause per grid row.
                    For Ctrl_Linhas = 0 To dgv_Orcamentos.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_ORCAMENTOS.CD_ORCAMENTO} = " & dgv_Orcamentos.Rows(Ctrl_Linhas).Cells("CD_ORCAMENTO").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_ORCAMENTOS.CD_ORCAMENTO} = " & dgv_Orcamentos.Rows(Ctrl_Linhas).Cells("CD_ORCAMENTO").Value & ")"

                        End If

                    Next

                    ' Combines the budget view's base filter with the grouped codes before the
                    ' budget layout is requested.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_ORCAMENTOS") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Orcamentos.lay", "HISTÓRICO DE ORÇAMENTOS.", "Histórico de Orçamentos", Nothing, "", 0)

                ' Requisitions tab: rows are matched by CD_REQUISICAO in the requisition view.
                Case "Requisições"

                    If dgv_Requisicoes.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' Each requisition row adds one CD_REQUISICAO equality.
                    For Ctrl_Linhas = 0 To dgv_Requisicoes.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_REQUISICAO.CD_REQUISICAO} = " & dgv_Requisicoes.Rows(Ctrl_Linhas).Cells("CD_REQUISICAO").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_REQUISICAO.CD_REQUISICAO} = " & dgv_Requisicoes.Rows(Ctrl_Linhas).Cells("CD_REQUISICAO").Value & ")"

                        End If

                    Next

                    ' Final requisition filter, ready for the requisition layout.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_REQUISICAO") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Requisicoes.lay", "HISTÓRICO DE REQUISIÇÕES.", "Histórico de Requisições", Nothing, "", 0)

                ' Orders tab: dgv_Pedidos rows are matched by CD_PEDIDO.
                Case "Pedidos"

                    If dgv_Pedidos.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' One CD_PEDIDO clause per order row, joined with OR.
                    For Ctrl_Linhas = 0 To dgv_Pedidos.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_PEDIDOS.CD_PEDIDO} = " & dgv_Pedidos.Rows(Ctrl_Linhas).Cells("CD_PEDIDO").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_PEDIDOS.CD_PEDIDO} = " & dgv_Pedidos.Rows(Ctrl_Linhas).Cells("CD_PEDIDO").Value & ")"

                        End If

                    Next

                    ' Binds the base filter to the orders view and appends the grouped order
                    ' codes.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_PEDIDOS") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Pedidos.lay", "HISTÓRICO DE PEDIDOS.", "Histórico de Pedidos", Nothing, "", 0)

                ' Pre-sale tab: rows are matched by CD_PRE_VENDA.
                Case "Pré-Venda"

                    If dgv_Pre_Venda.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' Each pre-sale row adds its CD_PRE_VENDA equality.
                    For Ctrl_Linhas = 0 To dgv_Pre_Venda.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_PRE_VENDA.CD_PRE_VENDA} = " & dgv_Pre_Venda.Rows(Ctrl_Linhas).Cells("CD_PRE_VENDA").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_PRE_VENDA.CD_PRE_VENDA} = " & dgv_Pre_Venda.Rows(Ctrl_Linhas).Cells("CD_PRE_VENDA").Value & ")"

                        End If

                    Next

                    ' Final pre-sale filter for the pre-sale layout.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_PRE_VENDA") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Pre_Venda.lay", "HISTÓRICO DE PRÉ VENDA.", "Histórico de Pré-Venda", Nothing, "", 0)

                ' Point-of-sale tab: dgv_PDV rows are matched by CD_PDV in the point-of-sale view.
                Case "PDV / Cupom Fiscal"

                    If dgv_PDV.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' One CD_PDV clause per row.
                    For Ctrl_Linhas = 0 To dgv_PDV.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_PDV.CD_PDV} = " & dgv_PDV.Rows(Ctrl_Linhas).Cells("CD_PDV").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_PDV.CD_PDV} = " & dgv_PDV.Rows(Ctrl_Linhas).Cells("CD_PDV").Value & ")"

                        End If

                    Next

                    ' Combines the point-of-sale base filter with the grouped codes before the
                    ' receipt layout is requested.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_PDV") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Cupom.lay", "HISTÓRICO DE CUPOM FISCAL.", "Histórico de Cupom Fiscal", Nothing, "", 0)

                ' Purchase orders tab: rows are matched by CD_ORDEM_COMPRA.
                Case "Ordens de Compra"

                    If dgv_OrdemCompra.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' Each purchase order row adds one CD_ORDEM_COMPRA equality.
                    For Ctrl_Linhas = 0 To dgv_OrdemCompra.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_COMPRA.CD_ORDEM_COMPRA} = " & dgv_OrdemCompra.Rows(Ctrl_Linhas).Cells("CD_ORDEM_COMPRA").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_COMPRA.CD_ORDEM_COMPRA} = " & dgv_OrdemCompra.Rows(Ctrl_Linhas).Cells("CD_ORDEM_COMPRA").Value & ")"

                        End If

                    Next

                    ' Final purchase order filter on the purchase order view.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_COMPRA") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_Ordem_Compra.lay", "HISTÓRICO DE ORDEM DE COMPRA.", "Histórico de Ordem de Compra", Nothing, "", 0)

                ' Production orders, produced items: the grid column is CD_ENTRADA_OP_PRODUCAO,
                ' but the view field it is compared with is CD_ENTRADA. Renaming either side
                ' breaks the match.
                Case "Ordem Prod. Produzidos"

                    If dgv_Ordem_Producao_Produzido.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    For Ctrl_Linhas = 0 To dgv_Ordem_Producao_Produzido.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            ' Reads CD_ENTRADA_OP_PRODUCAO from the grid and writes it as
                            ' CD_ENTRADA of the produced items view.
                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_OP_PRODUZIDOS.CD_ENTRADA} = " & dgv_Ordem_Producao_Produzido.Rows(Ctrl_Linhas).Cells("CD_ENTRADA_OP_PRODUCAO").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_OP_PRODUZIDOS.CD_ENTRADA} = " & dgv_Ordem_Producao_Produzido.Rows(Ctrl_Linhas).Cells("CD_ENTRADA_OP_PRODUCAO").Value & ")"

                        End If

                    Next

                    ' Final filter for the produced items layout.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_OP_PRODUZIDOS") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_OP_Produzido.lay", "HISTÓRICO DE ORDEM PRODUÇÃO - PRODUZIDO.", "Histórico de Ordem de Produção - Produzido", Nothing, "", 0)

                ' Production orders, consumption: the grid column CD_ENTRADA_OP_CONSUMO is
                ' compared with the view field CD_ENTRADA.
                Case "Ordem Prod. Consumo"

                    If dgv_Ordem_Producao_Consumo.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' Each consumption row adds one CD_ENTRADA equality using its
                    ' CD_ENTRADA_OP_CONSUMO value.
                    For Ctrl_Linhas = 0 To dgv_Ordem_Producao_Consumo.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_OP_CONSUMO.CD_ENTRADA} = " & dgv_Ordem_Producao_Consumo.Rows(Ctrl_Linhas).Cells("CD_ENTRADA_OP_CONSUMO").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_OP_CONSUMO.CD_ENTRADA} = " & dgv_Ordem_Producao_Consumo.Rows(Ctrl_Linhas).Cells("CD_ENTRADA_OP_CONSUMO").Value & ")"

                        End If

                    Next

                    ' Final filter for the consumption layout.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_OP_CONSUMO") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_OP_Consumo.lay", "HISTÓRICO DE ORDEM PRODUÇÃO - CONSUMO.", "Histórico de Ordem de Produção - Consumo", Nothing, "", 0)

                ' Service orders tab: rows are matched by CD_ORDEM in the service order view.
                Case "Ordem de Serviço"

                    If dgv_Ordem_Servico.RowCount <= 0 Then

                        MsgBox("Nenhuma Informação Localizada para Impressão!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub

                    End If

                    ' One CD_ORDEM clause per service order row.
                    For Ctrl_Linhas = 0 To dgv_Ordem_Servico.RowCount - 1

                        If Trim(Ds_Formula_Relatorio) = "" Then

                            Ds_Formula_Relatorio = "({SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_SERVICO.CD_ORDEM} = " & dgv_Ordem_Servico.Rows(Ctrl_Linhas).Cells("CD_ORDEM").Value & ")"

                        Else

                            Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR ({SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_SERVICO.CD_ORDEM} = " & dgv_Ordem_Servico.Rows(Ctrl_Linhas).Cells("CD_ORDEM").Value & ")"

                        End If

                    Next

                    ' Final service order filter before the service order layout is requested.
                    Ds_Formula_Relatorio = Replace(Ds_Formula, "TABELA", "SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_SERVICO") & " AND (" & Ds_Formula_Relatorio & ")"

                    '-----------------------------------------------------------------------------------------
                    ' Chama a Rotina de Impressão da Rotina
                    '-----------------------------------------------------------------------------------------
                    Call Centra_Relatorio("rel_Materiais_Historico_OS.lay", "HISTÓRICO DE OS.", "Histórico de Ordem de Serviço", Nothing, "", 0)

                ' Any caption not listed above shows this warning and starts no report;
                ' Ds_Formula_Relatorio stays empty from the reset at the start.
                Case Else

                    MsgBox("Relatório não Disponível!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            End Select

        Catch ex As Exception

            ' Reflection supplies this method's name, so the error text shows which routine
            ' failed; the form name is passed as the second argument.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#End Region

End Class
