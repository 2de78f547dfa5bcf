' Supports importing an electronic invoice as a purchase entry. It builds a payment from the
' stored purchase note and creates installments, then posts either a cash entry or accounts
' payable. It also consumes or blocks linked purchase orders and copies cost breakdowns from a
' single order onto the new entry. The remaining members resolve the default warehouse and
' accounting account and validate the txt_Carteira and txt_FrPagto fields against the database.
' Shared state lives in the form: _contexto is created on first use, and
' _listaCodigosOrdensCompra, _compraServico and txt_Ordem_Compra are read by several methods.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the payment from the stored note, generates installments through
    ''' GeracaoAutomaticaParcelasServico and saves them. It then picks the financial posting from
    ''' the payment form's TipoPagamento. codigoLancamento is narrowed with CInt, so a value above
    ''' Int32.MaxValue raises OverflowException before anything is saved.
    ''' </summary>
    Public Sub GerarParcelasEFinanceiroAutomaticamente(codigoLancamento As Long,
                                                       codigoFornecedor As Integer,
                                                       codigoCarteira As Integer)

        Dim pagamento As Pagamento = CriarPagamentoXmlImportacao(CInt(codigoLancamento))

        Dim _servico = New GeracaoAutomaticaParcelasServico(OrigemPagamento.NotaFiscalEntrada, pagamento, DBO.RepositorioBaseEmpresarial.ObterInstancia)

        Dim parcelas = _servico.GerarParcelas(0D)

        ' Saving runs even when the generated list is empty; only the financial posting below
        ' depends on the count.
        _servico.GravarParcelas(parcelas)

        ' With zero installments no cash entry or payable is created, so the note is left without
        ' financial records.
        If parcelas.Count > 0 Then
            ' Only the Vista type goes to the cash entry; every other payment type produces
            ' accounts payable.
            If (pagamento.TipoPagamento = BD.Enumeradores.TipoPagamento.Vista) Then

                frm_NotaFiscal_Entrada.Gera_Caixa(CInt(pagamento.CodigoLancamento), pagamento.CodigoFormaPagamento)
            Else

                ' The wallet and supplier come from the caller's arguments, not from
                ' pagamento.CodigoCarteira read off the note.
                frm_NotaFiscal_Entrada.Gera_Contas_APagar(CInt(pagamento.CodigoLancamento),
                                                          pagamento.CodigoFormaPagamento,
                                                          codigoCarteira,
                                                          codigoFornecedor,
                                                          True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills a Pagamento from the NotaCompra row whose Codigo equals codigoLancamento. The query is
    ''' repeated for each property. If no such row exists, FirstOrDefault yields Nothing and the
    ''' first property access throws NullReferenceException.
    ''' </summary>
    Private Function CriarPagamentoXmlImportacao(codigoLancamento As Integer) As Pagamento

        ' The context is resolved from the Ninject kernel only once; later calls reuse the same
        ' _contexto instance.
        If _contexto Is Nothing Then
            _contexto = IoC.Kernel.Get(Of BD.BancoContexto)()
        End If

        ' TipoPagamento is looked up in two hops: note, then its CodigoFormaPagamento, then the
        ' FormaPagamento row with that Codigo. CodigoMoeda is left as an empty Nullable.
        Dim pagamento As New Pagamento With {
            .CodigoCarteira = _contexto.BuscarTodosRegistros(Of BD.Tabelas.NotaCompra).FirstOrDefault(Function(x) x.Codigo = codigoLancamento).CodigoCarteira,
            .CodigoFormaPagamento = _contexto.BuscarTodosRegistros(Of BD.Tabelas.NotaCompra).FirstOrDefault(Function(x) x.Codigo = codigoLancamento).CodigoFormaPagamento,
            .CodigoLancamento = codigoLancamento,
            .CodigoMoeda = New Nullable(Of Integer)(),
            .CodigoUsuario = _contexto.BuscarTodosRegistros(Of BD.Tabelas.NotaCompra).FirstOrDefault(Function(x) x.Codigo = codigoLancamento).CodigoUsuario,
            .CodigoUsuarioAtualizou = _contexto.BuscarTodosRegistros(Of BD.Tabelas.NotaCompra).FirstOrDefault(Function(x) x.Codigo = codigoLancamento).CodigoUsuarioAtualizou,
            .DataAtualizacao = _contexto.BuscarTodosRegistros(Of BD.Tabelas.NotaCompra).FirstOrDefault(Function(x) x.Codigo = codigoLancamento).DataAtualizacao,
            .DataCadastro = _contexto.BuscarTodosRegistros(Of BD.Tabelas.NotaCompra).FirstOrDefault(Function(x) x.Codigo = codigoLancamento).DataCadastro,
            .UtilizouFormaPagamentoCabecalho = False,
            .Valor = _contexto.BuscarTodosRegistros(Of BD.Tabelas.NotaCompra).FirstOrDefault(Function(x) x.Codigo = codigoLancamento).Valor,
            .TipoPagamento = _contexto.BuscarTodosRegistros(Of BD.Tabelas.FormaPagamento).FirstOrDefault(Function(x) x.Codigo = _contexto.BuscarTodosRegistros(Of BD.Tabelas.NotaCompra).FirstOrDefault(Function(y) y.Codigo = codigoLancamento).CodigoFormaPagamento).TipoPagamento
            }

        Return pagamento
    End Function

    ''' <summary>
    ''' Has no declared return type, so it returns Object. It prefers the material's expense account
    ''' when the material exists and that account is set. Otherwise it returns the text typed in
    ''' txt_Conta_Contabil. For example, a material without an account and a box holding "3.1.2"
    ''' gives "3.1.2".
    ''' </summary>
    Private Function ObterContaContabilItem(codigoMaterial As String)
        Dim contaContabil As Material = MaterialRepositorio.BuscarMaterial(codigoMaterial)
        If contaContabil IsNot Nothing Then
            If contaContabil.CodigoContaContabilDespesa IsNot Nothing Then
                Return contaContabil.CodigoContaContabilDespesa
            End If
        End If

        ' When the box is empty, the result is the literal four-character string "NULL", not
        ' Nothing.
        Return IIf(Not String.IsNullOrEmpty(txt_Conta_Contabil.Text), txt_Conta_Contabil.Text, "NULL")
    End Function

    ''' <summary>
    ''' Consumes the selected purchase orders into the new entry note and does nothing when no order
    ''' codes were collected. The partial-consumption flag starts from the
    ''' X_Validar_Quantidade_Importar_XML_Ordem_Compra setting and is replaced by the user's answer
    ''' only on a partial import.
    ''' </summary>
    Private Sub ImportarOrdensCompra(codigoNotaEntrada As Integer,
                                     importacaoParcial As Boolean)

        If _listaCodigosOrdensCompra.Count > 0 Then

            Dim consumirItensParcialmente = X_Validar_Quantidade_Importar_XML_Ordem_Compra

            If importacaoParcial Then

                Dim strMsgParcial As StringBuilder = New StringBuilder()

                strMsgParcial.AppendLine($"Confirma Atualizar Status da Ordem de Compra [{txt_Ordem_Compra.Text}] como Importação Parcial?")
                strMsgParcial.AppendLine("[Não] - Status da Ordem de Compra como Finalizada.")
                strMsgParcial.AppendLine("[Sim] - Status da Ordem de Compra como Finalizado Parcialmente.")

                ' DefaultButton2 makes No the default, so pressing Enter marks the order as
                ' finalized (flag False); only an explicit Yes keeps partial consumption.
                consumirItensParcialmente = (MsgBox(strMsgParcial.ToString(), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes)

            End If

            _compraServico.ConsumirOrdensCompraEmNotasCompra(codigoNotaEntrada,
                                                             _listaCodigosOrdensCompra,
                                                             consumirItensParcialmente,
                                                             Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when at least one selected order item is already linked to another entry
    ''' note. In that case it lists those items, tells the user the import was cancelled and moves
    ''' focus to txt_Ordem_Compra. It returns False for an empty selection or when no links are
    ''' found.
    ''' </summary>
    Private Function VerificarOrdensVinculadas() As Boolean

        If _listaCodigosOrdensCompra.Count = 0 Then
            Return False
        End If

        Dim listaOrdensVinculadas As List(Of BD.Tabelas.Compras.OrdemCompraItemNotaFiscalEntrada) = _compraServico.ObterVinculadasOrdensCompraNotaCompra(_listaCodigosOrdensCompra)

        If listaOrdensVinculadas.Count = 0 Then
            Return False
        End If

        ' Always true here, because the zero case returned just above.
        If listaOrdensVinculadas.Count > 0 Then
            Dim ordensVinculadas = New StringBuilder()

            ordensVinculadas.AppendLine("Existe ordem de compra selecionada que está vínculada com outra nota de entrada:")
            ordensVinculadas.AppendLine("")
            ' Each linked item becomes one line showing due date, value with two decimals, cost
            ' configuration description and cost center description.
            listaOrdensVinculadas.ForEach(Sub(ocVinculada) ordensVinculadas.AppendLine($"- Venc.: {ocVinculada.DataVencimento.ToString()}, Valor: {ocVinculada.ValorItemOrdem.ToString("N2")}, C/Custo: {ocVinculada.ConfiguracaoTipoCustoRateio.Descricao}, Centro de Custo: {ocVinculada.CentroCusto.Descricao}"))

            ordensVinculadas.AppendLine("")
            ordensVinculadas.AppendLine("É necessecário processar a nota vinculada com a ordem antes de criar outro vínculo.")
            ordensVinculadas.AppendLine("")
            ordensVinculadas.AppendLine("Essa importação foi cancelada.")

            MsgBox(ordensVinculadas.ToString(), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            txt_Ordem_Compra.Select()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Despite the name, returns how many entry notes already carry this NFe key; any value above
    ''' zero means the invoice was imported before. Single quotes are doubled so a key containing an
    ''' apostrophe stays inside the SQL string literal.
    ''' </summary>
    Private Function ValidarNotaGeradaAnteriormente(chaveNfe As String) As Long
        Return Funcoes.Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA", $"NR_CHAVE_NFE = '{Replace(chaveNfe, "'", "''")}'")
    End Function

    ''' <summary>
    ''' Tries the material's default warehouse for the company and branch taken from the XML first,
    ''' then the global Cod_Almoxarifado_Padrao when it is numeric, and finally 0. Example: the
    ''' material lookup gives 0 and Cod_Almoxarifado_Padrao holds "5", so the result is 5.
    ''' </summary>
    Private Function ObterCodigoAlmoxarifadoPadrao(codigoProduto As Integer) As Integer
        Dim codigoAlmoxarifadoPadraoMaterial As Integer = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(codigoProduto, 0, cdEmpresaXML, cdFilialXML)
        If codigoAlmoxarifadoPadraoMaterial > 0 Then
            Return codigoAlmoxarifadoPadraoMaterial
        ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
            Return CInt(Cod_Almoxarifado_Padrao)
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Copies the cost breakdown rows of the single order typed in txt_Ordem_Compra onto the new
    ''' entry lancamento. It is skipped when that box is empty or when several orders are involved
    ''' (multiplaOc). Val turns the box text into a number, so leading digits are used and text with
    ''' no digits becomes 0.
    ''' </summary>
    Private Sub GerarDesdobramentoCustos(multiplaOc As Boolean, lancamento As Long)

        If txt_Ordem_Compra.Text.Equals("") OrElse multiplaOc Then
            Exit Sub
        End If

        Dim rst As New Recordset
        rst.ActiveConnection = ConexaoBd.CnBanco
        rst.CursorLocation = CursorLocationEnum.adUseClient
        Dim strSql As String = ""

        strSql = "Select * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & Val(txt_Ordem_Compra.Text) & ") And (CD_ORIGEM In (19,20))"
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst, strSql)
        strSql = String.Empty
        If rst.RecordCount > 0 Then
            Dim tipo As Integer = 0
            Dim form As String = String.Empty
            rst.MoveFirst()
            Do While Not rst.EOF
                ' Origin 19 rows are copied as type 1 under the header form name; every other row,
                ' origin 20 by the query filter, becomes type 13 under the items form name.
                If rst.Fields("CD_ORIGEM").Value = 19 Then
                    tipo = 1
                    form = "frm_NotaFiscal_Entrada"
                Else
                    tipo = 13
                    form = "frm_NotaFiscal_Entrada_Itens"
                End If
                ' INSERT ... SELECT re-reads the same view row by CD_ID and copies every other
                ' column unchanged. Only the lancamento, origin, item, form name and both user
                ' columns are replaced.
                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS (    CD_LANCAMENTO,         CD_ORIGEM,        CD_ITEM,                          DS_NOME_FORMULARIO,         CD_USUARIO,           CD_USUARIOAT,        CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA) Select" & vbTab & vbTab & vbTab & "                        " & lancamento & "," & tipo & "," & rst.Fields("CD_ITEM").Value & ",'" & form & "'," & Codigo_Usuario & "," & Codigo_Usuario & ",  CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE CD_ID = " &
                                               rst.Fields("CD_ID").Value)
                ' Lets the window repaint between inserts on long breakdowns.
                Application.DoEvents()
                rst.MoveNext()
            Loop
        End If
        rst.Close()
        rst = Nothing

    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus

        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus

        SemFocus(Me, txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress

        ' Every typed character is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try

            ' The configured search key opens the same lookup as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_Carteira_Click(sender, e)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty box shows the required-field error without cancelling, so focus may still leave.
    ''' The value equal to Variaveis.txt_DescCampo is accepted untouched. A numeric code is checked
    ''' against the database. If no row is found, e.Cancel keeps focus in the box; if a row is
    ''' found, the label shows DS_CARTEIRA and the error is cleared. Non-numeric text shows the
    ''' error but does not cancel.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try

            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."

                Application.DoEvents()

                Dim rst As New Recordset
                rst.ActiveConnection = ConexaoBd.CnBanco
                rst.CursorLocation = CursorLocationEnum.adUseClient
                Dim strSql As String

                ' With branch validation enabled, the SQL text comes from ValidarFiliaisCarteira
                ' instead of the plain query limited to active wallets (X_ATIVO = 1).
                If validarFiliaisCarteiraPagamento Then
                    strSql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    strSql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst, strSql)
                strSql = String.Empty

                If rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = rst.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on both outcomes; an exception before this point goes to
                ' Trata_Erros and the recordset is not closed there.
                rst.Close()
                rst = Nothing
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Records this form's name plus the "_Carteira" suffix in Variaveis.frm_Nome before opening
    ''' the shared search form on frm_Carteira.
    ''' </summary>
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Carteira"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus

        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus

        SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_FrPagto_Click(sender, e)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same rules as txt_Carteira_Validating, but against the payment-form table and
    ''' DS_FORMA_PAGAMENTO. A missing code cancels focus change, while empty or non-numeric text
    ''' only shows the error.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try

            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."

                Application.DoEvents()

                Dim rst As New Recordset
                rst.ActiveConnection = ConexaoBd.CnBanco
                rst.CursorLocation = CursorLocationEnum.adUseClient
                Dim strSql As String

                ' The same branch-validation switch used for the wallet decides between
                ' ValidarFiliaisFormaPagamento and the plain active-only query.
                If validarFiliaisCarteiraPagamento Then
                    strSql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    strSql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst, strSql)
                strSql = String.Empty

                If rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = rst.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                rst.Close()
                rst = Nothing
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the "_FrPagto" suffix so the shared search form is opened on frm_Forma_Pagamento for
    ''' this field.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_FrPagto"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
