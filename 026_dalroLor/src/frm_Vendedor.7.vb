' Handles input and validation for the seller record form: it filters keystrokes, sets or clears
' ErrorProvider messages and reformats the document number and postal code. The document number
' handler strips punctuation and chooses CPF or CNPJ rules by digit count. A valid number is
' re-punctuated, checked for duplicates and then has its error cleared, and the person group box
' is switched by which kind it is. A valid CEP is stored in the CEP field and handed to
' Funcoes.Get_CEP together with the city, neighbourhood, address and Ds_UF controls. Every
' GotFocus/LostFocus pair calls ComFocus and SemFocus, and each handler with a Try block sends
' exceptions to Procedures.Trata_Erros with the handler's name appended.
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Vendedor
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Validates the CPF/CNPJ box when it loses focus. No path sets e.Cancel, so focus always moves
   ''' on and only the error icon marks a bad value.
   ''' </summary>
   Private Sub txt_NrCNPJ_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrCNPJ.Validating
      Try
         ' An empty or blank box gets the required-field message and stops here, so no cleaning or
         ' formatting takes place.
         If Trim(Me.txt_NrCNPJ.Text) = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ / CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
         End If

         ' When the text equals Variaveis.txt_DescCampo, validation is skipped and any error icon
         ' already shown stays as it is.
         If Me.txt_NrCNPJ.Text = Variaveis.txt_DescCampo Then Exit Sub

         ' Removing dots, slashes and hyphens lets already formatted text be checked again. For
         ' example "111.222.333-44" becomes "11122233344", which has 11 characters. The stripped
         ' text is written back to the box even if it later fails validation.
         Me.txt_NrCNPJ.Text = Replace(Me.txt_NrCNPJ.Text, ".", "")
         Me.txt_NrCNPJ.Text = Replace(Me.txt_NrCNPJ.Text, "/", "")
         Me.txt_NrCNPJ.Text = Replace(Me.txt_NrCNPJ.Text, "-", "")

         ' Len counts every remaining character, including letters and spaces. Any length other
         ' than 11 or 14, such as 12, gets the generic invalid message and leaves gb_PessoaFisica
         ' unchanged.
         If Not Len(Me.txt_NrCNPJ.Text) = 14 And Not Len(Me.txt_NrCNPJ.Text) = 11 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
         ElseIf Len(Me.txt_NrCNPJ.Text) = 11 Then
            ' Eleven characters are checked with the CPF rule in Funcoes.CPF_Valido.
            If Funcoes.CPF_Valido(Me.txt_NrCNPJ.Text) = True Then
               ' Mid splits the 11 characters 3-3-3-2, so "11122233344" becomes "111.222.333-44".
               ' The duplicate check below runs after this, so any read of the box there sees the
               ' punctuated form.
               Me.txt_NrCNPJ.Text = Mid(Me.txt_NrCNPJ.Text, 1, 3) & "." & Mid(Me.txt_NrCNPJ.Text, 4, 3) & "." & Mid(Me.txt_NrCNPJ.Text, 7, 3) & "-" & Mid(Me.txt_NrCNPJ.Text, 10, 2)
               Call Verifica_CNPJ_CPF_Duplicado()
               Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
            Else
               ' The message shows the stripped digits, because the punctuation was already
               ' removed above.
               Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & Me.txt_NrCNPJ.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The group box is enabled for any 11-character entry, whether or not the CPF passed.
            Me.gb_PessoaFisica.Enabled = True
         ElseIf Len(Me.txt_NrCNPJ.Text) = 14 Then
            ' Fourteen characters are checked with the CNPJ rule in UtilitarioTexto.CnpjValido.
            If UtilitarioTexto.CnpjValido(Me.txt_NrCNPJ.Text) = True Then
               ' Mid splits the 14 characters 2-3-3-4-2, so "11222333000144" becomes
               ' "11.222.333/0001-44".
               Me.txt_NrCNPJ.Text = Mid(Me.txt_NrCNPJ.Text, 1, 2) & "." & Mid(Me.txt_NrCNPJ.Text, 3, 3) & "." & Mid(Me.txt_NrCNPJ.Text, 6, 3) & "/" & Mid(Me.txt_NrCNPJ.Text, 9, 4) & "-" & Mid(Me.txt_NrCNPJ.Text, 13, 2)
               Call Verifica_CNPJ_CPF_Duplicado()
               Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
            Else
               Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & Me.txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The group box is disabled for any 14-character entry, whether or not the CNPJ
            ' passed.
            Me.gb_PessoaFisica.Enabled = False
         End If
      Catch ex As Exception
         ' The error text has the exception message followed by the current method's name, found
         ' by reflection, plus the form name.
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Entidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.GotFocus
      Try
         ' Passes the hint text and the flag 0 to ComFocus. Most fields pass 0, while the CEP and
         ' city boxes pass 1.
         Call ComFocus(Me, Me.txt_Entidade, "Razão Social do Vendedor.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Entidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
      ' CChar keeps only the first character of the string Letras returns. The False argument here
      ' differs from the True passed for the city box. The KeyPress filters have no Try block, so
      ' an exception raised here is not routed to Trata_Erros.
      e.KeyChar = CChar(Letras(e.KeyChar, False))
   End Sub

   Private Sub txt_Entidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Entidade, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
      Try
         ' The required check trims spaces, so a name made only of spaces counts as missing.
         If (Trim(Me.txt_Entidade.Text) = "") Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nome do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            ' The fantasy name is filled from the legal name only when it is exactly empty. A
            ' fantasy name made of spaces is left as it is, and an existing value is never
            ' overwritten.
            If Me.txt_Fantasia.Text = "" Then Me.txt_Fantasia.Text = Me.txt_Entidade.Text
         End If
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Fantasia_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Fantasia.GotFocus
      Try
         Call ComFocus(Me, Me.txt_Fantasia, "Nome Fantasia do Vendedor.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Fantasia_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fantasia.KeyPress
      e.KeyChar = CChar(Letras(e.KeyChar, False))
   End Sub

   Private Sub txt_Fantasia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Fantasia.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Fantasia, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_CEP_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CEP.GotFocus
      Try
         Call ComFocus(Me, Me.txt_CEP, "Número do CEP.", 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_CEP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CEP.KeyPress
      ' The typed character is passed as its Int32 code ('5' is 53), and Numeros' result is turned
      ' back into the Char the box receives.
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   Private Sub txt_CEP_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CEP.LostFocus
      Try
         Call SemFocus(Me, Me.txt_CEP, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_CEP_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CEP.Validating
      Try
         ' Hyphens are removed before the empty test, so a box holding only "-" counts as empty
         ' and gets the required message.
         If Trim(Replace(Me.txt_CEP.Text, "-", "")) = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
         End If

         ' As with the document number, text equal to Variaveis.txt_DescCampo ends validation with
         ' the current error state left unchanged.
         If Me.txt_CEP.Text = Variaveis.txt_DescCampo Then Exit Sub

         ' Only the hyphen is removed before counting. "12345-678" gives 8 and is accepted, while
         ' "1234 5678" gives 9 because the space is counted, so it gets the invalid message.
         If Len(Replace(Me.txt_CEP.Text, "-", "")) <> 8 Then
            If Trim(Me.txt_CEP.Text) = "" Then
               Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
               Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If
         Else
            ' The CEP field receives the text as typed, including any hyphen, before the lookup
            ' runs.
            Me.CEP = Me.txt_CEP.Text
            ' Passes the CEP box, the city text and label, the neighbourhood and address boxes and
            ' Ds_UF to Funcoes.Get_CEP, with the flags False and True. This path never clears an
            ' earlier CEP error icon here.
            Call Funcoes.Get_CEP(Me.txt_CEP, Me.txt_Cidade, Me.lbl_Cidade, Me.txt_Bairro, Me.txt_Endereco, Me.Ds_UF, False, True)
         End If
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Cidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Cidade.GotFocus
      Try
         ' The city box uses the flag 1 here, like the CEP box, while the other text fields use 0.
         Call ComFocus(Me, Me.txt_Cidade, "Código da Cidade do Vendedor.", 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Lets a key open the city search without clicking the button.
   ''' </summary>
   Private Sub txt_Cidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade.KeyDown
      Try
         ' The key that triggers the search is whatever Variaveis.Cd_Campo_Pesq holds, compared
         ' against e.KeyCode.
         If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            ' Reuses the button's click handler directly and passes this key event's sender and
            ' arguments through as the click's EventArgs.
            Call btn_Cidade_Click(sender, e)
         End If
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Cidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress
      ' The city box passes True to Letras, while every other text field in this form passes
      ' False.
      e.KeyChar = CChar(Letras(e.KeyChar, True))
   End Sub

   Private Sub txt_Cidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Cidade.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Cidade, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Endereco_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Endereco.GotFocus
      Try
         Call ComFocus(Me, Me.txt_Endereco, "Endereço do Vendedor.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Endereco_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Endereco.KeyPress
      ' Filtered with the same Letras(…, False) call as the name fields, and CChar keeps its first
      ' character.
      e.KeyChar = CChar(Letras(e.KeyChar, False))
   End Sub

   Private Sub txt_Endereco_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Endereco.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Endereco, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Numero_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Numero.GotFocus
      Try
         Call ComFocus(Me, Me.txt_Numero, "Número do Endereço do Vendedor.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Numero_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Numero.KeyPress
      ' The address number goes through the same Numeros filter as the CEP and the phone fields.
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   Private Sub txt_Numero_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Numero.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Numero, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_CxPostal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CxPostal.GotFocus
      Try
         Call ComFocus(Me, Me.txt_CxPostal, "Número da Caixa Postal.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_CxPostal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CxPostal.KeyPress
      ' The P.O. box goes through the letter filter Letras rather than the Numeros filter used by
      ' the other numeric-looking fields.
      e.KeyChar = CChar(Letras(e.KeyChar, False))
   End Sub

   Private Sub txt_CxPostal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CxPostal.LostFocus
      Try
         Call SemFocus(Me, Me.txt_CxPostal, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Complemento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Complemento.GotFocus
      Try
         Call ComFocus(Me, Me.txt_Complemento, "Complemento do Endereço.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Complemento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Complemento.KeyPress
      e.KeyChar = CChar(Letras(e.KeyChar, False))
   End Sub

   Private Sub txt_Complemento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Complemento.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Complemento, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Bairro_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Bairro.GotFocus
      Try
         Call ComFocus(Me, Me.txt_Bairro, "Descrição do Bairro.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Bairro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bairro.KeyPress
      e.KeyChar = CChar(Letras(e.KeyChar, False))
   End Sub

   Private Sub txt_Bairro_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Bairro.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Bairro, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_InscMunicipal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_InscMunicipal.GotFocus
      Try
         Call ComFocus(Me, Me.txt_InscMunicipal, "Número da Inscrição Municipal.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_InscMunicipal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_InscMunicipal.KeyPress
      ' The municipal registration is filtered with Numeros, like the CEP and phone fields.
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   Private Sub txt_InscMunicipal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_InscMunicipal.LostFocus
      Try
         Call SemFocus(Me, Me.txt_InscMunicipal, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' The handler names here begin with "txT_" but are bound to txt_DDD through the Handles clause,
   ''' so the casing has no effect on event wiring.
   ''' </summary>
   Private Sub txT_DDD_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DDD.GotFocus
      Try
         Call ComFocus(Me, Me.txt_DDD, "Número do DDD do Telefone.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txT_DDD_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD.KeyPress
      ' The area code, phone, fax and cellphone boxes all use the same Numeros keystroke filter.
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   Private Sub txT_DDD_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DDD.LostFocus
      Try
         Call SemFocus(Me, Me.txt_DDD, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Telefone_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Telefone.GotFocus
      Try
         Call ComFocus(Me, Me.txt_Telefone, "Número do Telefone de Contato.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Telefone_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Telefone.KeyPress
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   Private Sub txt_Telefone_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Telefone.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Telefone, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Fax_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Fax.GotFocus
      Try
         Call ComFocus(Me, Me.txt_Fax, "Número do Fone/Fax de Contato.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Fax_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fax.KeyPress
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   Private Sub txt_Fax_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Fax.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Fax, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Celular_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Celular.GotFocus
      Try
         Call ComFocus(Me, Me.txt_Celular, "Número do Celular p/ Contato.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Celular_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Celular.KeyPress
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   Private Sub txt_Celular_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Celular.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Celular, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' The website box has focus handlers but no KeyPress handler, so its input is not filtered by
   ''' Letras or Numeros.
   ''' </summary>
   Private Sub txt_Site_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Site.GotFocus
      Try
         Call ComFocus(Me, Me.txt_Site, "Endereço Eletrônico para Contato.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Site_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Site.LostFocus
      Try
         Call SemFocus(Me, Me.txt_Site, 1)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Only the GotFocus handler for the email box is in this part of the class, and it passes the
   ''' flag 0 like the other contact fields.
   ''' </summary>
   Private Sub txt_Email_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Email.GotFocus
      Try
         Call ComFocus(Me, Me.txt_Email, "Endereço de Email.", 0)
      Catch ex As Exception
         Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

End Class
