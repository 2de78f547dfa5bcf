' Handles the spouse's work-address, contact and document fields of the client form, along with
' buttons that open search, detail, report and Serasa screens. Most text boxes pass a caption to
' ComFocus on GotFocus, call SemFocus on LostFocus, and replace each typed character with the
' result of Numeros, NumerosD or Letras. Validating handlers normalise and check the text, show or
' clear messages on frm_Principal.ErrorProvider through Provider_Erro, and sometimes set e.Cancel
' to keep focus in the box. Buttons write this form's name into the shared Variaveis.frm_Nome
' before opening another screen. Exceptions in handlers with a Try block go to Trata_Erros with
' the handler's name.
Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    Private Sub txt_Cidade_Trabalho_Conjuge_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade_Trabalho_Conjuge.KeyDown
        Try


            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the city search by calling
            ' the button's Click handler directly. The KeyEventArgs is passed on as the EventArgs
            ' argument.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Cidade_Trabalho_Conjuge_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Trabalho_Conjuge_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade_Trabalho_Conjuge.KeyPress
        ' The typed character is passed to Numeros as its integer code. The returned code is
        ' converted back to a character and replaces the keystroke, so Numeros decides what this
        ' box accepts. The same pattern recurs in every numeric box below.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cidade_Trabalho_Conjuge_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Cidade_Trabalho_Conjuge.LostFocus
        Call SemFocus(Me, txt_Cidade_Trabalho_Conjuge, 1)
    End Sub

    ''' <summary>
    ''' Looks up the typed city code and shows the matching city and state in
    ''' lbl_Cidade_Trabalho_Conjuge. Setting e.Cancel keeps focus here until an existing code is
    ''' entered. Text that IsNumeric rejects, an empty box included, clears the label and the error
    ''' instead of failing.
    ''' </summary>
    Private Sub txt_Cidade_Trabalho_Conjuge_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade_Trabalho_Conjuge.Validating
        Try
            ' When the box holds the value in Variaveis.txt_DescCampo, the whole check is skipped,
            ' and the label and any error icon stay as they were.
            If txt_Cidade_Trabalho_Conjuge.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Cidade_Trabalho_Conjuge.Text) Then
                ' IsNumeric also accepts forms such as "12.5", "-3" or "1E2", so this second test
                ' rejects any trimmed text that contains a non-digit. For example, "12.5" passes
                ' IsNumeric but matches the pattern, so it gets the not-found error and is
                ' cancelled before any query runs. Only plain digit strings go on, so the WHERE
                ' clause below always compares CD_CIDADE with a bare integer.
                If Trim(txt_Cidade_Trabalho_Conjuge.Text) Like "*[!0-9]*" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho_Conjuge, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Tabela As ADODB.Recordset
                Dim SCmd As String

                Tabela = New ADODB.Recordset
                With Tabela
                    .ActiveConnection = CnBanco
                    ' 3 is the ADO value adUseClient. A client-side cursor makes RecordCount
                    ' report the real number of rows, which the zero test below depends on.
                    .CursorLocation = 3

                    SCmd = "SELECT CD_CIDADE, DS_CIDADE, DS_UF" + _
                    " FROM DBO.SEL_ENDERECO_CIDADES" + _
                    " WHERE CD_CIDADE = " & txt_Cidade_Trabalho_Conjuge.Text

                    ' Abrir_RecordSet receives this handler's name and the form name together with
                    ' the command. The recordset is read as soon as the call returns.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, SCmd)
                    SCmd = String.Empty

                    ' Zero rows means no city has this code, so the error icon is shown and focus
                    ' is held in the box.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho_Conjuge, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label joins name and state with a slash: DS_CIDADE "Campinas" and
                        ' DS_UF "SP" display as "Campinas/SP".
                        lbl_Cidade_Trabalho_Conjuge.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho_Conjuge, "", ErrorIconAlignment.MiddleLeft)
                        ' A valid city also clears any error icon on txt_CEP_Trabalho_Conjuge, not
                        ' only on this box.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho_Conjuge, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released on both the found and not-found paths.
                    ' It is skipped only if an exception jumps to the Catch.
                    .Close()
                End With
                Tabela = Nothing
            Else
                ' Non-numeric or blank text is treated as no city: the description is emptied and
                ' the box is accepted.
                lbl_Cidade_Trabalho_Conjuge.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho_Conjuge, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cidade_Trabalho_Conjuge_Click(sender As Object, e As System.EventArgs) Handles btn_Cidade_Trabalho_Conjuge.Click
        Try
            ' This form's name goes into the shared Variaveis.frm_Nome before the search screen
            ' opens. Every other screen opened from this form is preceded by the same assignment.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Endereco_Trabalho_Conjuge_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Endereco_Trabalho_Conjuge.GotFocus
        Call ComFocus(Me, txt_Endereco_Trabalho_Conjuge, "Endereço de Trabalho do Cônjuge.", 0)
    End Sub

    Private Sub txt_Endereco_Trabalho_Conjuge_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Endereco_Trabalho_Conjuge.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Endereco_Trabalho_Conjuge_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Endereco_Trabalho_Conjuge.LostFocus
        Call SemFocus(Me, txt_Endereco_Trabalho_Conjuge, 1)
    End Sub

    Private Sub txt_Complemento_Trabalho_Conjuge_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Complemento_Trabalho_Conjuge.GotFocus
        Call ComFocus(Me, txt_Complemento_Trabalho_Conjuge, "Complemento do Endereço de Trabalho.", 0)
    End Sub

    Private Sub txt_Complemento_Trabalho_Conjuge_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Complemento_Trabalho_Conjuge.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Complemento_Trabalho_Conjuge_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Complemento_Trabalho_Conjuge.LostFocus
        Call SemFocus(Me, txt_Complemento_Trabalho_Conjuge, 1)
    End Sub

    Private Sub txt_Bairro_Trabalho_Conjuge_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Bairro_Trabalho_Conjuge.GotFocus
        Call ComFocus(Me, txt_Bairro_Trabalho_Conjuge, "Bairro de Trabalho.", 0)
    End Sub

    Private Sub txt_Bairro_Trabalho_Conjuge_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bairro_Trabalho_Conjuge.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Bairro_Trabalho_Conjuge_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Bairro_Trabalho_Conjuge.LostFocus
        Call SemFocus(Me, txt_Bairro_Trabalho_Conjuge, 1)
    End Sub

    Private Sub txt_NrDDD_Trabalho_Conjuge_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDDD_Trabalho_Conjuge.GotFocus
        Call ComFocus(Me, txt_NrDDD_Trabalho_Conjuge, "Número do DDD Trabalho.", 0)
    End Sub

    ''' <summary>
    ''' Besides its own box, this handler is attached to txt_DDD.KeyPress, so both area-code boxes
    ''' share one Numeros filter.
    ''' </summary>
    Private Sub txt_NrDDD_Trabalho_Conjuge_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD.KeyPress, txt_NrDDD_Trabalho_Conjuge.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDDD_Trabalho_Conjuge_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDDD_Trabalho_Conjuge.LostFocus
        Call SemFocus(Me, txt_NrDDD_Trabalho_Conjuge, 1)
    End Sub

    ''' <summary>
    ''' Clears an existing error on txt_DDD only once it has non-blank text. A blank box keeps
    ''' whatever error it had, and this handler never cancels focus. It also has no Try block,
    ''' unlike the other Validating handlers.
    ''' </summary>
    Private Sub txt_DDD_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DDD.Validating

        If Trim(txt_DDD.Text) <> "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DDD, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    Private Sub txt_Telefone_Trabalho_Conjuge_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Telefone_Trabalho_Conjuge.GotFocus
        Call ComFocus(Me, txt_Telefone_Trabalho_Conjuge, "Número do Telefone de Trabalho.", 0)
    End Sub

    Private Sub txt_Telefone_Trabalho_Conjuge_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Telefone_Trabalho_Conjuge.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Telefone_Trabalho_Conjuge_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Telefone_Trabalho_Conjuge.LostFocus
        Call SemFocus(Me, txt_Telefone_Trabalho_Conjuge, 1)
    End Sub

    ''' <summary>
    ''' Normalises the work telephone to digits with one hyphen after the fourth character. Fewer
    ''' than eight characters holds focus with an error. An empty box is accepted and clears the
    ''' error.
    ''' </summary>
    Private Sub txt_Telefone_Trabalho_Conjuge_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Telefone_Trabalho_Conjuge.Validating
        Try
            If txt_Telefone_Trabalho_Conjuge.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Len(txt_Telefone_Trabalho_Conjuge.Text) > 0 Then
                ' Hyphens are stripped first, so text formatted by an earlier pass is measured by
                ' its digits again: "1234-5678" counts as 8 characters, not 9.
                txt_Telefone_Trabalho_Conjuge.Text = Replace(txt_Telefone_Trabalho_Conjuge.Text, "-", "")

                ' After stripping, anything shorter than 8 characters, such as "1234567", is
                ' rejected and focus stays in the box.
                If Len(txt_Telefone_Trabalho_Conjuge.Text) < 8 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Trabalho_Conjuge, "Nr. de Telefone Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                ElseIf Len(txt_Telefone_Trabalho_Conjuge.Text) = 8 Then
                    ' Mid$ returns only what exists past position 5, so a length beyond the end is
                    ' harmless: "12345678" becomes "1234-5678".
                    txt_Telefone_Trabalho_Conjuge.Text = Mid$(txt_Telefone_Trabalho_Conjuge.Text, 1, 4) & "-" & Mid$(txt_Telefone_Trabalho_Conjuge.Text, 5, 8)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Trabalho_Conjuge, "", ErrorIconAlignment.MiddleLeft)

                ElseIf Len(txt_Telefone_Trabalho_Conjuge.Text) = 11 Then
                    ' Eleven characters also get the hyphen after the fourth: "12345678901"
                    ' becomes "1234-5678901". Lengths 9, 10 and 12 or more match no branch. Those
                    ' texts stay stripped of hyphens, with no error cleared and no cancel.
                    txt_Telefone_Trabalho_Conjuge.Text = Mid$(txt_Telefone_Trabalho_Conjuge.Text, 1, 4) & "-" & Mid$(txt_Telefone_Trabalho_Conjuge.Text, 5, 11)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Trabalho_Conjuge, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Trabalho_Conjuge, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Email_Conjuge_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Email_Conjuge.GotFocus
        Call ComFocus(Me, txt_Email_Conjuge, "Email do Cônjuge.", 0)
    End Sub

    Private Sub txt_Email_Conjuge_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Email_Conjuge.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Email_Conjuge_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Email_Conjuge.LostFocus
        Call SemFocus(Me, txt_Email_Conjuge, 1)
    End Sub

    Private Sub txt_VlSalario_Conjuge_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlSalario_Conjuge.GotFocus
        Call ComFocus(Me, txt_VlSalario_Conjuge, "Valor do Sálario.", 0)
    End Sub

    Private Sub txt_VlSalario_Conjuge_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlSalario_Conjuge.KeyPress
        ' NumerosD gets the key code and the text of ActiveControl, which during this KeyPress is
        ' the salary box itself. It can therefore judge the new character against what is already
        ' typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlSalario_Conjuge_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlSalario_Conjuge.LostFocus
        Call SemFocus(Me, txt_VlSalario_Conjuge, 1)
    End Sub

    Private Sub txt_VlSalario_Conjuge_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlSalario_Conjuge.Validating
        Try
            If txt_VlSalario_Conjuge.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Formata_Campos runs for any text except the Variaveis.txt_DescCampo marker. The two
            ' percentage boxes below call it in the same way.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_RG_Conjuge_GotFocus(sender As Object, e As System.EventArgs) Handles txt_RG_Conjuge.GotFocus
        Call ComFocus(Me, txt_RG_Conjuge, "Número do Documento de Identidade - RG.", 0)
    End Sub

    Private Sub txt_RG_Conjuge_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_RG_Conjuge.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_RG_Conjuge_LostFocus(sender As Object, e As System.EventArgs) Handles txt_RG_Conjuge.LostFocus
        Call SemFocus(Me, txt_RG_Conjuge, 1)
    End Sub

    Private Sub txt_CPF_Conjuge_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CPF_Conjuge.GotFocus
        Call ComFocus(Me, txt_CPF_Conjuge, "Número do CNPJ/CPF.", 0)
    End Sub

    Private Sub txt_CPF_Conjuge_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CPF_Conjuge.KeyPress
        ' The spouse CPF box accepts keystrokes through the same Numeros filter as the other
        ' numeric boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CPF_Conjuge_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CPF_Conjuge.LostFocus
        Call SemFocus(Me, txt_CPF_Conjuge, 1)
    End Sub

    ''' <summary>
    ''' Checks and formats the spouse CPF. Unlike the city and telephone checks, this handler never
    ''' sets e.Cancel, so the user can leave the box while the error icon is showing.
    ''' </summary>
    Private Sub txt_CPF_Conjuge_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CPF_Conjuge.Validating
        Try
            ' The blank test comes before the marker test, so an empty box is always accepted and
            ' its error cleared.
            If Trim(txt_CPF_Conjuge.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CPF_Conjuge, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_CPF_Conjuge.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Dots, slashes and hyphens are removed so that text already formatted, such as
            ' "123.456.789-09", is measured as the 11 digits "12345678909".
            txt_CPF_Conjuge.Text = Replace(txt_CPF_Conjuge.Text, ".", "")
            txt_CPF_Conjuge.Text = Replace(txt_CPF_Conjuge.Text, "/", "")
            txt_CPF_Conjuge.Text = Replace(txt_CPF_Conjuge.Text, "-", "")

            ' Any length other than 11 after stripping, for example 10 digits, only shows the
            ' message. The text is left without punctuation.
            If Len(txt_CPF_Conjuge.Text) <> 11 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CPF_Conjuge, "Informe um CPF Válido..", ErrorIconAlignment.MiddleLeft)
            ElseIf Len(txt_CPF_Conjuge.Text) = 11 Then
                ' CPF_Valido receives only the 11 stripped characters.
                If CPF_Valido(txt_CPF_Conjuge.Text) Then
                    ' The digits are sliced 3-3-3-2, so "12345678909" becomes "123.456.789-09".
                    ' That is 14 characters, and stripping restores it on the next pass.
                    txt_CPF_Conjuge.Text = Mid$(txt_CPF_Conjuge.Text, 1, 3) & "." & Mid$(txt_CPF_Conjuge.Text, 4, 3) & "." & Mid$(txt_CPF_Conjuge.Text, 7, 3) & "-" & Mid$(txt_CPF_Conjuge.Text, 10, 2)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CPF_Conjuge, "", ErrorIconAlignment.MiddleLeft)
                Else
                    ' A rejected CPF keeps its stripped digits, and those digits are embedded in
                    ' the error text.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CPF_Conjuge, "O Número " & txt_CPF_Conjuge.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CadastroDoCliente_Click(sender As System.Object, e As System.EventArgs) Handles btn_CadastroDoCliente.Click
        ' Relatorio runs directly, with no check on whether a client is loaded.
        Relatorio()
    End Sub

    Private Sub btn_FichaCadastral_Click(sender As System.Object, e As System.EventArgs) Handles btn_FichaCadastral.Click
        ' The test counts characters, punctuation included. A document in the 000.000.000-00
        ' layout is 14 characters and goes to Relatorio_PF. Every other length, including an empty
        ' box, goes to Relatorio_PJ.
        If Len(txt_NrCNPJ.Text) = 14 Then
            Relatorio_PF()
        Else
            Relatorio_PJ()
        End If

    End Sub

    Private Sub txt_NrProtesto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrProtesto.GotFocus
        Call ComFocus(Me, txt_NrProtesto, "Número de Dias para Protesto.", 0)
    End Sub

    Private Sub txt_NrProtesto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrProtesto.LostFocus
        Call SemFocus(Me, txt_NrProtesto, 1)
    End Sub

    Private Sub txt_NrProtesto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrProtesto.KeyPress
        ' Days to protest and, below, days of boleto discount accept keystrokes only through the
        ' Numeros filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDias_Desconto_Boleto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDias_Desconto_Boleto.GotFocus
        Call ComFocus(Me, txt_NrDias_Desconto_Boleto, "Número de Dias para Desconto nos Boletos.", 0)
    End Sub

    Private Sub txt_NrDias_Desconto_Boleto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDias_Desconto_Boleto.LostFocus
        Call SemFocus(Me, txt_NrDias_Desconto_Boleto, 1)
    End Sub

    Private Sub txt_NrDias_Desconto_Boleto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDias_Desconto_Boleto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_Serasa_Consulta_Sintese_Empresarial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Serasa_Consulta_Sintese_Empresarial.Click

        Try
            Variaveis.frm_Nome = Me.Name
            ' Localizar runs only if Variaveis.Codigo_Pesquisado holds a positive value once the
            ' Serasa screen call returns. Zero or a negative value leaves the form unchanged.
            Call Centra_Pesquisa_Sem_Maximizar(frmConsultaSerasa)
            If Variaveis.Codigo_Pesquisado > 0 Then
                Call Localizar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Strips CNPJ punctuation: "12.345.678/0001-90" becomes "12345678000190". Passing Nothing
    ''' makes String.Replace throw a NullReferenceException.
    ''' </summary>
    Private Function ReplaceCNPJ(CNPJ As String) As String

        Return CNPJ.Replace(".", "").Replace("/", "").Replace("-", "")

    End Function

    Private Sub btn_CarteirasAutorizadas_Click(sender As Object, e As EventArgs) Handles btn_CarteirasAutorizadas.Click

        ' The screen opens only when lbl_Cod holds a numeric value. Otherwise the click does
        ' nothing and shows no message. The delivery-address, services and default-data buttons
        ' below use the same guard.
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name

            Call Centra_Detalhamento(frm_Entidades_Carteiras_Autorizada, 1)
        End If

    End Sub

    Private Sub btn_FormasDePagamento_Click(sender As Object, e As EventArgs) Handles btn_FormasDePagamento.Click

        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name

            Call Centra_Detalhamento(frm_Entidades_Forma_Pagamento_Autorizada, 1)
        End If

    End Sub

    Private Sub btn_Serasa_Consulta_Pendencias_Click(sender As System.Object, e As System.EventArgs) Handles btn_Serasa_Consulta_Pendencias.Click

        Try

            ' And and AndAlso share one precedence level and group left to right. The test
            ' therefore reads (txt_Entidade not numeric And txt_NrCNPJ not blank) AndAlso lbl_Cod
            ' not blank. The And evaluates both of its sides, while the AndAlso skips the lbl_Cod
            ' test when the first part is false.
            If Not IsNumeric(txt_Entidade.Text) And Trim(txt_NrCNPJ.Text) <> "" AndAlso Trim(lbl_Cod.Text) <> "" Then

                Variaveis.frm_Nome = Me.Name

                Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Pendencias_Serasa)

            Else
                ' If any of the three conditions fails, the pending-debts screen is not opened and
                ' this message appears instead.
                MsgBox("Para Consultar Pendencias é necessário que o cliente esteja cadastrado..", vbInformation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_PrDesconto_Financeiro_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrDesconto_Financeiro.GotFocus
        Call ComFocus(Me, txt_PrDesconto_Financeiro, "Percentual Desconto Financeiro.", 0)
    End Sub

    Private Sub txt_PrDesconto_Financeiro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto_Financeiro.KeyPress
        ' Like the salary box, the financial discount percentage is filtered by NumerosD with the
        ' current text of the focused control.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_Financeiro_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrDesconto_Financeiro.LostFocus
        Call SemFocus(Me, txt_PrDesconto_Financeiro, 1)
    End Sub

    Private Sub txt_PrDesconto_Financeiro_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto_Financeiro.Validating
        Try
            If txt_PrDesconto_Financeiro.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Formata_Campos runs here unless the box holds the Variaveis.txt_DescCampo marker,
            ' the same way as for the salary box.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrCota_Capital_Funrural_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrCota_Capital_Funrural.GotFocus
        Call ComFocus(Me, txt_PrCota_Capital_Funrural, "Percentual Cota Capital Funrural.", 0)
    End Sub

    Private Sub txt_PrCota_Capital_Funrural_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrCota_Capital_Funrural.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrCota_Capital_Funrural_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrCota_Capital_Funrural.LostFocus
        Call SemFocus(Me, txt_PrCota_Capital_Funrural, 1)
    End Sub

    Private Sub txt_PrCota_Capital_Funrural_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrCota_Capital_Funrural.Validating
        Try
            If txt_PrCota_Capital_Funrural.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' The Funrural percentage follows the same marker check and Formata_Campos call as the
            ' two boxes above.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Enderecos_Entrega_Click(sender As Object, e As EventArgs) Handles btn_Enderecos_Entrega.Click

        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name

            Call Centra_Detalhamento(frm_Entidades_Endereco_Entrega, 1)
        End If

    End Sub

    Private Sub btn_Servicos_Autorizados_Click(sender As Object, e As EventArgs) Handles btn_Servicos_Autorizados.Click
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            ' The services screen uses the same lbl_Cod guard and Variaveis.frm_Nome assignment as
            ' the other detail buttons.
            Call Centra_Detalhamento(frm_Entidades_Servicos_Autorizados, 1)
        End If
    End Sub

    Private Sub txt_NrDiasLibera_Venda_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDiasLibera_Venda.GotFocus
        ' These three day-count boxes pass 1 as the last ComFocus argument, where the spouse and
        ' billing boxes above pass 0. Their LostFocus handlers pass 1 to SemFocus, like the rest.
        Call ComFocus(Me, txt_NrDiasLibera_Venda, "Número de Dias para Liberar Crédito/Vendas para Clientes.", 1)
    End Sub

    Private Sub txt_NrDiasLibera_Venda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDiasLibera_Venda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDiasLibera_Venda_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDiasLibera_Venda.LostFocus
        Call SemFocus(Me, txt_NrDiasLibera_Venda, 1)
    End Sub

    Private Sub txt_NrPeriodicidade_Compras_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeriodicidade_Compras.GotFocus
        Call ComFocus(Me, txt_NrPeriodicidade_Compras, "Dias de Periodicidade de Compra.", 1)
    End Sub

    Private Sub txt_NrPeriodicidade_Compras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeriodicidade_Compras.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrPeriodicidade_Compras_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeriodicidade_Compras.LostFocus
        Call SemFocus(Me, txt_NrPeriodicidade_Compras, 1)
    End Sub

    Private Sub txt_NrDias_Validade_Orcamento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Validade_Orcamento.GotFocus
        Call ComFocus(Me, txt_NrDias_Validade_Orcamento, "Número de Dias de Validade para Orçamentos.", 1)
    End Sub

    Private Sub txt_NrDias_Validade_Orcamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDias_Validade_Orcamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDias_Validade_Orcamento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Validade_Orcamento.LostFocus
        Call SemFocus(Me, txt_NrDias_Validade_Orcamento, 1)
    End Sub

    Private Sub btn_Dados_Padroes_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Dados_Padroes_Empresa.Click

        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name

            ' The default-data screen follows the same pattern as the other detail buttons.
            Call Centra_Detalhamento(frm_Entidades_Dados_Padroes, 1)
        End If

    End Sub

    Private Sub txt_DtAbertura_GotFocus(sender As Object, e As EventArgs) Handles txt_DtAbertura.GotFocus
        Call ComFocus(Me, txt_DtAbertura, "Data de Abertura.", 0)
    End Sub

    Private Sub txt_DtAbertura_LostFocus(sender As Object, e As EventArgs) Handles txt_DtAbertura.LostFocus
        Call SemFocus(Me, txt_DtAbertura, 1)
    End Sub

    Private Sub txt_DtAbertura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtAbertura.KeyPress
        ' The opening-date box shares the Numeros key filter used by the numeric boxes, so every
        ' keystroke is replaced by the character whose code Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
