''' <summary>
''' Shows a news page only after checking that its content is reachable. On Load, a second
''' WebBrowser created in code (wb) gets a completion handler and then loads the page. When that
''' probe's text contains the marker host, it reveals itself and the menu bar and sends the visible
''' browser wb_Mivorio to the same address. wb_Mivorio's own completion handler then shows it, or
''' closes the form if the marker is missing. Every handler passes exceptions to Trata_Erros with
''' the current method's name.
''' </summary>
Public Class frm_Pagina_Mivorio
    Inherits System.Windows.Forms.Form


    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            ' If img_Menus has fewer than 27 images, the exception goes to Trata_Erros and the
            ' buttons keep no image.
            btn_Avancar.Image = frm_Principal.img_Menus.Images(25)
            btn_Voltar.Image = frm_Principal.img_Menus.Images(26)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub wb_Mivorio_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wb_Mivorio.DocumentCompleted
        Dim TextoPagina As String

        Try
            ' Loading about:blank also raises DocumentCompleted, and that page lacks the marker,
            ' so the close branch below would fire without this early exit.
            If Trim(wb_Mivorio.Url.ToString) = "about:blank" Then
                Exit Sub
            End If
            TextoPagina = wb_Mivorio.DocumentText.ToUpper

            If TextoPagina.IndexOf("WWW.NOTICIAS.EXAMPLE") >= 0 Then
                wb_Mivorio.Visible = True
                bar_Menu.Visible = True
            Else
                Me.Close()
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' wb is declared with Dim rather than WithEvents, so this handler is attached with AddHandler
    ''' in Load.
    ''' </summary>
    Private Sub wb_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        Dim TextoPagina As String

        Try
            TextoPagina = wb.DocumentText.ToUpper

            If TextoPagina.IndexOf("WWW.NOTICIAS.EXAMPLE") >= 0 Then
                wb.Visible = True
                bar_Menu.Visible = True
                wb_Mivorio.Navigate("http://informativos.noticias.example/")
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Voltar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Voltar.Click
        Try
            ' When there is no history, GoBack returns False and nothing changes.
            wb_Mivorio.GoBack()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Avancar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Avancar.Click
        Try
            wb_Mivorio.GoForward()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Dim wb As New System.Windows.Forms.WebBrowser

    Private Sub frm_Pagina_Mivorio_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            Call Carrega_Imagens()

            ' The handler is attached before Navigate so the first completion event is caught.
            AddHandler wb.DocumentCompleted, AddressOf wb_DocumentCompleted
            wb.Navigate("http://informativos.noticias.example/")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Pagina_Mivorio_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
    End Sub

    Private Sub wb_Mivorio_NewWindow(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles wb_Mivorio.NewWindow
    End Sub


End Class
