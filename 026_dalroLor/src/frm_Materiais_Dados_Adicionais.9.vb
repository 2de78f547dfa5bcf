' Handles the focus, keystroke and validation events of the additional-data text boxes on the
' materials form, plus the button that opens the change-history search. Each box has a
' GotFocus/LostFocus pair that passes the form, the box and a fixed number to ComFocus and
' SemFocus; on entry it also passes a caption naming the field. The Aba, Costura, Folha, Faixa,
' Sanfona and Ziper boxes filter keystrokes through Letras. The limit, weight and first quantity
' boxes filter them through NumerosD, together with the text already typed. Boxes with a
' Validating handler rerun Formata_Campos on exit unless their text equals txt_DescCampo. Any
' exception there goes to Trata_Erros, tagged with the handler's name.
Imports System.ComponentModel

Imports dalroLor.Utilitarios
Imports nMivorio.Feed

Partial Public Class frm_Materiais_Dados_Adicionais
    Inherits Form

#Region " Controles Diversos "

    ''' <summary>
    ''' Opens the change-history search only when lbl_Cod holds a numeric code. For example, "1045"
    ''' passes IsNumeric, while an empty label or "ABC" fails it, so nothing opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_Cod.Text) Then

            '// Chama a tela de pesquisa do Histórico de alterações
            frm_Nome = Me.Name

            ' frm_Nome is assigned on the line above so it already holds this form's name when
            ' Centra_Pesquisa runs with the history search form, an empty string and two False
            ' flags. If the two lines were swapped, anything reading frm_Nome during that call
            ' would see its earlier value.
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        Else
            ' A non-numeric code just ends the handler. No message is shown, and the button stays
            ' usable.
            Exit Sub
        End If

    End Sub

#End Region

    ''' <summary>
    ''' ComFocus receives the form, the box, a caption naming the field and 0. The LostFocus handler
    ''' below passes the same form and box with 1 to SemFocus, so the two calls bracket the time the
    ''' box holds focus.
    ''' </summary>
    Private Sub txt_NrAba_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAba.GotFocus

        ComFocus(Me, txt_NrAba, "Medida da Aba.", 0)

    End Sub

    Private Sub txt_NrAba_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAba.LostFocus

        SemFocus(Me, txt_NrAba, 1)

    End Sub

    Private Sub txt_NrAba_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAba.KeyPress

        ' Each typed character is replaced by whatever Letras returns for it with the False flag.
        ' Assigning to e.KeyChar, rather than setting e.Handled here, lets Letras substitute the
        ' character the box receives before it is inserted.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    ''' <summary>
    ''' Formata_Campos takes no argument, so it cannot tell which box fired it. Leaving any
    ''' validated box reruns the same routine. The handler never sets e.Cancel, so focus moves on
    ''' even when formatting fails.
    ''' </summary>
    Private Sub txt_NrAba_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrAba.Validating

        Try

            ' Text equal to txt_DescCampo skips formatting. Exit Sub inside the Try leaves the
            ' handler directly, without reaching the Catch.
            If txt_NrAba.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            ' The error text is the exception message, a line break, then "Natureza do Evento: "
            ' and the running method's name from reflection. For example: "Input string was not in
            ' a correct format." followed by "Natureza do Evento: txt_NrAba_Validating". Me.Name
            ' and Nothing are passed as the last two arguments.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Costura repeats the Aba pattern of four handlers; only the box and the caption change. A new
    ''' field of this kind needs all four handlers wired by Handles to behave the same way.
    ''' </summary>
    Private Sub txt_NrCostura_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCostura.GotFocus

        ComFocus(Me, txt_NrCostura, "Medida de Costura.", 0)

    End Sub

    Private Sub txt_NrCostura_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCostura.LostFocus

        SemFocus(Me, txt_NrCostura, 1)

    End Sub

    Private Sub txt_NrCostura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCostura.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrCostura_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCostura.Validating

        Try

            ' Validating fires only when focus actually leaves the box and the next control has
            ' CausesValidation set. Simply typing does not reach Formata_Campos.
            If txt_NrCostura.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrFolha_GotFocus(sender As Object, e As EventArgs) Handles txt_NrFolha.GotFocus

        ComFocus(Me, txt_NrFolha, "Medida de Faixa.", 0)

    End Sub

    Private Sub txt_NrFolha_LostFocus(sender As Object, e As EventArgs) Handles txt_NrFolha.LostFocus

        SemFocus(Me, txt_NrFolha, 1)

    End Sub

    Private Sub txt_NrFolha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrFolha.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrFolha_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrFolha.Validating

        Try

            ' WinForms raises LostFocus after Validating when focus moves by Tab, and before it
            ' when focus moves by mouse click. So the SemFocus call and this Formata_Campos call
            ' can run in either order, and neither should depend on the other having run first.
            If txt_NrFolha.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrFaixa_GotFocus(sender As Object, e As EventArgs) Handles txt_NrFaixa.GotFocus

        ComFocus(Me, txt_NrFaixa, "Medida de Faixa.", 0)

    End Sub

    Private Sub txt_NrFaixa_LostFocus(sender As Object, e As EventArgs) Handles txt_NrFaixa.LostFocus

        SemFocus(Me, txt_NrFaixa, 1)

    End Sub

    Private Sub txt_NrFaixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrFaixa.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrFaixa_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrFaixa.Validating

        Try

            If txt_NrFaixa.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            ' Catching here keeps an exception from Formata_Campos inside the handler. Trata_Erros
            ' receives it and the Validating event completes normally instead of surfacing as an
            ' unhandled exception.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrSanfona_GotFocus(sender As Object, e As EventArgs) Handles txt_NrSanfona.GotFocus

        ComFocus(Me, txt_NrSanfona, "Medida de Sanfona.", 0)

    End Sub

    Private Sub txt_NrSanfona_LostFocus(sender As Object, e As EventArgs) Handles txt_NrSanfona.LostFocus

        SemFocus(Me, txt_NrSanfona, 1)

    End Sub

    Private Sub txt_NrSanfona_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrSanfona.KeyPress

        ' Letras gets only the single character and the False flag, never the box's text, so
        ' whatever rule it applies works one keystroke at a time. Pasted text is inserted without
        ' a KeyPress for each character, so it does not pass through this filter.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrSanfona_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrSanfona.Validating

        Try

            If txt_NrSanfona.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrZiper_GotFocus(sender As Object, e As EventArgs) Handles txt_NrZiper.GotFocus

        ComFocus(Me, txt_NrZiper, "Dados do Ziper.", 0)

    End Sub

    Private Sub txt_NrZiper_LostFocus(sender As Object, e As EventArgs) Handles txt_NrZiper.LostFocus

        SemFocus(Me, txt_NrZiper, 1)

    End Sub

    Private Sub txt_NrZiper_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrZiper.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrZiper_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrZiper.Validating

        Try

            If txt_NrZiper.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The observation box has only the focus pair. Its keystrokes are not filtered, and leaving it
    ''' does not call Formata_Campos.
    ''' </summary>
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus

        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)

    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus

        SemFocus(Me, txt_OBS, 1)

    End Sub

    Private Sub txt_LimitePJ_Sem_Licenca_GotFocus(sender As Object, e As EventArgs) Handles txt_LimitePJ_Sem_Licenca.GotFocus

        ComFocus(Me, txt_LimitePJ_Sem_Licenca, "Limite de Venda Mensal Pessoa Física - Sem Licença.", 0)

    End Sub

    Private Sub txt_LimitePJ_Sem_Licenca_LostFocus(sender As Object, e As EventArgs) Handles txt_LimitePJ_Sem_Licenca.LostFocus

        SemFocus(Me, txt_LimitePJ_Sem_Licenca, 1)

    End Sub

    Private Sub txt_LimitePJ_Sem_Licenca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_LimitePJ_Sem_Licenca.KeyPress

        ' Convert.ToInt32 turns the typed character into its UTF-16 code; for example, '7' becomes
        ' 55 and Backspace becomes 8. NumerosD receives that code plus the current text, and its
        ' result goes back through Convert.ToChar, which throws OverflowException for values
        ' outside 0 to 65535. This handler has no Try, so such an exception is not routed through
        ' Trata_Erros.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_LimitePJ_Sem_Licenca_Validating(sender As Object, e As CancelEventArgs) Handles txt_LimitePJ_Sem_Licenca.Validating

        Try

            If txt_LimitePJ_Sem_Licenca.Text = txt_DescCampo Then Exit Sub
            ' Unlike the Letras boxes, these limit boxes combine the NumerosD keystroke filter
            ' with the same Formata_Campos call on exit.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_LimitePF_Sem_Licenca_GotFocus(sender As Object, e As EventArgs) Handles txt_LimitePF_Sem_Licenca.GotFocus

        ComFocus(Me, txt_LimitePF_Sem_Licenca, "Limite de Venda Mensal Pessoa Jurídica - Sem Licença.", 0)

    End Sub

    Private Sub txt_LimitePF_Sem_Licenca_LostFocus(sender As Object, e As EventArgs) Handles txt_LimitePF_Sem_Licenca.LostFocus

        SemFocus(Me, txt_LimitePF_Sem_Licenca, 1)

    End Sub

    Private Sub txt_LimitePF_Sem_Licenca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_LimitePF_Sem_Licenca.KeyPress

        ' The text comes from Me.ActiveControl, not from sender. This relies on the focused box
        ' being the form's active control while the key is processed, which holds when the box
        ' sits on the form or in a plain panel or group box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_LimitePF_Sem_Licenca_Validating(sender As Object, e As CancelEventArgs) Handles txt_LimitePF_Sem_Licenca.Validating

        Try

            If txt_LimitePF_Sem_Licenca.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Modelo, Motor and Caçamba, like the ten description boxes after them, have only the focus
    ''' pair here. Their keystrokes are not filtered, and leaving them does not call Formata_Campos.
    ''' </summary>
    Private Sub txt_Modelo_GotFocus(sender As Object, e As EventArgs) Handles txt_Modelo.GotFocus

        ComFocus(Me, txt_Modelo, "Modelo.", 0)

    End Sub

    Private Sub txt_Modelo_LostFocus(sender As Object, e As EventArgs) Handles txt_Modelo.LostFocus

        SemFocus(Me, txt_Modelo, 1)

    End Sub

    Private Sub txt_Motor_GotFocus(sender As Object, e As EventArgs) Handles txt_Motor.GotFocus

        ComFocus(Me, txt_Motor, "Motor.", 0)

    End Sub

    Private Sub txt_Motor_LostFocus(sender As Object, e As EventArgs) Handles txt_Motor.LostFocus

        SemFocus(Me, txt_Motor, 1)

    End Sub

    Private Sub txt_Cacamba_GotFocus(sender As Object, e As EventArgs) Handles txt_Cacamba.GotFocus

        ComFocus(Me, txt_Cacamba, "Caçamba.", 0)

    End Sub

    Private Sub txt_Cacamba_LostFocus(sender As Object, e As EventArgs) Handles txt_Cacamba.LostFocus

        SemFocus(Me, txt_Cacamba, 1)

    End Sub

    Private Sub txt_descricao_um_GotFocus(sender As Object, e As EventArgs) Handles txt_descricao_um.GotFocus

        ' The ten description boxes, um through dez, differ only in the ordinal inside the
        ' caption; for example, txt_descricao_tres passes "Descrição 3.". Nothing loops over them,
        ' so each one needs its own pair of handlers.
        ComFocus(Me, txt_descricao_um, "Descrição 1.", 0)

    End Sub

    Private Sub txt_descricao_um_LostFocus(sender As Object, e As EventArgs) Handles txt_descricao_um.LostFocus

        SemFocus(Me, txt_descricao_um, 1)

    End Sub

    Private Sub txt_descricao_dois_GotFocus(sender As Object, e As EventArgs) Handles txt_descricao_dois.GotFocus

        ComFocus(Me, txt_descricao_dois, "Descrição 2.", 0)

    End Sub

    Private Sub txt_descricao_dois_LostFocus(sender As Object, e As EventArgs) Handles txt_descricao_dois.LostFocus

        SemFocus(Me, txt_descricao_dois, 1)

    End Sub

    Private Sub txt_descricao_tres_GotFocus(sender As Object, e As EventArgs) Handles txt_descricao_tres.GotFocus

        ComFocus(Me, txt_descricao_tres, "Descrição 3.", 0)

    End Sub

    Private Sub txt_descricao_tres_LostFocus(sender As Object, e As EventArgs) Handles txt_descricao_tres.LostFocus

        SemFocus(Me, txt_descricao_tres, 1)

    End Sub

    Private Sub txt_descricao_quatro_GotFocus(sender As Object, e As EventArgs) Handles txt_descricao_quatro.GotFocus

        ComFocus(Me, txt_descricao_quatro, "Descrição 4.", 0)

    End Sub

    Private Sub txt_descricao_quatro_LostFocus(sender As Object, e As EventArgs) Handles txt_descricao_quatro.LostFocus

        SemFocus(Me, txt_descricao_quatro, 1)

    End Sub

    Private Sub txt_descricao_cinco_GotFocus(sender As Object, e As EventArgs) Handles txt_descricao_cinco.GotFocus

        ComFocus(Me, txt_descricao_cinco, "Descrição 5.", 0)

    End Sub

    Private Sub txt_descricao_cinco_LostFocus(sender As Object, e As EventArgs) Handles txt_descricao_cinco.LostFocus

        SemFocus(Me, txt_descricao_cinco, 1)

    End Sub

    Private Sub txt_descricao_seis_GotFocus(sender As Object, e As EventArgs) Handles txt_descricao_seis.GotFocus

        ComFocus(Me, txt_descricao_seis, "Descrição 6.", 0)

    End Sub

    Private Sub txt_descricao_seis_LostFocus(sender As Object, e As EventArgs) Handles txt_descricao_seis.LostFocus

        SemFocus(Me, txt_descricao_seis, 1)

    End Sub

    Private Sub txt_descricao_sete_GotFocus(sender As Object, e As EventArgs) Handles txt_descricao_sete.GotFocus

        ComFocus(Me, txt_descricao_sete, "Descrição 7.", 0)

    End Sub

    Private Sub txt_descricao_sete_LostFocus(sender As Object, e As EventArgs) Handles txt_descricao_sete.LostFocus

        SemFocus(Me, txt_descricao_sete, 1)

    End Sub

    Private Sub txt_descricao_oito_GotFocus(sender As Object, e As EventArgs) Handles txt_descricao_oito.GotFocus

        ComFocus(Me, txt_descricao_oito, "Descrição 8.", 0)

    End Sub

    Private Sub txt_descricao_oito_LostFocus(sender As Object, e As EventArgs) Handles txt_descricao_oito.LostFocus

        SemFocus(Me, txt_descricao_oito, 1)

    End Sub

    Private Sub txt_descricao_nove_GotFocus(sender As Object, e As EventArgs) Handles txt_descricao_nove.GotFocus

        ComFocus(Me, txt_descricao_nove, "Descrição 9.", 0)

    End Sub

    Private Sub txt_descricao_nove_LostFocus(sender As Object, e As EventArgs) Handles txt_descricao_nove.LostFocus

        SemFocus(Me, txt_descricao_nove, 1)

    End Sub

    Private Sub txt_descricao_dez_GotFocus(sender As Object, e As EventArgs) Handles txt_descricao_dez.GotFocus

        ComFocus(Me, txt_descricao_dez, "Descrição 10.", 0)

    End Sub

    Private Sub txt_descricao_dez_LostFocus(sender As Object, e As EventArgs) Handles txt_descricao_dez.LostFocus

        SemFocus(Me, txt_descricao_dez, 1)

    End Sub

    ''' <summary>
    ''' The ten weight boxes pair the NumerosD keystroke filter with Formata_Campos on exit, the
    ''' same combination the two sale-limit boxes use.
    ''' </summary>
    Private Sub txt_NrPeso_um_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_um.GotFocus

        ComFocus(Me, txt_NrPeso_um, "Peso 1.", 0)

    End Sub

    Private Sub txt_NrPeso_um_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_um.LostFocus

        SemFocus(Me, txt_NrPeso_um, 1)

    End Sub

    Private Sub txt_NrPeso_um_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_um.KeyPress

        ' KeyPress fires before the character is inserted, so NumerosD sees the text as it stood
        ' before this key. For example, it gets "12" while the third digit is being typed. Neither
        ' the caret position nor the selection is passed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_um_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_um.Validating

        Try

            If txt_NrPeso_um.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrPeso_dois_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Dois.GotFocus

        ' The sub name uses lower-case "dois" while the control is txt_NrPeso_Dois. VB identifiers
        ' are case-insensitive, so both refer to the same control.
        ComFocus(Me, txt_NrPeso_Dois, "Peso 2.", 0)

    End Sub

    Private Sub txt_NrPeso_dois_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Dois.LostFocus

        SemFocus(Me, txt_NrPeso_Dois, 1)

    End Sub

    Private Sub txt_NrPeso_dois_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Dois.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_dois_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Dois.Validating

        Try

            If txt_NrPeso_Dois.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrPeso_tres_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Tres.GotFocus

        ComFocus(Me, txt_NrPeso_Tres, "Peso 3.", 0)

    End Sub

    Private Sub txt_NrPeso_tres_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Tres.LostFocus

        SemFocus(Me, txt_NrPeso_Tres, 1)

    End Sub

    Private Sub txt_NrPeso_tres_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Tres.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_tres_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Tres.Validating

        Try

            If txt_NrPeso_Tres.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrPeso_quatro_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Quatro.GotFocus

        ComFocus(Me, txt_NrPeso_Quatro, "Peso 4.", 0)

    End Sub

    Private Sub txt_NrPeso_quatro_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Quatro.LostFocus

        SemFocus(Me, txt_NrPeso_Quatro, 1)

    End Sub

    Private Sub txt_NrPeso_quatro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Quatro.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_quatro_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Quatro.Validating

        Try

            If txt_NrPeso_Quatro.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrPeso_cinco_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Cinco.GotFocus

        ComFocus(Me, txt_NrPeso_Cinco, "Peso 5.", 0)

    End Sub

    Private Sub txt_NrPeso_cinco_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Cinco.LostFocus

        SemFocus(Me, txt_NrPeso_Cinco, 1)

    End Sub

    Private Sub txt_NrPeso_cinco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Cinco.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_cinco_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Cinco.Validating

        Try

            If txt_NrPeso_Cinco.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrPeso_seis_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Seis.GotFocus

        ComFocus(Me, txt_NrPeso_Seis, "Peso 6.", 0)

    End Sub

    Private Sub txt_NrPeso_seis_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Seis.LostFocus

        SemFocus(Me, txt_NrPeso_Seis, 1)

    End Sub

    Private Sub txt_NrPeso_seis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Seis.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_seis_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Seis.Validating

        Try

            If txt_NrPeso_Seis.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrPeso_sete_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Sete.GotFocus

        ComFocus(Me, txt_NrPeso_Sete, "Peso 7.", 0)

    End Sub

    Private Sub txt_NrPeso_sete_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Sete.LostFocus

        SemFocus(Me, txt_NrPeso_Sete, 1)

    End Sub

    Private Sub txt_NrPeso_sete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Sete.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_sete_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Sete.Validating

        Try

            If txt_NrPeso_Sete.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrPeso_Oito_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Oito.GotFocus

        ComFocus(Me, txt_NrPeso_Oito, "Peso 8.", 0)

    End Sub

    Private Sub txt_NrPeso_Oito_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Oito.LostFocus

        SemFocus(Me, txt_NrPeso_Oito, 1)

    End Sub

    Private Sub txt_NrPeso_Oito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Oito.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_Oito_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Oito.Validating

        Try

            If txt_NrPeso_Oito.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrPeso_Nove_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Nove.GotFocus

        ComFocus(Me, txt_NrPeso_Nove, "Peso 9.", 0)

    End Sub

    Private Sub txt_NrPeso_Nove_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Nove.LostFocus

        SemFocus(Me, txt_NrPeso_Nove, 1)

    End Sub

    Private Sub txt_NrPeso_Nove_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Nove.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_Nove_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Nove.Validating

        Try

            If txt_NrPeso_Nove.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrPeso_Dez_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Dez.GotFocus

        ' "Peso 10." is the last weight caption; the sequence runs from 1 to 10 across the boxes
        ' um through Dez.
        ComFocus(Me, txt_NrPeso_Dez, "Peso 10.", 0)

    End Sub

    Private Sub txt_NrPeso_Dez_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Dez.LostFocus

        SemFocus(Me, txt_NrPeso_Dez, 1)

    End Sub

    Private Sub txt_NrPeso_Dez_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Dez.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_Dez_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Dez.Validating

        Try

            If txt_NrPeso_Dez.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrQuantidade_Um_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Um.GotFocus

        ComFocus(Me, txt_NrQuantidade_Um, "Quantidade 1.", 0)

    End Sub

    Private Sub txt_NrQuantidade_Um_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Um.LostFocus

        SemFocus(Me, txt_NrQuantidade_Um, 1)

    End Sub

    Private Sub txt_NrQuantidade_Um_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Um.KeyPress

        ' The first quantity box uses the same NumerosD filter and the same exit formatting as the
        ' weight boxes.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrQuantidade_Um_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Um.Validating

        Try

            If txt_NrQuantidade_Um.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Within these handlers, the second quantity box has only the focus pair. Unlike Quantidade 1,
    ''' its keystrokes do not pass through NumerosD, and leaving it does not call Formata_Campos.
    ''' </summary>
    Private Sub txt_NrQuantidade_Dois_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Dois.GotFocus

        ComFocus(Me, txt_NrQuantidade_Dois, "Quantidade 2.", 0)

    End Sub

    Private Sub txt_NrQuantidade_Dois_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Dois.LostFocus

        SemFocus(Me, txt_NrQuantidade_Dois, 1)

    End Sub

End Class
