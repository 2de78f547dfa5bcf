' Sets up the simplified sales-invoice form and handles the customer code field. The Load handler
' follows a fixed order: tab order and permissions, then the service objects, then the
' configuration flags read from one row of each settings query, then the branch tax ID and company
' lookups. After those it runs the layout and visibility toggles that depend on the flags, resets
' the form through Novo, and runs the default series through its validator. Any exception in that
' sequence is reported through Trata_Erros and stops the steps after it. The customer handlers
' filter keystrokes, move focus, and on validation clear the note's cota viajante entries when the
' customer changes.
Imports System.ComponentModel
Imports System.Reflection
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits Form

    ''' <summary>
    ''' Every setting below is read into form-level fields. Later handlers read those fields rather
    ''' than querying the database again, so the order of the steps here matters.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Verifica Permissões
        Dim oSchemeManager As New nMivorio.TabOrder.TabOrderManager(Me)
        ' One Try block covers the whole load, so a single failing read skips everything after it.
        ' That includes Novo and the field enabling at the end.
        Try
            Dim oScheme As nMivorio.TabOrder.TabOrderManager.TabScheme

            ' AcrossFirst is applied before the permission and configuration calls, which later
            ' enable and disable controls.
            oScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            oSchemeManager.SetTabOrder(oScheme)

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)
            CarregarConfiguracoesIntegracao(cdRaisMunicipio, integracaoPE, ambiente)

            ' The context resolved from the Ninject kernel is passed to every service below that
            ' takes one, so they share this single instance.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _notaVendaServico = New NotaVendaServico(RepositorioBaseEmpresarial.ObterInstancia)
            _buscarFaturamentoServico = New FaturamentoServicoBusca(_contexto)

            ' The stock and lot services also receive the current company, branch and user codes.
            ' Their data is therefore scoped to the session that opened the form.
            _estoqueServico = New EstoqueServico(_contexto, RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, Codigo_Usuario)
            _loteServico = New LoteServico(_contexto, RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial)
            _buscaFaturamentoServico = New BuscaFaturamentoServico(_contexto)
            _buscaEntidadeServico = New BuscaEntidadeServico(_contexto)
            _reformaTributariaServico = New ReformaTributaria.ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)
            _entidadeRepositorio = New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _fcpServico = New Fcp.FcpServico(_contexto, Codigo_Filial, Codigo_Empresa)

            ' Filled before the faturamento configuration query further down, which builds its
            ' filter from ed_Filial.Text.
            ed_Filial.Text = Codigo_Filial

            ' Modifica Propriedades da TbNotas_Faturamento !!!! //
            TbNotaFaturamento.ActiveConnection = cnBanco
            ' The client-side cursor is set while the recordsets are still closed, because ADO
            ' does not allow CursorLocation to change on an open recordset.
            TbNotaFaturamento.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            TbNotaFaturamentoItens.ActiveConnection = cnBanco
            TbNotaFaturamentoItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            TbNotaFaturamento_Total.ActiveConnection = cnBanco
            TbNotaFaturamento_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Carrega Configurações NFS-e 
            Dim ds_Config_NFSE As DataSet = New DataSet
            ds_Config_NFSE = Get_Configuracoes_NFSE()
            ' With no table or no row, every flag in this block keeps its previous value and
            ' nothing is thrown.
            If ds_Config_NFSE.Tables.Count > 0 Then
                If ds_Config_NFSE.Tables(0).Rows.Count > 0 Then
                    ' CBool on a string accepts "True"/"False" and numeric text ("0" is False,
                    ' anything else numeric is True). A null column becomes an empty string, and
                    ' that makes CBool throw, which ends up in the Catch below.
                    X_Cancela_NFSE_Somente_Site = CBool(ds_Config_NFSE.Tables(0).Rows(0)("X_CANCELA_NFSE_SOMENTE_SITE").ToString)
                    X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE = CBool(ds_Config_NFSE.Tables(0).Rows(0)("X_ADICIONA_FORMA_PAGAMENTO_PARCELA_XML_NFSE").ToString)
                End If
            End If

            ' Carrega Configurações Faturamento 
            Dim ds_Config_Faturamento As DataSet = New DataSet
            ds_Config_Faturamento = Get_Configuracoes_Faturamento()
            If ds_Config_Faturamento.Tables.Count > 0 Then
                If ds_Config_Faturamento.Tables(0).Rows.Count > 0 Then
                    X_Solicita_MSG_Cancelamento = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_SOLICITA_MENSAGEM_CANCELAMENTO_NF").ToString)
                    X_Ajustar_Data_Hora_Saida = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_AJUSTAR_DATA_HORA_SAIDA_AUTOMATICAMENTE").ToString)
                    X_Validar_Melhor_Forma_Pagamento = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").ToString)
                    X_Detalhar_Custos_Automatico = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_DETALHAR_CUSTOS_AUTOMATICAMENTE").ToString)
                    X_Gerar_MSG_Simples_Nacional_Automatico = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_GERAR_MENSAGEM_SIMPLES_NACIONAL_AUTOMATICO").ToString)
                    X_Gerar_Codigo_Nome_Obs_NF = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF").ToString)
                    X_Transportador_Obrigatorio = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_OBRIGATORIO_TRANSPORTADOR").ToString)
                    X_Veiculo_Obrigatorio = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_OBRIGATORIO_VEICULO").ToString)
                    X_Validar_Credito_Pedido_Importado = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_VALIDAR_CREDITO_PEDIDO_IMPORTADO").ToString)

                    If Not IsDBNull(ds_Config_Faturamento.Tables(0).Rows(0)("DS_MARCA").ToString) Then
                        Desc_Marca = ds_Config_Faturamento.Tables(0).Rows(0)("DS_MARCA").ToString
                    End If

                    If Not IsDBNull(ds_Config_Faturamento.Tables(0).Rows(0)("DS_ESPECIE").ToString) Then
                        Desc_Especie = ds_Config_Faturamento.Tables(0).Rows(0)("DS_ESPECIE").ToString
                    End If

                    X_Alertar_Volume_Nota_Esta_Zerado = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_ALERTAR_VOLUME_NOTA_ESTA_ZERADO").ToString)
                    X_Deduzir_Desconto_Financeiro = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString)

                    'Faturamento Configuracao

                    txt_SerieNF.Text = ds_Config_Faturamento.Tables(0).Rows(0)("CD_SERIE_PADRAO_NF").ToString()
                    'Atribuir o valor da serie padrao na variavel para usar como fallback
                    If IsNumeric(txt_SerieNF.Text) Then
                        ' Only a numeric series becomes the fallback value, so non-numeric text
                        ' leaves Nr_Serie_Padrao_NF unchanged.
                        Nr_Serie_Padrao_NF = txt_SerieNF.Text
                    End If
                    X_Validar_Pendencia_Financeira_Pedido_Importado = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_VALIDAR_PENDENCIA_FINANCEIRA_PEDIDO_IMPORTADO").ToString())
                    ' CLng throws on an empty string, so a null NR_DIAS_AVISO_ULTIMA_VENDA aborts
                    ' the rest of the load in the same way as a null flag.
                    Nr_Dias_Verificar_Ultima_Venda = CLng(ds_Config_Faturamento.Tables(0).Rows(0)("NR_DIAS_AVISO_ULTIMA_VENDA").ToString())
                    X_Revalidar_Bloquear_Vendas_Prazo = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_REVALIDAR_BLOQUEAR_VENDAS_PRAZO").ToString())
                    X_Reprocessar_IRRF_NF = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_REPROCESSAR_IRRF_NF").ToString())
                    X_Revalidar_Frete_Outros_Origem = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_REVALIDAR_FRETE_OUTROS_ORIGEM").ToString())
                    X_Gera_PDF_DANFE_Tabela_Auxiliar = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_GERA_PDF_DANFE_TABELA_AUXILIAR").ToString())
                    X_Gera_Regra_OBS_Emissao_Entrada = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_GERA_REGRA_OBS_EMISSAO_ENTRADA").ToString())
                    X_Validar_Pendencia_Financeira_Orcamento_Importado = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_VALIDAR_PENDENCIA_FINANCEIRA_ORCAMENTO_IMPORTADO").ToString())
                    X_Validar_Credito_Orcamento_Importado = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_VALIDAR_CREDITO_ORCAMENTO_IMPORTADO").ToString())
                    Nr_Ind_Pres = CInt(ds_Config_Faturamento.Tables(0).Rows(0)("NR_IND_PRES").ToString())
                    X_Utiliza_Destino_Operacao = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_UTILIZA_DESTINO_OPERACAO").ToString())
                    X_Validar_Credito_Ordem_Servico_Importado = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_VALIDAR_CREDITO_ORDEM_SERVICO_IMPORTADO").ToString)
                    ' The ?. only guards against Nothing, and a database null is DBNull rather
                    ' than Nothing, so a null CD_MOEDA gives an empty string.
                    ' CarregarMoedaTalroLix then treats it as non-numeric and falls back to its
                    ' query.
                    CodigoMoeda = ds_Config_Faturamento.Tables(0).Rows(0)("CD_MOEDA")?.ToString()
                    ' Last value read from the faturamento configuration row.
                    validaQuantidadeVendasAbertas = CBool(ds_Config_Faturamento.Tables(0).Rows(0)("X_VALIDAR_QUANTIDADE_LOTE_VENDAS_ABERTAS").ToString)
                End If
            End If

            ' Carrega Configurações Filiais
            Dim ds_Config_Filial As DataSet = New DataSet
            ds_Config_Filial = Get_Configuracoes_Filial()
            If ds_Config_Filial.Tables.Count > 0 Then
                If ds_Config_Filial.Tables(0).Rows.Count > 0 Then

                    ' This integer decides below whether the costs button stays enabled.
                    Nr_Regime_Apuracao_Custo = CInt(ds_Config_Filial.Tables(0).Rows(0)("NR_REGIME_APURACAO_CUSTOS").ToString)
                    ImportarQDrive = CBool(ds_Config_Filial.Tables(0).Rows(0)("X_INTEGRA_Q_DRIVE").ToString)
                End If
            End If

            ' Carrega Configurações Impostos
            Dim ds_Config_Impostos As DataSet = New DataSet
            ds_Config_Impostos = Get_Configuracoes_Impostos()
            If ds_Config_Impostos.Tables.Count > 0 Then
                If ds_Config_Impostos.Tables(0).Rows.Count > 0 Then
                    Nr_Tributacao = CInt(ds_Config_Impostos.Tables(0).Rows(0)("CD_TRIBUTACAO").ToString)
                    ' Kept as text here and checked for numeric form just after the tax block.
                    Pr_Credito_Simples_Nacional = ds_Config_Impostos.Tables(0).Rows(0)("PR_CREDITO_SIMPLES_NACIONAL").ToString
                End If
            End If

            ' Any non-numeric value, for example an empty string from a null column, is replaced
            ' by "0". Code that reads the percentage can then parse it.
            If Not IsNumeric(Pr_Credito_Simples_Nacional) Then
                Pr_Credito_Simples_Nacional = "0"
            End If

            ' Regimes 0 and 2 disable btn_Custos. Every other value leaves the button in its
            ' designer state.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then
                btn_Custos.Enabled = False
            End If

            ' Carrega Configurações Padrao Sistema
            Dim ds_Config_Padrao_Sistema As DataSet = New DataSet
            ds_Config_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()
            If ds_Config_Padrao_Sistema.Tables.Count > 0 Then
                If ds_Config_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                    X_Imprimir_Boleto_Faturamento_Rapido = CBool(ds_Config_Padrao_Sistema.Tables(0).Rows(0)("X_IMPRIMIR_BOLETO_GERAR_DANFE").ToString)
                    X_Enviar_Email_Notas_Faturamento = CBool(ds_Config_Padrao_Sistema.Tables(0).Rows(0)("X_ENVIAR_EMAIL_NOTAS_FATURAMENTO").ToString)
                    X_Gravar_Serie_ao_Digitar = CBool(ds_Config_Padrao_Sistema.Tables(0).Rows(0)("X_GRAVAR_SERIE_AO_DIGITAR").ToString)
                    X_Envio_Email_Automatico = CBool(ds_Config_Padrao_Sistema.Tables(0).Rows(0)("X_ENVIAR_EMAIL_NOTAS_FATURAMENTO").ToString)
                    X_Bloquear_Lcto_Dias_Venda_Vencido = CBool(ds_Config_Padrao_Sistema.Tables(0).Rows(0)("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString)
                    ' This value is assigned raw from the row, with no CBool, unlike the flags
                    ' around it.
                    validarFiliaisCarteiraPagamento = ds_Config_Padrao_Sistema.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL")
                End If
            End If

            Dim ds_Config_Usuario As DataSet = New DataSet
            ' The same single-row pattern as above, applied to the current user's settings.
            ds_Config_Usuario = Get_Configuracoes_Usuario()
            If ds_Config_Usuario.Tables.Count > 0 Then

                If ds_Config_Usuario.Tables(0).Rows.Count > 0 Then

                    X_Exibir_Pendecia_Financeira = CBool(ds_Config_Usuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString)
                    X_Conferencia_Produto = CBool(ds_Config_Usuario.Tables(0).Rows(0)("X_CONFERENCIA_PRODUTOS_NF_VENDA").ToString)
                    X_Zerar_Itens_Entrega = CBool(ds_Config_Usuario.Tables(0).Rows(0)("X_PERMITIR_ZERAR_ITENS_ENTREGA_NF").ToString)
                    X_Permitir_Alterar_Desconto_Orcamento = CBool(ds_Config_Usuario.Tables(0).Rows(0)("X_PERMITIR_ALTERAR_DESCONTO_ORCAMENTO_NF").ToString)
                    ' Both this value and the maximum discount below are stored as text with no
                    ' conversion.
                    X_Permitir_Copiar_NF_Venda = ds_Config_Usuario.Tables(0).Rows(0)("X_PERMITIR_COPIAR_NF_VENDA").ToString()
                    Pr_Maximo_Desconto_Usuario = ds_Config_Usuario.Tables(0).Rows(0)("PR_MAXIMO_DESCONTO_SAIDAS").ToString()
                    X_Solicitar_Baixa_Adiantamento_NFV = CBool(ds_Config_Usuario.Tables(0).Rows(0)("X_SOLICITAR_BAIXA_ADIANTAMENTO_NFV").ToString())
                    X_Permite_Desconto_Item_Promocao = CBool(ds_Config_Usuario.Tables(0).Rows(0)("X_PERMITE_DESCONTO_ITEM_EM_PROMOCAO_PDV").ToString())

                End If
            End If

            ' Cleared after all configuration is loaded, so the reads above never count as a user
            ' change of values.
            X_Alterou_Valores = False

            ' The status text is set and DoEvents lets the main window repaint before the blocking
            ' lookup runs.
            frm_Principal.st_Status.Text = "Aguarde... Carregando CNPJ Filial."
            Application.DoEvents()

            ' The filter is built by concatenating the company and branch codes into the WHERE
            ' text.
            Nr_CNPJ_Filial = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' Removing the dots, slash and dash leaves only digits. For example
            ' "12.345.678/0001-90" becomes "12345678000190".
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, ".", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "/", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "-", "")
            Nr_CNPJ_Filial = Trim(Nr_CNPJ_Filial)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cidade NFS-e."
            Application.DoEvents()

            Cod_Cidade_NFSe = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CODIGO_NFSE", "SEL_NFSE_CONFIGURACOES", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            ' The company row loaded here drives the lot and almoxarifado toggles that run after
            ' Novo.
            _configuracaoEmpresa = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Mivorio.Empresarial.Dominio.Entidades.Empresa)($"CD_EMPRESA = {Codigo_Empresa}")

            ' These three calls run after the branch and company lookups, so they see the values
            ' loaded above.
            HabilitarCamposTalroLix()
            Carrega_Configuracoes_Empresa()
            Carrega_Configuracoes_Filial()

            ' For company type 13 the calculator button is shown but starts disabled.
            If TipoEmpresa = 13 Then
                btnCalc.Visible = True
                btnCalc.Enabled = False
            End If

            Get_Grupo_Tributacao_ICMS_Destinatario()

            _validacaoFormaPagamento = New Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento

            ' The filter uses ed_Filial.Text, which was filled from Codigo_Filial near the top of
            ' this method.
            _configuracaoFaturamento = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of Mivorio.Empresarial.Entities.Faturamento.FaturamentoConfiguracao)($"CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {ed_Filial.Text}")
            _usuario = _usuarioRepositorio.ObterUsuario(Convert.ToInt32(Codigo_Usuario))
            _repositorioEntidade = New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            ' Called only after every service and flag above has been assigned.
            Novo(0, False)
            ' This reads _configuracaoEmpresa. If the company query returned Nothing, the property
            ' access throws and the Catch takes over.
            ValidarHabilitarLoteAlmoxarifado()

            Dim servicoIntegracaoEDoc As IntegracaoEDoc

            ' The default series goes through the same Validating handler as typed input. The
            ' handler gets a fresh CancelEventArgs, and its Cancel result is not checked
            ' afterwards.
            If IsNumeric(txt_SerieNF.Text) Then
                Dim Teste As New System.ComponentModel.CancelEventArgs
                Call txt_SerieNF_Validating(Me, Teste)
            End If

            configuracoesEmpresa = ObterConfiguracoesEmpresa()

            servicoIntegracaoEDoc = New IntegracaoEDoc()
            dadosIntegracao = servicoIntegracaoEDoc.BuscarDadosIntegracao(Codigo_Filial, Codigo_Usuario)

            btnEnviarEDoc.Visible = False

            ' The company's activity sector decides whether the tax panels or the TalroLix item
            ' panel are shown.
            DesabilitaCamposValoresImpostosTalroLix(_empresaRepositorio.ObterEmpresa(Codigo_Empresa).RamoAtividade)
            Carrega_Configuracoes_Filial_Itens()

            ' The quotation and cota fields start disabled, whatever the loading steps above did
            ' to them.
            txt_VlCotacao.Enabled = False
            txtSaldoCota.Enabled = False
            txtVolumeSaldoCota.Enabled = False

            Call ValidarCamposDescontoUsuario()
        Catch ex As Exception
            ' The message includes the method name, so the error shows which handler failed.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one flag from the sector and uses it for two groups of panels. Exactly one group ends
    ''' up visible: the tax panels for any other sector, or the TalroLix items panel for TALROLIX.
    ''' </summary>
    Private Sub DesabilitaCamposValoresImpostosTalroLix(ramoAtividade As Mivorio.Empresarial.Entities.Empresa.Enum.RamoAtividade)

        Dim habilitado = ramoAtividade <> Mivorio.Empresarial.Entities.Empresa.Enum.RamoAtividade.TALROLIX

        PanelVlIcms.Visible = habilitado
        PanelVlIcmsSt.Visible = habilitado
        PanelFcp.Visible = habilitado
        PanelIpi.Visible = habilitado

        PanelItensTalroLix.Visible = Not habilitado

        ' Transparent backgrounds keep the parent colour behind whichever panels are visible.
        PanelItensTalroLix.BackColor = Color.Transparent
        PanelImpostos.BackColor = Color.Transparent
        PanelGeral.BackColor = Color.Transparent

        ' The layout is adjusted after the panel visibility is set.
        CamposCotaTalroLixConformeTamanhaoTela()
    End Sub

    ''' <summary>
    ''' Only primary screens narrower than 1400 pixels change the layout. There the totals group is
    ''' resized and the two cota fields and their labels move to fixed positions. Wider screens keep
    ''' the designer layout. The primary screen is used, not the screen that holds the form.
    ''' </summary>
    Private Sub CamposCotaTalroLixConformeTamanhaoTela()
        Dim pantalla = Screen.PrimaryScreen.Bounds
        If pantalla.Width < 1400 Then
            gbValoresTotais.Size = New Size(width:=1284, height:=165)

            Label27.Location = New Point(x:=1055, y:=23)
            txtSaldoCota.Location = New Point(x:=1061, y:=39)
            txtSaldoCota.Margin = New Padding(all:=3)

            Label28.Location = New Point(x:=1171, y:=23)
            txtVolumeSaldoCota.Location = New Point(x:=1177, y:=39)
            txtVolumeSaldoCota.Margin = New Padding(all:=3)
        End If
    End Sub

    ''' <summary>
    ''' Each control's Visible and Enabled both follow the same company flag. So the lot and
    ''' almoxarifado controls are either fully usable or fully hidden.
    ''' </summary>
    Private Sub ValidarHabilitarLoteAlmoxarifado()
        btn_Lote.Visible = _configuracaoEmpresa.xUsaControleLotes
        txt_Lote.Visible = _configuracaoEmpresa.xUsaControleLotes
        lblLote.Visible = _configuracaoEmpresa.xUsaControleLotes
        lkb_Lote.Visible = _configuracaoEmpresa.xUsaControleLotes

        btn_Lote.Enabled = _configuracaoEmpresa.xUsaControleLotes
        txt_Lote.Enabled = _configuracaoEmpresa.xUsaControleLotes
        lblLote.Enabled = _configuracaoEmpresa.xUsaControleLotes
        lkb_Lote.Enabled = _configuracaoEmpresa.xUsaControleLotes


        btn_Almoxarifado.Visible = _configuracaoEmpresa.xUsaControleAlmoxarifado
        txt_Almoxarifado.Visible = _configuracaoEmpresa.xUsaControleAlmoxarifado
        lab_Almoxarifado.Visible = _configuracaoEmpresa.xUsaControleAlmoxarifado
        lblAlmoxarifado.Visible = _configuracaoEmpresa.xUsaControleAlmoxarifado

        btn_Almoxarifado.Enabled = _configuracaoEmpresa.xUsaControleAlmoxarifado
        txt_Almoxarifado.Enabled = _configuracaoEmpresa.xUsaControleAlmoxarifado
        lab_Almoxarifado.Enabled = _configuracaoEmpresa.xUsaControleAlmoxarifado
        lblAlmoxarifado.Enabled = _configuracaoEmpresa.xUsaControleAlmoxarifado
    End Sub

    ''' <summary>
    ''' A numeric configured currency code wins. The query is used only when the code is absent or
    ''' non-numeric.
    ''' </summary>
    Private Sub CarregarMoedaTalroLix()
        If IsNumeric(CodigoMoeda) Then
            txt_Moeda.Text = CodigoMoeda
            ' The code is run through the field's own Validating handler, with Nothing as the
            ' event arguments, so the description and quotation are filled the same way as for
            ' typed input. The method returns right after, without calling CalcularTotalMoeda.
            txt_Moeda_Validating(txt_Moeda, Nothing)
            Return
        End If

        ' The result is an untyped Object, so the member reads below are late-bound and resolved
        ' at run time.
        Dim cotacaoMoeda As Object = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornarSqlPesquisaCotacaoMoeda)

        ' When the query returns no row, the currency fields keep whatever they held before.
        If cotacaoMoeda Is Nothing Then
            Return
        End If

        txt_Moeda.Text = cotacaoMoeda.CD_MOEDA
        lbl_Moeda.Text = cotacaoMoeda.DS_MOEDA
        ' "standard" formatting gives two decimals with group separators. For example 5.1234 shows
        ' as "5.12" under an invariant-style culture.
        txt_VlCotacao.Text = Format(cotacaoMoeda.VL_COTACAO, "standard")
        ' Totals are recalculated only on this query path.
        CalcularTotalMoeda()
    End Sub

    Private Sub txt_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente.GotFocus
        ' ComFocus receives the hint text for the field as it gains focus. SemFocus below is its
        ' counterpart on losing focus.
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.")
    End Sub

    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente)
    End Sub

    Private Sub txt_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' Letras replaces each typed character before the TextBox sees it, so filtered keys never
        ' reach the text.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        Try

            ' Marked as handled for every key, not just the ones tested below.
            e.Handled = True

            ' Plain Enter moves to the next control in tab order.
            If e.KeyCode = Keys.Enter Then
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
            ' The configured search key opens the customer search, just as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Cliente_Click(sender, e)
            End If

            ' Shift+Enter also meets the Enter test above, so both moves run. This second one goes
            ' backwards from the sender.
            If e.Shift AndAlso e.KeyCode = Keys.Enter Then
                Me.SelectNextControl(sender, False, True, True, True)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cliente.Validating
        ' Reset before lookup, so a failed lookup leaves the code at 0. A 0 counts as a change
        ' against any previous non-zero customer.
        codigoCliente = 0
        ValidarCliente()

        ' A change of customer removes the note's cota viajante entries, but only once the note
        ' has a numeric code, meaning it exists. codigoClienteAnterior is not updated in this
        ' handler.
        If codigoClienteAnterior <> codigoCliente Then
            If IsNumeric(txt_Codigo.Text) Then
                _materialRepositorio.ExcluirCotaViajanteNota(txt_Codigo.Text)
            End If
        End If

        ' The operation type controls are enabled only when the public entity configuration
        ' applies. Otherwise they are disabled and their text and label are cleared, so no stale
        ' operation stays attached to the new customer.
        If VerificaConfiguracaoEntidadePublica() Then
            txtTipoOperacao.Enabled = True
            btnTipoOperacao.Enabled = True
            lblTipoOperacao.Enabled = True
            txtTipoOperacao.Enabled = True

        Else
            txtTipoOperacao.Enabled = False
            btnTipoOperacao.Enabled = False
            lblTipoOperacao.Enabled = False
            txtTipoOperacao.Enabled = False
            txtTipoOperacao.Text = ""
            lblTipoOperacao.Text = ""
        End If
    End Sub

End Class
