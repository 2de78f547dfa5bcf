' Code for an order form covering four areas. It checks an order's saved items against the chosen
' portfolio and payment method, and opens the lot-control, tracking and agricultural-data screens.
' It manages the intermediary and paying-intermediary entity fields, and builds the order object
' used to validate the payment method. Most actions follow the same sequence: make sure the order
' exists (saving it if needed), record the calling form, open the secondary screen, then put the
' order code in Codigo_Pesquisado and call Localizar to reload it. Errors are caught locally and
' passed to Trata_Erros with the method name, so a failing handler never stops the form.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

#Region "Metodos"
    ''' <summary>
    ''' Returns True when at least one saved item has a material that X_Carteira_Autorizada_Material
    ''' rejects for txt_Carteira, so True means "blocked". For example, if only item 2 of a two-item
    ''' order is rejected, the notice lists item 2 and the function returns True. An unsaved order
    ''' (non-numeric lbl_Cod) or a caught exception falls through to the Boolean default, False.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Carteira() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function
            Dim Retorno As Boolean = False
            Dim Aviso As String = "Carteira não autorizada para materiais na lista." & vbCrLf

            ' Called before the item query, as in the other checks of this form.
            Busca_DataHora_Servidor(1)

            Dim Tb_Temp As New ADODB.Recordset
            Dim Sql As String = ""

            Application.DoEvents()
            With Tb_Temp
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount hold the real row count, so the count
                ' test below can be trusted.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  " & _
                      "FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Sql)
                Sql = ""
                If .RecordCount > 0 Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    While Not .EOF
                        If Not X_Carteira_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_Carteira.Text) Then
                            ' Each rejected item adds one line to the notice under the fixed
                            ' heading. The whole list is shown once, after the loop ends.
                            Aviso = Aviso + (" Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbCrLf)
                            Retorno = True
                        End If
                        .MoveNext()
                    End While
                End If
                .Close()
            End With

            Tb_Temp = Nothing

            If Retorno Then
                MsgBox(Aviso, MsgBoxStyle.Information, My.Application.Info.Title)
                ' Besides the message box, marks txt_Carteira with the error icon so the user sees
                ' which field to change.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Carteira não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)
            End If
            Return Retorno
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as the portfolio check, but tests each material against the payment
    ''' method in txt_FrPagto with X_Forma_Pagamento_Autorizada_Material. True means at least one
    ''' item is not allowed, and an unsaved order or an error yields False.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Fr_Pgto() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function
            Dim Retorno As Boolean = False
            Dim Aviso As String = "Forma de Pagamento não autorizada para materiais na lista." & vbCrLf

            Busca_DataHora_Servidor(1)

            Dim Tb_Temp As New ADODB.Recordset
            Dim Sql As String = ""

            Application.DoEvents()
            With Tb_Temp
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  " & _
                      "FROM  DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Sql)
                Sql = ""
                If .RecordCount > 0 Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    While Not .EOF
                        If Not X_Forma_Pagamento_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_FrPagto.Text) Then
                            ' Collects every rejected item into a single notice instead of
                            ' stopping at the first one.
                            Aviso = Aviso + (" Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbCrLf)
                            Retorno = True
                        End If
                        .MoveNext()
                    End While
                End If
                .Close()
            End With

            Tb_Temp = Nothing

            If Retorno Then
                MsgBox(Aviso, MsgBoxStyle.Information, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Forma de Pagamento não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)
            End If
            Return Retorno
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

#End Region

#Region " Controle de Lote "
    ''' <summary>
    ''' Handler for the lot screen's InsercaoLotesFinalizada event. It copies the reported flag into
    ''' LotesInformados.
    ''' </summary>
    Private Sub ObterLotesInseridos(LoteInserido As Boolean)
        LotesInformados = LoteInserido
    End Sub

    ''' <summary>
    ''' Opens lot control only for a saved order whose status is neither final (X_FINALIZACAO) nor
    ''' partial (X_PARCIAL) in TBL_STATUS_GLOBAL, and only when the company uses lot control. In
    ''' every case that gets past the status checks, the order is reloaded afterwards.
    ''' </summary>
    Private Sub btnClassificarLotes_Click(sender As Object, e As EventArgs) Handles btnClassificarLotes.Click
        Try
            If String.IsNullOrWhiteSpace(txt_Codigo.Text) Then Exit Sub
            'Verificação ao tentar abrir a tela de controle de lote, caso o status do pedido esteja na última etapa do processo não será possibilitado esta ação.
            If String.IsNullOrWhiteSpace(txt_Status.Text) Then Exit Sub
            ' Val turns a non-numeric status into 0, so the lookup still runs instead of throwing.
            If retornarValorConsulta(Of Boolean)(String.Format("SELECT X_FINALIZACAO FROM TBL_STATUS_GLOBAL WHERE CD_STATUS = {0}", Val(txt_Status.Text)), False, False) Then
                Exit Sub
            End If

            If retornarValorConsulta(Of Boolean)(String.Format("SELECT X_PARCIAL FROM TBL_STATUS_GLOBAL WHERE CD_STATUS = {0}", Val(txt_Status.Text)), False, False) Then
                Exit Sub
            End If

            If EmpresaUtilizaControleLote Then
                ' Removing the handler before adding it keeps exactly one subscription, so
                ' repeated clicks don't make ObterLotesInseridos run several times per event.
                RemoveHandler frm_Compras_Solicitacao_Transferencias_Controle_Lotes.InsercaoLotesFinalizada, AddressOf ObterLotesInseridos
                AddHandler frm_Compras_Solicitacao_Transferencias_Controle_Lotes.InsercaoLotesFinalizada, AddressOf ObterLotesInseridos

                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Compras_Solicitacao_Transferencias_Controle_Lotes)
            End If

            ' CLng throws if lbl_Cod is not numeric. This is caught below, and then Localizar is
            ' not called.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Tracking data applies only to orders found, by txt_Codigo, in either of the two order-origin
    ''' tables. Before the tracking screen opens, an unsaved order is saved, and an order being
    ''' edited may be saved after the user confirms.
    ''' </summary>
    Private Sub DadosRastreamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DadosRastreamentoToolStripMenuItem.Click
        'Validar se o pedido veio do ecommerce, através da tabela TBL_PEDIDO_BAIXADOS_MERCOS o campo CD_PEDIDO_EMPRESARIAL
        'será a segunda chave primaria do pedido, necessário que ele esteja gravado, inicialmente será feito  Sql para retornar se esta tabela tem o CD_PEDIDO_EMPRESARIAL
        If retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM TBL_PEDIDO_BAIXADOS_MERCOS WHERE CD_PEDIDO_EMPRESARIAL = {0}", Val(txt_Codigo.Text)), False, False) _
           OrElse retornarValorConsulta(Of Boolean)(String.Format("SELECT 1 FROM TBL_PEDIDOS_ECOMMERCE WHERE CD_PEDIDO = {0}", Val(txt_Codigo.Text)), False, False) Then
            ' Continues only when Set_Registro_Bloqueado returns False for this record.
            If Not Set_Registro_Bloqueado(True, 1, TbPedidos, Me) Then
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    ' If saving did not produce a code, stops here so the tracking screen never
                    ' opens without an order.
                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        ' A disabled edit button means the record is in edit mode, so the user is
                        ' asked whether to save pending changes first. This prompt appears only
                        ' when the user's permissions include X_ALTERAR.
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                                      My.Application.Info.Title) = vbYes Then Gravar(0)
                        End If
                    End If
                End If
                Centra_Detalhamento(frmPedidosDadosRastreio, 1)
                ' Reloads the order so changes made on the tracking screen show on this form.
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()
            End If
        End If
    End Sub

    ''' <summary>
    ''' True when the material is under federal arms control or uses serial-number control. An empty
    ''' code returns False. A non-numeric code or a lookup failure is handled by Trata_Erros, and
    ''' the function then returns the default, False.
    ''' </summary>
    Private Function ValidarProdutoControleArmamento(codigoMaterial As String) As Boolean
        Try
            If String.IsNullOrEmpty(codigoMaterial) Then
                Return False
            End If

            Dim material = _materialRepositorio.BuscarMaterial(CLng(codigoMaterial))
            Return material.ControleArmamento = Mivorio.Empresarial.Entities.Materiais.TipoControleArmamento.Federal OrElse material.UsarControleNumeroSerie

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Gets the serial numbers recorded for one order item. All three codes go through CInt, so a
    ''' non-numeric value ends in Trata_Erros and the function returns Nothing.
    ''' </summary>
    Private Function RetornarNumeroSerie(codigoLancamento As String, codigoMaterial As String, codigoItem As String) As List(Of Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos.PedidoItemNumeroSerie)
        Try
            Return _pedidoServico.ObterTodosNumeroSeriePedidoItem(CInt(codigoLancamento), CInt(codigoMaterial), CInt(codigoItem))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Builds an order entity from the on-screen totals to validate the payment method. It also
    ''' stores a new validation service in _lancamentoValidacoes, which is built with the Pedido
    ''' origin, while the returned parameters use PedidoFaturamento.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
        Dim ped As Mivorio.Empresarial.Entities.Pedido = New Mivorio.Empresarial.Entities.Pedido()
        ' Negative or non-numeric discount inputs become 0.
        ped.PercentualDesconto = CDec(If(IsNumeric(txt_PrDesconto.Text) AndAlso CDbl(txt_PrDesconto.Text) > 0, CDbl(txt_PrDesconto.Text), 0))
        ped.ValorDesconto = CDec(If(IsNumeric(txt_VlDesconto.Text) AndAlso CDbl(txt_VlDesconto.Text) > 0, CDbl(txt_VlDesconto.Text), 0))

        ' Falls back to the separate product and service discounts when no order discount was
        ' entered. For example, a product discount of 10 and a service discount of 5 give
        ' ValorDesconto 15; with a service discount of 0 the result is just the product discount.
        If (ped.ValorDesconto = 0 AndAlso (CDbl(ed_Vl_Desconto_Produtos.Text) > 0 Or CDbl(ed_Vl_Desconto_Servico.Text) > 0)) Then

            If CDec(ed_Vl_Desconto_Servico.Text) > 0 Then

                ped.ValorDesconto = CDbl(ed_Vl_Desconto_Produtos.Text) + CDbl(ed_Vl_Desconto_Servico.Text)

            Else

                ped.ValorDesconto = CDbl(ed_Vl_Desconto_Produtos.Text)

            End If

        End If

        ped.CodigoEntidade = CInt(If(IsNumeric(txt_Cliente.Text), txt_Cliente.Text, 0))
        ped.ValorMateriais = CDec(ed_VlProdutos.Text)
        ped.ValorServicos = CDec(ed_VlServicos.Text)
        ped.CodigoEmpresa = CInt(Codigo_Empresa)
        ped.CodigoFilial = CInt(Codigo_Filial)
        ' Convert.ToInt32 throws when txt_FrPagto is empty or non-numeric. Unlike the other
        ' fields, it is not guarded.
        ped.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)
        ped.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        _lancamentoValidacoes = New Mivorio.Empresarial.Negocios.Faturamento.LancamentoFormaPagamentoValidacoesServico(Repositorio, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido,
                                                                                                                      ped)

        Return New Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento() With {
            .Lancamento = ped,
            .OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.PedidoFaturamento,
            .CodigoUsuarioLogado = CInt(Codigo_Usuario),
            .Operacao = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.OperacaoLancamento.Inclusao}
    End Function

    ''' <summary>
    ''' Fills the delivery-address label for the client in txt_Cliente. The code box then shows
    ''' whatever Codigo_Pesquisado holds after the lookup, and stays empty when that value is zero
    ''' or less.
    ''' </summary>
    Private Sub btnEnderecoEntrega_Click(sender As Object, e As EventArgs) Handles btnEnderecoEntrega.Click
        Try
            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.BuscarDescricaoEnderecoEntrega(CInt(txt_Cliente.Text))
            'Foi solicitado que o código seja exibido quando o nome da entidade for selecionado
            txtEnderecoEntrega.Text = If(Codigo_Pesquisado > 0, Codigo_Pesquisado, "")
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtEnderecoEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txtEnderecoEntrega.Validating
        ' Validation runs only when a client is filled in, because the client code goes through
        ' CInt.
        If txt_Cliente.Text <> "" Then _funcoesGenericasEnderecoEntrega.ValidarEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, CInt(txt_Cliente.Text))
    End Sub

#Region "Intermediador"

    ''' <summary>
    ''' Opens the entity search and copies the selected code or codes into the intermediary field,
    ''' then shows the matching name.
    ''' </summary>
    Private Sub btnEntidadeIntermediador_Click(sender As Object, e As EventArgs) Handles btnEntidadeIntermediador.Click
        Try
            ChamarTelaPesquisaEntidades()

            ' In VB, comparing a String to Nothing with = is also True for an empty string, so a
            ' search that returns nothing exits here.
            If codigos_Pesquisados = Nothing Then Exit Sub

            txtEntidadeIntermediador.Text = codigos_Pesquisados
            If codigos_Pesquisados.Length > 0 Then BuscarNome(txtEntidadeIntermediador, lblEntidadeIntermediador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")

        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the name for a code typed in campoCodigo. A value containing ";" means several codes
    ''' were picked, so the label shows a fixed multiple-selection text and no lookup runs. When the
    ''' lookup reports success, the field's error provider gets an empty message.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String, campoPesquisa As String, campoPesquisaNome As String, Optional filtroAdicional As String = "")
        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
            Exit Sub
        End If

        If FuncoesPraticagem.BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisa, campoPesquisaNome, "", True, False) Then Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' Shows the shared entity search modally, listing only entities of the current Codigo_Filial.
    ''' The caller reads the chosen value from codigos_Pesquisados afterwards. Codigo_Pesquisado is
    ''' reset to 0 before the dialog opens.
    ''' </summary>
    Private Sub ChamarTelaPesquisaEntidades()
        frm_Nome = Me.Name

        Codigo_Pesquisado = 0

        Dim parametrosPesquisa As New ParametrosPesquisa()
        parametrosPesquisa.tituloFormulario = "Pesquisa de Entidades"

        parametrosPesquisa.AdicionarColunaGrid("Codigo", "CD_ENTIDADE", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Descrição", "DS_ENTIDADE", False, 1100, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_ENTIDADES"
        parametrosPesquisa.sqlPesquisa = String.Format("SELECT CD_ENTIDADE,DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_FILIAL = {0}", Codigo_Filial)

        Dim pesquisa As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        pesquisa.ShowDialog()
    End Sub

    Private Sub txtEntidadeIntermediador_Validating(sender As Object, e As CancelEventArgs) Handles txtEntidadeIntermediador.Validating
        RetornaDescricaoEntidadeIntermediador()
    End Sub

    ''' <summary>
    ''' An empty field clears the name label instead of running a lookup.
    ''' </summary>
    Private Sub RetornaDescricaoEntidadeIntermediador()
        Try
            If txtEntidadeIntermediador.Text.Length > 0 Then
                BuscarNome(txtEntidadeIntermediador, lblEntidadeIntermediador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
            Else
                lblEntidadeIntermediador.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtEntidadeIntermediador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEntidadeIntermediador.KeyPress
        ' Replaces the typed character with the one Numeros returns for its code, which filters
        ' what the field accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtEntidadeIntermediador_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEntidadeIntermediador.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same search as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnEntidadeIntermediador_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtEntidadeIntermediador_GotFocus(sender As Object, e As EventArgs) Handles txtEntidadeIntermediador.GotFocus
        ' ComFocus receives the hint text for the intermediary field, and SemFocus below is its
        ' counterpart on leaving.
        ComFocus(Me, txtEntidadeIntermediador, "Código do Intermediador.", 1)
    End Sub

    Private Sub txtEntidadeIntermediador_LostFocus(sender As Object, e As EventArgs) Handles txtEntidadeIntermediador.LostFocus
        SemFocus(Me, txtEntidadeIntermediador, 1)
    End Sub

    Private Sub txtIntermediadorPagador_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIntermediadorPagador.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnIntermediadorPagador_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same character filter as the intermediary field.
    ''' </summary>
    Private Sub txtIntermediadorPagador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIntermediadorPagador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtIntermediadorPagador_Validating(sender As Object, e As CancelEventArgs) Handles txtIntermediadorPagador.Validating
        RetornaDescricaoIntermediadorPagador()
    End Sub

    ''' <summary>
    ''' Same flow as the intermediary button, but it fills the paying-intermediary field and label.
    ''' </summary>
    Private Sub btnIntermediadorPagador_Click(sender As Object, e As EventArgs) Handles btnIntermediadorPagador.Click
        Try
            ChamarTelaPesquisaEntidades()

            If codigos_Pesquisados = Nothing Then Exit Sub

            txtIntermediadorPagador.Text = codigos_Pesquisados
            If codigos_Pesquisados.Length > 0 Then BuscarNome(txtIntermediadorPagador, lblIntermediadorPagador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")

        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same behavior as RetornaDescricaoEntidadeIntermediador, for the paying-intermediary field.
    ''' </summary>
    Private Sub RetornaDescricaoIntermediadorPagador()
        Try
            If txtIntermediadorPagador.Text.Length > 0 Then
                BuscarNome(txtIntermediadorPagador, lblIntermediadorPagador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
            Else
                lblIntermediadorPagador.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the agricultural-data screen after making sure the order is saved. It uses the same
    ''' save-or-ask sequence as the tracking menu, but without the origin and lock checks.
    ''' </summary>
    Private Sub InformacoesAgropecuariaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformacoesAgropecuariaToolStripMenuItem.Click
        Try

            If Not IsNumeric(lbl_Cod.Text) Then

                Gravar(0)

                ' Stops if saving did not produce an order code, since the screen needs a saved
                ' order.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then _
                            Gravar(0)
                    End If
                End If
            End If

            ' frm_Chamou is set before the detail screen opens, so that screen can tell which form
            ' called it.
            frm_Chamou = Me.Name

            Centra_Detalhamento(frm_Pedidos_Dados_Agropecuarios, 4)

            ' Reloads the order after the agricultural-data screen closes.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
