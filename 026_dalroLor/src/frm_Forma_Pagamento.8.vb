' Handles the events of the payment method form. Toolbar buttons do no work themselves: each sends
' the key mapped to its action through SendKeys, so clicks and keyboard shortcuts both go through
' the form's key handling. Load sets up tab order, permissions, configuration flags and the
' TbFrPagto connection before calling Novo(0), and Shown may then call Localizar when another
' screen opened the form. Field handlers follow one pattern: GotFocus/LostFocus call
' ComFocus/SemFocus, KeyPress filters characters, and Validating reports problems on
' frm_Principal's ErrorProvider. The shared globals frm_Nome, frm_Chamou and Codigo_Pesquisado
' carry state between this form and the search forms.
Imports ADODB
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Like every toolbar button below, this wraps the key name returned by Busca_Descricao_Tecla
    ''' in braces, which is SendKeys syntax for a named key. The keystroke then goes to the focused
    ''' window and runs the delete action through the same path as the keyboard shortcut.
    ''' </summary>
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            ' Errors are not rethrown. The message gets the handler name, read by reflection, and
            ' goes to Trata_Erros with this form's name.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Only the search button stores this form's name in frm_Chamou before sending its key,
            ' so the search handler can tell which form made the request.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The setup order matters: the carteira flag is read before ValidarFiliaisFormaPagamento runs,
    ''' the recordset is bound before Novo(0), and all permission flags are set before the form
    ''' starts its first record.
    ''' </summary>
    Private Sub frm_Forma_Pagamento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim esquemaTab As TabOrderManager.TabScheme
        Dim gerenciadorTab As New TabOrderManager(Me)
        Try
            ' AcrossFirst sets the tab order the TabOrderManager applies to this form's controls,
            ' replacing the designer order.
            esquemaTab = TabOrderManager.TabScheme.AcrossFirst
            gerenciadorTab.SetTabOrder(esquemaTab)
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' Reads the system-wide flag that later decides which query txt_Carteira_Validating
            ' uses to look up a carteira code.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ValidarFiliaisFormaPagamento()

            TbFrPagto.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor holds the rows locally, and ADO then reports a real RecordCount
            ' for the recordset.
            TbFrPagto.CursorLocation = CursorLocationEnum.adUseClient

            Me.WindowState = FormWindowState.Maximized

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Utiliza Permissões Situação."
            ' DoEvents lets the status bar repaint its message before the count query blocks the
            ' UI thread.
            Application.DoEvents()

            ' The flag is only ever set to True here and never cleared. If the company has no
            ' flowchart rows, X_Fluxograma_Situacoes keeps whatever value it already had.
            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                X_Fluxograma_Situacoes = True
            End If

            _repositorioFinanceiro = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            ' A numeric group code makes the check use the group's current-account access table.
            ' Otherwise it uses the per-user table. Either way Usa_Controle_Conta_Corrente ends as
            ' 1 if any row exists and 0 if none. For example, group "3" with two rows gives 1.
            If IsNumeric(Cod_Grupo_Usuario) Then
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

            ' Runs last, after the connection, repository and permission flags are in place, and
            ' then Alinha_Header lays out the header.
            Call Novo(0)
            Call Alinha_Header()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shown fires after the form is first displayed. Only a caller that set frm_Nome to
    ''' "CHAMOU_CADASTRO" and left a positive Codigo_Pesquisado gets its record loaded through
    ''' Localizar. Any other frm_Nome, or a code of 0, leaves the form as Load left it.
    ''' </summary>
    Private Sub frm_Forma_Pagamento_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub cmb_Tipo_Pagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Tipo_Pagto.GotFocus
        ' ComFocus gets the help text shown for this field. The last argument is 0 for most fields
        ' and 1 for txt_Carteira and txt_Tabela_Contabil.
        Call ComFocus(Me, cmb_Tipo_Pagto, "Tipo de Pagamento.", 0)
    End Sub
    Private Sub cmb_Tipo_Pagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Tipo_Pagto.LostFocus
        Call SemFocus(Me, cmb_Tipo_Pagto, 1)
    End Sub
    Private Sub cmb_VerificarCredito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_VerificarCredito.GotFocus
        Call ComFocus(Me, cmb_VerificarCredito, "Verificar Crédito.", 0)
    End Sub
    Private Sub cmb_VerificarCredito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_VerificarCredito.LostFocus
        Call SemFocus(Me, cmb_VerificarCredito, 1)
    End Sub
    Private Sub cmb_VerificaParcelas_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_VerificaParcelas.GotFocus
        Call ComFocus(Me, cmb_VerificaParcelas, "Verificar Valor Total da Parcelas.", 0)
    End Sub
    Private Sub cmb_VerificaParcelas_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_VerificaParcelas.LostFocus
        Call SemFocus(Me, cmb_VerificaParcelas, 1)
    End Sub
    Private Sub txt_NrDias_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDias.GotFocus
        Call ComFocus(Me, txt_NrDias, "Número de Dias de Limite.", 0)
    End Sub
    Private Sub txt_NrDias_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDias.KeyPress
        ' The typed character is replaced by the character code NumerosD returns. The current text
        ' is passed through Me.ActiveControl, which is this box while it has focus. The same
        ' filter is used on every numeric field below.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrDias_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDias.LostFocus
        Call SemFocus(Me, txt_NrDias, 1)
    End Sub
    ''' <summary>
    ''' An empty box gets the "required" error, and a negative number gets the "invalid" error. A
    ''' value of 0 or more clears the error and resets txt_NrDias_Limite to "0". For example, "5"
    ''' clears the icon and sets the limit to "0", while "-1" only shows the error. e.Cancel is
    ''' never set, so focus can leave with the error showing. Text that CDbl cannot convert throws,
    ''' and Trata_Erros reports it.
    ''' </summary>
    Private Sub txt_NrDias_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDias.Validating
        Try
            If Trim(txt_NrDias.Text) <> "" Then
                If CDbl(txt_NrDias.Text) >= 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDias, "", ErrorIconAlignment.MiddleLeft)
                    txt_NrDias_Limite.Text = "0"
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDias, "Informe um Valor válido para dias de Intervalo.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDias, "Número de Dias de Intervalo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrDias_Limite_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDias_Limite.GotFocus
        Call ComFocus(Me, txt_NrDias_Limite, "Número de Dias de Intervalo.", 0)
    End Sub
    Private Sub txt_NrDias_Limite_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDias_Limite.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrDias_Limite_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDias_Limite.LostFocus
        Call SemFocus(Me, txt_NrDias_Limite, 1)
    End Sub
    ''' <summary>
    ''' Same checks as txt_NrDias, but a valid value only clears the error and changes no other
    ''' field.
    ''' </summary>
    Private Sub txt_NrDias_Limite_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDias_Limite.Validating
        Try
            If Trim(txt_NrDias_Limite.Text) <> "" Then
                If CDbl(txt_NrDias_Limite.Text) >= 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDias_Limite, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDias_Limite, "Informe um Valor válido para dias de limite.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDias_Limite, "Número de Dias de Limite é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlMaximoDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMaximoDesconto.GotFocus
        Call ComFocus(Me, txt_VlMaximoDesconto, "Valor Máximo de Desconto.", 0)
    End Sub
    Private Sub txt_VlMaximoDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMaximoDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlMaximoDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMaximoDesconto.LostFocus
        Call SemFocus(Me, txt_VlMaximoDesconto, 1)
    End Sub
    Private Sub txt_VlMaximoDesconto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlMaximoDesconto.Validating
        ' Each monetary and percentage field re-runs the shared Formata_Campos on Validating
        ' instead of formatting only itself.
        Call Formata_Campos()
    End Sub
    Private Sub txt_PrMaximoDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMaximoDesconto.GotFocus
        Call ComFocus(Me, txt_PrMaximoDesconto, "Percentual Máximo de Desconto.", 0)
    End Sub
    Private Sub txt_PrMaximoDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMaximoDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrMaximoDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMaximoDesconto.LostFocus
        Call SemFocus(Me, txt_PrMaximoDesconto, 1)
    End Sub
    Private Sub txt_PrMaximoDesconto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMaximoDesconto.Validating
        Call Formata_Campos()
    End Sub
    Private Sub txt_PrMaximoDesconto_Produto_Promocao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.GotFocus
        Call ComFocus(Me, txt_PrMaximoDesconto_Produto_Promocao, "Percentual Máximo de Desconto Produto Promoção.", 0)
    End Sub
    Private Sub txt_PrMaximoDesconto_Produto_Promocao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrMaximoDesconto_Produto_Promocao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.LostFocus
        Call SemFocus(Me, txt_PrMaximoDesconto_Produto_Promocao, 1)
    End Sub
    Private Sub txt_PrMaximoDesconto_Produto_Promocao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.Validating
        Call Formata_Campos()
    End Sub
    Private Sub txt_NomeCupom_Fiscal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NomeCupom_Fiscal.GotFocus
        Call ComFocus(Me, txt_NomeCupom_Fiscal, "Nome da Forma de Pagamento no Cupom Fiscal.", 0)
    End Sub
    Private Sub txt_NomeCupom_Fiscal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NomeCupom_Fiscal.LostFocus
        Call SemFocus(Me, txt_NomeCupom_Fiscal, 1)
    End Sub
    ''' <summary>
    ''' The check runs only when cmb_X_PDV is at index 1. It runs on KeyDown, before the pressed key
    ''' changes the text, so it sees the text as it was before that key. With any other index
    ''' nothing changes, and an error set earlier stays visible.
    ''' </summary>
    Private Sub txt_NomeCupom_Fiscal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NomeCupom_Fiscal.KeyDown
        If cmb_X_PDV.SelectedIndex = 1 Then
            If Trim(txt_NomeCupom_Fiscal.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NomeCupom_Fiscal, "Nome da Forma de Pagamento no Cupom Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NomeCupom_Fiscal, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub
    Private Sub txt_VlAdicional_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlAdicional.GotFocus
        Call ComFocus(Me, txt_VlAdicional, "Valor Adicional nas Parcelas Financeiras.", 0)
    End Sub
    Private Sub txt_VlAdicional_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlAdicional.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlAdicional_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlAdicional.LostFocus
        Call SemFocus(Me, txt_VlAdicional, 1)
    End Sub
    Private Sub txt_VlAdicional_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlAdicional.Validating
        Call Formata_Campos()
    End Sub
    Private Sub txt_PrAdicional_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrAdicional.GotFocus
        Call ComFocus(Me, txt_PrAdicional, "Percentual Adicional nas Parcelas Financeiras.", 0)
    End Sub
    Private Sub txt_PrAdicional_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrAdicional.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrAdicional_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrAdicional.LostFocus
        Call SemFocus(Me, txt_PrAdicional, 1)
    End Sub
    Private Sub txt_PrAdicional_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrAdicional.Validating
        Call Formata_Campos()
    End Sub
    Private Sub txt_PrComissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissao.GotFocus
        Call ComFocus(Me, txt_PrComissao, "Percentual de Comissão.", 0)
    End Sub
    Private Sub txt_PrComissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrComissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrComissao.LostFocus
        Call SemFocus(Me, txt_PrComissao, 1)
    End Sub
    Private Sub txt_PrComissao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        Call Formata_Campos()
    End Sub
    Private Sub txt_VlMinimo_Venda_Descontos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMinimo_Venda_Descontos.GotFocus
        Call ComFocus(Me, txt_VlMinimo_Venda_Descontos, "Valor Minimo para Permitir Descontos.", 0)
    End Sub
    Private Sub txt_VlMinimo_Venda_Descontos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMinimo_Venda_Descontos.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlMinimo_Venda_Descontos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMinimo_Venda_Descontos.LostFocus
        Call SemFocus(Me, txt_VlMinimo_Venda_Descontos, 1)
    End Sub
    Private Sub txt_VlMinimo_Venda_Descontos_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlMinimo_Venda_Descontos.Validating
        Call Formata_Campos()
    End Sub
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    ''' <summary>
    ''' Unlike the other numeric boxes, this uses Numeros, which is given only the key code and not
    ''' the current text.
    ''' </summary>
    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key in this box opens the carteira search, just like
            ' clicking btn_Carteira.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The steps run in order: the PDV requirement check, the skip when the text matches
    ''' txt_DescCampo, then a database lookup for numeric text. For example, with cmb_X_PDV at index
    ''' 0 and "12" typed, the error is cleared, carteira 12 is looked up, and if no row comes back
    ''' the error is shown and focus stays in the box.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' With PDV index 1 an empty box stops here with the required error. With any other
            ' index the error is cleared first, and the lookup below may set it again.
            If cmb_X_PDV.SelectedIndex = 1 Then
                If txt_Carteira.Text = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' When the box text equals txt_DescCampo no lookup is done and the label keeps its
            ' current text.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()
                Dim rst As New Recordset
                rst.ActiveConnection = ConexaoBd.CnBanco
                rst.CursorLocation = CursorLocationEnum.adUseClient

                Dim strConsulta As String

                ' When the configuration flag is set, the SQL comes from ValidarFiliaisCarteira,
                ' converted to text. Otherwise the direct query accepts only active carteiras
                ' (X_ATIVO = 1) with this exact code.
                If validarFiliaisCarteiraPagamento Then
                    strConsulta = CStr(ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False))
                Else
                    strConsulta = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                ' Abrir_RecordSet gets the handler and form names along with the query, for its
                ' own error context.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, strConsulta)

                strConsulta = String.Empty

                ' With the client-side cursor set above, RecordCount holds the real row count.
                ' This is the only Validating handler in the form that sets e.Cancel, so an
                ' unknown carteira keeps focus in the box until it is corrected.
                If rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The description from the first returned row is shown beside the code.
                    lbl_Carteira.Text = CStr(rst.Fields("DS_CARTEIRA").Value)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on both the found and not-found paths before the
                ' reference is released.
                rst.Close()
                rst = Nothing
            Else
                ' This branch is reached for non-numeric text, or for empty text when PDV is not
                ' at index 1, because empty text at index 1 already returned. For example, pasted
                ' "abc" with index 1 clears the label and shows the required error.
                lbl_Carteira.Text = ""
                If cmb_X_PDV.SelectedIndex = 1 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Setting frm_Nome to the form name plus "_Carteira" identifies this caller and field to the
    ''' shared search form opened with "frm_Carteira". It overwrites the same global that Shown
    ''' checks.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tabela_Contabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Contabil.GotFocus
        ' This field has focus handlers only; no key filter or validation for it appears here.
        Call ComFocus(Me, txt_Tabela_Contabil, "Código da Tabela Contábil à Vista Mivorio Tributário.", 1)
    End Sub
    Private Sub txt_Tabela_Contabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Contabil.LostFocus
        Call SemFocus(Me, txt_Tabela_Contabil, 1)
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when lbl_Cod holds a numeric code, which means a record is
        ' loaded. frm_Nome tells the log search which form called it.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
