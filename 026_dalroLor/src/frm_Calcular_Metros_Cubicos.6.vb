' Handles keyboard, focus and validation events for the measurement fields of a form that works
' out an area, and possibly a quantity, from height and width. Numeric fields pass every keystroke
' through Funcoes.NumerosD, and the focus handlers hand each field to Procedures.ComFocus and
' SemFocus. Leaving height or width multiplies the two into txt_NrAreaAtendida. When the
' form-level flag xRealizarCalculoAreaTotal is set, txt_NrQuantidade is then recomputed by
' ObterCalculoPorArea. Every successful validation ends in Formata_Campos. Fields holding the
' shared placeholder Variaveis.txt_DescCampo are skipped.
Partial Public Class frm_Calcular_Metros_Cubicos
    Inherits System.Windows.Forms.Form

#Region "Variáves"
#End Region

#Region "Campos de Tela"
    Private Sub txtLarguraAreaAtendida_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLarguraAreaAtendida.KeyDown
        If e.KeyCode = Keys.F5 Then
            ' Stores this form's name in the shared frm_Chamou field before the lookup form is
            ' shown.
            Variaveis.frm_Chamou = Me.Name
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub

    Private Sub txtLarguraAreaAtendida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLarguraAreaAtendida.KeyPress
        ' The typed character becomes a code and is passed with the active control's current text
        ' to NumerosD. The returned code replaces the keystroke. The handler reads ActiveControl
        ' rather than sender.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtAlturaAreaAtendida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlturaAreaAtendida.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtAlturaAreaAtendida_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtAlturaAreaAtendida.Validating
        ' An empty field is given the placeholder text. The next check then exits, so an empty
        ' height never reaches the multiplication.
        If txtAlturaAreaAtendida.Text = "" Then txtAlturaAreaAtendida.Text = Variaveis.txt_DescCampo

        If txtAlturaAreaAtendida.Text = Variaveis.txt_DescCampo Then
            Exit Sub
        End If

        ' The area is height times width, so 2.5 and 4 give 10. It is written before the quantity
        ' step so that ObterCalculoPorArea runs after the area is updated.
        txt_NrAreaAtendida.Text = Decimal.Parse(txtAlturaAreaAtendida.Text) * Decimal.Parse(txtLarguraAreaAtendida.Text)

        ' The quantity is overwritten only while xRealizarCalculoAreaTotal is True. Otherwise it
        ' keeps its previous value.
        If xRealizarCalculoAreaTotal Then
            txt_NrQuantidade.Text = ObterCalculoPorArea().ToString
        End If

        ' Formatting runs last, after both the area and the quantity have been written.
        Call Formata_Campos()
    End Sub

    Private Sub txtLarguraAreaAtendida_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLarguraAreaAtendida.Validating
        If txtLarguraAreaAtendida.Text = "" Then txtLarguraAreaAtendida.Text = Variaveis.txt_DescCampo

        If txtLarguraAreaAtendida.Text = Variaveis.txt_DescCampo Then
            Exit Sub
        End If

        ' Same product as in the height handler. The two handlers hold identical logic, so a
        ' change to one should be mirrored in the other.
        txt_NrAreaAtendida.Text = Decimal.Parse(txtAlturaAreaAtendida.Text) * Decimal.Parse(txtLarguraAreaAtendida.Text)

        If xRealizarCalculoAreaTotal Then
            txt_NrQuantidade.Text = ObterCalculoPorArea().ToString
        End If

        Call Formata_Campos()
    End Sub

    Private Sub txtAlturaAreaAtendida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlturaAreaAtendida.GotFocus
        Call Procedures.ComFocus(Me, txtAlturaAreaAtendida, "Altura.", 0)
    End Sub

    Private Sub txtLarguraAreaAtendida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLarguraAreaAtendida.GotFocus
        Call Procedures.ComFocus(Me, txtLarguraAreaAtendida, "Largura.", 0)
    End Sub

    Private Sub txt_NrIndicePeso_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrIndicePeso.GotFocus
        Call Procedures.ComFocus(Me, txt_NrIndicePeso, "Peso do produto.", 0)
    End Sub

    Private Sub txt_NrIndicePeso_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrIndicePeso.LostFocus
        ' Counterpart of the ComFocus call in GotFocus. It passes 2 where ComFocus passes 0.
        Call Procedures.SemFocus(Me, txt_NrIndicePeso, 2)
    End Sub

    Private Sub txt_NrIndicePeso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrIndicePeso.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrIndicePeso_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrIndicePeso.Validating
        Try
            If txt_NrIndicePeso.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            ' The error is reported with the handler's name taken through reflection and with the
            ' form name. e.Cancel is never set, so focus still leaves the field.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDensidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDensidade.Validating
        Try
            If txt_NrDensidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDensidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDensidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrCorte_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCorte.Validating
        Try
            If txt_NrCorte.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCorte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCorte.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
#End Region

End Class
