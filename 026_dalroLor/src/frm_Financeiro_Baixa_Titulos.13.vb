' Holds the event handlers for the filter fields of the title-settlement form. Most fields share
' one pattern. GotFocus calls Procedures.ComFocus with a hint text, and LostFocus calls
' Procedures.SemFocus. KeyPress sends each key through a Funcoes filter, and KeyDown on the search
' key runs the matching lookup button. Code fields (carteira, forma de pagamento, convênio) are
' checked in Validating. A client-side ADODB recordset on ConexaoBd.CnBanco either fills the
' description label or marks the field on frm_Principal.ErrorProvider and cancels the focus
' change. Range fields copy the initial value into the final one, and date fields go through
' Funcoes.Format_Data.
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports System.Windows.Forms.ToolStripButton
Imports System.Reflection
Imports System.ComponentModel
Imports System.Windows.Markup
Imports Mivorio.Empresarial.Design
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports System.Xml.Serialization
Imports System
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only a text that parses as Int32 triggers the lookup. A found code writes its description to
    ''' lbl_Carteira and clears the error marker. A missing code shows a message and sets e.Cancel,
    ''' so focus stays in the field until the code exists or the text stops being a number.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo the handler returns at once, leaving
            ' the label and the error marker exactly as they were.
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' The parsed value is discarded; TryParse only gates the lookup. It also accepts
            ' surrounding spaces or a sign, so " 7" or "-3" reaches the query as typed. A value
            ' too large for Int32, such as 9999999999, fails and is treated like a blank field.
            If Integer.TryParse(txt_Carteira.Text, Nothing) Then
                ' DoEvents lets the status bar repaint with this message before the query blocks
                ' the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim Rst_Consulta As New ADODB.Recordset
                With Rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives RecordCount the real number of rows. A server
                    ' forward-only cursor can report -1, which would make the "= 0" test below
                    ' never detect a missing code. The cursor location must be set before the
                    ' recordset is opened.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim Sql As String
                ' Both branches feed the same Fields("DS_CARTEIRA") read below, so the query
                ' returned by Funcoes.ValidarFiliaisCarteira must expose a DS_CARTEIRA column. The
                ' inline query requires X_ATIVO = 1, so an inactive carteira counts as not found.
                If (validarFiliaisCarteiraPagamento) Then
                    ' CInt cannot fail here because TryParse already accepted the same text. The
                    ' helper's result is converted to the SQL string with CStr.
                    Sql = CStr(Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False))
                Else
                    ' The field text is concatenated straight into the WHERE clause; the TryParse
                    ' check above is what keeps it to an integer form.
                    Sql = "SELECT DS_CARTEIRA " &
                          "FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                          "WHERE CD_CARTEIRA = " & txt_Carteira.Text &
                                " AND (X_ATIVO = 1)"
                End If

                ' Opens Rst_Consulta with Sql on the connection and cursor configured above. The
                ' current method name and the form name are passed along with it.
                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Consulta, Sql)
                Sql = String.Empty
                With Rst_Consulta
                    ' An empty result is the only rejection path. lbl_Carteira is not cleared
                    ' here, so it keeps whatever description an earlier successful lookup wrote.
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating holds focus in txt_Carteira. The user cannot leave
                        ' the field with an unknown code.
                        e.Cancel = True
                    Else
                        ' A null DS_CARTEIRA shows as an empty label.
                        lbl_Carteira.Text = Convert.ToString(.Fields("DS_CARTEIRA").Value)
                        ' Passing an empty message removes any earlier error icon from the field.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Both outcomes close the recordset before the reference is dropped.
                    .Close()
                End With

                Rst_Consulta = Nothing
            Else
                ' Text that is not a whole number, including an empty field, is accepted without a
                ' lookup. Only the description and the error marker are cleared, so a blank filter
                ' leaves the form freely.
                lbl_Carteira.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Every handler reports exceptions the same way: the message plus the handler's name,
            ' sent to Procedures.Trata_Erros. e.Cancel keeps whatever value it had when the
            ' exception arose, so an error before it is set lets focus leave the field.
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ' The last argument is 1 here and 0 for most other fields in this form. It is passed
        ' straight through to ComFocus.
        Call Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call Procedures.SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' The key code goes to Funcoes.Numeros, and the code it returns replaces the typed
        ' character. Which keys survive is decided entirely inside that helper.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq runs the lookup button's Click
            ' handler directly. The KeyEventArgs is passed on as its EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as txt_Carteira_Validating against the payment-form table, with its
    ''' own status text and error message.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-integer or blank text skips the lookup and only clears the label and marker in
            ' the Else branch.
            If Integer.TryParse(txt_FrPagto.Text, Nothing) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Rst_Consulta As New ADODB.Recordset
                With Rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim Sql As String
                ' Same rule as for carteira: the query built by Funcoes must return
                ' DS_FORMA_PAGAMENTO.
                If (validarFiliaisCarteiraPagamento) Then
                    Sql = CStr(Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False))
                Else
                    Sql = "SELECT DS_FORMA_PAGAMENTO " &
                          "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                          "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text &
                                " AND (X_ATIVO = 1)"
                End If

                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Consulta, Sql)
                Sql = String.Empty
                With Rst_Consulta
                    ' A missing code cancels validation and keeps focus. As with carteira, the
                    ' label is left untouched in that case.
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Convert.ToString turns a null description into an empty label instead of
                        ' raising an error.
                        lbl_FrPagto.Text = Convert.ToString(.Fields("DS_FORMA_PAGAMENTO").Value)
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst_Consulta = Nothing
            Else
                ' Clearing the label means a stale description is never shown beside an empty or
                ' non-numeric code.
                lbl_FrPagto.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nosso_Numero_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_Nosso_Numero_Inicial.GotFocus
        Call Procedures.ComFocus(Me, txt_Nosso_Numero_Inicial, "Nosso Número Inicial.", 0)
    End Sub

    ''' <summary>
    ''' One handler serves three boxes: nosso número inicial and both NFS-e number boxes. It uses
    ''' NumerosP, a different filter from the Numeros used by the code fields.
    ''' </summary>
    Private Sub txt_Nosso_Numero_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nosso_Numero_Inicial.KeyPress, txtNrNfseInicial.KeyPress, txtNrNfseFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Nosso_Numero_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_Nosso_Numero_Inicial.LostFocus
        Call Procedures.SemFocus(Me, txt_Nosso_Numero_Inicial, 1)
    End Sub

    ''' <summary>
    ''' Validating the initial value always overwrites the final value with it. For example, typing
    ''' 150 as initial sets final to 150. A single-value search needs only the initial box, and a
    ''' range needs the final box edited afterwards.
    ''' </summary>
    Private Sub txt_Nosso_Numero_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Nosso_Numero_Inicial.Validating
        Try
            txt_Nosso_Numero_Final.Text = txt_Nosso_Numero_Inicial.Text
            ' Both markers are cleared together because the two boxes now hold the same value.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Nosso_Numero_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Nosso_Numero_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same NumerosP filter as the final NSU box, so both ends of the range accept the
    ''' same keys.
    ''' </summary>
    Private Sub txtNumeroNSUInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroNSUInicial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtNumeroNSUInicial_LostFocus(sender As Object, e As EventArgs) Handles txtNumeroNSUInicial.LostFocus
        Call Procedures.SemFocus(Me, txtNumeroNSUInicial, 1)
    End Sub

    Private Sub txtNumeroNSUInicial_GotFocus(sender As Object, e As EventArgs) Handles txtNumeroNSUInicial.GotFocus
        Call Procedures.ComFocus(Me, txtNumeroNSUInicial, "Número NSU.", 0)
    End Sub

    ''' <summary>
    ''' The NFS-e boxes have no ComFocus call in this file; only their LostFocus and KeyPress are
    ''' bound here.
    ''' </summary>
    Private Sub txtNrNfseInicial_LostFocus(sender As Object, e As EventArgs) Handles txtNrNfseInicial.LostFocus
        Call Procedures.SemFocus(Me, txtNrNfseInicial, 1)
    End Sub

    ''' <summary>
    ''' Applies the same copy-to-final rule as the nosso número range: any earlier final NSU is
    ''' replaced by the initial one.
    ''' </summary>
    Private Sub txtNumeroNSUInicial_Validating(sender As Object, e As CancelEventArgs) Handles txtNumeroNSUInicial.Validating
        Try
            txtNumeroNSUFinal.Text = txtNumeroNSUInicial.Text
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtNumeroNSUInicial, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtNumeroNSUFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtNumeroNSUFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroNSUFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtNrNfseFinal_LostFocus(sender As Object, e As EventArgs) Handles txtNrNfseFinal.LostFocus
        Call Procedures.SemFocus(Me, txtNrNfseFinal, 1)
    End Sub

    ''' <summary>
    ''' Applies the same copy-to-final rule to the NFS-e number range and clears the markers on both
    ''' boxes.
    ''' </summary>
    Private Sub txtNrNfseInicial_Validating(sender As Object, e As CancelEventArgs) Handles txtNrNfseInicial.Validating
        Try
            txtNrNfseFinal.Text = txtNrNfseInicial.Text
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtNrNfseInicial, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtNrNfseFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Nosso_Numero_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_Nosso_Numero_Final.GotFocus
        Call Procedures.ComFocus(Me, txt_Nosso_Numero_Final, "Nosso Número Final.", 0)
    End Sub

    Private Sub txt_Nosso_Numero_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nosso_Numero_Final.KeyPress
        ' Uses NumerosP like the initial box, so both ends of the nosso número range are filtered
        ' alike.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Nosso_Numero_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_Nosso_Numero_Final.LostFocus
        Call Procedures.SemFocus(Me, txt_Nosso_Numero_Final, 1)
    End Sub

    Private Sub txt_PrJuros_Mensal_GotFocus(sender As Object, e As EventArgs) Handles txt_PrJuros_Mensal.GotFocus
        Call Procedures.ComFocus(Me, txt_PrJuros_Mensal, "Percentual de Juros Mensal.", 0)
    End Sub

    Private Sub txt_PrJuros_Mensal_LostFocus(sender As Object, e As EventArgs) Handles txt_PrJuros_Mensal.LostFocus
        Call Procedures.SemFocus(Me, txt_PrJuros_Mensal, 1)
    End Sub

    Private Sub txt_PrJuros_Mensal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrJuros_Mensal.KeyPress
        ' NumerosD receives the key code and the current text of Me.ActiveControl, the box
        ' receiving the key. The helper can then judge the key against what is already typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrJuros_Mensal_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrJuros_Mensal.Validating
        Try
            ' The txt_DescCampo text skips formatting. Any other text goes to Formata_Campos, and
            ' this handler never sets e.Cancel.
            If txt_PrJuros_Mensal.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrMulta_Mensal_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMulta_Mensal.GotFocus
        Call Procedures.ComFocus(Me, txt_PrMulta_Mensal, "Percentual de Multa Mensal.", 0)
    End Sub

    Private Sub txt_PrMulta_Mensal_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMulta_Mensal.LostFocus
        Call Procedures.SemFocus(Me, txt_PrMulta_Mensal, 1)
    End Sub

    Private Sub txt_PrMulta_Mensal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMulta_Mensal.KeyPress
        ' Uses the same NumerosD filter as the interest field, so both percentage boxes accept the
        ' same input.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMulta_Mensal_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMulta_Mensal.Validating
        Try
            ' Uses the same rule as the interest percentage: apart from the txt_DescCampo case,
            ' Formata_Campos runs and focus is always allowed to leave.
            If txt_PrMulta_Mensal.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtBase_Juros_GotFocus(sender As Object, e As EventArgs) Handles txt_DtBase_Juros.GotFocus
        Call Procedures.ComFocus(Me, txt_DtBase_Juros, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtBase_Juros_LostFocus(sender As Object, e As EventArgs) Handles txt_DtBase_Juros.LostFocus
        Call Procedures.SemFocus(Me, txt_DtBase_Juros, 1)
    End Sub

    Private Sub txt_DtBase_Juros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtBase_Juros.KeyPress
        ' Only keys allowed by Funcoes.Numeros reach the date box. The typed digits are turned
        ' into a date by Format_Data during validation.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtBase_Juros_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtBase_Juros.Validating
        Try
            ' A non-blank date must pass Funcoes.Format_Data, which receives both the box and its
            ' text. A False result cancels the focus change.
            If Trim(txt_DtBase_Juros.Text) <> "" Then
                If Not Funcoes.Format_Data(txt_DtBase_Juros, txt_DtBase_Juros.Text) Then
                    e.Cancel = True

                    Exit Sub
                End If
            Else
                ' A blank base date does not stay blank: it is filled from
                ' Funcoes.Busca_DataHora_Servidor(1) converted with CStr. That text is not passed
                ' through Format_Data.
                txt_DtBase_Juros.Text = CStr(Funcoes.Busca_DataHora_Servidor(1))
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf &
                                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDias_Tolerancia_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Tolerancia.GotFocus
        Call Procedures.ComFocus(Me, txt_NrDias_Tolerancia, "Dias de Tolerância após o Vencimento.", 0)
    End Sub

    Private Sub txt_NrDias_Tolerancia_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Tolerancia.LostFocus
        Call Procedures.SemFocus(Me, txt_NrDias_Tolerancia, 1)
    End Sub

    Private Sub txt_NrDias_Tolerancia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDias_Tolerancia.KeyPress
        ' The tolerance days accept only what Funcoes.Numeros lets through; no other check on this
        ' value appears in this file.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Convenio_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Convenio_Empresa.GotFocus
        Call Procedures.ComFocus(Me, txt_Convenio_Empresa, "Código do Convênio de Empresa.", 0)
    End Sub

    ''' <summary>
    ''' The Handles clause is what binds this to txt_Convenio_Empresa.LostFocus; the method's own
    ''' name plays no part in the wiring.
    ''' </summary>
    Private Sub txt_Convenio_Empresao_LostFocus(sender As Object, e As EventArgs) Handles txt_Convenio_Empresa.LostFocus
        Call Procedures.SemFocus(Me, txt_Convenio_Empresa, 1)
    End Sub

    Private Sub txt_Convenio_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Convenio_Empresa.KeyDown
        Try
            ' The search key opens the company-convênio lookup through btn_Convenio_Empresa_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Convenio_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Convenio_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike the carteira and payment-form lookups, this one has no alternative query and no
    ''' X_ATIVO filter. Any code stored in TBL_CONVENIOS passes.
    ''' </summary>
    Private Sub txt_Convenio_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Convenio_Empresa.Validating
        Try
            If txt_Convenio_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Integer.TryParse(txt_Convenio_Empresa.Text, Nothing) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim Sql As String
                Dim Rst_Consulta As New ADODB.Recordset
                With Rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The code is concatenated unquoted into the WHERE clause, relying on the TryParse
                ' check above.
                Sql = "SELECT DS_CONVENIO " & _
                      "FROM DBO.TBL_CONVENIOS " & _
                      "WHERE CD_CONVENIO = " & txt_Convenio_Empresa.Text
                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Consulta, Sql)
                Sql = String.Empty
                With Rst_Consulta
                    ' An unknown code cancels validation and keeps focus, and the label keeps its
                    ' previous text.
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio_Empresa, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Convenio_Empresa.Text = Convert.ToString(.Fields("DS_CONVENIO").Value)
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Consulta = Nothing
            Else
                ' Non-numeric or blank text clears the description and error without any lookup,
                ' so the field may be left empty.
                lbl_Convenio_Empresa.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_GotFocus(sender As Object, e As EventArgs) Handles txt_Convenio.GotFocus
        Call Procedures.ComFocus(Me, txt_Convenio, "Código do Convênio.", 0)
    End Sub

    Private Sub txt_Convenio_LostFocus(sender As Object, e As EventArgs) Handles txt_Convenio.LostFocus
        Call Procedures.SemFocus(Me, txt_Convenio, 1)
    End Sub

    Private Sub txt_Convenio_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Convenio.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Convenio_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Convenio.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The empty case is handled before the txt_DescCampo check. It also resets the form-level
    ''' Convenio, so a cleared field removes the convênio filter entirely.
    ''' </summary>
    Private Sub txt_Convenio_Validating(sender As Object, e As CancelEventArgs) Handles txt_Convenio.Validating
        Try
            If txt_Convenio.Text = "" Then
                Convenio = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)
                lbl_Convenio.Text = ""

                Exit Sub
            End If
            If txt_Convenio.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Integer.TryParse(txt_Convenio.Text, Nothing) Then
                Dim Rst_Consulta As New ADODB.Recordset
                With Rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The view is filtered by Variaveis.Codigo_Empresa. A code that exists only for
                ' another company is reported as not found.
                Dim Sql As String = "SELECT CD_CONVENIO, DS_CONVENIO " & _
                      "FROM DBO.SEL_FINANCEIRO_BOLETOS_CONVENIOS " & _
                      "WHERE CD_CONVENIO = " & txt_Convenio.Text &
                                " AND (CD_EMPRESA_CONTA_CORRENTE = " & Variaveis.Codigo_Empresa & ")"
                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Consulta, Sql)
                Sql = String.Empty
                With Rst_Consulta
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Focus is held in txt_Convenio until the code exists for the current
                        ' company.
                        e.Cancel = True
                    Else
                        lbl_Convenio.Text = Convert.ToString(.Fields("DS_CONVENIO").Value)
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst_Consulta = Nothing
                ' This runs after either lookup outcome. Convenio takes the typed code even when
                ' no row was found and focus was held.
                Convenio = txt_Convenio.Text
            Else
                lbl_Convenio.Text = ""
                ' Non-numeric text shows the mandatory-code message but does not set e.Cancel, so
                ' focus can leave. Convenio keeps its previous value in this branch.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDtLancamentoInicial_GotFocus(sender As Object, e As EventArgs) Handles txtDtLancamentoInicial.GotFocus
        Call Procedures.ComFocus(Me, txtDtLancamentoInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txtDtLancamentoInicial_LostFocus(sender As Object, e As EventArgs) Handles txtDtLancamentoInicial.LostFocus
        Call Procedures.SemFocus(Me, txtDtLancamentoInicial, 1)
    End Sub

    Private Sub txtDtLancamentoInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtLancamentoInicial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Keeps the two launch dates consistent. A blank initial clears the final date, a valid
    ''' initial with a blank final copies itself there, and a valid initial with a filled final
    ''' re-runs the final date's validation.
    ''' </summary>
    Private Sub txtDtLancamentoInicial_Validating(sender As Object, e As CancelEventArgs) Handles txtDtLancamentoInicial.Validating
        Try
            If Trim(txtDtLancamentoInicial.Text) <> "" Then
                ' An unparseable initial date cancels and exits before the final date is touched.
                If Not Funcoes.Format_Data(txtDtLancamentoInicial, txtDtLancamentoInicial.Text) Then
                    e.Cancel = True

                    Exit Sub
                End If
                If Trim(txtDtLancamentoFinal.Text) = "" Then
                    txtDtLancamentoFinal.Text = txtDtLancamentoInicial.Text
                Else
                    ' The same CancelEventArgs is passed on, so a cancel raised by the final-date
                    ' check also holds focus in the initial box. Exiting right after leaves the
                    ' error markers to that handler.
                    Call txtDtLancamentoFinal_Validating(Me, e)

                    Exit Sub
                End If
            Else
                ' Clearing the final date with the initial means a final date never stands alone
                ' without an initial one.
                txtDtLancamentoFinal.Text = ""
            End If

            ' Reached only when the initial date is blank or the final date was empty and just
            ' copied. Both markers are cleared together in those cases.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDtLancamentoInicial, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDtLancamentoFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf &
                                          "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDtLancamentoFinal_GotFocus(sender As Object, e As EventArgs) Handles txtDtLancamentoFinal.GotFocus
        ' The final date shows the hint "Data Final." with the same last argument, 0, as the
        ' initial date.
        Call Procedures.ComFocus(Me, txtDtLancamentoFinal, "Data Final.", 0)
    End Sub

    Private Sub txtDtLancamentoFinal_LostFocus(sender As Object, e As EventArgs) Handles txtDtLancamentoFinal.LostFocus
        Call Procedures.SemFocus(Me, txtDtLancamentoFinal, 1)
    End Sub

    Private Sub txtDtLancamentoFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtLancamentoFinal.KeyPress
        ' Uses the same Numeros filter as the initial launch date, so both ends of the range
        ' accept identical keys.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
