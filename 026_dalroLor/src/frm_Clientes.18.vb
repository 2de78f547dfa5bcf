' Handles entry, keystroke filtering and validation for the work, home phone, income, spouse and
' registration fields of the client form. Most boxes follow one cycle: GotFocus calls ComFocus
' with a description, KeyPress swaps the typed character for what Numeros, NumerosD or Letras
' return, LostFocus calls SemFocus, and Validating checks the finished text. Dates go to
' Format_Data, eight-digit CEPs go to Get_CEP, phone numbers are regrouped around a hyphen, and
' money boxes call Formata_Campos. Error marks go through Provider_Erro on
' frm_Principal.ErrorProvider, and any exception is passed to Trata_Erros with the handler name
' and the form name.
Imports System.Data.OleDb
Imports System.Data.Common
Imports dalroLor.TextChangeDB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities


Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Trim makes whitespace-only text count as empty. Only non-empty text goes to Format_Data,
    ''' which receives both the box and its text; a False result sets e.Cancel, so focus stays in
    ''' the box until the date is accepted.
    ''' </summary>
    Private Sub txt_DtAdmissao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtAdmissao.Validating
        Try
            If Trim(txt_DtAdmissao.Text) <> "" Then
                If Format_Data(txt_DtAdmissao, txt_DtAdmissao.Text) = False Then
                    e.Cancel = True
                End If
            Else
                ' A blank date is allowed through. Provider_Erro gets no message text, unlike the
                ' CEP and phone branches that pass one, and e.Cancel stays False.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtAdmissao)
            End If
        Catch ex As Exception
            ' The report joins the exception message, a new line, the label and the current method
            ' name read by reflection, so every handler's report names itself without a hard-coded
            ' string; Me.Name adds the form.
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_RG_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RG_DtEmissao.GotFocus
        ' The description passed here is the only thing that differs between the GotFocus
        ' handlers; the LostFocus partner hands the same box to SemFocus.
        Call ComFocus(Me, txt_RG_DtEmissao, "Data de Emissão - RG.")
    End Sub
    Private Sub txt_RG_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RG_DtEmissao.LostFocus
        Call SemFocus(Me, txt_RG_DtEmissao)
    End Sub
    Private Sub txt_RG_DtEmissao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_RG_DtEmissao.KeyPress
        ' AscW turns the key into its code, Numeros returns a code, and ChrW turns that back into
        ' a character. Whatever Numeros returns replaces the pressed key, so the whole
        ' digit-filtering rule lives in Numeros.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same rule as the admission date: text that Format_Data rejects keeps focus here, while blank
    ''' text does not.
    ''' </summary>
    Private Sub txt_RG_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_RG_DtEmissao.Validating
        Try
            If Trim(txt_RG_DtEmissao.Text) <> "" Then
                If Format_Data(txt_RG_DtEmissao, txt_RG_DtEmissao.Text) = False Then
                    e.Cancel = True
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_RG_DtEmissao)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Endereco_Trabalho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco_Trabalho.GotFocus
        Call ComFocus(Me, txt_Endereco_Trabalho, "Endereço do Trabalho.")
    End Sub
    Private Sub txt_Endereco_Trabalho_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Endereco_Trabalho.KeyPress
        ' Letras takes and returns the Char itself, with no AscW/ChrW round trip as the numeric
        ' filters use.
        e.KeyChar = Letras(e.KeyChar)
    End Sub
    Private Sub txt_Endereco_Trabalho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco_Trabalho.LostFocus
        Call SemFocus(Me, txt_Endereco_Trabalho)
    End Sub

    Private Sub txt_Complemento_Trabalho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Complemento_Trabalho.GotFocus
        Call ComFocus(Me, txt_Complemento_Trabalho, "Complemento do Endereço de Trabalho.")
    End Sub
    Private Sub txt_Complemento_Trabalho_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Complemento_Trabalho.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub
    Private Sub txt_Complemento_Trabalho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Complemento_Trabalho.LostFocus
        Call SemFocus(Me, txt_Complemento_Trabalho)
    End Sub

    Private Sub txt_Bairro_Trabalho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bairro_Trabalho.GotFocus
        Call ComFocus(Me, txt_Bairro_Trabalho, "Bairro de Trabalho.")
    End Sub
    Private Sub txt_Bairro_Trabalho_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bairro_Trabalho.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub
    Private Sub txt_Bairro_Trabalho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bairro_Trabalho.LostFocus
        Call SemFocus(Me, txt_Bairro_Trabalho)
    End Sub

    Private Sub txt_CEP_Trabalho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CEP_Trabalho.GotFocus
        ' ComFocus gets an extra argument 1 here. In this file that happens only for the two CEP
        ' boxes and the spouse work city-code box.
        Call ComFocus(Me, txt_CEP_Trabalho, "Número do CEP de Trabalho.", 1)
    End Sub
    Private Sub txt_CEP_Trabalho_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CEP_Trabalho.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_CEP_Trabalho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CEP_Trabalho.LostFocus
        Call SemFocus(Me, txt_CEP_Trabalho)
    End Sub
    Private Sub txt_CEP_Trabalho_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CEP_Trabalho.Validating
        Try

            ' Text equal to txt_DescCampo skips every check below. While the box holds that text,
            ' no lookup runs and Provider_Erro is not called.
            If txt_CEP_Trabalho.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Hyphens are stripped only for the length test. For example, "12345-678" becomes
            ' "12345678", which has eight characters, so it passes; the text that is stored and
            ' sent to Get_CEP keeps its hyphen.
            If Len(Replace(txt_CEP_Trabalho.Text, "-", "")) = 8 Then

                ' CEP_Trabalho keeps the last CEP that passed the length test. It is set before
                ' Get_CEP runs, so it holds the new value even if the lookup throws.
                CEP_Trabalho = txt_CEP_Trabalho.Text
                ' Get_CEP receives the CEP box, then the city box, city label, district box and
                ' street box, and Ds_UF_Trabalho. That last value is not declared in this method,
                ' unlike the spouse handler's local Ds_UF.
                Call Get_CEP(txt_CEP_Trabalho, txt_Cidade_Trabalho, lbl_Cidade_Trabalho, txt_Bairro_Trabalho, txt_Endereco_Trabalho, Ds_UF_Trabalho)

            ElseIf Trim(txt_CEP_Trabalho.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho)
            Else
                ' A CEP of the wrong length gets a message, but e.Cancel is never set. Unlike a
                ' short phone number, the user can still move on.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho, "Número do CEP Informado é Inválido.")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DDD_Trabalho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD_Trabalho.GotFocus
        Call ComFocus(Me, txt_DDD_Trabalho, "Número do DDD de Trabalho.")
    End Sub
    ''' <summary>
    ''' This handler and txt_NrDDD_Residencia_KeyPress both also handle txt_DDD.KeyPress. A key
    ''' typed in txt_DDD therefore passes through Numeros twice, and the second call sees the first
    ''' call's result.
    ''' </summary>
    Private Sub txt_DDD_Trabalho_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD.KeyPress, txt_DDD_Trabalho.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_DDD_Trabalho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD_Trabalho.LostFocus
        Call SemFocus(Me, txt_DDD_Trabalho)
    End Sub

    Private Sub txt_Telefone_Trabalho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone_Trabalho.GotFocus
        Call ComFocus(Me, txt_Telefone_Trabalho, "Número do Telefone de Trabalho.")
    End Sub
    Private Sub txt_Telefone_Trabalho_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Telefone_Trabalho.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Telefone_Trabalho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone_Trabalho.LostFocus
        Call SemFocus(Me, txt_Telefone_Trabalho)
    End Sub
    Private Sub txt_Telefone_Trabalho_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Telefone_Trabalho.Validating
        Try
            If txt_Telefone_Trabalho.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only non-empty text is checked. The length tests below count characters after
            ' hyphens are removed, so a number formatted on an earlier pass is judged again by its
            ' digits.
            If Len(txt_Telefone_Trabalho.Text) > 0 Then

                ' The stripped text is written back into the box before the length checks. The box
                ' keeps showing the plain digits unless a branch below rewrites it.
                txt_Telefone_Trabalho.Text = Replace(txt_Telefone_Trabalho.Text, "-", "")

                ' Fewer than eight characters is refused. For example, "123-45" becomes "12345",
                ' which has five characters, so a message is set and e.Cancel keeps focus here.
                If Len(txt_Telefone_Trabalho.Text) < 8 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Trabalho, "Nr. de Telefone Informado é Inválido.")
                    e.Cancel = True
                ElseIf Len(txt_Telefone_Trabalho.Text) = 8 Then
                    ' Eight digits regroup as four, a hyphen, then four. For "12345678", Mid(1,4)
                    ' gives "1234" and Mid(5,8) gives "5678", producing "1234-5678". Mid stops at
                    ' the end of the text, so the length argument only has to reach that far.
                    txt_Telefone_Trabalho.Text = Mid(txt_Telefone_Trabalho.Text, 1, 4) + "-" + Mid(txt_Telefone_Trabalho.Text, 5, 8)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Trabalho)
                ElseIf Len(txt_Telefone_Trabalho.Text) = 11 Then
                    ' Eleven digits keep the first four before the hyphen and the remaining seven
                    ' after it. For example, "12345678901" becomes "1234-5678901".
                    txt_Telefone_Trabalho.Text = Mid(txt_Telefone_Trabalho.Text, 1, 4) + "-" + Mid(txt_Telefone_Trabalho.Text, 5, 11)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Trabalho)
                End If

            Else
                ' An empty number passes, with Provider_Erro called without a message and no
                ' cancel.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Trabalho)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_NrDDD_Residencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDDD_Residencia.GotFocus
        Call ComFocus(Me, txt_NrDDD_Residencia, "Número do DDD Residêncial.")
    End Sub
    ''' <summary>
    ''' This is the second handler that also runs for txt_DDD keys, as noted on the work DDD
    ''' handler.
    ''' </summary>
    Private Sub txt_NrDDD_Residencia_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD.KeyPress, txt_NrDDD_Residencia.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_NrDDD_Residencia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDDD_Residencia.LostFocus
        Call SemFocus(Me, txt_NrDDD_Residencia)
    End Sub

    Private Sub txt_Telefone_Residencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone_Residencia.GotFocus
        Call ComFocus(Me, txt_Telefone_Residencia, "Número do Telefone Residêncial.")
    End Sub
    Private Sub txt_Telefone_Residencia_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Telefone_Residencia.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Telefone_Residencia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone_Residencia.LostFocus
        Call SemFocus(Me, txt_Telefone_Residencia)
    End Sub
    ''' <summary>
    ''' This mirrors the work phone check: the same txt_DescCampo skip, hyphen strip, regrouping for
    ''' 8 and 11 digits, and cancel below eight.
    ''' </summary>
    Private Sub txt_Telefone_Residencia_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Telefone_Residencia.Validating
        Try
            If txt_Telefone_Residencia.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Len(txt_Telefone_Residencia.Text) > 0 Then

                txt_Telefone_Residencia.Text = Replace(txt_Telefone_Residencia.Text, "-", "")

                ' The same trace applies: "1234-567" strips to seven characters, gets the message
                ' and keeps focus.
                If Len(txt_Telefone_Residencia.Text) < 8 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Residencia, "Nr. de Telefone Informado é Inválido.")
                    e.Cancel = True
                ElseIf Len(txt_Telefone_Residencia.Text) = 8 Then
                    ' "87654321" becomes "8765-4321", and Provider_Erro is then called without a
                    ' message.
                    txt_Telefone_Residencia.Text = Mid(txt_Telefone_Residencia.Text, 1, 4) + "-" + Mid(txt_Telefone_Residencia.Text, 5, 8)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Residencia)
                ElseIf Len(txt_Telefone_Residencia.Text) = 11 Then
                    txt_Telefone_Residencia.Text = Mid(txt_Telefone_Residencia.Text, 1, 4) + "-" + Mid(txt_Telefone_Residencia.Text, 5, 11)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Residencia)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone_Residencia)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Pessoa_Contato_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pessoa_Contato.GotFocus
        Call ComFocus(Me, txt_Pessoa_Contato, "Pessoa para Contato.")
    End Sub
    Private Sub txt_Pessoa_Contato_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pessoa_Contato.LostFocus
        Call SemFocus(Me, txt_Pessoa_Contato)
    End Sub

    Private Sub txt_VlOutras_Rendas_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras_Rendas.GotFocus
        Call ComFocus(Me, txt_VlOutras_Rendas, "Valor de Outras Rendas.")
    End Sub
    Private Sub txt_VlOutras_Rendas_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlOutras_Rendas.KeyPress
        ' NumerosD also receives Me.ActiveControl.Text, the text of the form's active control
        ' rather than of sender. This lets the filter judge the new key against what is already
        ' typed, not just the key alone.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlOutras_Rendas_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras_Rendas.LostFocus
        Call SemFocus(Me, txt_VlOutras_Rendas)
    End Sub
    Private Sub txt_VlOutras_Rendas_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutras_Rendas.Validating
        Try
            ' The txt_DescCampo skip comes first, so Formata_Campos is not run while the box holds
            ' that text.
            If txt_VlOutras_Rendas.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos takes no argument, so the same routine runs whichever of the three
            ' value boxes triggered it. Nothing in these value handlers sets e.Cancel.
            Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlFinanciamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinanciamento.GotFocus
        Call ComFocus(Me, txt_VlFinanciamento, "Valores de Financiamentos.")
    End Sub
    Private Sub txt_VlFinanciamento_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinanciamento.KeyPress
        ' The filter is the same as for Outras Rendas: NumerosD sees the active control's current
        ' text along with the key code.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlFinanciamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinanciamento.LostFocus
        Call SemFocus(Me, txt_VlFinanciamento)
    End Sub
    Private Sub txt_VlFinanciamento_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinanciamento.Validating
        Try

            If txt_VlFinanciamento.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Same path as Outras Rendas: skip on txt_DescCampo, otherwise reformat through
            ' Formata_Campos.
            Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlAluguel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlAluguel.GotFocus
        Call ComFocus(Me, txt_VlAluguel, "Valor de Aluguel.")
    End Sub
    Private Sub txt_VlAluguel_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlAluguel.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlAluguel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlAluguel.LostFocus
        Call SemFocus(Me, txt_VlAluguel)
    End Sub
    Private Sub txt_VlAluguel_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlAluguel.Validating
        Try

            If txt_VlAluguel.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The rent value shares that path; any formatting or range rule belongs to
            ' Formata_Campos, not to this handler.
            Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Emprego_Anterior_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Emprego_Anterior.GotFocus
        Call ComFocus(Me, txt_Emprego_Anterior, "Emprego Anterior.")
    End Sub
    Private Sub txt_Emprego_Anterior_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Emprego_Anterior.LostFocus
        Call SemFocus(Me, txt_Emprego_Anterior)
    End Sub

    Private Sub txt_DtAdmissao_Conjuge_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAdmissao_Conjuge.GotFocus
        Call ComFocus(Me, txt_DtAdmissao_Conjuge, "Data de Admissão.")
    End Sub
    Private Sub txt_DtAdmissao_Conjuge_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAdmissao_Conjuge.LostFocus
        Call SemFocus(Me, txt_DtAdmissao_Conjuge)
    End Sub
    Private Sub txt_DtAdmissao_Conjuge_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtAdmissao_Conjuge.KeyPress
        ' The spouse date boxes use the same digit filter as the other date boxes, and their
        ' Validating handlers then pass the text to Format_Data.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_DtAdmissao_Conjuge_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtAdmissao_Conjuge.Validating
        Try
            If Trim(txt_DtAdmissao_Conjuge.Text) <> "" Then
                ' Spouse admission date follows the same Format_Data rule: rejection cancels
                ' validation, and blank text calls Provider_Erro without a message.
                If Format_Data(txt_DtAdmissao_Conjuge, txt_DtAdmissao_Conjuge.Text) = False Then
                    e.Cancel = True
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtAdmissao_Conjuge)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Tempo_Residencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tempo_Residencia.GotFocus
        Call ComFocus(Me, txt_Tempo_Residencia, "Tempo de Residência.")
    End Sub
    Private Sub txt_Tempo_Residencia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tempo_Residencia.LostFocus
        Call SemFocus(Me, txt_Tempo_Residencia)
    End Sub

    Private Sub txt_DtNascimento_Conjuge_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtNascimento_Conjuge.GotFocus
        Call ComFocus(Me, txt_DtNascimento_Conjuge, "Data de Nascimento.")
    End Sub
    Private Sub txt_DtNascimento_Conjuge_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtNascimento_Conjuge.LostFocus
        Call SemFocus(Me, txt_DtNascimento_Conjuge)
    End Sub
    Private Sub txt_DtNascimento_Conjuge_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtNascimento_Conjuge.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_DtNascimento_Conjuge_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtNascimento_Conjuge.Validating
        Try
            ' Unlike the CEP, phone and value boxes, the date validators never compare their text
            ' against txt_DescCampo. Any non-blank text, including that text, goes to Format_Data.
            If Trim(txt_DtNascimento_Conjuge.Text) <> "" Then
                If Format_Data(txt_DtNascimento_Conjuge, txt_DtNascimento_Conjuge.Text) = False Then
                    e.Cancel = True
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtNascimento_Conjuge)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtRegistro_Junta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRegistro_Junta.GotFocus
        Call ComFocus(Me, txt_DtRegistro_Junta, "Data de Registro Junta Comercial.")
    End Sub
    Private Sub txt_DtRegistro_Junta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRegistro_Junta.LostFocus
        Call SemFocus(Me, txt_DtRegistro_Junta)
    End Sub
    Private Sub txt_DtRegistro_Junta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtRegistro_Junta.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_DtRegistro_Junta_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtRegistro_Junta.Validating
        Try

            ' The commercial registry date is checked the same way; a False from Format_Data keeps
            ' focus in txt_DtRegistro_Junta.
            If Trim(txt_DtRegistro_Junta.Text) <> "" Then
                If Format_Data(txt_DtRegistro_Junta, txt_DtRegistro_Junta.Text) = False Then
                    e.Cancel = True
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtRegistro_Junta)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Profissao_Conjuge_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Profissao_Conjuge.GotFocus
        Call ComFocus(Me, txt_Profissao_Conjuge, "Profissão.")
    End Sub
    Private Sub txt_Profissao_Conjuge_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Profissao_Conjuge.LostFocus
        Call SemFocus(Me, txt_Profissao_Conjuge)
    End Sub

    Private Sub txt_Empresa_Conjuge_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa_Conjuge.GotFocus
        Call ComFocus(Me, txt_Empresa_Conjuge, "Empresa de Trabalho.")
    End Sub
    Private Sub txt_Empresa_Conjuge_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa_Conjuge.LostFocus
        Call SemFocus(Me, txt_Empresa_Conjuge)
    End Sub

    Private Sub txt_CEP_Trabalho_Conjuge_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CEP_Trabalho_Conjuge.GotFocus
        ' The spouse work CEP gets the same extra ComFocus argument 1 as the work CEP box.
        Call ComFocus(Me, txt_CEP_Trabalho_Conjuge, "Número do CEP de Trabalho.", 1)
    End Sub
    Private Sub txt_CEP_Trabalho_Conjuge_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CEP_Trabalho_Conjuge.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_CEP_Trabalho_Conjuge_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CEP_Trabalho_Conjuge.LostFocus
        Call SemFocus(Me, txt_CEP_Trabalho_Conjuge)
    End Sub
    Private Sub txt_CEP_Trabalho_Conjuge_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CEP_Trabalho_Conjuge.Validating
        ' Ds_UF is local and never assigned here. If Get_CEP fills it through a ByRef parameter,
        ' that value is lost when the handler returns, whereas the work CEP passes Ds_UF_Trabalho.
        Dim Ds_UF As String

        Try

            If txt_CEP_Trabalho_Conjuge.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The length rule is the same as for the work CEP: eight characters once hyphens are
            ' removed, with the hyphenated text passed on.
            If Len(Replace(txt_CEP_Trabalho_Conjuge.Text, "-", "")) = 8 Then
                ' CEP_Trabalho_Conjuge, like CEP_Trabalho, is written before the lookup runs.
                CEP_Trabalho_Conjuge = txt_CEP_Trabalho_Conjuge.Text
                ' Get_CEP gets the spouse city box, label, district and street boxes in the same
                ' order as the work call.
                Call Get_CEP(txt_CEP_Trabalho_Conjuge, txt_Cidade_Trabalho_Conjuge, lbl_Cidade_Trabalho_Conjuge, txt_Bairro_Trabalho_Conjuge, txt_Endereco_Trabalho_Conjuge, Ds_UF)
            ElseIf Trim(txt_CEP_Trabalho_Conjuge.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho_Conjuge)
            Else
                ' As with the work CEP, a wrong-length value sets a message without cancelling, so
                ' focus may leave.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho_Conjuge, "Número do CEP Informado é Inválido.")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & _
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Cidade_Trabalho_Conjuge_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade_Trabalho_Conjuge.GotFocus
        ' The city-code box again gets the extra ComFocus argument 1. In this file it has only a
        ' GotFocus handler, with no key filter or validation.
        Call ComFocus(Me, txt_Cidade_Trabalho_Conjuge, "Código da Cidade de Trabalho.", 1)
    End Sub

End Class
