' Handles entry into the additional material-data boxes: quantities, an expiry date and day count,
' the ObsPeso and ObsQtde boxes, a production-operation code and a biodiesel percentage. Most
' boxes follow one cycle: GotFocus calls ComFocus with a hint caption, LostFocus calls SemFocus,
' KeyPress passes each typed character through a Funcoes filter, and Validating formats or checks
' the entry. Every quantity box calls the same Formata_Campos routine, so leaving any of them runs
' that one shared routine. The operation code is filled either from a search form, through shared
' Variaveis fields, or by typing, and is then looked up in a spreadsheet in the application's
' Tabelas Apoio folder. Handlers that can throw wrap their work in Try and send the message to
' Trata_Erros, tagged with the handler's name.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Materiais_Dados_Adicionais
    Inherits Form

    ' Modes passed to ComFocus (0 = plain hint) and SemFocus (1 = white back colour).
    Private Enum Flag
        ''' <summary>
        ''' Only these two values exist; they are passed as the last argument of ComFocus and
        ''' SemFocus, and the biodiesel box passes Tipo_Numero to both.
        ''' </summary>
        Tipo_Texto = 0
        Tipo_Numero = 1
    End Enum

#Region "Eventos Componentes"

    ''' <summary>
    ''' Convert.ToInt32 turns the key into its character code, e.g. '5' into 53, and Convert.ToChar
    ''' turns the code returned by Funcoes.NumerosD back into the character the box receives.
    ''' NumerosD also gets the active control's current text, so its answer can depend on what is
    ''' already typed. Every quantity box and the biodiesel box use this same line.
    ''' </summary>
    Private Sub txt_NrQuantidade_Dois_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Dois.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Dois_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Dois.Validating
        Try
            ' Formatting is skipped only when the box holds exactly the text stored in
            ' Variaveis.txt_DescCampo; any other content, blank included, goes on to
            ' Formata_Campos.
            If txt_NrQuantidade_Dois.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch Exep As Exception
            ' The handler's name is found by reflection at run time and appended, so the message
            ' given to Trata_Erros says which event failed.
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' From here to Dez, each quantity box repeats the same four handlers; only the control and the
    ''' hint caption change.
    ''' </summary>
    Private Sub txt_NrQuantidade_Tres_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Tres.GotFocus
        ' Every GotFocus handler here passes Flag.Tipo_Texto and every LostFocus passes
        ' Flag.Tipo_Numero, except the biodiesel box, which passes Tipo_Numero to both.
        Call ComFocus(Me, txt_NrQuantidade_Tres, "Quantidade 3.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_NrQuantidade_Tres_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Tres.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Tres, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_NrQuantidade_Tres_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Tres.KeyPress
        ' Same filter as the other quantity boxes: the key code and the box's current text go to
        ' NumerosD, and its result replaces the key.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Tres_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Tres.Validating
        Try
            ' Exit Sub happens inside Try, so nothing reaches Trata_Erros when the guard text
            ' matches.
            If txt_NrQuantidade_Tres.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The caption passed to ComFocus is the only thing that tells the user which quantity box has
    ''' focus.
    ''' </summary>
    Private Sub txt_NrQuantidade_Quatro_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Quatro.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Quatro, "Quantidade 4.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_NrQuantidade_Quatro_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Quatro.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Quatro, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_NrQuantidade_Quatro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Quatro.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Quatro_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Quatro.Validating
        Try
            If txt_NrQuantidade_Quatro.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Quantity 5 follows the same pattern; a change to the key filter or to the guard must be
    ''' repeated in each of these blocks.
    ''' </summary>
    Private Sub txt_NrQuantidade_Cinco_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Cinco.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Cinco, "Quantidade 5.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_NrQuantidade_Cinco_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Cinco.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Cinco, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_NrQuantidade_Cinco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Cinco.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Cinco_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Cinco.Validating
        Try
            If txt_NrQuantidade_Cinco.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formata_Campos receives no argument, so it is not told which box triggered it.
            Formata_Campos()

        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Quantity 6 uses the same handler set as the boxes above.
    ''' </summary>
    Private Sub txt_NrQuantidade_Seis_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Seis.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Seis, "Quantidade 6.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_NrQuantidade_Seis_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Seis.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Seis, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_NrQuantidade_Seis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Seis.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Seis_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Seis.Validating
        Try
            If txt_NrQuantidade_Seis.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_Sete_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Sete.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Sete, "Quantidade 7.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_NrQuantidade_Sete_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Sete.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Sete, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_NrQuantidade_Sete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Sete.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Sete_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Sete.Validating
        Try
            If txt_NrQuantidade_Sete.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Quantity 8 uses the same handler set; only the control and caption differ.
    ''' </summary>
    Private Sub txt_NrQuantidade_Oito_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Oito.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Oito, "Quantidade 8.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_NrQuantidade_Oito_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Oito.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Oito, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_NrQuantidade_Oito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Oito.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Oito_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Oito.Validating
        Try
            If txt_NrQuantidade_Oito.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_Nove_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Nove.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Nove, "Quantidade 9.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_NrQuantidade_Nove_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Nove.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Nove, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_NrQuantidade_Nove_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Nove.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_Nove_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Nove.Validating
        Try
            If txt_NrQuantidade_Nove.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_Dez_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Dez.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Dez, "Quantidade 10.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_NrQuantidade_Dez_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Dez.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Dez, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_NrQuantidade_Dez_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Dez.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' None of the quantity Validating handlers sets e.Cancel, so focus always leaves these boxes,
    ''' even when Formata_Campos throws and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub txt_NrQuantidade_Dez_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade_Dez.Validating
        Try
            If txt_NrQuantidade_Dez.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' These handler names end in _Compra, but the Handles clauses wire them to txt_DtValidade.
    ''' </summary>
    Private Sub txt_DtValidade_Compra_GotFocus(sender As Object, e As EventArgs) Handles txt_DtValidade.GotFocus
        Call ComFocus(Me, txt_DtValidade, "Data de Vencimento.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_DtValidade_Compra_LostFocus(sender As Object, e As EventArgs) Handles txt_DtValidade.LostFocus
        Call SemFocus(Me, txt_DtValidade, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_DtValidade_Compra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtValidade.KeyPress
        ' Funcoes.Numeros is called with the key code only; unlike NumerosD, it never sees the
        ' text already in the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtValidade_Compra_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtValidade.Validating
        Try
            ' Trim makes a box holding only spaces count as empty, so it takes the else branch.
            If Trim(txt_DtValidade.Text) <> "" Then
                ' Format_Data receives the control as well as its text. A False result sets
                ' e.Cancel, which keeps focus in the date box until the entry passes or the box is
                ' emptied.
                If Not Funcoes.Format_Data(txt_DtValidade, txt_DtValidade.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' An empty date is accepted; Provider_Erro gets an empty message, the same call
                ' the operation lookup makes when a code is found.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtValidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The days box gets the same focus pair and a key filter through Funcoes.Numeros, with no
    ''' check of its own on leaving.
    ''' </summary>
    Private Sub txt_diasValidade_GotFocus(sender As Object, e As EventArgs) Handles txt_diasValidade.GotFocus
        Call ComFocus(Me, txt_diasValidade, "Número de Dias de Validade.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_diasValidade_LostFocus(sender As Object, e As EventArgs) Handles txt_diasValidade.LostFocus
        Call SemFocus(Me, txt_diasValidade, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_diasValidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_diasValidade.KeyPress
        ' Like the date box, it is filtered with Numeros rather than NumerosD, so the current text
        ' plays no part in the decision.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The ObsPeso boxes, and the ObsQtde boxes below, have only focus handlers: no key filter is
    ''' attached, so any typed character reaches the box.
    ''' </summary>
    Private Sub txt_ObsPeso_Um_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Um.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Um, "ObsPeso 1.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Um_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Um.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Um, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Dois_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Dois.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Dois, "ObsPeso 2.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Dois_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Dois.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Dois, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Tres_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Tres.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Tres, "ObsPeso 3.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Tres_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Tres.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Tres, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Quatro_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Quatro.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Quatro, "ObsPeso 4.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Quatro_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Quatro.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Quatro, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Cinco_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Cinco.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Cinco, "ObsPeso 5.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Cinco_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Cinco.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Cinco, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Seis_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Seis.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Seis, "ObsPeso 6.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Seis_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Seis.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Seis, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Sete_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Sete.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Sete, "ObsPeso 7.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Sete_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Sete.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Sete, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Oito_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Oito.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Oito, "ObsPeso 8.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Oito_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Oito.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Oito, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Nove_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Nove.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Nove, "ObsPeso 9.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Nove_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Nove.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Nove, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Dez_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Dez.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Dez, "ObsPeso 10.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Dez_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Dez.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Dez, Flag.Tipo_Numero)
    End Sub

    ''' <summary>
    ''' ObsPeso numbering continues to 14, past the ten quantity boxes; each box keeps the same
    ''' GotFocus and LostFocus pair.
    ''' </summary>
    Private Sub txt_ObsPeso_Onze_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Onze.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Onze, "ObsPeso 11.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Onze_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Onze.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Onze, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Doze_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Doze.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Doze, "ObsPeso 12.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Doze_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Doze.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Doze, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Treze_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Treze.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Treze, "ObsPeso 13.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Treze_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Treze.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Treze, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsPeso_Quatorze_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Quatorze.GotFocus
        Call ComFocus(Me, txt_ObsPeso_Quatorze, "ObsPeso 14.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsPeso_Quatorze_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsPeso_Quatorze.LostFocus
        Call SemFocus(Me, txt_ObsPeso_Quatorze, Flag.Tipo_Numero)
    End Sub

    ''' <summary>
    ''' The ObsQtde series mirrors ObsPeso one for one, from 1 to 14, with only a caption per box.
    ''' </summary>
    Private Sub txt_ObsQtde_Um_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Um.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Um, "ObsQtde 1.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Um_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Um.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Um, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Dois_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Dois.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Dois, "ObsQtde 2.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Dois_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Dois.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Dois, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Tres_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Tres.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Tres, "ObsQtde 3.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Tres_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Tres.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Tres, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Quatro_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Quatro.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Quatro, "ObsQtde 4.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Quatro_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Quatro.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Quatro, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Cinco_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Cinco.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Cinco, "ObsQtde 5.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Cinco_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Cinco.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Cinco, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Seis_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Seis.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Seis, "ObsQtde 6.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Seis_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Seis.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Seis, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Sete_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Sete.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Sete, "ObsQtde 7.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Sete_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Sete.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Sete, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Oito_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Oito.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Oito, "ObsQtde 8.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Oito_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Oito.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Oito, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Nove_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Nove.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Nove, "ObsQtde 9.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Nove_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Nove.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Nove, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Dez_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Dez.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Dez, "ObsQtde 10.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Dez_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Dez.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Dez, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Onze_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Onze.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Onze, "ObsQtde 11.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Onze_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Onze.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Onze, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Doze_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Doze.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Doze, "ObsQtde 12.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Doze_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Doze.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Doze, Flag.Tipo_Numero)
    End Sub

    Private Sub txt_ObsQtde_Treze_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Treze.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Treze, "ObsQtde 13.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Treze_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Treze.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Treze, Flag.Tipo_Numero)
    End Sub

    ''' <summary>
    ''' Last ObsQtde box; its caption ends the numbered series at 14.
    ''' </summary>
    Private Sub txt_ObsQtde_Quatorze_GotFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Quatorze.GotFocus
        Call ComFocus(Me, txt_ObsQtde_Quatorze, "ObsQtde 14.", Flag.Tipo_Texto)
    End Sub

    Private Sub txt_ObsQtde_Quatorze_LostFocus(sender As Object, e As EventArgs) Handles txt_ObsQtde_Quatorze.LostFocus
        Call SemFocus(Me, txt_ObsQtde_Quatorze, Flag.Tipo_Numero)
    End Sub

    Private Sub btnOperacaoProducao_Click(sender As Object, e As EventArgs) Handles btnOperacaoProducao.Click
        Try
            ' The form name goes into shared Variaveis.frm_Nome before the search opens, so the
            ' value is in place while frm_PesqANP_Operacoes runs.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqANP_Operacoes, "", False, False)
            ' The code is read from Variaveis.Codigo_Pesquisado once Centra_Pesquisa returns, and
            ' CStr turns whatever it holds into text. Setting Text this way does not raise
            ' Validating, so the spreadsheet lookup below runs only when focus later leaves
            ' txtOperacaoProducao.
            txtOperacaoProducao.Text = CStr(Variaveis.Codigo_Pesquisado)

        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed or selected operation code against the operations worksheet. It only sets or
    ''' clears the error marker on the box and never sets e.Cancel, so the user can leave the box
    ''' with a code that has no match.
    ''' </summary>
    Private Sub txtOperacaoProducao_Validating(sender As Object, e As CancelEventArgs) Handles txtOperacaoProducao.Validating
        Try
            ' Same guard as the quantity boxes: text equal to Variaveis.txt_DescCampo skips the
            ' lookup entirely.
            If txtOperacaoProducao.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Trim(txtOperacaoProducao.Text) <> "" Then
                Dim sSQLConsulta, sSQL As String
                Dim Tabela_Apoio As DataSet = New DataSet
                Dim Fonte_Dados As BindingSource = New BindingSource

                ' Rows whose [ANPT011-SIMP] cell equals 'Cod. Agente ANP' are excluded, and the
                ' code is compared with column [F6]. Jet gives the name F6 to the sixth column
                ' when its header cell is blank.
                sSQLConsulta = "([ANPT011-SIMP] <> 'Cod. Agente ANP') AND ([F6] = ?)"

                ' [Operação$] names a worksheet of the workbook; the trailing $ is how the Jet
                ' Excel driver addresses a whole sheet.
                sSQL = "SELECT * FROM [Operação$] WHERE " & sSQLConsulta

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' DoEvents lets the status text repaint before the file search and the blocking
                ' spreadsheet query start.
                Application.DoEvents()

                Dim sArquivo As String = ""

                ' Initialize a String Array that represents all files in a directory.
                Dim Array_DADOS() As String = Directory.GetFiles(My.Application.Info.DirectoryPath & "\Tabelas Apoio")
                Dim sConexao As String
                ' With an empty folder, UBound is -1 and the loop body never runs, so sArquivo
                ' stays "" and the test after the loop reports the table as not found.
                For i As Integer = 0 To UBound(Array_DADOS)
                    ' Splitting the full path on the folder prefix and taking element 1 leaves the
                    ' bare file name. For example, the path of a file named T011x.xls yields
                    ' "T011x.xls".
                    sArquivo = Split(Array_DADOS(i).ToString, My.Application.Info.DirectoryPath & "\Tabelas Apoio\")(1)
                    ' The first file whose name starts with T011 wins, and the loop stops there.
                    ' If none matches, sArquivo keeps the last file's name, which fails the test
                    ' below.
                    If Mid(sArquivo, 1, 4) = "T011" Then Exit For
                Next
                If Mid(sArquivo, 1, 4) <> "T011" Then
                    MsgBox("Tabela de Apoio ANP [Operações] não Encontrada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' The Jet 4.0 OLE DB provider with Excel 8.0 extended properties opens the
                ' workbook found above; by default the first sheet row is read as column names.
                sConexao = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & My.Application.Info.DirectoryPath & "\Tabelas Apoio\" & sArquivo & ";Extended Properties=Excel 8.0;"
                Dim oleda As New OleDbDataAdapter(sSQL, sConexao)
                ' Jet OLE DB binds parameters by position, so this value fills the single ? in the
                ' WHERE clause and the name @F6 plays no part. The text is passed as a string.
                oleda.SelectCommand.Parameters.AddWithValue("@F6", txtOperacaoProducao.Text)
                ' The adapter opens and closes the connection itself, so no explicit Open is
                ' needed.
                oleda.Fill(Tabela_Apoio, 0)
                Fonte_Dados.DataSource = Tabela_Apoio

                ' Zero rows puts the not-found message on the box. Any match clears the message,
                ' but no data from the row is used.
                If Tabela_Apoio.Tables(0).Rows.Count <= 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtOperacaoProducao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtOperacaoProducao, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank code also clears the marker, so emptying the box removes an earlier
                ' not-found message.
                Call Provider_Erro(frm_Principal.ErrorProvider, txtOperacaoProducao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exep As Exception
            Call Trata_Erros(Exep.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtPercentualBiodiesel_GotFocus(sender As Object, e As EventArgs) Handles txt_PercentualBiodiesel.GotFocus
        ' Unlike the other boxes, this one calls ComFocus through the Procedures qualifier and
        ' passes Flag.Tipo_Numero on focus as well.
        Call Procedures.ComFocus(Me, txt_PercentualBiodiesel, "% Biodiesel.", Flag.Tipo_Numero)
    End Sub

    Private Sub ttxt_PercentualBiodiesel_LostFocus(sender As Object, e As EventArgs) Handles txt_PercentualBiodiesel.LostFocus
        Call Procedures.SemFocus(Me, txt_PercentualBiodiesel, Flag.Tipo_Numero)

    End Sub

    Private Sub txt_PercentualBiodiesel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PercentualBiodiesel.KeyPress
        ' Uses the same NumerosD filter as the quantity boxes, with the active control's text
        ' passed along so the current content can affect which key is accepted.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

#End Region

End Class
