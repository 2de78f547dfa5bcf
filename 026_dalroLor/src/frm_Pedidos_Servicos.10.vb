' Handles input, lookup and validation events for the service-item fields of an order form. It
' also covers item deletion, commission detail, automatic payment generation and the
' minimum-sale-price check. Most Validating handlers return early when the field text equals
' Variaveis.txt_DescCampo. Several flows set that shared value or other Variaveis members before
' opening a modal form, then read them back once it closes. Lookup links and the price-table
' button call a field's Validating handler directly with a new CancelEventArgs, so the field is
' revalidated without waiting for focus to leave it.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

    Private Sub txt_AliquotaIRRF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaIRRF.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo skips the work; otherwise Formata_Campos is
            ' run.
            If txt_AliquotaIRRF.Text = Variaveis.txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AliquotaCSLL_GotFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaCSLL.GotFocus
        Call ComFocus(Me, txt_AliquotaCSLL, "Aliquota de CSLL.", 0)
    End Sub

    Private Sub txt_AliquotaCSLL_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaCSLL.KeyPress
        ' Each key goes through NumerosD along with the current text, and the character it returns
        ' replaces the typed one. The text is read through Me.ActiveControl, which is this box
        ' while it has focus.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaCSLL_LostFocus(sender As Object, e As System.EventArgs) Handles txt_AliquotaCSLL.LostFocus
        Call SemFocus(Me, txt_AliquotaCSLL, 1)
    End Sub

    Private Sub txt_AliquotaCSLL_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaCSLL.Validating
        Try
            If txt_AliquotaCSLL.Text = Variaveis.txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_Servicos modally with the shared Variaveis marking this form as the caller. A
    ''' numeric code in the box is passed as Codigo_Pesquisado; otherwise whatever value that
    ''' variable already held is left in place.
    ''' </summary>
    Private Sub lkb_Servico_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Servico.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name
        If IsNumeric(txt_Servico.Text) Then Variaveis.Codigo_Pesquisado = txt_Servico.Text
        ' The current error text is saved before the modal form opens so it can be put back if the
        ' field comes back unchanged.
        Variaveis.txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Servico))
        Call CentraMDIFilho_Modal(frm_Servicos)
        ' Text still equal to txt_DescCampo means nothing new was picked, so the saved error is
        ' restored and no revalidation happens.
        If txt_Servico.Text = Variaveis.txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, Variaveis.txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Servico.Text) Then
            ' A numeric code runs the Validating handler directly so dependent fields are
            ' refreshed, and then focus returns to the box.
            Dim X_Cancel As New System.ComponentModel.CancelEventArgs : Call txt_Servico_Validating(Me, X_Cancel) : txt_Servico.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the service link, applied to frm_CME and txt_CME.
    ''' </summary>
    Private Sub lkb_CME_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_CME.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name
        If IsNumeric(txt_CME.Text) Then Variaveis.Codigo_Pesquisado = txt_CME.Text
        Variaveis.txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_CME))
        Call CentraMDIFilho_Modal(frm_CME)
        If txt_CME.Text = Variaveis.txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, Variaveis.txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_CME.Text) Then
            Dim X_Cancel As New System.ComponentModel.CancelEventArgs : Call txt_CME_Validating(Me, X_Cancel) : txt_CME.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same flow again, applied to frm_Vendedor and txt_Vendedor.
    ''' </summary>
    Private Sub lkb_Vendedor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name
        If IsNumeric(txt_Vendedor.Text) Then Variaveis.Codigo_Pesquisado = txt_Vendedor.Text
        Variaveis.txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Vendedor))
        Call CentraMDIFilho_Modal(frm_Vendedor)
        If txt_Vendedor.Text = Variaveis.txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, Variaveis.txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Vendedor.Text) Then
            Dim X_Cancel As New System.ComponentModel.CancelEventArgs : Call txt_Vendedor_Validating(Me, X_Cancel) : txt_Vendedor.Focus()
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        Dim XFrm As Form
        ' The change-log search opens only when lbl_ID holds a number; frm_Nome is set to this
        ' form's name first.
        If IsNumeric(lbl_ID.Text) Then
            Variaveis.frm_Nome = Me.Name : XFrm = frm_PesqLog_Alteracoes : Call Centra_Pesquisa(XFrm, "", False, False)
        End If
    End Sub

    Private Sub btn_TabelaPreco_Click(sender As System.Object, e As System.EventArgs) Handles btn_TabelaPreco.Click
        Dim XFrm As Form
        Dim X_Cancel As System.ComponentModel.CancelEventArgs
        Dim X_VlUnitario As String : Dim X_TabelaPreco As String
        Try
            ' The unit price is captured before the lookup so a change made by the price-table
            ' search can be detected. Without a numeric service code nothing happens.
            X_VlUnitario = txt_VlUnitario.Text : If Not IsNumeric(txt_Servico.Text) Then Exit Sub
            Variaveis.frm_Nome = Me.Name : XFrm = frm_PesqTabela_Precos_Itens : Call Centra_Pesquisa(XFrm, "frm_Tabela_Precos_Itens", False, False)
            ' Runs only when the lookup changed the price. txt_DescCampo is set to the old price
            ' so the Validating handler treats the new text as changed, and the price-table label
            ' read after the lookup is written back afterwards. Example: 10.00 becomes 12.50 from
            ' the table, DescCampo becomes "10.00", validation runs on 12.50, and the label is
            ' restored.
            If X_VlUnitario <> txt_VlUnitario.Text Then
                X_TabelaPreco = "" : If IsNumeric(lbl_Tabela_Preco.Text) Then X_TabelaPreco = lbl_Tabela_Preco.Text
                Variaveis.txt_DescCampo = X_VlUnitario : X_Cancel = New System.ComponentModel.CancelEventArgs : Call txt_VlUnitario_Validating(Me, X_Cancel) : If IsNumeric(X_TabelaPreco) Then lbl_Tabela_Preco.Text = X_TabelaPreco
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is no numeric service, when the minimum check passes, or when a
    ''' below-minimum price has both authorization and a reason. Otherwise it returns False. A
    ''' caught exception also yields False, because the function then ends without a Return and
    ''' gives the Boolean default.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda() As Boolean
        Try
            Call Formata_Campos()
            If Not IsNumeric(txt_Servico.Text) Then Return True
            ' The check receives the service, unit price and price table, plus the carteira and
            ' payment-form values read from frm_Pedidos. CDbl on a non-numeric price throws and
            ' lands in the Catch.
            If Not Verifica_Valor_Minimo(txt_Servico.Text, CDbl(txt_VlUnitario.Text), lbl_Tabela_Preco.Text, frm_Pedidos.txt_Carteira.Text, frm_Pedidos.txt_FrPagto.Text, False, 0, True) Then
                ' The authorization form is opened with a caller tag ending in
                ' "_Valor_Minimo_Venda", and its outcome is read back from
                ' Variaveis.X_Autorizou_Credito.
                Variaveis.frm_Chamou = Me.Name & "_Valor_Minimo_Venda" : Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                If Not Variaveis.X_Autorizou_Credito Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft) Else Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                ' The reason field is shown whenever the check fails, even when authorization was
                ' granted, and it receives focus.
                txt_Motivo_VlUnitario.Visible = True : lab_Motivo_VlUnitario.Visible = True
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft) Else Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                If txt_Motivo_VlUnitario.Visible Then txt_Motivo_VlUnitario.Focus()
                ' Acceptance needs both authorization and a non-blank reason. Missing either
                ' returns False and leaves X_Autorizou_Credito unchanged.
                If Not Variaveis.X_Autorizou_Credito Or Trim(txt_Motivo_VlUnitario.Text) = "" Then Return False
            Else
                ' A price that passes the check clears and hides the reason field and removes both
                ' error icons.
                txt_Motivo_VlUnitario.Text = "" : txt_Motivo_VlUnitario.Visible = False : lab_Motivo_VlUnitario.Visible = False
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft) : Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' The flag is cleared before returning True so a later check cannot reuse this
            ' authorization.
            Variaveis.X_Autorizou_Credito = False : Return True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub txt_Motivo_VlUnitario_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        Call ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        Call SemFocus(Me, txt_Motivo_VlUnitario, 1)
    End Sub

    Private Sub txt_Motivo_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating
        If txt_Motivo_VlUnitario.Text = Variaveis.txt_DescCampo Then Exit Sub
        ' Blank or whitespace-only text marks the reason as required, and any other text clears
        ' the error. This handler never cancels the focus change.
        If Trim(txt_Motivo_VlUnitario.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft) Else Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub txt_obra_GotFocus(sender As Object, e As System.EventArgs) Handles txt_obra.GotFocus
        Call ComFocus(Me, txt_obra, "Código da Obra.", 0)
    End Sub

    Private Sub txt_obra_LostFocus(sender As Object, e As System.EventArgs) Handles txt_obra.LostFocus
        Call SemFocus(Me, txt_obra, 1)
    End Sub

    Private Sub txt_obra_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_obra.KeyPress
        ' Keys pass through Numeros, and the character it returns replaces the typed one.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_obra_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_obra.KeyDown
        Try
            ' The configured search key, Variaveis.Cd_Campo_Pesq, opens the same search as the
            ' button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_obra_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the obra description for a numeric code. A code with no row sets an error and cancels
    ''' validation so focus stays in the box. Non-numeric or empty text just clears the label and
    ''' the error.
    ''' </summary>
    Private Sub txt_obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_obra.Validating
        Dim RecAux As Recordset = Nothing
        Try
            Dim X_Sql As String = ""
            If txt_obra.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra." : Application.DoEvents()
                ' CursorLocation 3 is the ADO client-side cursor, which lets RecordCount below
                ' report the actual row count.
                RecAux = New ADODB.Recordset : RecAux.ActiveConnection = CnBanco : RecAux.CursorLocation = 3
                ' CLng runs only after IsNumeric succeeded, so a whole number is concatenated into
                ' the query; a fractional value is rounded by CLng.
                X_Sql = "SELECT DS_OBRA FROM TBL_OBRAS WHERE CD_OBRA = " & CLng(txt_obra.Text) & " "
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecAux, X_Sql) : X_Sql = String.Empty
                If RecAux.RecordCount = 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True Else lbl_obra.Text = RecAux.Fields("DS_OBRA").Value : Call Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "", ErrorIconAlignment.MiddleLeft)
                RecAux.Close() : RecAux = Nothing
            Else
                lbl_obra.Text = "" : Call Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' The Finally passes RecAux to Fechar_Recordset on every path, including when an
            ' exception occurs between opening and closing.
            Fechar_Recordset(RecAux)
        End Try
    End Sub

    Private Sub btn_obra_Click(sender As Object, e As System.EventArgs) Handles btn_obra.Click
        Dim XFrm As Form
        Try
            ' The "_Obras" suffix on frm_Nome distinguishes this search from others this form
            ' opens through the shared frm_PesqPadrao.
            Variaveis.frm_Nome = Me.Name & "_Obras" : XFrm = frm_PesqPadrao : Call Centra_Pesquisa(XFrm, "frm_Obras", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' The click is turned into a keystroke of the configured delete key, so deletion runs
            ' through whatever handles that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            ' After the modal multiple-deletion form closes, the order's remaining items are
            ' renumbered in TBL_PEDIDOS_SERVICOS, but only when ed_Pedido parses as an Integer.
            ' The grid is reloaded after that so it shows the new numbering.
            Variaveis.frm_Nome = Me.Name : Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)
            Dim cdPedido As Integer
            If Integer.TryParse(ed_Pedido.Text, cdPedido) Then Call ReordenarCodigoItens("TBL_PEDIDOS_SERVICOS", String.Format("CD_PEDIDO = {0}", cdPedido))
            Call Carrega_Grid_Itens()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub GerarPagamentoAutomaticamente()
        Try
            ' Receivable payments for this order are generated through a
            ' PagamentoLancamentoServico kept in _lancamentoServico.
            _lancamentoServico = New PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, Convert.ToInt32(ed_Pedido.Text))
            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)
        Catch ex As ValorMinimoPermitidoParcelaExcecao
            Dim pedido = _pedidoServico.BuscarPedido(CInt(ed_Pedido.Text))
            If Not pedido Is Nothing Then _repositorioFaturamento.RemoverPagamentos(OrigemPagamento.Pedido, pedido.Codigo)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnComissao_Click(sender As System.Object, e As System.EventArgs) Handles btnComissao.Click
        ' Requires a service in the box. The commission form receives a document built from the
        ' order header and an item built from the current line.
        If txt_Servico.Text = "" Then Exit Sub
        Call Centra_Detalhamento(New FrmDetalhamentoComissaoPedidos(PopularNotaFiscal(), PopularNotaServico()), 1)
    End Sub

    Private Function PopularNotaFiscal() As Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal
        ' Maps order number, client, issue date and current user onto a NotaFiscal, taking the
        ' values straight from the form's text boxes.
        Return New Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal With
            {
                .Codigo = ed_Pedido.Text,
                .CodigoEntidade = ed_Cliente.Text,
                .DataEmissao = ed_DtEmissao.Text,
                .CodigoUsuario = Variaveis.Codigo_Usuario
            }
    End Function

    Private Function PopularNotaServico() As Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscalServicoItem
        ' Carries only the item number and service code of the line being edited.
        Return New Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscalServicoItem With
            {
                .CodigoItem = ed_Item.Text,
                .CodigoServico = txt_Servico.Text
            }
    End Function

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        Try
            ' Keeps the discount value in step with the percentage: 15% of a 200.00 total gives
            ' 30.00 in txt_VlDesconto. Above 100, both fields reset to 0 and focus returns to the
            ' percentage.
            If txt_PrDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft) : Formata_Campos()
            ' The text is compared to 100 by converting it to a number, so non-numeric text throws
            ' and is reported by the Catch.
            If txt_PrDesconto.Text > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title) : txt_PrDesconto.Text = 0 : txt_VlDesconto.Text = 0 : txt_PrDesconto.Focus() : Call Formata_Campos() : Return
            Else
                txt_VlDesconto.Text = Format(ed_VlTotal.Text * (txt_PrDesconto.Text / 100), "N2") : Call Formata_Campos()
            End If
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft) : Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft) : Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            ' Does the reverse of the percentage handler: a discount of 50 on a total of 200 sets
            ' the percentage to 25. A discount larger than the total resets both fields to 0.
            If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title) : txt_VlDesconto.Text = 0 : txt_PrDesconto.Text = 0 : txt_VlDesconto.Focus() : Call Formata_Campos() : Return
            Else
                ' A zero or negative total sets the percentage to 0 instead of dividing by it.
                If ed_VlTotal.Text > 0 Then txt_PrDesconto.Text = txt_VlDesconto.Text / ed_VlTotal.Text * 100 Else txt_PrDesconto.Text = 0
                Call Formata_Campos()
            End If
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft) : Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft) : Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
End Class
