' Drives the service-order form's lifetime and its field-level input handling. On load it sets the
' tab order, permissions and ADO recordsets, copies settings from several configuration datasets
' into form-level variables, starts a blank order through Novo(0) and then builds the tax and
' billing services. Closing and the two detail buttons share one rule: while the status is not
' "7", the user holds X_Alterar and the edit button is disabled, the user is asked whether to save
' through Gravar(0). Each entry field pairs GotFocus/LostFocus with ComFocus/SemFocus, filters
' keystrokes in KeyPress and checks its value in Validating, reporting problems on the main form's
' ErrorProvider.
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.ReformaTributaria

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

#Region "Variáveis Globais"

#End Region

#Region "Procedimentos"


    ''' <summary>
    ''' Runs the whole setup inside one Try. Any exception, such as CBool on an empty setting, skips
    ''' every later step, including Novo(0) and the service creation, and is only passed to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TabScheme As nMivorio.TabOrder.TabOrderManager.TabScheme
        Dim TabManager As New nMivorio.TabOrder.TabOrderManager(Me)


        Try


            ' AcrossFirst is applied through a manager built for this form, so the tab order
            ' follows the controls as they stand at load time.
            TabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            TabManager.SetTabOrder(TabScheme)


            ' Permissions are loaded into TbPermissoes first, because FormClosing and the detail
            ' buttons later read its X_Alterar field.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Configura_Campos(Me)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' CursorLocation 3 is ADO's client-side cursor, so the order and totals recordsets
            ' work on a local copy with a usable RecordCount.
            TbOrdem_Servico.ActiveConnection = CnBanco
            TbOrdem_Servico.CursorLocation = 3


            'Tabela para Verificação de Valores Totais da OS
            TbOrdem_Servico_Total.ActiveConnection = CnBanco
            TbOrdem_Servico_Total.CursorLocation = 3

            'Carrega a Data e Hora do Servidor
            Dt_Servidor = Busca_DataHora_Servidor(1)
            'Carrega configurações da tela
            Dim _dsConfiguracoesSistema As New DataSet

            ' Each configuration block below reads only row 0 of table 0. It assigns nothing when
            ' the dataset has no table or no row, so the form-level variables keep whatever values
            ' they already held.
            _dsConfiguracoesSistema = (Funcoes.Get_Configuracoes_OS)

            If _dsConfiguracoesSistema.Tables.Count > 0 Then
                If _dsConfiguracoesSistema.Tables(0).Rows.Count > 0 Then
                    Cd_Carteira_Padrao = _dsConfiguracoesSistema.Tables(0).Rows(0)("CD_CARTEIRA").ToString()
                    Cd_FrPagto_Padrao = _dsConfiguracoesSistema.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString()
                    ' Flags are converted with CBool on the column text. That accepts
                    ' "True"/"False" or numeric text such as "0" and "1", while empty or other
                    ' text raises an exception that ends the load.
                    X_Valida_Pendencia_Financeira_NF = CBool(_dsConfiguracoesSistema.Tables(0).Rows(0)("X_VALIDAR_PENDENCIA_FINANCEIRA").ToString())
                    Cd_Situacao = _dsConfiguracoesSistema.Tables(0).Rows(0)("CD_STATUS_SITUACAO").ToString()
                    Ds_Situacao = _dsConfiguracoesSistema.Tables(0).Rows(0)("DS_STATUS_SITUACAO").ToString()
                    Cod_Status_Padrao = _dsConfiguracoesSistema.Tables(0).Rows(0)("CD_STATUS_PADRAO").ToString()
                    Ds_Status_Padrao = _dsConfiguracoesSistema.Tables(0).Rows(0)("DS_STATUS_PADRAO").ToString()
                    X_OBS_Transporte = CBool(_dsConfiguracoesSistema.Tables(0).Rows(0)("X_PERMITIR_ALTERAR_OBS_TRANSPORTE_OS_FATURADA").ToString())
                    Cod_Tipo_Doc_Entrada = _dsConfiguracoesSistema.Tables(0).Rows(0)("CD_TIPO_DOCUMENTO_ENTRADA").ToString()
                    Cod_Tipo_Doc_Devolucao = _dsConfiguracoesSistema.Tables(0).Rows(0)("CD_TIPO_DOCUMENTO_DEVOLUCAO").ToString()
                    X_Cliente_Obrigatorio = CBool(_dsConfiguracoesSistema.Tables(0).Rows(0)("X_CLIENTE_OBRIGATORIO").ToString())
                    X_Finalizar_OS_Gerar_Orcamento = CBool(_dsConfiguracoesSistema.Tables(0).Rows(0)("X_FINALIZAR_ORDEM_SERVICO_GERAR_ORCAMENTO").ToString())
                    X_Valida_Estoque_Materia_Prima = CBool(_dsConfiguracoesSistema.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_MATERIA_PRIMA").ToString())
                    X_Tecnico_Vendedor = CBool(_dsConfiguracoesSistema.Tables(0).Rows(0)("X_TECNICO_VENDEDOR").ToString())
                    X_Regra_OBS_Gerar_NF = CBool(_dsConfiguracoesSistema.Tables(0).Rows(0)("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString())
                    X_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS = CBool(_dsConfiguracoesSistema.Tables(0).Rows(0)("X_GRAVA_OBS_CADASTRO_CLIENTE_NA_OBS_DA_OS").ToString())
                    X_Gerar_Ordem_Producao_Somente_Produtos = CBool(_dsConfiguracoesSistema.Tables(0).Rows(0)("X_GERAR_ORDEM_PRODUCAO_SOMENTE_PRODUTOS").ToString())
                    ' utilizaPlacaKmObsOS is read from the X_GERAR_VEICULO_OS_AGRUPADA column,
                    ' whose name differs from the variable's.
                    utilizaPlacaKmObsOS = CBool(_dsConfiguracoesSistema.Tables(0).Rows(0)("X_GERAR_VEICULO_OS_AGRUPADA").ToString())
                End If
            End If

            'Carrega configurações Faturamento
            Dim _dsFaturamento As New DataSet
            _dsFaturamento = (Funcoes.Get_Configuracoes_Faturamento)
            If _dsFaturamento.Tables.Count > 0 Then
                If _dsFaturamento.Tables(0).Rows.Count > 0 Then
                    X_Reprocessar_IRRF_NF = _dsFaturamento.Tables(0).Rows(0)("X_REPROCESSAR_IRRF_NF").ToString()
                    X_Deduzir_Desconto_Financeiro = _dsFaturamento.Tables(0).Rows(0)("X_DEDUZIR_PR_DESCONTO_FINANCEIRO").ToString()
                    Nr_Dias_Verificar_Ultima_Venda = _dsFaturamento.Tables(0).Rows(0)("NR_DIAS_AVISO_ULTIMA_VENDA").ToString()
                End If
            End If

            'Configurações da Filial
            Dim _dsConfiguracoesFilial As New DataSet
            _dsConfiguracoesFilial = (Funcoes.Get_Configuracoes_Filial)
            If _dsConfiguracoesFilial.Tables.Count > 0 Then
                If _dsConfiguracoesFilial.Tables(0).Rows.Count > 0 Then
                    Nr_Regime_Apuracao_Custo = _dsConfiguracoesFilial.Tables(0).Rows(0)("NR_REGIME_APURACAO_CUSTOS").ToString()
                    Cd_Almoxarifado_Padrao = _dsConfiguracoesFilial.Tables(0).Rows(0)("CD_ALMOXARIFADO_PADRAO").ToString()
                End If
            End If

            Dim _dsConfiguracoesUsuario As New DataSet

            _dsConfiguracoesUsuario = Funcoes.Get_Configuracoes_Usuario

            If _dsConfiguracoesUsuario.Tables.Count > 0 Then
                If _dsConfiguracoesUsuario.Tables(0).Rows.Count > 0 Then
                    ' The totals group is hidden here when this user setting is false, and again
                    ' after Novo(0) when X_Visualiza_Valor_OS is false. Either setting alone hides
                    ' it, and neither path makes it visible.
                    If CBool(_dsConfiguracoesUsuario.Tables(0).Rows(0)("X_VISUALIZAR_TOTAL_ORDEM_SERVICO").ToString()) = False Then
                        gb_Totais.Visible = False
                    End If
                    X_Exibir_Pendecia_Financeira = CBool(_dsConfiguracoesUsuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString())
                    Cod_Tipo_Atendimento = _dsConfiguracoesUsuario.Tables(0).Rows(0)("CD_TIPO_ATENDIMENTO_OS_PADRAO").ToString()
                    X_Visualiza_Valor_OS = _dsConfiguracoesUsuario.Tables(0).Rows(0)("X_VISUALIZA_VALOR_OS").ToString()
                End If
            End If

            Dim _dsConfiguracoesPadrao As New DataSet
            _dsConfiguracoesPadrao = Funcoes.Get_Configuracoes_Padrao_Sistema

            If _dsConfiguracoesPadrao.Tables.Count > 0 Then
                If _dsConfiguracoesPadrao.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = CBool(_dsConfiguracoesPadrao.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString())
                    X_Bloquear_Lcto_Dias_Venda_Vencido = CBool(_dsConfiguracoesPadrao.Tables(0).Rows(0)("X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO").ToString())
                    ' Unlike the other flags, this one passes the raw column value to CBool, so a
                    ' DBNull there raises an exception instead of being converted as text.
                    validarFiliaisCarteiraPagamento = CBool(_dsConfiguracoesPadrao.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL"))
                End If
            End If

            Dim _dsConfiguracoesEmpresa As New DataSet
            _dsConfiguracoesEmpresa = Funcoes.Get_Configuracoes_Empresa

            If _dsConfiguracoesEmpresa.Tables.Count > 0 Then
                If _dsConfiguracoesEmpresa.Tables(0).Rows.Count > 0 Then
                    X_Usa_Controle_Almoxarifado = CBool(_dsConfiguracoesEmpresa.Tables(0).Rows(0)("X_USA_CONTROLE_ALMOXARIFADO").ToString())
                End If
            End If

            ' The costs button is disabled for regime values 0 and 2 and keeps its designed state
            ' for any other value.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then
                btn_Custos.Enabled = False
            End If

            ' X_PDV is fetched only for a login whose description differs from the master user's;
            ' for the master login it keeps its prior value.
            If DescricaoLoginConectar <> Ds_Usuario_Master Then
                X_PDV = Get_Personalizacao_PDV()
            End If

            ' Both are reset before Novo(0), so the blank order starts with X_Alterou_Valores
            ' false and a fresh payment-form validation result.
            X_Alterou_Valores = False
            _validacaoFormaPagamento = New RetornoValidacaoFormaPagamento()

            ' Novo(0) runs only after every configuration variable above has been assigned, so the
            ' defaults it applies can use them.
            Call Novo(0)

            If X_Visualiza_Valor_OS = False Then
                gb_Totais.Visible = False
            End If

            ' Tipo de atendimento settings are applied only when the field holds a numeric code at
            ' this point, which is after Novo(0) has run.
            If IsNumeric(txt_Tipo_Atendimento.Text) Then
                Call Carrega_Configuracoes_Tipo_Atendimento(txt_Tipo_Atendimento.Text)
            End If

            ' The company type is read by a single-value query. btnDetalhamentoManobras is shown
            ' only when the result is the text "12"; otherwise it keeps its designed visibility.
            Dim NrTipoEmpresa As String = retornarValorConsulta(Of String)($"SELECT NR_TIPO_EMPRESA FROM TBL_EMPRESAS WHERE CD_EMPRESA =  {Variaveis.Codigo_Empresa}", "0", False)

            If NrTipoEmpresa = "12" Then
                btnDetalhamentoManobras.Visible = True
            End If

            ' The data context comes from the IoC kernel and is shared by the faturamento,
            ' classificação tributária, entidade and reforma tributária services. The entity
            ' repository and the reforma service also take the RepositorioBaseEmpresarial
            ' instance.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _entidadeRepositorio = New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia())
            _buscaFaturamentoServico = New BuscaFaturamentoServico(_contexto)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)
            _entidadeServico = New BuscaEntidadeServico(_contexto)
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia(), _contexto)

            txt_Codigo.Focus()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the delivery-term code and description only when the code field is blank. Each value
    ''' comes from its own TOP(1) query on TBL_PRAZO_ENTREGA rows with NR_DIAS = 0.
    ''' </summary>
    Private Sub ObterPrazoEntrega()

        If txt_PrEntrega.Text = "" Then
            txt_PrEntrega.Text = retornarValorConsulta(Of Integer)("Select TOP(1) CD_PRAZO_ENTREGA FROM TBL_PRAZO_ENTREGA WHERE NR_DIAS = 0", 0, False)
            lbl_PrEntrega.Text = retornarValorConsulta(Of String)("Select TOP(1) DS_PRAZO_ENTREGA FROM TBL_PRAZO_ENTREGA WHERE NR_DIAS = 0", Nothing, False)
        End If
    End Sub

    ''' <summary>
    ''' Asks whether to save only when the status is not "7", the user holds X_Alterar and the edit
    ''' button is disabled, which this code treats as an unsaved record, as its message says.
    ''' </summary>
    Private Sub frm_Ordem_Servico_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            If ed_Status.Text <> "7" Then
                If TbPermissoes.Fields("X_Alterar").Value = True Then
                    If Not btn_Editar.Enabled Then
                        Select Case MsgBox(Me.Text + " não salvo." & Chr(13) & "Salvar Registro?", CType(CType(MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, MsgBoxStyle), MsgBoxStyle), My.Application.Info.Title)
                            ' Cancel stops the close and returns before the ErrorProvider check
                            ' below.
                            Case MsgBoxResult.Cancel
                                e.Cancel = True
                                Exit Sub
                            Case MsgBoxResult.Yes
                                ' After Gravar(0), the close still goes ahead only if the
                                ' ErrorProvider check below does not return True.
                                Call Gravar(0)
                            Case MsgBoxResult.No
                                ' No clears the main form's error icons so the check below can
                                ' pass. When the whole MDI parent is closing, the form is also
                                ' disposed at once.
                                frm_Principal.ErrorProvider.Clear()
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Dispose()
                                End If
                        End Select
                    End If

                    ' This runs after Yes, after No, and when no prompt was shown, so a True
                    ' result keeps the form open in each of those cases.
                    e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza Do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens frm_Ordem_Servico_Servicos for the current order, and does nothing when
    ''' Set_Registro_Bloqueado returns True. An order without a numeric code is saved first, and the
    ''' method gives up if it still has none; a saved order is offered a save under the same
    ''' conditions as FormClosing.
    ''' </summary>
    Private Sub btn_Detalhamento_Itens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If Not Set_Registro_Bloqueado(True, 1, TbOrdem_Servico, Me) Then

                If Not IsNumeric(lbl_Cod.Text) Then
                    Call Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                Else
                    If ed_Status.Text <> "7" Then
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            If Not btn_Editar.Enabled Then
                                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Call Gravar(0)
                                End If
                            End If
                        End If
                    End If
                End If

                ' The caller name, source form and client currency are all set before
                ' Centra_Detalhamento shows the detail form.
                frm_Chamou = Me.Name
                FormularioDeOrigem = Me
                frm_Ordem_Servico_Servicos.MoedaCliente = MoedaCliente

                Call Centra_Detalhamento(frm_Ordem_Servico_Servicos, 1)

                ' Localizar then reloads the order from the code placed in Codigo_Pesquisado.
                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    ''' <summary>
    ''' Each key's character code is passed to Numeros, and the key is replaced by the character for
    ''' the code Numeros returns.
    ''' </summary>
    Private Sub txt_DtEmissao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date only shows the error icon and lets focus leave. A date that Format_Data
    ''' rejects cancels the focus change instead.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating

        Try

            If txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Trim(txt_DtEmissao.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' When ValidarDataEntrega returns False, the method exits before Get_Cotacao_Moeda, so
            ' the currency quote is refreshed only for a pair of dates it accepts.
            If Not ValidarDataEntrega(txt_DtEmissao, txt_DtEntrega) Then
                Exit Sub
            End If

            Get_Cotacao_Moeda()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtEntrega_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEntrega.GotFocus
        Call ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
    End Sub

    Private Sub txt_DtEntrega_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEntrega.LostFocus
        Call SemFocus(Me, txt_DtEntrega, 1)
    End Sub

    Private Sub txt_DtEntrega_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the emission-date check, but ValidarDataEntrega's result is ignored here and no
    ''' currency quote is fetched.
    ''' </summary>
    Private Sub txt_DtEntrega_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrega.Validating

        Try

            If txt_DtEntrega.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Trim(txt_DtEntrega.Text) <> "" Then
                If Not Format_Data(txt_DtEntrega, txt_DtEntrega.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            Call ValidarDataEntrega(txt_DtEmissao, txt_DtEntrega)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtGarantia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtGarantia.GotFocus
        Call ComFocus(Me, txt_DtGarantia, "Data de Garantia.", 0)
    End Sub

    Private Sub txt_DtGarantia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtGarantia.LostFocus
        Call SemFocus(Me, txt_DtGarantia, 1)
    End Sub

    Private Sub txt_DtGarantia_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtGarantia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The warranty date is optional: blank text passes, and only non-blank text is checked by
    ''' Format_Data.
    ''' </summary>
    Private Sub txt_DtGarantia_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtGarantia.Validating

        Try

            If Trim(txt_DtGarantia.Text) <> "" Then
                If Not Format_Data(txt_DtGarantia, txt_DtGarantia.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_HrEntrega_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrega.GotFocus
        Call ComFocus(Me, txt_HrEntrega, "Hora para Entrega.", 0)
    End Sub

    Private Sub txt_HrEntrega_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrega.LostFocus
        Call SemFocus(Me, txt_HrEntrega, 1)
    End Sub

    Private Sub txt_HrEntrega_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Optional like the warranty date, with Format_Hora checking any non-blank text and cancelling
    ''' the focus change when it fails.
    ''' </summary>
    Private Sub txt_HrEntrega_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrega.Validating

        Try

            If Trim(txt_HrEntrega.Text) <> "" Then
                If Not Format_Hora(txt_HrEntrega, txt_HrEntrega.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub ed_Status_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 0)
    End Sub

    Private Sub ed_Status_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the typed status code in TBL_STATUS and shows its description in lbl_Status. A code
    ''' with no row cancels the focus change, while a blank or non-numeric code only flags the error
    ''' and clears the label.
    ''' </summary>
    Private Sub ed_Status_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Try

            If ed_Status.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Status.Text = ""
                Exit Sub
            End If

            ' When the text matches txt_DescCampo, the query is skipped and the label and error
            ' icon stay as they are.
            If ed_Status.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(ed_Status.Text) Then

                ' DoEvents lets the status-bar message repaint before the query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Tb As ADODB.Recordset
                Dim Sql As String

                ' Tb and Rst refer to the same recordset, so the connection and client cursor set
                ' through Tb apply to what Abrir_RecordSet opens.
                Tb = Rst
                Tb.ActiveConnection = CnBanco
                Tb.CursorLocation = 3

                Sql = "SELECT DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)

                Sql = String.Empty

                ' RecordCount depends on the client-side cursor set above. On success, passing an
                ' empty message clears the error icon.
                If Tb.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Status.Text = Tb.Fields("DS_STATUS").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                End If

                Tb.Close()

                Rst = Nothing
                Tb = Nothing

            Else
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the services detail button but opening frm_Ordem_Servico_Produtos. It first
    ''' passes the client and the last classification text to ValidaAlteraçãoClassificacaoCabecalho,
    ''' before any save happens.
    ''' </summary>
    Private Sub btn_Detalhamento_Produtos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Produtos.Click

        Try

            If Not Set_Registro_Bloqueado(True, 1, TbOrdem_Servico, Me) Then

                ValidaAlteraçãoClassificacaoCabecalho(Me.txt_Cliente.Text, Me.txtUltimaClassificacao.Text)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Call Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                Else
                    If ed_Status.Text <> "7" Then
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            If Not btn_Editar.Enabled Then
                                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Call Gravar(0)
                                End If
                            End If
                        End If
                    End If
                End If

                frm_Chamou = Me.Name
                FormularioDeOrigem = Me
                frm_Ordem_Servico_Produtos.MoedaCliente = MoedaCliente

                Call Centra_Detalhamento(frm_Ordem_Servico_Produtos, 1)

                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The client field passes 1 as the last ComFocus argument, where the date, hour, observation
    ''' and status fields pass 0.
    ''' </summary>
    Private Sub txt_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub


    ''' <summary>
    ''' Client keystrokes go through Letras with True as its second argument, instead of the Numeros
    ''' filter used for the date, hour and status fields.
    ''' </summary>
    Private Sub txt_Cliente_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

#End Region

End Class
