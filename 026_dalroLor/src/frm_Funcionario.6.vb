' Handles the focus, keystroke and validation events of the frm_Funcionario text boxes, one group
' of handlers per box. Most boxes follow the same three steps. On GotFocus, ComFocus gets the
' form, the box, a Portuguese hint and a numeric flag. On KeyPress, where present, the typed
' character is replaced by whatever Letras or Numeros returns. On LostFocus, SemFocus gets the
' form, the box and 1. Only the CEP and working-hours boxes validate their content: the CEP box
' hands several address boxes to Get_CEP, and the hours box relies on Format_Hora. Exceptions in
' the Try-wrapped handlers go to Trata_Erros, tagged with the handler's own name.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Reflection
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Funcionario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nome fantasia box. Its handlers, like those of the number box, call ComFocus and SemFocus
    ''' without a Try, so an exception from those helpers leaves the event instead of reaching
    ''' Trata_Erros.
    ''' </summary>
    Private Sub txt_Fantasia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fantasia.GotFocus

        ' The last argument is 0 here and for most boxes. Only the CEP and city boxes pass 1, so
        ' any change to how ComFocus treats that value affects those two boxes differently.
        ComFocus(Me, Me.txt_Fantasia, "Nome Fantasia do Funcionário.", 0)

    End Sub
    Private Sub txt_Fantasia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fantasia.KeyPress

        ' Letras receives the typed character and False, and its return value is written back into
        ' e.KeyChar. The box therefore receives Letras' output rather than the raw keystroke.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Fantasia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fantasia.LostFocus

        ' Every LostFocus handler in this file passes 1 to SemFocus, whatever flag its GotFocus
        ' handler used.
        SemFocus(Me, Me.txt_Fantasia, 1)

    End Sub

    Private Sub txt_CEP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CEP.GotFocus

        ' Passes 1 as the last argument, the same as the city box.
        ComFocus(Me, Me.txt_CEP, "Número do CEP.", 1)

    End Sub
    Private Sub txt_CEP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CEP.KeyPress

        ' The key goes through its Int32 code: typing '5' sends 53 to Numeros, and the returned
        ' number is turned back into a Char. Convert.ToChar throws an OverflowException for values
        ' outside 0 to 65535.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_CEP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CEP.LostFocus

        SemFocus(Me, Me.txt_CEP, 1)

    End Sub
    ''' <summary>
    ''' Runs when focus tries to leave the CEP box. No branch sets e.Cancel, so the user can always
    ''' move on, at most with an error icon set beside the box through the shared
    ''' frm_Principal.ErrorProvider.
    ''' </summary>
    Private Sub txt_CEP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CEP.Validating

        Try
            ' Dashes are removed and spaces trimmed before this test. As a result "-" or "   "
            ' alone count as blank, raise the required-field message and stop the handler.
            If Trim(Replace(txt_CEP.Text, "-", "")) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' If the text equals the string held in txt_DescCampo, the handler ends here with no
            ' lookup and no error icon.
            If txt_CEP.Text = txt_DescCampo Then Exit Sub

            ' Length is counted after removing dashes but without trimming. "12345-678" becomes
            ' "12345678", length 8, and goes to the lookup. "1234-567" becomes "1234567", length
            ' 7, and gets the invalid message. Trailing spaces count toward the 8.
            If Len(Replace(txt_CEP.Text, "-", "")) = 8 Then
                ' The text is stored exactly as typed, dash included, in CEP before Get_CEP runs.
                CEP = txt_CEP.Text
                ' This is the only place in the file that hands the city, city label,
                ' neighbourhood and address controls, plus Ds_UF, to a single helper. The two
                ' Boolean arguments are False and True.
                Get_CEP(txt_CEP, txt_Cidade, lbl_Cidade, txt_Bairro, txt_Endereco, Ds_UF, False, True)
            ElseIf Trim(txt_CEP.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Any other non-blank length, for example 5 or 9 characters after removing dashes,
                ' ends here with the invalid-CEP icon. The text is left as typed.
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CEP, "Número do CEP Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The current method's name is added through reflection, giving for example "Natureza
            ' do Evento: txt_CEP_Validating". Me.Name identifies the form, and the third argument
            ' is Nothing in every handler here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The city box wraps its focus calls in Try, so a failure in ComFocus is reported through
    ''' Trata_Erros rather than escaping the event.
    ''' </summary>
    Private Sub txt_Cidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.GotFocus

        Try
            ' Uses flag 1, like the CEP box.
            ComFocus(Me, txt_Cidade, "Código da Cidade do Funcionário.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' KeyDown is used here because the comparison is against a Keys value, not a typed character.
    ''' Pressing the key held in Cd_Campo_Pesq runs btn_Cidade_Click directly, passing along the
    ''' KeyEventArgs as its EventArgs.
    ''' </summary>
    Private Sub txt_Cidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Cidade_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Cidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress

        ' This is the only box that calls Letras with True; every other Letras call in this file
        ' passes False.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub
    Private Sub txt_Cidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.LostFocus

        Try
            SemFocus(Me, txt_Cidade, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Address box, which also goes to Get_CEP during CEP validation. Its focus calls are wrapped
    ''' in Try.
    ''' </summary>
    Private Sub txt_Endereco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco.GotFocus

        Try
            ComFocus(Me, Me.txt_Endereco, "Endereço do Funcionário.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Endereco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Endereco.KeyPress

        ' Typed keys pass through Letras with False, the same filter used by the name fields.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Endereco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco.LostFocus

        Try
            SemFocus(Me, Me.txt_Endereco, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Number box. Like the fantasy-name box, it has no Try around ComFocus or SemFocus.
    ''' </summary>
    Private Sub txt_Numero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Numero.GotFocus

        ComFocus(Me, Me.txt_Numero, "Número do Endereço do Funcionário.", 0)

    End Sub
    Private Sub txt_Numero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Numero.KeyPress

        ' Same code-point round trip as the CEP box: the key's Int32 code goes to Numeros, and the
        ' result is converted back to a Char.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Numero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Numero.LostFocus

        SemFocus(Me, Me.txt_Numero, 1)

    End Sub

    ''' <summary>
    ''' Postal-box field. Focus calls are wrapped in Try.
    ''' </summary>
    Private Sub txt_CxPostal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CxPostal.GotFocus

        Try
            ComFocus(Me, Me.txt_CxPostal, "Número da Caixa Postal.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_CxPostal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CxPostal.KeyPress

        ' Keys are filtered by Letras with False, as in the text fields, not by Numeros.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_CxPostal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CxPostal.LostFocus

        Try
            SemFocus(Me, Me.txt_CxPostal, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Address complement box. Its focus calls are guarded and report through Trata_Erros.
    ''' </summary>
    Private Sub txt_Complemento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Complemento.GotFocus

        Try
            ComFocus(Me, Me.txt_Complemento, "Complemento do Endereço.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Complemento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Complemento.KeyPress

        ' Letras with False decides each typed character.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Complemento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Complemento.LostFocus

        Try
            SemFocus(Me, Me.txt_Complemento, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Neighbourhood box, also passed to Get_CEP by the CEP validation.
    ''' </summary>
    Private Sub txt_Bairro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bairro.GotFocus

        Try
            ComFocus(Me, Me.txt_Bairro, "Descrição do Bairro.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Bairro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bairro.KeyPress

        ' Letras with False decides each typed character.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Bairro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bairro.LostFocus

        Try
            SemFocus(Me, Me.txt_Bairro, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The DDD, phone, fax and mobile boxes all filter keys with the Numeros round trip. No
    ''' Validating handler is attached to them here, so their length and format are not checked when
    ''' focus leaves.
    ''' </summary>
    Private Sub txT_DDD_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD.GotFocus

        Try
            ComFocus(Me, Me.txt_DDD, "Número do DDD do Telefone.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txT_DDD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD.KeyPress

        ' Key code to Numeros and back to Char. The same OverflowException rule as the CEP box
        ' applies.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txT_DDD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD.LostFocus

        Try
            SemFocus(Me, Me.txt_DDD, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Phone box. Its three handlers match the DDD box's: a Try-wrapped focus pair and a Numeros
    ''' key filter.
    ''' </summary>
    Private Sub txt_Telefone_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone.GotFocus

        Try
            ComFocus(Me, Me.txt_Telefone, "Número do Telefone de Contato.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Telefone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Telefone.KeyPress

        ' The Numeros result replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Telefone_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone.LostFocus

        Try
            SemFocus(Me, Me.txt_Telefone, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fone/fax box, using the same pattern as the phone box.
    ''' </summary>
    Private Sub txt_Fax_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fax.GotFocus

        Try
            ComFocus(Me, Me.txt_Fax, "Número do Fone/Fax de Contato.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Fax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fax.KeyPress

        ' The Numeros result replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Fax_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fax.LostFocus

        Try
            SemFocus(Me, Me.txt_Fax, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Mobile box, using the same pattern as the phone box.
    ''' </summary>
    Private Sub txt_Celular_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Celular.GotFocus

        Try
            ComFocus(Me, Me.txt_Celular, "Número do Celular p/ Contato.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Celular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Celular.KeyPress

        ' The Numeros result replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Celular_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Celular.LostFocus

        Try
            SemFocus(Me, Me.txt_Celular, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The site and email boxes have no KeyPress handler, so no Letras or Numeros filter applies to
    ''' them in this file.
    ''' </summary>
    Private Sub txt_Site_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Site.GotFocus

        Try
            ComFocus(Me, Me.txt_Site, "Endereço Eletrônico para Contato.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Site_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Site.LostFocus

        Try
            SemFocus(Me, Me.txt_Site, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Email box. Only the focus hint and SemFocus are wired, with no key filter or validation.
    ''' </summary>
    Private Sub txt_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.GotFocus

        Try
            ComFocus(Me, Me.txt_Email, "Endereço de Email.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus

        Try
            SemFocus(Me, Me.txt_Email, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The handler names use txt_HoraExpediente while the control is txthoraExpediente. The Handles
    ''' clause, not the method name, binds each handler to its control.
    ''' </summary>
    Private Sub txt_HoraExpediente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthoraExpediente.GotFocus

        Try
            ComFocus(Me, Me.txthoraExpediente, "Hora Expediente.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_HoraExpediente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txthoraExpediente.LostFocus

        Try
            SemFocus(Me, Me.txthoraExpediente, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txthoraExpediente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txthoraExpediente.KeyPress

        ' Keys are filtered by Numeros. Format_Hora then checks the whole text when focus leaves.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Of the two Validating handlers, only this one can hold focus in its box.
    ''' </summary>
    Private Sub txt_HoraExpediente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txthoraExpediente.Validating

        Try
            ' Blank text is accepted. Provider_Erro is called with an empty message, and e.Cancel
            ' stays False.
            If Trim(txthoraExpediente.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txthoraExpediente, "", ErrorIconAlignment.MiddleLeft)
            Else
                ' Format_Hora receives both the box and its text. If it returns False, setting
                ' e.Cancel to True keeps focus in the box until Format_Hora accepts the text or
                ' the box is left blank.
                If Not Format_Hora(txthoraExpediente, txthoraExpediente.Text) Then e.Cancel = True
            End If

        Catch ex As Exception
            ' An exception from Format_Hora lands here before e.Cancel is set, so focus is allowed
            ' to leave.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Father's-name box. It uses the common pattern: ComFocus with flag 0, Letras with False, and
    ''' SemFocus with 1, all reporting through Trata_Erros where wrapped.
    ''' </summary>
    Private Sub txt_Pai_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pai.GotFocus

        Try
            ComFocus(Me, Me.txt_Pai, "Nome do Pai.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Pai_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pai.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Pai_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pai.LostFocus

        Try
            SemFocus(Me, Me.txt_Pai, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Mother's-name box, with the same three handlers as the father's-name box.
    ''' </summary>
    Private Sub txt_Mae_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Mae.GotFocus

        Try
            ComFocus(Me, Me.txt_Mae, "Nome da Mãe.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Mae_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Mae.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Mae_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Mae.LostFocus

        Try
            SemFocus(Me, Me.txt_Mae, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Spouse-name box, with the same three handlers as the father's-name box.
    ''' </summary>
    Private Sub txt_Conjuge_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conjuge.GotFocus

        Try
            ComFocus(Me, Me.txt_Conjuge, "Nome do Cônjuge.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Conjuge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conjuge.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Conjuge_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conjuge.LostFocus

        Try
            SemFocus(Me, Me.txt_Conjuge, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Workplace-name box. Keys are filtered by Letras with False.
    ''' </summary>
    Private Sub txt_EmpresaTrabalho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_EmpresaTrabalho.GotFocus

        Try
            ComFocus(Me, Me.txt_EmpresaTrabalho, "Nome da Empresa de Trabalho.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_EmpresaTrabalho_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_EmpresaTrabalho.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_EmpresaTrabalho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_EmpresaTrabalho.LostFocus

        Try
            SemFocus(Me, Me.txt_EmpresaTrabalho, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Schooling box. It is free text filtered by Letras with False rather than a list selection.
    ''' </summary>
    Private Sub txt_Escolaridade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Escolaridade.GotFocus

        Try
            ComFocus(Me, Me.txt_Escolaridade, "Nível de Escolaridade.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Escolaridade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Escolaridade.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Escolaridade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Escolaridade.LostFocus

        Try
            SemFocus(Me, Me.txt_Escolaridade, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Birthplace box and the last group in the file. Its hint text differs, but its handlers match
    ''' the name boxes above.
    ''' </summary>
    Private Sub txt_Naturalidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Naturalidade.GotFocus

        Try
            ComFocus(Me, Me.txt_Naturalidade, "Descrição da Naturalidade.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Naturalidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Naturalidade.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Naturalidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Naturalidade.LostFocus

        Try
            SemFocus(Me, Me.txt_Naturalidade, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
