' Handles the input events of the supplier registration form. When the form is shown, it either
' runs a lookup for a code chosen on another screen or disables several buttons when opened from
' frm_CTE. Each text box has a GotFocus handler that passes a hint text to ComFocus and a
' LostFocus handler that calls SemFocus, and most also filter keystrokes through Letras or
' Numeros. The Validating handlers for CNPJ/CPF, supplier name and CEP report problems through
' Provider_Erro on frm_Principal's ErrorProvider. A valid document number is masked and then
' checked for duplicates, and a complete CEP hands the address controls to Get_CEP. Most handlers
' catch exceptions and forward them to Trata_Erros together with the handler's name.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.MovimentosContaFinanceira.PlanoContas
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Fornecedor
    Inherits System.Windows.Forms.Form

#Region "Campos"
#End Region

    ''' <summary>
    ''' Runs when the form is first displayed and branches on the shared Variaveis.frm_Nome. Any
    ''' value other than the two cases below leaves the form unchanged.
    ''' </summary>
    Private Sub frm_Fornecedor_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' Only a positive Codigo_Pesquisado triggers Localizar. A zero or negative
                    ' code falls out of the Select with nothing done, even when the form was
                    ' called from the registration screen.
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If

                Case "frm_CTE"
                    ' When opened from frm_CTE, these five buttons are disabled. Nothing in this
                    ' file enables them again.
                    btn_Contas_Contabeis.Enabled = False
                    btn_Historico.Enabled = False
                    btn_Gerar_Contas_Fornecedores.Enabled = False
                    btn_Importar_Doc.Enabled = False
                    btn_Detalhamento.Enabled = False
            End Select
        Catch ex As Exception
            ' The exception text is joined with the current method's name, read through
            ' reflection, so the error report names the handler that failed. The form's Name is
            ' passed alongside it.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_NrCNPJ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNPJ.GotFocus
        ' The hint text is the only thing that differs between the ComFocus calls in this file,
        ' except for the CEP and city fields.
        ComFocus(Me, txt_NrCNPJ, "Número do CNPJ/CPF.")
    End Sub

    Private Sub txt_NrCNPJ_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNPJ.LostFocus
        SemFocus(Me, txt_NrCNPJ)
    End Sub

    ''' <summary>
    ''' Validates the CNPJ/CPF field. A blank value is flagged as required. Otherwise punctuation is
    ''' stripped, the kind of document is chosen by the remaining length, the check digits are
    ''' verified, and a valid number is rewritten in its mask before the duplicate check runs.
    ''' </summary>
    Private Sub txt_NrCNPJ_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_NrCNPJ.Validating
        Try
            If Trim(txt_NrCNPJ.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ / CPF é Obrigatório.")
            Else
                'Verifica se tem alguma modificação
                If txt_NrCNPJ.Text = txt_DescCampo Then
                    ' Leaving here when the text equals txt_DescCampo skips stripping, validation
                    ' and the duplicate check. Provider_Erro is not called, so whatever error
                    ' state the control already has stays as it is.
                    Exit Sub
                End If

                'Retira os pontos de separação e barra.
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, ".", "")
                ' Together with the dot removal above, these lines turn a masked value such as
                ' 12.345.678/0001-95 back into 12345678000195. A value that this handler formatted
                ' earlier is therefore measured by its digits again.
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "/", "")
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "-", "")

                ' Only lengths 11 and 14 go on to digit checks, so 13 characters is flagged as
                ' invalid. Spaces or letters are not stripped and count toward the length.
                If Len(txt_NrCNPJ.Text) <> 14 And Len(txt_NrCNPJ.Text) <> 11 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..")
                Else
                    ' Eleven characters are treated as a CPF and fourteen as a CNPJ. No other
                    ' length can reach this branch.
                    If Len(txt_NrCNPJ.Text) = 11 Then
                        If CPF_Valido(txt_NrCNPJ.Text) = True Then
                            ' Mid is 1-based, so 12345678901 becomes 123.456.789-01: three groups
                            ' of three digits, then the final two digits after the dash.
                            txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 3) & "." & Mid(txt_NrCNPJ.Text, 4, 3) & "." & Mid(txt_NrCNPJ.Text, 7, 3) & "-" & Mid(txt_NrCNPJ.Text, 10, 2)
                            ' The duplicate check runs on the already masked text. The error on
                            ' this control is cleared only after Verifica_CNPJ_CPF_Duplicado
                            ' returns.
                            Verifica_CNPJ_CPF_Duplicado()
                            Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "")
                        Else
                            ' An invalid CPF keeps its stripped digits, and those digits appear in
                            ' the message shown to the user.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CPF Informado é Inválido.")
                        End If

                        ' The individual-person group box is enabled for any 11-character value,
                        ' whether or not the CPF passed its check.
                        gb_PessoaFisica.Enabled = True

                    ElseIf Len(txt_NrCNPJ.Text) = 14 Then
                        ' The CNPJ check digits are verified by UtilitarioTexto.CnpjValido on the
                        ' unmasked 14 characters.
                        If UtilitarioTexto.CnpjValido(txt_NrCNPJ.Text) Then
                            ' For example, 12345678000195 becomes 12.345.678/0001-95, taking
                            ' groups of 2, 3, 3 and 4 digits followed by the final 2.
                            txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 2) & "." & Mid(txt_NrCNPJ.Text, 3, 3) & "." & Mid(txt_NrCNPJ.Text, 6, 3) & "/" & Mid(txt_NrCNPJ.Text, 9, 4) & "-" & Mid(txt_NrCNPJ.Text, 13, 2)
                            Verifica_CNPJ_CPF_Duplicado()
                            Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "")
                        Else
                            Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.")
                        End If

                        ' The individual-person group box is disabled for every 14-character
                        ' value, valid or invalid.
                        gb_PessoaFisica.Enabled = False
                    End If

                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        Try
            ComFocus(Me, txt_Entidade, "Razão Social do Fornecedor.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it. The same filter is
        ' used on the other free-text fields.
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        Try
            SemFocus(Me, txt_Entidade)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a supplier name. On a non-blank value it clears the error and may copy the name
    ''' into the trade-name field.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If Trim(txt_Entidade.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nome do Fornecedor é Obrigatório.")
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "")
                'Ad Se nome Fantasia estiver vazio, preencher automaticamente com o nome da Entidade
                If txt_Fantasia.Text = "" Then
                    ' Only an exactly empty Fantasia is filled, so a field holding spaces keeps
                    ' its text. Once Fantasia has text, later edits to Entidade do not change it.
                    txt_Fantasia.Text = txt_Entidade.Text
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Fantasia_GotFocus(sender As Object, e As EventArgs) Handles txt_Fantasia.GotFocus
        Try
            ComFocus(Me, txt_Fantasia, "Nome Fantasia do Fornecedor.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Fantasia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fantasia.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Fantasia_LostFocus(sender As Object, e As EventArgs) Handles txt_Fantasia.LostFocus
        Try
            SemFocus(Me, txt_Fantasia)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_CEP_GotFocus(sender As Object, e As EventArgs) Handles txt_CEP.GotFocus
        Try
            ' The extra argument 1 is passed only here and for txt_Cidade. It is the sole
            ' difference from the other fields' ComFocus calls.
            ComFocus(Me, txt_CEP, "Número do CEP.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_CEP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CEP.KeyPress
        ' The character is converted to its Int32 code for Numeros, and the result is converted
        ' back with Convert.ToChar. The returned value must therefore be a valid character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CEP_LostFocus(sender As Object, e As EventArgs) Handles txt_CEP.LostFocus
        Try
            SemFocus(Me, txt_CEP)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the CEP and, once it has eight characters, fills the address fields through
    ''' Get_CEP.
    ''' </summary>
    Private Sub txt_CEP_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_CEP.Validating
        Try
            ' Dashes are removed before the blank test, so a field holding only the mask's dash
            ' still counts as empty.
            If Trim(Replace(txt_CEP.Text, "-", "")) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.")
            Else
                'Verifica se tem alguma modificação
                If txt_CEP.Text = txt_DescCampo Then
                    ' Unchanged text skips the lookup, so Get_CEP runs again only when the CEP has
                    ' been edited.
                    Exit Sub
                End If

                ' Only dashes are removed before measuring. For example, 01310-100 becomes
                ' 01310100, whose 8 characters trigger the lookup, while dots or spaces would
                ' still count toward the length.
                If Len(Replace(txt_CEP.Text, "-", "")) = 8 Then
                    ' CEP keeps the text as typed, dash included. Get_CEP then receives the city,
                    ' district and street controls together with Ds_UF and X_ESTRANGEIRA.
                    CEP = txt_CEP.Text
                    Get_CEP(txt_CEP, txt_Cidade, lbl_Cidade, txt_Bairro, txt_Endereco, Ds_UF, X_ESTRANGEIRA)

                Else
                    If Trim(txt_CEP.Text) = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.")
                    Else
                        ' Any length other than 8 after dash removal, such as a 7-digit entry, is
                        ' reported as invalid.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP Informado é Inválido.")
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Cidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Cidade.GotFocus
        Try
            ComFocus(Me, txt_Cidade, "Código da Cidade do Fornecedor.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Cidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            ' The key code is cast to Integer and compared with Cd_Campo_Pesq, so that one key
            ' opens the city search. The handler reuses btn_Cidade_Click and passes the
            ' KeyEventArgs in place of its EventArgs.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_Cidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Cidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cidade.KeyPress
        ' The city field is the only one here that calls Letras with True as a second argument.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade.LostFocus
        Try
            SemFocus(Me, txt_Cidade)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Endereco_GotFocus(sender As Object, e As EventArgs) Handles txt_Endereco.GotFocus
        Try
            ComFocus(Me, txt_Endereco, "Endereço do Fornecedor.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Endereco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Endereco.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Endereco_LostFocus(sender As Object, e As EventArgs) Handles txt_Endereco.LostFocus
        Try
            SemFocus(Me, txt_Endereco)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Numero_GotFocus(sender As Object, e As EventArgs) Handles txt_Numero.GotFocus
        Try
            ComFocus(Me, txt_Numero, "Número do Endereço do Fornecedor.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Numero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Numero.KeyPress
        ' The address number field is restricted through Numeros, the same way as the CEP and
        ' phone fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Numero_LostFocus(sender As Object, e As EventArgs) Handles txt_Numero.LostFocus
        Try
            SemFocus(Me, txt_Numero)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_CxPostal_GotFocus(sender As Object, e As EventArgs) Handles txt_CxPostal.GotFocus
        Try
            ComFocus(Me, txt_CxPostal, "Número da Caixa Postal.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_CxPostal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CxPostal.KeyPress
        ' The postal-box field uses the Letras filter rather than Numeros.
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_CxPostal_LostFocus(sender As Object, e As EventArgs) Handles txt_CxPostal.LostFocus
        Try
            SemFocus(Me, txt_CxPostal)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Complemento_GotFocus(sender As Object, e As EventArgs) Handles txt_Complemento.GotFocus
        Try
            ComFocus(Me, txt_Complemento, "Complemento do Endereço.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Complemento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Complemento.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Complemento_LostFocus(sender As Object, e As EventArgs) Handles txt_Complemento.LostFocus
        Try
            SemFocus(Me, txt_Complemento)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Bairro_GotFocus(sender As Object, e As EventArgs) Handles txt_Bairro.GotFocus
        Try
            ComFocus(Me, txt_Bairro, "Descrição do Bairro.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Bairro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Bairro.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Bairro_LostFocus(sender As Object, e As EventArgs) Handles txt_Bairro.LostFocus
        Try
            SemFocus(Me, txt_Bairro)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_InscMunicipal_GotFocus(sender As Object, e As EventArgs) Handles txt_InscMunicipal.GotFocus
        Try
            ComFocus(Me, txt_InscMunicipal, "Número da Inscrição Municipal.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_InscMunicipal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_InscMunicipal.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_InscMunicipal_LostFocus(sender As Object, e As EventArgs) Handles txt_InscMunicipal.LostFocus
        Try
            SemFocus(Me, txt_InscMunicipal)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' These handlers are spelled txT_DDD, but the Handles clause binds them to txt_DDD. In Visual
    ''' Basic the binding comes from Handles, not from the method name, so renaming the method has
    ''' no effect on it.
    ''' </summary>
    Private Sub txT_DDD_GotFocus(sender As Object, e As EventArgs) Handles txt_DDD.GotFocus
        Try
            ComFocus(Me, txt_DDD, "Número do DDD do Telefone.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txT_DDD_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DDD.KeyPress
        ' Applies the same numeric round-trip through Numeros as the CEP field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txT_DDD_LostFocus(sender As Object, e As EventArgs) Handles txt_DDD.LostFocus
        Try
            SemFocus(Me, txt_DDD)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Telefone_GotFocus(sender As Object, e As EventArgs) Handles txt_Telefone.GotFocus
        Try
            ComFocus(Me, txt_Telefone, "Número do Telefone de Contato.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Telefone_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Telefone.KeyPress
        ' The telephone, fax and mobile fields each apply this same Numeros filter to every
        ' keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Telefone_LostFocus(sender As Object, e As EventArgs) Handles txt_Telefone.LostFocus
        Try
            SemFocus(Me, txt_Telefone)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Fax_GotFocus(sender As Object, e As EventArgs) Handles txt_Fax.GotFocus
        Try
            ComFocus(Me, txt_Fax, "Número do Fone/Fax de Contato.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Fax_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fax.KeyPress
        ' Applies the Numeros filter, identical to the telephone field above.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Fax_LostFocus(sender As Object, e As EventArgs) Handles txt_Fax.LostFocus
        Try
            SemFocus(Me, txt_Fax)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Celular_GotFocus(sender As Object, e As EventArgs) Handles txt_Celular.GotFocus
        Try
            ComFocus(Me, txt_Celular, "Número do Celular p/ Contato.")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txt_Celular_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Celular.KeyPress
        ' Applies the Numeros filter, the last field in this file to use it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Celular_LostFocus(sender As Object, e As EventArgs) Handles txt_Celular.LostFocus
        Try
            SemFocus(Me, txt_Celular)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

End Class
