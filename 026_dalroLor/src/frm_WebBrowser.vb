' Hosts a web browser that opens a fixed page chosen by the calling form's name and, once the
' first document of each showing finishes loading, types the clipboard text into the focused page
' element. Load applies toolbar hints, images and shared form settings. Shown clears the clipboard
' flag and starts navigation, then DocumentCompleted hooks Escape on the page body and consumes
' the flag. Toolbar buttons move through history, close the form, or send the configured help or
' info key. Each handler except the page-body Escape handler passes exceptions to Trata_Erros with
' its own method name.
Imports ADODB
Imports System.Text.RegularExpressions

Public Class frm_WebBrowser
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Set once the clipboard has been typed for the current showing, so later page loads such as
    ''' links or Back do not type it again; Shown resets it.
    ''' </summary>
    Dim Clipboard_Digitado As Boolean = False

#Region " Carrega Botões da Forma e Atualiza Barra Buttons "
    Private Sub Carrega_Imagens()
        Try
            ' Indexes point into the main form's shared image list; if one is out of range, the
            ' exception skips the remaining assignments and goes to Trata_Erros.
            btn_Avancar.Image = frm_Principal.img_Menus.Images.Item(25)
            btn_Voltar.Image = frm_Principal.img_Menus.Images.Item(26)

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub
#End Region

#Region " Carrega Form Central "
    Private Sub frm_Consulta_NFE_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is the ADO open state; the recordset is closed only when open, because ADO
            ' raises an error when closing one that is already closed.
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub

    Private Sub frm_WebBrowser_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' The keys act only when Shift is not held; Handled stays False, so the key is not
            ' marked as consumed.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me)
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub

    Private Sub frm_WebBrowser_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub

    Private Sub frm_WebBrowser_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)


        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try
            ' Braces make SendKeys press the named key rather than type its description, so the
            ' click acts like pressing the configured help key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Same mechanism as the help button, using the info key that the KeyDown handler above
            ' compares against.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try
            Me.Close()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub

    Private Sub frm_Consulta_NFE_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' An empty caller name falls back to frm_Nome before the match below.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            ' A kept instance is shown again for the next lookup, which types the clipboard anew.
            Clipboard_Digitado = False
            ' Only the one listed caller name starts navigation; any other value leaves the
            ' browser where it is.
            Select Case frm_Chamou
                Case "frm_Entidades_Dados_Adicionais_Policia_Federal"
                    navegador.Navigate("http://siproquim.dpf.gov.br/smp/clf/EstadoHabilitacaoEmpresa.do")
            End Select
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub
#End Region

    Private Sub navegador_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles navegador.DocumentCompleted
        Try
            ' Each completed document has a new body element, so the Escape handler is attached
            ' again after every load.
            AddHandler navegador.Document.Body.KeyDown, New HtmlElementEventHandler(AddressOf navegador_KeyDown)
            ' Whatever text is on the clipboard is typed as keystrokes into the focused page
            ' element once, when the first document finishes loading. SendKeys reads + ^ % ~ { } ( ) [ ]
            ' as special keys, so they are wrapped in braces to be typed as literal text.
            If Not Clipboard_Digitado Then
                Clipboard_Digitado = True
                ' Worked example: clipboard text a+b(1) becomes a{+}b{(}1{)}, which SendKeys types
                ' back as a+b(1).
                SendKeys.Send(Regex.Replace(Clipboard.GetText, "[+^%~(){}\[\]]", "{$0}"))
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub

    Private Sub navegador_KeyDown(sender As Object, e As HtmlElementEventArgs)
        ' Keys typed inside the page go to the document, so Escape is checked here to close the
        ' form from within the page.
        If e.KeyPressedCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btn_Voltar_Click(sender As Object, e As EventArgs) Handles btn_Voltar.Click
        Try
            ' GoBack returns False without moving when there is no earlier page; that result is
            ' ignored.
            navegador.GoBack()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub

    Private Sub btn_Avancar_Click(sender As Object, e As EventArgs) Handles btn_Avancar.Click
        Try
            ' Like GoBack, GoForward returns False when there is no later page, and the result is
            ' ignored.
            navegador.GoForward()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                     System.Reflection.MethodBase.GetCurrentMethod.Name(),
                             Me.Name)
        End Try
    End Sub
End Class
