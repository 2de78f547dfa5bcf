' Validates and normalises the filter fields of the title and cheque search form: code look-ups, a
' launch date range, document and "nosso número" ranges, percentages and an amount range. Each
' code box follows the same cycle: GotFocus shows a hint through ComFocus, the Cd_Campo_Pesq key
' opens its search, KeyPress passes every character through Numeros, and Validating resolves the
' code into its label through ValidarCodigoFiltro. Range pairs are kept in step: validating a
' start value copies or checks it against the end value, and validating an end value compares it
' with the start. Error icons all go through MarcarErroCampo or Provider_Erro on the shared
' ErrorProvider of frm_Principal, where an empty message clears the icon.
Imports System.ComponentModel

Partial Public Class frmAcertoFinanceiroPesquisaTitulosCheques
    Inherits System.Windows.Forms.Form

#Region "Filtros de Pesquisa"

    ''' <summary>
    ''' Shows the description of the code typed in a look-up filter. Empty or non-numeric text is no
    ''' filter and clears the description; an unknown code keeps focus in the field.
    ''' </summary>
    Private Sub ValidarCodigoFiltro(campo As TextBox, descricao As Label, sql As String, e As CancelEventArgs, ParamArray outrosValores() As Object)
        ' When the text equals txt_DescCampo the method returns at once, so the description label
        ' and the error icon keep whatever they showed before.
        If campo.Text = txt_DescCampo Then Exit Sub

        ' Starts empty so the closing MarcarErroCampo clears any earlier icon, unless the
        ' not-found branch sets a message.
        Dim mensagem As String = ""
        Try
            If IsNumeric(campo.Text) Then
                ' The typed code is always the first parameter, so every query must put the code's
                ' ? first and the outrosValores ? marks after it, in order. For example, the
                ' branch box sends {code, CLng(Codigo_Empresa)} for "CD_FILIAL = ? AND CD_EMPRESA
                ' = ?". Numeric text beyond the Long range makes CLng throw, which lands in the
                ' Catch.
                Dim valores As New List(Of Object) From {CLng(campo.Text)}
                valores.AddRange(outrosValores)
                Dim nome As Object = Busca_Valor_Parametros(sql, valores.ToArray())

                ' A Nothing result counts as an unknown code. The label is not cleared in that
                ' case, so it keeps the description of the last valid code.
                If nome Is Nothing Then
                    mensagem = "Nenhum Registro com este Código."
                    campo.SelectAll()
                    ' Cancelling holds focus in the box until a known code or non-numeric text is
                    ' entered.
                    e.Cancel = True
                Else
                    descricao.Text = CStr(nome)
                End If
            Else
                ' Empty or non-numeric text is no filter. The label is blanked, and the empty
                ' message clears the icon below.
                descricao.Text = ""
            End If
        Catch ex As Exception
            ' After reporting the error the method returns before MarcarErroCampo, so the icon
            ' stays as it was and e.Cancel stays unset, letting focus leave.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
        Call MarcarErroCampo(campo, mensagem)
    End Sub

    ''' <summary>
    ''' The only place this file marks a look-up box. The icon sits middle-left on the main form's
    ''' ErrorProvider, and an empty message removes it.
    ''' </summary>
    Private Sub MarcarErroCampo(campo As Control, mensagem As String)
        Call Provider_Erro(frm_Principal.ErrorProvider, campo, mensagem, ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, Me.txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        ' Only the Cd_Campo_Pesq key opens the search; every other key goes on to KeyPress.
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarFilial()
        End If
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        ' The branch look-up is limited to the current company: Codigo_Empresa fills the second ?,
        ' so a branch code that belongs to another company is reported as unknown.
        Call ValidarCodigoFiltro(txt_Filial, lbl_Filial, "SELECT DS_FILIAL FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", e, CLng(Codigo_Empresa))
    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, Me.txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarEntidade()
        End If
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        ' Any entity is accepted here. The seller boxes below query the same table but add the
        ' X_VENDEDOR = 1 condition.
        Call ValidarCodigoFiltro(txt_Entidade, lbl_Entidade, "SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = ?", e)
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, Me.txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarFormaPagamento()
        End If
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, Me.txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        ' As for the wallet, the branch check of the settings decides which payment forms are accepted.
        If _validarFiliaisCarteiraFormaPagamento AndAlso IsNumeric(txt_FrPagto.Text) AndAlso txt_FrPagto.Text <> txt_DescCampo Then
            ' A client-side cursor is used so that RecordCount below holds the real row count. ADO
            ' server-side forward-only cursors may report -1 instead.
            Dim Rst_Busca As New ADODB.Recordset
            With Rst_Busca
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' The SQL text comes from ValidarFiliaisFormaPagamento with the typed code. The code
            ' is converted with CInt here, not CLng as in ValidarCodigoFiltro, so only codes
            ' within the Integer range are accepted on this path.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Busca, ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False))
            ' No rows counts as an unknown code, handled as in ValidarCodigoFiltro: icon set, text
            ' selected, focus held.
            If Rst_Busca.RecordCount = 0 Then
                Call MarcarErroCampo(txt_FrPagto, "Nenhum Registro com este Código.")
                txt_FrPagto.SelectAll()
                e.Cancel = True
            Else
                ' The first row's DS_FORMA_PAGAMENTO is shown, so any query built by
                ' ValidarFiliaisFormaPagamento must return that column.
                lbl_FrPagto.Text = Rst_Busca.Fields("DS_FORMA_PAGAMENTO").Value
                Call MarcarErroCampo(txt_FrPagto, "")
            End If
            ' Closed on both branches. It is reached only when opening and reading the recordset
            ' do not throw.
            Rst_Busca.Close()
        Else
            ' Reached when the branch check is off, the text is non-numeric, or the text equals
            ' txt_DescCampo. Only active payment forms (X_ATIVO = 1) resolve here.
            Call ValidarCodigoFiltro(txt_FrPagto, lbl_FrPagto, "SELECT DS_FORMA_PAGAMENTO FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ? AND (X_ATIVO = 1)", e)
        End If
    End Sub

    Private Sub txt_Grupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, Me.txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarGrupo()
        End If
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, Me.txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Call ValidarCodigoFiltro(txt_Grupo, lbl_Grupo, "SELECT DS_GRUPO FROM TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = ?", e)
    End Sub

    Private Sub txtVendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txtVendedor.GotFocus
        Call ComFocus(Me, Me.txtVendedor, "Código do Vendedor.", 1)
    End Sub

    Private Sub txtVendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtVendedor.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarVendedor()
        End If
    End Sub

    Private Sub txtVendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtVendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtVendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txtVendedor.LostFocus
        Call SemFocus(Me, Me.txtVendedor, 1)
    End Sub

    Private Sub txtVendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtVendedor.Validating
        ' A seller must be an entity flagged X_VENDEDOR = 1. Any other entity code gets the "no
        ' record" message, just like a missing code.
        Call ValidarCodigoFiltro(txtVendedor, lblVendedor, "SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_VENDEDOR = 1", e)
    End Sub

    Private Sub txtVendedorPrincipal_GotFocus(sender As Object, e As System.EventArgs) Handles txtVendedorPrincipal.GotFocus
        Call ComFocus(Me, Me.txtVendedorPrincipal, "Código do Vendedor Principal.", 1)
    End Sub

    Private Sub txtVendedorPrincipal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtVendedorPrincipal.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarVendedorPrincipal()
        End If
    End Sub

    Private Sub txtVendedorPrincipal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtVendedorPrincipal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtVendedorPrincipal_LostFocus(sender As Object, e As System.EventArgs) Handles txtVendedorPrincipal.LostFocus
        Call SemFocus(Me, Me.txtVendedorPrincipal, 1)
    End Sub

    Private Sub txtVendedorPrincipal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtVendedorPrincipal.Validating
        ' Uses the same query as the seller box, so the main seller obeys the same X_VENDEDOR
        ' rule.
        Call ValidarCodigoFiltro(txtVendedorPrincipal, lblVendedorPrincipal, "SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_VENDEDOR = 1", e)
    End Sub

#End Region

#Region "Datas, Números e Valores"

    Private Sub txtDtLancamentoInicial_GotFocus(sender As Object, e As System.EventArgs) Handles txtDtLancamentoInicial.GotFocus
        Call ComFocus(Me, Me.txtDtLancamentoInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txtDtLancamentoInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDtLancamentoInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Keeps the date pair consistent. A blank start blanks the end. A bad start format holds
    ''' focus. A blank end takes the start date, giving a one-day range. An end that is already
    ''' filled is re-checked by the end handler.
    ''' </summary>
    Private Sub txtDtLancamentoInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDtLancamentoInicial.Validating
        Try
            If Trim(txtDtLancamentoInicial.Text) <> "" Then
                ' The Boolean returned by Format_Data alone decides whether the typed start date
                ' is accepted.
                If Not Format_Data(txtDtLancamentoInicial, txtDtLancamentoInicial.Text) Then
                    txtDtLancamentoInicial.SelectAll()
                    e.Cancel = True
                    Exit Sub
                End If
                If Trim(txtDtLancamentoFinal.Text) = "" Then
                    txtDtLancamentoFinal.Text = txtDtLancamentoInicial.Text
                Else
                    ' The same e is passed on, so an end date that fails its format check also
                    ' cancels this validation and keeps focus on the start box. The Exit skips the
                    ' icon clearing below, because the end handler sets or clears both icons
                    ' itself.
                    Call txtDtLancamentoFinal_Validating(Me, e)
                    Exit Sub
                End If
            Else
                ' Clearing the start removes the date filter as a pair.
                txtDtLancamentoFinal.Text = ""
            End If
            ' Reached only for a blank start, or when the end was just filled with a copy of the
            ' start. In both cases the pair cannot be out of order.
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDtLancamentoInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDtLancamentoFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the end date and compares it with the start date. A start that is out of order
    ''' only gets an error icon; focus is not held.
    ''' </summary>
    Private Sub txtDtLancamentoFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDtLancamentoFinal.Validating
        Try
            If Trim(txtDtLancamentoFinal.Text) <> "" Then
                If Not Format_Data(txtDtLancamentoFinal, txtDtLancamentoFinal.Text) Then
                    txtDtLancamentoFinal.SelectAll()
                    e.Cancel = True
                Else
                    ' A blank start takes the end date, so the range becomes that single day.
                    If Trim(txtDtLancamentoInicial.Text) = "" Then
                        txtDtLancamentoInicial.Text = txtDtLancamentoFinal.Text
                    End If
                    ' The two dates are compared as dates, not as text. For example, a start on
                    ' the 10th and an end on the 1st of the same month puts the message on the end
                    ' box. Equal dates pass.
                    If CDate(txtDtLancamentoFinal.Text) < CDate(txtDtLancamentoInicial.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDtLancamentoFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDtLancamentoInicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDtLancamentoFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            ElseIf Not IsDate(txtDtLancamentoFinal.Text) Then
                txtDtLancamentoFinal.Text = txtDtLancamentoInicial.Text
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nosso_Numero_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Nosso_Numero_Inicial.GotFocus
        Call ComFocus(Me, Me.txt_Nosso_Numero_Inicial, "Nosso Número Inicial.", 0)
    End Sub

    ''' <summary>
    ''' One handler serves both "nosso número" boxes, filtering through NumerosP instead of Numeros.
    ''' </summary>
    Private Sub txt_Nosso_Numero_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nosso_Numero_Inicial.KeyPress, txt_Nosso_Numero_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Nosso_Numero_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Nosso_Numero_Inicial.LostFocus
        Call SemFocus(Me, Me.txt_Nosso_Numero_Inicial, 1)
    End Sub

    ''' <summary>
    ''' Every validation of the start overwrites the end, even one typed earlier, so the end must be
    ''' entered after the start. Both icons are cleared.
    ''' </summary>
    Private Sub txt_Nosso_Numero_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Nosso_Numero_Inicial.Validating
        txt_Nosso_Numero_Final.Text = txt_Nosso_Numero_Inicial.Text
        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nosso_Numero_Inicial, "", ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nosso_Numero_Final, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub txt_Nosso_Numero_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Nosso_Numero_Final.GotFocus
        Call ComFocus(Me, Me.txt_Nosso_Numero_Final, "Nosso Número Final.", 0)
    End Sub

    Private Sub txt_Nosso_Numero_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Nosso_Numero_Final.LostFocus
        Call SemFocus(Me, Me.txt_Nosso_Numero_Final, 1)
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, Me.txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    ''' <summary>
    ''' Shared by both document number boxes and the tolerance days box, all filtered through
    ''' NumerosP.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress, txt_NrDocumento_Final.KeyPress, txt_NrDias_Tolerancia.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, Me.txt_NrDocumento_Inicial, 1)
    End Sub

    ''' <summary>
    ''' Works like the "nosso número" pair: the start always replaces the end, and both icons are
    ''' cleared.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, Me.txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, Me.txt_NrDocumento_Final, 1)
    End Sub

    ''' <summary>
    ''' A blank end takes the start number, so leaving it empty searches for one document number.
    ''' </summary>
    Private Sub txt_NrDocumento_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Final.Validating
        If Trim(txt_NrDocumento_Final.Text) = "" Then
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
        End If
    End Sub

    Private Sub txt_NrDias_Tolerancia_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDias_Tolerancia.GotFocus
        Call ComFocus(Me, Me.txt_NrDias_Tolerancia, "Dias de Tolerância após o Vencimento.", 0)
    End Sub

    Private Sub txt_NrDias_Tolerancia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDias_Tolerancia.LostFocus
        Call SemFocus(Me, Me.txt_NrDias_Tolerancia, 1)
    End Sub

    Private Sub txt_PrJuros_Mensal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrJuros_Mensal.GotFocus
        Call ComFocus(Me, Me.txt_PrJuros_Mensal, "Percentual de Juros Mensal.", 0)
    End Sub

    Private Sub txt_PrJuros_Mensal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrJuros_Mensal.KeyPress, txt_PrMulta_Mensal.KeyPress, txt_VlInicial.KeyPress, txt_VlFinal.KeyPress
        ' Shared by the two percentage boxes and the two amount boxes. NumerosD also receives the
        ' sender's current text, and the sender is cast to TextBox.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), CType(sender, TextBox).Text))
    End Sub

    Private Sub txt_PrJuros_Mensal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrJuros_Mensal.LostFocus
        Call SemFocus(Me, Me.txt_PrJuros_Mensal, 1)
    End Sub

    Private Sub txt_PrJuros_Mensal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrJuros_Mensal.Validating
        ' As LimparDadosPesquisa shows the defaults; a blank percentage is none.
        txt_PrJuros_Mensal.Text = Format(ToDouble(txt_PrJuros_Mensal.Text, 0), "Standard")
    End Sub

    Private Sub txt_PrMulta_Mensal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrMulta_Mensal.GotFocus
        Call ComFocus(Me, Me.txt_PrMulta_Mensal, "Percentual de Multa Mensal.", 0)
    End Sub

    Private Sub txt_PrMulta_Mensal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrMulta_Mensal.LostFocus
        Call SemFocus(Me, Me.txt_PrMulta_Mensal, 1)
    End Sub

    Private Sub txt_PrMulta_Mensal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrMulta_Mensal.Validating
        txt_PrMulta_Mensal.Text = Format(ToDouble(txt_PrMulta_Mensal.Text, 0), "Standard")
    End Sub

    Private Sub txt_VlInicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Call ComFocus(Me, Me.txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Call SemFocus(Me, Me.txt_VlInicial, 1)
    End Sub

    ''' <summary>
    ''' The start value is copied to the end value, giving an exact amount until the end is edited.
    ''' A blank value is no filter and stays blank.
    ''' </summary>
    Private Sub txt_VlInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        ' Numeric text is rewritten in Standard format, for example 1500 becomes 1,500.00 under
        ' the culture's separators. Non-numeric text is left as typed and is still copied to the
        ' end.
        If IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = Format(CDbl(txt_VlInicial.Text), "Standard")
        txt_VlFinal.Text = txt_VlInicial.Text
        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Call ComFocus(Me, Me.txt_VlFinal, "Valor Final de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Call SemFocus(Me, Me.txt_VlFinal, 1)
    End Sub

    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        ' Non-numeric or blank end text leaves the text and both icons untouched.
        If Not IsNumeric(txt_VlFinal.Text) Then Exit Sub
        txt_VlFinal.Text = Format(CDbl(txt_VlFinal.Text), "Standard")
        ' The formatted texts are read back with CDbl under the same culture. For example, start
        ' 100.00 and end 50 becomes 50.00 < 100.00, which marks the end box without holding focus.
        ' Equal amounts pass, and a non-numeric start skips the comparison.
        If IsNumeric(txt_VlInicial.Text) AndAlso CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

#End Region

End Class
