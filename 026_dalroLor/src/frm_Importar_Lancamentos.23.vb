' Handles the partial-import choice on the launch import form. When partial import is "Sim", it
' checks the current user's rows in the temporary import table against quantities already
' invoiced, then shows the quantity columns; otherwise it hides them. For each launch code grouped
' from TMP_IMPORTAR_LANCAMENTOS, a second recordset sums NR_QUANTIDADE_FATURADA from a view chosen
' by type, and each summed row drives an UPDATE that recomputes balance and quantity to invoice,
' then a DELETE of rows left with no balance. The type in cmb_Tipo picks the view and the matching
' keys: pedidos and orçamentos run a products pass and then a services pass, while ordem de compra
' and notas de compra run a products pass only. When any launch codes were found, Carrega_Grid
' reloads the grid afterwards and X_Atualiza_Quantidades_Parciais is set, and the handler always
' ends by sending a Tab keystroke.
Imports Microsoft.VisualBasic.FileIO
Imports System.Math
Imports Word = Microsoft.Office.Interop.Word
Imports Mivorio.Empresarial.Bibliotecas.EmailCompletoNFe
Imports ADODB

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs whenever the partial-import selection changes. Each UPDATE below sets absolute values
    ''' computed from the original NR_QUANTIDADE and the summed invoices instead of subtracting from
    ''' the current balance, so running the check again for the same temporary rows recomputes the
    ''' same numbers rather than subtracting the invoiced quantity twice.
    ''' </summary>
    Private Sub cmb_Importar_Parcial_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Importar_Parcial.SelectedIndexChanged

        ' Only the exact text "Sim" turns on partial mode; any other selection, including an empty
        ' one, goes to the Else branch that hides the quantity columns and enables grouping again.
        If cmb_Importar_Parcial.Text = "Sim" Then
            ' The remaining-quantity label and combo are shown only for types other than COTAÇÃO
            ' and ORÇAMENTOS, and only when the form was not opened from frm_Outras_Notas; the
            ' Else branch hides them under the same frm_Outras_Notas test.
            If cmb_Tipo.Text <> "COTAÇÃO" And cmb_Tipo.Text <> "ORÇAMENTOS" Then
                If frm_Importar <> "frm_Outras_Notas" Then
                    ' Both controls change together only when both are hidden, so a state where
                    ' just one of them is visible is left as it is.
                    If label_OC_Qtd_Remanecente.Visible = False And cmb_Solicitacao_Compra_Qtd_Remanecente.Visible = False Then
                        label_OC_Qtd_Remanecente.Visible = True
                        cmb_Solicitacao_Compra_Qtd_Remanecente.Visible = True
                    End If
                End If
            End If

            ' Each case picks a view and the key columns for its type. Types not listed here, such
            ' as COTAÇÃO, do no database work and go straight to the column setup after End
            ' Select.
            Select Case cmb_Tipo.Text
                Case "PEDIDOS"
                    st_Pesquisa.Text = "Aguarde... Verificando Dados Tabela Temporária."
                    ' DoEvents lets the status text repaint during the long loops. It also lets
                    ' other queued UI events run while the recordsets are open.
                    System.Windows.Forms.Application.DoEvents()

                    ' Grouping stays disabled while partial quantities are in use; the Else branch
                    ' enables it again.
                    btn_Agrupar_Produtos.Enabled = False
                    Dim rs As New ADODB.Recordset
                    Dim _ComandoSql As String = ""

                    Dim rs_x As New ADODB.Recordset
                    rs_x.ActiveConnection = ConexaoBd.CnBanco
                    ' Client-side cursors make RecordCount return the real row count, which the If
                    ' tests below depend on. With a server cursor ADO may report -1, and every
                    ' loop would be skipped.
                    rs_x.CursorLocation = CursorLocationEnum.adUseClient

                    With rs
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Returns one row per distinct launch code of the current user, so each
                        ' order is checked once even when it has many items in the temporary
                        ' table.
                        _ComandoSql = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                        .Open(_ComandoSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Codigo_Pesquisado = 0
                        _ComandoSql = String.Empty

                        ' Builds the invoice status filter that goes into the view queries below:
                        ' frm_Outras_Notas counts status 2 and 4, and any other caller counts only
                        ' status 2. Only the pedidos case uses it; the other cases hard-code
                        ' status 2.
                        Dim _Sinal_Mais_Menos As Object = IIf(frm_Importar = "frm_Outras_Notas", "CD_STATUS_NF IN(2,4)", "CD_STATUS_NF = 2")

                        If .RecordCount > 0 Then
                            Do While Not .EOF
                                st_Pesquisa.Text = "Aguarde... Verificando Quantidades Parciais."
                                System.Windows.Forms.Application.DoEvents()

                                With rs_x

                                    ' An ADO Recordset cannot be opened again while it is open
                                    ' (State 1 is adStateOpen), so rs_x is closed before each new
                                    ' query in the loop.
                                    If .State = 1 Then .Close()
                                    ' Sums the invoiced quantity per order, item and material, so
                                    ' several invoices for the same item become one total that is
                                    ' applied in a single UPDATE.
                                    _ComandoSql = String.Format("SELECT CD_PEDIDO, CD_ITEM, CD_MATERIAL, SUM(NR_QUANTIDADE_FATURADA) AS NR_QUANTIDADE FROM DBO.SEL_PEDIDOS_ITENS_FATURAMENTO WHERE {0} AND CD_PEDIDO = ", _Sinal_Mais_Menos) &
                                                  rs.Fields("CD_LANCAMENTO").Value &
                                                  " GROUP BY CD_PEDIDO, CD_ITEM, CD_MATERIAL"
                                    .Open(_ComandoSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    Codigo_Pesquisado = 0
                                    _ComandoSql = String.Empty

                                    If .RecordCount > 0 Then
                                        Do While Not .EOF
                                            st_Pesquisa.Text = "Aguarde... Atualizando Quantidades a Importar."
                                            System.Windows.Forms.Application.DoEvents()

                                            ' Recomputes balance and quantity to invoice from the
                                            ' original NR_QUANTIDADE. For example, NR_QUANTIDADE
                                            ' 10 with an invoiced sum of 4 gives SALDO 6 and
                                            ' FATURAR 6. Replace turns a comma decimal separator
                                            ' into a dot, so a sum that the current culture writes
                                            ' as 2,5 reaches SQL as 2.5.
                                            _ComandoSql = "UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS" &
                                                          " SET NR_QUANTIDADE_FATURADA = " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          ", NR_QUANTIDADE_SALDO = NR_QUANTIDADE - " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          ", NR_QUANTIDADE_FATURAR = NR_QUANTIDADE - " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          " WHERE CD_USUARIO = " & Codigo_Usuario &
                                                          " AND CD_LANCAMENTO = " & .Fields("CD_PEDIDO").Value &
                                                          " AND CD_ITEM_CADASTRO = " & .Fields("CD_ITEM").Value &
                                                          " AND CD_MATERIAL = " & rs_x.Fields("CD_MATERIAL").Value
                                            ' The DELETE below filters on the SALDO written here,
                                            ' so it has to run after this UPDATE to see the new
                                            ' balance.
                                            ConexaoBd.CnBanco.Execute(_ComandoSql)

                                            st_Pesquisa.Text = "Aguarde... Excluindo Itens Com Quantidade = 0."
                                            System.Windows.Forms.Application.DoEvents()

                                            ' Drops the row once nothing is left to invoice. An
                                            ' invoiced sum of 10 on a quantity of 10 leaves SALDO
                                            ' 0 and the row is removed; an over-invoiced sum of 12
                                            ' gives -2 and is removed as well.
                                            _ComandoSql = "DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS" &
                                                          " WHERE NR_QUANTIDADE_SALDO <= 0" &
                                                          " AND CD_USUARIO = " & Codigo_Usuario &
                                                          " AND CD_LANCAMENTO = " & .Fields("CD_PEDIDO").Value &
                                                          " AND CD_ITEM_CADASTRO = " & .Fields("CD_ITEM").Value &
                                                          " AND CD_MATERIAL = " & rs_x.Fields("CD_MATERIAL").Value
                                            ConexaoBd.CnBanco.Execute(_ComandoSql)

                                            ' Inside With rs_x, so this moves to the next summed
                                            ' item of the same order.
                                            .MoveNext()
                                        Loop
                                    End If

                                    'Serviços
                                    If .State = 1 Then .Close()
                                    ' After the products pass, the services view is queried with
                                    ' the same status filter and launch code, reusing rs_x once it
                                    ' has been closed.
                                    _ComandoSql = String.Format("SELECT CD_PEDIDO, CD_ITEM, CD_MATERIAL, SUM(NR_QUANTIDADE_FATURADA) AS NR_QUANTIDADE FROM DBO.SEL_PEDIDOS_SERVICOS_FATURAMENTO WHERE {0} AND CD_PEDIDO = ", _Sinal_Mais_Menos) &
                                                rs.Fields("CD_LANCAMENTO").Value &
                                                " GROUP BY CD_PEDIDO, CD_ITEM, CD_MATERIAL"
                                    .Open(_ComandoSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    Codigo_Pesquisado = 0
                                    _ComandoSql = String.Empty

                                    ' When an order has no invoiced services, nothing is updated
                                    ' here and its temporary rows keep the balance set by the
                                    ' products pass.
                                    If .RecordCount > 0 Then
                                        Do While Not .EOF
                                            st_Pesquisa.Text = "Aguarde... Atualizando Quantidades a Importar."
                                            System.Windows.Forms.Application.DoEvents()

                                            ' Service rows are matched on launch, item and
                                            ' material, so each service item gets its own
                                            ' invoiced total.
                                            _ComandoSql = "UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS" &
                                                          " SET NR_QUANTIDADE_FATURADA = " & Replace(rs_x.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          ", NR_QUANTIDADE_SALDO = NR_QUANTIDADE - " & Replace(rs_x.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          ", NR_QUANTIDADE_FATURAR = NR_QUANTIDADE - " & Replace(rs_x.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          " WHERE CD_USUARIO = " & Codigo_Usuario &
                                                          " AND CD_LANCAMENTO = " & .Fields("CD_PEDIDO").Value &
                                                          " AND CD_ITEM_CADASTRO = " & .Fields("CD_ITEM").Value &
                                                          " AND CD_MATERIAL = " & rs_x.Fields("CD_MATERIAL").Value
                                            ConexaoBd.CnBanco.Execute(_ComandoSql)

                                            st_Pesquisa.Text = "Aguarde... Excluindo Itens Com Quantidade = 0."
                                            System.Windows.Forms.Application.DoEvents()

                                            ' Same rule as for products: a service row whose
                                            ' recomputed SALDO is zero or negative leaves the
                                            ' temporary table.
                                            _ComandoSql = "DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS" &
                                                          " WHERE NR_QUANTIDADE_SALDO <= 0" &
                                                          " AND CD_USUARIO = " & Codigo_Usuario &
                                                          " AND CD_LANCAMENTO = " & rs_x.Fields("CD_PEDIDO").Value &
                                                          " AND CD_ITEM_CADASTRO = " & rs_x.Fields("CD_ITEM").Value &
                                                          " AND CD_MATERIAL = " & rs_x.Fields("CD_MATERIAL").Value
                                            ConexaoBd.CnBanco.Execute(_ComandoSql)

                                            .MoveNext()
                                        Loop
                                    End If
                                End With

                                ' This MoveNext sits outside With rs_x, so it moves the outer rs
                                ' to the next launch code.
                                .MoveNext()
                            Loop
                            ' Runs only after every launch code has been processed, so the grid is
                            ' loaded once from the final temporary table. When the temporary table
                            ' had no rows for this user, neither Carrega_Grid nor the flag
                            ' assignment runs.
                            Carrega_Grid()
                            X_Atualiza_Quantidades_Parciais = True
                        End If
                        .Close()
                    End With

                    ' rs_x is closed only if the inner loop opened it; when no launch codes were
                    ' found it was never opened.
                    If rs_x.State = 1 Then rs_x.Close()
                    rs = Nothing

                ' Budgets use rs_x for the launch codes and rs_y for the invoiced sums, and filter
                ' on CD_STATUS_NF 2 whichever form opened this one.
                Case "ORÇAMENTOS"
                    st_Pesquisa.Text = "Aguarde... Verificando Dados Tabela Temporária."
                    System.Windows.Forms.Application.DoEvents()

                    btn_Agrupar_Produtos.Enabled = False
                    Dim _ComandoSql As String = ""

                    Dim rs_x As New ADODB.Recordset
                    ' Both recordsets share the same connection and use client cursors so that
                    ' RecordCount can be tested before each loop.
                    With rs_x
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Dim rs_y As New ADODB.Recordset
                    With rs_y
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Same grouping as in the other cases: one row per launch code of the current
                    ' user.
                    _ComandoSql = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                    rs_x.Open(_ComandoSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Codigo_Pesquisado = 0
                    _ComandoSql = String.Empty

                    'Quantidade Faturada = (-) Atendidas, (+) Devolvidas
                    If rs_x.RecordCount > 0 Then
                        ' Each pass reopens rs_y twice, first for budget items and then for budget
                        ' services.
                        Do While Not rs_x.EOF
                            st_Pesquisa.Text = "Aguarde... Verificando Quantidades Parciais."
                            System.Windows.Forms.Application.DoEvents()

                            With rs_y
                                If .State = 1 Then .Close()
                                ' Sums per budget, item and material, so each material on a budget
                                ' item gets its own invoiced total.
                                _ComandoSql = "SELECT CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, SUM(NR_QUANTIDADE_FATURADA) AS NR_QUANTIDADE FROM SEL_ORCAMENTOS_ITENS_FATURAMENTO WHERE CD_STATUS_NF = 2 AND CD_ORCAMENTO = " & rs_x.Fields("CD_LANCAMENTO").Value &
                                                " GROUP BY CD_ORCAMENTO, CD_ITEM, CD_MATERIAL"
                                .Open(_ComandoSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                Codigo_Pesquisado = 0
                                _ComandoSql = String.Empty

                                If .RecordCount > 0 Then
                                    Do While Not .EOF
                                        st_Pesquisa.Text = "Aguarde... Atualizando Quantidades a Importar."
                                        System.Windows.Forms.Application.DoEvents()

                                        ' The budget code returned by the view matches
                                        ' CD_LANCAMENTO in the temporary table, and item and
                                        ' material narrow it to one row. Example: a quantity of 5
                                        ' with an invoiced sum of 5 sets SALDO to 0, and the
                                        ' DELETE below removes it.
                                        _ComandoSql = "UPDATE TMP_IMPORTAR_LANCAMENTOS" &
                                                      " SET NR_QUANTIDADE_FATURADA = " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                      ", NR_QUANTIDADE_SALDO = NR_QUANTIDADE - " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                      ", NR_QUANTIDADE_FATURAR = NR_QUANTIDADE - " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                      " WHERE CD_USUARIO = " & Codigo_Usuario &
                                                      " AND CD_LANCAMENTO = " & rs_y.Fields("CD_ORCAMENTO").Value &
                                                      " AND CD_ITEM_CADASTRO = " & rs_y.Fields("CD_ITEM").Value &
                                                      " AND CD_MATERIAL = " & rs_y.Fields("CD_MATERIAL").Value
                                        ConexaoBd.CnBanco.Execute(_ComandoSql)

                                        st_Pesquisa.Text = "Aguarde... Excluindo Itens Com Quantidade = 0."
                                        System.Windows.Forms.Application.DoEvents()

                                        ' Removes budget rows with nothing left to invoice, using
                                        ' the same three keys as the UPDATE so that only the row
                                        ' just recomputed can be dropped.
                                        _ComandoSql = "DELETE FROM TMP_IMPORTAR_LANCAMENTOS" &
                                                      " WHERE NR_QUANTIDADE_SALDO <= 0" &
                                                      " AND CD_USUARIO = " & Codigo_Usuario &
                                                      " AND CD_LANCAMENTO = " & rs_y.Fields("CD_ORCAMENTO").Value &
                                                      " AND CD_ITEM_CADASTRO = " & rs_y.Fields("CD_ITEM").Value &
                                                      " AND CD_MATERIAL = " & rs_y.Fields("CD_MATERIAL").Value
                                        ConexaoBd.CnBanco.Execute(_ComandoSql)

                                        ' Inside With rs_y, so this moves to the next summed
                                        ' budget item.
                                        .MoveNext()
                                    Loop
                                End If

                                'Serviços
                                If .State = 1 Then .Close()
                                ' Budget services are summed separately and matched on budget,
                                ' item and material.
                                _ComandoSql = "SELECT CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, SUM(NR_QUANTIDADE_FATURADA) AS NR_QUANTIDADE FROM SEL_ORCAMENTOS_SERVICOS_FATURAMENTO WHERE CD_STATUS_NF = 2 AND CD_ORCAMENTO = " & rs_x.Fields("CD_LANCAMENTO").Value &
                                            " GROUP BY CD_ORCAMENTO, CD_ITEM, CD_MATERIAL"
                                .Open(_ComandoSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                Codigo_Pesquisado = 0
                                _ComandoSql = String.Empty

                                If .RecordCount > 0 Then
                                    Do While Not .EOF
                                        st_Pesquisa.Text = "Aguarde... Atualizando Quantidades a Importar."
                                        System.Windows.Forms.Application.DoEvents()

                                        _ComandoSql = "UPDATE TMP_IMPORTAR_LANCAMENTOS" &
                                                      " SET NR_QUANTIDADE_FATURADA = " & Replace(rs_y.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                      ", NR_QUANTIDADE_SALDO = NR_QUANTIDADE - " & Replace(rs_y.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                      ", NR_QUANTIDADE_FATURAR = NR_QUANTIDADE - " & Replace(rs_y.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                      " WHERE CD_USUARIO = " & Codigo_Usuario &
                                                      " AND CD_LANCAMENTO = " & rs_y.Fields("CD_ORCAMENTO").Value &
                                                      " AND CD_ITEM_CADASTRO = " & rs_y.Fields("CD_ITEM").Value &
                                                      " AND CD_MATERIAL = " & rs_y.Fields("CD_MATERIAL").Value
                                        ConexaoBd.CnBanco.Execute(_ComandoSql)

                                        st_Pesquisa.Text = "Aguarde... Excluindo Itens Com Quantidade = 0."
                                        System.Windows.Forms.Application.DoEvents()

                                        _ComandoSql = "DELETE FROM TMP_IMPORTAR_LANCAMENTOS" &
                                                      " WHERE NR_QUANTIDADE_SALDO <= 0" &
                                                      " AND CD_USUARIO = " & Codigo_Usuario &
                                                      " AND CD_LANCAMENTO = " & rs_y.Fields("CD_ORCAMENTO").Value &
                                                      " AND CD_ITEM_CADASTRO = " & rs_y.Fields("CD_ITEM").Value &
                                                      " AND CD_MATERIAL = " & rs_y.Fields("CD_MATERIAL").Value
                                        ConexaoBd.CnBanco.Execute(_ComandoSql)

                                        .MoveNext()
                                    Loop
                                End If
                            End With

                            ' Moves the outer rs_x to the next budget code once both passes for
                            ' the current one are done.
                            rs_x.MoveNext()
                        Loop
                        Call Carrega_Grid()
                        X_Atualiza_Quantidades_Parciais = True
                    End If

                    ' rs_x was opened unconditionally above, so it is closed without a State test;
                    ' rs_y is closed only if a query opened it.
                    rs_x.Close()
                    If rs_y.State = 1 Then rs_y.Close()

                    rs_x = Nothing

                ' Purchase orders get a products pass only, and their rows are matched on order
                ' and item with no material key.
                Case "ORDEM DE COMPRA"
                    st_Pesquisa.Text = "Aguarde... Verificando Dados Tabela Temporária."
                    System.Windows.Forms.Application.DoEvents()

                    btn_Agrupar_Produtos.Enabled = False
                    ' rs holds the launch codes and rs_y the invoiced sums, which is the reverse
                    ' of the naming used in the pedidos case.
                    Dim rs As New ADODB.Recordset
                    Dim _ComandoSql As String = ""

                    Dim rs_y As New ADODB.Recordset

                    With rs_y
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    With rs
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        _ComandoSql = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                        .Open(_ComandoSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Codigo_Pesquisado = 0
                        _ComandoSql = String.Empty

                        'Quantidade Faturada = (+) Atendidas, (-) Devolvidas

                        If .RecordCount > 0 Then
                            Do While Not .EOF
                                st_Pesquisa.Text = "Aguarde... Verificando Quantidades Parciais."
                                System.Windows.Forms.Application.DoEvents()

                                With rs_y
                                    'Produtos 
                                    If .State = 1 Then .Close()
                                    ' The item view depends on the caller: frm_Outras_Notas reads
                                    ' the view of invoices issued against the purchase order, and
                                    ' any other caller reads the view of inbound invoices.
                                    If frm_Importar = "frm_Outras_Notas" Then
                                        _ComandoSql = "SELECT CD_ORDEM_COMPRA, CD_ITEM, SUM(NR_QUANTIDADE_FATURADA) AS NR_QUANTIDADE FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS_NOTAS_EMITIDAS" &
                                        " WHERE CD_STATUS_NF = 2" &
                                        " AND CD_ORDEM_COMPRA = " & rs.Fields("CD_LANCAMENTO").Value &
                                        " GROUP BY CD_ORDEM_COMPRA, CD_ITEM"
                                    Else
                                        _ComandoSql = "SELECT CD_ORDEM_COMPRA, CD_ITEM, SUM(NR_QUANTIDADE_FATURADA) AS NR_QUANTIDADE FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA" &
                                    " WHERE CD_STATUS_NF = 2" &
                                    " AND CD_ORDEM_COMPRA = " & rs.Fields("CD_LANCAMENTO").Value &
                                    " GROUP BY CD_ORDEM_COMPRA, CD_ITEM"
                                    End If
                                    .Open(_ComandoSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    Codigo_Pesquisado = 0
                                    _ComandoSql = String.Empty

                                    ' An order with no invoiced items keeps its temporary rows
                                    ' unchanged, with the values they had before.
                                    If .RecordCount > 0 Then
                                        Do While Not .EOF
                                            st_Pesquisa.Text = "Aguarde... Atualizando Quantidades a Importar."
                                            System.Windows.Forms.Application.DoEvents()

                                            ' There is no CD_MATERIAL filter, so every temporary
                                            ' row with this order and item receives the same
                                            ' summed quantity and the same recomputed balance.
                                            _ComandoSql = "UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS" &
                                                          " SET NR_QUANTIDADE_FATURADA = " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          ", NR_QUANTIDADE_SALDO = NR_QUANTIDADE - " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          ", NR_QUANTIDADE_FATURAR = NR_QUANTIDADE - " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          " WHERE CD_USUARIO = " & Codigo_Usuario &
                                                          " AND CD_LANCAMENTO = " & rs_y.Fields("CD_ORDEM_COMPRA").Value &
                                                          " AND CD_ITEM_CADASTRO = " & rs_y.Fields("CD_ITEM").Value
                                            ConexaoBd.CnBanco.Execute(_ComandoSql)

                                            st_Pesquisa.Text = "Aguarde... Excluindo Itens Com Quantidade = 0."
                                            System.Windows.Forms.Application.DoEvents()

                                            ' Removes every temporary row of this order and item
                                            ' whose balance is zero or negative after the UPDATE.
                                            _ComandoSql = "DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS" &
                                                          " WHERE NR_QUANTIDADE_SALDO <= 0" &
                                                          " AND CD_USUARIO = " & Codigo_Usuario &
                                                          " AND CD_LANCAMENTO = " & rs_y.Fields("CD_ORDEM_COMPRA").Value &
                                                          " AND CD_ITEM_CADASTRO = " & rs_y.Fields("CD_ITEM").Value
                                            ConexaoBd.CnBanco.Execute(_ComandoSql)

                                            .MoveNext()
                                        Loop
                                    End If
                                End With

                                ' Calls rs explicitly because the With block above targets rs_y;
                                ' this moves to the next purchase order.
                                rs.MoveNext()
                            Loop
                            ' The grid is reloaded once, after all purchase orders have been
                            ' processed.
                            Carrega_Grid()
                            X_Atualiza_Quantidades_Parciais = True
                        End If
                        .Close()
                    End With

                    If rs_y.State = 1 Then rs_y.Close()
                    rs = Nothing

                ' Notas de compra read the invoiced sums per entry and item, and also have no
                ' services pass.
                Case "NOTAS DE COMPRA"
                    st_Pesquisa.Text = "Aguarde... Verificando Dados Tabela Temporária."
                    System.Windows.Forms.Application.DoEvents()

                    btn_Agrupar_Produtos.Enabled = False
                    Dim rs As New ADODB.Recordset
                    Dim _ComandoSql As String = ""

                    Dim rs_x As New ADODB.Recordset
                    rs_x.ActiveConnection = ConexaoBd.CnBanco
                    rs_x.CursorLocation = CursorLocationEnum.adUseClient

                    With rs
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        _ComandoSql = "SELECT CD_LANCAMENTO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY CD_LANCAMENTO"
                        .Open(_ComandoSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Codigo_Pesquisado = 0
                        _ComandoSql = String.Empty

                        If .RecordCount > 0 Then
                            Do While Not .EOF
                                st_Pesquisa.Text = "Aguarde... Verificando Quantidades Parciais."
                                System.Windows.Forms.Application.DoEvents()

                                With rs_x
                                    If .State = 1 Then .Close()
                                    ' Groups by entry and item only, and always filters on
                                    ' CD_STATUS_NF 2, whichever form opened this one.
                                    _ComandoSql = "SELECT CD_ENTRADA, CD_ITEM, SUM(NR_QUANTIDADE_FATURADA) AS NR_QUANTIDADE FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_OUTRAS_NF" &
                                                  " WHERE CD_STATUS_NF = 2" &
                                                  " AND CD_ENTRADA = " & rs.Fields("CD_LANCAMENTO").Value &
                                                  " GROUP BY CD_ENTRADA, CD_ITEM"
                                    .Open(_ComandoSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    Codigo_Pesquisado = 0
                                    _ComandoSql = String.Empty

                                    If .RecordCount > 0 Then
                                        Do While Not .EOF
                                            st_Pesquisa.Text = "Aguarde... Atualizando Quantidades a Importar."
                                            System.Windows.Forms.Application.DoEvents()

                                            ' Matched on entry and item only, so every temporary
                                            ' row of that entry and item gets the same totals.
                                            _ComandoSql = "UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS" &
                                                          " SET NR_QUANTIDADE_FATURADA = " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          ", NR_QUANTIDADE_SALDO = NR_QUANTIDADE - " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          ", NR_QUANTIDADE_FATURAR = NR_QUANTIDADE - " & Replace(.Fields("NR_QUANTIDADE").Value, ",", ".") &
                                                          " WHERE CD_USUARIO = " & Codigo_Usuario &
                                                          " AND CD_LANCAMENTO = " & .Fields("CD_ENTRADA").Value &
                                                          " AND CD_ITEM_CADASTRO = " & .Fields("CD_ITEM").Value
                                            ConexaoBd.CnBanco.Execute(_ComandoSql)

                                            st_Pesquisa.Text = "Aguarde... Excluindo Itens Com Quantidade = 0."
                                            System.Windows.Forms.Application.DoEvents()

                                            ' Same rule as the other types: a row with a zero or
                                            ' negative recomputed balance is removed.
                                            _ComandoSql = "DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS" &
                                                          " WHERE NR_QUANTIDADE_SALDO <= 0" &
                                                          " AND CD_USUARIO = " & Codigo_Usuario &
                                                          " AND CD_LANCAMENTO = " & .Fields("CD_ENTRADA").Value &
                                                          " AND CD_ITEM_CADASTRO = " & .Fields("CD_ITEM").Value
                                            ConexaoBd.CnBanco.Execute(_ComandoSql)

                                            .MoveNext()
                                        Loop
                                    End If
                                End With

                                ' Outside With rs_x, so this moves the outer rs to the next entry
                                ' code.
                                .MoveNext()
                            Loop
                            Carrega_Grid()
                            X_Atualiza_Quantidades_Parciais = True
                        End If
                        .Close()
                    End With

                    ' rs_x is closed only if an entry was found and its query was opened.
                    If rs_x.State = 1 Then rs_x.Close()
                    rs = Nothing

                ' Other types do no database work; the column setup below still runs for them.
                Case Else

            End Select

            ' Shown for every type in partial mode, including types the Select did not process.
            ' FATURAR is made editable so the user can change the quantity to import.
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FATURADA").Visible = True
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FATURAR").Visible = True
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FATURAR").ReadOnly = False
            dgv_Detalhamento.Columns("NR_QUANTIDADE_SALDO").Visible = True

            ' For COTAÇÃO the balance column stays hidden and the X_GERAR column is shown in its
            ' place.
            If cmb_Tipo.Text = "COTAÇÃO" Then
                dgv_Detalhamento.Columns("NR_QUANTIDADE_SALDO").Visible = False
                dgv_Detalhamento.Columns("X_GERAR").Visible = True
            End If
        Else
            ' Leaving partial mode only hides the columns; the temporary rows already recomputed
            ' or removed by an earlier "Sim" pass are not restored here.
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FATURADA").Visible = False
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FATURAR").Visible = False
            dgv_Detalhamento.Columns("NR_QUANTIDADE_SALDO").Visible = False

            ' FATURAR is set editable in both modes, so the two branches leave it in the same
            ' state.
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FATURAR").ReadOnly = False
            dgv_Detalhamento.Columns("X_GERAR").Visible = False
            btn_Agrupar_Produtos.Enabled = True

            ' Hides the remaining-quantity controls only when both are visible and the caller is
            ' not frm_Outras_Notas, the reverse of the test in the "Sim" branch.
            If label_OC_Qtd_Remanecente.Visible = True And cmb_Solicitacao_Compra_Qtd_Remanecente.Visible = True Then
                If frm_Importar <> "frm_Outras_Notas" Then
                    label_OC_Qtd_Remanecente.Visible = False
                    cmb_Solicitacao_Compra_Qtd_Remanecente.Visible = False
                End If
            End If
        End If

        ' Sends a Tab keystroke after the change is handled, which moves focus from the combo to
        ' the next control in tab order.
        System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub
End Class
