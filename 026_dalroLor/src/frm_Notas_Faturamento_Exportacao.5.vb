' Handles the field events of the export-declaration section of the invoice form: dates,
' declaration number, country, freight, insurance, goods and exchange-rate values, and the
' currency code. Each field follows the same cycle. GotFocus calls ComFocus with a hint text,
' KeyPress filters keys through Numeros or NumerosD, LostFocus calls SemFocus (value and currency
' fields then call Formata_Campos), and Validating checks the content and sets or clears the icon
' on frm_Principal.ErrorProvider. The currency code is looked up in the database through ADODB to
' fill lbl_Moeda. Pressing Enter in the exchange-rate field formats the fields and, after
' confirmation, calls Gravar(0).
Imports ADODB
Imports System.ComponentModel
Partial Public Class frm_Notas_Faturamento_Exportacao
    Inherits System.Windows.Forms.Form

    Private Sub txt_DtDeclaracao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtDeclaracao.Validating
        Try
            ' Text equal to txt_DescCampo counts as no input and skips every check, so any error
            ' icon already on the box stays as it was.
            If txt_DtDeclaracao.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_DtDeclaracao.Text) <> "" Then
                ' Format_Data returns False when the text is not accepted as a date; cancelling
                ' the event keeps focus in the box until the date is corrected.
                If Not Format_Data(txt_DtDeclaracao, txt_DtDeclaracao.Text) Then
                    e.Cancel = True
                End If
            Else
                ' An empty date is not cancelled, so focus may leave, but the mandatory-field icon
                ' stays until the box is validated again.
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtDeclaracao, "Data da Declaração é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Exceptions are not rethrown: Trata_Erros gets the message plus this handler's name,
            ' found by reflection, and the form name, and e.Cancel keeps whatever value it had.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtConhecimento_Embarque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtConhecimento_Embarque.GotFocus
        Call ComFocus(Me, txt_DtConhecimento_Embarque, "Data do Conhecimento de Embarque.", 0)
    End Sub

    Private Sub txt_DtConhecimento_Embarque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtConhecimento_Embarque.LostFocus
        Call SemFocus(Me, txt_DtConhecimento_Embarque, 1)
    End Sub

    Private Sub txt_DtConhecimento_Embarque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtConhecimento_Embarque.KeyPress
        ' Numeros receives the typed key code and returns the code to keep; its result replaces
        ' the character the user typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same flow as the declaration date, except that an empty value is optional: an empty message
    ''' passed to Provider_Erro clears the icon instead of setting one.
    ''' </summary>
    Private Sub txt_DtConhecimento_Embarque_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtConhecimento_Embarque.Validating
        Try
            If txt_DtConhecimento_Embarque.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_DtConhecimento_Embarque.Text) <> "" Then
                If Not Format_Data(txt_DtConhecimento_Embarque, txt_DtConhecimento_Embarque.Text) Then
                    e.Cancel = True
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtConhecimento_Embarque, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtRegistro_Exportacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRegistro_Exportacao.GotFocus
        Call ComFocus(Me, txt_DtRegistro_Exportacao, "Data do Registro de Exportação.", 0)
    End Sub

    Private Sub txt_DtRegistro_Exportacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRegistro_Exportacao.LostFocus
        Call SemFocus(Me, txt_DtRegistro_Exportacao, 1)
    End Sub

    Private Sub txt_DtRegistro_Exportacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtRegistro_Exportacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same rules as the bill-of-lading date: a bad date cancels, and an empty box is allowed and
    ''' clears the icon.
    ''' </summary>
    Private Sub txt_DtRegistro_Exportacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtRegistro_Exportacao.Validating
        Try
            If txt_DtRegistro_Exportacao.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_DtRegistro_Exportacao.Text) <> "" Then
                If Not Format_Data(txt_DtRegistro_Exportacao, txt_DtRegistro_Exportacao.Text) Then
                    e.Cancel = True
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtRegistro_Exportacao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only presence is checked: empty text sets the mandatory message, any other text clears it,
    ''' and the event is never cancelled, so focus can always move on.
    ''' </summary>
    Private Sub txt_NrDeclaracao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDeclaracao.Validating
        Try
            If txt_NrDeclaracao.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_NrDeclaracao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "Número da Declaração é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same presence check as the declaration number, applied to the country box.
    ''' </summary>
    Private Sub txt_Pais_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Pais.Validating
        Try
            If txt_Pais.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Pais.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Pais, "País é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Pais, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFrete_NF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.GotFocus
        Call ComFocus(Me, txt_VlFrete_NF, "Valor do Frete.", 0)
    End Sub

    Private Sub txt_VlFrete_NF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        ' NumerosD also gets the current text of the active control, which is this box while it
        ' has focus, so its decision on a key can depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_NF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.LostFocus
        Call SemFocus(Me, txt_VlFrete_NF, 1)
        ' Formata_Campos runs each time a value box loses focus, after SemFocus, so the form's
        ' formatting is reapplied after every edit.
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlSeguro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlSeguro.GotFocus
        Call ComFocus(Me, txt_VlSeguro, "Valor do Seguro.", 0)
    End Sub

    Private Sub txt_VlSeguro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlSeguro.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlSeguro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlSeguro.LostFocus
        Call SemFocus(Me, txt_VlSeguro, 1)
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlMercadorias_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMercadorias.GotFocus
        Call ComFocus(Me, txt_VlMercadorias, "Valor das Mercadorias.", 0)
    End Sub

    Private Sub txt_VlMercadorias_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMercadorias.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMercadorias_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMercadorias.LostFocus
        Call SemFocus(Me, txt_VlMercadorias, 1)
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlCotacaoDia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacaoDia.GotFocus
        Call ComFocus(Me, txt_VlCotacaoDia, "Valor da Cotação do Dia.", 0)
    End Sub

    Private Sub txt_VlCotacaoDia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacaoDia.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacaoDia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacaoDia.LostFocus
        Call SemFocus(Me, txt_VlCotacaoDia, 1)
        Call Formata_Campos()
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
        ' The currency box also calls Formata_Campos when it loses focus, even though it accepts
        ' digits only through Numeros.
        Call Formata_Campos()
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' Cd_Campo_Pesq holds the key that opens the lookup; the button's handler is reused,
            ' with the key event passed as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Moeda_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If Me.txt_Moeda.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text is looked up. Empty or non-numeric text goes to the Else branch,
            ' which clears the description and the icon without cancelling.
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim rst As New Recordset
                Dim QuerySQL As String
                With rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real number of rows, and
                    ' the zero-row check below depends on it.
                    .CursorLocation = 3 'CursorLocationEnum.adUseClient

                    ' The code goes through CDec and is written with the invariant culture, so any
                    ' decimal part uses a dot whatever the user's locale; for example, text 7
                    ' gives WHERE CD_MOEDA = 7.
                    QuerySQL = "SELECT DS_MOEDA " &
                               "FROM DBO.SEL_FINANCEIRO_MOEDAS " &
                               "WHERE CD_MOEDA = " & CDec(txt_Moeda.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)

                    ' Abrir_RecordSet opens rst with the query. It receives this handler's name
                    ' and the form name, as the error handlers do.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, QuerySQL)

                    QuerySQL = String.Empty

                    ' An unknown code keeps focus in the box with an error icon, and lbl_Moeda
                    ' keeps whatever description it showed before.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' If several rows match, only the first row's description is shown.
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rst = Nothing
                End With
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' A failure during the lookup is reported through Trata_Erros without closing rst, and
            ' the event is not cancelled unless e.Cancel was already set.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            ' frm_Nome is set before the lookup opens, to the form's Name followed by the _Moeda
            ' suffix, which tags this search with this form and field.
            frm_Nome = Me.Name & "_Moeda"
            ' Centra_Pesquisa receives the shared frm_PesqPadrao form and the name
            ' frm_Financeiro_Moedas; the two False flags are passed through unchanged.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCotacaoDia_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlCotacaoDia.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Formata_Campos runs before the confirmation, so Gravar works on the same reformatted
            ' values the other boxes get when they lose focus.
            Call Formata_Campos()

            ' Answering No leaves the form as it is and writes nothing; Gravar(0) is called only
            ' after Yes.
            If MsgBox("Confirma Gravar Declaração?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub

End Class
