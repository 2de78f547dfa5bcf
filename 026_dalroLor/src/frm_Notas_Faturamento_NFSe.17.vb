' Implements keyboard-driven record actions for the service invoice (NFS-e) form: the toolbar
' buttons do not act directly but send the keystroke mapped to each action, and the form's KeyDown
' handler routes that key to Novo, Gravar, Localizar, Alterar, Excluir or Cancelar. Load binds the
' invoice recordsets to the shared connection, copies configuration rows into form-level flags,
' builds the repositories and services, and starts a blank record with Novo. Shown runs
' afterwards: it closes the form when the branch has no active invoice series, and otherwise uses
' the caller-set frm_Nome to load a record and possibly issue the NFS-e at once. Most handlers
' send exceptions to Trata_Erros along with the handler's name.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Repositorio.Impressao
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.ReimpressaoDanfe
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Configuracoes
Imports Mivorio.Empresarial.Autorizador
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Integracao
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Central shortcut dispatcher: every branch requires Shift to be up, and each sets e.Handled
    ''' to False so the key is not marked as consumed after the action runs.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_NFSe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' New clears the form through Novo(False), then focuses the code box only if Novo left
            ' it enabled.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(False)

                If txt_Codigo.Enabled = True Then

                    Call txt_Codigo.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(False)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                ' Before opening the search, a user holding X_ALTERAR permission is offered a save
                ' when btn_Editar is disabled and lbl_Cod matches a row in TBL_NOTAS_FATURAMENTO;
                ' answering No only clears the shared error provider.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If Verifica_Localizar(lbl_Cod.Text, "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO", 0) = True Then

                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(False)
                            Else
                                Call frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' If the error provider still reports errors, for example after Gravar failed,
                ' Exit Try skips the search so the current record stays on screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Try
                End If

                ' frm_Nome is shared between forms and tells the search form who opened it;
                ' Localizar then loads whatever record the search left selected.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqNotas_Faturamento, "frm_Notas_Faturamento_NFSe", False, False)
                Call Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False


            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                If txt_Codigo.Enabled = True Then

                    Call txt_Codigo.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                ' Shows table information for TBL_NOTAS_FATURAMENTO, using the
                ' SEL_NOTAS_FATURAMENTO view as the data source.
                Call Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO", "SEL_NOTAS_FATURAMENTO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Call Me.Close()

            End If
        Catch ex As Exception
            ' The handler's name is added to the message through reflection, so the error report
            ' names the event that failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_NFSe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab together with this form.
            Call Enter_Tab(Me, e)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ' BARRA DE MENUS
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try

            ' Busca_Descricao_Tecla gives the name of the key bound to the action, and the braces
            ' put it in SendKeys notation for named keys, such as {F5}; the key then arrives
            ' through KeyDown like a real key press.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form as the caller before the search key is sent; KeyDown
            ' separately sets frm_Nome.
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Async Sub frm_Notas_Faturamento_NFSe_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' The auto-issue flag is reset on every show, so only the CHAMOU_CADASTRO_RAPIDO path
            ' below turns it on.
            X_Faturar_Automaticamente = False

            ' Needs at least one active series row for the current company and branch; with zero,
            ' the form is disposed and Shown exits before any record is loaded.
            If Busca_Count("TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & " AND X_ATIVO = 1") <= 0 Then

                MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Me.Dispose()
                Exit Sub
            End If

            ' Only the two cadastro caller values trigger work here; any other frm_Nome leaves the
            ' blank record that Load created.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO", "CHAMOU_CADASTRO_RAPIDO"

                    ' A searched code of zero or less means there is no record to load.
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If

                    ' The quick-register path loads the record first, then sets
                    ' X_Faturar_Automaticamente and awaits Documento_NFSE, so issuing always works
                    ' on the record Localizar just loaded.
                    If frm_Nome = "CHAMOU_CADASTRO_RAPIDO" Then

                        X_Faturar_Automaticamente = True
                        Await Documento_NFSE(False)
                    End If
            End Select

        Catch ex As Exception
            ' NameOf is used because GetCurrentMethod inside an Async Sub returns the compiler
            ' state machine's MoveNext rather than this handler's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & NameOf(frm_Notas_Faturamento_NFSe_Shown), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Notas_Faturamento_NFSe_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The tab order manager is built before the Try, so an exception from its constructor is
        ' not sent to Trata_Erros.
        Dim tabOrder = New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            ' Set the TabIndex property on each control 
            Dim ts = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            tabOrder.SetTabOrder(ts)

            ' Fills TbPermissoes, which KeyDown later reads for X_ALTERAR.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            CarregarConfiguracoesIntegracao(cdRaisMunicipio, integracaoPE, ambiente)

            ' All three invoice recordsets share ConexaoBd.CnBanco and use a client-side cursor,
            ' so rows are held locally after they are opened.
            TbNotaFaturamento.ActiveConnection = ConexaoBd.CnBanco
            TbNotaFaturamento.CursorLocation = CursorLocationEnum.adUseClientBatch

            TbNotaFaturamentoItens.ActiveConnection = ConexaoBd.CnBanco
            TbNotaFaturamentoItens.CursorLocation = CursorLocationEnum.adUseClientBatch

            TbNotaFaturamento_Total.ActiveConnection = ConexaoBd.CnBanco
            TbNotaFaturamento_Total.CursorLocation = CursorLocationEnum.adUseClientBatch

            'Carrega configurações da Nota Fiscal Fatura de Serviço
            Dim dsConfiguracoesNFSE As New DataSet
            ' Each configuration block reads only row 0 of table 0; an empty result leaves the
            ' related flags with their earlier values. CBool on a null column's ToString gets an
            ' empty string and throws, which aborts the rest of Load through the Catch.
            dsConfiguracoesNFSE = Get_Configuracoes_NFSE()

            If dsConfiguracoesNFSE.Tables.Count > 0 Then

                If dsConfiguracoesNFSE.Tables(0).Rows.Count > 0 Then

                    X_Cancela_NFSE_Somente_Site = CBool(dsConfiguracoesNFSE.Tables(0).Rows(0).Item("X_CANCELA_NFSE_SOMENTE_SITE").ToString)
                    X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE = CBool(dsConfiguracoesNFSE.Tables(0).Rows(0).Item("X_ADICIONA_FORMA_PAGAMENTO_PARCELA_XML_NFSE").ToString)

                End If
            End If

            'Carrega configurações do Faturamento
            Dim dsConfiguracoesFaturamento As New DataSet
            dsConfiguracoesFaturamento = Get_Configuracoes_Faturamento()

            If dsConfiguracoesFaturamento.Tables.Count > 0 Then

                If dsConfiguracoesFaturamento.Tables(0).Rows.Count > 0 Then
                    X_Solicita_MSG_Cancelamento = CBool(dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("X_SOLICITA_MENSAGEM_CANCELAMENTO_NF").ToString)
                    X_Ajustar_Data_Hora_Saida = CBool(dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("X_AJUSTAR_DATA_HORA_SAIDA_AUTOMATICAMENTE").ToString)
                    X_Validar_Melhor_Forma_Pagamento = CBool(dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").ToString)

                    ' ToString always returns a String, so this IsDBNull test is always false and
                    ' a null column sets Desc_Marca to an empty string; the same holds for
                    ' Desc_Especie below.
                    If Not IsDBNull(dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("DS_MARCA").ToString) Then
                        Desc_Marca = dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("DS_MARCA").ToString
                    End If

                    If Not IsDBNull(dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("DS_ESPECIE").ToString) Then
                        Desc_Especie = dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("DS_ESPECIE").ToString
                    End If

                    ' CLng throws on an empty or non-numeric value, so a null day count also ends
                    ' Load early.
                    Nr_Dias_Verificar_Ultima_Venda = CLng(dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("NR_DIAS_AVISO_ULTIMA_VENDA").ToString)
                    X_Detalhar_Custos_Automatico = CBool(dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("X_DETALHAR_CUSTOS_AUTOMATICAMENTE").ToString)
                    X_Reprocessar_IRRF_NF = CBool(dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("X_REPROCESSAR_IRRF_NF").ToString)
                    ' The default NFS series is kept as text, exactly as stored.
                    Nr_Serie_Padrao_NFS = dsConfiguracoesFaturamento.Tables(0).Rows(0).Item("CD_SERIE_PADRAO_NFS").ToString

                End If
            End If

            'Carrega configurações da Filial

            Dim dsConfiguracaoFilial As New DataSet
            dsConfiguracaoFilial = Get_Configuracoes_Filial()

            If dsConfiguracaoFilial.Tables.Count > 0 Then

                If dsConfiguracaoFilial.Tables(0).Rows.Count > 0 Then
                    ' Nr_Regime_Apuracao_Custo is checked further down to decide whether
                    ' btn_Custos stays enabled.
                    Nr_Regime_Apuracao_Custo = CInt(dsConfiguracaoFilial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString)
                End If
            End If

            'Carrega configurações de Impostos
            Dim dsConfiguracoesImposto As New DataSet
            dsConfiguracoesImposto = Get_Configuracoes_Impostos()

            If dsConfiguracoesImposto.Tables.Count > 0 Then

                If dsConfiguracoesImposto.Tables(0).Rows.Count > 0 Then
                    Nr_Tributacao = CInt(dsConfiguracoesImposto.Tables(0).Rows(0).Item("CD_TRIBUTACAO").ToString)
                    ' The Simples Nacional credit percentage is kept as a string and normalised
                    ' after this block.
                    Pr_Credito_Simples_Nacional = dsConfiguracoesImposto.Tables(0).Rows(0).Item("PR_CREDITO_SIMPLES_NACIONAL").ToString
                End If
            End If

            ' Any non-numeric value, including the empty string from a null column or a missing
            ' row, becomes "0"; for example "" becomes "0" and "2.5" is kept.
            If Not IsNumeric(Pr_Credito_Simples_Nacional) Then
                Pr_Credito_Simples_Nacional = "0"
            End If


            ' Cost regimes 0 and 2 disable the cost-detail button; every other value leaves it as
            ' the designer set it.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then
                btn_Custos.Enabled = False
            End If


            Dim dsConfiguracoesSistema As New DataSet
            dsConfiguracoesSistema = Get_Configuracoes_Padrao_Sistema()

            If dsConfiguracoesSistema.Tables.Count > 0 Then

                If dsConfiguracoesSistema.Tables(0).Rows.Count > 0 Then
                    X_Bloquear_Lcto_Dias_Venda_Vencido = CBool(dsConfiguracoesSistema.Tables(0).Rows(0).Item("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString)
                    ' This column goes to CBool without ToString, so a DBNull here throws
                    ' InvalidCastException instead of failing on an empty string.
                    validarFiliaisCarteiraPagamento = CBool(dsConfiguracoesSistema.Tables(0).Rows(0).Item("X_VALIDAR_CLIENTES_FILIAL"))
                End If

            End If

            Dim dsConfiguracoesUsuario As New DataSet
            dsConfiguracoesUsuario = Get_Configuracoes_Usuario()

            If dsConfiguracoesUsuario.Tables.Count > 0 Then

                If dsConfiguracoesUsuario.Tables(0).Rows.Count > 0 Then
                    X_Exibir_Pendecia_Financeira = CBool(dsConfiguracoesUsuario.Tables(0).Rows(0).Item("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString)
                    X_Conferencia_Produto = CBool(dsConfiguracoesUsuario.Tables(0).Rows(0).Item("X_CONFERENCIA_PRODUTOS_NF_VENDA").ToString)
                    X_Permitir_Copiar_NF_Venda = CBool(dsConfiguracoesUsuario.Tables(0).Rows(0).Item("X_PERMITIR_COPIAR_NF_VENDA").ToString)
                End If
            End If

            ' Clears the changed-values flag so the new session starts with no pending edits.
            X_Alterou_Valores = False

            ' The generate-financial button stays visible only for user code 0.
            If Codigo_Usuario <> 0 Then
                btn_Gerar_Financeiro.Visible = False
            End If


            ' DoEvents lets the status text repaint before the blocking lookup runs.
            frm_Principal.st_Status.Text = "Aguarde... Carregando CNPJ Filial."
            Application.DoEvents()

            Nr_CNPJ_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            ' Removes CNPJ punctuation and trims, so "12.345.678/0001-90" becomes
            ' "12345678000190".
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, ".", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "/", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "-", "")

            Nr_CNPJ_Filial = Trim(Nr_CNPJ_Filial)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cidade NFS-e."
            Application.DoEvents()

            ' The city code for NFS-e is read per branch and company from SEL_NFSE_CONFIGURACOES.
            Cod_Cidade_NFSe = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CODIGO_NFSE", "SEL_NFSE_CONFIGURACOES", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            Call Carrega_Configuracoes_Empresa()

            Call Carrega_Configuracoes_Filial()

            ' Services are built after the configuration globals are loaded;
            ' _buscaFinanceiroServico asks the kernel for its own BancoContexto rather than
            ' reusing _contexto.
            _contexto = CType(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)(), BancoContexto)
            _validacaoFormaPagamento = New RetornoValidacaoFormaPagamento()
            _nfseRepositorio = New NfseRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            ' _configuracaoNfse may be Nothing; AjustarComboBoxVisualizacao, called at the end of
            ' Load, relies on it being set first.
            _configuracaoNfse = _nfseRepositorio.BuscarConfiguracao(CInt(Codigo_Empresa), CInt(Codigo_Filial))
            _filialRepositorio = New Mivorio.Empresarial.Repositorio.FilialRepositorio.FilialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _faturamentoServicoBusca = New FaturamentoServicoBusca(_contexto)
            _buscaFinanceiroServico = New BuscaFinanceiroServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)())
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _visualizacaoWebServico = New VisualizacaoWebServico()
            _buscaFaturamentoServico = New BuscaFaturamentoServico(_contexto)
            _reimpressaoDanfeServico = New ReimpressaoDanfeServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto, Mivorio.Empresarial.Enumerador.TipoNota.NFS)
            _entidadeRepositorio = New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            ' Novo runs only after the services exist, so a blank record can be prepared with
            ' them.
            Call Novo(False)

            configuracoesEmpresa = Funcoes.ObterConfiguracoesEmpresa()

            Dim integracaoEdoc As New Mivorio.Empresarial.Servico.IntegracaoEDoc
            dadosIntegracao = integracaoEdoc.BuscarDadosIntegracao(CInt(Codigo_Filial), CInt(Codigo_Usuario))

            ' btnEnviarEDoc starts hidden whatever BuscarDadosIntegracao returned.
            btnEnviarEDoc.Visible = False

            AjustarComboBoxVisualizacao()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The XML and PDF view items are shown only when the NFS-e configuration exists and UtilizaApi
    ''' equals 3; a missing configuration hides them like any other value.
    ''' </summary>
    Private Sub AjustarComboBoxVisualizacao()
        If _configuracaoNfse IsNot Nothing AndAlso _configuracaoNfse.UtilizaApi = 3 Then
            VisualizarXMLNFSeToolStripMenuItem.ShowDropDown()
            VisualizarPDFNFSeToolStripMenuItem.ShowDropDown()
            VisualizarXMLNFSeToolStripMenuItem.Visible = True
            VisualizarPDFNFSeToolStripMenuItem.Visible = True
        Else
            VisualizarXMLNFSeToolStripMenuItem.HideDropDown()
            VisualizarPDFNFSeToolStripMenuItem.HideDropDown()
            VisualizarXMLNFSeToolStripMenuItem.Visible = False
            VisualizarPDFNFSeToolStripMenuItem.Visible = False
        End If

    End Sub

    Private Sub txt_Cliente_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Cliente.GotFocus
        ' ComFocus receives the hint text for the client code box; SemFocus undoes it on
        ' LostFocus.
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)


    End Sub
    Private Sub txt_Cliente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)

    End Sub
    Private Sub txt_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' Every typed character is replaced by what Letras returns for it, with True as the second
        ' argument.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Cliente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try

            ' The field-search key opens the client lookup by calling the button handler directly,
            ' passing the KeyEventArgs as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Cliente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
