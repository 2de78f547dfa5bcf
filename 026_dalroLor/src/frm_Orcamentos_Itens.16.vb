' Code-behind for the budget items form: it sets up the form, checks stock and lots before an item
' is saved, blocks discounts on promotional products, and rewrites an item's observation from a
' rule. The Load handler builds the repositories and services that every later method uses, and
' most of them share one database context taken from the IoC kernel. Stock checking goes from
' ValidarEstoque to ValidarInclusaoPorLote. When the requested quantity is above the stock of the
' chosen lot, the item can be split across other lots, with one automatic save for each lot.
' Errors are reported through Procedures.Trata_Erros and are not thrown again.
Imports System.Text
Imports Ninject
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios.Faturamento.GradeTributariaConsumidor
Imports Mivorio.Empresarial.Negocios.Faturamento.GradeTributariaRevendedor
Imports Mivorio.Empresarial.Negocios.Faturamento.Servicos

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    Private Sub frm_Orcamentos_Itens_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The tab order manager is created outside the Try, but its scheme is applied only after
        ' the user settings have loaded.
        Dim tabOrder = New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            Carrega_Configuracoes_Usuario()

            tabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Me.pnl_ValorUnitarioSt.Visible = False

            Procedures.ConfigurarExibicaoColunasGrid(Me.Name, Me.dgv_Detalhamento, False)
            Variaveis.SalvouConfiguracaoColunasGrid = False

            ' The tax grid service is tied to the budget code in the parent form, so that form
            ' must already hold a numeric code.
            _gradeTributariaServico = New Negocios.Faturamento.GradeTributariaServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Entities.Faturamento.OrigemPagamento.OrcamentoVenda, CInt(frm_Orcamentos.txt_Codigo.Text))

            _configuracoesUsuario = _usuarioRepositorio.ObterUsuario(Convert.ToInt32(Variaveis.Codigo_Usuario))
            _entidadeRepositorio = New Repositorio.Cadastros.EntidadeRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _orcamentoRepositorio = New Repositorio.Faturamentos.Orcamentos.OrcamentoRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _faturamentoConfiguracao = New Repositorio.Faturamentos.FaturamentoRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            ' One context is resolved here and passed to every service below, so they all work on
            ' the same unit of work.
            _contexto = Negocios.IoC.Kernel.Get(Of BD.BancoContexto)()
            _orcamentoServico = New Negocios.Faturamento.Orcamento.OrcamentoServico(_contexto)
            _entidadeServico = New Negocios.Cadastros.BuscaEntidadeServico(_contexto)
            _buscaOrcamentoServico = New Repositorio.Faturamentos.Orcamentos.BuscaOrcamentoServico(_contexto)
            _estoqueServico = New Negocios.Estoque.EstoqueServico(_contexto, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, Negocios.Fcp.Enum.OrigemLancamento.Orcamentos_Itens_Lote)
            _loteServico = New Mivorio.Empresarial.Negocios.Estoque.LoteServico(_contexto, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Negocios.Fcp.Enum.OrigemLancamento.Orcamentos_Itens_Lote)
            _reformaTributariaServico = New Negocios.ReformaTributaria.ReformaTributariaServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _classificacaoTributariaServico = New Negocios.Contabilidade.ClassificacaoTributariaServico(_contexto)
            _fcpServico = New Negocios.Fcp.FcpServico(_contexto, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)


            ' Reads the discount release flag from the billing settings of the current company and
            ' branch.
            Dim resultadoBuscaParametro As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTROLAR_LIBERACAO_DESCONTO_PEDIDO_ORCAMENTO", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

            ' An empty result leaves controlarLiberacaoDesconto at its previous value, because
            ' ToBoolean only runs when text came back.
            If (resultadoBuscaParametro <> "") Then
                controlarLiberacaoDesconto = System.Convert.ToBoolean(resultadoBuscaParametro)
            End If

            VisualizarMediaMargemLucro()

        Catch ex As Exception

            ' Any failure in the setup is reported and the remaining steps are skipped, so
            ' services created later in the block stay unset.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The net total is gross plus IPI, ST, other charges and freight, minus item, header and
    ''' service discounts. For example, 100+10+5+0+15 = 130, minus 8+2+0 = 120.
    ''' </summary>
    Private Function BuscarValorTotalOrcamento(ByVal codigoOrcamento As String) As Decimal
        Dim query As New StringBuilder

        query.Append(" SELECT ")
        query.Append(" ((VL_TOTAL + VL_IPI + VL_ICMS_SUBST + VL_OUTRAS + VL_FRETE) - (VL_DESCONTO_ITENS + VL_DESCONTO + VL_DESCONTO_SERVICOS)) AS VL_TOTAL ")
        query.Append(" FROM TBL_ORCAMENTOS ")
        query.Append(String.Format(" WHERE CD_ORCAMENTO =  {0}", Convert.ToInt32(codigoOrcamento)))

        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(query.ToString)
    End Function

    ''' <summary>
    ''' Returns True when the discount must be refused. It also zeroes both discount fields, moves
    ''' focus back to the value field and reformats the fields, so the caller only has to stop.
    ''' </summary>
    Private Function VerificarProdutoPromocao() As Boolean

        If IsNumeric(txt_Produto.Text) Then
            If X_Permite_Desconto_Item_Promocao = False Then
                If VerificaProdutoPromocao() Then
                    MsgBox("Usuário sem permissão para aplicar desconto em produto de promoção!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Focus()
                    Formata_Campos()
                    Return True
                End If
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Checks whether the typed product has a promotion running now, meaning DT_INICIO ≤ now ≤
    ''' DT_FIM. Text that is not numeric or not an integer gives False before any query runs.
    ''' </summary>
    Private Function VerificaProdutoPromocao() As Boolean
        If Not IsNumeric(txt_Produto.Text) Then
            Return False
        End If
        Dim codigoMaterial As Integer
        If Not Integer.TryParse(txt_Produto.Text.Trim, codigoMaterial) Then
            Return False
        End If
        Dim sql = New StringBuilder
        sql.AppendLine("SELECT 1 FROM TBL_MATERIAIS ")
        sql.AppendLine("JOIN TBL_MATERIAIS_PROMOCAO ON TBL_MATERIAIS_PROMOCAO.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL")
        sql.AppendLine(String.Format("WHERE TBL_MATERIAIS.CD_MATERIAL = {0} AND DT_FIM >= GETDATE() AND DT_INICIO <= GETDATE()", codigoMaterial))
        Dim resultado = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(sql.ToString)
        Return resultado
    End Function

    ''' <summary>
    ''' Leaves gerarObservacao unchanged when the billing settings return no table or no row.
    ''' </summary>
    Private Sub CarregarConfiguracaoObservacao()

        Dim y As DataSet = Funcoes.Get_Configuracoes_Faturamento()
        If y.Tables.Count > 0 Then
            If y.Tables(0).Rows.Count > 0 Then
                gerarObservacao = CBool(y.Tables(0).Rows(0)("X_GERAR_OBSERVACAO_REGRA_AUTOMATICO").ToString)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A new payment service is built on each call for the current budget, so installments always
    ''' use the budget number shown in ed_Orcamento.
    ''' </summary>
    Private Sub GerarParcelasAutomaticamente()
        Try
            _lancamentoServico = New Negocios.Faturamento.PagamentoLancamentoServico(Entities.Faturamento.OrigemPagamento.OrcamentoVenda, Entities.Faturamento.Enumeradores.TipoPagamento.Receber, Convert.ToInt32(Me.ed_Orcamento.Text))
            _lancamentoServico.GerarParcelasAutomaticamente()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub AtualizarObservacoes()
        Try

            ' Asks for the observation rule text for this budget item, passing the current
            ' observation and the fixed origin code 4.
            Dim x_OBS = Funcoes.Get_Regra_OBS_NF_Item(Me.ed_Orcamento.Text, Me.ed_Item.Text, Me.txt_OBS.Text.Trim, 4)
            ' Keeps the rule text only when it is not blank and the current observation does not
            ' start with it. Otherwise the current observation is kept, trimmed.
            x_OBS = If(Trim(x_OBS) <> "" AndAlso Me.txt_OBS.Text.IndexOf(x_OBS) <> 0, x_OBS.Trim, txt_OBS.Text.Trim)

            'SE AS OBSERVACOES ADICIONADAS DIFERENTES DA JA EXISTENTE E REGRAS A INCLUIR
            If IIf(Trim(x_OBS) <> "" AndAlso Me.txt_OBS.Text.IndexOf(x_OBS) <> 0, True, False) = True Then

                ' With automatic generation on, the rule text is written without asking. Otherwise
                ' the user chooses, and "No" writes back the current field text.
                If gerarObservacao Then
                    Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(ObterSqlComando(gerarObservacao, x_OBS.Trim))
                Else
                    If MsgBox("Atualizar Observações de Acordo com a Regra?", vbYesNo + vbDefaultButton2 + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(ObterSqlComando(True, x_OBS.Trim))
                    Else
                        Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(ObterSqlComando(False, x_OBS.Trim))
                    End If
                End If

                ' After the update, the item record is refreshed and the MD5 of the budget's items
                ' is stored again, so both stay in step with the new DS_OBS.
                Procedures.Atualiza_Registro_D4(Me.ed_Orcamento.Text, Me.ed_Item.Text, "ORCAMENTO_ITEM", True, 1)
                Procedures.GravarMD5(String.Format("CD_ORCAMENTO = {0}", Me.ed_Orcamento.Text), "TBL_ORCAMENTOS_ITENS", "")
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Function ObterSqlComando(ByVal gerarObservacao As Boolean, ByVal obs As String) As String

        Try
            Dim comando As New System.Text.StringBuilder

            comando.AppendLine("UPDATE TBL_ORCAMENTOS_ITENS  ")
            ' True writes the rule text and False writes the field text. Single quotes are doubled
            ' to escape them in the literal, so it's becomes it''s.
            comando.AppendLine(String.Format("   SET DS_OBS = '{0}'", Replace(CStr(IIf(gerarObservacao, obs, txt_OBS.Text.Trim)), "'", "''")))
            comando.AppendLine(String.Format(" WHERE CD_ORCAMENTO = {0} ", Convert.ToInt32(ed_Orcamento.Text)))
            comando.AppendLine(String.Format("   AND CD_ITEM = {0}", Convert.ToInt32(ed_Item.Text)))

            Return comando.ToString

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            ' On a conversion error the function returns Nothing, after the error has been
            ' reported.
            Exit Function
        End Try
    End Function


    ''' <summary>
    ''' With stock validation turned off, the item is accepted with no lot or quantity check.
    ''' </summary>
    Private Function ValidarEstoque(ByVal gravacaoAutomaticaLote As Boolean) As Boolean

        If X_Valida_Estoque = False Then
            Return True
        End If

        ' Empty fields become "0". These strings are passed to the Integer and Decimal parameters
        ' of ValidarInclusaoPorLote and are converted implicitly.
        Dim codigoLoteEstoque As String = If(String.IsNullOrEmpty(txt_Lote.Text), "0", txt_Lote.Text)
        Dim codigoProdutoEstoque As String = If(String.IsNullOrEmpty(txt_Produto.Text), "0", txt_Produto.Text)
        Dim quantidadeSolicitadaEstoque As String = If(String.IsNullOrEmpty(txt_NrQuantidade.Text), "0", txt_NrQuantidade.Text)
        Dim codigoVendedorEstoque As String
        codigoVendedorEstoque = If(String.IsNullOrEmpty(frm_Orcamentos.txt_Vendedor.Text), codigoVendedorEstoque, frm_Orcamentos.txt_Vendedor.Text)
        Dim codigoAlmoxarifadoEstoque As String = If(String.IsNullOrEmpty(txt_Almoxarifado.Text), "0", txt_Almoxarifado.Text)

        ' Runs the shared warehouse/lot/quantity check first. Its result is not used; the return
        ' value comes only from the lot rules below.
        Funcoes.ValidarEstoqueAlmoxarifadoLote(codigoProdutoEstoque, codigoAlmoxarifadoEstoque, codigoLoteEstoque, quantidadeSolicitadaEstoque, False)

        Return ValidarInclusaoPorLote(gravacaoAutomaticaLote, codigoLoteEstoque, codigoProdutoEstoque, quantidadeSolicitadaEstoque)

    End Function

    ''' <summary>
    ''' Returns whether the caller may save the typed item. False also covers the case where the
    ''' item has already been saved split across lots, so the caller must not save it again.
    ''' </summary>
    Private Function ValidarInclusaoPorLote(ByVal inclusaoAutomaticaLote As Boolean, ByVal codigoLote As Integer, ByVal codigoProduto As Integer, ByVal quantidadeSolicitada As Decimal) As Boolean
        If Not inclusaoAutomaticaLote Then

            'VERIFICA SE POSSUI SALDO NO ESTOQUE
            Dim estoque = _estoqueServico.ObterEstoqueDisponivel(codigoProduto, codigoLote)

            Dim x_naturezaSelecionada = Busca_CME_Natureza()

            Dim naturezaSelecionada = If(String.IsNullOrWhiteSpace(x_naturezaSelecionada), Nothing, _materialRepositorio.ObterNatureza(x_naturezaSelecionada))

            Dim statusSituacao As String = frm_Orcamentos.txt_Status_Situacao.Text
            Dim validaNaturezaCompraEstoque As Boolean
            If Not String.IsNullOrWhiteSpace(statusSituacao) Then
                ' The stock alert flag comes from the status record whose code matches the
                ' budget's situation. A blank situation turns the alert off.
                validaNaturezaCompraEstoque = _contexto.BuscarTodosRegistros(Of BD.Tabelas.Faturamento.Cadastro.StatusOrdemServico)(Function(x) x.Codigo = statusSituacao).FirstOrDefault().AlertaEstoque
            Else
                validaNaturezaCompraEstoque = False
            End If

            ' With zero stock, the item is accepted when there is no nature or the nature does not
            ' move stock.
            If (estoque = 0) Then
                If If(naturezaSelecionada?.Estoque, False) = False Then
                    Return True
                End If
            End If

            ' For example, a request of 10 with 4 in the lot looks for other lots that can cover
            ' the 10 together.
            If quantidadeSolicitada > estoque Then
                'Verifica se existe lotes com saldo disponível, para realizar distribuição
                Dim lotesValidosConsumo = _loteServico.ObterLotesValidosConsumoDistribuidos(codigoLote, codigoProduto, quantidadeSolicitada, False)

                If lotesValidosConsumo.Count > 0 Then
                    ' Each lot found is saved as its own item through Gravar. Returning False
                    ' stops the original line from being saved as well.
                    IncluirItensDistribuidamenteLote(lotesValidosConsumo)
                    Return False
                End If

                ' When the lot service shows its out-of-stock message and accepts, inclusion goes
                ' ahead. Otherwise the lot field is flagged.
                Dim existeMensagemLoteSemEstoque As Boolean = _loteServico.MensagemInclusaoSemEstoque(validaNaturezaCompraEstoque, codigoProduto, estoque, quantidadeSolicitada, naturezaSelecionada.Codigo)
                If existeMensagemLoteSemEstoque Then
                    Return True
                End If

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, "Quantidade em lote indisponível!", ErrorIconAlignment.MiddleLeft)
                Return False
            End If

            Return True
        End If
        ' Automatic lot inclusions skip every check above and are accepted.
        Return inclusaoAutomaticaLote
    End Function

    Private Sub IncluirItensDistribuidamenteLote(lotesValidosConsumo As List(Of BD.Tabelas.Estoque.MaterialEstoqueLote))
        ' The price is read once, so every lot uses the unit price shown before the first
        ' automatic save.
        Dim valorUnitarioBruto = Me.txt_VlUnitario.Text
        For Each lote In lotesValidosConsumo
            GravarItemLoteAutomaticamente(lote, valorUnitarioBruto)
        Next
    End Sub

    ''' <summary>
    ''' Overwrites the product, unit, quantity, lot and price fields with the lot's data, then
    ''' saves. After a distribution, the form shows the last lot saved.
    ''' </summary>
    Private Sub GravarItemLoteAutomaticamente(lote As BD.Tabelas.Estoque.MaterialEstoqueLote, valorUnitario As Decimal)
        Dim produto = _materialRepositorio.BuscarMaterial(lote.CodigoMaterial)
        Me.txt_Produto.Text = lote.CodigoMaterial
        Me.lbl_Produto.Text = produto.Descricao
        ' The unit abbreviation comes from the unit record that matches the material's unit code.
        Me.lbl_Unidade.Text = _contexto.BuscarTodosRegistros(Of BD.Tabelas.Estoque.Cadastros.MaterialUnidade)(Function(x) x.Codigo = produto.CodigoUnidade).FirstOrDefault().Abreviatura
        Me.txt_NrQuantidade.Text = lote.NumeroEstoque
        Me.txt_Lote.Text = lote.CodigoLote
        Me.txt_VlUnitario.Text = valorUnitario

        ' The CME nature is looked up again from the current fields before saving.
        Me.Cod_CME = Busca_CME_Natureza()
        Me.Gravar(0, True)
    End Sub

    ''' <summary>
    ''' Lots are offered only for a numeric material code when the company or the material uses lot
    ''' control. The result then depends on the billing setting UtilizaGerenciamentoLotes. After an
    ''' error the function ends with its default value, False.
    ''' </summary>
    Private Function ValidaBuscaLotes(ByVal codigoMaterial As String) As Boolean
        Try
            If IsNumeric(codigoMaterial) Then
                Dim possuiControleGerencialLote = _faturamentoConfiguracao.ObterConfiguracao(CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial)).UtilizaGerenciamentoLotes
                Dim produto = _materialRepositorio.BuscarMaterial(codigoMaterial)
                Dim possuiControleLoteMaterial = If(Not IsNothing(produto), produto.ControleEstoqueLote, False)

                If Not ObterConfiguracaoGerenciamentoLotesEmpresa() AndAlso Not possuiControleLoteMaterial Then
                    Return False
                End If
                Return possuiControleGerencialLote
            End If
            Return False
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Function ObterConfiguracaoGerenciamentoLotesEmpresa() As Boolean

        ' Lot control flag for the current company, read fresh on each call.
        Return _empresaRepositorio.ObterEmpresa(Variaveis.Codigo_Empresa).UsaControleLotes

    End Function

    ''' <summary>
    ''' Remembers the percentage that was in the field on entering it, or 0 when it is zero or
    ''' negative, so a later change can be compared with it.
    ''' </summary>
    Private Sub txt_PrDesconto_Enter(sender As Object, e As EventArgs) Handles txt_PrDesconto.Enter
        Me.percentualDesconto = 0

        If CDec(txt_PrDesconto.Text) > 0D Then
            Me.percentualDesconto = CDec(txt_PrDesconto.Text)
        End If
    End Sub
End Class
