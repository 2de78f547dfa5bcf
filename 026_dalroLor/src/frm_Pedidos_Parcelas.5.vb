' Shows and maintains the installment rows in tb_pedidos_parcela for a single order, whose number
' is read from ed_Pedido. Carrega_Dados_Cabecalho copies the header fields from the order form
' named in frm_Chamou_Parcelas. Carrega_Totais_Parcelas sums that order's products, then calls
' Carrega_Dat_Parcelas to rebind the grid and Formata_Campos to tidy the value fields.
' Atualiza_Numero_Parcelas renumbers the installments by due date. The ADODB recordsets
' TbPedidosParcelas, TbPedidos_Total and TbPermissoes, together with the connection CnBanco, are
' shared across the class, and the recordsets are released when the form closes. ed_Pedido must
' hold a number before any of the queries run, because CLng raises an error otherwise and
' Trata_Erros handles it.
Imports System.Data.OleDb

Partial Public Class frm_Pedidos_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each operation writes this back to the status bar once its work finishes.
    ''' </summary>
    Private Const str_Limpa_Status As String = "Pronto."

    ''' <summary>
    ''' Comando 0 runs the button checks and may save first, and 2 closes TbPedidosParcelas. Any
    ''' other value skips both and goes straight to the shared reset at the end.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' While X_Finalizacao is True the method does nothing, and the status text is left
            ' unchanged.
            If X_Finalizacao = True Then Exit Sub
            st_Status.Text = "AGUARDE! Criando um novo registro."
            ' DoEvents lets the status label repaint before the work starts, but it also lets
            ' other queued events run in the meantime.
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled btn_Editar is treated as a record being edited. Only a Yes answer
                ' calls Gravar(0), and either answer then continues to the reset below.
                If btn_Editar.Enabled = False Then
                    If MsgBox("ESTE REGISTRO JÁ ESTÁ SENDO ALTERADO, SALVANDO AQUI NA MÁQUINA, TAMBÉM NÃO SERÁ POSSÍVEL SALVAR AS ALTERAÇÕES QUE SER FIZERAM NESTE INSTANTE, PORÉM FICARA DISPONÍVEL OUTRAS OPERAÇÕES COMO REALIZAR UMA NOVA INCLUSÃO OU EXCLUIR. CONFIRMA AS ALTERAÇÕES NESTE REGISTRO ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' State 1 is the ADODB open state, and checking it avoids calling Close on a
                ' recordset that is already closed.
                If TbPedidosParcelas.State = 1 Then TbPedidosParcelas.Close()
            End If

            ' Formata_Campos runs after Type_Cast, so each value field ends as numeric text with
            ' two decimals; for example, a blank field becomes 0.00.
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = str_Limpa_Status

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Exactly one of the three caller branches can match the frm_Chamou_Parcelas string; any other
    ''' value leaves every header field as it was.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "CARREGANDO CONTEUDO DE DADOS. AGUARDE!"
            Application.DoEvents()

            If frm_Chamou_Parcelas = "frm_Pedidos" Then
                ed_Pedido.Text = frm_Pedidos.lbl_Cod.Text
                ed_Cliente.Text = frm_Pedidos.txt_Cliente.Text
                lab_Cliente.Text = frm_Pedidos.lbl_Cliente.Text
                ed_DtEmissao.Text = frm_Pedidos.txt_DtEmissao.Text
                ed_Usuario.Text = frm_Pedidos.lbl_Usuario.Text
                ed_Carteira.Text = frm_Pedidos.txt_Carteira.Text
                lab_Carteira.Text = frm_Pedidos.lbl_Carteira.Text
                ed_FrPagto.Text = frm_Pedidos.txt_FrPagto.Text
                lab_FrPagto.Text = frm_Pedidos.lbl_FrPagto.Text
                ' The caller's ed_VlTotalNF lands in ed_VlLancamento, which is separate from the
                ' ed_VlTotal that Carrega_Totais_Parcelas computes from the products.
                ed_VlLancamento.Text = frm_Pedidos.ed_VlTotalNF.Text
                txt_Carteira.Text = frm_Pedidos.txt_Carteira.Text
                lbl_Carteira.Text = frm_Pedidos.lbl_Carteira.Text
            End If

            If frm_Chamou_Parcelas = "frm_Pedidos_Rapido" Then
                ed_Pedido.Text = frm_Pedidos_Rapido.lbl_Cod.Text
                ed_Cliente.Text = frm_Pedidos_Rapido.txt_Cliente.Text
                lab_Cliente.Text = frm_Pedidos_Rapido.lbl_Cliente.Text
                ed_DtEmissao.Text = frm_Pedidos_Rapido.txt_DtEmissao.Text
                ed_Usuario.Text = frm_Pedidos_Rapido.lbl_Usuario.Text
                ed_Carteira.Text = frm_Pedidos_Rapido.txt_Carteira.Text
                lab_Carteira.Text = frm_Pedidos_Rapido.lbl_Carteira.Text
                ed_FrPagto.Text = frm_Pedidos_Rapido.txt_FrPagto.Text
                lab_FrPagto.Text = frm_Pedidos_Rapido.lbl_FrPagto.Text
                ed_VlLancamento.Text = frm_Pedidos_Rapido.ed_VlTotalNF.Text
                txt_Carteira.Text = frm_Pedidos_Rapido.txt_Carteira.Text
                lbl_Carteira.Text = frm_Pedidos_Rapido.lbl_Carteira.Text
            End If

            If frm_Chamou_Parcelas = "frm_Pedidos_Balcao" Then
                ed_Pedido.Text = frm_Pedidos_Balcao.lbl_Cod.Text
                ed_Cliente.Text = frm_Pedidos_Balcao.txt_Cliente.Text
                lab_Cliente.Text = frm_Pedidos_Balcao.lbl_Cliente.Text
                ed_DtEmissao.Text = frm_Pedidos_Balcao.txt_DtEmissao.Text
                ed_Usuario.Text = frm_Pedidos_Balcao.lbl_Usuario.Text
                ed_Carteira.Text = frm_Pedidos_Balcao.txt_Carteira.Text
                lab_Carteira.Text = frm_Pedidos_Balcao.lbl_Carteira.Text
                ed_FrPagto.Text = frm_Pedidos_Balcao.txt_FrPagto.Text
                lab_FrPagto.Text = frm_Pedidos_Balcao.lbl_FrPagto.Text
                ed_VlLancamento.Text = frm_Pedidos_Balcao.ed_VlTotalNF.Text
                txt_Carteira.Text = frm_Pedidos_Balcao.txt_Carteira.Text
                lbl_Carteira.Text = frm_Pedidos_Balcao.lbl_Carteira.Text
            End If

            st_Status.Text = str_Limpa_Status

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Carrega_Totais_Parcelas()
        Try
            Dim Tabela As String
            st_Status.Text = "CARREGANDO CONTEUDO DE DADOS. AGUARDE!"
            Application.DoEvents()

            ' The SQL is built and opened only while Source is empty, so the order number is fixed
            ' into the query at that first call. Later calls only run Requery on the same
            ' statement.
            If TbPedidos_Total.Source = "" Then
                Dim Recordset As ADODB.Recordset = TbPedidos_Total
                If Recordset.State = 1 Then Recordset.Close()
                ' Each product row contributes (unit price × quantity) − desconto_rateado; for
                ' example, 10.00 × 3 − 2.00 gives 28.00, and the rows are summed.
                Tabela = "Select sum ((vl_unitario * qtd_produto) - desconto_rateado) as total from tb_pedidos_produtos where num_pedido = " & CLng(ed_Pedido.Text) & ";"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPedidos_Total, Tabela)
                Tabela = String.Empty
                ' This clears only the local alias; TbPedidos_Total stays open for the Requery
                ' below.
                Recordset = Nothing
            End If

            With TbPedidos_Total
                .Requery()
                ' SUM over no rows returns NULL, so 0 is shown here, and Formata_Campos then turns
                ' it into 0.00.
                If IsDBNull(.Fields("total").Value) Then ed_VlTotal.Text = 0 Else ed_VlTotal.Text = .Fields("total").Value
            End With

            Call Carrega_Dat_Parcelas()

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each call builds a fresh DataSet, so the grid always shows a new snapshot rather than edits
    ''' in place. Rows marked excluido = 'S' are filtered out, and so are rows whose excluido is
    ''' NULL, since a comparison with NULL is never true in SQL.
    ''' </summary>
    Private Sub Carrega_Dat_Parcelas()
        Try
            Dim Tabela As String
            Dim Ds As New DataSet
            Dim Da As OleDbDataAdapter
            Dim bs As New BindingSource

            Tabela = "select * from tb_pedidos_parcela where (excluido <> 'S') and (num_pedido = " & CLng(ed_Pedido.Text) & ") order by nr_parcela;"

            st_Status.Text = "AGUARDE! Carregando novos dados na tabela."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' The adapter gets only the connection string and opens and closes its own connection
            ' for Fill, separate from CnBanco.
            Da = New OleDbDataAdapter(Tabela, CnBanco.ConnectionString)
            Da.Fill(Ds, "TbPedidosParcelas")

            With bs
                .DataSource = Ds
                .DataMember = Ds.Tables("TbPedidosParcelas").TableName
            End With

            ' The navigator and the grid share one BindingSource, so moving the position in either
            ' one moves the other.
            Nav_Bar.BindingSource = bs
            dgv_Detalhamento.DataSource = bs
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "AGUARDE! Não existem produtos no pedido"
            Else
                If dgv_Detalhamento.RowCount > 0 Then
                    dgv_Detalhamento.ClearSelection()
                    ' ed_NrParcela picks the row to reselect. A value above the row count selects
                    ' the last row (5 with 3 rows selects index 2), and otherwise row N−1 is
                    ' selected (2 selects index 1). Comparing the text with RowCount relies on
                    ' implicit numeric conversion.
                    If IsNumeric(ed_NrParcela.Text) Then
                        If ed_NrParcela.Text > dgv_Detalhamento.RowCount Then
                            dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                        Else
                            dgv_Detalhamento.Rows(CType(ed_NrParcela.Text - 1, Integer)).Selected = True
                        End If
                    End If
                End If
                dgv_Detalhamento.Focus()
            End If

            Call Loading_Fim(False)

            Tabela = String.Empty

            st_Status.Text = str_Limpa_Status

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The IsNumeric checks run first so that Format always receives numeric text, and each field
    ''' then shows two decimals; for example, 12.5 becomes 12.50.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "AGUARDE! Formatando dados dos componentes da tela."
            Application.DoEvents()

            If IsNumeric(ed_VlTotal.Text) = False Then ed_VlTotal.Text = 0
            If IsNumeric(txt_VlParcela.Text) = False Then txt_VlParcela.Text = 0
            If IsNumeric(txt_VlParcela_Moeda.Text) = False Then txt_VlParcela_Moeda.Text = 0

            txt_VlParcela.Text = Format(txt_VlParcela.Text, "0.00")
            txt_VlParcela_Moeda.Text = Format(txt_VlParcela_Moeda.Text, "0.00")
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "0.00")

            st_Status.Text = str_Limpa_Status

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The grid must already have at least three columns, or the index raises an error. Setting
    ''' AutoGenerateColumns to False stops later rebinding from adding columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Assigns nr_parcela 1..n in order of data_vencimento by running one UPDATE per row keyed on
    ''' ID_pedidos_parcela. Installments due in the order B, A, C therefore get the numbers 2, 1 and
    ''' 3.
    ''' </summary>
    Private Sub Atualiza_Numero_Parcelas()
        Dim TbAux As ADODB.Recordset
        Dim Contador As Integer
        Dim Tabela As String

        Try
            TbAux = New ADODB.Recordset
            With TbAux
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' check below depends on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Tabela = "select * from tb_pedidos_parcela where (num_pedido = " & CLng(ed_Pedido.Text) & ") and (excluido <> 'S') order by data_vencimento;"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, Tabela)
                Tabela = String.Empty

                If .RecordCount > 0 Then
                    Contador = 1
                    .MoveFirst()

                    Do While .EOF = False
                        ' The WHERE clause also matches num_pedido, so an ID can only renumber a
                        ' row that belongs to this order.
                        CnBanco.Execute("update tb_pedidos_parcela set nr_parcela = " & CStr(Contador) & " where (num_pedido = " & CLng(ed_Pedido.Text) & ") AND (ID_pedidos_parcela = " & .Fields("ID_pedidos_parcela").Value & ");")
                        Contador = Contador + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
                TbAux = Nothing
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each shared recordset is closed only if it is open and is then set to Nothing; Libera_Form
    ''' runs last, after all three are released.
    ''' </summary>
    Private Sub frm_Pedidos_Parcelas_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            With TbPedidosParcelas
                If .State = 1 Then .Close()
            End With
            TbPedidosParcelas = Nothing

            With TbPedidos_Total
                If .State = 1 Then .Close()
            End With
            TbPedidos_Total = Nothing

            With TbPermissoes
                If .State = 1 Then .Close()
            End With
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut fires only when Shift is not held, because e.Shift = 0 compares the Boolean
    ''' with False. The first shortcut that matches exits, so at most one action runs per key press.
    ''' </summary>
    Private Sub frm_Pedidos_Parcelas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)

                ' If both fields are enabled, focus ends on txt_VlParcela_Moeda because its line
                ' runs second.
                If txt_VlParcela.Enabled = True Then txt_VlParcela.Focus()
                If txt_VlParcela_Moeda.Enabled = True Then txt_VlParcela_Moeda.Focus()

                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus is moved to a value field before Cancelar runs.
                If txt_VlParcela.Enabled = True Then txt_VlParcela.Focus()
                If txt_VlParcela_Moeda.Enabled = True Then txt_VlParcela_Moeda.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "tb_pedidos_parcela", "tb_pedidos_parcela")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Pedidos_Parcelas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is passed to Enter_Tab, with no filtering here.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
