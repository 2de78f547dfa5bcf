' Each coded field follows one cycle: GotFocus and LostFocus hand the box to ComFocus and
' SemFocus, KeyPress passes the typed character through a numeric helper, and the key held in
' Cd_Campo_Pesq opens the field's search button handler. Validating then looks the code up with a
' parameterised query and either fills the description label or sets the error icon and cancels,
' keeping focus in the box. Search buttons set the shared frm_Nome before opening a search form.
' The print, e-mail and bank-slip handlers pass the marked invoices on through Relatorio_Danfe,
' the shared globals Imp_Estilo, Imp_Destino, frm_Chamou and frm_Nome, and this form's Tag.
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Handlers of the grouped invoicing screen that had none: the vendor, order type and status
''' filters, the wallet and payment method of the invoice to generate (typed, searched or taken
''' from the entity), the optional exit date, hour and notes, the document range of the invoice
''' search, the select/clear-all menus of the orders and of the invoices, and the invoice prints,
''' e-mail and bank slips of the marked invoices.
''' </summary>
Partial Public Class frm_Pedidos_Faturamento_Agrupado

#Region "Vendedor"

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        ' The hint text goes to ComFocus with a trailing 1, as in every coded lookup box here; the
        ' date, hour, notes and document number boxes pass 0 instead.
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
    End Sub
    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub
    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Funcoes.Numeros gets the key's code, and its result is converted back to a Char that
        ' replaces the typed key. Whatever it returns for a non-digit is what reaches the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq reuses the button handler directly, passing
            ' the KeyEventArgs as its EventArgs, so the keyboard and the button open the same
            ' search.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Vendedor_Click(sender, e)
        Catch ex As Exception
            ' Trata_Erros gets the exception text plus the handler's own name, taken by
            ' reflection, and this form's name. Errors are reported rather than rethrown, and
            ' e.Cancel is not set on that path.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            ' When the box holds the same text as txt_DescCampo, the lookup is skipped. The label
            ' and the error icon stay as they were.
            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub
            ' Non-numeric text, including an empty box, clears the description and any error and
            ' lets focus leave. The vendor filter can therefore be left blank.
            If Not IsNumeric(txt_Vendedor.Text) Then
                lbl_Vendedor.Text = ""
                ' An empty message removes the error icon shown beside the box.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
            ' DoEvents lets the status bar repaint the wait message before the database call
            ' blocks the UI thread.
            Application.DoEvents()

            ' The code is bound to the ? placeholder as a Long. Only entities with X_VENDEDOR = 1
            ' match, so an existing entity that is not a vendor is rejected like an unknown code.
            ' A number too large for Long makes CLng throw, and the catch below reports it.
            Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_VENDEDOR = 1", CLng(txt_Vendedor.Text))
            If Descricao Is Nothing Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                ' Cancelling keeps focus in the box until a known vendor code or non-numeric text
                ' is entered.
                e.Cancel = True
            Else
                lbl_Vendedor.Text = CStr(Descricao)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            ' frm_Nome is shared state, and the "_Vendedor" suffix tells this lookup apart from
            ' the other searches opened from this same form.
            frm_Nome = Me.Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            ' frm_PesqEntidades gets its title just before Centra_Pesquisa opens it, so the title
            ' must be set first.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tipo de Pedido"

    Private Sub txt_tipoPedido_GotFocus(sender As Object, e As EventArgs) Handles txt_tipoPedido.GotFocus
        Call ComFocus(Me, txt_tipoPedido, "Código do Tipo de Pedido.", 1)
    End Sub
    Private Sub txt_tipoPedido_LostFocus(sender As Object, e As EventArgs) Handles txt_tipoPedido.LostFocus
        Call SemFocus(Me, txt_tipoPedido, 1)
    End Sub
    ''' <summary>
    ''' No KeyPress filter is attached to this box, unlike the vendor and status boxes, so any
    ''' character can be typed. Validating treats non-numeric text as an empty filter.
    ''' </summary>
    Private Sub txt_tipoPedido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_tipoPedido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_tipoPedido_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_tipoPedido_Validating(sender As Object, e As CancelEventArgs) Handles txt_tipoPedido.Validating
        Try
            If txt_tipoPedido.Text = txt_DescCampo Then Exit Sub
            If Not IsNumeric(txt_tipoPedido.Text) Then
                lbl_tipoPedido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_tipoPedido, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Pedido."
            Application.DoEvents()

            ' No active or type flag narrows this query: any code present in TBL_TIPO_PEDIDO is
            ' accepted.
            Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_TIPO_PEDIDO FROM DBO.TBL_TIPO_PEDIDO WHERE CD_TIPO_PEDIDO = ?", CLng(txt_tipoPedido.Text))
            If Descricao Is Nothing Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_tipoPedido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lbl_tipoPedido.Text = CStr(Descricao)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_tipoPedido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_tipoPedido_Click(sender As Object, e As EventArgs) Handles btn_tipoPedido.Click
        Try
            ' The "_Tipo_Pedido" suffix on frm_Nome marks this lookup among the others that open
            ' frm_PesqPadrao from this form.
            frm_Nome = Me.Name & "_Tipo_Pedido"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Pedido", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Status"

    Private Sub txt_Status_GotFocus(sender As Object, e As EventArgs) Handles txt_Status.GotFocus
        Call ComFocus(Me, txt_Status, "Código do Status.", 1)
    End Sub
    Private Sub txt_Status_LostFocus(sender As Object, e As EventArgs) Handles txt_Status.LostFocus
        Call SemFocus(Me, txt_Status, 1)
    End Sub
    Private Sub txt_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Status_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Status_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Status_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status.Validating
        Try
            ' Same cycle as the vendor box, but this lookup shows no wait message in the status
            ' bar before querying.
            If txt_Status.Text = txt_DescCampo Then Exit Sub
            If Not IsNumeric(txt_Status.Text) Then
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Any CD_STATUS found in TBL_STATUS_GLOBAL is accepted, with no active flag checked.
            Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_STATUS FROM DBO.TBL_STATUS_GLOBAL WHERE CD_STATUS = ?", CLng(txt_Status.Text))
            If Descricao Is Nothing Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lbl_Status.Text = CStr(Descricao)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Status_Click(sender As Object, e As EventArgs) Handles btn_Status.Click
        Try
            ' The global statuses, searched as the pending-orders screen searches them.
            frm_Nome = Me.Name
            ' Codigo_Pesquisado is reset so that closing the search without a choice reads as 0,
            ' not as a code left from an earlier search.
            Codigo_Pesquisado = 0

            Dim Parametros As New ParametrosPesquisa()
            Parametros.habilitaFiltroMultiplo = False
            Parametros.habilitaMultSelecao = False
            Parametros.tituloFormulario = "Pesquisa de Status"
            Parametros.AdicionarColunaGrid("Código", "CD_STATUS", False, 160, True, True, DataGridViewContentAlignment.MiddleCenter)
            Parametros.AdicionarColunaGrid("Descrição", "DS_STATUS", True, 450, True, True, DataGridViewContentAlignment.NotSet)
            Parametros.tabelaPesquisa = "SEL_STATUS_GLOBAL"
            Parametros.sqlPesquisa = "SELECT CD_STATUS, DS_STATUS FROM SEL_STATUS_GLOBAL "

            ' ShowDialog blocks until the search window closes, so Codigo_Pesquisado is read only
            ' after the user has chosen or cancelled.
            Dim frm As New frmPesquisaPadraoPraticagem(Parametros, 0)
            frm.ShowDialog()

            ' Example: picking status 3 writes 3 into the box and fills lbl_Status with its
            ' DS_STATUS from SEL_STATUS_GLOBAL. Cancelling leaves Codigo_Pesquisado at 0.
            If Codigo_Pesquisado > 0 Then
                txt_Status.Text = Codigo_Pesquisado
                BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "SEL_STATUS_GLOBAL", lbl_Status, txt_Status, "DS_STATUS", "CD_STATUS", "", False, False)
            Else
                ' Only the label is cleared; a code already typed in the box stays.
                lbl_Status.Text = ""
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carteira e Forma de Pagamento da Nota"

    Private Sub txtCarteiraGerarNF_GotFocus(sender As Object, e As EventArgs) Handles txtCarteiraGerarNF.GotFocus
        Call ComFocus(Me, txtCarteiraGerarNF, "Código da Carteira da Nota.", 1)
    End Sub
    Private Sub txtCarteiraGerarNF_LostFocus(sender As Object, e As EventArgs) Handles txtCarteiraGerarNF.LostFocus
        Call SemFocus(Me, txtCarteiraGerarNF, 1)
    End Sub
    Private Sub txtCarteiraGerarNF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCarteiraGerarNF.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtCarteiraGerarNF_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteiraGerarNF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btnCarteiraGerarNF_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txtCarteiraGerarNF_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteiraGerarNF.Validating
        Try
            ' The invoice wallet box follows the vendor box's cycle, with the description going to
            ' lblCarteiraGerarNF.
            If txtCarteiraGerarNF.Text = txt_DescCampo Then Exit Sub
            If Not IsNumeric(txtCarteiraGerarNF.Text) Then
                lblCarteiraGerarNF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraGerarNF, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
            Application.DoEvents()

            ' Only wallets with X_ATIVO = 1 are found, so an inactive wallet's code gets the same
            ' error as an unknown one.
            Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = ? AND X_ATIVO = 1", CLng(txtCarteiraGerarNF.Text))
            If Descricao Is Nothing Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraGerarNF, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lblCarteiraGerarNF.Text = CStr(Descricao)
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraGerarNF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnCarteiraGerarNF_Click(sender As Object, e As EventArgs) Handles btnCarteiraGerarNF.Click
        Try
            ' The "_CarteiraGerarNF" suffix keeps this search apart from any other wallet search
            ' sharing frm_PesqPadrao.
            frm_Nome = Me.Name & "_CarteiraGerarNF"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFormaPagamentoGerarNF_GotFocus(sender As Object, e As EventArgs) Handles txtFormaPagamentoGerarNF.GotFocus
        Call ComFocus(Me, txtFormaPagamentoGerarNF, "Código da Forma de Pagamento da Nota.", 1)
    End Sub
    Private Sub txtFormaPagamentoGerarNF_LostFocus(sender As Object, e As EventArgs) Handles txtFormaPagamentoGerarNF.LostFocus
        Call SemFocus(Me, txtFormaPagamentoGerarNF, 1)
    End Sub
    Private Sub txtFormaPagamentoGerarNF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFormaPagamentoGerarNF.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtFormaPagamentoGerarNF_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFormaPagamentoGerarNF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btnFormaPagamentoGerarNF_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txtFormaPagamentoGerarNF_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamentoGerarNF.Validating
        Try
            If txtFormaPagamentoGerarNF.Text = txt_DescCampo Then Exit Sub
            If Not IsNumeric(txtFormaPagamentoGerarNF.Text) Then
                lblFormaPagamentoGerarNF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoGerarNF, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
            Application.DoEvents()

            ' Only payment methods with X_ATIVO = 1 match; an inactive code is refused and focus
            ' stays in the box.
            Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ? AND X_ATIVO = 1", CLng(txtFormaPagamentoGerarNF.Text))
            If Descricao Is Nothing Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoGerarNF, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lblFormaPagamentoGerarNF.Text = CStr(Descricao)
                Call Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoGerarNF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnFormaPagamentoGerarNF_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoGerarNF.Click
        Try
            ' The "_FormaPagamentoGerarNF" suffix identifies this payment method search among the
            ' frm_PesqPadrao lookups of this form.
            frm_Nome = Me.Name & "_FormaPagamentoGerarNF"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only index 1 triggers BuscarFormaCarteiraEntidade. Any other selection changes nothing, so
    ''' wallet and payment values already in the boxes stay as they are.
    ''' </summary>
    Private Sub cmbFormaCarteiraDaEntidade_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFormaCarteiraDaEntidade.SelectedIndexChanged
        ' "Sim": the invoice takes the wallet and payment method registered for the entity.
        If cmbFormaCarteiraDaEntidade.SelectedIndex = 1 Then BuscarFormaCarteiraEntidade()
    End Sub

#End Region

#Region "Dados Opcionais e Faixa de Documentos"

    Private Sub txt_DtSaida_GotFocus(sender As Object, e As EventArgs) Handles txt_DtSaida.GotFocus
        Call ComFocus(Me, txt_DtSaida, "Data de Saída.", 0)
    End Sub
    Private Sub txt_DtSaida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtSaida.KeyPress
        ' This box and the hour box call Numeros unqualified, where the lookup boxes call
        ' Funcoes.Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtSaida_LostFocus(sender As Object, e As EventArgs) Handles txt_DtSaida.LostFocus
        Call SemFocus(Me, txt_DtSaida, 1)
    End Sub
    Private Sub txt_DtSaida_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtSaida.Validating
        Try
            ' A blank exit date is accepted without a check. Otherwise Format_Data receives the
            ' box and its text, and a False result keeps focus here. The error icon is cleared
            ' only on success.
            If Trim(txt_DtSaida.Text) <> "" Then
                If Not Format_Data(txt_DtSaida, txt_DtSaida.Text) Then
                    e.Cancel = True
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Hora_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Hora_Saida.GotFocus
        Call ComFocus(Me, txt_Hora_Saida, "Hora de Saida.", 0)
    End Sub
    Private Sub txt_Hora_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Hora_Saida.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Hora_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Hora_Saida.LostFocus
        Call SemFocus(Me, txt_Hora_Saida, 1)
    End Sub
    Private Sub txt_Hora_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_Hora_Saida.Validating
        Try
            If Trim(txt_Hora_Saida.Text) <> "" Then
                ' A blank hour is accepted. A False result from Format_Hora keeps focus, and no
                ' error icon is cleared on success here.
                If Not Format_Hora(txt_Hora_Saida, txt_Hora_Saida.Text) Then e.Cancel = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações da Nota Fiscal.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub
    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' NumerosP filters these keys, a different helper from the Numeros used by the date and
        ' hour boxes.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub
    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            ' The final number follows the initial one, so one number searches one document.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            ' Both icons are cleared because the final number now equals the initial one. Example:
            ' typing 1500 sets the final box to 1500; the user may then type 1520 there for the
            ' range 1500–1520. Validating the initial box again overwrites that final value.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub
    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub
    Private Sub txt_NrDocumento_Final_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrDocumento_Final.Validating
        Try
            ' A blank final number takes the initial one, so clearing the final box after typing
            ' 1500 gives 1500 again. A non-blank value is kept as typed, with no check against the
            ' initial number here.
            If Trim(txt_NrDocumento_Final.Text) = "" Then txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Seleção de Pedidos e Notas"

    ''' <summary>Marks or clears X_FATURAR on every order listed.</summary>
    Private Sub Marcar_Pedidos(ByVal Marcar As Boolean)
        ' EndEdit commits any checkbox edit still open in the grid first. Otherwise that pending
        ' cell value could be written back over the value set in the loop.
        dgv_Pedidos.EndEdit()
        ' Before the orders are loaded into Ds_Pedidos the table is absent, and both buttons do
        ' nothing.
        If Not Ds_Pedidos.Tables.Contains("TMP_PEDIDOS_FATURAMENTO_AGRUPADO") Then Exit Sub
        Dim Tabela As DataTable = Ds_Pedidos.Tables("TMP_PEDIDOS_FATURAMENTO_AGRUPADO")
        For Each Linha As DataRow In Tabela.Rows
            ' ChangeType converts the Boolean to the column's own type. If X_FATURAR is an Int32,
            ' True is stored as 1 and False as 0; if it is Boolean, the value is stored unchanged.
            Linha("X_FATURAR") = Convert.ChangeType(Marcar, Tabela.Columns("X_FATURAR").DataType)
        Next
        ' Refresh repaints the grid so the checkbox cells show the values written to the bound
        ' rows.
        dgv_Pedidos.Refresh()
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Marcar_Pedidos(True)
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Marcar_Pedidos(False)
    End Sub

    ''' <summary>
    ''' Marks or clears X_IMPRIMIR on the sales invoices (DS_ORIGEM_NF "NFV") that are authorised
    ''' (NF-e return 100) or, with Autorizadas False, on the ones still pending.
    ''' </summary>
    Private Sub Marcar_Notas_Venda(ByVal Autorizadas As Boolean, ByVal Marcar As Boolean)
        ' These marks are written to the grid cells directly, not to a DataTable as Marcar_Pedidos
        ' does.
        dgv_Nota.EndEdit()
        For Each Linha As DataGridViewRow In dgv_Nota.Rows
            ' Rows from any origin other than "NFV" are skipped and keep their current X_IMPRIMIR.
            If Convert.ToString(Linha.Cells("DS_ORIGEM_NF").Value) <> "NFV" Then Continue For
            ' The return code is compared as text. A null code becomes an empty string through
            ' Convert.ToString, so such a row counts as pending, as does any code other than
            ' "100".
            Dim Autorizada As Boolean = Convert.ToString(Linha.Cells("CD_STATUS_NFE_RETORNO").Value) = "100"
            ' Example: with Autorizadas False and Marcar True, an NFV row with return 204 gets
            ' X_IMPRIMIR 1, and an NFV row with 100 is left untouched.
            If Autorizada = Autorizadas Then Linha.Cells("X_IMPRIMIR").Value = If(Marcar, 1, 0)
        Next
        ' The second EndEdit commits the values written into the cells, so the print and e-mail
        ' handlers read them as set.
        dgv_Nota.EndEdit()
    End Sub

    ''' <summary>
    ''' The four buttons cover each pair of authorised or pending with mark or clear, each call
    ''' touching only its own group of NFV rows.
    ''' </summary>
    Private Sub btn_NF_Venda_Autorizadas_Click(sender As Object, e As EventArgs) Handles btn_NF_Venda_Autorizadas.Click
        Marcar_Notas_Venda(True, True)
    End Sub

    Private Sub btn_NF_Venda_Pendentes_Click(sender As Object, e As EventArgs) Handles btn_NF_Venda_Pendentes.Click
        Marcar_Notas_Venda(False, True)
    End Sub

    Private Sub btn_Nenhum_NF_Venda_Autorizadas_Click(sender As Object, e As EventArgs) Handles btn_Nenhum_NF_Venda_Autorizadas.Click
        Marcar_Notas_Venda(True, False)
    End Sub

    Private Sub btn_Nenhum_NF_Venda_Pendente_Click(sender As Object, e As EventArgs) Handles btn_Nenhum_NF_Venda_Pendente.Click
        Marcar_Notas_Venda(False, False)
    End Sub

#End Region

#Region "Impressões, Email e Boletos das Notas Marcadas"

    Private Sub btn_Imprimir_Danfe_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Danfe.Click
        ' Relatorio_Danfe prints every invoice marked in X_IMPRIMIR; 0 is the DANFE.
        Relatorio_Danfe(0, "", "", "")
    End Sub

    Private Sub btn_Imprimir_Termo_Entrega_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Termo_Entrega.Click
        ' Same call as the DANFE button, with 1 in place of 0 and the same three empty strings.
        Relatorio_Danfe(1, "", "", "")
    End Sub

    Private Sub btn_Email_Click(sender As Object, e As EventArgs) Handles btn_Email.Click
        Try
            ' frm_Email, called as this screen's "_Danfe", sends the marked authorised NF-e.
            dgv_Nota.EndEdit()
            ' Only rows both marked and authorised count. Three marked rows of which one has
            ' return 100 give Marcadas = 1, and the pending two are not counted.
            Dim Marcadas As Integer = 0
            For Each Linha As DataGridViewRow In dgv_Nota.Rows
                ' AndAlso stops at the IsDBNull test, so Val never receives a DBNull from an
                ' unmarked cell.
                If Not IsDBNull(Linha.Cells("X_IMPRIMIR").Value) AndAlso Val(Linha.Cells("X_IMPRIMIR").Value) = 1 AndAlso
                   Convert.ToString(Linha.Cells("CD_STATUS_NFE_RETORNO").Value) = "100" Then Marcadas += 1
            Next
            ' With no marked authorised invoice, the warning is shown and frm_Email is not opened.
            If Marcadas = 0 Then
                MsgBox("NENHUMA NOTA FOI SELECIONADA!" & vbNewLine &
                       "O ENVIO DE EMAIL É PERMITIDO APENAS PARA NF-e AUTORIZADA.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' The count is written to lbl_NrDanfe_Impressas, through VB's implicit
            ' Integer-to-String conversion.
            lbl_NrDanfe_Impressas.Text = Marcadas
            ' The shared print style is copied from the user's setting, and the shared destination
            ' is set to 2, before the e-mail form opens.
            Imp_Estilo = Imp_Estilo_Usuario : Imp_Destino = 2
            frm_Chamou = Me.Name & "_Danfe"
            Centra_Pesquisa_Sem_Maximizar(frm_Email)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Impressao_Coletiva_Boleto_Click(sender As Object, e As EventArgs) Handles btn_Impressao_Coletiva_Boleto.Click
        Try
            ' The bank-slip screen reads "initial#final" document numbers from this form's Tag:
            ' the range of the invoices marked.
            dgv_Nota.EndEdit()
            ' Document numbers of the marked rows are gathered here, in grid order and whatever
            ' their origin or NF-e status.
            Dim Documentos As New List(Of Long)
            For Each Linha As DataGridViewRow In dgv_Nota.Rows
                ' A marked row whose NR_DOCUMENTO is not numeric, or is null, is skipped without a
                ' message.
                If Not IsDBNull(Linha.Cells("X_IMPRIMIR").Value) AndAlso Val(Linha.Cells("X_IMPRIMIR").Value) = 1 AndAlso IsNumeric(Linha.Cells("NR_DOCUMENTO").Value) Then
                    Documentos.Add(CLng(Linha.Cells("NR_DOCUMENTO").Value))
                End If
            Next
            ' When nothing usable is marked, the warning is shown and the slip screen is not
            ' opened.
            If Documentos.Count = 0 Then
                MsgBox("Nenhuma Nota Fiscal Selecionada!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Example: marked documents 1503, 1500 and 1510 give Tag "1500#1510". This is a range,
            ' not a list, so an unmarked 1505 in the grid also falls inside it.
            Me.Tag = Documentos.Min() & "#" & Documentos.Max()
            ' frm_Nome gets the bare form name here, with no suffix, unlike the field lookups.
            frm_Nome = Me.Name
            ' CentraMDIFilho opens the bank-slip screen as an MDI child of frm_Principal after Tag
            ' and frm_Nome are set. Changing that order would leave the screen to find the
            ' previous values.
            Call CentraMDIFilho(frm_Principal, frm_Financeiro_Boletos_Impressao_Coletiva, 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
