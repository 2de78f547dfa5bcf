' Backs the form that edits the service items attached to a linked product item of a service
' order. The header is copied from whichever order form opened this one; the branch's
' decimal-place settings then drive both the grid formats and the text-box formatting in
' Formata_Campos. Two grids are filled from views: one with the order's linked items, and one with
' the service items of the linked item chosen in ed_Item_Vinculado. The totals recordset
' TbOrdem_Servico_Total is opened once and only requeried after that, and each totals refresh also
' reloads the item grid and reformats the fields. Closing the form releases the shared recordsets.
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frm_Ordem_Servico_Produtos_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header from the calling form named in frm_Chamou_Detalhamento. Any other value
    ''' leaves the fields unchanged. ed_Ordem must hold a numeric order code before the loaders
    ''' below run, because they all apply CLng to it.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            ' DoEvents lets the status label repaint before the work starts.
            Application.DoEvents()

            Select Case frm_Chamou_Detalhamento
                Case "frm_Ordem_Servico"
                    ed_Ordem.Text = frm_Ordem_Servico.lbl_Cod.Text
                    ed_Cliente.Text = frm_Ordem_Servico.txt_Cliente.Text
                    lbl_Cliente.Text = frm_Ordem_Servico.lbl_Cliente.Text
                    ed_DtEmissao.Text = frm_Ordem_Servico.txt_DtEmissao.Text
                    ed_Usuario.Text = frm_Ordem_Servico.lbl_Usuario.Text
                Case "frm_Ordem_Servico_Simplificado"
                    ed_Ordem.Text = frm_Ordem_Servico_Simplificado.lbl_Cod.Text
                    ed_Cliente.Text = frm_Ordem_Servico_Simplificado.txt_Cliente.Text
                    lbl_Cliente.Text = frm_Ordem_Servico_Simplificado.lbl_Cliente.Text
                    ed_DtEmissao.Text = frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text
                    ed_Usuario.Text = frm_Ordem_Servico_Simplificado.lbl_Usuario.Text
            End Select

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On an error the status keeps its "Aguarde..." text, because the "Pronto." line is
            ' skipped.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the item count and value sum for the whole order, then reloads the item grid and
    ''' reformats the fields so the new totals are shown in "Standard" format.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim Comando_Sql As String

            ' An empty Source means the recordset was never opened, so the query is built only
            ' once, with the order number held at that moment. Later calls reuse that query and do
            ' not re-read ed_Ordem.
            If TbOrdem_Servico_Total.Source = "" Then
                With TbOrdem_Servico_Total
                    If .State = 1 Then .Close()

                    ' Counts and sums every service item of the order, whatever linked item it
                    ' belongs to. With no rows, SUM returns NULL, and ISNULL turns that into 0.
                    Comando_Sql = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_TOTAL),0) AS VL_PRODUTOS FROM DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO WHERE (CD_ORDEM = " & CLng(ed_Ordem.Text) & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbOrdem_Servico_Total, Comando_Sql)

                    Comando_Sql = String.Empty
                End With
            End If

            With TbOrdem_Servico_Total
                ' Requery runs the stored query again, so rows written since the last call are
                ' counted.
                .Requery()

                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value
            End With

            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the branch's decimal-place settings for quantities and unit prices, using
    ''' Codigo_Filial and Codigo_Empresa. The client-side cursor gives a usable RecordCount.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim CmdRefresh As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Comando As String = ""

            With CmdRefresh
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Comando = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, CmdRefresh, Comando)

                Comando = String.Empty

                ' When no row is found, both settings fall back to 2. When a row exists but a
                ' value is not numeric, the setting keeps its previous value.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' The grid format is "n" followed by the count. For example, 3 gives "n3", which
                ' shows 1234.5 as 1,234.500 in the current culture. A count of zero leaves the
                ' column format unchanged.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Detalhamento.Columns.Item("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If

                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                .Close()
            End With

            CmdRefresh = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces non-numeric entries with defaults: price 0, quantity 1, totals 0. This lets the
    ''' CDbl calls below parse them.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1
            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0
            If Not IsNumeric(ed_TotalVl_Desconto.Text) Then ed_TotalVl_Desconto.Text = 0
            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0

            ' Only counts from 0 to 7 have a pattern. Any other count leaves the text as typed.
            ' For example, with 3 places a quantity of 2.5 becomes 2.500.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
            End Select

            ' Format applied to a numeric string with "Standard" adds group separators and two
            ' decimals. For example, 1234.5 becomes 1,234.50 in the current culture.
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")
            ed_TotalVl_Desconto.Text = Format(ed_TotalVl_Desconto.Text, "Standard")

            ' The line total is quantity times unit price, parsed back from the boxes formatted
            ' above. For example, 2.500 × 10.00 = 25, which the next line shows as 25.00.
            ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)

            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns quietly when no linked item is chosen, leaving the grid's previous contents in
    ''' place. Carrega_Grid_Itens_Vinculados fills ed_Item_Vinculado, so it has to run first.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            If Not IsNumeric(ed_Item_Vinculado.Text) Then Exit Sub

            Dim PosicaoAux As String
            Dim ds As New DataSet

            Dim bs As New BindingSource
            ' Shows only the service items of the current order and linked item, in CD_ITEM order.
            Dim Comando As String = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS_SERVICO WHERE (CD_ORDEM = " & CLng(ed_Ordem.Text) & ") AND (CD_ITEM_VINCULADO = " & CLng(ed_Item_Vinculado.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            ' Loading_Inicia and Loading_Fim bracket the query. If an exception occurs,
            ' Loading_Fim is skipped and control goes straight to Trata_Erros.
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(Comando, ds, "SEL_ORDEM_SERVICO_ITENS_SERVICO", 0)

            bs.DataSource = ds
            ' The DataMember names the filled table, so the grid binds to its rows and not to the
            ' DataSet itself.
            bs.DataMember = ds.Tables("SEL_ORDEM_SERVICO_ITENS_SERVICO").TableName

            dgv_Detalhamento.DataSource = bs

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()

                ' Restores the row and scroll position saved in Linha_Atual and iTopRow. Both must
                ' be valid row indexes for the reloaded grid, because they are used directly.
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If

            Call Loading_Fim(False)

            PosicaoAux = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every linked item of the order into the upper grid. If none is chosen yet, it picks
    ''' the current row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens_Vinculados()
        Try
            Dim PosicaoAux As String
            Dim ds As New DataSet

            Dim bs As New BindingSource
            Dim Comando As String = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE (CD_ORDEM = " & CLng(ed_Ordem.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens - Vinculados."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(Comando, ds, "SEL_ORDEM_SERVICO_ITENS", 0)

            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_ORDEM_SERVICO_ITENS").TableName

            dgv_Produtos_Vinculado.DataSource = bs

            If dgv_Produtos_Vinculado.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual_Vinculado > 0 Then
                dgv_Produtos_Vinculado.Rows(0).Selected = False
                dgv_Produtos_Vinculado.Rows(Linha_Atual_Vinculado).Selected = True
            End If

            Call Loading_Fim(False)

            PosicaoAux = String.Empty

            ' Only an empty ed_Item_Vinculado is filled from the current row, so a linked item the
            ' user chose earlier is kept.
            If Trim(ed_Item_Vinculado.Text) = "" Then
                If dgv_Produtos_Vinculado.RowCount > 0 Then
                    ed_Item_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_ITEM_VINCULADO").Value
                    ed_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("CD_MATERIAL_VINCULADO").Value
                    lbl_Produto_Vinculado.Text = dgv_Produtos_Vinculado.CurrentRow.Cells("DS_MATERIAL_VINCULADO").Value
                End If
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers every service item of the order, across all linked items, to 1..n in the existing
    ''' CD_ITEM order.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            'Reenumerar CD_ITEM SERVIÇO
            Dim CmdRefresh As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Comando As String

            With CmdRefresh
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Comando = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO WHERE (CD_ORDEM = " & CLng(ed_Ordem.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, CmdRefresh, Comando)

                Comando = String.Empty

                If .RecordCount > 0 Then
                    Dim Alterador_Item As Integer = 1

                    .MoveFirst()

                    ' Old numbers are read from the client-side snapshot opened above, so the
                    ' UPDATEs do not change what this loop walks. New numbers run 1..n in item
                    ' order.
                    Do Until .EOF
                        ' Each UPDATE matches on the old number. For example, items 2, 5 and 9
                        ' become 1, 2 and 3. Rows are read in ascending order, so with distinct
                        ' numbers of at least 1 each new number is no larger than the old one, and
                        ' no UPDATE matches a row that was already renumbered.
                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO SET CD_ITEM = " & Alterador_Item & " WHERE (CD_ORDEM = " & CLng(ed_Ordem.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Alterador_Item = Alterador_Item + 1

                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            CmdRefresh = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns off column generation so both grids keep only their designed columns, and centres the
    ''' linked-item header.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.AutoGenerateColumns = False

            dgv_Produtos_Vinculado.Columns("CD_ITEM_VINCULADO").HeaderCell.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Vinculado.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' State 1 is ADO's open state. Each shared recordset is closed only when it is open, and then
    ''' set to Nothing before Libera_Form gets the form.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_Servicos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbOrdem_ServicoItens.State = 1 Then TbOrdem_ServicoItens.Close()
            TbOrdem_ServicoItens = Nothing

            If TbOrdem_Servico_Total.State = 1 Then TbOrdem_Servico_Total.Close()
            TbOrdem_Servico_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the configured keys to form actions. Because Select Case True picks the first case that
    ''' matches, only one action runs per key press. Comparing Shift with 0 limits every action to
    ''' presses made without Shift.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Produtos_Servicos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case True
                Case e.KeyCode = Cd_Novo And e.Shift = 0 'Para Novo
                    ' Handled stays False, so the key still reaches the focused control after the
                    ' action runs.
                    e.Handled = False
                    Call Novo(0)

                    If txt_Produto.Enabled Then txt_Produto.Focus()

                Case e.KeyCode = Cd_Salvar And e.Shift = 0 'Para Gravar
                    e.Handled = False
                    Call Gravar(0)

                Case e.KeyCode = Cd_Imprimir And e.Shift = 0
                    e.Handled = False
                    Call Relatorio()

                Case e.KeyCode = Cd_Editar And e.Shift = 0 'Para Editar
                    e.Handled = False
                    Call Alterar()

                Case e.KeyCode = Cd_Excluir And e.Shift = 0 'Para Excluir
                    e.Handled = False
                    Call Excluir()

                Case e.KeyCode = Cd_Cancelar And e.Shift = 0 'Para Cancelar Cadastro
                    e.Handled = False

                    ' Focus moves to the product box before Cancelar runs.
                    If txt_Produto.Enabled Then txt_Produto.Focus()
                    Call Cancelar()

                Case e.KeyCode = Cd_InfoTab And e.Shift = 0
                    e.Handled = False
                    Call Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_ITENS_SERVICO", "SEL_ORDEM_SERVICO_ITENS_SERVICO")

                Case e.KeyCode = Cd_Sair And e.Shift = 0 'Para Sair
                    e.Handled = False
                    Call Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Produtos_Servicos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press goes to Enter_Tab together with this form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
