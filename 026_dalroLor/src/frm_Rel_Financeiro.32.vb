' Handles the entry fields of a Windows Forms form whose code fields are checked against database
' tables. Each of txt_Impressora, txt_Moeda, txt_Tipo, txt_Regiao, txt_Convenio and txt_Portador
' follows the same cycle. GotFocus and LostFocus call ComFocus and SemFocus, and KeyPress filters
' keystrokes through Numeros. KeyDown opens the matching lookup when the key equals
' Variaveis.Cd_Campo_Pesq. Validating queries the code over the shared CnBanco connection, shows
' its description in the paired label, and cancels validation when no row matches. The lookup
' buttons store a caller tag in frm_Nome before calling Centra_Pesquisa, and every Try block
' reports exceptions to Trata_Erros with its own handler's name.
Imports System.ComponentModel
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    '''' <summary>
    '''' Valida o Campo.
    '''' </summary>
    '''' <remarks></remarks>
    Private Sub txt_Pr_Multa_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Pr_Multa.Validating

        ' Any exception here, including a failed CDbl conversion, is reported instead of
        ' propagating, and e.Cancel is never set, so focus may still leave the field after an
        ' error.
        Try

            ' When the text equals the shared Variaveis.txt_DescCampo value, the handler returns
            ' at once, leaving error icon and formatting untouched.
            If txt_Pr_Multa.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Empty text skips the comparison. CDbl throws on other text it cannot convert. The
            ' Catch below reports it, and Formata_Campos is skipped for that input. A value of
            ' zero or less leaves any existing error icon in place.
            If txt_Pr_Multa.Text <> "" AndAlso CDbl(txt_Pr_Multa.Text) > 0 Then
                ' An empty message is passed, the same call the lookup handlers make after a
                ' successful match.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Pr_Multa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Runs only when no exception occurred above, so unconvertible text never reaches the
            ' field formatting.
            Formata_Campos()

        Catch ex As Exception
            ' GetCurrentMethod is evaluated inside this handler, so the report names
            ' txt_Pr_Multa_Validating; the same pattern gives each handler below its own name in
            ' the message.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The hint text is passed to ComFocus along with the form and the control; the last argument
    ''' is 0 here and for txt_Impressora, txt_Moeda, txt_Convenio and txt_NrGrau_Inadimplencia, but
    ''' 1 for txt_Tipo, txt_Regiao and txt_Portador.
    ''' </summary>
    Private Sub txt_Cotacao_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cotacao_Moeda.GotFocus
        ComFocus(Me, txt_Cotacao_Moeda, "Informa o Valor da Cotação da Moeda.", 0)
    End Sub
    Private Sub txt_Cotacao_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cotacao_Moeda.KeyPress

        ' Unlike the code fields, which pass only the character code to Numeros, this passes
        ' NumerosD the text already in the active control, so the decision can depend on what has
        ' been typed; whatever code it returns replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    Private Sub txt_Cotacao_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cotacao_Moeda.LostFocus
        SemFocus(Me, txt_Cotacao_Moeda, 1)
    End Sub

    Private Sub txt_Impressora_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impressora.GotFocus
        ComFocus(Me, txt_Impressora, "Código da Impressora PDV.", 0)
    End Sub
    Private Sub txt_Impressora_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impressora.LostFocus
        SemFocus(Me, txt_Impressora, 1)
    End Sub
    Private Sub txt_Impressora_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Impressora.KeyDown

        Try

            ' The lookup key simply calls the button's Click handler, passing the KeyEventArgs as
            ' its EventArgs, so keyboard and mouse take the same path.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Impressora_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Impressora_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Impressora.KeyPress

        ' The key is replaced by the character whose code Numeros returns, which is how the field
        ' restricts what can be typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Impressora_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Impressora.Validating

        Try

            ' The same early exit as in txt_Pr_Multa_Validating; no query runs for that value.
            If txt_Impressora.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' IsNumeric is False for empty text, so clearing the field takes the Else branch and
            ' clears label, text and error icon without a query.
            If IsNumeric(txt_Impressora.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Impressora PDV."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                ' Rst and RsAux hold the same Recordset object, so settings made through RsAux
                ' apply to the object later passed as Rst to Abrir_RecordSet.
                Dim Rst As New ADODB.Recordset
                Dim RsAux As ADODB.Recordset
                Dim St_Sql As String
                RsAux = Rst
                RsAux.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount report the real number of rows rather
                ' than -1, which the zero check below depends on.
                RsAux.CursorLocation = CursorLocationEnum.adUseClient
                ' The code is appended without quotes; for text 12 the statement ends with WHERE
                ' CD_IMPRESSORA = 12, relying on the IsNumeric test above for a valid numeric
                ' literal.
                St_Sql = "SELECT DS_IMPRESSORA " _
                       & "FROM DBO.TBL_PDV_IMPRESSORAS " _
                       & "WHERE CD_IMPRESSORA = " & txt_Impressora.Text
                ' Abrir_RecordSet receives the handler and form names along with the recordset and
                ' SQL; the recordset must be opened before RecordCount is read below.
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, St_Sql)
                St_Sql = String.Empty
                ' No match shows the error, clears the description and sets e.Cancel, which keeps
                ' focus in the field until a valid code is entered or the field is emptied.
                If RsAux.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    lbl_Impressora.Text = ""
                    e.Cancel = True
                Else
                    ' Only the current (first) row of the result is read.
                    lbl_Impressora.Text = RsAux.Fields("DS_IMPRESSORA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                ' Close and releasing the references are skipped if anything above throws, since
                ' the Catch does not reach them.
                RsAux.Close()
                Rst = Nothing
                RsAux = Nothing
            Else
                ' Only this field clears its own text box on non-numeric input; the other code
                ' fields clear just their labels.
                lbl_Impressora.Text = ""
                txt_Impressora.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Impressora_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Impressora.Click

        Try

            ' Mid takes at most the first 18 characters of the form's Name; a name such as
            ' frm_Rel_Financeiro is exactly 18 characters and is kept whole. The value is set
            ' before Centra_Pesquisa runs so it is already in place when the lookup opens.
            frm_Nome = Mid(Me.Name, 1, 18)
            ' The printer has its own lookup form, so no suffix is appended to frm_Nome here,
            ' unlike the callers that share frm_PesqPadrao.
            Centra_Pesquisa(frm_PesqPDV_Impressoras, "frm_PDV_Impressoras", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub
    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub
    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown

        Try

            ' Same keyboard shortcut as the printer field, routed to btn_Moeda_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Moeda_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Moeda.Validating

        Try

            If txt_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Empty or non-numeric text clears the label and error icon but, unlike the printer
            ' field, keeps the typed text.
            If IsNumeric(txt_Moeda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim RsAux As ADODB.Recordset
                Dim St_Sql As String
                RsAux = Rst
                RsAux.ActiveConnection = CnBanco
                ' Client-side cursor, needed for the RecordCount test, as in the printer lookup.
                RsAux.CursorLocation = CursorLocationEnum.adUseClient
                St_Sql = "SELECT DS_MOEDA " _
                       & "FROM DBO.SEL_FINANCEIRO_MOEDAS " _
                       & "WHERE CD_MOEDA = " & txt_Moeda.Text
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, St_Sql)
                St_Sql = String.Empty
                ' On no match the previous description in lbl_Moeda is left as it was; only the
                ' printer lookup clears its label in this case.
                If RsAux.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Moeda.Text = RsAux.Fields("DS_MOEDA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                RsAux.Close()
                Rst = Nothing
                RsAux = Nothing
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Moeda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click

        Try

            ' frm_PesqPadrao is shared by several lookups, so a suffix identifies the caller; with
            ' an 18-character form name this yields frm_Rel_Financeiro_Moeda.
            frm_Nome = Mid(Me.Name, 1, 18) & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tipo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.GotFocus
        ComFocus(Me, txt_Tipo, "Código do Tipo.", 1)
    End Sub
    Private Sub txt_Tipo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.LostFocus
        SemFocus(Me, txt_Tipo, 1)
    End Sub
    Private Sub txt_Tipo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo.KeyDown

        Try

            ' Routes the lookup key to btn_Tipo_Click, as the other code fields do.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Tipo_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Tipo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Tipo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Tipo.Validating

        Try

            If txt_Tipo.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Same three outcomes as txt_Moeda: a match fills lbl_Tipo, no match cancels and keeps
            ' the old label, and non-numeric text clears the label.
            If IsNumeric(txt_Tipo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Cliente."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim RsAux As ADODB.Recordset
                Dim St_Sql As String
                RsAux = Rst
                RsAux.ActiveConnection = CnBanco
                RsAux.CursorLocation = CursorLocationEnum.adUseClient
                St_Sql = "SELECT DS_TIPO " _
                       & "FROM DBO.TBL_ENTIDADES_TIPO " _
                       & "WHERE CD_TIPO = " & txt_Tipo.Text
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, St_Sql)
                St_Sql = String.Empty
                ' An empty result sets e.Cancel so the invalid type code cannot be left in the
                ' field.
                If RsAux.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tipo.Text = RsAux.Fields("DS_TIPO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                RsAux.Close()
                Rst = Nothing
                RsAux = Nothing
            Else
                lbl_Tipo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Tipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo.Click

        Try

            ' The _Tipos suffix distinguishes this caller of frm_PesqPadrao from the currency,
            ' region and holder lookups.
            frm_Nome = Mid(Me.Name, 1, 18) & "_Tipos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Tipos", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Regiao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.GotFocus
        ComFocus(Me, txt_Regiao, "Código da Região.", 1)
    End Sub
    Private Sub txt_Regiao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.LostFocus
        SemFocus(Me, txt_Regiao, 1)
    End Sub
    Private Sub txt_Regiao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Regiao.KeyDown

        Try

            ' Routes the lookup key to btn_Regiao_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Regiao_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Regiao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regiao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Regiao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Regiao.Validating

        Try

            If txt_Regiao.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Regiao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Região."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim RsAux As ADODB.Recordset
                Dim St_Sql As String
                RsAux = Rst
                RsAux.ActiveConnection = CnBanco
                RsAux.CursorLocation = CursorLocationEnum.adUseClient
                ' CD_REGIAO is selected too, but only DS_REGIAO is read below.
                St_Sql = "SELECT CD_REGIAO, DS_REGIAO " _
                       & "FROM DBO.TBL_REGIAO " _
                       & "WHERE CD_REGIAO = " & txt_Regiao.Text
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, St_Sql)
                St_Sql = String.Empty
                ' No match cancels validation and leaves lbl_Regiao with any earlier description.
                If RsAux.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Regiao.Text = RsAux.Fields("DS_REGIAO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                RsAux.Close()
                Rst = Nothing
                RsAux = Nothing
            Else
                lbl_Regiao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Regiao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Regiao.Click

        Try

            ' The _Regiao suffix is the tag for this use of the shared frm_PesqPadrao lookup.
            frm_Nome = Mid(Me.Name, 1, 18) & "_Regiao"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Convenio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.GotFocus
        ComFocus(Me, txt_Convenio, "Código da Convênio Bancário.", 0)
    End Sub
    Private Sub txt_Convenio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.LostFocus
        SemFocus(Me, txt_Convenio, 1)
    End Sub
    Private Sub txt_Convenio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Convenio.KeyDown

        Try

            ' Routes the lookup key to btn_Convenio_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Convenio_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Convenio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Convenio_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Convenio.Validating

        Try

            If txt_Convenio.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Unlike the other lookups, this one sets no status text and does not call DoEvents
            ' before querying.
            If IsNumeric(txt_Convenio.Text) Then

                Dim Rst As New ADODB.Recordset
                Dim RsAux As ADODB.Recordset
                Dim St_Sql As String
                RsAux = Rst
                RsAux.ActiveConnection = CnBanco
                RsAux.CursorLocation = CursorLocationEnum.adUseClient
                St_Sql = "SELECT DS_CONVENIO " _
                       & "FROM DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS " _
                       & "WHERE CD_CONVENIO = " & txt_Convenio.Text
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, St_Sql)
                St_Sql = String.Empty
                ' An empty result marks the field and sets e.Cancel; the previous lbl_Convenio
                ' text is kept.
                If RsAux.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Convenio.Text = RsAux.Fields("DS_CONVENIO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                RsAux.Close()
                Rst = Nothing
                RsAux = Nothing
            Else
                lbl_Convenio.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Convenio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Convenio.Click
        Try

            ' Like the printer, this field has its own lookup form, so frm_Nome carries no suffix.
            frm_Nome = Mid(Me.Name, 1, 18)
            Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenios", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Portador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Portador.GotFocus
        ComFocus(Me, txt_Portador, "Código do Portador.", 1)
    End Sub
    Private Sub txt_Portador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Portador.LostFocus
        SemFocus(Me, txt_Portador, 1)
    End Sub
    Private Sub txt_Portador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Portador.KeyDown

        Try

            ' Routes the lookup key to btn_Portador_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Portador_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Portador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Portador.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Portador_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Portador.Validating

        Try

            If txt_Portador.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Same pattern as the other code fields; non-numeric text clears only the label and
            ' the error icon.
            If IsNumeric(txt_Portador.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Portador."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim RsAux As ADODB.Recordset
                Dim St_Sql As String
                RsAux = Rst
                RsAux.ActiveConnection = CnBanco
                RsAux.CursorLocation = CursorLocationEnum.adUseClient
                St_Sql = "SELECT DS_PORTADOR " _
                       & "FROM DBO.TBL_FINANCEIRO_PORTADOR " _
                       & "WHERE CD_PORTADOR = " & txt_Portador.Text
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, St_Sql)
                St_Sql = String.Empty
                If RsAux.RecordCount = 0 Then
                    ' This is the only lookup whose not-found message differs from the common text
                    ' used by the others.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "Nenhum Portador com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Portador.Text = RsAux.Fields("DS_PORTADOR").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                RsAux.Close()
                Rst = Nothing
                RsAux = Nothing
            Else
                lbl_Portador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Portador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Portador.Click

        Try

            ' The _Portador suffix identifies this caller of frm_PesqPadrao.
            frm_Nome = Mid(Me.Name, 1, 18) & "_Portador"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Portador", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrGrau_Inadimplencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrGrau_Inadimplencia.GotFocus
        ' Only a focus hint is set up for this field here; it passes 0 as the last ComFocus
        ' argument.
        ComFocus(Me, txt_NrGrau_Inadimplencia, "Grau de Inadimplencia.", 0)
    End Sub

End Class
