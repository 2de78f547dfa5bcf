' Runs the "other notes" form, which works on records in TBL_NOTAS_EMITIDAS, and routes every
' toolbar action through one keyboard handler. Each toolbar button replays its shortcut key with
' SendKeys, and frm_Outras_Notas_KeyDown then calls Novo, Gravar, Localizar, Alterar, Excluir,
' Cancelar, table info or Close. Load builds the services and copies configuration rows into
' form-level fields before calling Novo(0). Shown then closes the form when the current company
' and branch have no active invoice series, and otherwise reacts to the caller recorded in
' frm_Nome. The globals frm_Nome, frm_Chamou and Codigo_Pesquisado pass data between this form and
' the forms that open it or that it opens.
Imports nMivorio.TabOrder
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Ninject
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Repositorio.Padroes
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Enums.GerenciadorEmrepsa
Imports System.Text
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.Faturamento.NFCom
Imports Mivorio.Empresarial.Negocios.ReimpressaoDanfe
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.Negocios.TalroLix
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every branch requires that Shift is not held, so a Shift combination with the same key does
    ''' nothing here. Each branch sets e.Handled to False, which leaves the key event open to
    ''' further handling.
    ''' </summary>
    Private Sub frm_Outras_Notas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                ' Clears the quick-return flag that Shown sets for the two quick-return callers,
                ' so a note started with the New key is not treated as a quick return.
                devolucaoRapida = False
                Call Novo(0)

                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' The save prompt appears only when the user has X_ALTERAR permission, the edit
                ' button is disabled and the code in lbl_Cod exists in TBL_NOTAS_EMITIDAS.CD_NOTA.
                ' The form then offers to save before it moves to another record.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then   'Alterar
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_NOTAS_EMITIDAS", "CD_NOTA") = True Then   'Verifica se o Registro foi Carregado
                            If MsgBox("Salvar Registro?", _
                                       MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                                       My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                ' Answering No clears the shared error provider, so the check
                                ' below does not block the search because of errors left from an
                                ' earlier validation.
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' When Verifica_ErrorProvider returns True, for example after a save attempt that
                ' marked invalid fields, the search is dropped and the unsaved record stays on
                ' screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' Stores this form's name in the global frm_Nome before the search form opens, so
                ' the search form can tell which screen called it. Localizar then loads the record
                ' that was chosen.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqOutras_Notas, "frm_Outras_Notas")
                Call Localizar()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False

                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False

                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus moves back to the code box before Cancelar runs, and only when that box is
                ' enabled.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS", "SEL_NOTAS_EMITIDAS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()

            End If

        Catch ex As Exception
            ' Adds the handler's own name, found through reflection, to the message, so the error
            ' log shows which event failed.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, ex)
        End Try
    End Sub

    Private Sub btnIntegrarMivorioZen_Click(sender As Object, e As EventArgs) Handles btnIntegrarMivorioZen.Click
        ' Sending the XML happens only for a note that is both posted and authorized. In any other
        ' state the click does nothing and shows no message. The "_Danfe" suffix on frm_Chamou
        ' tells the routine that follows where the request came from.
        If _statusLancamento = EStatusLancamento.Lancada And _statusNfe = EStatusNfe.Autorizada Then
            frm_Chamou = Me.Name & "_Danfe"
            Call EnviarXmlQDrive()
        End If
    End Sub

    Private Sub frm_Outras_Notas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Enter_Tab receives every key press on the form, so Enter can move between fields like
        ' Tab does.
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ' Busca_Descricao_Tecla turns the configured key code into a SendKeys key name, and the
        ' braces make SendKeys read it as a named key, so a name such as F5 is sent as {F5}. The
        ' action itself then runs in the KeyDown handler.
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
    End Sub


    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ' Only the button path sets frm_Chamou before the search. Pressing the search key directly
        ' leaves frm_Chamou with whatever value it had before.
        frm_Chamou = Me.Name
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        ' Unlike the Cancel key, the button first calls Set_Registro_Bloqueado on TbNotaEmitida
        ' and only then sends the Cancel key.
        Set_Registro_Bloqueado(True, 0, TbNotaEmitida, Me)
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, ex)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, ex)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, ex)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Counts the active invoice series of the current company and branch, with both codes
            ' joined into the filter text. When the count is zero, the form shows a message,
            ' disposes itself and stops, so no record work can start.
            If Busca_Count("TBL_EMPRESAS_FILIAIS_SERIE_NOTAS",
                           "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & " AND X_ATIVO = 1") <= 0 Then
                MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Me.Dispose()
                Exit Sub
            End If

            ' frm_Nome holds the caller. "CHAMOU_CADASTRO" loads a record only when
            ' Codigo_Pesquisado is positive. The two quick-return forms switch on quick-return
            ' mode and load its data. Any other caller leaves the blank note that Load prepared.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
                Case "frm_Notas_Faturamento_DevolucaoRapida", "frm_Notas_Faturamento_Simplificado_DevolucaoRapida"
                    devolucaoRapida = True
                    CarregarDadosDevolucaoRapida()
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Services are built first, then tab order, permissions and recordset
    ''' bindings, then configuration fields and visibility switches, and only after all of that
    ''' Novo(0) and the series check run.
    ''' </summary>
    Private Sub frm_Outras_Notas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Início - Rotina padrão para configuração de Tabulação Automática do Formulário
        Dim tab As TabOrderManager
        Dim tabScheme As TabOrderManager.TabScheme

        tab = New TabOrderManager(Me)

        Try
            ' _contexto is taken from the Ninject kernel and handed to most of the services built
            ' below, so they share one database context.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _repositorio = New RepositorioBaseEmpresarial
            _integracaoZen = New IntegracaoZenServico(_contexto, Codigo_Filial, Codigo_Empresa, Codigo_Usuario)
            _buscaOutrasNotasServico = New BuscarOutrasNotasServico(_contexto)
            _faturamentoRepositorio = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _reformaTributariaServico = New Negocios.ReformaTributaria.ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _nfcomQrCodeServico = New NFComQrCodeServico(RepositorioBaseEmpresarial.ObterInstancia)
            _reimpressaoDanfeServico = New ReimpressaoDanfeServico(_repositorio, _contexto, Mivorio.Empresarial.Enumerador.TipoNota.OutrasNotas)
            _buscaFaturamentoServico = New BuscaFaturamentoServico(_contexto)
            _nfComunicacaoServico = New NFComunicacaoServico(Codigo_Empresa, Codigo_Filial)

            ' AcrossFirst makes TabOrderManager number the controls across each row before moving
            ' down.
            tabScheme = TabOrderManager.TabScheme.AcrossFirst

            tab.SetTabOrder(tabScheme)

            Ds_Origem_Nota_Devolucao = String.Empty

            ' Pegar Configurações de Permissões que o Usuário possui para esta tela
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            ' Ativar Formulario com foco no registro
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Dados do Recordset TbNotaEmitida
            TbNotaEmitida.ActiveConnection = ConexaoBd.CnBanco
            ' Both recordsets use a client-side cursor on the shared connection ConexaoBd.CnBanco.
            TbNotaEmitida.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Dados do Recordset TbNotaEmitida_Total
            TbNotaEmitida_Total.ActiveConnection = ConexaoBd.CnBanco
            TbNotaEmitida_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Verificar Configurações da Emissão da NFE
            Dim NFE As New DataSet
            NFE = Get_Configuracoes_NFE()
            ' Each configuration block reads only the first row, and only when a table with at
            ' least one row came back. Otherwise the fields it would set keep their previous
            ' values.
            If NFE.Tables.Count > 0 Then
                If NFE.Tables(0).Rows.Count > 0 Then
                    X_Recepcao_NFE_Eventos = NFE.Tables(0).Rows(0).Item("X_RECEPCAO_NFE_EVENTOS").ToString
                End If
            End If

            ' Verificar Configurações do Faturamento
            Dim FATU As New DataSet
            FATU = Get_Configuracoes_Faturamento()
            If FATU.Tables.Count > 0 Then
                If FATU.Tables(0).Rows.Count > 0 Then
                    X_Solicita_MSG_Cancelamento = FATU.Tables(0).Rows(0).Item("X_SOLICITA_MENSAGEM_CANCELAMENTO_NF").ToString
                    X_Ajustar_Data_Hora_Saida = FATU.Tables(0).Rows(0).Item("X_AJUSTAR_DATA_HORA_SAIDA_AUTOMATICAMENTE").ToString
                    X_Devolucao_Servicos = FATU.Tables(0).Rows(0).Item("X_DEVOLUCAO_SERVICO").ToString
                    X_Alertar_Volume_Nota_Esta_Zerado = FATU.Tables(0).Rows(0).Item("X_ALERTAR_VOLUME_NOTA_ESTA_ZERADO").ToString()
                    X_Validar_Melhor_Forma_Pagamento = FATU.Tables(0).Rows(0).Item("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO_OUTRAS_NF").ToString()
                    X_Alerta_Produto_Inativo_Outras_Notas = FATU.Tables(0).Rows(0).Item("X_ALERTA_PRODUTO_INATIVO_OUTRAS_NOTAS").ToString
                    ' The default series is always shown in txt_SerieNF, but Nr_Serie_Padrao_NF is
                    ' updated only when that text is numeric. An empty or non-numeric value leaves
                    ' the earlier series in place.
                    txt_SerieNF.Text = FATU.Tables(0).Rows(0).Item("CD_SERIE_PADRAO_NF").ToString
                    ' Pegar Série padrão da NF
                    If IsNumeric(txt_SerieNF.Text) Then Nr_Serie_Padrao_NF = txt_SerieNF.Text

                    X_Importar_VlFrete_Devolucao = FATU.Tables(0).Rows(0).Item("X_IMPORTAR_FRETE_NF_DEVOLUCAO").ToString
                    If Not IsDBNull(FATU.Tables(0).Rows(0).Item("DS_MARCA").ToString()) Then
                        Desc_Marca = FATU.Tables(0).Rows(0).Item("DS_MARCA").ToString()
                    End If
                    If Not IsDBNull(FATU.Tables(0).Rows(0).Item("DS_ESPECIE").ToString()) Then
                        Desc_Especie = FATU.Tables(0).Rows(0).Item("DS_ESPECIE").ToString()
                    End If
                    Nr_Ind_Pres = FATU.Tables(0).Rows(0).Item("NR_IND_PRES").ToString()
                    X_Gera_Regra_OBS_Emissao_Entrada = FATU.Tables(0).Rows(0).Item("X_GERA_REGRA_OBS_EMISSAO_ENTRADA").ToString
                    X_Utiliza_Destino_Operacao = FATU.Tables(0).Rows(0).Item("X_UTILIZA_DESTINO_OPERACAO").ToString
                End If
            End If

            ' Verificar Configurações da Filial
            Dim RCAL As New DataSet
            RCAL = Get_Configuracoes_Filial()
            If RCAL.Tables.Count > 0 Then
                If RCAL.Tables(0).Rows.Count > 0 Then
                    Nr_Regime_Apuracao_Custo = RCAL.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                    Numero_Casas_Decimais_Vl_Unitario = RCAL.Tables(0).Rows(0).Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").ToString
                    ImportarQDrive = RCAL.Tables(0).Rows(0).Item("X_INTEGRA_Q_DRIVE").ToString
                End If
            End If
            Dim CPAD As New DataSet
            CPAD = Get_Configuracoes_Padrao_Sistema()
            If CPAD.Tables.Count > 0 Then
                If CPAD.Tables(0).Rows.Count > 0 Then
                    ' X_Gravar_Serie_ao_Digitar is assigned only when the column is not DBNull,
                    ' while validarFiliaisCarteiraPagamento receives the raw column value.
                    If Not IsDBNull(CPAD.Tables(0).Rows(0).Item("X_GRAVAR_SERIE_AO_DIGITAR")) Then X_Gravar_Serie_ao_Digitar = CPAD.Tables(0).Rows(0).Item("X_GRAVAR_SERIE_AO_DIGITAR").ToString
                    validarFiliaisCarteiraPagamento = CPAD.Tables(0).Rows(0).Item("X_VALIDAR_CLIENTES_FILIAL")
                End If
            End If

            _configuracoesPadroesSistema = New PadroesRepositorio(RepositorioBaseEmpresarial.ObterInstancia) _
                .ObterConfiguracoesPadraoSistema()

            ' Verificar Configurações do Usuário
            Dim RUSU As New DataSet
            RUSU = Get_Configuracoes_Usuario()
            If RUSU.Tables.Count > 0 Then
                If RUSU.Tables(0).Rows.Count > 0 Then
                    X_Conferencia_Produto = RUSU.Tables(0).Rows(0).Item("X_CONFERENCIA_PRODUTOS_OUTRAS_NF").ToString
                    _baixarFinanceiraDevolucao = RUSU.Tables(0).Rows(0).Item("X_BAIXAR_FINANCEIRO_DEVOLUCAO").ToString
                    X_Finaliza_Entrada_TRF_Usuario = RUSU.Tables(0).Rows(0).Item("X_FINALIZAR_ENTRADA_TRANSFERENCIA").ToString
                End If
            End If

            ' Verificar Configurações da Empresa/Financeiro
            Dim RFIN As New DataSet
            RFIN = Get_Configuracoes_Financeiras()
            If RFIN.Tables.Count > 0 Then
                If RFIN.Tables(0).Rows.Count > 0 Then
                    _transferenciaFinanceiraDevolucao = RFIN.Tables(0).Rows(0).Item("X_TRANSFERENCIA_FINANCEIRA_AUTOMATICA_DEVOLUCAO_NF").ToString
                    _numeroMetodoAdiantamentoDevolucao = RFIN.Tables(0).Rows(0).Item("NR_METODO_ADIANTAMENTO_DEVOLUCAO_NF").ToString
                End If
            End If

            Dim CPDV As New DataSet

            CPDV = Get_Configuracoes_PDV(Codigo_Empresa, Codigo_Filial)

            If CPDV.Tables.Count > 0 Then
                If CPDV.Tables(0).Rows.Count > 0 Then
                    Cod_Cliente_Padrao = CPDV.Tables(0).Rows(0).Item("CD_CLIENTE_PADRAO").ToString
                End If
            End If


            ' Visualizar o Destino de Operação
            If X_Utiliza_Destino_Operacao = True Then
                cmb_Nr_Destino_Operacao.Enabled = True
                Pnl_Destino_Operacao.Visible = True
            Else
                cmb_Nr_Destino_Operacao.Enabled = False
                Pnl_Destino_Operacao.Visible = False
            End If

            ' Cost regime values 0 and 2 disable the costs button. Any other value leaves the
            ' button as the designer set it.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then
                btn_Custos.Enabled = False
            End If

            ' The Zen integration button is visible only when the branch column X_INTEGRA_Q_DRIVE
            ' is set, and its click handler also checks the note status.
            If ImportarQDrive Then
                btnIntegrarMivorioZen.Visible = True
            Else
                btnIntegrarMivorioZen.Visible = False
            End If

            ' Starts with no changed values and with the per-unit additional value locked.
            X_Alterou_Valores = False
            txt_VlAdicionalUnitario.Enabled = False

            Call Carrega_Configuracoes_Empresa()
            Call Carrega_Configuracoes_Filial()
            Call Get_Grupo_Tributacao_ICMS_Destinatario()

            _notaFiscalVendaServico = New Negocios.Faturamento.NotaFiscalVendaServico(RepositorioBaseEmpresarial.ObterInstancia(), _
                                                    IoC.Kernel.Get(Of BancoContexto)())
            _repositorioPadroes = New PadroesRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _validacaoFormaPagamento = New RetornoValidacaoFormaPagamento
            _financeiroRepositorio = New Repositorio.Financeiro.FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _outrasNotasServico = New OutrasNotasServico(_contexto, RepositorioBaseEmpresarial.ObterInstancia)
            _buscarOutrasNotasServico = New BuscarOutrasNotasServico(_contexto)
            _faturamentoServicoBusca = New FaturamentoServicoBusca(_contexto)
            _classificacaoTributariaServico = New Negocios.Contabilidade.ClassificacaoTributariaServico(_contexto)
            _fcpServico = New Negocios.Fcp.FcpServico(_contexto, Codigo_Filial, Codigo_Empresa)

            ' Novo(0) prepares a blank note only after every service and configuration field above
            ' has been assigned.
            Call Novo(0)


            ' Calls the series Validating handler directly with a fresh CancelEventArgs, so the
            ' default series is checked without the focus leaving the box. The Cancel result is
            ' not read.
            If IsNumeric(txt_SerieNF.Text) Then
                Dim e2 As New CancelEventArgs
                txt_SerieNF_Validating(Me, e2)
            End If

            Panel46.Visible = False

            ' The TalroLix and industrialized-product buttons are set up after Novo(0), so each
            ' one reflects the state Novo left.
            HabilitarCamposTalroLix()
            HabilitarCampoProdutoIndustrializado()
            Dim integracao = New IntegracaoEDoc
            dadosIntegracao = integracao.BuscarDadosIntegracao(Codigo_Filial, Codigo_Usuario)
            configuracoesEmpresa = ObterConfiguracoesEmpresa()
            _entidadeRepositorio = New Repositorio.Cadastros.EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _materialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            ' Reads the branch's e-document integration type with the branch code placed into the
            ' query, and uses 0 when the query returns nothing.
            _tipoIntegracaoEdoc = retornarValorConsulta(Of ETipoIntegracaoEdoc)(String.Format("SELECT CD_TIPO_INTEGRA_EDOC FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0}", Codigo_Filial), 0)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The TalroLix return button is visible exactly when VerificarIntegracaoTalroLix reports the
    ''' integration for this company.
    ''' </summary>
    Private Sub HabilitarCamposTalroLix()
        _UtilizaTalroLix = VerificarIntegracaoTalroLix()
        btnDevolucaoTalroLix.Visible = _UtilizaTalroLix
    End Sub

    ''' <summary>
    ''' With an empty document type, the flag is not reloaded and keeps its previous value. The
    ''' button's visibility still follows that older flag.
    ''' </summary>
    Private Sub HabilitarCampoProdutoIndustrializado()
        If txt_TipoDoc.Text <> "" Then
            _UtilizaProdutoIndustrializado = _outrasNotasRepositorio.BuscarTipoDocumento(txt_TipoDoc.Text) _
                .GeraNotaVendaProdutoIndustrializado
        End If

        btnGerarNotaProdutoIndustrializado.Visible = _UtilizaProdutoIndustrializado
    End Sub

    ''' <summary>
    ''' Builds the query for X_AMBIENTE_TALROLIX from the faturamento settings of the current
    ''' company and branch. The inner join keeps only companies whose NR_TIPO_EMPRESA is 13, so any
    ''' other company gets no rows. AppendLine ends each part with a line break, which keeps the SQL
    ''' words apart.
    ''' </summary>
    Private Function RetornarSqlPesquisaConfiguracaoTalroLix() As String
        Dim sql As StringBuilder = New StringBuilder()

        sql.AppendLine("select X_AMBIENTE_TALROLIX ")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES ")
        sql.AppendLine("INNER JOIN TBL_EMPRESAS ON NR_TIPO_EMPRESA = 13 AND")
        sql.AppendLine(
            "                           TBL_EMPRESAS.CD_EMPRESA = TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_EMPRESA")
        sql.AppendLine($"WHERE TBL_EMPRESAS.CD_EMPRESA = {Codigo_Empresa} and ")
        sql.AppendLine($"      CD_FILIAL = {Codigo_Filial} ")

        Return sql.ToString()
    End Function

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ' ComFocus and SemFocus work as a pair on the same control and index 1. Entering the field
        ' shows the hint text, and leaving it restores the normal look.
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The field-search key opens the entity search just as a click on its button does,
            ' passing the KeyEventArgs on as the click's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, ex)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Every typed character is replaced by what Letras returns, so the filtering and case
        ' rules for this field live in that routine.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

End Class
