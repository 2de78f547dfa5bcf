' Runs a simplified pre-sale screen: toolbar clicks are turned into shortcut keystrokes, and Load
' and Shown prepare the form. Load reads user, billing, system and pre-sale settings into
' form-level fields, binds the ADODB recordsets to the shared connection and resets the form with
' Novo(0). It then fills in the default client, wallet and payment method by calling their
' Validating handlers directly. Shown closes the form when the current company and branch have no
' pre-sale configuration. The wallet and payment-method handlers look up the typed code, fill the
' description labels and mark fields through the main form's ErrorProvider, which FormClosing
' checks before it lets the form close.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial
Imports nMivorio.Feed
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Negocios.Producao.Arquivos
Imports Mivorio.Empresarial.IntegracaoBigData.Lote
Imports AutoMapper
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Entities.Estoque
Imports Mivorio.Empresarial.Entities.Telas

Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Botões de Acess. Rápido "
    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab. As in every handler here, a failure is
    ''' passed to Trata_Erros with the current method's name added, so the report shows which event
    ''' failed.
    ''' </summary>
    Private Sub frm_Pre_Venda_Simplificado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends the key configured for its action, wrapped in braces as SendKeys
    ''' expects for named keys. A click therefore takes the same path as pressing the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            '~/*************************************************************************/
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            '~/*************************************************************************//
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            '~/*************************************************************************/
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
            '~/*************************************************************************/
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            '~/*************************************************************************/
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
            '~/*************************************************************************/
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou is set before the search key is sent, so the search sees this form as the caller;
    ''' Load also reads frm_Chamou.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            '~/*************************************************************************/
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
            '~/*************************************************************************/
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            '~/*************************************************************************/
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
            '~/*************************************************************************/
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            '~/*************************************************************************/
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
            '~/*************************************************************************/
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            '~/*************************************************************************/
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
            '~/*************************************************************************/
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The information button uses the key stored in Cd_InfoTab.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            '~/*************************************************************************/
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
            '~/*************************************************************************/
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            '~/*************************************************************************/
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
            '~/*************************************************************************/
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Form"

    ''' <summary>
    ''' Runs after Load has finished, so the configuration check below comes after Load's own setup.
    ''' </summary>
    Private Sub frm_Pre_Venda_Simplificado_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações Orçamentos."
            ' DoEvents lets the status text paint before the count query blocks the UI thread.
            Application.DoEvents()

            ' A count of zero or less for the current company and branch shows the message and
            ' disposes the form, and none of the later steps run.
            If Busca_Count("TBL_CONFIGURACOES_PDV_PRE_VENDA", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) <= 0 Then
                MsgBox("Configuração de Pré Venda não Configurado para a Filial Atual!" & vbCrLf &
                       "Verifique as Configurações [Menu / Faturamento / Pré Venda / Configurações].", vbExclamation, My.Application.Info.Title)
                Me.Dispose()
                Exit Sub
            End If

            ' This check uses frm_Nome, while Load uses frm_Chamou; when it matches and a code was
            ' searched, Localizar runs and the focus step is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then

                        Call Localizar()
                        Exit Sub

                    End If

            End Select

            ' Focus moves to the client field only if that field is enabled.
            If txt_Cliente.Enabled Then txt_Cliente.Focus()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: permissions, form settings and recordset bindings come first, then
    ''' settings fields, then Novo(0), then the defaults that go into the cleared fields.
    ''' </summary>
    Private Sub frm_Pre_Venda_Simplificado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' TbPermissoes is filled here and read again in FormClosing for X_Alterar.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Filial()

            Call Cria_TxtFoco(Me)

            Call Alinha_Header()

            ' Client-side cursors give ADODB recordsets a real RecordCount, which later checks
            ' rely on.
            TbCabecalho.ActiveConnection = ConexaoBd.CnBanco
            TbCabecalho.CursorLocation = CursorLocationEnum.adUseClient

            TbCabecalho_Total.ActiveConnection = ConexaoBd.CnBanco
            TbCabecalho_Total.CursorLocation = CursorLocationEnum.adUseClient

            TbItens.ActiveConnection = ConexaoBd.CnBanco
            TbItens.CursorLocation = CursorLocationEnum.adUseClient

            ' Each settings DataSet is applied only when it has a table with at least one row;
            ' otherwise the related fields keep their values.
            Dim _Rst_Configuracoes_Usuario As New DataSet
            _Rst_Configuracoes_Usuario = Get_Configuracoes_Usuario()

            If _Rst_Configuracoes_Usuario.Tables.Count > 0 Then
                If _Rst_Configuracoes_Usuario.Tables(0).Rows.Count > 0 Then
                    ' The flags are read with CBool from the column text, so the stored value must
                    ' convert to a boolean; a conversion error goes to the Catch and the rest of
                    ' Load is skipped.
                    X_Exibir_Pendecia_Financeira = CBool(_Rst_Configuracoes_Usuario.Tables(0).Rows(0)("X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO").ToString())
                    X_Altera_Valor_Pre_Venda = CBool(_Rst_Configuracoes_Usuario.Tables(0).Rows(0)("X_ALTERA_VALOR_PRE_VENDA").ToString())
                    Pr_Maximo_Desconto_Usuario = _Rst_Configuracoes_Usuario.Tables(0).Rows(0)("PR_MAXIMO_DESCONTO_SAIDAS").ToString()
                End If
            End If

            Dim _Rst_Configuracoes_Faturamento As New DataSet
            _Rst_Configuracoes_Faturamento = Get_Configuracoes_Faturamento()

            If _Rst_Configuracoes_Faturamento.Tables.Count > 0 Then
                If _Rst_Configuracoes_Faturamento.Tables(0).Rows.Count > 0 Then
                    X_Valida_Estoque = CBool(_Rst_Configuracoes_Faturamento.Tables(0).Rows(0)("X_VALIDA_ESTOQUE").ToString())
                End If
            End If

            Dim _Rst_Configuracoes_Padrao_Sistema As New DataSet
            _Rst_Configuracoes_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()

            If _Rst_Configuracoes_Padrao_Sistema.Tables.Count > 0 Then
                If _Rst_Configuracoes_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = CBool(_Rst_Configuracoes_Padrao_Sistema.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString())
                    validarFiliaisCarteiraPagamento = CBool(_Rst_Configuracoes_Padrao_Sistema.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL"))
                End If
            End If

            ' padrões Configurar PDV 1.2
            Dim _Rst_Configuracoes_PreVenda As New DataSet
            _Rst_Configuracoes_PreVenda = Get_Configuracoes_PreVenda()

            If _Rst_Configuracoes_PreVenda.Tables.Count > 0 Then
                If _Rst_Configuracoes_PreVenda.Tables(0).Rows.Count > 0 Then
                    ' The defaults are kept as strings and used below only when IsNumeric accepts
                    ' them, so an empty or non-numeric default is ignored.
                    Cd_FrPagamento_Padrao = _Rst_Configuracoes_PreVenda.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO_PADRAO").ToString() ' Novo 1.2
                    Ds_FrPagamento_Padrao = _Rst_Configuracoes_PreVenda.Tables(0).Rows(0)("DS_FORMA_PAGAMENTO_PADRAO").ToString()
                    Cd_Carteira_Padrao = _Rst_Configuracoes_PreVenda.Tables(0).Rows(0)("CD_CARTEIRA_PADRAO").ToString()
                    Cd_Cliente_Padrao = _Rst_Configuracoes_PreVenda.Tables(0).Rows(0)("CD_CLIENTE_PADRAO").ToString()
                End If
            End If

            ' The PDV personalization is loaded only when the logged-in description differs from
            ' Ds_Usuario_Master.
            If DescricaoLoginConectar <> Ds_Usuario_Master Then
                X_PDV = Get_Personalizacao_PDV()
            End If

            ' The validation result starts as an empty object, so it is not Nothing before the
            ' first payment-method validation replaces it.
            _validacaoFormaPagamento = New Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
            ' The form is reset before the defaults are written, so the reset does not wipe them.
            Call Novo(0)

            ' Each default gets its own CancelEventArgs. Because the handlers are called directly,
            ' a Cancel they set is never read and does not hold focus.
            Dim _Cancela As New CancelEventArgs
            Dim _Cancela_Carteira As New CancelEventArgs
            Dim _Cancela_FrPagto As New CancelEventArgs

            '-----< 01.02 Código do Cliente Padrão  >-------
            If IsNumeric(Cd_Cliente_Padrao) Then
                ' The client is filled first because the wallet check below needs a numeric client
                ' code and passes it to Get_Carteira_Autorizada.
                txt_Cliente.Text = Cd_Cliente_Padrao
                txt_Cliente_Validating(Me, _Cancela)
            End If

            '-----< 01.02 Codigo da Carteira Padrão  >-------
            If IsNumeric(Cd_Carteira_Padrao) Then
                txt_Carteira.Text = Cd_Carteira_Padrao
                txt_Carteira_Validating(Me, _Cancela_Carteira)
            End If

            '-----< 01.02 Codigo da Forma de Pagamento Padrão  >-------
            If IsNumeric(Cd_FrPagamento_Padrao) Then
                txt_FrPagto.Text = Cd_FrPagamento_Padrao
                ' The stored description is shown at once; a successful validation replaces it
                ' with the validator's description, and a validation exception clears it.
                lbl_FrPagto.Text = Ds_FrPagamento_Padrao
                txt_FrPagto_Validating(Me, _Cancela_FrPagto)

                ' Validation can leave the field changed, so the code is checked again before the
                ' discount lookup uses it.
                If IsNumeric(txt_FrPagto.Text) Then
                    ' If the method has rows in the discount table, X_Usa_Desconto_Valor is True;
                    ' otherwise it is False. Both branches then call
                    ' Usar_Desconto_Vinculado_Forma_Pagamento, and only the flag differs.
                    If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text) > 0 Then
                        X_Usa_Desconto_Valor = True
                        Usar_Desconto_Vinculado_Forma_Pagamento()
                    Else
                        X_Usa_Desconto_Valor = False
                        Usar_Desconto_Vinculado_Forma_Pagamento()
                    End If
                End If
            End If

            ' When opened from the pre-sale register with a searched code, the record is located
            ' already during Load.
            Select Case frm_Chamou

                Case "CHAMOU_CADASTRO" ' Cadastro de Pré Venda

                    If Codigo_Pesquisado > 0 Then

                        Call Localizar()

                    End If

            End Select

            ' All three repositories share the instance returned by
            ' RepositorioBaseEmpresarial.ObterInstancia.
            _faturamentoConfiguracao = New FaturamentoRepositorio(DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _empresaRepositorio = New EmpresaRepositorio(DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _materialRepositorio = New MaterialRepositorio(DBO.RepositorioBaseEmpresarial.ObterInstancia)

            ' The lot service is scoped to the current company and branch.
            _loteServico = New LoteServico(_contexto, DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, 12)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)

            _reformaTributariaServico = New Negocios.ReformaTributaria.ReformaTributariaServico(DBO.RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            ' The lot field is editable only when ObterConfiguracaoGerenciamentoLotesEmpresa
            ' returns True.
            txtLote.Enabled = ObterConfiguracaoGerenciamentoLotesEmpresa()

            ' This flag comes directly from the pre-sale configuration row for the current company
            ' and branch.
            validarEstoqueOutrasPreVenda = retornarValorConsulta(Of Boolean)($"SELECT X_VALIDA_ESTOQUE_OUTRAS_PREVENDA FROM TBL_CONFIGURACOES_PDV_PRE_VENDA WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Carteira"   'classificação 1
    ''' <summary>
    ''' Entering and leaving the field calls ComFocus with a hint text and SemFocus, the same pair
    ''' used for the payment-method field.
    ''' </summary>
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Pressing the Cd_Campo_Pesq key opens the same wallet search as the button.
    ''' </summary>
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Carteira_Click(sender, e)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order: a client is required, then a wallet code, then a text equal to
    ''' txt_DescCampo skips the lookup, and only then is the database queried.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' Without a numeric client the wallet text is cleared, so no wallet stays attached to
            ' an unknown client; Cancel is not set, so focus can still leave.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Carteira.Text = ""
                Exit Sub
            End If

            ' An empty wallet only clears the label and shows the error; Cancel is not set here
            ' either.
            If txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim TbCarteira As New Recordset
                TbCarteira.ActiveConnection = ConexaoBd.CnBanco
                TbCarteira.CursorLocation = CursorLocationEnum.adUseClient

                Dim _sql_Carteira As String

                ' With validarFiliaisCarteiraPagamento on, ValidarFiliaisCarteira builds the
                ' query; otherwise only active wallets flagged for sales are matched.
                If validarFiliaisCarteiraPagamento Then
                    _sql_Carteira = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, True)
                Else
                    _sql_Carteira = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                End If

                ' Abrir_RecordSet also receives the method and form names.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCarteira, _sql_Carteira)

                _sql_Carteira = String.Empty

                ' No row sets Cancel, which keeps focus in the field until a valid code is typed.
                If TbCarteira.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = TbCarteira.Fields("DS_CARTEIRA").Value
                    ' An empty message clears the error icon from an earlier failed attempt.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                    ' The label is finally set from Get_Carteira_Autorizada, which gets the field,
                    ' the description just read and the client code.
                    lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
                End If

                ' The local recordset is closed on each validation, whether a row was found or
                ' not.
                TbCarteira.Close()
                TbCarteira = Nothing

            Else
                ' A non-numeric code clears the label and shows the required-field error without
                ' cancelling.
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Forma Pagto" ' classificação 2
    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty code shows the error and stops without cancelling, so focus may leave an empty
    ''' field.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try

            If txt_FrPagto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' A text equal to txt_DescCampo is left as is, without a new validation.
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            ' The rules are validated before the discount percentage is checked, because the
            ' validation fills txt_VlDesconto first.
            ValidarRegrasFormaPagamento()
            Verificar_Percentual_Desconto_Forma_Pagamento(True)

        Catch exception As Entities.Excecoes.ValidarFormaPagamentoExcecao
            MsgBox(exception.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The error icon is cleared first, so a failed check shows only the error its caller sets.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()
        Try
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            Dim validacao = PreencherObjetoValidarFormaPagamento()
            ' The result is kept in _validacaoFormaPagamento and replaces the one from an earlier
            ' validation.
            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(validacao)

            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao
            ' The "Standard" format shows the discount with two decimals and group separators for
            ' the current culture; for example, 1234.5 shows as 1,234.50 under en-US.
            txt_VlDesconto.Text = Format(Convert.ToDouble(_validacaoFormaPagamento.Lancamento.ValorDesconto), "Standard")

        Catch ex As Exception
            ' Throw rethrows unchanged, so callers can still catch ValidarFormaPagamentoExcecao by
            ' type.
            Throw
        End Try
    End Sub

#End Region

#Region "Botões de Pesquisa"
    ''' <summary>
    ''' A wallet search without a numeric client is refused and only marks the client field.
    ''' </summary>
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            If Not (IsNumeric(txt_Cliente.Text)) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            '~/*************************************************************************/
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

            ' After the search returns, the label is computed again through
            ' Get_Carteira_Autorizada, as in the Validating handler.
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' After the search, a non-empty code runs the same rule validation as typing does, but the
    ''' discount-percentage check is not run here.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                ValidarRegrasFormaPagamento()
            End If

        Catch exception As Entities.Excecoes.ValidarFormaPagamentoExcecao
            MsgBox(exception.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Deslocamento Grid"

#End Region

#Region "Form Closing"
    ''' <summary>
    ''' The save prompt and the error check run only for users whose permissions allow changes.
    ''' </summary>
    Private Sub frm_Pre_Venda_Simplificado_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' A disabled Edit button is taken to mean a record is being entered or changed.
                If btn_Editar.Enabled = False Then
                    ' OkCancel (1) combined with AbortRetryIgnore (2) gives 1 Or 2 = 3, the
                    ' YesNoCancel style, which is why Yes, No and Cancel are handled below.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                     MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the error check below.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' Yes saves through Gravar(0), then falls through to the error check,
                            ' which can still block the close.
                            Call Gravar(0)
                            Exit Select
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' No clears all error icons, and the form is disposed only when the
                            ' MDI parent is closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select
                End If
                ' Any error icon still on the form cancels the close, including after a save
                ' attempt.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
