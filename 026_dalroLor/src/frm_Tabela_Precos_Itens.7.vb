' Handles the price-table item form's events. It checks a typed product code against
' DBO.SEL_MATERIAIS for the current branch, fills the description, unit, sale value and margin,
' and picks a cost using the mode chosen in frm_Tabela_Precos.cmb_Calculo. The unit price is then
' derived as cost plus margin percent. Toolbar buttons are turned into keystrokes with SendKeys,
' so each click acts as if the configured key were pressed. A bulk action rewrites every grid
' item's unit price from the material's current VL_VENDA in one batch, and the payment-method
' field is checked the same way as the product. All handlers share CnBanco, the Variaveis globals
' and frm_Principal's ErrorProvider and status bar.
Imports ADODB
Imports dalroLor.Procedures
Imports System.ComponentModel

Partial Public Class frm_Tabela_Precos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the product code when focus leaves it. An empty or non-numeric code shows an error
    ''' but does not set e.Cancel, so focus can still move. A numeric code with no matching material
    ''' cancels the move. A valid code fills the labels and prices and may recompute the unit price
    ''' from cost and margin.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try

            ' When the text equals Variaveis.txt_DescCampo, the handler returns before any check
            ' or query.
            If txt_Produto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Produto.Text = ""
                ' The reset value uses a comma decimal separator, matching the "0,00" format the
                ' form displays.
                txt_VlUnitario.Text = "0,00"
                lbl_Unidade.Text = ""

                Formata_Campos()
                Exit Sub
            End If

            If IsNumeric(txt_Produto.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                Dim Rc As New ADODB.Recordset
                Dim Sql As String = ""

                With Rc

                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount, which the check
                    ' below needs; server-side cursors can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Index 0 keeps only rows with X_SERVICO = 0, while any other index leaves
                    ' that column unfiltered. Both queries accept a material whose
                    ' CD_FILIAL_MATERIAL is null, equal to the branch, or lists it in a
                    ' semicolon-separated list. For branch 3, the values "3", "1;3", "3;5" and
                    ' "1;3;5" match, but "13" and "1;13" do not.
                    If frm_Tabela_Precos.cmb_Utilizar_Servicos.SelectedIndex = 0 Then
                        Sql = $"SELECT DS_MATERIAL, DS_ABREVIATURA, VL_VENDA, AL_IPI, NR_LUCRO_ESTIMADO, NR_MARGEM_SITUACAO_TRIBUTARIA, VL_CUSTO_FINAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = {txt_Produto.Text} AND (X_SERVICO = 0) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{Variaveis.Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '%;{Variaveis.Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '{Variaveis.Codigo_Filial};%' OR CD_FILIAL_MATERIAL LIKE '%;{Variaveis.Codigo_Filial};%')"
                    Else
                        Sql = $"SELECT DS_MATERIAL, DS_ABREVIATURA, VL_VENDA, AL_IPI, NR_LUCRO_ESTIMADO, NR_MARGEM_SITUACAO_TRIBUTARIA, VL_CUSTO_FINAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = {txt_Produto.Text} AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{Variaveis.Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '%;{Variaveis.Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '{Variaveis.Codigo_Filial};%' OR CD_FILIAL_MATERIAL LIKE '%;{Variaveis.Codigo_Filial};%')"
                    End If

                    ' Abrir_RecordSet receives this method's name, the form's name, the recordset
                    ' and the query; the recordset is opened on Rc, which the With block reads
                    ' next.
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , Rc, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the code field until a known material is
                        ' entered.
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                        ' VL_VENDA fills both the base and the unit value. The unit value stays at
                        ' the sale price unless the margin block below replaces it.
                        txt_VlBase_Tabela.Text = .Fields("VL_VENDA").Value
                        txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                        txt_VlMargem.Text = .Fields("NR_LUCRO_ESTIMADO").Value

                        ' Pr_IPI and Nr_Margem_ST are form-level fields, so these values outlive
                        ' this handler.
                        Pr_IPI = .Fields("AL_IPI").Value
                        Nr_Margem_ST = .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value
                        lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                        ' The calculation mode on the parent price-table form picks the cost
                        ' source. Case 3 reads VL_CUSTO_FINAL from the recordset already open
                        ' here. An index outside 0 to 3 leaves ed_VlCusto as it was.
                        Select Case frm_Tabela_Precos.cmb_Calculo.SelectedIndex
                            Case 0 ' Custo Médio EP
                                ed_VlCusto.Text = Busca_CustoMedio(txt_Produto.Text, Variaveis.Codigo_Filial)

                            Case 1 ' Custo de Reposição
                                ed_VlCusto.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_CUSTO_REPOSICAO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text)

                            Case 2 'Última Compra
                                ed_VlCusto.Text = Busca_Valor_Ultima_Compra(txt_Produto.Text, Variaveis.Codigo_Filial)

                            Case 3 ' Custo Final
                                ed_VlCusto.Text = .Fields("VL_CUSTO_FINAL").Value
                        End Select

                        ' The texts are converted to numbers implicitly. For cost 50 and margin 20
                        ' the price is 50 + 50 / 100 * 20 = 60. If either value is zero, the unit
                        ' price stays at VL_VENDA.
                        If txt_VlMargem.Text > 0 AndAlso ed_VlCusto.Text > 0 Then
                            txt_VlUnitario.Text = ed_VlCusto.Text + (ed_VlCusto.Text / 100 * txt_VlMargem.Text)
                            Provider_Erro(frm_Principal.ErrorProvider, txt_VlMargem, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If

                    ' The recordset is closed inside the With block before the reference is
                    ' dropped.
                    .Close()

                End With

                Rc = Nothing

            Else
                lbl_Produto.Text = ""
                lbl_Unidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the material search, then reacts to whatever txt_Produto and lbl_Produto hold once
    ''' Centra_Pesquisa returns. Variaveis.frm_Nome is set to this form's name before the search
    ''' opens.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As System.EventArgs) Handles btn_Produto.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")

            If txt_Produto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' A "SELEÇÃO MULTIPLA" label reloads the item grid and runs Cancelar, after which the
            ' single-product cost lookup below still runs on txt_Produto.
            If lbl_Produto.Text = "SELEÇÃO MULTIPLA" Then
                Carrega_Grid_Itens()
                Cancelar()
            End If

            If IsNumeric(txt_Produto.Text) = True Then
                ' Uses the same cost-source rule as the Validating handler. No recordset is open
                ' here, so case 3 reads VL_CUSTO_FINAL from TBL_MATERIAIS through
                ' Busca_Campo_Tabela.
                Select Case frm_Tabela_Precos.cmb_Calculo.SelectedIndex
                    Case 0 ' Custo Médio EP
                        ed_VlCusto.Text = Busca_CustoMedio(txt_Produto.Text, Variaveis.Codigo_Filial)

                    Case 1 ' Custo de Reposição
                        ed_VlCusto.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_CUSTO_REPOSICAO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text)

                    Case 2 'Última Compra
                        ed_VlCusto.Text = Busca_Valor_Ultima_Compra(txt_Produto.Text, Variaveis.Codigo_Filial)
                    Case 3 ' Custo Final
                        ed_VlCusto.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_CUSTO_FINAL", "TBL_MATERIAIS", $"CD_MATERIAL = {txt_Produto.Text}")
                End Select
            End If

            ' Runs even when the product code is not numeric, so it reuses whatever cost and
            ' margin the fields already hold.
            If txt_VlMargem.Text > 0 AndAlso ed_VlCusto.Text > 0 Then
                txt_VlUnitario.Text = ed_VlCusto.Text + (ed_VlCusto.Text / 100 * txt_VlMargem.Text)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlMargem, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its configured key wrapped in braces, the SendKeys syntax for
    ''' named keys. If Busca_Descricao_Tecla returns F2, the button sends "{F2}".
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' This button uses Variaveis.Cd_InfoTab as its key code.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnitario.GotFocus
        ComFocus(Me, txt_VlUnitario, "Informe o Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnitario.LostFocus
        SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' The typed key code and the active control's current text go to NumerosD, and the
        ' returned code replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_VlUnitario.KeyDown

        ' Enter formats the fields first, so Gravar(0) runs on formatted values, and only after
        ' the user confirms.
        If e.KeyCode = Keys.Enter Then
            Formata_Campos()

            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                Gravar(0)
            End If
        End If

    End Sub

    Private Sub txt_VlUnitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating
        Try

            If txt_VlUnitario.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric input becomes 0, so the numeric comparison below cannot fail on text.
            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0

            ' Only a positive price clears the error icon; a zero price leaves any existing error
            ' in place.
            If txt_VlUnitario.Text > 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            Formata_Campos()
            ' The visibility of the grid's NR_MARGEM_SITUACAO_TRIBUTARIA and AL_IPI columns is
            ' passed as two flags.
            ValidarDescontoAdicionalPromocional(dgv_Detalhamento.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible, dgv_Detalhamento.Columns("AL_IPI").Visible)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The search key opens the material search, just like clicking the search button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            ' The scroll position is read before the empty-grid check. It is restored after
            ' Localizar so the grid view returns to where the user double-clicked.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Localizar works from Variaveis.Codigo_Pesquisado. The row index is kept in
            ' Linha_Atual so the same row can be reselected afterwards.
            Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds every item's unit price from the material's current VL_VENDA. Each row is looked up
    ''' first, and all changes are then sent as one batch.
    ''' </summary>
    Private Sub btn_Atualizar_VlUnitario_Click(sender As Object, e As System.EventArgs) Handles btn_Atualizar_VlUnitario.Click

        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            If MsgBox("Confirma Atualizar Valores da Tabela de Preço?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valores de Venda Cadastro dos Produtos."
            Application.DoEvents()

            Dim Rc As New ADODB.Recordset
            ' iTotal is the last row index, so the loop covers rows 0 through RowCount - 1.
            Dim iTotal As Integer = dgv_Detalhamento.RowCount - 1
            Dim Sql As String
            Dim Sql_Atualiza As String = ""

            With Rc

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                For t = 0 To iTotal

                    ' State 1 is adStateOpen. The one recordset is closed before each new lookup
                    ' so it can be reused for every row.
                    If .State = 1 Then .Close()

                    Sql = "SELECT VL_VENDA FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & dgv_Detalhamento.Rows(t).Cells("CD_MATERIAL").Value

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , Rc, Sql)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' Each matching row adds one UPDATE line. The value passes through CDbl
                        ' and has its comma replaced by a period, so 12,5 becomes the SQL literal
                        ' 12.5. Rows whose material has no TBL_MATERIAIS record are skipped.
                        Sql_Atualiza = Sql_Atualiza & vbNewLine & "UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = " & Replace(CDbl(.Fields("VL_VENDA").Value), ",", ".") & " WHERE CD_TABELA_PRECO = " & ed_Tabela.Text & " AND CD_ITEM = " & dgv_Detalhamento.Rows(t).Cells("CD_ITEM").Value
                    End If
                Next

                ' If no row matched, nothing is executed and no success message appears. Otherwise
                ' the whole batch runs in one Execute call and the grid is reloaded.
                If Trim(Sql_Atualiza) <> "" Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores da Tabela de Preço."
                    Application.DoEvents()
                    CnBanco.Execute(Sql_Atualiza)
                    Carrega_Grid_Itens()

                    MsgBox("TABELA DE PREÇO ATUALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

                End If

                .Close()

            End With

            Rc = Nothing

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change history opens only when lbl_ID holds a number; otherwise the click does
        ' nothing.
        If IsNumeric(lbl_ID.Text) = True Then
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If

    End Sub

#Region "Forma de Pagamento"

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' The plain Numeros filter is used here, and unlike NumerosD it is not given the field's
        ' current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the payment-method code. Unlike the product, a non-numeric or empty code clears the
    ''' label and the error and lets focus move. A numeric code with no match cancels the move.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Rc As New ADODB.Recordset
                Dim Sql As String

                With Rc

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' When validarFiliaisCarteiraPagamento is set,
                    ' Funcoes.ValidarFiliaisFormaPagamento builds the query. Otherwise the fixed
                    ' query accepts only active methods with X_SOMENTE_VENDA = 1. Either query
                    ' must return DS_FORMA_PAGAMENTO, which is read below.
                    If validarFiliaisCarteiraPagamento Then
                        Sql = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                    Else
                        Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1 AND X_SOMENTE_VENDA = 1"
                    End If

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , Rc, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rc = Nothing
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' The "_FrPagto" suffix sets this caller name apart from the plain form name used by
            ' the product and history searches.
            Variaveis.frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

    Private Sub txt_VlMargem_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlMargem.GotFocus
        ComFocus(Me, txt_VlMargem, "Valor da Margem.", 0)
    End Sub

End Class
