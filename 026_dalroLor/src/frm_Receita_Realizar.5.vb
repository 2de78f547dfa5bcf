' Handles the field events for the form's company, cost-center, date and revenue-amount inputs.
' The two code lookups run an ADODB query on the shared CnBanco connection and copy the returned
' description into a label. If no row matches, they set an ErrorProvider message and cancel
' validation. Pressing the Cd_Campo_Pesq key opens the same search form as the matching button,
' after the form's name is stored in frm_Nome. The date and amount fields route keystrokes through
' Numeros or NumerosD and check or reformat on Validating. Enter in the amount field leads to
' Gravar(0) once the user confirms.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Receita_Realizar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parses in the current culture and writes the number back in invariant form, so the SQL
    ''' always gets a dot decimal. For example, under a culture using comma decimals, "1.234,5"
    ''' becomes "1234.5". Text that is not a number throws, and the calling handler's Try block
    ''' catches it.
    ''' </summary>
    Private Function Valor_Numerico(ByVal Texto As String) As String
        Return Decimal.Parse(Texto, NumberStyles.Any, CultureInfo.CurrentCulture).ToString(CultureInfo.InvariantCulture)
    End Function

#Region "DADOS DA EMPRESA"
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The configurable search key does the same thing as clicking the search button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' An empty branch shows the error but does not set e.Cancel, so focus can still leave
            ' the field.
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Text equal to txt_DescCampo skips the lookup and leaves the error state as it
                ' is.
                If txt_Filial.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txt_Filial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    ' Lets the status bar repaint before the blocking query runs.
                    Application.DoEvents()
                    Dim rc As New Recordset
                    With rc
                        .ActiveConnection = CnBanco
                        ' A client-side cursor is what makes RecordCount below hold a real count
                        ' for the test against zero.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Dim ssql As String
                        ' The filter uses both the branch and the company, so a branch code that
                        ' exists only under another company is reported as not found.
                        ssql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " + Valor_Numerico(txt_Filial.Text) + " And CD_EMPRESA = " + Valor_Numerico(txt_Empresa.Text)
                        Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0L, rc, ssql)
                        ssql = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling keeps focus in the field until a valid code or a search
                            ' result is entered.
                            e.Cancel = True
                        Else
                            lbl_Filial.Text = .Fields("DS_FILIAL").Value
                            ' Passing an empty message clears any earlier error icon on the field.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rc = Nothing
                Else
                    ' Non-numeric text clears the label and flags the field, but does not cancel,
                    ' unlike the not-found case.
                    lbl_Filial.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        ' The form name is placed in the shared frm_Nome before the search form opens.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
    End Sub
#End Region

#Region "CENTRO DE CUSTO"
    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.GotFocus
        ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custos.", 0)
    End Sub

    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo.LostFocus
        SemFocus(Me, txt_Centro_Custo, 1)
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        ' The keystroke is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Centro_Custo_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            ' Unlike the branch field, an empty cost center is accepted: the error and the
            ' description are cleared.
            If txt_Centro_Custo.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                lbl_Centro_Custo.Text = ""
                Exit Sub
            End If

            If IsNumeric(txt_Centro_Custo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()
                Dim rc As New Recordset
                With rc
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim ssql As String
                    ' Only rows with X_ATIVO = 1 and X_TIPO_CONTA = 'A' match. An existing code
                    ' that is inactive or of another type therefore fails the same way as an
                    ' unknown code.
                    ssql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " + Valor_Numerico(txt_Centro_Custo.Text) + " And CD_EMPRESA = " +
                           Valor_Numerico(txt_Empresa.Text) + " And X_ATIVO = 1 And X_TIPO_CONTA = 'A' "
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0L, rc, ssql)
                    ssql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Same focus-holding rule as the branch lookup.
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rc = Nothing
            Else
                lbl_Centro_Custo.Text = ""
                ' Non-numeric text shows the required-field message without cancelling.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "DATA INICIO"
    Private Sub txt_DtInicio_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicio.GotFocus
        ComFocus(Me, txt_DtInicio, "Data de Início.", 0)
    End Sub

    Private Sub txt_DtInicio_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicio.LostFocus
        SemFocus(Me, txt_DtInicio, 1)
    End Sub

    Private Sub txt_DtInicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicio_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicio.Validating
        Try
            ' A blank start date is accepted without formatting.
            If Trim(txt_DtInicio.Text) = "" Then Exit Sub
            ' Format_Data is given the control and its text; a False result holds focus in the
            ' field.
            If Not Format_Data(txt_DtInicio, txt_DtInicio.Text) Then e.Cancel = True
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "DATA FINAL"
    Private Sub txt_DtFim_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFim.GotFocus
        ComFocus(Me, txt_DtFim, "Data de Fim.", 0)
    End Sub

    Private Sub txt_DtFim_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFim.LostFocus
        SemFocus(Me, txt_DtFim, 1)
    End Sub

    Private Sub txt_DtFim_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFim.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFim_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFim.Validating
        Try
            If Trim(txt_DtFim.Text) = "" Then Exit Sub

            ' Even after a failed format, the code still goes on to the range check below.
            If Not Format_Data(txt_DtFim, txt_DtFim.Text) Then e.Cancel = True

            ' Both fields must hold parseable dates; VB's And evaluates both IsDate calls.
            If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
                ' Dates are read in the current culture. With a start of 10/05 and an end of 01/05
                ' in day/month order, the end is earlier, so the error appears on txt_DtInicio,
                ' not on this field, and validation is not cancelled.
                If CDate(txt_DtFim.Text) < CDate(txt_DtInicio.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "RECEITA A REALIZAR"
    Private Sub txt_VlReceitaRealizar_GotFocus(sender As Object, e As EventArgs) Handles txt_VlReceitaRealizar.GotFocus
        ComFocus(Me, txt_VlReceitaRealizar, "Receita a Realizar.", 0)
    End Sub

    Private Sub txt_VlReceitaRealizar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlReceitaRealizar.KeyPress
        ' If the current text is already non-numeric, the key is marked as handled.
        If txt_VlReceitaRealizar.Text <> "" AndAlso Not IsNumeric(txt_VlReceitaRealizar.Text) Then e.Handled = True

        ' NumerosD receives both the character code and the active control's current text, so the
        ' replacement can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlReceitaRealizar_LostFocus(sender As Object, e As EventArgs) Handles txt_VlReceitaRealizar.LostFocus
        SemFocus(Me, txt_VlReceitaRealizar, 1)
    End Sub

    Private Sub txt_VlReceitaRealizar_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlReceitaRealizar.Validating
        Try
            ' Skips reformatting when the text equals txt_DescCampo.
            If txt_VlReceitaRealizar.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlReceitaRealizar_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlReceitaRealizar.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key stops Enter from reaching KeyPress and the field.
                e.SuppressKeyPress = True
                ' A non-numeric lbl_Cod takes the new-entry confirmation. A numeric one takes the
                ' save path, which is gated by permission.
                If Not IsNumeric(lbl_Cod.Text) Then
                    ' DefaultButton2 makes No the default, so a stray second Enter does not
                    ' confirm the entry.
                    If MsgBox("Confirma Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' Gravar(0) is called only on Yes. lbl_Cod is then tested again
                        ' afterwards.
                        Gravar(0)
                    End If
                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                Else
                    ' The save prompt appears only when the current TbPermissoes row allows
                    ' changes and btn_Editar is disabled. If either is not the case, Enter does
                    ' nothing here.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                        End If
                    End If
                End If
            End If
        Catch Ex As Exception
            ' Errors are reported with the handler name rather than rethrown, so the key event
            ' ends quietly.
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
