' Field handlers of the employee form. Each text box pairs a GotFocus call to ComFocus with a
' LostFocus call to SemFocus, and most also get a KeyPress filter. The branch, city and phone
' fields also get a Validating handler that either looks the code up or reformats the text. These
' handlers report through Provider_Erro on frm_Principal.ErrorProvider and set e.Cancel only when
' a code is not found or a phone number is too short, so focus can still leave a field that is
' empty. The branch and city searches open through Centra_Pesquisa after frm_Nome is set to this
' form's name.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Funcionario
    Inherits System.Windows.Forms.Form

#Region "Filial"
    ''' <summary>
    ''' Shared with txt_Filial_KeyDown, which calls this handler directly when the search key is
    ''' pressed in the field.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Cd_Campo_Pesq holds the key code that opens the branch search. Any other key falls
            ' through to the normal text box handling.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The typed character is replaced by whatever Numeros returns for its character code. That
        ' value goes through Convert.ToInt32 and back to a Char.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub
    ''' <summary>As the salesman screen's branch field: the branch must belong to the current company.</summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' An empty branch shows the error but does not cancel, so the user can still move on.
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Text equal to txt_DescCampo is left alone, without a lookup or any change to the
            ' error.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                ' Both the branch and the company go in as parameters, so a branch code found only
                ' under another company reads as not found. A numeric text too large for Long
                ' makes CLng throw, and the exception ends in Trata_Erros.
                Dim Rst As Recordset = Executar_Consulta("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE (CD_FILIAL = ?) AND (CD_EMPRESA = ?)", CLng(txt_Filial.Text), CLng(Codigo_Empresa))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the field until a branch of the current company is
                    ' typed.
                    e.Cancel = True
                Else
                    ' Appending "" turns a NULL DS_FILIAL into an empty label instead of raising
                    ' an error.
                    lbl_Filial.Text = Rst.Fields("DS_FILIAL").Value & ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                frm_Principal.st_Status.Text = "Pronto."
            Else
                ' Non-numeric text clears the branch name and shows the error, but does not cancel
                ' the validation.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>As the salesman screen's city field: a code is looked up, a name opens the city search with it.</summary>
    Private Sub txt_Cidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cidade.Validating
        Try
            If txt_Cidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Cidade.Text) Then
                ' The label reads "name/UF". For example, DS_CIDADE "CAMPINAS" with DS_UF "SP"
                ' shows "CAMPINAS/SP".
                Dim Rst As Recordset = Executar_Consulta("SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE (CD_CIDADE = ?)", CLng(txt_Cidade.Text))
                If Rst.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Cidade.Text = Rst.Fields("DS_CIDADE").Value & "/" & Rst.Fields("DS_UF").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                    ' A city that is found also clears any error left on txt_CEP.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                ' A name is passed to the city search as its starting text through valorPesquisar.
                If txt_Cidade.Text <> "" Then
                    Variaveis.frm_Nome = Me.Name
                    frm_PesqCidade.valorPesquisar = txt_Cidade.Text
                    Centra_Pesquisa(frm_PesqCidade, "frm_Funcionario", False, False)
                End If
                ' Tested again because the city search can write the chosen code into txt_Cidade.
                ' If the field still holds no code, the field and label are cleared and flagged,
                ' without cancelling.
                If Not IsNumeric(txt_Cidade.Text) Then
                    txt_Cidade.Text = ""
                    lbl_Cidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código do Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Runs after every outcome except the txt_DescCampo early exit and an exception.
            ValidarBotaoBuscarCep()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Eight digits read 1234-5678, eleven 1234-5678901, fewer than eight are refused, as on the salesman screen.</summary>
    Private Sub txt_Telefone_Validating(sender As Object, e As CancelEventArgs) Handles txt_Telefone.Validating
        Try
            If txt_Telefone.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Len(txt_Telefone.Text) > 0 Then
                ' Hyphens are removed before the length test, so an already formatted "1234-5678"
                ' gives 8 characters and comes back unchanged. Len counts every remaining
                ' character, not only digits.
                txt_Telefone.Text = Replace(txt_Telefone.Text, "-", "")
                ' "1234-56" becomes "123456", which is 6 characters, so it is refused and the text
                ' stays without its hyphen.
                If Len(txt_Telefone.Text) < 8 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "Nr. de Telefone Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Mid from position 5 takes the rest of the text, so only one hyphen is ever
                    ' inserted, after the fourth character.
                    txt_Telefone.Text = Mid(txt_Telefone.Text, 1, 4) & "-" & Mid(txt_Telefone.Text, 5)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrMatricula_GotFocus(sender As Object, e As EventArgs) Handles txt_NrMatricula.GotFocus
        ComFocus(Me, txt_NrMatricula, "Número da Matrícula.", 0)
    End Sub

    Private Sub txt_DtAniversario_GotFocus(sender As Object, e As EventArgs) Handles txt_DtAniversario.GotFocus
        ComFocus(Me, txt_DtAniversario, "Data de Aniversário.", 0)
    End Sub
    ''' <summary>
    ''' Each typed character is replaced by Letras(e.KeyChar, False). The birthday, profession, RG,
    ''' issuing body and RG state fields all use this same filter.
    ''' </summary>
    Private Sub txt_DtAniversario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtAniversario.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_DtAniversario_LostFocus(sender As Object, e As EventArgs) Handles txt_DtAniversario.LostFocus
        SemFocus(Me, txt_DtAniversario, 1)
    End Sub

    Private Sub txt_Profissao_GotFocus(sender As Object, e As EventArgs) Handles txt_Profissao.GotFocus
        ComFocus(Me, txt_Profissao, "Descrição da Profissão.", 0)
    End Sub
    Private Sub txt_Profissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Profissao.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Profissao_LostFocus(sender As Object, e As EventArgs) Handles txt_Profissao.LostFocus
        SemFocus(Me, txt_Profissao, 1)
    End Sub

    Private Sub txt_RG_GotFocus(sender As Object, e As EventArgs) Handles txt_RG.GotFocus
        ComFocus(Me, txt_RG, "Número do Documento de Identidade - RG.", 0)
    End Sub
    Private Sub txt_RG_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_RG.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_RG_LostFocus(sender As Object, e As EventArgs) Handles txt_RG.LostFocus
        SemFocus(Me, txt_RG, 1)
    End Sub

    Private Sub txt_RG_Orgao_Expedidor_GotFocus(sender As Object, e As EventArgs) Handles txt_RG_Orgao_Expedidor.GotFocus
        ComFocus(Me, txt_RG_Orgao_Expedidor, "Órgão Expedidor - RG.", 0)
    End Sub
    Private Sub txt_RG_Orgao_Expedidor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_RG_Orgao_Expedidor.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_RG_Orgao_Expedidor_LostFocus(sender As Object, e As EventArgs) Handles txt_RG_Orgao_Expedidor.LostFocus
        SemFocus(Me, txt_RG_Orgao_Expedidor, 1)
    End Sub

    Private Sub txt_RG_UF_GotFocus(sender As Object, e As EventArgs) Handles txt_RG_UF.GotFocus
        ComFocus(Me, txt_RG_UF, "UF de Emissão - RG.", 0)
    End Sub
    Private Sub txt_RG_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_RG_UF.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_RG_UF_LostFocus(sender As Object, e As EventArgs) Handles txt_RG_UF.LostFocus
        SemFocus(Me, txt_RG_UF, 1)
    End Sub

End Class
