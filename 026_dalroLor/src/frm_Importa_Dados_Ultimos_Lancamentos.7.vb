' Validates and looks up the salesperson code and the initial and final date filters on the import
' form. The salesperson box resolves a numeric code against TBL_ENTIDADES, shows the description
' in its label, or flags an error and keeps focus. Its button opens the shared entity search
' instead. The date boxes filter keystrokes and format their text on Validating. The initial date
' also fills the final date, and the final date is then checked against the initial one.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Windows.UI

Partial Public Class frm_Importa_Dados_Ultimos_Lancamentos
    Inherits System.Windows.Forms.Form

#Region "Pesquisa e Validações dos Controles"

    ''' <summary>
    ''' Empty or non-numeric text never reaches the query and leaves focus free.
    ''' </summary>
    Private Sub txt_Vendedor_Indicador_Venda_Gerar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Indicador_Venda_Gerar.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, validation stops here and leaves the
            ' label and error icon unchanged.
            If txt_Vendedor_Indicador_Venda_Gerar.Text = Variaveis.txt_DescCampo Then Return
            If IsNumeric(txt_Vendedor_Indicador_Venda_Gerar.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status bar repaint before the query runs.
                Application.DoEvents()
                Dim Rs As ADODB.Recordset = New ADODB.RecordsetClass
                Dim Sql As String
                With Rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives an actual RecordCount, which the zero-row check
                    ' below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda_Gerar.Text
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, Sql)
                    Sql = String.Empty
                    ' With no matching row, the error icon is shown and e.Cancel keeps focus in
                    ' the box until a valid code is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda_Gerar, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor_Indicador_Venda_Gerar.Text = .Fields("DS_ENTIDADE").Value
                        ' An empty message clears any earlier error icon on this box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda_Gerar, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rs = Nothing
                End With
            Else
                ' Non-numeric or empty text clears the label without setting e.Cancel, so focus
                ' can leave.
                Me.lbl_Vendedor_Indicador_Venda_Gerar.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Indicador_Venda_Gerar_Click(sender As Object, e As EventArgs) Handles btn_Vendedor_Indicador_Venda_Gerar.Click
        Try
            ' Variaveis.frm_Nome is set before the search form opens, using this form's name plus
            ' the _Vendedor_Indicador_Venda suffix.
            Variaveis.frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.GotFocus
        ComFocus(Me, txt_DtInicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Each keystroke is replaced by the character whose code Numeros returns for the typed
        ' code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A change to the initial date resets the range. For example, an accepted initial date is
    ''' copied into the final date, so both start on the same day. Clearing the initial date also
    ''' clears the final date.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True ' True To keep Control focus Or false To release.
                    Exit Sub
                Else
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                txt_DtFinal.Text = ""
            End If
            ' Error icons on both boxes are cleared because the final date was just reset.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            ' Text that Format_Data rejects sets e.Cancel and keeps focus. Accepted text is then
            ' compared with the initial date.
            If Trim(txt_DtFinal.Text) <> "" Then
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    e.Cancel = True ' True To keep Control focus Or false To release.
                    Exit Sub
                End If
                ' The order is checked only when the initial date parses. For example, an initial
                ' date of 10/05 with a final date of 01/05 shows the icon, but e.Cancel is not
                ' set, so focus can still leave.
                If IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty final date takes the initial date's text, which may itself be empty.
                If Not IsDate(txt_DtFinal.Text) Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
