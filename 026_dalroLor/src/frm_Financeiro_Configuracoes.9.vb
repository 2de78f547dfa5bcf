' Looks up and fills the finance settings fields that hold codes: the default carteira for
' received cheques, the cooperado payment form and carteira, the cooperado payable and receivable
' settlement models, plus the plain numeric fields for interest/fine base days, authorized payment
' forms and the last receivable document. Each lookup field follows one cycle: GotFocus calls
' ComFocus with a hint, KeyPress passes keys through Numeros, and the Cd_Campo_Pesq key routes to
' the matching button's Click. That Click writes the shared frm_Nome and opens a search form
' through Centra_Pesquisa. Validating queries CnBanco through ADODB and either shows the
' description in the paired label or raises an ErrorProvider message and cancels, and LostFocus
' ends in SemFocus with Trim_. GetRamoAtividadeEmpresa reads the company type for Codigo_Empresa
' and falls back to 0.
Imports ADODB

Partial Public Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    ' Mode passed to ComFocus/SemFocus: lookup hint / white back colour.
    Private Const Trim_ As Byte = 1

    ''' <summary>
    ''' Carteira Padrao Cheques Emitidos - KeyDown
    ''' </summary>
    Private Sub txt_Carteira_Padrao_Cheques_Recebidos_Emitidos_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira_Padrao_Cheques_Recebidos.KeyDown
        ' Any exception raised while opening the search form is caught here and passed to
        ' Trata_Erros instead of escaping the event handler.
        Try
            ' Only the key equal to Cd_Campo_Pesq is acted on; every other key passes through
            ' untouched, so normal typing in the field still works.
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The button's Click handler is reused, and the KeyEventArgs is accepted as its
                ' EventArgs because it derives from it, so the key and the button open the same
                ' search.
                btn_Carteira_Padrao_Cheques_Recebidos_Emitidos_Click(sender, e)
            End If
        Catch Exc As Exception
            ' The message sent to Trata_Erros is the exception text, a line break, and the
            ' handler's own name read by reflection, together with the form name.
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Carteira Padrao Cheques Emitidos - Validating
    ''' </summary>
    Private Sub txt_Carteira_Padrao_Cheques_Recebidos_Emitidos_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira_Padrao_Cheques_Recebidos.Validating
        Try
            ' Text equal to txt_DescCampo skips the lookup entirely, leaving the label, the error
            ' icon and e.Cancel as they are, so focus can leave the field.
            If txt_Carteira_Padrao_Cheques_Recebidos.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the database; empty or non-numeric text takes the Else
            ' branch, which clears the description and the error without cancelling.
            If IsNumeric(txt_Carteira_Padrao_Cheques_Recebidos.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim sSQL As String
                Dim Rst As ADODB.Recordset
                ' rs and Rst are the same Recordset object, so the connection and cursor set
                ' through Rst apply to the rs handed to Abrir_RecordSet.
                Rst = rs
                Rst.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count; a server-side
                ' forward-only cursor in ADO may report -1, which would break the zero-row test
                ' below.
                Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                ' The typed code is concatenated as a number, e.g. text "7" produces "SELECT
                ' DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = 7".
                sSQL = "SELECT" & " " &
                       "DS_CARTEIRA" & " " &
                       "FROM DBO.TBL_FINANCEIRO_CARTEIRA" & " " &
                       "WHERE CD_CARTEIRA =" & " " & txt_Carteira_Padrao_Cheques_Recebidos.Text

                ' The caller's method name and the form name are passed along with rs and the SQL;
                ' the lines after this rely on rs being open once Abrir_RecordSet returns.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)
                sSQL = String.Empty

                ' No matching carteira shows the message beside the field, and e.Cancel = True
                ' keeps focus in it until a valid code or non-numeric text is entered.
                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Padrao_Cheques_Recebidos, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The description comes from the first row returned.
                    lbl_Carteira_Padrao_Cheques_Recebidos.Text = Rst.Fields("DS_CARTEIRA").Value
                    ' An empty message clears any icon left by an earlier failed validation of
                    ' this field.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Padrao_Cheques_Recebidos, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                rs = Nothing
                Rst = Nothing
            Else
                ' Non-numeric text leaves no description, so the label never shows text for a code
                ' that is not in the box.
                lbl_Carteira_Padrao_Cheques_Recebidos.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Padrao_Cheques_Recebidos, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Carteira Padrao Cheques Emitidos - Click
    ''' </summary>
    Private Sub btn_Carteira_Padrao_Cheques_Recebidos_Emitidos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira_Padrao_Cheques_Recebidos.Click
        Try
            ' frm_Nome is set before the search opens; the cheque carteira field and the cooperado
            ' carteira field both open frm_Carteira and differ only by this suffix
            ' (_Carteira_Cheque here, _CarteiraCooperado below).
            frm_Nome = Me.Name & "_Carteira_Cheque"

            ' The search form instance is frm_PesqPadrao, identified by the name "frm_Carteira",
            ' with both flags False.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dias Juros Multa - GotFocus
    ''' </summary>
    Private Sub txt_Dias_Juros_Multa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Dias_Data_Base_Juros_Multa.GotFocus
        ' Fields with a search button pass 1 as the last ComFocus argument, while the plain
        ' numeric fields in this class (this one, the authorized forms list and the last
        ' receivable document) pass 0.
        Call ComFocus(Me, txt_Dias_Data_Base_Juros_Multa, "Dias Data Base Juros / Multa.", 0)
    End Sub

    ''' <summary>
    ''' Dias Juros Multa - LostFocus
    ''' </summary>
    Private Sub txt_Dias_Juros_Multa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Dias_Data_Base_Juros_Multa.LostFocus
        ' Every LostFocus in this class hands the same Trim_ constant to SemFocus.
        Call SemFocus(Me, txt_Dias_Data_Base_Juros_Multa, Trim_)
    End Sub

    ''' <summary>
    ''' Dias Juros Multa - KeyDown
    ''' </summary>
    Private Sub txt_Dias_Juros_Multa_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Dias_Data_Base_Juros_Multa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Moeda_Click(sender, e)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dias Juros Multa - KeyPress
    ''' </summary>
    Private Sub txt_Dias_Juros_Multa_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Dias_Data_Base_Juros_Multa.KeyPress
        ' The typed character is converted to its integer code and passed to Numeros, and the
        ' result, converted back to a Char, replaces e.KeyChar, so Numeros alone decides what
        ' reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Formas Pagamento - GotFocus
    ''' </summary>
    Private Sub txt_FormasdePagamento_Autorizadas_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FormasdePagamento_Autorizadas.GotFocus
        Call ComFocus(Me, txt_FormasdePagamento_Autorizadas, "Código das Formas de Pagamento Padrão.", 0)
    End Sub

    ''' <summary>
    ''' Formas Pagamento - KeyPress
    ''' </summary>
    Private Sub txt_FormasdePagamento_Autorizadas_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FormasdePagamento_Autorizadas.KeyPress
        'separador de tipo: ";"
        If e.KeyChar <> ";" Then  'permitir separador de tipo: ";"
            ' Every key except ";" goes through Numeros, so a list such as "1;3;5" can be typed.
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    ''' <summary>
    ''' Formas Pagamento - LostFocus
    ''' </summary>
    Private Sub txt_FormasdePagamento_Autorizadas_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FormasdePagamento_Autorizadas.LostFocus
        ' Same closing call as the other fields, with Trim_.
        Call SemFocus(Me, txt_FormasdePagamento_Autorizadas, Trim_)
    End Sub

    ''' <summary>
    ''' Forma de Pagamento Cooperado - GotFocus
    ''' </summary>
    Private Sub txt_FormaPagamentoCooperado_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FormaPagamentoCooperado.GotFocus
        ' Hint shown while the cooperado payment form code is being edited, in mode 1 like the
        ' other searchable fields.
        Call ComFocus(Me, txt_FormaPagamentoCooperado, "Código da Forma de Pagamento.", 1)
    End Sub

    ''' <summary>
    ''' Forma de Pagamento Cooperado - LostFocus
    ''' </summary>
    Private Sub txt_FormaPagamentoCooperado_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FormaPagamentoCooperado.LostFocus
        Call SemFocus(Me, txt_FormaPagamentoCooperado, Trim_)
    End Sub

    ''' <summary>
    ''' Forma de Pagamento Cooperado - KeyPress
    ''' </summary>
    Private Sub txt_FormaPagamentoCooperado_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FormaPagamentoCooperado.KeyPress
        ' Same Numeros filter as the other code fields, with no separator exception.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Forma de Pagamento Cooperado - KeyDown
    ''' </summary>
    Private Sub txt_FormaPagamentoCooperado_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FormaPagamentoCooperado.KeyDown
        Try
            ' Cd_Campo_Pesq opens the payment form search through the button handler.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FormaPagamentoCooperado_Click(sender, e)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Forma de Pagamento Cooperado - Validating
    ''' </summary>
    Private Sub txt_FormaPagamentoCooperado_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FormaPagamentoCooperado.Validating
        Try
            ' Text equal to txt_DescCampo skips validation and leaves the current state unchanged.
            If txt_FormaPagamentoCooperado.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric or empty text clears the label in the Else branch instead of querying.
            If IsNumeric(txt_FormaPagamentoCooperado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                ' Repaints the status message before the synchronous query.
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim sSQL As String
                Dim Rst As ADODB.Recordset
                Rst = rs
                Rst.ActiveConnection = CnBanco
                ' Client cursor so RecordCount below holds the real number of rows.
                Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                ' E.g. code 3 produces "SELECT DS_FORMA_PAGAMENTO FROM
                ' DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = 3".
                sSQL = "SELECT" & " " &
                       "DS_FORMA_PAGAMENTO" & " " &
                       "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" & " " &
                       "WHERE CD_FORMA_PAGAMENTO =" & " " & txt_FormaPagamentoCooperado.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)
                sSQL = String.Empty

                ' An unknown code shows the message and cancels, holding focus in the field.
                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FormaPagamentoCooperado, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The first row's DS_FORMA_PAGAMENTO becomes the visible description.
                    lbl_FormaPagamentoCooperado.Text = Rst.Fields("DS_FORMA_PAGAMENTO").Value
                    ' Clears any earlier error icon once the code resolves.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FormaPagamentoCooperado, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                rs = Nothing
                Rst = Nothing
            Else
                lbl_FormaPagamentoCooperado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FormaPagamentoCooperado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Forma de Pagamento Cooperado - Click
    ''' </summary>
    Private Sub btn_FormaPagamentoCooperado_Click(sender As System.Object, e As System.EventArgs) Handles btn_FormaPagamentoCooperado.Click
        Try
            ' The suffix _FormaPagamentoCooperado is what goes to frm_Nome before the payment form
            ' search opens.
            frm_Nome = Me.Name & "_FormaPagamentoCooperado"

            ' Opens frm_PesqPadrao under the name "frm_Forma_Pagamento".
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Carteira Cooperado - GotFocus
    ''' </summary>
    Private Sub txt_CarteiraCooperado_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CarteiraCooperado.GotFocus
        ' Hint for the cooperado carteira code, mode 1.
        Call ComFocus(Me, txt_CarteiraCooperado, "Código da Carteira.", 1)
    End Sub

    ''' <summary>
    ''' Carteira Cooperado - LostFocus
    ''' </summary>
    Private Sub txt_CarteiraCooperado_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CarteiraCooperado.LostFocus
        Call SemFocus(Me, txt_CarteiraCooperado, Trim_)
    End Sub

    ''' <summary>
    ''' Carteira Cooperado - KeyPress
    ''' </summary>
    Private Sub txt_CarteiraCooperado_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CarteiraCooperado.KeyPress
        ' Characters are filtered through Numeros before reaching the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Carteira Cooperado - KeyDown
    ''' </summary>
    Private Sub txt_CarteiraCooperado_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CarteiraCooperado.KeyDown
        Try
            ' Cd_Campo_Pesq opens the carteira search for this field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CarteiraCooperado_Click(sender, e)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Carteira Cooperado - Validating
    ''' </summary>
    Private Sub txt_CarteiraCooperado_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CarteiraCooperado.Validating
        Try
            ' Text equal to txt_DescCampo returns early without a lookup.
            If txt_CarteiraCooperado.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text is looked up; anything else clears the label.
            If IsNumeric(txt_CarteiraCooperado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim sSQL As String
                Dim Rst As ADODB.Recordset
                Rst = rs
                Rst.ActiveConnection = CnBanco
                ' Client cursor keeps RecordCount exact for the zero-row test.
                Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                ' Same table and column as the cheque carteira field, so both accept the same set
                ' of codes.
                sSQL = "SELECT" & " " &
                       "DS_CARTEIRA" & " " &
                       "FROM DBO.TBL_FINANCEIRO_CARTEIRA" & " " &
                       "WHERE CD_CARTEIRA =" & " " & txt_CarteiraCooperado.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)
                sSQL = String.Empty

                ' A missing carteira cancels validation and keeps focus in the box.
                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CarteiraCooperado, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Shows the first row's DS_CARTEIRA.
                    lbl_CarteiraCooperado.Text = Rst.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CarteiraCooperado, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                rs = Nothing
                Rst = Nothing
            Else
                ' Clears the label and the error for non-numeric text.
                lbl_CarteiraCooperado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CarteiraCooperado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Carteira Cooperado - Click
    ''' </summary>
    Private Sub btn_CarteiraCooperado_Click(sender As System.Object, e As System.EventArgs) Handles btn_CarteiraCooperado.Click
        Try
            ' The suffix _CarteiraCooperado distinguishes this request from the cheque carteira
            ' one, which opens the same frm_Carteira search.
            frm_Nome = Me.Name & "_CarteiraCooperado"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ModeloCPCooperado_GotFocus(sender As Object, e As EventArgs) Handles txt_ModeloCPCooperado.GotFocus
        ' Hint for the payable settlement model code, mode 1.
        Call ComFocus(Me, txt_ModeloCPCooperado, "Código do Modelo de Baixa de Contas a Pagar.", 1)
    End Sub

    Private Sub txt_ModeloCPCooperado_LostFocus(sender As Object, e As EventArgs) Handles txt_ModeloCPCooperado.LostFocus
        Call SemFocus(Me, txt_ModeloCPCooperado, Trim_)
    End Sub

    Private Sub txt_ModeloCPCooperado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ModeloCPCooperado.KeyPress
        ' The same Numeros filter applies to the model code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ModeloCPCooperado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_ModeloCPCooperado.KeyDown
        Try
            ' Cd_Campo_Pesq routes to the payable model search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_ModeloBaixaCP_Click(sender, e)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ModeloBaixaCP_Click(sender As Object, e As EventArgs) Handles btn_ModeloBaixaCP.Click
        Try
            ' The payable and receivable model buttons open the same search form and differ only
            ' in this frm_Nome suffix (_ContaPagarCooperado vs _ContaReceberCooperado).
            frm_Nome = Me.Name & "_ContaPagarCooperado"

            ' Uses frm_PesqModelo_Baixa_Titulos rather than frm_PesqPadrao.
            Call Centra_Pesquisa(frm_PesqModelo_Baixa_Titulos, "frm_Modelo_Baixa_Titulos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ModeloCPCooperado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_ModeloCPCooperado.Validating
        Try
            ' Text equal to txt_DescCampo skips the lookup.
            If txt_ModeloCPCooperado.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text clears the label without a query.
            If IsNumeric(txt_ModeloCPCooperado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo de Baixa de Título."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim sSQL As String
                Dim Rst As ADODB.Recordset
                Rst = rs
                Rst.ActiveConnection = CnBanco
                Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                ' Unlike the carteira and payment form lookups, the model must also belong to the
                ' current company and branch: code 4 with Codigo_Empresa 1 and Codigo_Filial 2
                ' gives "... WHERE CD_MODELO = 4 AND CD_EMPRESA = 1 AND CD_FILIAL = 2", so a model
                ' registered only in another branch is reported as not found.
                sSQL = $"SELECT DS_MODELO FROM DBO.TBL_FINANCEIRO_MODELO_BAIXA_TITULO WHERE CD_MODELO = {txt_ModeloCPCooperado.Text} AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)
                sSQL = String.Empty

                ' Zero rows means no model for this code in the current company and branch; the
                ' field is flagged and focus is held.
                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_ModeloCPCooperado, "Nenhum Modelo de Baixa de Título com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Shows DS_MODELO from the first row.
                    lbl_ModeloCPCooperado.Text = Rst.Fields("DS_MODELO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_ModeloCPCooperado, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                rs = Nothing
                Rst = Nothing
            Else
                ' Non-numeric text leaves the label empty and clears the error.
                lbl_ModeloCPCooperado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_ModeloCPCooperado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ModeloCRCooperado_GotFocus(sender As Object, e As EventArgs) Handles txt_ModeloCRCooperado.GotFocus
        ' Hint for the receivable settlement model code, mode 1.
        Call ComFocus(Me, txt_ModeloCRCooperado, "Código do Modelo de Baixa de Contas a Receber.", 1)
    End Sub

    Private Sub txt_ModeloCRCooperado_LostFocus(sender As Object, e As EventArgs) Handles txt_ModeloCRCooperado.LostFocus
        Call SemFocus(Me, txt_ModeloCRCooperado, Trim_)
    End Sub

    Private Sub txt_ModeloCRCooperado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ModeloCRCooperado.KeyPress
        ' The same Numeros filter applies to the receivable model code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ModeloCRCooperado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_ModeloCRCooperado.KeyDown
        Try
            ' Cd_Campo_Pesq routes to the receivable model search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_ModeloBaixaCR_Click(sender, e)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ModeloBaixaCR_Click(sender As Object, e As EventArgs) Handles btn_ModeloBaixaCR.Click
        Try
            ' The suffix _ContaReceberCooperado marks this as the receivable request for the
            ' shared model search.
            frm_Nome = Me.Name & "_ContaReceberCooperado"

            Call Centra_Pesquisa(frm_PesqModelo_Baixa_Titulos, "frm_Modelo_Baixa_Titulos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates against the same table and filters as the payable model field; the query does not
    ''' separate payable from receivable models.
    ''' </summary>
    Private Sub txt_ModeloCRCooperado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_ModeloCRCooperado.Validating
        Try
            ' Text equal to txt_DescCampo returns without a lookup.
            If txt_ModeloCRCooperado.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_ModeloCRCooperado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo de Baixa de Título."
                ' Lets the status text paint before the blocking query.
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim sSQL As String
                Dim Rst As ADODB.Recordset
                Rst = rs
                Rst.ActiveConnection = CnBanco
                Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                ' The typed code is combined with Codigo_Empresa and Codigo_Filial, so only models
                ' of the current company and branch resolve.
                sSQL = $"SELECT DS_MODELO FROM DBO.TBL_FINANCEIRO_MODELO_BAIXA_TITULO WHERE CD_MODELO = {txt_ModeloCRCooperado.Text} AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)
                sSQL = String.Empty

                ' A code with no model in this company and branch cancels validation.
                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_ModeloCRCooperado, "Nenhum Modelo de Baixa de Título com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_ModeloCRCooperado.Text = Rst.Fields("DS_MODELO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_ModeloCRCooperado, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                rs = Nothing
                Rst = Nothing
            Else
                ' Non-numeric text clears the description and any error.
                lbl_ModeloCRCooperado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_ModeloCRCooperado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns NR_TIPO_EMPRESA for Codigo_Empresa; a return of 0 can mean either a stored 0 or a
    ''' failure caught below.
    ''' </summary>
    Private Function GetRamoAtividadeEmpresa() As Integer
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Empresa."
            Application.DoEvents()

            Dim rs As New ADODB.Recordset
            Dim sSQL As String
            ' 0 is the starting value, before the database read replaces it.
            Dim RamoAtividade As Integer = 0
            Dim Rst As ADODB.Recordset
            Rst = rs
            Rst.ActiveConnection = CnBanco
            Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

            ' E.g. Codigo_Empresa 1 produces "SELECT NR_TIPO_EMPRESA FROM DBO.TBL_EMPRESAS WHERE
            ' CD_EMPRESA = 1".
            sSQL = "SELECT" & " " &
                   "NR_TIPO_EMPRESA" & " " &
                   "FROM DBO.TBL_EMPRESAS" & " " &
                   "WHERE CD_EMPRESA =" & " " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)
            sSQL = String.Empty

            ' The inner Try/Finally runs Fechar_Recordset even when the field read fails, e.g.
            ' reading a field with no current row raises an ADO error; the outer Catch then
            ' reports it and the function returns 0.
            Try
                ' Only the first row is read, and the value is converted to Integer on assignment.
                RamoAtividade = Rst.Fields("NR_TIPO_EMPRESA").Value
            Finally
                Fechar_Recordset(Rst)
            End Try
            rs = Nothing

            Return RamoAtividade

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

        ' Reached only after Trata_Erros has handled an exception.
        Return 0
    End Function
    Private Sub txt_Ultimo_Documento_CR_GotFocus(sender As Object, e As EventArgs) Handles txt_Ultimo_Documento_CR.GotFocus
        ' Hint for the last receivable document number, mode 0 like the other fields without a
        ' search button.
        Call ComFocus(Me, txt_Ultimo_Documento_CR, "Último Documento Contas a Receber.", 0)
    End Sub

    Private Sub txt_Ultimo_Documento_CR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ultimo_Documento_CR.KeyPress
        ' Document numbers are filtered through Numeros as they are typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ultimo_Documento_CR_LostFocus(sender As Object, e As EventArgs) Handles txt_Ultimo_Documento_CR.LostFocus
        ' Same closing SemFocus call with Trim_ as every other field in this class.
        Call SemFocus(Me, txt_Ultimo_Documento_CR, Trim_)
    End Sub

End Class
