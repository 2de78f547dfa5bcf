' Handles the field-level events for part of the document type form. Most code boxes (payment
' method, wallet, stock nature for transfer and for referenced coupon, company) filter keystrokes
' and open a lookup form on the search key or their button. On Validating, a box looks the typed
' code up through CnBanco and copies the description into its matching label. A code with no
' matching row sets an ErrorProvider message and cancels validation so focus stays in the box,
' while a found code clears the message. Two combo boxes switch their linked stock-nature inputs
' on or off, and a lookup is opened only after a caller tag is stored in the shared frm_Nome or
' frm_Chamou.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Tipo_Documentos
    Inherits System.Windows.Forms.Form

#Region "Forma de Pagamento"
    ''' <summary>
    ''' Three outcomes: the placeholder text Variaveis.txt_DescCampo skips validation, a numeric
    ''' code is looked up, and anything else (an empty box included) clears the label and error
    ''' without cancelling, so the field may be left blank.
    ''' </summary>
    Private Sub txt_Forma_Pagamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Forma_Pagamento.Validating
        Try
            If txt_Forma_Pagamento.Text = Variaveis.txt_DescCampo Then
                'Sair Sem Validar
            ElseIf IsNumeric(txt_Forma_Pagamento.Text) = True Then
                ' Setting the status text and calling DoEvents lets the message paint before the
                ' query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Rst_Consulta As New Recordset
                With Rst_Consulta
                    ' The connection and cursor location must be set before Abrir_RecordSet opens
                    ' the recordset. A client-side cursor is what lets RecordCount below report
                    ' the real row count.
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                End With

                Dim sql As String
                ' When validarFiliaisCarteiraPagamento is set, the query text is whatever
                ' ValidarFiliaisFormaPagamento returns for the code. Either query must yield a
                ' DS_FORMA_PAGAMENTO column, because the row is read by that name below. A code
                ' too large for CInt throws here and ends in the Catch.
                If validarFiliaisCarteiraPagamento Then
                    sql = CStr(ValidarFiliaisFormaPagamento(CInt(txt_Forma_Pagamento.Text), False, False))
                Else
                    ' For example, typing 12 gives "... WHERE CD_FORMA_PAGAMENTO = 12 AND X_ATIVO
                    ' = 1", so an inactive payment method counts as not found.
                    sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_Forma_Pagamento.Text & " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Rst_Consulta, sql)
                sql = String.Empty

                With Rst_Consulta
                    ' No row: the error icon is shown and e.Cancel = True keeps focus in the box
                    ' until a valid code or the placeholder is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the current row right after opening is read. Any further rows are
                        ' ignored.
                        lbl_Forma_Pagamento.Text = CStr(.Fields("DS_FORMA_PAGAMENTO").Value)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Consulta = Nothing
            Else
                ' Non-numeric or empty text clears any previous description and error, so no stale
                ' label survives.
                lbl_Forma_Pagamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Failures are reported through Trata_Erros with the event name appended. Validation
            ' stays cancelled only if e.Cancel was set before the failure.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Forma_Pagamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Forma_Pagamento.Click
        Try
            ' The shared caller tag is this form's name plus a field suffix. It is stored before
            ' the lookup opens.
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, NameOf(frm_Forma_Pagamento), False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Carteira"
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ' ComFocus shows the hint text on entry. It is paired with SemFocus on exit.
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the configured search key (Variaveis.Cd_Campo_Pesq) runs the same code as
            ' clicking the lookup button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Numeros receives the typed character's code, and the code it returns replaces the
        ' keystroke. That lets it decide which keys reach the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Uses the same flow as the payment-method validation: the placeholder is skipped, a numeric
    ''' code is queried, and other text clears the label without cancelling.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then
                'Sair Sem Validar
            ElseIf IsNumeric(txt_Carteira.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim Rst_Consulta As New Recordset
                With Rst_Consulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                End With

                Dim sql As String
                If validarFiliaisCarteiraPagamento Then
                    ' With the branch flag on, the query comes from ValidarFiliaisCarteira.
                    ' Whatever it returns must expose DS_CARTEIRA. Otherwise only active wallets
                    ' (X_ATIVO = 1) match.
                    sql = CStr(ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False))
                Else
                    sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND X_ATIVO = 1"
                End If
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Rst_Consulta, sql)
                sql = String.Empty

                With Rst_Consulta
                    ' An unknown or inactive wallet code cancels validation and keeps focus here.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = CStr(.Fields("DS_CARTEIRA").Value)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Consulta = Nothing
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The "_Carteira" suffix separates this caller from the payment-method lookup, which
            ' uses "_FrPagto".
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, NameOf(frm_Carteira), False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Natureza de Estoque de Transferência"
    Private Sub cmb_Transferencia_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Transferencia.SelectedValueChanged
        ' Index 0 disables the transfer nature inputs and clears their text, label and error. Any
        ' other index, including -1 when nothing is selected, enables them.
        If cmb_Transferencia.SelectedIndex = 0 Then
            txt_CME_Transferencia.Enabled = False
            btn_CME_Transferencia.Enabled = False
            lbl_CME_Transferencia.Enabled = False
            lab_CME_Transferencia.Enabled = False

            txt_CME_Transferencia.Text = ""
            lbl_CME_Transferencia.Text = ""

            ' ButtonFace marks the box as unavailable, and the Else branch restores Window.
            txt_CME_Transferencia.BackColor = SystemColors.ButtonFace
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Transferencia, "", ErrorIconAlignment.MiddleLeft)
        Else
            txt_CME_Transferencia.Enabled = True
            btn_CME_Transferencia.Enabled = True
            lbl_CME_Transferencia.Enabled = True
            lab_CME_Transferencia.Enabled = True

            txt_CME_Transferencia.BackColor = SystemColors.Window
        End If
    End Sub
    Private Sub txt_CME_Transferencia_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_Transferencia.GotFocus
        ComFocus(Me, txt_CME_Transferencia, "Código da Natureza de Transferência.", 0)
    End Sub
    Private Sub txt_CME_Transferencia_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_Transferencia.LostFocus
        SemFocus(Me, txt_CME_Transferencia, 1)
    End Sub
    Private Sub txt_CME_Transferencia_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_Transferencia.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_CME_Transferencia_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CME_Transferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_Transferencia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Unlike the payment and wallet boxes, an empty or non-numeric code shows a "required" message
    ''' here, but without cancelling, so focus can still leave.
    ''' </summary>
    Private Sub txt_CME_Transferencia_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_Transferencia.Validating
        Try
            If txt_CME_Transferencia.Text = Variaveis.txt_DescCampo Then
                'Sair Sem Validar
            ElseIf txt_CME_Transferencia.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Transferencia, "Código da Natureza de Transferência é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_CME_Transferencia.Text = ""
            ElseIf IsNumeric(txt_CME_Transferencia.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque."
                Application.DoEvents()

                Dim Rst_Consulta As New Recordset
                Dim sql As String

                With Rst_Consulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    ' There is no X_ATIVO filter, so inactive natures are accepted. For example, 5
                    ' gives "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = 5".
                    sql = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_Transferencia.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Rst_Consulta, sql)
                    sql = String.Empty

                    ' Only a numeric code with no row cancels validation.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Transferencia, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME_Transferencia.Text = CStr(.Fields("DS_CME").Value)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Transferencia, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst_Consulta = Nothing
                End With
            Else
                lbl_CME_Transferencia.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Transferencia, "Código da Natureza de Transferência é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' There is no Try here. When this is reached from the KeyDown handler, that handler's Try
    ''' catches failures.
    ''' </summary>
    Private Sub btn_CME_Transferencia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_Transferencia.Click
        ' The "_Transferencia" suffix separates this caller from the referenced-coupon button,
        ' which opens the same frm_PesqCME.
        frm_Nome = Me.Name & "_Transferencia"
        Centra_Pesquisa(frm_PesqCME, NameOf(frm_CME), False, False)
    End Sub
#End Region

#Region "Empresa"
    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub
    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            ' The empty check comes before the placeholder check. A blank company code gets the
            ' "required" message, but validation is not cancelled.
            If txt_Empresa.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa.Text = ""
            ElseIf txt_Empresa.Text = Variaveis.txt_DescCampo Then
                'Sair Sem Validar
            ElseIf IsNumeric(txt_Empresa.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim Rst_Consulta As New Recordset
                Dim sql As String

                With Rst_Consulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    ' Only DS_EMPRESA is read afterwards. There is no active-flag filter, so any
                    ' stored company code matches.
                    sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Rst_Consulta, sql)
                    sql = ""

                    ' An unknown company code cancels validation and keeps focus in the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = CStr(.Fields("DS_EMPRESA").Value)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst_Consulta = Nothing
                End With
            Else
                lbl_Empresa.Text = ""
                ' Non-numeric text is treated like a missing code: the description is cleared and
                ' the required message is shown.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' Unlike the other lookups, the tag is the bare form name with no field suffix.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, NameOf(frm_Empresa), False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Natureza de Cupom Referenciado"
    Private Sub txt_CME_Cupom_Referenciado_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_Cupom_Referenciado.GotFocus
        ComFocus(Me, txt_CME_Cupom_Referenciado, "Código da Natureza de Cupom Referênciado.", 0)
    End Sub
    Private Sub txt_CME_Cupom_Referenciado_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_Cupom_Referenciado.LostFocus
        SemFocus(Me, txt_CME_Cupom_Referenciado, 1)
    End Sub
    Private Sub txt_CME_Cupom_Referenciado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_Cupom_Referenciado.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_CME_Cupom_Referenciado_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CME_Cupom_Referenciado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_Cupom_Referenciado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty or non-numeric code clears the label and error silently. Only a numeric code with
    ''' no row cancels.
    ''' </summary>
    Private Sub txt_CME_Cupom_Referenciado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_Cupom_Referenciado.Validating
        Try
            If txt_CME_Cupom_Referenciado.Text = Variaveis.txt_DescCampo Then
                'Sair Sem Validar
            ElseIf IsNumeric(txt_CME_Cupom_Referenciado.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque."
                Application.DoEvents()

                Dim Rst_Consulta As New Recordset
                Dim sql As String

                With Rst_Consulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    ' For example, 7 gives "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = 7"
                    ' against the same table as the transfer nature.
                    sql = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_Cupom_Referenciado.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, Rst_Consulta, sql)
                    sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Cupom_Referenciado, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME_Cupom_Referenciado.Text = CStr(.Fields("DS_CME").Value)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Cupom_Referenciado, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst_Consulta = Nothing
                End With
            Else
                lbl_CME_Cupom_Referenciado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Cupom_Referenciado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_CME_Cupom_Referenciado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_Cupom_Referenciado.Click
        ' The "_Cupom_Referenciado" suffix lets the shared frm_PesqCME lookup be told apart from
        ' the transfer one.
        frm_Nome = Me.Name & "_Cupom_Referenciado"
        Centra_Pesquisa(frm_PesqCME, NameOf(frm_CME), False, False)
    End Sub
#End Region

    Private Sub cmb_CupomFiscal_Referenciado_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_CupomFiscal_Referenciado.SelectedValueChanged
        ' Mirrors the transfer combo: index 0 disables the referenced-coupon nature and clears its
        ' text, label and error, and any other index, including -1, enables it.
        If cmb_CupomFiscal_Referenciado.SelectedIndex = 0 Then
            txt_CME_Cupom_Referenciado.Enabled = False
            btn_CME_Cupom_Referenciado.Enabled = False
            lbl_CME_Cupom_Referenciado.Enabled = False
            lab_CME_Cupom_Referenciado.Enabled = False

            txt_CME_Cupom_Referenciado.Text = ""
            lbl_CME_Cupom_Referenciado.Text = ""

            txt_CME_Cupom_Referenciado.BackColor = SystemColors.ButtonFace
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Cupom_Referenciado, "", ErrorIconAlignment.MiddleLeft)
        Else
            txt_CME_Cupom_Referenciado.Enabled = True
            btn_CME_Cupom_Referenciado.Enabled = True
            lbl_CME_Cupom_Referenciado.Enabled = True
            lab_CME_Cupom_Referenciado.Enabled = True

            txt_CME_Cupom_Referenciado.BackColor = SystemColors.Window
        End If
    End Sub

    Private Sub txt_Regra_OBS_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_OBS_NF.GotFocus
        ' Shows the hint for the observation-rule box.
        ComFocus(Me, txt_Regra_OBS_NF, "Regra para Observação Emissão Nota Fiscal.", 0)
    End Sub
    Private Sub txt_Regra_OBS_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_OBS_NF.KeyPress
        ' Letras is called with the typed character and False, and its result, converted with
        ' CChar, replaces the keystroke.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Regra_OBS_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_OBS_NF.LostFocus
        SemFocus(Me, txt_Regra_OBS_NF, 1)
    End Sub
    Private Sub btn_Regra_OBS_NF_Click(sender As Object, e As EventArgs) Handles btn_Regra_OBS_NF.Click
        ' This lookup stores its tag in frm_Chamou rather than frm_Nome. It opens frm_Regra
        ' through Centra_Pesquisa_Sem_Maximizar.
        frm_Chamou = Me.Name & "_Regra_OBS_NF"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub cmb_Bloquear_Edicao_Dados_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Bloquear_Edicao_Dados.SelectedIndexChanged
        ' The enabled state of cmb_Bloquear_Edicao_Dados follows cmb_Tipo_Devolucao. Any selection
        ' past index 0 enables it, while index 0 or no selection (-1) disables it.
        If cmb_Tipo_Devolucao.SelectedIndex > 0 Then
            cmb_Bloquear_Edicao_Dados.Enabled = True
            cmb_Bloquear_Edicao_Dados.Enabled = True
            cmb_Bloquear_Edicao_Dados.Enabled = True
        Else
            cmb_Bloquear_Edicao_Dados.Enabled = False
            cmb_Bloquear_Edicao_Dados.Enabled = False
            cmb_Bloquear_Edicao_Dados.Enabled = False
        End If
    End Sub

    Private Sub btn_CFOP_Devolucao_Click(sender As Object, e As EventArgs) Handles btn_CFOP_Devolucao.Click
        ' The CFOP detail opens only when lbl_Cod holds a numeric record code. With an empty
        ' label, the click does nothing.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            ' Centra_Detalhamento receives frm_Tipo_Documentos_CFOP and 6, after frm_Nome is set
            ' to this form's bare name.
            Centra_Detalhamento(frm_Tipo_Documentos_CFOP, 6)
        End If
    End Sub

    Private Sub txt_Serie_Padrao_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NF.GotFocus
        ' Shows the hint for the default NF series box on entry.
        ComFocus(Me, txt_Serie_Padrao_NF, "Código Série Padrão NF.", 1)
    End Sub
    Private Sub txt_Serie_Padrao_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NF.LostFocus
        SemFocus(Me, txt_Serie_Padrao_NF, 1)
    End Sub
    Private Sub txt_Serie_Padrao_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie_Padrao_NF.KeyPress
        ' Keystrokes pass through the same Numeros filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Serie_Padrao_NF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie_Padrao_NF.KeyDown
        Try
            ' The search key opens the series lookup by calling the button handler directly, with
            ' the KeyEventArgs passed as its EventArgs.
            If (e.KeyCode = Cd_Campo_Pesq) Then
                btn_Serie_Padrao_NF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
