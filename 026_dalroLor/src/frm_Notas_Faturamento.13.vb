' This part of the notes form turns its toolbar buttons into keyboard shortcuts, and sends the XML
' of an authorized note when the integration button is clicked. On Load it sets up the form,
' builds its repositories and services, and copies billing, NFS-e, branch, tax, system and user
' settings into form-level fields that the rest of the class reads. Shown runs after Load, so it
' can rely on that state. It closes the form when the branch has no active invoice series, and for
' the quick-register caller it locates the record and starts the NF-e document automatically.
' ValidaAutorizacaoFaturamento compares a series number against the server-app configuration.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports System.Math
Imports Ninject
Imports Mivorio
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels.NFE.Entities
Imports Mivorio.Empresarial.Design.ViewModels.NFE.Mappers
Imports Mivorio.Empresarial.Design.ViewModels.NFE.Validators
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento

Partial Public Class frm_Notas_Faturamento
    Inherits Form

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try

            ' Builds a SendKeys string from the key name that Busca_Descricao_Tecla returns for
            ' the save code, wrapped in braces. For example, a returned name of F5 becomes "{F5}".
            ' The click then goes down the same path as pressing that key on the form, so save
            ' logic lives in one place.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Err As Exception
            ' Each handler reports failures through Trata_Erros. It appends the current method
            ' name, found by reflection, to the exception text, and passes the form name, so the
            ' message shows which event failed.
            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try

            ' Same key-forwarding pattern as the save button, using the cancel key code.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try

            ' Help is forwarded as the key mapped to Cd_Ajuda.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try

            ' The information button sends the key mapped to Cd_InfoTab.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            ' Exit is also routed through its key, so closing by button or by key follows one
            ' path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btnIntegrarMivorioZen_Click(sender As Object, e As EventArgs) Handles btnIntegrarMivorioZen.Click
        ' Both the launch status and the NF-e status must be Autorizada. In any other combination
        ' the click does nothing and shows no message. The non-short-circuit And evaluates both
        ' enum comparisons, which is harmless here.
        If _statusLancamento = Utilitarios.Enums.Faturamento.EStatusLancamento.Autorizada And _statusNfe = Utilitarios.Enums.Faturamento.EStatusNfe.Autorizada Then
            ' frm_Chamou is set with the "_Danfe" suffix before the send call, so code that reads
            ' frm_Chamou during the send sees this form as the caller.
            frm_Chamou = Me.Name & "_Danfe"
            EnviarXmlQDrive()
        End If
    End Sub

    Private Sub frm_Notas_Faturamento_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
#Region "Variáveis Globais"
            ' Reset on every Show, so automatic invoicing only runs when the quick-register branch
            ' below turns it on again.
            X_Faturar_Automaticamente = False
            ' Counts active series rows for the current company and branch. A result of zero or
            ' less means no series is linked, and the form cannot issue notes.
            If Busca_Count("TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & " AND X_ATIVO = 1") <= 0 Then
                MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' The form is disposed and the handler exits at once, so none of the
                ' caller-specific logic below runs against a closed form.
                Me.Dispose()
                Exit Sub
            End If

            ' frm_Nome tells which screen opened this form. Only the two register callers get
            ' special handling here, and any other value leaves the blank form from Load.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO", "CHAMOU_CADASTRO_RAPIDO"
                    ' A record is located only when a positive code was passed in. A zero or
                    ' negative code keeps the empty new-note state.
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
                    ' Only the quick-register caller invoices automatically. The flag is set
                    ' before Documento_NFE so that routine can see it is running without user
                    ' interaction.
                    If frm_Nome = "CHAMOU_CADASTRO_RAPIDO" Then
                        X_Faturar_Automaticamente = True
                        Documento_NFE()
                    End If
            End Select

#End Region
        Catch Err As Exception
            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Notas_Faturamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The tab-order manager is built before the Try, and SetTabOrder uses the across-first
        ' scheme, which orders controls by rows.
        Dim TabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)
        Dim TabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
        Try

#Region "Configuração do Formulário"

            TabOrderManager.SetTabOrder(TabScheme)
            ' Permissions, menu tips, images, saved layout and the focus textbox are applied
            ' first, so the controls exist in their final state before the settings below enable
            ' or hide them.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            CarregarConfiguracoesIntegracao(cdRaisMunicipio, integracaoPE, ambiente)

            ' Both ADO recordsets share the global connection CnBanco and use client-side cursors,
            ' so rows are cached locally after opening.
            TbNotaFaturamento.ActiveConnection = CnBanco
            TbNotaFaturamento.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' The database context comes from the IoC kernel and is shared by every service built
            ' below, so they all work in the same context instance.
            _bancoContexto = Negocios.IoC.Kernel.[Get](Of Mivorio.Empresarial.BD.BancoContexto)()

            _notaFiscalVendaServico = New Negocios.Faturamento.NotaFiscalVendaServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, _bancoContexto)
            _financeiroRepositorio = New Repositorio.Financeiro.FinanceiroRepositorio(DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _filialRepositorio = New Repositorio.FilialRepositorio.FilialRepositorio(DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _faturamentoRepositorio = New Repositorio.Faturamentos.FaturamentoRepositorio()
            _faturamentoServicoBusca = New Repositorio.Faturamentos.FaturamentoServicoBusca(_bancoContexto)


            TbNotaFaturamento_Total.ActiveConnection = CnBanco
            TbNotaFaturamento_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            _configuracaoFaturamento = _repositorioFaturamento.ObterConfiguracao(Codigo_Empresa, Codigo_Filial)
            _buscaFaturamentoServico = New Repositorio.Faturamentos.BuscaFaturamentoServico(_bancoContexto)
            _buscaEntidadeServico = New Negocios.Cadastros.BuscaEntidadeServico(_bancoContexto)
            ' Reads the branch's e-doc integration type straight from the table. The 0 passed in
            ' is the fallback value for retornarValorConsulta.
            _tipoIntegracaoEdoc = Funcoes.retornarValorConsulta(Of Utilitarios.Enums.GerenciadorEmrepsa.ETipoIntegracaoEdoc)($"SELECT CD_TIPO_INTEGRA_EDOC FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", 0)
            _reformaTributariaServico = New Mivorio.Empresarial.Negocios.ReformaTributaria.ReformaTributariaServico(Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, _bancoContexto)
            _entidadeRepositorio = New Empresarial.Repositorio.Cadastros.EntidadeRepositorio(Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _nfcomQrCodeServico = New Negocios.Faturamento.NFCom.NFComQrCodeServico(Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _visualizacaoWebServico = New VisualizacaoWebServico
            _repositorio = New Empresarial.DBO.RepositorioBaseEmpresarial
            _nfComunicacaoServico = New Negocios.Faturamento.NFCom.NFComunicacaoServico(Codigo_Empresa, Codigo_Filial)

            Dim dT_Config_Fatur_Serv As New DataSet
            dT_Config_Fatur_Serv = Get_Configuracoes_NFSE()
            ' Every settings block below checks that the table and its first row exist before
            ' reading. When either is missing, the related fields keep whatever value they already
            ' had.
            If dT_Config_Fatur_Serv.Tables.Count > 0 Then
                If dT_Config_Fatur_Serv.Tables(0).Rows.Count > 0 Then
                    X_Cancela_NFSE_Somente_Site = dT_Config_Fatur_Serv.Tables(0).Rows(0).Item("X_CANCELA_NFSE_SOMENTE_SITE").ToString
                    X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE = dT_Config_Fatur_Serv.Tables(0).Rows(0).Item("X_ADICIONA_FORMA_PAGAMENTO_PARCELA_XML_NFSE").ToString
                End If
            End If

            Dim dT_Config_Fatur As New DataSet
            dT_Config_Fatur = Get_Configuracoes_Faturamento()
            If dT_Config_Fatur.Tables.Count > 0 Then
                If dT_Config_Fatur.Tables(0).Rows.Count > 0 Then
                    X_Solicita_MSG_Cancelamento = dT_Config_Fatur.Tables(0).Rows(0).Item("X_SOLICITA_MENSAGEM_CANCELAMENTO_NF").ToString
                    X_Ajustar_Data_Hora_Saida = dT_Config_Fatur.Tables(0).Rows(0).Item("X_AJUSTAR_DATA_HORA_SAIDA_AUTOMATICAMENTE").ToString
                    X_Validar_Melhor_Forma_Pagamento = dT_Config_Fatur.Tables(0).Rows(0).Item("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").ToString
                    X_Detalhar_Custos_Automatico = dT_Config_Fatur.Tables(0).Rows(0).Item("X_DETALHAR_CUSTOS_AUTOMATICAMENTE").ToString
                    X_Gerar_MSG_Simples_Nacional_Automatico = dT_Config_Fatur.Tables(0).Rows(0).Item("X_GERAR_MENSAGEM_SIMPLES_NACIONAL_AUTOMATICO").ToString
                    X_Gerar_Codigo_Nome_Obs_NF = dT_Config_Fatur.Tables(0).Rows(0).Item("X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF").ToString
                    X_Transportador_Obrigatorio = dT_Config_Fatur.Tables(0).Rows(0).Item("X_OBRIGATORIO_TRANSPORTADOR").ToString
                    X_Veiculo_Obrigatorio = dT_Config_Fatur.Tables(0).Rows(0).Item("X_OBRIGATORIO_VEICULO").ToString
                    X_Validar_Credito_Pedido_Importado = dT_Config_Fatur.Tables(0).Rows(0).Item("X_VALIDAR_CREDITO_PEDIDO_IMPORTADO").ToString
                    ' Brand and species are copied only when not DBNull. Otherwise the previous
                    ' Desc_Marca and Desc_Especie stay in place.
                    If IsDBNull(dT_Config_Fatur.Tables(0).Rows(0).Item("DS_MARCA")) = False Then
                        Desc_Marca = dT_Config_Fatur.Tables(0).Rows(0).Item("DS_MARCA").ToString
                    End If
                    If IsDBNull(dT_Config_Fatur.Tables(0).Rows(0).Item("DS_ESPECIE")) = False Then
                        Desc_Especie = dT_Config_Fatur.Tables(0).Rows(0).Item("DS_ESPECIE").ToString
                    End If
                    X_Alertar_Volume_Nota_Esta_Zerado = dT_Config_Fatur.Tables(0).Rows(0).Item("X_ALERTAR_VOLUME_NOTA_ESTA_ZERADO").ToString
                    X_Deduzir_Desconto_Financeiro = dT_Config_Fatur.Tables(0).Rows(0).Item("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString
                    ' The default series is written straight into the textbox. It is stored in
                    ' Nr_Serie_Padrao_NF only when the text is numeric, so an empty or DBNull
                    ' column leaves that field untouched.
                    txt_SerieNF.Text = dT_Config_Fatur.Tables(0).Rows(0).Item("CD_SERIE_PADRAO_NF").ToString
                    If IsNumeric(txt_SerieNF.Text) Then
                        Nr_Serie_Padrao_NF = txt_SerieNF.Text
                    End If
                    X_Validar_Pendencia_Financeira_Pedido_Importado = dT_Config_Fatur.Tables(0).Rows(0).Item("X_VALIDAR_PENDENCIA_FINANCEIRA_PEDIDO_IMPORTADO").ToString
                    Nr_Dias_Verificar_Ultima_Venda = dT_Config_Fatur.Tables(0).Rows(0).Item("NR_DIAS_AVISO_ULTIMA_VENDA").ToString
                    X_Revalidar_Bloquear_Vendas_Prazo = dT_Config_Fatur.Tables(0).Rows(0).Item("X_REVALIDAR_BLOQUEAR_VENDAS_PRAZO").ToString
                    X_Reprocessar_IRRF_NF = dT_Config_Fatur.Tables(0).Rows(0).Item("X_REPROCESSAR_IRRF_NF").ToString
                    X_Revalidar_Frete_Outros_Origem = dT_Config_Fatur.Tables(0).Rows(0).Item("X_REVALIDAR_FRETE_OUTROS_ORIGEM").ToString
                    X_Gera_PDF_DANFE_Tabela_Auxiliar = dT_Config_Fatur.Tables(0).Rows(0).Item("X_GERA_PDF_DANFE_TABELA_AUXILIAR").ToString
                    X_Gera_Regra_OBS_Emissao_Entrada = dT_Config_Fatur.Tables(0).Rows(0).Item("X_GERA_REGRA_OBS_EMISSAO_ENTRADA").ToString
                    X_Validar_Pendencia_Financeira_Orcamento_Importado = dT_Config_Fatur.Tables(0).Rows(0).Item("X_VALIDAR_PENDENCIA_FINANCEIRA_ORCAMENTO_IMPORTADO").ToString
                    X_Validar_Credito_Orcamento_Importado = dT_Config_Fatur.Tables(0).Rows(0).Item("X_VALIDAR_CREDITO_ORCAMENTO_IMPORTADO").ToString
                    Nr_Ind_Pres = dT_Config_Fatur.Tables(0).Rows(0).Item("NR_IND_PRES").ToString
                    X_Utiliza_Destino_Operacao = dT_Config_Fatur.Tables(0).Rows(0).Item("X_UTILIZA_DESTINO_OPERACAO").ToString
                    X_Validar_Credito_Ordem_Servico_Importado = dT_Config_Fatur.Tables(0).Rows(0).Item("X_VALIDAR_CREDITO_ORDEM_SERVICO_IMPORTADO").ToString
                    ' The null-conditional operator only guards against Nothing. A DBNull value in
                    ' the column still goes through ToString.
                    CodigoMoeda = dT_Config_Fatur.Tables(0).Rows(0).Item("CD_MOEDA")?.ToString
                End If
            End If

            Dim dT_Config_Fil As New DataSet
            dT_Config_Fil = Get_Configuracoes_Filial()
            If dT_Config_Fil.Tables.Count > 0 Then
                If dT_Config_Fil.Tables(0).Rows.Count > 0 Then
                    Nr_Regime_Apuracao_Custo = dT_Config_Fil.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                    ImportarQDrive = dT_Config_Fil.Tables(0).Rows(0).Item("X_INTEGRA_Q_DRIVE").ToString
                End If
            End If

            Dim dT_Config_Imp As New DataSet
            dT_Config_Imp = Get_Configuracoes_Impostos()
            If dT_Config_Imp.Tables.Count > 0 Then
                If dT_Config_Imp.Tables(0).Rows.Count > 0 Then
                    Nr_Tributacao = dT_Config_Imp.Tables(0).Rows(0).Item("CD_TRIBUTACAO").ToString
                    Pr_Credito_Simples_Nacional = dT_Config_Imp.Tables(0).Rows(0).Item("PR_CREDITO_SIMPLES_NACIONAL").ToString
                End If
            End If

            ' DBNull.ToString gives an empty string, so a missing tax row or null column would
            ' leave non-numeric text here. Forcing "0" keeps later numeric use from failing.
            If IsNumeric(Pr_Credito_Simples_Nacional) = False Then
                Pr_Credito_Simples_Nacional = "0"
            End If

            ' Cost regimes 0 and 2 disable the costs button. Any other regime value leaves it as
            ' the permissions step set it.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then
                Me.btn_Custos.Enabled = False
            End If

            Dim dT_Config_Padr_Sis As New DataSet
            dT_Config_Padr_Sis = Get_Configuracoes_Padrao_Sistema()
            If dT_Config_Padr_Sis.Tables.Count > 0 Then
                If dT_Config_Padr_Sis.Tables(0).Rows.Count > 0 Then
                    X_Imprimir_Boleto_Faturamento_Rapido = dT_Config_Padr_Sis.Tables(0).Rows(0).Item("X_IMPRIMIR_BOLETO_GERAR_DANFE").ToString
                    X_Enviar_Email_Notas_Faturamento = dT_Config_Padr_Sis.Tables(0).Rows(0).Item("X_ENVIAR_EMAIL_NOTAS_FATURAMENTO").ToString
                    ' The serie-on-typing flag is copied only when not DBNull. Its previous value
                    ' survives a null column.
                    If Not IsDBNull(dT_Config_Padr_Sis.Tables(0).Rows(0).Item("X_GRAVAR_SERIE_AO_DIGITAR")) Then X_Gravar_Serie_ao_Digitar = dT_Config_Padr_Sis.Tables(0).Rows(0).Item("X_GRAVAR_SERIE_AO_DIGITAR").ToString
                    X_Envio_Email_Automatico = dT_Config_Padr_Sis.Tables(0).Rows(0).Item("X_ENVIAR_EMAIL_NOTAS_FATURAMENTO").ToString
                    X_Bloquear_Lcto_Dias_Venda_Vencido = dT_Config_Padr_Sis.Tables(0).Rows(0).Item("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString
                    ' Assigned as the raw column object, with no ToString, unlike the neighbouring
                    ' settings.
                    validarFiliaisCarteiraPagamento = dT_Config_Padr_Sis.Tables(0).Rows(0).Item("X_VALIDAR_CLIENTES_FILIAL")
                End If
            End If

            Dim dT_Config_Usr As New DataSet
            dT_Config_Usr = Get_Configuracoes_Usuario()
            If dT_Config_Usr.Tables.Count > 0 Then
                If dT_Config_Usr.Tables(0).Rows.Count > 0 Then
                    X_Exibir_Pendecia_Financeira = dT_Config_Usr.Tables(0).Rows(0).Item("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString
                    X_Conferencia_Produto = dT_Config_Usr.Tables(0).Rows(0).Item("X_CONFERENCIA_PRODUTOS_NF_VENDA").ToString
                    X_Zerar_Itens_Entrega = dT_Config_Usr.Tables(0).Rows(0).Item("X_PERMITIR_ZERAR_ITENS_ENTREGA_NF").ToString
                    X_Permitir_Alterar_Desconto_Orcamento = dT_Config_Usr.Tables(0).Rows(0).Item("X_PERMITIR_ALTERAR_DESCONTO_ORCAMENTO_NF").ToString
                    X_Permitir_Copiar_NF_Venda = dT_Config_Usr.Tables(0).Rows(0).Item("X_PERMITIR_COPIAR_NF_VENDA").ToString
                    Pr_Maximo_Desconto_Usuario = dT_Config_Usr.Tables(0).Rows(0).Item("PR_MAXIMO_DESCONTO_SAIDAS").ToString
                    X_Solicitar_Baixa_Adiantamento_NFV = dT_Config_Usr.Tables(0).Rows(0).Item("X_SOLICITAR_BAIXA_ADIANTAMENTO_NFV").ToString
                    X_Permite_Desconto_Item_Promocao = dT_Config_Usr.Tables(0).Rows(0).Item("X_PERMITE_DESCONTO_ITEM_EM_PROMOCAO_PDV").ToString
                End If
            End If

            ' X_Utiliza_Destino_Operacao was filled from column text, so this comparison relies on
            ' VB converting that text to Boolean. Text such as "True" or "False" shows the panel
            ' and combo or hides both.
            If X_Utiliza_Destino_Operacao = True Then
                Me.cmb_Nr_Destino_Operacao.Enabled = True
                Me.Pnl_Destino_Operacao.Visible = True
            Else
                Me.cmb_Nr_Destino_Operacao.Enabled = False
                Me.Pnl_Destino_Operacao.Visible = False
            End If

            ' The integration button is shown only when the branch setting is on, which is the
            ' same button whose click handler sends the XML.
            If ImportarQDrive Then
                btnIntegrarMivorioZen.Visible = True
            Else
                btnIntegrarMivorioZen.Visible = False
            End If

            '### Variáveis de Validação somente para Verificar quando se Perde o Foco de um Campo, verificar se o Conteúdo foi Alterado e 
            '### permitir ou não a gravação dos itens, havendo mudança (True) ou não havendo (False)
            '-------------------------------------------------------------------------------
            X_Alterou_Valores = False
            '-------------------------------------------------------------------------------
            If Codigo_Usuario <> 0 Then
                ' The generate-finance button stays visible only when Codigo_Usuario is 0. Every
                ' other user code hides it.
                Me.btn_Gerar_Financeiro.Visible = False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Carregando CNPJ Filial."
            ' DoEvents lets the status bar repaint with the waiting text before the blocking
            ' lookup below runs.
            Application.DoEvents()
            ' Fetches the branch CPF/CNPJ by company and branch. The replaces that follow strip
            ' formatting, so for example 11.222.333/0001-44 becomes 11222333000144 before
            ' trimming.
            Nr_CNPJ_Filial = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ",
                                                                       "SEL_EMPRESAS_FILIAIS",
                                                                       "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial)

            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, ".", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "/", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "-", "")
            Nr_CNPJ_Filial = Trim(Nr_CNPJ_Filial)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cidade NFS-e."
            Application.DoEvents()
            ' The NFS-e city code comes from the same company and branch pair, with the filter
            ' terms in the opposite order.
            Cod_Cidade_NFSe = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CODIGO_NFSE",
                                                                       "SEL_NFSE_CONFIGURACOES",
                                                                       "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)

            Call Carrega_Configuracoes_Empresa()
            Call Carrega_Configuracoes_Filial()
            ' For this company type the calculation button is made visible but starts disabled.
            If TipoEmpresa = 13 Then
                btnCalc.Visible = True
                btnCalc.Enabled = False
            End If

            Call Get_Grupo_Tributacao_ICMS_Destinatario()
            ' The payment-validation result, the NFS-e repository and its configuration, and the
            ' status, finance and server-app lookup services are all created here. They must exist
            ' before Novo(0) and any later validation that reads them.
            _validacaoFormaPagamento = New Parametros.RetornoValidacaoFormaPagamento()
            _nfseRepositorio = New Repositorio.Faturamentos.NfseRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _configuracaoNfse = _nfseRepositorio.BuscarConfiguracao(Codigo_Empresa, Codigo_Filial)
            _statusOrdemServico = New Repositorio.Faturamentos.Cadastros.BuscaStatusServico(_bancoContexto)
            _buscaFinanceiroServico = New Repositorio.Financeiro.BuscaFinanceiroServico(_bancoContexto)
            _buscaServerAppServico = New Repositorio.ServerApp.BuscarServerAppServico(_bancoContexto)
            ' Novo(0) prepares the blank note. The series Validating handler is then called by
            ' hand, because setting Text in code does not raise Validating, so the default series
            ' read above is still validated.
            Novo(0)
            If IsNumeric(txt_SerieNF.Text) Then
                Call txt_SerieNF_Validating(Me, New CancelEventArgs)
            End If

            ' Lógica para Desabilitar Campos da TalroLix e outras condições específicas
            HabilitarCamposTalroLix()

            ' Capturar as Variáveis de Integração e Filial
            configuracoesEmpresa = ObterConfiguracoesEmpresa()
            ' The integration data is looked up by branch and user, and the integration service
            ' gets the shared context plus branch, company and user codes.
            Dim integracao As New Mivorio.Empresarial.Servico.IntegracaoEDoc
            dadosIntegracao = integracao.BuscarDadosIntegracao(Codigo_Filial, Codigo_Usuario)
            _integracaoZen = New Negocios.Integracoes.Zen.IntegracaoZenServico(_bancoContexto, Codigo_Filial, Codigo_Empresa, Codigo_Usuario)
            ' The e-doc send button starts hidden. The delivery-address helper that follows gets
            ' entity code 0 when no client is filled in.
            btnEnviarEDoc.Visible = False

            ' Preenche dados de Entrega
            _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega,
                                                                   btnEnderecoEntrega, pnlEnderecoEntrega, ' Objetos a serem exibidos
                                                                    If(txt_Cliente.Text = "", 0, txt_Cliente.Text), ' Codigo da Entidade
                                                                   False)
#End Region
        Catch Err As Exception
            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Function ValidaAutorizacaoFaturamento(numeroSerieNf As String) As Boolean

        ' Reads the server-app configuration. Nothing means no configuration, and the function
        ' returns False.
        Dim configuracaoConsultaPos = _buscaServerAppServico.ObterConfiguracaoServerApp

        If configuracaoConsultaPos IsNot Nothing Then

            ' Both a stored series code and a non-empty series argument are required. An empty
            ' string or Nothing returns False before any conversion.
            If configuracaoConsultaPos.CodigoSerie IsNot Nothing AndAlso Not String.IsNullOrEmpty(numeroSerieNf) Then

                ' The argument is converted with CDbl for the comparison, so non-numeric text
                ' raises an exception that this function does not catch. For example, "1" against
                ' a CodigoSerie of 1 with a SerieCertificado present returns True.
                If configuracaoConsultaPos.CodigoSerie = CDbl(numeroSerieNf) AndAlso configuracaoConsultaPos.SerieCertificado IsNot Nothing Then

                    Return True

                End If

            End If

        End If

        ' Reached for a missing configuration, a missing series code, an empty argument, a
        ' different series, or no certificate series.
        Return False

    End Function
End Class
