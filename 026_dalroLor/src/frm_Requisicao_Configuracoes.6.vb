' Handles the three lookup code boxes on this requisition settings form: delivery term, default
' client and default seller. Each box follows the same event chain: GotFocus and LostFocus hand
' the box to ComFocus and SemFocus, KeyPress rewrites each typed character, KeyDown opens the
' matching search form, and Validating looks the code up in the database and fills the label
' beside the box. The search buttons record the calling field in the shared frm_Nome before
' opening a search form. Every handler except the focus-loss, keypress and entity focus-gain ones
' sends exceptions to Trata_Erros with the handler's name appended.
Imports System.ComponentModel

Partial Public Class frm_Requisicao_Configuracoes
    Inherits System.Windows.Forms.Form

    Private Sub txt_PrEntrega_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrEntrega.GotFocus
        Try
            ' The string and the final 0 go to ComFocus, while the two entity boxes below pass 1.
            ComFocus(Me, txt_PrEntrega, "Código do Prazo de Entrega.", 0)
        Catch Ex As Exception
            ' GetCurrentMethod.Name adds the handler's own name to the message, so the report
            ' shows which event failed.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrEntrega_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrEntrega.LostFocus
        ' SemFocus runs with 1 here, unlike the 0 passed to ComFocus on focus gain.
        SemFocus(Me, txt_PrEntrega, 1)
    End Sub

    Private Sub txt_PrEntrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrEntrega.KeyPress
        ' The character code goes through Numeros and the returned code replaces the keystroke, so
        ' Numeros decides what reaches the box.
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_PrEntrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrEntrega.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq has the same effect as clicking the search
            ' button, and sender and e are passed on unchanged.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_PrEntrega_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrEntrega_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrEntrega.Validating
        Dim rst As ADODB.Recordset = Nothing
        Try
            ' When the text equals txt_DescCampo, validation ends at once, with no query and no
            ' change to the label or error icon.
            If txt_PrEntrega.Text = txt_DescCampo Then Exit Sub
            ' Non-numeric text, including an empty box, skips the query and falls to the Else
            ' branch, which clears the label and the error without cancelling.
            If IsNumeric(txt_PrEntrega.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Prazo de Entrega."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()
                rst = New ADODB.Recordset
                Dim Comando As String

                With rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' The code is inserted as a bare number, so text "12" gives "... WHERE
                ' CD_PRAZO_ENTREGA = 12".
                Comando = "SELECT DS_PRAZO_ENTREGA, NR_DIAS FROM DBO.TBL_PRAZO_ENTREGA WHERE CD_PRAZO_ENTREGA = " & _
                txt_PrEntrega.Text
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, Comando)
                Comando = String.Empty

                ' No match shows the error icon and sets Cancel, which keeps focus in the box
                ' until a valid code is entered or the text becomes non-numeric.
                If (rst.RecordCount = 0) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Nenhum Prazo de Entrega com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' On a match, the description from the first returned row fills the label and
                    ' the error text is cleared.
                    lbl_PrEntrega.Text = rst.Fields("DS_PRAZO_ENTREGA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed here on success; the Catch block closes it through
                ' Fechar_Recordset if the query or field read throws.
                rst.Close()
                rst = Nothing
            Else
                lbl_PrEntrega.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            ' rst may still be Nothing if the exception came before it was created, so
            ' Fechar_Recordset receives whatever state it reached.
            Fechar_Recordset(rst)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_PrEntrega_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrEntrega.Click
        Try
            ' frm_Nome is a shared value set before the search form opens, so that form can see
            ' which form called it.
            frm_Nome = Me.Name
            ' Centra_Pesquisa receives the delivery-term search form, an identifying name and two
            ' False flags.
            Centra_Pesquisa(frm_PesqPrazo_Entrega, "frm_Prazo_Entrega", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Cliente_Padrao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente_Padrao.GotFocus
        ComFocus(Me, txt_Cliente_Padrao, "Código do Vendedor.", 1)
    End Sub

    Private Sub txt_Cliente_Padrao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente_Padrao.LostFocus
        SemFocus(Me, txt_Cliente_Padrao, 1)
    End Sub

    Private Sub txt_Cliente_Padrao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente_Padrao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Cliente_Padrao_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_Padrao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente_Padrao.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Runs the same steps as the delivery-term check, but against TBL_ENTIDADES, filtered to rows
    ''' flagged as clients.
    ''' </summary>
    Private Sub txt_Cliente_Padrao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente_Padrao.Validating
        Dim rst As ADODB.Recordset = Nothing
        Try
            If txt_Cliente_Padrao.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Cliente_Padrao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()
                rst = New ADODB.Recordset
                Dim Comando As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' Both the code and X_CLIENTE = 1 must match, so a valid entity code that is not
                ' flagged as a client still counts as not found.
                Comando = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & _
                txt_Cliente_Padrao.Text & " AND X_CLIENTE = 1"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, Comando)
                Comando = String.Empty

                If (rst.RecordCount = 0) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente_Padrao, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' As with the delivery term, a missing record blocks leaving the box.
                    e.Cancel = True
                Else
                    lbl_Cliente_Padrao.Text = rst.Fields("DS_ENTIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente_Padrao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                rst.Close()
                rst = Nothing
            Else
                lbl_Cliente_Padrao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente_Padrao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Fechar_Recordset(rst)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cliente_Padrao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cliente_Padrao.Click
        Try
            ' The suffix "_Cliente_Padrao" lets the shared entity search form tell this box apart
            ' from the seller box, which uses the same form.
            frm_Nome = Me.Name & "_Cliente_Padrao"
            ' This uses the same search form as the seller button below, with a different name
            ' string as the second argument.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Vendedor_Padrao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor_Padrao.GotFocus
        ComFocus(Me, txt_Vendedor_Padrao, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Vendedor_Padrao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor_Padrao.LostFocus
        SemFocus(Me, txt_Vendedor_Padrao, 1)
    End Sub

    Private Sub txt_Vendedor_Padrao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor_Padrao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Padrao_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Padrao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor_Padrao.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Mirrors the client check, except that it filters on X_VENDEDOR and shows its own status
    ''' message.
    ''' </summary>
    Private Sub txt_Vendedor_Padrao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Padrao.Validating
        Dim rst As ADODB.Recordset = Nothing
        Try
            If txt_Vendedor_Padrao.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendedor_Padrao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()
                rst = New ADODB.Recordset
                Dim Comando As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' For text "7" the query ends "WHERE CD_ENTIDADE = 7 AND X_VENDEDOR = 1", so only
                ' entities flagged as sellers are accepted.
                Comando = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & _
                txt_Vendedor_Padrao.Text & " AND X_VENDEDOR = 1"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, Comando)
                Comando = String.Empty

                If (rst.RecordCount = 0) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Padrao, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Vendedor_Padrao.Text = rst.Fields("DS_ENTIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Padrao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                rst.Close()
                rst = Nothing
            Else
                lbl_Vendedor_Padrao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Padrao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Fechar_Recordset(rst)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Padrao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Vendedor_Padrao.Click
        Try
            ' The "_Vendedor_Padrao" suffix is what separates this caller from the client button
            ' when frm_PesqEntidades reads frm_Nome.
            frm_Nome = Me.Name & "_Vendedor_Padrao"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
