' Adds a column-settings button to the toolbars of a fixed set of forms, chosen by form name. Each
' BindingNavigator or ToolStrip directly on the form loses any earlier button with the same name,
' gets a fresh one, and then Configura_Colunas_Grid_Normal runs for the form.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports ADODB

Partial Public Module Procedures
    Private Sub Set_Botao_Configura_Coluna_Grid(ByVal Formulario As Form)
        Try
            ' Only an exact Name match in this list does anything; any other form is left
            ' unchanged.
            Select Case Formulario.Name
                Case "frm_Consulta_Estoque",
                     "frm_Financeiro_Baixa_Titulos",
                     "frm_Notas_Faturamento_Itens",
                     "frm_Notas_Faturamento_Servicos",
                     "frm_Notas_Faturamento_Parcelas",
                     "frm_Outras_Notas_Itens",
                     "frm_Outras_Notas_Parcelas",
                     "frm_Orcamentos_Itens",
                     "frm_Orcamentos_Parcelas",
                     "frm_Orcamentos_Servicos",
                     "frm_Pedidos_Itens",
                     "frm_Pedidos_Parcelas",
                     "frm_Pedidos_Servicos",
                     "frm_Compras_Cotacao_Itens",
                     "frm_Compras_Ordem_Compra_Itens",
                     "frm_Compras_Ordem_Compra_Parcelas",
                     "frm_Compras_Solicitacao_Itens",
                     "frm_NotaFiscal_Entrada_Itens",
                     "frm_NotaFiscal_Entrada_Parcelas",
                     "frm_Pre_Venda_Itens",
                     "frm_Financeiro_Titulos_APagar_Parcelas",
                     "frm_Financeiro_Titulos_AReceber_Parcelas",
                     "frm_Financeiro_Cheques_Emitidos_Movimentacao",
                     "frm_Financeiro_Cheques_Recebidos_Movimentacao",
                     "frm_Pedidos_Balcao",
                     "frm_Pedidos_Rapido",
                     "frm_Ordem_Servico_Produtos",
                     "frm_Ordem_Servico_Servicos",
                     "frm_Requisicao_Itens",
                     "frm_Requisicao_Servicos",
                     "frm_Fracionamento_Entrada",
                     "frm_Fracionamento_Saida",
                     "frm_Historico_Materiais",
                     "frm_Historico_Clientes"
                    ' Only the form's direct child controls are scanned, so a strip inside a panel
                    ' or other container is never reached.
                    For Each Objeto As Object In Formulario.Controls
                        If TypeName(Objeto) = "BindingNavigator" Or TypeName(Objeto) = "ToolStrip" Then
                            ' Each strip gets its own new button, so on a form with several strips
                            ' btn_Colunas_Grid_Normal ends up holding the last strip's button.
                            btn_Colunas_Grid_Normal = New ToolStripButton
                            btn_Colunas_Grid_Normal.Name = "btn_Configura_Coluna_Grid"
                            btn_Colunas_Grid_Normal.ToolTipText = "Configurar Visualização das Colunas"
                            btn_Colunas_Grid_Normal.Image = img_Menus.Images(113)

                            ' Walking backward keeps the remaining indexes valid after a removal,
                            ' so a repeat call leaves one button instead of stacking duplicates.
                            For vCont2 As Integer = (Objeto.Items.Count - 1) To 0 Step -1
                                If Objeto.Items(vCont2).Name = "btn_Configura_Coluna_Grid" Then
                                    Objeto.Items.RemoveByKey("btn_Configura_Coluna_Grid")
                                End If
                            Next

                            Objeto.Items.Add(btn_Colunas_Grid_Normal)

                            ' This runs once for each matching strip, after that strip's button
                            ' has been added.
                            Configura_Colunas_Grid_Normal(Formulario)

                        End If
                    Next
            End Select
        Catch ex As Exception
            ' Any error goes to Trata_Erros with this method's name, and the remaining strips are
            ' skipped.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Sub

End Module
