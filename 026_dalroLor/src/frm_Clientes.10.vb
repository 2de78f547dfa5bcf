' Event handlers for the client registration form. Each input box has a focus pair (ComFocus on
' enter, SemFocus on leave), a KeyPress filter and usually a Validating check that reports through
' the shared frm_Principal.ErrorProvider. The toolbar buttons run no logic of their own: they
' replay a key through SendKeys, so a button and its keyboard shortcut follow the same path. CEP
' validation hands lbl_Cidade to Get_CEP. Both state-registration checks read the region code from
' that label, so they can only succeed once the label holds a "/"-separated value.
Imports System.ComponentModel
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resizes a group box to fit its visible children, treating them as if stacked vertically, and
    ''' adds 25 for the frame and caption. For example, two visible 20-pixel controls and one hidden
    ''' control give 20 + 20 + 25 = 65. If no child is visible, the box is hidden and its height is
    ''' left as it was.
    ''' </summary>
    Private Sub AjustaGroupBox(ByRef grpBox As GroupBox)
        ' --------------------------------------------------
        '  AJUSTA O HEIGHT DE UM GROUP BOX
        ' --------------------------------------------------

        Dim nAlt As Integer = 0

        For Each ctlControls As Control In grpBox.Controls
            ' Hidden children are skipped so that their space is not reserved.
            If ctlControls.Visible Then
                nAlt += ctlControls.Height
            End If
        Next

        ' A total of zero also covers a box with no children at all, so an empty box is hidden
        ' rather than shrunk to the 25-pixel frame.
        If nAlt > 0 Then
            grpBox.Height = nAlt + 25
        Else
            grpBox.Visible = False
        End If
    End Sub

    Private Sub txt_IE_GotFocus(sender As Object, e As EventArgs) Handles txt_IE.GotFocus
        ' The hint text shown while the field has focus is passed here; SemFocus in LostFocus is
        ' the matching call.
        ComFocus(Me, txt_IE, "Inscrição Estadual.", 0)
    End Sub

    Private Sub txt_IE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_IE.KeyPress
        ' The typed character is replaced by whatever Letras returns, so Letras can rewrite or
        ' suppress the key before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_IE_LostFocus(sender As Object, e As EventArgs) Handles txt_IE.LostFocus
        SemFocus(Me, txt_IE, 1)
    End Sub

    ''' <summary>
    ''' Validates the state registration against the region code taken from the city label, then
    ''' shows it masked. Any message returned by CheckIE becomes the error text, and an empty return
    ''' counts as valid.
    ''' </summary>
    Private Sub txt_IE_Validating(sender As Object, e As CancelEventArgs) Handles txt_IE.Validating
        Try
            ' Without a city there is no region code to check against, so only the error is set
            ' and the field text is left untouched.
            If lbl_Cidade.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "Cidade não informada impossível válidar Inscrição Estadual.", ErrorIconAlignment.MiddleLeft)
            Else

                Dim Cidade() As String
                ' The label is expected in a "Name/Code" form, and Cidade(1) is the part after the
                ' slash. For "X / AB", Trim(Cidade(1)) is "AB". A label without a slash makes
                ' Cidade(1) throw, which lands in the Catch below.
                Cidade = Split(lbl_Cidade.Text, "/")

                If Trim(txt_IE.Text) = "" Then
                    ' A blank field is turned into the literal "ISENTO" before checking, so an
                    ' empty entry is validated as that word.
                    txt_IE.Text = "ISENTO"
                End If

                Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(Cidade(1))), ErrorIconAlignment.MiddleLeft)

                ' The error provider is read back to learn whether CheckIE returned a message. A
                ' non-empty error means invalid.
                If Not frm_Principal.ErrorProvider.GetError(txt_IE) = "" Then
                    ' CheckIE is called a second time so the message can be repeated with the
                    ' entered value appended after " - ".
                    Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(Cidade(1))) & " - " & txt_IE.Text, ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "", ErrorIconAlignment.MiddleLeft)
                    ' The mask is applied only after a successful check, so invalid text stays
                    ' exactly as typed.
                    txt_IE.Text = Mascara_IE(Trim(Cidade(1)), txt_IE.Text)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_IEProdutor_Rural_GotFocus(sender As Object, e As EventArgs) Handles txt_IEProdutor_Rural.GotFocus
        ComFocus(Me, txt_IEProdutor_Rural, "Inscrição Estadual.", 0)
    End Sub

    Private Sub txt_IEProdutor_Rural_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_IEProdutor_Rural.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_IEProdutor_Rural_LostFocus(sender As Object, e As EventArgs) Handles txt_IEProdutor_Rural.LostFocus
        SemFocus(Me, txt_IEProdutor_Rural, 1)
    End Sub

    ''' <summary>
    ''' Same flow as txt_IE_Validating, applied to the rural producer registration box, with the
    ''' same dependence on the "/" in lbl_Cidade.
    ''' </summary>
    Private Sub txt_IEProdutor_Rural_Validating(sender As Object, e As CancelEventArgs) Handles txt_IEProdutor_Rural.Validating
        Try
            If lbl_Cidade.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_IEProdutor_Rural, "Cidade não Informada Impossível válidar Inscrição Estadual.", ErrorIconAlignment.MiddleLeft)
            Else

                Dim Cidade() As String
                Cidade = Split(lbl_Cidade.Text, "/")

                If Trim(txt_IEProdutor_Rural.Text) = "" Then
                    txt_IEProdutor_Rural.Text = "ISENTO"
                End If

                Provider_Erro(frm_Principal.ErrorProvider, txt_IEProdutor_Rural, CheckIE(txt_IEProdutor_Rural.Text, Trim(Cidade(1))), ErrorIconAlignment.MiddleLeft)

                If Not frm_Principal.ErrorProvider.GetError(txt_IEProdutor_Rural) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_IEProdutor_Rural, CheckIE(txt_IEProdutor_Rural.Text, Trim(Cidade(1))) & " - " & txt_IEProdutor_Rural.Text, ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_IEProdutor_Rural, "", ErrorIconAlignment.MiddleLeft)
                    txt_IEProdutor_Rural.Text = Mascara_IE(Trim(Cidade(1)), txt_IEProdutor_Rural.Text)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ' Com esta Procedure posso Chamar uma outra Procedure no Menu Principal
        Try
            ' The key name returned for Cd_Novo is wrapped in braces, the SendKeys syntax for a
            ' named key. The key then goes through the form's normal keyboard handling, the same
            ' path as pressing the shortcut directly.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        ' Com esta Procedure posso Chamar uma outra Procedure no Menu Principal
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        ' Com esta Procedure posso Chamar uma outra Procedure no Menu Principal
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ' Com esta Procedure posso Chamar uma outra Procedure no Menu Principal
        Try

            ' The form name is stored before the key is sent, so the search routine the key
            ' triggers can tell which form asked for it.
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        ' Com esta Procedure posso Chamar uma outra Procedure no Menu Principal
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        ' Com esta Procedure posso Chamar uma outra Procedure no Menu Principal
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        '------------------------------------------
        ' FECHA A TELA --> Mantenha sempre esta ROTINA
        '------------------------------------------
        Try
            ' Closing goes through the same key path as every other button instead of calling
            ' Close here.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the global frm_Nome to decide how the form was opened. Any value not listed in the
    ''' Select Case leaves every button enabled and loads nothing.
    ''' </summary>
    Private Sub frm_Clientes_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            '-----------------------------------------
            ' Estou verificando quem está chamando a tela.
            '-----------------------------------------
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' The caller's name is copied into frm_Detalhamento before any lookup.
                    frm_Detalhamento = frm_Chamou
                    ' A code of zero or less means nothing was preselected, so the form stays
                    ' empty for a new entry.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        ' Exit Sub after Localizar skips the rest of the handler once the record
                        ' is loaded.
                        Exit Sub
                    End If

                Case "frm_CTE" ' Tela de CT-e - Cadastro do Emitente não deve permitir IMPORTAR XML ou CONTA A RECEBER. Só pode ser por menu de Fiscal / Servico / CTe.
                    btn_Contas.Enabled = False
                    btn_Historico.Enabled = False
                    btn_Gerar_Contas_Clientes.Enabled = False
                    btn_Mascara_IE.Enabled = False
                    btn_Importar_Doc.Enabled = False
                    btn_Detalhamento.Enabled = False
                    btn_Agenda.Enabled = False
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCNPJ_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCNPJ.GotFocus
        ComFocus(Me, txt_NrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub

    Private Sub txt_NrCNPJ_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCNPJ.LostFocus
        SemFocus(Me, txt_NrCNPJ, 1)
    End Sub

    ''' <summary>
    ''' Strips punctuation from the document number and picks CPF or CNPJ by digit count: 11 digits
    ''' means CPF, 14 means CNPJ, and any other length is an error. A valid number is re-masked and
    ''' checked for duplicates. The person and spouse group boxes are enabled or disabled based on
    ''' the length alone.
    ''' </summary>
    Private Sub txt_NrCNPJ_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCNPJ.Validating

        Try
            '-------------------------------------------
            ' Valida CNPJ/CPF
            '-------------------------------------------
            If Trim(txt_NrCNPJ.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ / CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                ' An empty field stops here, so the duplicate check and the group-box toggling do
                ' not run.
                Exit Sub
            End If

            ' When the box holds txt_DescCampo rather than user input, validation is skipped.
            If txt_NrCNPJ.Text = txt_DescCampo Then Exit Sub

            ' The punctuation is removed in place, so an input that fails the checks below stays
            ' on screen without separators.
            txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, ".", "")
            txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "/", "")
            txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "-", "")

            ' Spaces are not removed, so a number typed with spaces fails this length test.
            If Not Len(txt_NrCNPJ.Text) = 14 And Not Len(txt_NrCNPJ.Text) = 11 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
            ElseIf Len(txt_NrCNPJ.Text) = 11 Then


                If CPF_Valido(txt_NrCNPJ.Text) = True Then

                    ' For example, "12345678901" becomes "123.456.789-01".
                    txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 3) & "." &
                                         Mid(txt_NrCNPJ.Text, 4, 3) & "." &
                                         Mid(txt_NrCNPJ.Text, 7, 3) & "-" &
                                         Mid(txt_NrCNPJ.Text, 10, 2)

                    ' The duplicate check runs after masking, so it sees the formatted text.
                    Verifica_CNPJ_CPF_Duplicado()

                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If

                ' These boxes are enabled for any 11-digit entry, even one whose CPF check failed.
                ' Lengths other than 11 and 14 leave both boxes as they were.
                grb5PessoaFisica.Enabled = True
                grb6Conjuge.Enabled = True

            ElseIf Len(txt_NrCNPJ.Text) = 14 Then

                If UtilitarioTexto.CnpjValido(txt_NrCNPJ.Text) = True Then

                    ' For example, "12345678000195" becomes "12.345.678/0001-95".
                    txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 2) & "." &
                                         Mid(txt_NrCNPJ.Text, 3, 3) & "." &
                                         Mid(txt_NrCNPJ.Text, 6, 3) & "/" &
                                         Mid(txt_NrCNPJ.Text, 9, 4) & "-" &
                                         Mid(txt_NrCNPJ.Text, 13, 2)

                    Verifica_CNPJ_CPF_Duplicado()

                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                End If

                grb5PessoaFisica.Enabled = False
                grb6Conjuge.Enabled = False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        Try
            ComFocus(Me, txt_Entidade, "Razão Social do Cliente.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        Try
            SemFocus(Me, txt_Entidade, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' A name made only of spaces counts as missing.
            If Trim(txt_Entidade.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nome do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                ' The trade name defaults to the company name only when it is completely empty.
                ' Text already typed there is never overwritten.
                If txt_Fantasia.Text = "" Then
                    txt_Fantasia.Text = txt_Entidade.Text
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Fantasia_GotFocus(sender As Object, e As EventArgs) Handles txt_Fantasia.GotFocus
        ComFocus(Me, txt_Fantasia, "Nome Fantasia do Cliente.", 0)
    End Sub

    Private Sub txt_Fantasia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fantasia.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Fantasia_LostFocus(sender As Object, e As EventArgs) Handles txt_Fantasia.LostFocus
        SemFocus(Me, txt_Fantasia, 1)
    End Sub

    Private Sub txt_CEP_GotFocus(sender As Object, e As EventArgs) Handles txt_CEP.GotFocus
        ComFocus(Me, txt_CEP, "Número do CEP.", 1)
    End Sub

    Private Sub txt_CEP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CEP.KeyPress
        ' The character goes through its integer code because Numeros works on key codes. The
        ' returned code is turned back into the character that is kept.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CEP_LostFocus(sender As Object, e As EventArgs) Handles txt_CEP.LostFocus
        SemFocus(Me, txt_CEP, 1)
    End Sub

    Private Sub txt_CEP_Validating(sender As Object, e As CancelEventArgs) Handles txt_CEP.Validating
        Try
            ' The dash is removed before testing, so a mask holding only "-" still counts as
            ' empty.
            If Trim(Replace(txt_CEP.Text, "-", "")) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' When the box holds txt_DescCampo instead of user input, the lookup is skipped.
            If txt_CEP.Text = txt_DescCampo Then Exit Sub

            ' Only exactly eight digits after removing the dash trigger a lookup. The raw text,
            ' dash included, is stored in the global CEP before Get_CEP fills the address boxes
            ' and lbl_Cidade.
            If Len(Replace(txt_CEP.Text, "-", "")) = 8 Then
                CEP = txt_CEP.Text
                Get_CEP(txt_CEP, txt_Cidade, lbl_Cidade, txt_Bairro, txt_Endereco, Ds_UF, X_ESTRANGEIRA, True)

            ElseIf Trim(txt_CEP.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Any length other than eight, for example seven digits, is reported as invalid,
                ' and no lookup is made.
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Cidade.GotFocus
        ComFocus(Me, txt_Cidade, "Código da Cidade do Cliente.", 1)
    End Sub

    Private Sub txt_Cidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            ' Pressing the key defined in Cd_Campo_Pesq opens the same city search as clicking the
            ' city button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cidade.KeyPress
        ' Here Letras is called with True, while the name and state-registration boxes pass False,
        ' so this box gets a different filter from the others.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade.LostFocus
        SemFocus(Me, txt_Cidade, 1)
    End Sub

End Class
