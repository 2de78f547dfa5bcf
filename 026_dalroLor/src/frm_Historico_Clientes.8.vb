' Sets up the column headers of the customer-history grids and handles keyboard commands on the
' form. Alinha_Header aligns header text in many grids, looking columns up by name or by position,
' and stops most grids from generating their own columns when a data source is assigned. The
' KeyDown handler turns the search key into a refresh: first the customer's credit limit and
' balance, then the loader chosen by the caption of the selected tab (and of a sub-tab for
' Produtos and Serviços). It also handles the table-info key and the exit key. KeyPress passes
' every key press to Enter_Tab, and each handler sends its exceptions to Trata_Erros with the
' method and form names.
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Enderecos
Imports System.Data.Linq.SqlClient

Partial Public Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as one Try block. The first column lookup that fails, by a missing name or an index
    ''' past the end of the collection, raises an exception and jumps to the Catch. Every statement
    ''' after it is skipped, so later grids keep their default header alignment and their
    ''' AutoGenerateColumns setting is never changed.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            ' Headers of the VL_ value columns are right-aligned. Only these seven columns of
            ' dgv_Contas_AReceber are touched, and the rest keep the grid's default header style.
            dgv_Contas_AReceber.Columns("VL_JUROS_MENSAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_MULTA_MENSAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_SALDO_JUROS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_RECEBIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_JURO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' These lookups use column positions, not names, so they depend on the column order
            ' defined for each grid. Adding, removing or reordering a column before position 9 in
            ' dgv_Pedidos or position 5 in dgv_Requisicao moves this alignment onto a different
            ' header. If a grid has fewer columns than the index, an exception is raised.
            dgv_Pedidos.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Requisicao.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Date headers such as DT_EMISSAO are centred, while the unit and total value headers
            ' of the same grid are right-aligned.
            dgv_Faturamento_Servicos.Columns("DT_EMISSAO_LANCAMENTO_SERVICOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Faturamento_Servicos.Columns("VL_UNITARIO_LANCAMENTO_SERVICOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Faturamento_Servicos.Columns("VL_TOTAL_LANCAMENTO_SERVICOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Positions 3 and 4 are right-aligned in this grid and in dgv_Requisicao_Servicos and
            ' dgv_Orcamentos_Servicos below. The same index-order dependency applies to all three
            ' grids.
            dgv_NotasEmitidas_Servicos.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_NotasEmitidas_Servicos.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Requisicao_Servicos.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Requisicao_Servicos.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Ordem_Servico_Servicos.Columns("VL_TOTAL_OS_SERVICOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Orcamentos_Servicos.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Orcamentos_Servicos.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' In this grid, position 3 is centred and positions 5 to 7 are right-aligned. Position
            ' 4 and anything before 3 are left at the default.
            dgv_Faturamento_Produtos.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Faturamento_Produtos.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Faturamento_Produtos.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Faturamento_Produtos.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The two code columns are set explicitly to MiddleLeft, the unit column is centred,
            ' and the quantity and value columns are right-aligned.
            dgv_PDV_Produtos.Columns("CD_MATERIAL_PDV_PRODUTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_PDV_Produtos.Columns("CD_PDV_PRODUTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_PDV_Produtos.Columns("DS_UNIDADE_PDV_PRODUTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_PDV_Produtos.Columns("NR_QUANTIDADE_PDV_PRODUTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_PDV_Produtos.Columns("VL_UNITARIO_PDV_PRODUTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_PDV_Produtos.Columns("VL_TOTAL_PDV_PRODUTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The first four headers of dgv_PDV are centred and position 8 is right-aligned.
            ' Positions 4 to 7 are not touched, so inserting a column before position 8 shifts
            ' which header is right-aligned.
            dgv_PDV.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_PDV.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_PDV.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_PDV.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_PDV.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The material code is centred, and quantity, unit price, discount and total are
            ' right-aligned, matching the service and installment grids that follow.
            dgv_Faturamento_Principal_Itens.Columns("CD_MATERIAL_FATURAMENTO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Faturamento_Principal_Itens.Columns("NR_QUANTIDADE_FATURAMENTO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Faturamento_Principal_Itens.Columns("VL_UNITARIO_FATURAMENTO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Faturamento_Principal_Itens.Columns("VL_DESCONTO_FATURAMENTO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Faturamento_Principal_Itens.Columns("VL_TOTAL_FATURAMENTO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Faturamento_Principal_Servico.Columns("CD_SERVICO_FATURAMENTO_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Faturamento_Principal_Servico.Columns("NR_QUANTIDADE_FATURAMENTO_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Faturamento_Principal_Servico.Columns("VL_UNITARIO_FATURAMENTO_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Faturamento_Principal_Servico.Columns("VL_TOTAL_FATURAMENTO_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Both the due date and the installment number are centred. Only the installment value
            ' is right-aligned.
            dgv_Faturamento_Principal_Parcela.Columns("DT_VENCIMENTO_FATURAMENTO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Faturamento_Principal_Parcela.Columns("NR_PARCELA_FATURAMENTO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Faturamento_Principal_Parcela.Columns("VL_PARCELA_FATURAMENTO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_PDV_Cupom_Parcelas.Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_PDV_Cupom_Parcelas.Columns("CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_PDV_Cupom_Parcelas.Columns("VL_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Adiantamento.Columns("CD_FILIAL_ADIANTAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Adiantamento.Columns("DT_LANCAMENTO_ADIANTAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Adiantamento.Columns("VL_ENTRADA_ADIANTAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Adiantamento.Columns("VL_SAIDA_ADIANTAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Every PEFIN identifier column and the occurrence date are centred. Only
            ' VL_OCORRENCIA_PEFIN is right-aligned.
            dgv_Serasa_Pefin.Columns("CD_PEFIN").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Serasa_Pefin.Columns("CD_FILIAL_PEFIN").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Serasa_Pefin.Columns("NR_CONTRATO_PEFIN").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Serasa_Pefin.Columns("DT_OCORRENCIA_PEFIN").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Serasa_Pefin.Columns("VL_OCORRENCIA_PEFIN").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_NotasEmitidas.Columns("DT_EMISSAO_NOTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_NotasEmitidas.Columns("DT_DISTRATO_NOTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_NotasEmitidas.Columns("VL_TOTAL_NOTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Only the two date headers of the items grid are aligned here. Its value columns keep
            ' the default.
            dgv_NotasEmitidas_Itens.Columns("DT_EMISSAO_OUTRAS_NF_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_NotasEmitidas_Itens.Columns("DT_DISTRATO_OUTRAS_NF_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With AutoGenerateColumns False, a later DataSource assignment does not add a column
            ' for each field of the source, so only the columns already defined on the grid are
            ' shown. This setting only affects bindings made after it runs, so this method has to
            ' run before these grids receive data. It is reached only if every alignment line
            ' above succeeded.
            dgv_Serasa_Pefin.AutoGenerateColumns = False
            dgv_Adiantamento.AutoGenerateColumns = False
            dgv_Contas_AReceber.AutoGenerateColumns = False
            dgv_Contas_APagar.AutoGenerateColumns = False
            dgv_Tranferencias.AutoGenerateColumns = False
            dgv_Faturamento.AutoGenerateColumns = False
            dgv_Faturamento_Principal_Itens.AutoGenerateColumns = False
            dgv_Faturamento_Principal_Servico.AutoGenerateColumns = False
            dgv_Faturamento_Principal_Parcela.AutoGenerateColumns = False
            dgv_NotasEmitidas.AutoGenerateColumns = False
            dgv_NotasEmitidas_Itens.AutoGenerateColumns = False
            dgv_Orcamentos.AutoGenerateColumns = False
            dgv_Produtos.AutoGenerateColumns = False
            dgv_Pedidos.AutoGenerateColumns = False
            dgv_Requisicao.AutoGenerateColumns = False
            dgv_Ordem_Servico.AutoGenerateColumns = False
            dgv_Ordem_Producao.AutoGenerateColumns = False
            dgv_Faturamento_Produtos.AutoGenerateColumns = False
            dgv_Faturamento_Servicos.AutoGenerateColumns = False
            dgv_NotasEmitidas_Servicos.AutoGenerateColumns = False
            dgv_Requisicao_Servicos.AutoGenerateColumns = False
            dgv_Ordem_Servico_Servicos.AutoGenerateColumns = False
            dgv_Orcamentos_Servicos.AutoGenerateColumns = False
            dgv_Total_Tranferencias.AutoGenerateColumns = False
            dgv_Total_Faturamento.AutoGenerateColumns = False
            dgv_Total_NotasEmitidas.AutoGenerateColumns = False
            dgv_Total_Orcamentos.AutoGenerateColumns = False
            dgv_Total_Pedidos.AutoGenerateColumns = False
            dgv_Total_Requisicao.AutoGenerateColumns = False
            dgv_Total_Ordem_Servico.AutoGenerateColumns = False
            dgv_PDV.AutoGenerateColumns = False
            dgv_Contratos.AutoGenerateColumns = False
            dgv_Contatos.AutoGenerateColumns = False

            ' The budget-detail grids are configured as pairs: first columns are turned off, then
            ' headers are aligned. Unlike the other grids, quantity, unit price and discount
            ' headers here are centred, and only the total is right-aligned.
            dgv_Orcamentos_Detalhamento_Produtos.AutoGenerateColumns = False

            dgv_Orcamentos_Detalhamento_Produtos.Columns("ORC_DET_PROD_CD_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Produtos.Columns("ORC_DET_PROD_CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Produtos.Columns("ORC_DET_PROD_CD_IDENTIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Produtos.Columns("ORC_DET_PROD_DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Orcamentos_Detalhamento_Produtos.Columns("ORC_DET_PROD_DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Produtos.Columns("ORC_DET_PROD_NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Produtos.Columns("ORC_DET_PROD_VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Produtos.Columns("ORC_DET_PROD_VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Produtos.Columns("ORC_DET_PROD_VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Same pattern for the service detail of a budget. The description header is
            ' left-aligned and only ORC_DET_SERV_VL_TOTAL is right-aligned.
            dgv_Orcamentos_Detalhamento_Servicos.AutoGenerateColumns = False

            dgv_Orcamentos_Detalhamento_Servicos.Columns("ORC_DET_SERV_CD_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Servicos.Columns("ORC_DET_SERV_CD_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Servicos.Columns("ORC_DET_SERV_DS_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Orcamentos_Detalhamento_Servicos.Columns("ORC_DET_SERV_DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Servicos.Columns("ORC_DET_SERV_NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Servicos.Columns("ORC_DET_SERV_VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Servicos.Columns("ORC_DET_SERV_VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Installment detail of a budget. Number and due date are centred, and the installment
            ' value is right-aligned.
            dgv_Orcamentos_Detalhamento_Parcelas.AutoGenerateColumns = False

            dgv_Orcamentos_Detalhamento_Parcelas.Columns("ORC_DET_PARC_CD_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Parcelas.Columns("ORC_DET_PARC_NR_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Parcelas.Columns("ORC_DET_PARC_DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Detalhamento_Parcelas.Columns("ORC_DET_PARC_VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        Catch ex As Exception
            ' The error text is the exception message, a line break, and "Natureza do Evento:"
            ' followed by the name of the running method, read by reflection at run time. The
            ' form's Name is passed as a second argument, so Trata_Erros receives the method name
            ' and the form name.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Handles keys raised on the form itself. The search, info and exit keys are checked in that
    ''' order as separate If blocks, and only the info and exit branches end with Exit Sub.
    ''' </summary>
    Private Sub frm_Clientes_Historicos_Financeiros_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' e.Shift is a Boolean compared to 0, so this is true only when Shift is not held; for
            ' example, Shift plus the search key does nothing here. And evaluates both sides,
            ' which is harmless because neither side has side effects.
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then

                ' Handled is left False, so the key is not marked as consumed by this handler.
                e.Handled = False
                ' The credit limit and balance are refreshed on every search, before the
                ' tab-specific loader and whichever tab is selected, even when no Case matches.
                BuscarLimiteSaldoCreditoCliente()

                ' The loader is chosen by the visible caption of the selected tab, compared as an
                ' exact string. There is no Case Else, so a tab whose caption is changed or has no
                ' entry here silently loads nothing beyond the credit refresh.
                Select Case tab_Historicos.SelectedTab.Text

                    Case "Contas a Receber"
                        Contas_AReceber()

                    Case "Contas a Pagar"
                        Contas_APagar()

                    Case "Transferências"
                        Transferencias()

                    Case "Faturamento"
                        Notas_Faturamento()

                    Case "Outras Notas"
                        Notas_Emitidas()

                    Case "Orçamentos"
                        Orcamentos()

                    Case "Produtos"
                        ' The Produtos tab is resolved by a second caption match on tab_Produtos.
                        ' Its "Faturamento" and "Outras Notas" captions repeat outer tab names but
                        ' call the item-level loaders, not Notas_Faturamento or Notas_Emitidas.
                        Select Case tab_Produtos.SelectedTab.Text
                            Case "Preço Última Venda"
                                Produtos_Ultima_Venda()

                            Case "Faturamento"
                                Notas_Faturamento_Itens()

                            Case "PDV / Cupom Fiscal"
                                PDV_Itens()

                            Case "Outras Notas"
                                Notas_Emitidas_Itens()

                        End Select

                    Case "Pedidos"
                        Pedidos()

                    Case "Requisições"
                        Requisicao()

                    Case "Ordens de Serviços"
                        Ordem_Servico()

                    Case "Serviços"
                        ' The Serviços tab is dispatched the same way through tab_Servicos. Here
                        ' the caption "Orçamentos" calls Orcamentos_Servicos, while the same
                        ' caption on the outer tab calls Orcamentos.
                        Select Case tab_Servicos.SelectedTab.Text
                            Case "Faturamento"
                                Notas_Faturamento_Servicos()

                            Case "Outras Notas"
                                Notas_Emitidas_Servicos()

                            Case "Requisição"
                                Requisicao_Servicos()

                            Case "Orçamentos"
                                Orcamentos_Servicos()

                            Case "Ordem de Serviço"
                                Ordem_Servico_Servicos()

                        End Select

                    Case "Contratos"
                        Contratos()

                    Case "PDV / Cupom Fiscal"
                        PDV()

                    Case "Ordens de Produção"
                        Ordem_Producao()

                    Case "Adiantamentos"
                        Adiantamentos()

                    Case "Contatos"
                        Contatos()

                    Case "Compromissos"
                        Carrega_Compromissos()

                    Case "Comentários"
                        Carrega_Comentarios()

                    Case "Serasa - PEFIN"
                        Serasa_PEFIN()

                    Case "Eventos"
                        Eventos()

                End Select


            End If

            '   Mostra Informacao Sobre a Tabela a Trabalhada
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                ' Reached after the search block as well, because that block does not exit. It
                ' runs only when the key pressed is the table-info key without Shift.
                e.Handled = False
                ' The form itself is passed, so Informacao_Tabelas works from this form instance.
                Informacao_Tabelas(Me)
                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                ' The exit key without Shift closes the form. Exit Sub stops any further handling
                ' after Close returns.
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            ' Same error reporting as Alinha_Header, but the reflected method name is this
            ' handler's, so the message shows where the failure happened.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Every character key pressed on the form goes to Enter_Tab along with the form and the event
    ''' arguments. What happens to the key, including whether it is marked handled, is decided by
    ''' Enter_Tab.
    ''' </summary>
    Private Sub frm_Clientes_Historicos_Financeiros_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Any exception from Enter_Tab is caught below, so a failure in the Enter handling is
            ' reported rather than reaching the form's message loop.
            Enter_Tab(Me, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name)

        End Try

    End Sub

End Class
