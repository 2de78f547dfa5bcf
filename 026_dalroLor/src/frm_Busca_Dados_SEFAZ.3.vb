' Prepares company data held in an entidade object and copies it into one of two customer forms,
' frm_Clientes or frm_Clientes_Simplificado, and also clears this form's own state.
' FormataCamposEntidade changes the entidade in place. It trims selected text fields to fixed
' lengths, drops semicolons and sets letter case by Nr_Formato_Letras, so any later reader of that
' object sees the altered values. The two Popula methods read the same object and write only its
' non-blank fields into controls of the other forms, which they reach by name rather than as
' parameters. The full form receives more fields than the simplified one.
Imports System.Text.RegularExpressions
Imports Microsoft.Web.WebView2.WinForms
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Microsoft.Web.WebView2.Core
Imports System.Drawing.Imaging
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Newtonsoft.Json

Partial Public Class frm_Busca_Dados_SEFAZ
    Inherits Form

    ''' <summary>
    ''' Empties the caller and name strings first, so both are already blank by the time Libera_Form
    ''' runs on this form.
    ''' </summary>
    Private Sub LiberarRecursos()
        frm_Chamou = String.Empty
        frm_Nome = String.Empty

        Libera_Form(Me)
    End Sub
    ''' <summary>
    ''' Mutates the passed entidade in place and returns nothing. Each field is touched only when
    ''' its trimmed value is non-blank, and VB Trim turns Nothing into an empty string, so Nothing
    ''' fields are skipped rather than raising an error. Ds_IE, Cd_Cidade and the activity and
    ''' opening-date fields are never changed here.
    ''' </summary>
    Private Sub FormataCamposEntidade(entidade As entidade)
        ' Nr_Formato_Letras picks the case rule: 0 gives upper case and 1 gives lower case. Values
        ' 2 and 3 leave every field as it is, and any other value does the same because there is
        ' no Case Else.
        Select Case Nr_Formato_Letras
            Case 0
                If Trim(entidade.Ds_Nome) <> "" Then
                    ' Mid cuts to the first 100 characters before semicolons are removed, so the
                    ' result can be shorter than the limit: a 105-character name with one
                    ' semicolon among its first 100 becomes 99 characters. The limits are 100 for
                    ' name and trade name, 60 for street, 50 for complement, 10 for postal code
                    ' and 40 for district.
                    entidade.Ds_Nome = Mid(entidade.Ds_Nome, 1, 100).Replace(";", "").ToUpper
                End If

                If Trim(entidade.Ds_Fantasia) <> "" Then
                    entidade.Ds_Fantasia = Mid(entidade.Ds_Fantasia, 1, 100).Replace(";", "").ToUpper
                End If

                If Trim(entidade.Ds_Endereco) <> "" Then
                    entidade.Ds_Endereco = Mid(entidade.Ds_Endereco, 1, 60).Replace(";", "").ToUpper
                End If

                If Trim(entidade.Ds_Numero) <> "" Then
                    ' Number, city, state and CNPJ get no length limit, only semicolon removal and
                    ' the case change.
                    entidade.Ds_Numero = entidade.Ds_Numero.Replace(";", "").ToUpper
                End If

                If Trim(entidade.Ds_Complemento) <> "" Then
                    entidade.Ds_Complemento = Mid(entidade.Ds_Complemento, 1, 50).Replace(";", "").ToUpper
                End If

                If Trim(entidade.Ds_CEP) <> "" Then
                    entidade.Ds_CEP = Mid(entidade.Ds_CEP, 1, 10).Replace(";", "").ToUpper
                End If

                If Trim(entidade.Ds_Bairro) <> "" Then
                    entidade.Ds_Bairro = Mid(entidade.Ds_Bairro, 1, 40).Replace(";", "").ToUpper
                End If

                If Trim(entidade.Ds_Cidade) <> "" Then
                    entidade.Ds_Cidade = entidade.Ds_Cidade.Replace(";", "").ToUpper
                End If

                If Trim(entidade.Ds_UF) <> "" Then
                    entidade.Ds_UF = entidade.Ds_UF.Replace(";", "").ToUpper
                End If

                If Trim(entidade.Ds_CNPJ) <> "" Then
                    entidade.Ds_CNPJ = entidade.Ds_CNPJ.Replace(";", "").ToUpper
                End If
            Case 1
                If Trim(entidade.Ds_Nome) <> "" Then
                    ' Same field set and limits as case 0, with lower case instead; the two
                    ' branches must be kept in step if a limit changes.
                    entidade.Ds_Nome = Mid(entidade.Ds_Nome, 1, 100).Replace(";", "").ToLower
                End If

                If Trim(entidade.Ds_Fantasia) <> "" Then
                    entidade.Ds_Fantasia = Mid(entidade.Ds_Fantasia, 1, 100).Replace(";", "").ToLower
                End If

                If Trim(entidade.Ds_Endereco) <> "" Then
                    entidade.Ds_Endereco = Mid(entidade.Ds_Endereco, 1, 60).Replace(";", "").ToLower
                End If

                If Trim(entidade.Ds_Numero) <> "" Then
                    entidade.Ds_Numero = entidade.Ds_Numero.Replace(";", "").ToLower
                End If

                If Trim(entidade.Ds_Complemento) <> "" Then
                    entidade.Ds_Complemento = Mid(entidade.Ds_Complemento, 1, 50).Replace(";", "").ToLower
                End If

                If Trim(entidade.Ds_CEP) <> "" Then
                    entidade.Ds_CEP = Mid(entidade.Ds_CEP, 1, 10).Replace(";", "").ToLower
                End If

                If Trim(entidade.Ds_Bairro) <> "" Then
                    entidade.Ds_Bairro = Mid(entidade.Ds_Bairro, 1, 40).Replace(";", "").ToLower
                End If

                If Trim(entidade.Ds_Cidade) <> "" Then
                    entidade.Ds_Cidade = entidade.Ds_Cidade.Replace(";", "").ToLower
                End If

                If Trim(entidade.Ds_UF) <> "" Then
                    entidade.Ds_UF = entidade.Ds_UF.Replace(";", "").ToLower
                End If

                If Trim(entidade.Ds_CNPJ) <> "" Then
                    entidade.Ds_CNPJ = entidade.Ds_CNPJ.Replace(";", "").ToLower
                End If
            Case 2
            ' Empty branches, so formats 2 and 3 keep the text exactly as received, including any
            ' semicolons and overlong values.
            Case 3

        End Select

    End Sub
    ''' <summary>
    ''' Writes into the frm_Clientes instance. A blank source field leaves the control's current
    ''' text untouched, so this fills in data rather than resetting the form. Free-text fields pass
    ''' through the regex " +" to collapse runs of spaces and then through Trim: "  RUA  DAS
    ''' FLORES " becomes "RUA DAS FLORES". Tabs are not collapsed, since the pattern matches spaces
    ''' only.
    ''' </summary>
    Private Sub PopulaFormularioCliente(entidade As entidade)
        If Trim(entidade.Ds_Nome) <> "" Then
            frm_Clientes.txt_Entidade.Text = Trim(Regex.Replace(entidade.Ds_Nome, " +", " "))
        End If

        If Trim(entidade.Ds_Fantasia) <> "" Then
            frm_Clientes.txt_Fantasia.Text = Trim(Regex.Replace(entidade.Ds_Fantasia, " +", " "))
        End If

        If Trim(entidade.Ds_CNPJ) <> "" Then
            frm_Clientes.txt_NrCNPJ.Text = Trim(Regex.Replace(entidade.Ds_CNPJ, " +", " "))
        End If

        If Trim(entidade.Ds_IE) <> "" Then
            frm_Clientes.txt_IE.Text = Trim(Regex.Replace(entidade.Ds_IE, " +", " "))
        End If

        If Trim(entidade.Ds_Endereco) <> "" Then
            frm_Clientes.txt_Endereco.Text = Trim(Regex.Replace(entidade.Ds_Endereco, " +", " "))
        End If

        If Trim(entidade.Ds_Numero) <> "" Then
            frm_Clientes.txt_Numero.Text = Trim(Regex.Replace(entidade.Ds_Numero, " +", " "))
        End If

        If Trim(entidade.Ds_Complemento) <> "" Then
            frm_Clientes.txt_Complemento.Text = Trim(Regex.Replace(entidade.Ds_Complemento, " +", " "))
        End If

        If Trim(entidade.Ds_CEP) <> "" Then
            frm_Clientes.txt_CEP.Text = Trim(Regex.Replace(entidade.Ds_CEP, " +", " "))
        End If

        If Trim(entidade.Ds_Bairro) <> "" Then
            frm_Clientes.txt_Bairro.Text = Trim(Regex.Replace(entidade.Ds_Bairro, " +", " "))
        End If

        ' Codes, activity and opening date are copied verbatim, without space collapsing.
        If Trim(entidade.Cd_Cidade) <> "" Then
            frm_Clientes.txt_Cidade.Text = entidade.Cd_Cidade
        End If

        ' The city label must be set before the state is appended. If the city is blank, the label
        ' keeps its old text.
        If Trim(entidade.Ds_Cidade) <> "" Then
            frm_Clientes.lbl_Cidade.Text = entidade.Ds_Cidade
        End If

        If Trim(entidade.Ds_Cidade) <> "" AndAlso Trim(entidade.Ds_UF) <> "" Then
            frm_Clientes.lbl_Cidade.Text += "/" + entidade.Ds_UF
        End If

        If Trim(entidade.Cd_Atividade_Federal) <> "" Then
            frm_Clientes.txt_Atividade.Text = entidade.Cd_Atividade_Federal
        End If

        If Trim(entidade.Ds_Atividade_Federal) <> "" Then
            frm_Clientes.lbl_Atividade.Text = entidade.Ds_Atividade_Federal
        End If

        If Trim(entidade.Dt_Abertura) <> "" Then
            frm_Clientes.txt_DtAbertura.Text = entidade.Dt_Abertura
        End If

        If Trim(entidade.Ds_IE) <> "" Then
            frm_Clientes.txt_IE.Text = Trim(Regex.Replace(entidade.Ds_IE, " +", " "))
        End If

        ' Assigned without a blank check, unlike the text fields, so it always replaces the form's
        ' previous flag.
        frm_Clientes.X_ESTRANGEIRA = entidade.X_Estrangeira

        ' Provider_Erro is called with an empty message for each listed control. txt_CEP,
        ' txt_Atividade and txt_DtAbertura also receive data here but are not in this list.
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_Fantasia, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_Endereco, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_Numero, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_Complemento, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_Bairro, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes.txt_IE, "", ErrorIconAlignment.MiddleLeft)
    End Sub
    ''' <summary>
    ''' Mirrors PopulaFormularioCliente for frm_Clientes_Simplificado with fewer fields: complement,
    ''' activity, opening date and the X_Estrangeira flag are not copied. The same non-blank guard
    ''' and space collapsing apply.
    ''' </summary>
    Private Sub PopulaFormularioClienteSimplificado(entidade As entidade)
        If Trim(entidade.Ds_Nome) <> "" Then
            frm_Clientes_Simplificado.txt_Entidade.Text = Trim(Regex.Replace(entidade.Ds_Nome, " +", " "))
        End If

        If Trim(entidade.Ds_Fantasia) <> "" Then
            frm_Clientes_Simplificado.txt_Fantasia.Text = Trim(Regex.Replace(entidade.Ds_Fantasia, " +", " "))
        End If

        If Trim(entidade.Ds_CNPJ) <> "" Then
            frm_Clientes_Simplificado.txt_NrCNPJ.Text = Trim(Regex.Replace(entidade.Ds_CNPJ, " +", " "))
        End If

        If Trim(entidade.Ds_IE) <> "" Then
            frm_Clientes_Simplificado.txt_IE.Text = Trim(Regex.Replace(entidade.Ds_IE, " +", " "))
        End If

        If Trim(entidade.Ds_Endereco) <> "" Then
            frm_Clientes_Simplificado.txt_Endereco.Text = Trim(Regex.Replace(entidade.Ds_Endereco, " +", " "))
        End If

        If Trim(entidade.Ds_Numero) <> "" Then
            frm_Clientes_Simplificado.txt_Numero.Text = Trim(Regex.Replace(entidade.Ds_Numero, " +", " "))
        End If

        If Trim(entidade.Ds_CEP) <> "" Then
            frm_Clientes_Simplificado.txt_CEP.Text = Trim(Regex.Replace(entidade.Ds_CEP, " +", " "))
        End If

        If Trim(entidade.Ds_Bairro) <> "" Then
            frm_Clientes_Simplificado.txt_Bairro.Text = Trim(Regex.Replace(entidade.Ds_Bairro, " +", " "))
        End If

        If Trim(entidade.Cd_Cidade) <> "" Then
            frm_Clientes_Simplificado.txt_Cidade.Text = entidade.Cd_Cidade
        End If

        If Trim(entidade.Ds_Cidade) <> "" Then
            frm_Clientes_Simplificado.lbl_Cidade.Text = entidade.Ds_Cidade
        End If

        ' Given Ds_Cidade "CURITIBA" and Ds_UF "PR", the label reads "CURITIBA/PR". As in the full
        ' form, a blank city leaves the label's old text and adds no state.
        If Trim(entidade.Ds_Cidade) <> "" AndAlso Trim(entidade.Ds_UF) <> "" Then
            frm_Clientes_Simplificado.lbl_Cidade.Text += "/" + entidade.Ds_UF
        End If

        If Trim(entidade.Ds_IE) <> "" Then
            frm_Clientes_Simplificado.txt_IE.Text = Trim(Regex.Replace(entidade.Ds_IE, " +", " "))
        End If

        ' Same empty-message calls as in the full form, without txt_Complemento. txt_CEP is also
        ' left out even though it receives data above.
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes_Simplificado.txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes_Simplificado.txt_Fantasia, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes_Simplificado.txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)

        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes_Simplificado.txt_Endereco, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes_Simplificado.txt_Numero, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes_Simplificado.txt_Bairro, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes_Simplificado.txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, frm_Clientes_Simplificado.txt_IE, "", ErrorIconAlignment.MiddleLeft)
    End Sub

End Class
