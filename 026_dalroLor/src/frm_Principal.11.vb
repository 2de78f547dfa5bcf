' Holds the main MDI window's menu and toolbar handlers, along with helpers that decide which
' optional menus appear. Most handlers pass a form instance and an integer to CentraMDIFilho,
' which opens that form as an MDI child. The NF-e handlers work differently: they build an nfe
' object and, unless the certificate central is in use, make sure the shared Ds_Nome_Certificado
' holds a certificate name. They then query a service-status endpoint chosen by the suffix of the
' NF-e version label. The two Validar methods read the order configuration for the current
' Codigo_Empresa and Codigo_Filial and show or hide menus, reporting any exception through
' Trata_Erros instead of letting it escape.
Imports dalroLor.MercosMobile
Imports Mivorio.Empresarial.Entities.NotificacaoForm
Imports Mivorio.Empresarial.Entities.NotificacaoForm.TipoNotificacao
Imports Mivorio.FormBase
Imports Mivorio.FormBase.NotificacaoFormSingleton
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios
Imports dalroLor.ControladorNotaTecnica
Imports Ninject
Imports System.Reflection

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Repository that ValidarConfiguracaoMobile reads the order configuration from. Nothing in
    ''' this file assigns it, so it must be set before that method runs. If it is not, the call
    ''' throws NullReferenceException, which that method's Catch sends to Trata_Erros, and the
    ''' mobile menu keeps its previous state.
    ''' </summary>
    Private _faturamentoRepositorio As FaturamentoRepositorio

    ''' <summary>
    ''' Builds a fresh list on every call, so the result depends on the local date at the moment of
    ''' calling. Six codes are always present. Each date threshold that today has reached appends
    ''' more codes on top of the earlier ones. Before the first threshold the list has 6 entries,
    ''' between the thresholds it has 9, and from the second threshold on it has 10.
    ''' </summary>
    Private Function RetornarCNAEsObrigatoriosTransmissao() As List(Of String)
        Dim cnaes As New List(Of String)
        cnaes.Add("4771701")
        cnaes.Add("4771703")
        cnaes.Add("4772500")
        cnaes.Add("4744099")
        cnaes.Add("4741500")
        cnaes.Add("4742300")

        ' Compares DateTime.Now.Date, so the time of day is ignored and the new codes count from
        ' midnight of the threshold day in local time.
        If DateTime.Now.Date >= New DateTime(2020, 3, 1) Then
            cnaes.Add("5611201")
            cnaes.Add("5611202")
            cnaes.Add("5611203")
        End If

        If DateTime.Now.Date >= New DateTime(2021, 4, 1) Then
            cnaes.Add("4724500")
        End If

        Return cnaes
    End Function

    ''' <summary>
    ''' Shows a notification through the shared singleton. It passes Me.Top and the difference
    ''' Me.Width - Me.Left as the placement values, so the position follows this window's current
    ''' bounds. The optional Yes/No actions are forwarded unchanged, and Nothing means no callback.
    ''' </summary>
    Private Sub ChamarNotificacao(mensagem As String, Optional tipoNotificacao As TipoNotificacao = TipoNotificacao.Informacao, Optional acaoSim As Action = Nothing, Optional acaoNao As Action = Nothing)
        ' CInt on Codigo_Usuario throws if the value cannot be converted, and nothing here catches
        ' it, so the exception reaches the caller.
        NotificacaoFormSingleton.Instancia.ExibirNotificacao(mensagem, tipoNotificacao, Nothing, Me.Top, Me.Width - Me.Left, acaoSim, acaoNao, CInt(Variaveis.Codigo_Usuario))
        ' Pumps the message queue so the notification can paint before the calling code carries on
        ' with its work.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows one integration menu according to NumeroPlataformaIntegracao in the order
    ''' configuration of the current company and branch. When no configuration row matches, neither
    ''' menu is touched and both keep their designer state.
    ''' </summary>
    Private Sub ValidarConfiguracaoMenuOpcionalIntegracao()
        Try
            ' Resolves the database context from the Ninject kernel rather than creating it here,
            ' so whatever binding is registered for BancoContexto decides its lifetime.
            Dim bancoControle As BancoContexto = IoC.Kernel.Get(Of BancoContexto)()
            ' Takes only the first row matching both company and branch; if several match, the
            ' rest are ignored.
            Dim configuracaoPedido As ConfiguracaoPedido = bancoControle _
                .BuscarTodosRegistros(Of ConfiguracaoPedido)(Function(x) x.CodigoEmpresa = Codigo_Empresa AndAlso
                                                                         x.CodigoFilial = Codigo_Filial).FirstOrDefault

            If configuracaoPedido IsNot Nothing Then
                Select Case configuracaoPedido.NumeroPlataformaIntegracao
                    ' Value 1 turns on the e-commerce item only and leaves the PluggTo item as it
                    ' already was.
                    Case 1
                        Me.EcommerceToolStripMenuItem.Enabled = True
                        Me.EcommerceToolStripMenuItem.Visible = True
                    ' Value 2 turns on the PluggTo item only and leaves the e-commerce item as it
                    ' already was.
                    Case 2
                        Me.PluggToStripMenuItem.Enabled = True
                        Me.PluggToStripMenuItem.Visible = True
                    ' Any other value, including 0, hides and disables both items.
                    Case Else
                        Me.EcommerceToolStripMenuItem.Enabled = False
                        Me.EcommerceToolStripMenuItem.Visible = False

                        Me.PluggToStripMenuItem.Enabled = False
                        Me.PluggToStripMenuItem.Visible = False
                End Select
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the mobile menu only when an order configuration exists for the current company and
    ''' branch and both its MobileChaveAplicacao and MobileChaveEmpresa are non-empty. For example,
    ''' an application key with an empty company key gives False.
    ''' </summary>
    Private Sub ValidarConfiguracaoMobile()
        Try
            ' AndAlso short-circuits, so the key properties are read only after the existence
            ' check passes, and a missing configuration yields False without dereferencing
            ' Nothing. ObterConfiguracoesPedido is called again for each property, so the three
            ' reads go to the repository separately.
            Dim habilitarOpcaoMobile = Not IsNothing(_faturamentoRepositorio.ObterConfiguracoesPedido(CInt(Codigo_Empresa), CInt(Codigo_Filial))) AndAlso
                                       (Not String.IsNullOrEmpty(_faturamentoRepositorio.ObterConfiguracoesPedido(CInt(Codigo_Empresa), CInt(Codigo_Filial)).MobileChaveAplicacao) AndAlso
                                        Not String.IsNullOrEmpty(_faturamentoRepositorio.ObterConfiguracoesPedido(CInt(Codigo_Empresa), CInt(Codigo_Filial)).MobileChaveEmpresa))

            ' Visible and Enabled are always set to the same value, so the item is never shown
            ' while disabled.
            Me.MobileToolStripMenuItem.Enabled = habilitarOpcaoMobile
            Me.MobileToolStripMenuItem.Visible = habilitarOpcaoMobile
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub mnu_Financeiro_Cadastros_Carteira_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cadastros_Carteira.Click
        Call CentraMDIFilho(Me, frm_Carteira, 2)
    End Sub

    Private Sub mnu_Financeiro_Cadastros_FrPagto_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cadastros_FrPagto.Click
        Call CentraMDIFilho(Me, frm_Forma_Pagamento, 2)
    End Sub

    Private Sub CAdasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnu_GerenciadorEmpresa_CadEmpresa.Click
        Call CentraMDIFilho(Me, frm_Empresa, 5)
    End Sub

    Private Sub mnu_GerenciadorEmpresa_CadFilial_Click(sender As Object, e As EventArgs) Handles mnu_GerenciadorEmpresa_CadFilial.Click
        Call CentraMDIFilho(Me, frm_Filial, 5)
    End Sub

    Private Sub DfsadfsafaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnu_Compras_NotaFiscal_Entrada.Click
        Call CentraMDIFilho(Me, frm_NotaFiscal_Entrada, 4)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_Clientes_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Clientes.Click
        Call CentraMDIFilho(Me, frm_Clientes, 1)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Fornecedor_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Fornecedor.Click
        ' Clears the shared frm_Nome before opening the supplier form. The toolbar button
        ' btn_Fornecedores opens the same form without resetting it.
        frm_Nome = ""
        Call CentraMDIFilho(Me, frm_Fornecedor, 1)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_Vendedor_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Vendedor.Click
        Call CentraMDIFilho(Me, frm_Vendedor, 1)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_Transportador_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Transportador.Click
        Call CentraMDIFilho(Me, frm_Transportador, 1)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Grupos_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Grupos.Click
        Call CentraMDIFilho(Me, frm_Materiais_Grupo, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_SubGrupos_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_SubGrupos.Click
        Call CentraMDIFilho(Me, frm_Materiais_SubGrupo, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Marcas_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Marcas.Click
        Call CentraMDIFilho(Me, frm_Materiais_Marca, 3)
    End Sub

    Private Sub mnu_Faturamento_Cadastros_Origem_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Cadastros_Origem.Click
        Call CentraMDIFilho(Me, frm_Origem, 1)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Unidades_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Unidades.Click
        Call CentraMDIFilho(Me, frm_Materiais_Unidade, 3)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Produtos_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Produtos.Click
        Call CentraMDIFilho(Me, frm_Materiais, 3)
    End Sub

    Private Sub mnu_Compras_Solicitacao_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Solicitacao.Click
        Call CentraMDIFilho(Me, frm_Compras_Solicitacao, 4)
    End Sub

    Private Sub mnu_Compras_Cotacao_Click(sender As Object, e As EventArgs) Handles mnu_Compras_Cotacao.Click
        Call CentraMDIFilho(Me, frm_Compras_Cotacao, 4)
    End Sub

    Private Sub mnu_Gerenciador_Empresa_Conf_Impostos_Click(sender As Object, e As EventArgs) Handles mnu_Gerenciador_Empresa_Conf_Impostos.Click
        Call CentraMDIFilho(Me, frm_Impostos, 5)
    End Sub

    Private Sub mnu_Gerenciador_Empresa_CadCFOP_Click(sender As Object, e As EventArgs) Handles mnu_Gerenciador_Empresa_CadCFOP.Click
        Call CentraMDIFilho(Me, frm_CFOP, 5)
    End Sub

    Private Sub mnu_Administracao_Programas_Click(sender As Object, e As EventArgs) Handles mnu_Administracao_Programas.Click
        Call CentraMDIFilho(Me, frm_Formularios, 8)
    End Sub

    Private Sub mnu_Financeiro_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Conta_Corrente.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Conta_Corrente, 2)
    End Sub

    Private Sub mnu_Faturamento_Prazo_Entrega_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Prazo_Entrega.Click
        Call CentraMDIFilho(Me, frm_Prazo_Entrega, 1)
    End Sub

    Private Sub mnu_Faturamento_OutrasNotas_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_OutrasNotas.Click
        Call CentraMDIFilho(Me, frm_Outras_Notas, 1)
    End Sub

    Private Sub mnu_Faturamento_TipoDeDocumento_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_TipoDeDocumento.Click
        Call CentraMDIFilho(Me, frm_Tipo_Documentos, 1)
    End Sub

    Private Sub mnu_Compras_OrdemDeCompra_Click(sender As Object, e As EventArgs) Handles mnu_Compras_OrdemDeCompra.Click

        Call CentraMDIFilho(Me, frm_Compras_Ordem_Compra, 4)

    End Sub

    Private Sub mnu_Financeiro_Baixa_Titulos_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Baixa_Titulos.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Baixa_Titulos, 2)
    End Sub
    Private Sub mnu_Financeiro_Contas_APagar_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Contas_APagar.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Titulos_APagar, 2)
    End Sub

    Private Sub mnu_Financeiro_ContasReceber_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_ContasReceber.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Titulos_AReceber, 2)
    End Sub

    Private Sub mnu_Exportar_Integracao_Contabil_Click(sender As Object, e As EventArgs) Handles mnu_Exportar_Integracao_Contabil.Click
        ' Hands a form name string rather than a form instance to Get_Exportacao_Arquivos,
        ' together with True.
        Call Get_Exportacao_Arquivos("frm_Exportar_Contabilidade", True)
    End Sub

    ''' <summary>
    ''' Queries the normal NF-e status endpoint. The four status handlers share one pattern and
    ''' differ only in the address they pass to WS_Status_Servico_2.
    ''' </summary>
    Private Sub mnu_NFE_ConsultaStatusServiço_Click(sender As Object, e As EventArgs) Handles mnu_NFE_ConsultaStatusServiço.Click
        Try
            Dim nota As New nfe
            ' With the certificate central off, a stored blank name triggers the certificate
            ' prompt. If the prompt still leaves the name blank, for example because the user
            ' cancelled, the handler returns silently without querying. With the central on, this
            ' check is skipped entirely.
            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = False Then
                If Trim(Ds_Nome_Certificado) = "" Then
                    Ds_Nome_Certificado = nota.Busca_Nome_X509()
                    If Trim(Ds_Nome_Certificado) = "" Then
                        Exit Sub
                    End If
                End If
            End If
            ' Records this form's name in the shared frm_Chamou before the web-service call, so
            ' code reached from nfe can tell which form started it.
            frm_Chamou = Me.Name
            ' Uses the last four characters of the version label. "3.10" and "4.00" make the same
            ' call, while any other suffix, including a label shorter than four characters, skips
            ' the query with no message.
            Select Case Microsoft.VisualBasic.Right(st_Versao_NFE.Text, 4)
                Case "3.10"
                    nota.WS_Status_Servico_2(Ds_Nome_Certificado, nota.WS_Endereco("NfeStatusServico", Nothing, 0))
                Case "4.00"
                    nota.WS_Status_Servico_2(Ds_Nome_Certificado, nota.WS_Endereco("NfeStatusServico", Nothing, 0))
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the normal status query, but the address comes from WS_Endereco_SCAN with 3.
    ''' The SVC-AN and SVC-RS handlers below pass 6 and 7 to the same method.
    ''' </summary>
    Private Sub mnu_NFE_ConsultaStatusServicoContingencia_Scan_Click(sender As Object, e As EventArgs) Handles mnu_NFE_ConsultaStatusServicoContingencia_Scan.Click
        Try
            Dim nota As New nfe
            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = False Then
                If Trim(Ds_Nome_Certificado) = "" Then
                    Ds_Nome_Certificado = nota.Busca_Nome_X509()
                    If Trim(Ds_Nome_Certificado) = "" Then
                        Exit Sub
                    End If
                End If
            End If
            frm_Chamou = Me.Name
            Select Case Microsoft.VisualBasic.Right(st_Versao_NFE.Text, 4)
                Case "3.10"
                    nota.WS_Status_Servico_2(Ds_Nome_Certificado, nota.WS_Endereco_SCAN(3, "NfeStatusServico"))
                Case "4.00"
                    nota.WS_Status_Servico_2(Ds_Nome_Certificado, nota.WS_Endereco_SCAN(3, "NfeStatusServico"))
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Contingency status query using WS_Endereco_SCAN with 6; the certificate and version handling
    ''' matches the normal query.
    ''' </summary>
    Private Sub mnu_NFE_ConsultaStatusServicoContingencia_SVCAN_Click(sender As Object, e As EventArgs) Handles mnu_NFE_ConsultaStatusServicoContingencia_SVCAN.Click
        Try
            Dim nota As New nfe
            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = False Then
                If Trim(Ds_Nome_Certificado) = "" Then
                    Ds_Nome_Certificado = nota.Busca_Nome_X509()
                    If Trim(Ds_Nome_Certificado) = "" Then
                        Exit Sub
                    End If
                End If
            End If
            frm_Chamou = Me.Name
            Select Case Microsoft.VisualBasic.Right(st_Versao_NFE.Text, 4)
                Case "3.10"
                    nota.WS_Status_Servico_2(Ds_Nome_Certificado, nota.WS_Endereco_SCAN(6, "NfeStatusServico"))
                Case "4.00"
                    nota.WS_Status_Servico_2(Ds_Nome_Certificado, nota.WS_Endereco_SCAN(6, "NfeStatusServico"))
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Contingency status query using WS_Endereco_SCAN with 7; the certificate and version handling
    ''' matches the normal query.
    ''' </summary>
    Private Sub mnu_NFE_ConsultaStatusServicoContingencia_SVCRS_Click(sender As Object, e As EventArgs) Handles mnu_NFE_ConsultaStatusServicoContingencia_SVCRS.Click
        Try
            Dim nota As New nfe
            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = False Then
                If Trim(Ds_Nome_Certificado) = "" Then
                    Ds_Nome_Certificado = nota.Busca_Nome_X509()
                    If Trim(Ds_Nome_Certificado) = "" Then
                        Exit Sub
                    End If
                End If
            End If
            frm_Chamou = Me.Name
            Select Case Microsoft.VisualBasic.Right(st_Versao_NFE.Text, 4)
                Case "3.10"
                    nota.WS_Status_Servico_2(Ds_Nome_Certificado, nota.WS_Endereco_SCAN(7, "NfeStatusServico"))
                Case "4.00"
                    nota.WS_Status_Servico_2(Ds_Nome_Certificado, nota.WS_Endereco_SCAN(7, "NfeStatusServico"))
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With the certificate central on, it calls ObterCertificadoParaAssinatura, ignores the
    ''' result, warns that the central is in use and returns. Otherwise it always reopens the
    ''' certificate prompt and overwrites Ds_Nome_Certificado, even with an empty name, which makes
    ''' the status handlers prompt again next time.
    ''' </summary>
    Private Sub mnu_NFE_SelecionarCertificado_Click(sender As Object, e As EventArgs) Handles mnu_NFE_SelecionarCertificado.Click
        Try
            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = True Then
                Variaveis.CentralCertificadosServico.ObterCertificadoParaAssinatura()
                MsgBox("Você está utilizando a Central de Certificados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            Else
                Dim nota As New nfe

                Ds_Nome_Certificado = nota.Busca_Nome_X509()

            End If
        Catch ex As Exception
            ' Unlike the other handlers in this file, this one passes the exception object itself
            ' to Trata_Erros.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub mnu_Contabilidade_PlanoDeContas_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_PlanoDeContas.Click
        Call CentraMDIFilho(Me, frm_Plano_Contas, 6)
    End Sub

    Private Sub mnu_Contabilidade_CME_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_CME.Click
        Call CentraMDIFilho(Me, frm_CME, 6)
    End Sub

    Private Sub TransferênciasEntreContasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransferênciasEntreContasToolStripMenuItem.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Conta_Corrente_Transferencias, 2)
    End Sub

    Private Sub LançamentosDiáriosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LançamentosDiáriosToolStripMenuItem.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Lancamentos_Diarios, 2)
    End Sub

    Private Sub mnu_Financeiro_Cheques_Emitidos_Cadastrar_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cheques_Emitidos_Cadastrar.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Cheques_Emitidos, 2)
    End Sub

    Private Sub mnu_NFE_Inutilizacao_Click(sender As Object, e As EventArgs) Handles mnu_NFE_Inutilizacao.Click
        Call CentraMDIFilho(Me, frm_Nfe_Inutilizacao, 7)
    End Sub

    Private Sub mnu_Financeiro_Cheques_Recebidos_Cadastrar_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cheques_Recebidos_Cadastrar.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Cheques_Recebidos, 2)
    End Sub

    Private Sub mnu_Estoque_Consultas_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Consultas.Click
        Call CentraMDIFilho(Me, frm_Consulta_Estoque, 3)
    End Sub

    Private Sub mnu_Faturamento_Veiculos_Cadastro_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Veiculos_Cadastro.Click
        Call CentraMDIFilho(Me, frm_Transportador_Veiculos, 1)
    End Sub

    Private Sub mnu_Faturamento_Veiculos_Modelos_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Veiculos_Modelos.Click
        Call CentraMDIFilho(Me, frm_Veiculos_Modelo, 1)
    End Sub

    Private Sub mnu_Faturamento_Veiculos_Marca_Click(sender As Object, e As EventArgs) Handles mnu_Faturamento_Veiculos_Marca.Click
        Call CentraMDIFilho(Me, frm_Veiculos_Marca, 1)
    End Sub

    Private Sub mnu_Estoque_Cadastros_Servicos_Click(sender As Object, e As EventArgs) Handles mnu_Estoque_Cadastros_Servicos.Click
        Call CentraMDIFilho(Me, frm_Servicos, 3)
    End Sub

    Private Sub mnu_Contabilidade_TabelaContabil_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_TabelaContabil.Click
        Call CentraMDIFilho(Me, frm_Tabela_Contabil, 6)
    End Sub

    Private Sub mnu_Contabilidade_MensagemPadrao_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_MensagemPadrao.Click
        Call CentraMDIFilho(Me, frm_Mensagem, 0)
    End Sub

    Private Sub mnu_Contabilidade_Historicos_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Historicos.Click
        Call CentraMDIFilho(Me, frm_Contabil_Historicos, 6)
    End Sub

    Private Sub mnu_Administracao_Script_Click(sender As Object, e As EventArgs) Handles mnu_Administracao_Script.Click
        Call CentraMDIFilho(Me, frm_ScriptSQL, 0)
    End Sub

    Private Sub mnu_Administracao_ScriptsAtualizacao_Click(sender As Object, e As EventArgs) Handles mnu_Administracao_ScriptsAtualizacao.Click
        ' The form comes from the Ninject kernel rather than the default form instance, so its
        ' constructor dependencies are injected by the container's binding.
        Call CentraMDIFilho(Me, IoC.Kernel.Get(Of frm_ScriptsAtualizacaoSistema)(), 8)
    End Sub

#Region "Botões Panel - Inicio"

    ''' <summary>
    ''' Switches company or branch. After a No, nothing changes. After a Yes, it closes every child
    ''' window, deactivates the technical-note controller, opens the selection form and then updates
    ''' the SKC chart-of-accounts menu.
    ''' </summary>
    Private Sub btnEmpresas_Click(sender As Object, e As EventArgs) Handles btnEmpresas.Click
        Try
            If MsgBox("Confirma Realizar Troca de Empresa/Filial?" & vbNewLine &
                      "TODAS AS JANELAS SERÃO FECHADAS, OS DADOS NÃO SALVOS SERÃO PERDIDOS!", vbYesNo + vbCritical, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Dispose removes each child without raising its closing events, so unsaved edits are
            ' lost without their own prompts, as the confirmation text warns. MdiChildren returns
            ' an array, so disposing inside the loop does not disturb the iteration.
            For Each Janela As Form In Me.MdiChildren
                Janela.Dispose()
            Next

            ' Clears the shared ControladorNotaTecnica.Ativo flag before the selection runs, so
            ' its state is not carried over from the previous company.
            ControladorNotaTecnica.Ativo = False

            Call Centra_Pesquisa_Sem_Maximizar(frm_Empresa_Selecao)

            ' Runs after the selection call returns, so the SKC item's visibility is evaluated
            ' against whatever company and branch are current at that point.
            If Verifica_Dados_Adicionais_Filial() = False Then
                mnu_Contabilidade_Plano_Contas_SKC.Visible = False
            Else
                mnu_Contabilidade_Plano_Contas_SKC.Visible = True
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnClientes_Click(sender As Object, e As EventArgs) Handles btnClientes.Click
        ' Reuses the shared Get_Tela_Padrao entry point with index 0; btn_Vendas uses the same
        ' routine with 2.
        Call Get_Tela_Padrao(0)
    End Sub

    Private Sub btn_Fornecedores_Click(sender As Object, e As EventArgs) Handles btn_Fornecedores.Click
        ' Opens the supplier form like the menu entry, but leaves frm_Nome as it is.
        Call CentraMDIFilho(Me, frm_Fornecedor, 1)
    End Sub

    Private Sub btn_Compras_Click(sender As Object, e As EventArgs) Handles btn_Compras.Click
        Call CentraMDIFilho(Me, frm_NotaFiscal_Entrada, 4)
    End Sub

    Private Sub btn_Vendas_Click(sender As Object, e As EventArgs) Handles btn_Vendas.Click
        Call Get_Tela_Padrao(2)
    End Sub

#End Region

#Region "Funções"

    Private Sub Carrega_Imagens()


    End Sub

#End Region

    Private Sub mnu_Financeiro_Cadastros_Convenios_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_Cadastros_Convenios.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Boletos_Convenio, 2)
    End Sub

    Private Sub mnu_Contabilidade_Centro_Custo_Click(sender As Object, e As EventArgs) Handles mnu_Contabilidade_Centro_Custo.Click
        Call CentraMDIFilho(Me, frm_Centro_Custos, 6)
    End Sub

    Private Sub mnu_Financeiro_BoletosBancarios_Remessa_Click(sender As Object, e As EventArgs) Handles mnu_Financeiro_BoletosBancarios_Remessa.Click
        Call CentraMDIFilho(Me, frm_Financeiro_Boletos_Arquivo_Remessa, 2)
    End Sub
End Class
