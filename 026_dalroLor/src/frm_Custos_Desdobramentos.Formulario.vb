' Prepares the cost-split form when it opens. It builds the services it uses and loads
' permissions, toolbar and settings. From the calling screen's name it works out which document is
' being split and finds its code. Then it starts a new line and searches. Carrega_Origem needs
' frm_Chamou to name a caller that is still open, and it reads the code from one of that caller's
' controls by name. Its results travel in Me.Tag and Codigo_Pesquisado, so both setup routines
' must run before Novo and Pesquisa. The toolbar buttons only send keystrokes.
Imports System.Reflection
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Ninject

Partial Public Class frm_Custos_Desdobramentos

    ''' <summary>
    ''' Opens the split of the document the calling screen stands on: the services, permissions and
    ''' toolbar, the branch's costing regime and the settings Pesquisa and the grid read, the origin
    ''' and code of the document (Carrega_Origem), a new line for typing (Novo clears the labels, so
    ''' it goes before the header), then the document's header and total (Pesquisa). Shown lists the
    ''' lines already split, their totals and the share left to split.
    ''' </summary>
    Private Sub frm_Custos_Desdobramentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The database context comes from the IoC kernel and is passed to the split-cost
            ' service; the financial repository uses the shared instance.
            _contextoIoc = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()
            ' The service is built with the session user, branch and company as they stand when
            ' the form loads.
            _custosDesdobradosServico = New Mivorio.Empresarial.Negocios.Contabilidade.OrcadoRealizado.BuscarCustoDesdobradoServico(_contextoIoc, Codigo_Usuario, Codigo_Filial, Codigo_Empresa)
            _repositorioFinanceiro = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            ' Permissions are loaded into TbPermissoes, which the delete and close handlers test.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            Call Alinha_Header()

            ' This must run before Carrega_Origem, because the settlement case there compares
            ' Nr_Regime_Apuracao_Custo.
            Call Carrega_Configuracoes()
            Call Carrega_Origem()

            Call Novo(1)
            Call Pesquisa()
            Call Carrega_Dados_Cabecalho()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The branch's costing regime (TBL_EMPRESAS_FILIAIS), the financial settings of the split
    ''' (discounts deducted from the cost, the launch date of the origin, the decimals of the
    ''' percentage) and whether the managerial account is required or drives the cost centre. A
    ''' setting with no row or no value keeps the form's default.
    ''' </summary>
    Private Sub Carrega_Configuracoes()
        Try
            ' RecordCount is tested before any field is read, since ADO raises an error when
            ' reading Value at EOF.
            Dim Filial As ADODB.Recordset = Executar_Consulta("SELECT NR_REGIME_APURACAO_CUSTOS FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", CLng(Codigo_Filial), CLng(Codigo_Empresa))
            If Filial.RecordCount > 0 AndAlso IsNumeric(Filial.Fields("NR_REGIME_APURACAO_CUSTOS").Value) Then Nr_Regime_Apuracao_Custo = CInt(Filial.Fields("NR_REGIME_APURACAO_CUSTOS").Value)
            Filial.Close()

            Dim Financeiras As ADODB.Recordset = Executar_Consulta("SELECT X_DEDUZIR_DESCONTO_CUSTO_CR, X_DEDUZIR_DESCONTO_CUSTO_CP, X_DEDUZIR_DESCONTO_CUSTO_NOTA_VENDA, X_DEDUZIR_DESCONTO_CUSTO_OUTRAS_NOTAS, " &
                                                                   "X_SUGERIR_DATA_LANCAMENTO_DESDOBRO_IGUAL_LCTO, NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO FROM DBO.SEL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = ? AND CD_EMPRESA = ?",
                                                                   CLng(Codigo_Filial), CLng(Codigo_Empresa))
            If Financeiras.RecordCount > 0 Then
                ' Each flag is read through Funcoes.BooleanValue with False given as its fallback.
                X_Deduzir_Desconto_Custo_CR = Funcoes.BooleanValue(Financeiras.Fields("X_DEDUZIR_DESCONTO_CUSTO_CR"), False)
                X_Deduzir_Desconto_Custo_CP = Funcoes.BooleanValue(Financeiras.Fields("X_DEDUZIR_DESCONTO_CUSTO_CP"), False)
                deduzirDescontoCustoNotaVenda = Funcoes.BooleanValue(Financeiras.Fields("X_DEDUZIR_DESCONTO_CUSTO_NOTA_VENDA"), False)
                deduzirDescontoCustoOutrasNotas = Funcoes.BooleanValue(Financeiras.Fields("X_DEDUZIR_DESCONTO_CUSTO_OUTRAS_NOTAS"), False)
                X_Sugerir_Data_Lancamento_Desdobro_Igual_Lcto_Origem = Funcoes.BooleanValue(Financeiras.Fields("X_SUGERIR_DATA_LANCAMENTO_DESDOBRO_IGUAL_LCTO"), False)
                If IsNumeric(Financeiras.Fields("NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO").Value) Then Numero_Casas_Decimais_PrCusto = CInt(Financeiras.Fields("NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO").Value)
            End If
            Financeiras.Close()

            ' This is a system-wide setting with no filter, so the first row decides it.
            Dim Padrao As ADODB.Recordset = Executar_Consulta("SELECT X_CONTA_GERENCIAL_OBRIGATORIA FROM DBO.SEL_CONFIGURACOES_PADRAO_SISTEMA")
            If Padrao.RecordCount > 0 Then ContaGerencialObrigatoria = Funcoes.BooleanValue(Padrao.Fields("X_CONTA_GERENCIAL_OBRIGATORIA"), False)
            Padrao.Close()

            ' This setting is kept per company, not per branch like the financial settings above.
            Dim Exportacao As ADODB.Recordset = Executar_Consulta("SELECT X_DISTRIBUIR_CENTRO_CUSTO_PLANO_CONTAS_GERENCIAL FROM DBO.TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB WHERE CD_EMPRESA = ?", CLng(Codigo_Empresa))
            If Exportacao.RecordCount > 0 Then DistribuirCentroCustoPlanoContasGerencial = Funcoes.BooleanValue(Exportacao.Fields("X_DISTRIBUIR_CENTRO_CUSTO_PLANO_CONTAS_GERENCIAL"), False)
            Exportacao.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The document of the calling screen (frm_Chamou, open beside this one): its origin goes to
    ''' Me.Tag, numbered as Pesquisa and the grid number them, and its code to Codigo_Pesquisado,
    ''' read from the field that screen keeps it in (lbl_Cod on the headers; on item and instalment
    ''' screens the document field, or the header screen's code). A settlement is split as its
    ''' title under the simplified regime (3 payable, 4 receivable, where Pesquisa adds its
    ''' interest) and as the settlement itself under the others (10, 11).
    ''' </summary>
    Private Sub Carrega_Origem()
        ' For a caller that is not listed, Origem stays Nenhum and Me.Tag is left as it was.
        Dim Origem As EOrigemCustosDesdobramentos = EOrigemCustosDesdobramentos.Nenhum
        ' Tela is the form name looked up among the open forms and Campo is the control that holds
        ' the code; they start as the caller and lbl_Cod.
        Dim Tela As String = frm_Chamou
        Dim Campo As String = "lbl_Cod"

        ' The caller's name is kept apart from frm_Chamou, which the register links on this form
        ' reassign.
        frm_Chamou_Custo = frm_Chamou

        Select Case frm_Chamou
            Case "frm_NotaFiscal_Entrada"
                Origem = EOrigemCustosDesdobramentos.NotasDeEntrada
            Case "frm_NotaFiscal_Entrada_Itens"
                ' Item screens read the document number from their own field, ed_Entrada here,
                ' instead of lbl_Cod.
                Origem = EOrigemCustosDesdobramentos.NotasDeEntradaItens : Campo = "ed_Entrada"
            Case "frm_Notas_Faturamento"
                Origem = EOrigemCustosDesdobramentos.NotasDeVenda
            Case "frm_Notas_Faturamento_Itens"
                ' Sales invoice items count as the invoice itself, and the code is read from
                ' lbl_Cod on the header screen.
                Origem = EOrigemCustosDesdobramentos.NotasDeVenda : Tela = "frm_Notas_Faturamento"
            Case "frm_Notas_Faturamento_Simplificado"
                ' The quick invoice has Pesquisa's tag 25 (the enum stops at 24).
                Origem = CType(25, EOrigemCustosDesdobramentos)
            Case "frm_Notas_Faturamento_NFSe"
                Origem = EOrigemCustosDesdobramentos.NotasDeVendaServico
            Case "frm_Notas_Faturamento_Servicos"
                Origem = EOrigemCustosDesdobramentos.NotasDeVendaServico : Campo = "ed_Lancamento"
            Case "frm_Outras_Notas"
                Origem = EOrigemCustosDesdobramentos.OutrasNotas
            Case "frm_Outras_Notas_Itens"
                Origem = EOrigemCustosDesdobramentos.OutrasNotasItens : Campo = "ed_Nota"
            Case "frm_Financeiro_Titulos_APagar"
                Origem = EOrigemCustosDesdobramentos.TitulosAPagar
            Case "frm_Financeiro_Titulos_AReceber"
                Origem = EOrigemCustosDesdobramentos.TitulosAReceber
            Case "frm_Financeiro_Titulos_APagar_Parcelas"
                Origem = EOrigemCustosDesdobramentos.TitulosAPagarParcelas : Campo = "ed_Lancamento"
            Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                Origem = EOrigemCustosDesdobramentos.TitulosAReceberParcelas : Campo = "ed_Lancamento"
            Case "frm_Financeiro_Baixa_Titulos_Baixa"
                Campo = "ed_Lancamento"
                ' The settlement screen is found by name, since Tela still equals frm_Chamou at
                ' this point.
                Dim Baixa As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = Tela)
                ' If lab_Origem's text starts with CP, the settlement is a payable; any other
                ' text, or a missing screen or label, counts as receivable.
                Dim Pagar As Boolean = Baixa IsNot Nothing AndAlso Mid(Baixa.Controls.Find("lab_Origem", True).FirstOrDefault()?.Text, 1, 2) = "CP"
                ' The costing regime compared here is the one loaded by Carrega_Configuracoes.
                If Nr_Regime_Apuracao_Custo = CInt(Mivorio.Empresarial.Negocios.Empresas.Enums.ApuracaoCustoFilialEnum.Simplificado) Then
                    Origem = If(Pagar, EOrigemCustosDesdobramentos.TitulosAPagar, EOrigemCustosDesdobramentos.TitulosAReceber)
                Else
                    Origem = If(Pagar, EOrigemCustosDesdobramentos.BaixaTitulosAPagar, EOrigemCustosDesdobramentos.BaixaTitulosAReceber)
                End If
            Case "frm_Financeiro_Lancamentos_Diarios"
                Origem = EOrigemCustosDesdobramentos.LancamentosDiarios
            Case "frm_Financeiro_Conta_Corrente_Transferencias"
                Origem = EOrigemCustosDesdobramentos.Transferencias
            Case "frm_Financeiro_Projecoes"
                Origem = EOrigemCustosDesdobramentos.ProjecaoFinanceira
            Case "frm_Ordem_Servico", "frm_Ordem_Servico_Simplificado"
                Origem = EOrigemCustosDesdobramentos.OrdemDeServico
            Case "frm_Ordem_Servico_Produtos", "frm_Ordem_Servico_Produtos_Simplificado"
                ' Both service order item screens are looked up under the name
                ' frm_Ordem_Servico_Produtos and read ed_Ordem.
                Origem = EOrigemCustosDesdobramentos.OrdemDeServicoItens : Tela = "frm_Ordem_Servico_Produtos" : Campo = "ed_Ordem"
            Case "frm_Ordem_Producao"
                ' The production order header shares the consumption origin and keeps lbl_Cod as
                ' its code field.
                Origem = EOrigemCustosDesdobramentos.OrdemDeProducaoConsumo
            Case "frm_Ordem_Producao_Consumo"
                Origem = EOrigemCustosDesdobramentos.OrdemDeProducaoConsumo : Campo = "ed_Entrada"
            Case "frm_Compras_Ordem_Compra"
                Origem = EOrigemCustosDesdobramentos.OrdemDeCompra
            Case "frm_Compras_Ordem_Compra_Itens"
                Origem = EOrigemCustosDesdobramentos.OrdemDeCompraItens : Campo = "ed_Ordem_Compra"
            Case "frm_Requisicao", "frm_Requisicao_Simplificada"
                Origem = EOrigemCustosDesdobramentos.Requisicao
            Case "frm_Veiculos_Horas_Trabalhadas"
                Origem = EOrigemCustosDesdobramentos.VeiculosHorasTrabalhadas
            Case "frm_Contabil_Lancamentos_CTB"
                Origem = EOrigemCustosDesdobramentos.LancamentosContabeis
        End Select

        ' The enum is stored in Tag as its number written as text, for example "25" for the quick
        ' invoice.
        If Origem <> EOrigemCustosDesdobramentos.Nenhum Then Me.Tag = CStr(CInt(Origem))

        ' The first open form named Tela other than this one is used; if none is found,
        ' Codigo_Pesquisado keeps its value.
        Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = Tela)
        ' Controls.Find with True also searches nested containers, so the field can sit inside a
        ' tab or a panel.
        Dim Codigo As Control = If(Chamou Is Nothing, Nothing, Chamou.Controls.Find(Campo, True).FirstOrDefault())
        If Codigo IsNot Nothing AndAlso IsNumeric(Codigo.Text) Then
            Codigo_Pesquisado = CLng(Codigo.Text)
            ' Only an entry invoice also stores its code in codigoEntrada.
            If Origem = EOrigemCustosDesdobramentos.NotasDeEntrada Then codigoEntrada = CInt(Codigo.Text)
        End If
    End Sub

#Region "Barra de Menu"

    ' Each button sends its key, which the form's KeyDown runs.
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' The configured key code becomes its SendKeys name inside braces; for example, a key
            ' named F2 is sent as {F2}.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Exit is also sent as a key, and this button does not call Close itself.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
