' Looks up and shows, for the material selected in the search grid, its stock per branch, its
' warehouse stock, its sale value for each payment method and its customer price-table price, and
' handles the search box's keys and focus and the form's load and close. The search-grid results
' feed two loaders, PesquisarDadosEstoqueFilial and PesquisarDadosFormaPagamento, which fill
' dadosEstoqueFilial and Bs_VlVenda_Indice_FrPagto for every listed material in one query each.
' The per-row routines Get_Estoque and Get_Valor_Indice_Forma_Pagamento only filter those sources
' by the current row's CD_MATERIAL, so the matching loader must have run first. Get_Estoque then
' calls Get_Estoque_Total, which sums whatever rows the filter left in dgv_Estoque. Progress is
' reported through frm_Principal.st_Status, and Load creates the stock bitmaps that FormClosed
' disposes.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports ADODB
Imports System.Drawing.Printing

Partial Public Class frm_PesqMateriais_Gravar_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one query covering every material listed in dgv_Pesquisa, so the price indices of all
    ''' results come back in a single round trip instead of one query per row.
    ''' </summary>
    Private Function RetornarSqlPesquisaFormaPagamento() As String

        Dim sb As New Text.StringBuilder

        sb.AppendLine("SELECT CD_MATERIAL,")
        sb.AppendLine("       DS_MATERIAL,")
        sb.AppendLine("	   VL_VENDA,")
        sb.AppendLine("	   CD_FORMA_PAGAMENTO,")
        sb.AppendLine("	   DS_FORMA_PAGAMENTO,")
        sb.AppendLine("	   PR_INDICE_VENDA,")
        sb.AppendLine("	   VL_VENDA_CALCULADO")
        sb.AppendLine("FROM DBO.SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO ")
        ' Each grid row adds one OR term, and only rows with a non-zero index are kept; rows with
        ' codes 10 and 25 give "WHERE PR_INDICE_VENDA <> 0 AND ( CD_MATERIAL = 10 OR  CD_MATERIAL
        ' = 25)". The grid needs at least one row here, since joining no rows leaves the
        ' parentheses empty.
        sb.AppendLine($"WHERE PR_INDICE_VENDA <> 0 AND ({String.Join(" OR ", dgv_Pesquisa.Rows.Cast(Of Object).Select(Function(linha) CType(linha, DataGridViewRow)).Select(Function(linha) " CD_MATERIAL = " + linha.Cells("CD_MATERIAL").Value.ToString()))})")

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Loads the per-branch stock rows into a new DataSet and rebinds dadosEstoqueFilial to its
    ''' first table, which Get_Estoque later narrows to a single material by filter.
    ''' </summary>
    Private Sub PesquisarDadosEstoqueFilial()

        Dim tDS_Retorno As New DataSet()

        Procedures.Set_Data_Pesquisa(RetornarSqlPesquisaEstoque(), tDS_Retorno, "SEL_CONSULTA_ESTOQUE_KARDEX", 0)

        Me.dadosEstoqueFilial.DataSource = tDS_Retorno

        Me.dadosEstoqueFilial.DataMember = tDS_Retorno.Tables(0).TableName

    End Sub

    ''' <summary>
    ''' Loads the payment-method values for all searched materials, between Loading_Inicia and
    ''' Loading_Fim, so that Get_Valor_Indice_Forma_Pagamento can filter the result locally on each
    ''' row change.
    ''' </summary>
    Private Function PesquisarDadosFormaPagamento()

        Loading_Inicia(False)

        Dim tDS_Retorno As New DataSet()

        Set_Data_Pesquisa(Me.RetornarSqlPesquisaFormaPagamento(), tDS_Retorno, "SEL_MATERIAIS_VALOR_INDICE_FORMA_PAGAMENTO", 0)

        Me.Bs_VlVenda_Indice_FrPagto.DataSource = tDS_Retorno
        Me.Bs_VlVenda_Indice_FrPagto.DataMember = tDS_Retorno.Tables(0).TableName

        Loading_Fim(False)

    End Function

    ''' <summary>
    ''' Shows the stock of the current material per branch and orders it so that the session's
    ''' branch comes first, the /0001 branch second and the others after them in branch-code order.
    ''' </summary>
    Private Sub Get_Estoque()

        Try

            Dim tContador As Int64
            Dim i As Integer

            tContador = 1

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque do Material."
            Application.DoEvents()

            ' Narrows the source to the selected material; if dgv_Pesquisa has no current row, the
            ' exception goes to the catch below.
            Me.dadosEstoqueFilial.Filter = $"CD_MATERIAL = {Me.dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value}"

            Me.dgv_Estoque.DataSource = Me.dadosEstoqueFilial

            ' Ranking only happens with more than one row; a single row keeps whatever
            ' NR_INDICE_FILIAL it already had.
            If Me.dgv_Estoque.RowCount > 1 Then
                ' Sorting by CD_FILIAL first makes the counter below hand out 1, 2, 3… in
                ' branch-code order.
                Me.dadosEstoqueFilial.Sort = "CD_FILIAL ASC"
                For i = 0 To Me.dgv_Estoque.RowCount - 1
                    ' Ranks are written into NR_INDICE_FILIAL: -2 for the session branch, -1 for
                    ' rows whose CPF/CNPJ contains "/0001", and a running counter for the rest.
                    ' For branches 1 (session), 2 (/0001), 3 and 5 this gives -2, -1, 1, 2.
                    If Me.dgv_Estoque.Rows(i).Cells("CD_FILIAL").Value <> Codigo_Filial Then
                        If Me.dgv_Estoque.Rows(i).Cells("NR_CPFCNPJ_FILIAL").Value.ToString.IndexOf("/0001") >= 0 Then
                            Me.dgv_Estoque.Rows(i).Cells("NR_INDICE_FILIAL").Value = -1
                        Else
                            Me.dgv_Estoque.Rows(i).Cells("NR_INDICE_FILIAL").Value = tContador
                            tContador = tContador + 1
                        End If
                    Else
                        Me.dgv_Estoque.Rows(i).Cells("NR_INDICE_FILIAL").Value = -2
                    End If
                Next
                ' Re-sorting on the ranks puts the session branch at the top, then the /0001
                ' branch, then the numbered ones.
                Me.dadosEstoqueFilial.Sort = "NR_INDICE_FILIAL ASC"
            End If

            ' Must follow the filter and sort, since the totals are taken from the rows
            ' dgv_Estoque shows now.
            Me.Get_Estoque_Total()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Adds up each quantity column over the rows left visible in dgv_Estoque and writes the sums
    ''' to the total boxes; the Decimal accumulators start at zero, so an empty grid shows zeros.
    ''' </summary>
    Private Sub Get_Estoque_Total()

        Try

            Dim tOrcamento As Decimal
            Dim tTransferencia As Decimal
            Dim tRequisicao As Decimal
            Dim tEstoque As Decimal
            Dim tTotal As Decimal

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Total do Material."
            Application.DoEvents()

            For Each Linha As DataGridViewRow In Me.dgv_Estoque.Rows

                tOrcamento = tOrcamento + Linha.Cells("NR_QUANTIDADE_ORCAMENTO").Value
                tTransferencia = tTransferencia + Linha.Cells("NR_QUANTIDADE_TRANSFERENCIA").Value
                tRequisicao = tRequisicao + Linha.Cells("NR_QUANTIDADE_REQUISICAO").Value
                tEstoque = tEstoque + Linha.Cells("NR_ESTOQUE").Value
                tTotal = tTotal + Linha.Cells("NR_TOTAL").Value

            Next

            ' The "standard" format gives two decimals with group separators in the current
            ' culture, so 1234.5 shows as 1,234.50 under an English culture.
            Me.txtTotal.Text = Format(tTotal, "standard")
            ' The warehouse total is not summed here; it is always set to the literal "0,00".
            Me.txtTotalAlmoxarifado.Text = "0,00"
            Me.txtTotalEstoque.Text = Format(tEstoque, "standard")
            Me.txtTotalOrcamento.Text = Format(tOrcamento, "standard")
            Me.txtTotalTransferencia.Text = Format(tTransferencia, "standard")
            Me.txtTotalRequisicao.Text = Format(tRequisicao, "standard")

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the warehouse stock of the selected material for the session company and branch
    ''' straight from the database, on each call, and binds it to dgv_Almoxarifado.
    ''' </summary>
    Private Sub Get_Estoque_Almoxarifado()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Almoxarifado Material."
            Application.DoEvents()

            ' With no stock rows, the warehouse grid is emptied.
            If Me.dgv_Estoque.RowCount <= 0 Then
                Ds_Estoque_Almoxarifado.Clear()
                frm_Principal.st_Status.Text = "Pronto."
                Return
            End If

            ' For material 10, company 1 and branch 2 this gives "(CD_MATERIAL = 10) AND
            ' (CD_EMPRESA = 1) AND (CD_FILIAL = 2)", which is wrapped in one more pair of
            ' parentheses in the query.
            Dim tCodEmpresa As String = "(CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
            Dim tRs As New ADODB.Recordset
            Dim tSQL As String = String.Empty
            Dim tbs_Retorno As New BindingSource()

            ' Ds_Estoque_Almoxarifado is replaced by a new DataSet on each call, so the grid never
            ' holds rows from the last material.
            Ds_Estoque_Almoxarifado = New DataSet()

            Ds_Estoque_Almoxarifado.Clear()

            Procedures.Set_Data_Pesquisa("SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO WHERE (" + tCodEmpresa + ")", Ds_Estoque_Almoxarifado, "SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO", 0)

            ' A new local BindingSource is made per call and the grid is bound to it, so no filter
            ' from another source carries over.
            tbs_Retorno.DataSource = Ds_Estoque_Almoxarifado
            tbs_Retorno.DataMember = Ds_Estoque_Almoxarifado.Tables(0).TableName
            Me.dgv_Almoxarifado.DataSource = tbs_Retorno

            tSQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Finds the customer's price table and fills the ByRef outputs from its row for this material.
    ''' Outputs are only written when a row with a price above zero is found; otherwise they keep
    ''' the caller's values, and Cod_Tabela_Preco stays empty when the customer has no usable table.
    ''' Commission goes to Me.Pr_Comissao_Item, and Nr_Quantidade is only read.
    ''' </summary>
    Private Sub Get_Tabela_Preco(ByVal Cod_Produto As String, ByVal Cod_Cliente As String, ByVal Cod_FrPagto As String, ByVal Cod_Carteira As String, ByRef Vl_Unitario As String, ByRef Pr_Desconto As String, ByRef Vl_Desconto As String, ByRef Nr_Quantidade As String, ByRef Pr_Comissao As String)
        'Cod_Produto - Cod Produto
        'Cod_Cliente - Cod Cliente
        'Cod_FrPagto - Forma Pagto da Venda
        'Cod_Carteira - Carteira da Venda
        'Vl_Unitario - Valor Unitário do Produto pela Tabela
        'Pr_Desconto - Valor do Percentual de Desconto da Tabela
        'Vl_Desconto - Valor do Desconto do Produto pela Tabela ( Preço * Desconto (%) ) * Quantidade
        Dim Rs As ADODB.Recordset = Nothing
        Try

            'Variável para mostrar se não encontrou uma Tabela de Preço Válida.
            Me.Cod_Tabela_Preco = ""

            'Primeira Verificação
            If Not IsNumeric(Cod_Produto) Then Exit Sub
            ' The codes are put straight into the SQL text, so anything non-numeric ends the
            ' lookup here before any query or status message.
            If Not IsNumeric(Cod_Cliente) Then Exit Sub
            If Not IsNumeric(Cod_FrPagto) OrElse Not IsNumeric(Cod_Carteira) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            Application.DoEvents()

            Rs = New ADODB.Recordset
            Dim SQL As String

            With Rs
                .ActiveConnection = CnBanco
                ' A client-side cursor is what makes RecordCount give a real count in ADO, and the
                ' checks below rely on it.
                .CursorLocation = CursorLocationEnum.adUseClient

                'Verifica se a Cliente tem Tabela de Preço
                SQL = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " + Cod_Cliente
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, SQL)
                SQL = String.Empty
                'Este Cliente não está com Tabela de Preço.
                If .RecordCount > 0 Then
                    If Not IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        .Close()
                        SQL = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE CD_FILIAL = " + CStr(Variaveis.Codigo_Filial) + " AND CD_EMPRESA = " + CStr(Variaveis.Codigo_Empresa) + " AND CD_ENTIDADE = " + Cod_Cliente
                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, SQL)
                        SQL = String.Empty
                    End If
                End If
                ' Reads whichever of the two queries is open; a missing customer or no linked
                ' table leaves RecordCount at 0 and the outputs untouched.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        Dim Lngcod_tab_preco As Long
                        'Localiza o Preço no Fator Pagto do Produto
                        Lngcod_tab_preco = .Fields("CD_TABELA_PRECO").Value
                        Me.Cod_Tabela_Preco = .Fields("CD_TABELA_PRECO").Value
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                        Application.DoEvents()
                        .Close()
                        ' First tries an item price tied to this payment method or this portfolio;
                        ' either match is enough, and only the current record's fields are read.
                        SQL = "SELECT VL_UNITARIO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " + CStr(Lngcod_tab_preco) + " AND CD_MATERIAL = " + Cod_Produto + " AND (CD_FORMA_PAGAMENTO = " + Cod_FrPagto + " OR CD_CARTEIRA = " + Cod_Carteira + ")"
                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, SQL)
                        SQL = String.Empty
                        If .RecordCount > 0 Then
                            ' A price of zero or less leaves the outputs unchanged, and it does
                            ' not start the generic lookup, which runs only when no specific row
                            ' exists at all.
                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                Vl_Unitario = .Fields("VL_UNITARIO").Value
                                Pr_Desconto = .Fields("PR_DESCONTO").Value
                                If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                    Me.Pr_Comissao_Item = .Fields("PR_COMISSAO").Value
                                End If
                                If Pr_Desconto > 0 Then
                                    ' Discount is taken on the line total: price 12.50, quantity 4
                                    ' and 10 % give (12.5 × 4) × 0.10 = 5. With a zero discount,
                                    ' Vl_Desconto keeps its incoming value.
                                    Vl_Desconto = (CDbl(Vl_Unitario) * CDbl(Nr_Quantidade)) * (CDbl(Pr_Desconto) / 100)
                                End If
                            End If
                        Else
                            'Localiza o Preço no Item
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                            Application.DoEvents()
                            .Close()
                            ' Generic price: the table row for this material with neither payment
                            ' method nor portfolio set.
                            SQL = "SELECT VL_UNITARIO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " + CStr(Lngcod_tab_preco) + " AND CD_MATERIAL = " + Cod_Produto + " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"
                            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, SQL)
                            SQL = String.Empty
                            If .RecordCount > 0 Then
                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                    Vl_Unitario = .Fields("VL_UNITARIO").Value
                                    Pr_Desconto = .Fields("PR_DESCONTO").Value
                                    If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                        Me.Pr_Comissao_Item = .Fields("PR_COMISSAO").Value
                                    End If
                                    If Pr_Desconto > 0 Then
                                        Vl_Desconto = (CDbl(Vl_Unitario) * CDbl(Nr_Quantidade)) * (CDbl(Pr_Desconto) / 100)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Rs is closed and released on the normal path; the catch closes it through
                ' Fechar_Recordset if a step above fails.
                .Close()

                Rs = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Fechar_Recordset(Rs)
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' No query here: it only filters the rows PesquisarDadosFormaPagamento already loaded, down to
    ''' the current material, and binds them to the grid.
    ''' </summary>
    Private Sub Get_Valor_Indice_Forma_Pagamento()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Me.Bs_VlVenda_Indice_FrPagto.Filter = $"CD_MATERIAL = {Me.dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value}"

            Me.dgv_VlVenda_Indice_Pagamento.DataSource = Me.Bs_VlVenda_Indice_FrPagto

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.GotFocus
        Try
            Call ComFocus(Me, Me.txt_Texto, "", 0)

            ' Shows a hint matching the search field; any index other than 0 to 2 leaves the
            ' previous hint in place.
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    st_Pesquisa.Text = "Código do Produto."
                Case 1
                    st_Pesquisa.Text = "Nome do Produto."
                Case 2
                    st_Pesquisa.Text = "Código de Barras."
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqMateriais_Gravar_Itens_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' These are shared variables, so they are reset here to stop the next screen from
            ' reading this form's state. The bitmaps created in Load are disposed too.
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty
            frm_Chamou_Pesquisa = String.Empty
            X_Pesquisa_Nome_Digitado = False
            ' Null-conditional calls because Load may have failed before the bitmaps were created.
            img_Estoque_Green?.Dispose()
            img_Estoque_Yellow?.Dispose()
            img_Estoque_Red?.Dispose()
            img_Estoque_Green = Nothing
            img_Estoque_Yellow = Nothing
            img_Estoque_Red = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqMateriais_Gravar_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Ctrl+F12 calls Selecionar(True); any other Ctrl combination exits here, so it never
            ' reaches the save or search keys below.
            If e.Modifiers = Keys.Control Then
                If e.KeyCode = Keys.F12 Then
                    Selecionar(True)
                End If
                Exit Sub
            End If
            ' The configured save key, without Shift, does nothing while btn_Salvar is hidden.
            ' Otherwise it calls Selecionar(False), lets pending messages run, then returns focus
            ' to the search box for the next entry.
            If e.KeyCode = Variaveis.Cd_Salvar And Not e.Shift Then
                If Not btn_Salvar.Visible Then Exit Sub
                e.Handled = False
                Selecionar(False)
                Application.DoEvents()
                If txt_Texto.Enabled Then txt_Texto.Focus()
                Exit Sub
            End If
            If e.KeyCode = Variaveis.Cd_Pesquisar And Not e.Shift Then
                e.Handled = False
                Pesquisar(False)
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqMateriais_Gravar_Itens_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter (13) is marked handled so the character goes no further, since the search on
            ' Enter starts from txt_Texto_KeyDown; Esc (27) closes the form.
            Select Case Asc(e.KeyChar)
                'Tecla ENTER pressionada
                Case 13
                    e.Handled = True
                Case 27
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Call Pesquisar(False)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            ' Each typed character is replaced by what Funcoes.Numeros returns for the code field,
            ' or by what Funcoes.Letras returns for the other fields.
            Select Case cmb_Campos.SelectedIndex
                Case 0 'Campo Codigo Numerico
                    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else 'Campo Nome
                    e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Changing the match method re-runs the search right away, but only if something has
            ' been typed.
            If Trim(Me.txt_Texto.Text) <> "" Then
                Call Pesquisar(False)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try

            ' The method combo only applies to text fields, so it is turned off for the code
            ' field; the box is cleared on every field change so a value typed for one field is
            ' never searched in another.
            Select Case cmb_Campos.SelectedIndex
                Case 0 'Campo Codigo
                    Me.cmb_Metodo.Enabled = False
                Case Else 'Campo Nome
                    Me.cmb_Metodo.Enabled = True
            End Select
            Me.txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Texto.LostFocus
        ' Undoes the focus styling that ComFocus applied in txt_Texto_GotFocus.
        Call SemFocus(Me, Me.txt_Texto, 1)
    End Sub

    Private Sub frm_PesqMateriais_Gravar_Itens_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Alinha_Header()

            Call Carrega_Configuracoes_Filial()

            ' Bitmaps are built from streams embedded in the assembly and kept in fields until
            ' FormClosed disposes them.
            img_Estoque_Green = New Drawing.Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.green.png"))
            img_Estoque_Yellow = New Drawing.Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.yellow.png"))
            img_Estoque_Red = New Drawing.Bitmap(Funcoes.GetEmbeddedResourceStream("dalroLor.red.png"))

            Ds_Pesquisa.Clear()
            Cod_Item_Ocultar = ""

            Dim tDataSet As DataSet
            tDataSet = New DataSet
            tDataSet = Get_Configuracoes_Padrao_Sistema()

            ' If the system settings return no table or no row, X_Exibir_Estoque keeps whatever
            ' value it already had.
            If tDataSet.Tables.Count > 0 Then
                If tDataSet.Tables(0).Rows.Count > 0 Then
                    ' The setting is read as text and converted with CBool, so it must be a value
                    ' CBool accepts, such as "True", "False" or a number.
                    X_Exibir_Estoque = CBool(tDataSet.Tables(0).Rows(0).Item("X_EXIBIR_ESTOQUE_PESQUISA_MATERIAIS").ToString)
                End If
            End If

            If X_Exibir_Estoque Then
                pnl_Estoque.Visible = True
            Else
                pnl_Estoque.Visible = False
            End If

            ' The promotion columns stay in the grid's data but are hidden from the user.
            Me.dgv_Pesquisa.Columns("VL_PROMOCAO").Visible = False
            Me.dgv_Pesquisa.Columns("DT_PROMOCAO").Visible = False

            Ds_Estoque_Almoxarifado.Clear()

            Me.btn_MultiSelecao.Enabled = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
