' Lets the user pick one or more orders from the grid dgv_Pesquisa and hands them to the screen
' whose name is held in frm_Chamou. Selecionar is the entry point. Depending on frm_Chamou, it
' writes the current row's CD_PEDIDO and DS_CLIENTE into that screen's controls, stores the code
' in Codigo_Pesquisado, raises eventPedido, or passes multi-row picks to Multi_Selecao. For report
' screens, Multi_Selecao_Relatorios and Selecionar_Relatorios find their target controls by
' walking the active MDI child and matching control names against the strings in txt_Pedido and
' lbl_Pedido, which Selecionar must set first. Alinha_Header aligns the headers of five grids and
' stops them auto-generating columns, and every method reports exceptions through Trata_Erros.
Partial Public Class frm_PesqPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hands the picked order or orders back to the screen named in frm_Chamou, then closes.
    ''' First_Select is cleared once a row is there to pick and set back to True before Close, so the dispatch runs
    ''' only while it is True.
    ''' </summary>
    Private Sub Selecionar()
        Try
            Call Loading_Inicia()

            ' When First_Select is False the whole dispatch is skipped, and the form only ends the
            ' loading indicator and closes.
            If First_Select Then
                ' An empty grid leaves the form open with First_Select still True, so the user can
                ' search again and retry.
                If dgv_Pesquisa.RowCount <= 0 Then
                    Call Loading_Fim()
                    Exit Sub
                End If

                First_Select = False

                st_Pesquisa.Text = "Aguarde... Selecionando Dados."

                ' Each branch reads only the current row unless it checks SelectedRows first. In
                ' those single-row branches, extra highlighted rows are ignored.
                Select Case frm_Chamou
                    Case "frm_Pedidos", "frm_Ordem_Servico", "frm_Pedidos_Balcao",
                         "frm_Pedidos_Rapido", "frm_Pedidos_Troca_Item"
                        ' These callers receive nothing in their controls here. They get only the
                        ' shared Codigo_Pesquisado value.
                        Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value

                    Case "frm_Materiais_Etiquetas"
                        frm_Materiais_Etiquetas.txt_Pedido.Text = dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value

                        ' The label joins the emission date, formatted as two-digit day, two-digit
                        ' month and four-digit year, with the client name. CDate throws on a cell
                        ' it cannot convert, which lands in the Catch.
                        frm_Materiais_Etiquetas.lbl_Pedido.Text = "Emitido Em.: " &
                                                                  Format(CDate(dgv_Pesquisa.CurrentRow.Cells("DT_EMISSAO").Value), "dd/MM/yyyy") &
                                                                  "    Entidade: " & dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value
                    Case "frm_Pedidos_Conferencia_Entrega"
                        frm_Pedidos_Conferencia_Entrega.txt_Pedido.Text = dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                        frm_Pedidos_Conferencia_Entrega.lbl_Pedido.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value

                    Case "frm_Importar_Lancamentos", "frm_Importar_Lancamentos_Faturamento", "frm_Importar_Lancamentos_Outras"
                        If dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Call Multi_Selecao()
                        Else
                            Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                            Call frm_Importar_Lancamentos.Get_Pedidos()

                            ' Each import appends an exclusion to the shared filter, so the next
                            ' Pesquisar no longer lists that order. Picking order 57 adds " AND
                            ' (CD_PEDIDO <> 57)", and every further pick adds another clause.
                            Filtro_Importacao &= " AND (CD_PEDIDO <> " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value & ")"
                        End If

                        ' The No button is the default. Answering Yes re-arms First_Select, reruns
                        ' the search and leaves by Exit Sub, so the form stays open and Close is
                        ' not reached.
                        If MsgBox("Importar Outro Lançamento?", vbQuestion + vbYesNo +
                                  vbDefaultButton2, My.Application.Info.Title) = vbYes Then

                            First_Select = True
                            Call Pesquisar()
                            Exit Sub
                        End If

                    Case "frm_Rel_Faturamento_Pedido"
                        ' Multi_Selecao_Relatorios and Selecionar_Relatorios compare control names
                        ' against these two strings, so they must be set before either is called.
                        txt_Pedido = "txt_Pedido"
                        lbl_Pedido = "lbl_Pedido"

                        If dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Call Multi_Selecao()
                            ' Runs after Multi_Selecao and overwrites the report's order field
                            ' with the joined codes of all selected rows.
                            Call Multi_Selecao_Relatorios()
                        Else
                            ' A single pick is written straight to frm_Rel_Faturamento and then
                            ' again through Selecionar_Relatorios, which reaches whichever report
                            ' form is the active MDI child.
                            frm_Rel_Faturamento.txt_Pedido.Text = dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                            frm_Rel_Faturamento.lbl_Pedido.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value

                            Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Entidade, "")

                            Call Selecionar_Relatorios()

                            ' SendKeys queues a Tab keystroke for the window that has focus,
                            ' moving focus onward as if the user had tabbed out.
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Materiais_Etiquetas_Pedidos"
                        If dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Call Multi_Selecao()
                        Else
                            frm_Materiais_Etiquetas.txt_Pedido.Text = dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                            frm_Materiais_Etiquetas.lbl_Pedido.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value

                            Call Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_Pedido, "")

                            SendKeys.Send("{TAB}")
                        End If

                        ' IsNumeric gates this step, so an empty or non-numeric indicator cell
                        ' leaves the import screen's field untouched. The step runs for single and
                        ' multiple picks alike, using the current row.
                        If IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_VENDEDOR_INDICADOR").Value) Then
                            frm_Importar_Lancamentos.txt_Vendedor_Indicador_Venda.Text = dgv_Pesquisa.CurrentRow.Cells("CD_VENDEDOR_INDICADOR").Value
                            frm_Importar_Lancamentos.txt_Vendedor_Indicador_Venda.Text = dgv_Pesquisa.CurrentRow.Cells("DS_VENDEDOR_INDICADOR").Value
                        End If

                    Case "frm_Requisicao"
                        frm_Requisicao.txt_Pedido.Text = dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                        frm_Requisicao.lbl_Pedido.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value

                    Case "frm_Rel_Materiais_Requisicao"
                        If dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Call Multi_Selecao()
                        Else
                            ' Handlers subscribed to eventPedido receive the order code and client
                            ' name. This branch writes to no controls itself.
                            RaiseEvent eventPedido(dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value,
                                                   dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value)
                        End If
                End Select
            End If

            Call Loading_Fim()

            ' Re-armed here so the next use of this form can dispatch again.
            First_Select = True

            Close()
        Catch ex As Exception
            ' The error message carries the method name found by reflection. On this path
            ' Loading_Fim and Close are skipped, so the form stays open.
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Multi_Selecao_Relatorios()
        Try
            ' Only callers whose name starts with the eight characters "frm_Rel_" qualify, for
            ' example "frm_Rel_Faturamento_Pedido". Any other caller leaves the method with no
            ' effect.
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                ' The search goes exactly two levels down: Panels placed directly on the active
                ' MDI child, then GroupBoxes or Panels inside them, then their direct children.
                ' Controls placed anywhere else are never matched.
                For Each Objeto In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(Objeto) = "Panel" Then
                        For Each Local In Objeto.Controls
                            If TypeName(Local) = "GroupBox" Or
                               TypeName(Local) = "Panel" Then
                                For Each Componente In Local.Controls
                                    ' The Case values are the string variables set in Selecionar,
                                    ' not controls, so matching is by control name.
                                    Select Case Componente.Name
                                        Case txt_Pedido
                                            Componente.Text = ""
                                            ' Rows are visited in grid order, not in the order
                                            ' they were clicked, so codes come out in display
                                            ' order.
                                            For Pos = 0 To dgv_Pesquisa.RowCount - 1
                                                If dgv_Pesquisa.Rows(Pos).Selected Then
                                                    Componente.Text &= dgv_Pesquisa.Rows(Pos).Cells("CD_PEDIDO").Value & ";"
                                                End If
                                            Next
                                            ' Drops the trailing separator. Selecting orders 10
                                            ' and 12 builds "10;12;", which becomes "10;12". The
                                            ' caller reaches this only with more than one selected
                                            ' row, so the text is never empty here.
                                            Componente.Text = Mid(Componente.Text, 1, Len(Componente.Text) - 1)
                                            Call Provider_Erro(frm_Principal.ErrorProvider, Componente, "")
                                        Case lbl_Pedido
                                            ' The label shows a fixed text instead of one client
                                            ' name, since the codes can belong to different
                                            ' clients.
                                            Componente.Text = "SELEÇÃO MULTIPLA"
                                    End Select
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Single-row counterpart of Multi_Selecao_Relatorios. It walks the same two levels and fills
    ''' the matching controls with the current row's code and client.
    ''' </summary>
    Private Sub Selecionar_Relatorios()
        Try
            If Mid(frm_Chamou, 1, 8) = "frm_Rel_" Then
                For Each Objeto In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(Objeto) = "Panel" Then
                        For Each Local In Objeto.Controls
                            If TypeName(Local) = "GroupBox" Or
                               TypeName(Local) = "Panel" Then
                                For Each Componente In Local.Controls
                                    Select Case Componente.Name
                                        Case txt_Pedido
                                            Componente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                                            Call Provider_Erro(frm_Principal.ErrorProvider, Componente, "")
                                        Case lbl_Pedido
                                            Componente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value
                                    End Select
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Alinha_Header()
        Try
            ' Code, status and date headers are centred, while value and weight headers are
            ' right-aligned. A column name absent from the grid throws, which skips the remaining
            ' lines and goes to the Catch.
            dgv_Pesquisa.Columns("CD_PEDIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa.Columns("NR_PESO_BRUTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_PESO_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, binding a data source fills only the columns the grid
            ' already has and adds none, so the alignments set above stay on the columns that are
            ' displayed.
            dgv_Pesquisa.AutoGenerateColumns = False


            dgv_Pesquisa_Itens.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("CD_MATERIAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("DT_ENTREGA_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_DESCONTO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_LIQUIDO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Itens.Columns("NR_ESTOQUE_ATUAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Itens.Columns("NR_ALTURA_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("NR_LARGURA_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Itens.AutoGenerateColumns = False


            dgv_Pesquisa_Servico.Columns("CD_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Servico.Columns("NR_QUANTIDADE_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Servico.Columns("VL_UNITARIO_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Servico.Columns("VL_TOTAL_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Servico.AutoGenerateColumns = False


            dgv_Pesquisa_Parcela.Columns("DT_VENCIMENTO_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela.Columns("NR_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Parcela.Columns("VL_PARCELA_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Parcela.AutoGenerateColumns = False

            dgv_Pesquisa_Notas_Geradas.Columns("NOTAS_GERADAS_CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Notas_Geradas.Columns("NOTAS_GERADAS_DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Unlike the value columns of the other grids, this total header is left-aligned.
            dgv_Pesquisa_Notas_Geradas.Columns("NOTAS_GERADAS_VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Pesquisa_Notas_Geradas.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
