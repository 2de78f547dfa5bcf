' Handles focus, keystroke and validation events for the twenty-three numeric entry boxes of this
' pre-calculation form, with every box wired to the same four handlers. On entry a box passes
' itself and a label text to Procedures.ComFocus, and on exit it passes itself to
' Procedures.SemFocus. Each keystroke goes through Funcoes.NumerosD, which returns the character
' code that actually reaches the box. On validation a box compares its text with the shared
' Variaveis.txt_DescCampo value and, unless they match, calls the form's Formata_Campos, so an
' edit to any box funnels into that one parameterless routine. Exceptions from that call are
' caught in each handler and reported through Procedures.Trata_Erros, and no handler sets
' e.Cancel.
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs each time the unit-value box gains focus. It passes the form, the box, the label text
    ''' and 0 to Procedures.ComFocus; every GotFocus handler in this file uses this same call shape.
    ''' </summary>
    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus
        Procedures.ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)
    End Sub
    ''' <summary>
    ''' Turns the pressed key into its character code and lets Funcoes.NumerosD pick the code to
    ''' keep, given the text already in the focused box. The result is written back into e.KeyChar,
    ''' so typing 5 sends 53, and a returned 53 lets the 5 through unchanged.
    ''' </summary>
    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' NumerosD must return a value from 0 to 65535, or Convert.ToChar throws here; this
        ' handler has no Try block, so such an exception is not routed to Trata_Erros.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' The exit call passes 1 where the entry call passes 0. Every box here uses that same 0/1
    ''' pair, so a new box should copy it as it stands.
    ''' </summary>
    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.LostFocus
        Procedures.SemFocus(Me, txt_VlUnitario, 1)
    End Sub
    ''' <summary>
    ''' With keyboard navigation WinForms raises Validating before LostFocus, and with the mouse it
    ''' raises LostFocus first, so Formata_Campos may run before or after SemFocus.
    ''' </summary>
    Private Sub txt_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating


        Try
            ' When the box text equals Variaveis.txt_DescCampo, the handler returns before any
            ' formatting, so that exact text is never handed to Formata_Campos.
            If txt_VlUnitario.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos takes no argument, so it cannot tell which box triggered it; the
            ' whole routine reruns on the validation of any box in this file.
            Formata_Campos()

        Catch ex As Exception
            ' The report joins the exception message, a line break and "Natureza do Evento: " with
            ' the reflected method name, here txt_VlUnitario_Validating, so it shows which box
            ' failed. The form's Name and Nothing fill the last two arguments. Because the
            ' exception is absorbed and e.Cancel stays False, focus still moves on.
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only the label text differs between the GotFocus handlers, so a new box needs just its own
    ''' description in this argument.
    ''' </summary>
    Private Sub txt_VlFrete_Nacional_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_Nacional.GotFocus
        Procedures.ComFocus(Me, txt_VlFrete_Nacional, "Valor do Frete Nacional.", 0)
    End Sub
    Private Sub txt_VlFrete_Nacional_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_Nacional.KeyPress
        ' Reads Me.ActiveControl.Text rather than the sender, which relies on the national freight
        ' box being the focused control while its keys arrive.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_Nacional_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_Nacional.LostFocus
        Procedures.SemFocus(Me, txt_VlFrete_Nacional, 1)
    End Sub
    ''' <summary>
    ''' Wired through the Handles clause, so renaming txt_VlFrete_Nacional in the designer also
    ''' requires updating this clause and the three above it.
    ''' </summary>
    Private Sub txt_VlFrete_Nacional_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete_Nacional.Validating


        Try
            If txt_VlFrete_Nacional.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Any accepted change to the national freight box triggers the same full pass of
            ' Formata_Campos as the unit-value box.
            Formata_Campos()

        Catch ex As Exception
            ' The error is reported rather than rethrown, so a failure in the formatting pass does
            ' not stop the user from moving on to the next box.
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' International freight gets the same entry call as national freight, with its own label text.
    ''' </summary>
    Private Sub txt_VlFrete_Internacional_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_Internacional.GotFocus
        Procedures.ComFocus(Me, txt_VlFrete_Internacional, "Valor do Frete Internacional.", 0)
    End Sub
    Private Sub txt_VlFrete_Internacional_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_Internacional.KeyPress
        ' Runs the same key filter, so both freight boxes accept exactly the same characters.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlFrete_Internacional_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_Internacional.LostFocus
        Procedures.SemFocus(Me, txt_VlFrete_Internacional, 1)
    End Sub
    Private Sub txt_VlFrete_Internacional_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete_Internacional.Validating


        Try
            ' A box whose text matches the shared Variaveis.txt_DescCampo value skips formatting
            ' even if its neighbours changed, so the pass runs only when a box with other text is
            ' validated.
            If txt_VlFrete_Internacional.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The total box is editable like the input boxes: it has the same key filter and validation,
    ''' so typing a total also triggers Formata_Campos.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTotal.GotFocus
        Procedures.ComFocus(Me, txt_VlTotal, "Valor Total.", 0)
    End Sub
    Private Sub txt_VlTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlTotal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlTotal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTotal.LostFocus
        Procedures.SemFocus(Me, txt_VlTotal, 1)
    End Sub
    ''' <summary>
    ''' A change to the total reruns the same parameterless pass as a change to any input; nothing
    ''' here separates derived values from entered ones.
    ''' </summary>
    Private Sub txt_VlTotal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlTotal.Validating


        Try
            If txt_VlTotal.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The currency-total box follows the same entry and exit pattern as the local total, with its
    ''' own label text.
    ''' </summary>
    Private Sub txt_VlTotal_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTotal_Moeda.GotFocus
        Procedures.ComFocus(Me, txt_VlTotal_Moeda, "Valor Total Moeda.", 0)
    End Sub
    Private Sub txt_VlTotal_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlTotal_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlTotal_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTotal_Moeda.LostFocus
        Procedures.SemFocus(Me, txt_VlTotal_Moeda, 1)
    End Sub
    Private Sub txt_VlTotal_Moeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlTotal_Moeda.Validating


        Try
            ' The same guard as the other boxes: matching text skips formatting, and any other
            ' text, including an empty box, goes on to Formata_Campos.
            If txt_VlTotal_Moeda.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The IPI percentage box uses the same key filter as the money boxes. This file applies no
    ''' 0-100 range check, and the only gates are NumerosD and the guard in Validating.
    ''' </summary>
    Private Sub txt_PrIPI_GotFocus(sender As Object, e As EventArgs) Handles txt_PrIPI.GotFocus
        Procedures.ComFocus(Me, txt_PrIPI, "Percentual do IPI.", 0)
    End Sub
    Private Sub txt_PrIPI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrIPI.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrIPI_LostFocus(sender As Object, e As EventArgs) Handles txt_PrIPI.LostFocus
        Procedures.SemFocus(Me, txt_PrIPI, 1)
    End Sub
    Private Sub txt_PrIPI_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrIPI.Validating


        Try
            ' Compares against the shared value with the = operator, which under VB's default
            ' Option Compare Binary is case-sensitive and exact.
            If txt_PrIPI.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Entry for the IPI amount, which sits beside its percentage box with an identical handler
    ''' set.
    ''' </summary>
    Private Sub txt_VlIPI_GotFocus(sender As Object, e As EventArgs) Handles txt_VlIPI.GotFocus
        Procedures.ComFocus(Me, txt_VlIPI, "Valor do IPI.", 0)
    End Sub
    Private Sub txt_VlIPI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlIPI.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlIPI_LostFocus(sender As Object, e As EventArgs) Handles txt_VlIPI.LostFocus
        Procedures.SemFocus(Me, txt_VlIPI, 1)
    End Sub
    ''' <summary>
    ''' Validating either IPI box, percentage or amount, reruns the same pass, so this file sets no
    ''' priority between the two.
    ''' </summary>
    Private Sub txt_VlIPI_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlIPI.Validating


        Try
            If txt_VlIPI.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The label text for the II percentage is passed exactly as written.
    ''' </summary>
    Private Sub txt_PrII_GotFocus(sender As Object, e As EventArgs) Handles txt_PrII.GotFocus
        Procedures.ComFocus(Me, txt_PrII, "Percental do II.", 0)
    End Sub
    Private Sub txt_PrII_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrII.KeyPress
        ' Each KeyPress handler in this file replaces e.KeyChar unconditionally, even when
        ' NumerosD returns the same code that was typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrII_LostFocus(sender As Object, e As EventArgs) Handles txt_PrII.LostFocus
        Procedures.SemFocus(Me, txt_PrII, 1)
    End Sub
    Private Sub txt_PrII_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrII.Validating


        Try
            If txt_PrII.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Reaching this call means the II percentage text differs from
            ' Variaveis.txt_DescCampo.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Entry for the II amount box.
    ''' </summary>
    Private Sub txt_VlII_GotFocus(sender As Object, e As EventArgs) Handles txt_VlII.GotFocus
        Procedures.ComFocus(Me, txt_VlII, "Valor do II.", 0)
    End Sub
    Private Sub txt_VlII_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlII.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlII_LostFocus(sender As Object, e As EventArgs) Handles txt_VlII.LostFocus
        Procedures.SemFocus(Me, txt_VlII, 1)
    End Sub
    Private Sub txt_VlII_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlII.Validating


        Try
            If txt_VlII.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The II amount shares the same pass, so changing either II box leads to the same
            ' recalculation path.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Bank expenses follow the same entry pattern, with the description text passed to ComFocus.
    ''' </summary>
    Private Sub txt_VlDespesas_Bancarias_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDespesas_Bancarias.GotFocus
        Procedures.ComFocus(Me, txt_VlDespesas_Bancarias, "Valor das Despesas Bancárias.", 0)
    End Sub
    Private Sub txt_VlDespesas_Bancarias_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDespesas_Bancarias.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlDespesas_Bancarias_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDespesas_Bancarias.LostFocus
        Procedures.SemFocus(Me, txt_VlDespesas_Bancarias, 1)
    End Sub
    Private Sub txt_VlDespesas_Bancarias_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDespesas_Bancarias.Validating


        Try
            If txt_VlDespesas_Bancarias.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Bank expenses trigger the full Formata_Campos pass on validation like every other
            ' box.
            Formata_Campos()

        Catch ex As Exception
            ' GetCurrentMethod is evaluated inside the Catch block, so the reported name is this
            ' Validating handler, not a method inside Formata_Campos where the exception arose.
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Entry for the insurance box.
    ''' </summary>
    Private Sub txt_VlSeguro_GotFocus(sender As Object, e As EventArgs) Handles txt_VlSeguro.GotFocus
        Procedures.ComFocus(Me, txt_VlSeguro, "Valor do Seguro.", 0)
    End Sub
    Private Sub txt_VlSeguro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlSeguro.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlSeguro_LostFocus(sender As Object, e As EventArgs) Handles txt_VlSeguro.LostFocus
        Procedures.SemFocus(Me, txt_VlSeguro, 1)
    End Sub
    Private Sub txt_VlSeguro_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlSeguro.Validating


        Try
            If txt_VlSeguro.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The insurance value enters the same formatting pass as the other boxes when it is
            ' validated.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Entry for the import licence box; its label text is passed as written.
    ''' </summary>
    Private Sub txt_VlLicenca_Importacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlLicenca_Importacao.GotFocus
        Procedures.ComFocus(Me, txt_VlLicenca_Importacao, "Valor da Licença de Importação.", 0)
    End Sub
    Private Sub txt_VlLicenca_Importacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlLicenca_Importacao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlLicenca_Importacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlLicenca_Importacao.LostFocus
        Procedures.SemFocus(Me, txt_VlLicenca_Importacao, 1)
    End Sub
    Private Sub txt_VlLicenca_Importacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlLicenca_Importacao.Validating


        Try
            If txt_VlLicenca_Importacao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The import licence value goes through the same formatting routine once its text
            ' differs from the shared guard value.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The brokerage percentage box pairs with the brokerage amount box below; both use the full
    ''' four-handler set.
    ''' </summary>
    Private Sub txt_PrCorretagem_GotFocus(sender As Object, e As EventArgs) Handles txt_PrCorretagem.GotFocus
        Procedures.ComFocus(Me, txt_PrCorretagem, "Percentual de Corretagem.", 0)
    End Sub
    Private Sub txt_PrCorretagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrCorretagem.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrCorretagem_LostFocus(sender As Object, e As EventArgs) Handles txt_PrCorretagem.LostFocus
        Procedures.SemFocus(Me, txt_PrCorretagem, 1)
    End Sub
    ''' <summary>
    ''' As with the tax percentages, no range limit is applied to the brokerage rate in this file
    ''' before Formata_Campos runs.
    ''' </summary>
    Private Sub txt_PrCorretagem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrCorretagem.Validating


        Try
            If txt_PrCorretagem.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Entry for the brokerage amount box.
    ''' </summary>
    Private Sub txt_VlCorretagem_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCorretagem.GotFocus
        Procedures.ComFocus(Me, txt_VlCorretagem, "Valor de Corretagem.", 0)
    End Sub
    Private Sub txt_VlCorretagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCorretagem.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCorretagem_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCorretagem.LostFocus
        Procedures.SemFocus(Me, txt_VlCorretagem, 1)
    End Sub
    Private Sub txt_VlCorretagem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCorretagem.Validating


        Try
            If txt_VlCorretagem.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Validating the brokerage amount reruns the same pass as validating the brokerage
            ' rate.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Entry for the rental value box.
    ''' </summary>
    Private Sub txt_VlLocacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlLocacao.GotFocus
        Procedures.ComFocus(Me, txt_VlLocacao, "Valor de Locação.", 0)
    End Sub
    Private Sub txt_VlLocacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlLocacao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlLocacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlLocacao.LostFocus
        Procedures.SemFocus(Me, txt_VlLocacao, 1)
    End Sub
    Private Sub txt_VlLocacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlLocacao.Validating


        Try
            If txt_VlLocacao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The rental value is validated through the same guard and shared routine.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The DPF expenses box follows the naming txt_Despesas_DPF without the Vl prefix, and its
    ''' handlers are named to match.
    ''' </summary>
    Private Sub txt_Despesas_DPF_GotFocus(sender As Object, e As EventArgs) Handles txt_Despesas_DPF.GotFocus
        Procedures.ComFocus(Me, txt_Despesas_DPF, "Valor Despesas DPF.", 0)
    End Sub
    Private Sub txt_Despesas_DPF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Despesas_DPF.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Despesas_DPF_LostFocus(sender As Object, e As EventArgs) Handles txt_Despesas_DPF.LostFocus
        Procedures.SemFocus(Me, txt_Despesas_DPF, 1)
    End Sub
    Private Sub txt_Despesas_DPF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Despesas_DPF.Validating


        Try
            ' The guard compares the DPF box's own text, so each handler must check its own
            ' control and not the sender.
            If txt_Despesas_DPF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Entry for the customs expenses box.
    ''' </summary>
    Private Sub txt_VlDespesas_Alfandega_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDespesas_Alfandega.GotFocus
        Procedures.ComFocus(Me, txt_VlDespesas_Alfandega, "Valor de Despesas Alfândega.", 0)
    End Sub
    Private Sub txt_VlDespesas_Alfandega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDespesas_Alfandega.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlDespesas_Alfandega_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDespesas_Alfandega.LostFocus
        Procedures.SemFocus(Me, txt_VlDespesas_Alfandega, 1)
    End Sub
    Private Sub txt_VlDespesas_Alfandega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDespesas_Alfandega.Validating


        Try
            If txt_VlDespesas_Alfandega.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Customs expenses join the same formatting pass on validation.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The AFRMM amount box is named as it stands and uses the same handler set.
    ''' </summary>
    Private Sub txt_VlAFRMM_GotFocus(sender As Object, e As EventArgs) Handles txt_VlAFRMM.GotFocus
        Procedures.ComFocus(Me, txt_VlAFRMM, "Valor AFRMM.", 0)
    End Sub
    Private Sub txt_VlAFRMM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlAFRMM.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlAFRMM_LostFocus(sender As Object, e As EventArgs) Handles txt_VlAFRMM.LostFocus
        Procedures.SemFocus(Me, txt_VlAFRMM, 1)
    End Sub
    Private Sub txt_VlAFRMM_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlAFRMM.Validating


        Try
            If txt_VlAFRMM.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Validating the AFRMM box reruns Formata_Campos like every other box.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Entry for the commission box.
    ''' </summary>
    Private Sub txt_VlComissao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlComissao.GotFocus
        Procedures.ComFocus(Me, txt_VlComissao, "Valor da Comissão.", 0)
    End Sub
    Private Sub txt_VlComissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlComissao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlComissao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlComissao.LostFocus
        Procedures.SemFocus(Me, txt_VlComissao, 1)
    End Sub
    Private Sub txt_VlComissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlComissao.Validating


        Try
            If txt_VlComissao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The commission value reaches Formata_Campos only after passing the shared-text
            ' guard.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Entry for the storage box.
    ''' </summary>
    Private Sub txt_VlArmazenagem_GotFocus(sender As Object, e As EventArgs) Handles txt_VlArmazenagem.GotFocus
        Procedures.ComFocus(Me, txt_VlArmazenagem, "Valor de Armazenagem.", 0)
    End Sub
    Private Sub txt_VlArmazenagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlArmazenagem.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlArmazenagem_LostFocus(sender As Object, e As EventArgs) Handles txt_VlArmazenagem.LostFocus
        Procedures.SemFocus(Me, txt_VlArmazenagem, 1)
    End Sub
    Private Sub txt_VlArmazenagem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlArmazenagem.Validating


        Try
            If txt_VlArmazenagem.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Storage is validated through the same routine, and any exception is reported under
            ' this handler's name.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The THC box is named as it stands; its label text is passed to ComFocus as written.
    ''' </summary>
    Private Sub txt_VlTHC_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTHC.GotFocus
        Procedures.ComFocus(Me, txt_VlTHC, "Valor THC.", 0)
    End Sub
    Private Sub txt_VlTHC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlTHC.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlTHC_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTHC.LostFocus
        Procedures.SemFocus(Me, txt_VlTHC, 1)
    End Sub
    Private Sub txt_VlTHC_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlTHC.Validating


        Try
            If txt_VlTHC.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Validating the THC value reruns the full pass.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Entry for the dispatch fee box.
    ''' </summary>
    Private Sub txt_VlTaxa_Exped_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTaxa_Exped.GotFocus
        Procedures.ComFocus(Me, txt_VlTaxa_Exped, "Valor Taxa de Expedição.", 0)
    End Sub
    Private Sub txt_VlTaxa_Exped_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlTaxa_Exped.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlTaxa_Exped_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTaxa_Exped.LostFocus
        Procedures.SemFocus(Me, txt_VlTaxa_Exped, 1)
    End Sub
    Private Sub txt_VlTaxa_Exped_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlTaxa_Exped.Validating


        Try
            If txt_VlTaxa_Exped.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The dispatch fee goes through the same guard and formatting call as the other boxes.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The Siscomex fee box is the last one handled here; a new box added to the form needs all
    ''' four handlers on this pattern to take part in the formatting pass.
    ''' </summary>
    Private Sub txt_VlTaxa_Siscomex_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTaxa_Siscomex.GotFocus
        Procedures.ComFocus(Me, txt_VlTaxa_Siscomex, "Valor Siscomex.", 0)
    End Sub
    Private Sub txt_VlTaxa_Siscomex_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlTaxa_Siscomex.KeyPress
        ' Uses the same NumerosD filter, so the Siscomex fee accepts the same characters as every
        ' other box.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlTaxa_Siscomex_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTaxa_Siscomex.LostFocus
        Procedures.SemFocus(Me, txt_VlTaxa_Siscomex, 1)
    End Sub
    Private Sub txt_VlTaxa_Siscomex_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlTaxa_Siscomex.Validating


        Try
            ' Matching text returns early, so the Siscomex box triggers no formatting while it
            ' holds the shared guard value.
            If txt_VlTaxa_Siscomex.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Validating the Siscomex fee reruns the same parameterless routine as all the other
            ' boxes.
            Formata_Campos()

        Catch ex As Exception
            ' The error is reported here with the name txt_VlTaxa_Siscomex_Validating, and focus
            ' is not held on the box.
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
