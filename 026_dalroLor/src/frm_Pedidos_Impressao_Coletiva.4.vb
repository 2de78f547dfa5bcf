' Lets the user filter orders for collective printing and print the selected ones. Each filter
' field has its own handlers: typed codes for wallet, payment method, salesperson and status are
' checked against the database through ADODB recordsets, and the matching description goes into a
' label; emission dates are validated and kept in order. Relatorio reads the rows selected in
' dgv_Pedidos to build the report formula, generates payments for those orders, and opens the
' chosen layout. Shared variables such as Ds_Formula_Relatorio, frm_Nome and Codigo_Pesquisado are
' set here before other forms are opened, so each one must be assigned before the call that shows
' the next form.
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores

Partial Public Class frm_Pedidos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    'Capturar Carteira
    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Each typed character is converted to its code, passed through Numeros, and replaced by
        ' the character whose code comes back, so this field's accepted keys are decided by
        ' Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the button, passing
            ' on this key event as the event argument.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' When the text equals the shared value txt_DescCampo, validation stops here, leaving
            ' the label and the error icon as they were.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then
                ' DoEvents lets the status bar repaint with the waiting message before the
                ' blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                System.Windows.Forms.Application.DoEvents()

                Dim rst_Consulta As New ADODB.Recordset
                rst_Consulta.ActiveConnection = CnBanco
                ' A client-side cursor is what makes RecordCount below return the real row count;
                ' a server-side forward-only cursor reports -1, and the not-found test would then
                ' never match.
                rst_Consulta.CursorLocation = CursorLocationEnum.adUseClient
                Dim comando_sql As String

                ' With validarFiliaisCarteiraPagamento set, the SQL comes from
                ' ValidarFiliaisCarteira instead of the plain query for an active wallet. CInt
                ' throws an OverflowException for a numeric text beyond the Integer range, such as
                ' 99999999999; the Catch below reports it, and e.Cancel stays False.
                If validarFiliaisCarteiraPagamento Then
                    comando_sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    comando_sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, rst_Consulta, comando_sql)

                comando_sql = String.Empty

                ' With no row found, the error icon is shown and e.Cancel keeps focus in the field
                ' until a valid code or a non-numeric text is entered.
                If rst_Consulta.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = rst_Consulta.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst_Consulta.Close()
                rst_Consulta = Nothing
            Else
                ' Non-numeric text, an empty field included, is not treated as an error: the
                ' description is cleared along with any earlier error icon.
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' frm_Nome is built from this form's name plus a field suffix, here giving
            ' "frm_Pedidos_Impressao_Coletiva_Carteira". It is set before the lookup form is
            ' opened, so that form can read which field made the request.
            frm_Nome = Me.Name + "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '====================================== RELATÓRIO ======================================
    Private Sub Relatorio(ByVal Comando As Long)
        Try
            ' An empty grid ends the method silently, before the settings form is opened and
            ' before the "nothing to print" message can be shown.
            If dgv_Pedidos.RowCount <= 0 Then Exit Sub

            Dim Pedido_Selecionado As Boolean = False

            Dim i As Integer = 0
            Ds_Formula_Relatorio = "" 'Faço porque o relatório trabalha com busca dinâmica da fórmula no Código.

            For i = 0 To dgv_Pedidos.RowCount - 1
                If dgv_Pedidos.Rows(i).Selected Then
                    If Ds_Formula_Relatorio = "" Then
                        ' The first selected order starts the formula and each later one is joined
                        ' with OR. For example, selected rows with codes 10 and 15 give
                        ' "{SEL_PEDIDOS.CD_PEDIDO} = 10 OR {SEL_PEDIDOS.CD_PEDIDO} = 15".
                        Ds_Formula_Relatorio = "{SEL_PEDIDOS.CD_PEDIDO} = " & dgv_Pedidos.Rows(i).Cells(0).Value
                    Else
                        Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SEL_PEDIDOS.CD_PEDIDO} = " & dgv_Pedidos.Rows(i).Cells(0).Value
                    End If

                    ' Payment generation runs for each selected order while the formula is built,
                    ' so it runs before the report opens, even if the user then leaves the
                    ' settings form. Errors are caught inside GerarPagamentoAutomaticamente, so
                    ' one failing order does not stop the loop.
                    GerarPagamentoAutomaticamente(dgv_Pedidos.Rows(i).Cells("CD_PEDIDO").Value)
                End If
            Next

            ' This pass only records whether at least one row is selected, which decides between
            ' opening the report and showing the warning.
            For i = 0 To dgv_Pedidos.RowCount - 1
                If dgv_Pedidos.Rows(i).Selected Then
                    Pedido_Selecionado = True
                End If
            Next

            If Pedido_Selecionado Then
                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                System.Windows.Forms.Application.DoEvents()
                ' The print settings form is opened before Centra_Relatorio is called, and
                ' Ds_Formula_Relatorio is already filled by then.
                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                Select Case Comando

                    Case 1
                        Call Centra_Relatorio("rel_Pedido_Agrupado.lay", "PEDIDOS.", "Relatório de Pedidos", Nothing, "", 0)

                    Case 2
                        Call Centra_Relatorio("rel_Pedido_Agrupado_Mod2.lay", "PEDIDOS.", "Relatório de Pedidos - Modelo 2", Nothing, "", 0)

                    Case 3
                        Call Centra_Relatorio("rel_Pedido_Agrupado_Mod3.lay", "PEDIDOS.", "Relatório de Pedidos - Modelo 3", Nothing, "", 0)

                End Select

            Else
                ' This message shows when the grid has rows but none are selected.
                MsgBox("Nenhum Pedido a Imprimir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub GerarPagamentoAutomaticamente(codigoPedido As Integer)
        Try
            ' The order origin is the fixed value 3, cast to Faturamento.OrigemPagamento below,
            ' and the payment type is always TipoPagamento.Acerto.
            Dim codigoOrigemPedido As Integer = 3
            Dim codigoTipoPagamentoAcerto As Integer = TipoPagamento.Acerto

            ' The service is built for one order code. Relatorio passes the grid cell's value,
            ' which is converted to Integer on the call.
            Dim pagamentoLancamentoServico As New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(CType(codigoOrigemPedido, Faturamento.OrigemPagamento), CType(codigoTipoPagamentoAcerto, Faturamento.Enumeradores.TipoPagamento), codigoPedido)

            ' The payment is generated first and its installments afterwards, both on the same
            ' service instance. An exception in either step is shown through Trata_Erros and is
            ' not passed back to Relatorio.
            pagamentoLancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)
            pagamentoLancamentoServico.GerarParcelasAutomaticamente()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' SendKeys sends the key named by Busca_Descricao_Tecla for Cd_Sair. The braces are
            ' the SendKeys syntax for a named key, so a description like ESC is sent as {ESC}.
            Call SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '====================================== SELEÇÃO DE PEDIDOS ======================================
    Private Sub btn_Todos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            Dim i As Integer = 0
            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Pedidos."
            System.Windows.Forms.Application.DoEvents()

            ' Selecting rows here is what Relatorio later reads, so "all" means every row in the
            ' grid at that moment.
            For i = 0 To dgv_Pedidos.RowCount - 1
                dgv_Pedidos.Rows(i).Selected = True
            Next

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            Dim i As Integer = 0
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Pedidos."
            System.Windows.Forms.Application.DoEvents()

            ' Clearing every row selection means a later print shows the "nothing to print"
            ' warning.
            For i = 0 To dgv_Pedidos.RowCount - 1
                dgv_Pedidos.Rows(i).Selected = False
            Next

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_Emissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial_Emissao.GotFocus
        Call ComFocus(Me, txt_DtInicial_Emissao, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_Emissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial_Emissao.LostFocus
        Call SemFocus(Me, txt_DtInicial_Emissao, 1)
    End Sub

    Private Sub txt_DtInicial_Emissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Emissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial_Emissao.Validating
        Try
            If Trim(txt_DtInicial_Emissao.Text) <> "" Then
                ' When Format_Data rejects the date, e.Cancel keeps focus in the field and the
                ' final date is left as it was.
                If Format_Data(txt_DtInicial_Emissao, txt_DtInicial_Emissao.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' A valid start date is copied into the end date, so entering only the start
                    ' date filters a single day.
                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
                End If
            Else
                ' Clearing the start date also clears the end date.
                txt_DtFinal_Emissao.Text = ""
            End If

            ' Both error icons are cleared, which also removes an end-before-start error raised
            ' earlier on the end date.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_Emissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal_Emissao.GotFocus
        Call ComFocus(Me, txt_DtFinal_Emissao, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal_Emissao.LostFocus
        Call SemFocus(Me, txt_DtFinal_Emissao, 1)
    End Sub

    Private Sub txt_DtFinal_Emissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Emissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal_Emissao.Validating
        Try
            If Trim(txt_DtFinal_Emissao.Text) <> "" Then
                If Format_Data(txt_DtFinal_Emissao, txt_DtFinal_Emissao.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                ElseIf IsDate(txt_DtInicial_Emissao.Text) AndAlso CDate(txt_DtFinal_Emissao.Text) < CDate(txt_DtInicial_Emissao.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank end date takes the start date's text, which is also blank when no start
                ' date was entered.
                If Not IsDate(txt_DtFinal_Emissao.Text) Then
                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_FrPagto_Click(sender, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            ' Same flow as the wallet field: the shared txt_DescCampo value skips validation, a
            ' numeric code is looked up, and non-numeric text clears the label and error.
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                System.Windows.Forms.Application.DoEvents()

                Dim rst_Consulta As New ADODB.Recordset
                rst_Consulta.ActiveConnection = CnBanco
                rst_Consulta.CursorLocation = CursorLocationEnum.adUseClient
                Dim comando_sql As String

                ' The flag validarFiliaisCarteiraPagamento also switches the payment-method query
                ' to the SQL built by ValidarFiliaisFormaPagamento. The same CInt overflow case
                ' applies as for the wallet.
                If validarFiliaisCarteiraPagamento Then
                    comando_sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    comando_sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, rst_Consulta, comando_sql)

                comando_sql = String.Empty

                ' RecordCount is reliable here because of the client-side cursor set above.
                If rst_Consulta.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = rst_Consulta.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst_Consulta.Close()
                rst_Consulta = Nothing
            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name + "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        ' frm_Nome is set to "CHAMOU_CADASTRO" before the registration form opens.
        frm_Nome = "CHAMOU_CADASTRO"

        ' Codigo_Pesquisado is set only for a numeric code; otherwise it keeps whatever value it
        ' had before.
        If IsNumeric(txt_FrPagto.Text) Then
            Codigo_Pesquisado = CLng(txt_FrPagto.Text)
        End If

        ' The payment-method registration form is opened as an MDI child of frm_Principal.
        Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                System.Windows.Forms.Application.DoEvents()

                Dim Comando_SQL As String
                Dim rst_Consulta As New ADODB.Recordset
                rst_Consulta.ActiveConnection = CnBanco
                rst_Consulta.CursorLocation = CursorLocationEnum.adUseClient

                ' The salesperson query limits rows to entities with X_VENDEDOR = 1 and appends
                ' the filter text returned by Get_Filtro_Entidade_Filial for this form.
                Comando_SQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, rst_Consulta, Comando_SQL)

                Comando_SQL = String.Empty

                ' A code with no matching salesperson sets e.Cancel, keeping focus in the field.
                If rst_Consulta.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Vendedor.Text = rst_Consulta.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst_Consulta.Close()
                rst_Consulta = Nothing
            Else
                ' Non-numeric text clears only the label; unlike the other fields, the error icon
                ' is not reset here.
                lbl_Vendedor.Text = ""
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            frm_Nome = Me.Name + "_Vendedor"
            ' The shared entity lookup form gets its title set before it is shown, so the same
            ' form can be labelled for salespeople.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status.GotFocus
        Call ComFocus(Me, txt_Status, "Código do Status.", 0)
    End Sub

    Private Sub txt_Status_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status.LostFocus
        Call SemFocus(Me, txt_Status, 1)
    End Sub

    Private Sub txt_Status_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Status.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Status_Click(sender, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Status.Validating
        Try
            If txt_Status.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                System.Windows.Forms.Application.DoEvents()

                Dim Comando_SQL As String
                Dim rst_Consulta As New ADODB.Recordset
                rst_Consulta.ActiveConnection = CnBanco
                rst_Consulta.CursorLocation = CursorLocationEnum.adUseClient

                ' The status lookup has no active-flag or branch condition, so any code present in
                ' TBL_STATUS_GLOBAL is accepted.
                Comando_SQL = "SELECT DS_STATUS FROM DBO.TBL_STATUS_GLOBAL WHERE CD_STATUS = " & txt_Status.Text

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, rst_Consulta, Comando_SQL)

                Comando_SQL = String.Empty

                ' A missing status sets e.Cancel and shows the error icon.
                If rst_Consulta.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Status.Text = rst_Consulta.Fields("DS_STATUS").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst_Consulta.Close()
                rst_Consulta = Nothing
            Else
                ' Non-numeric text clears the status description and its error icon.
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
