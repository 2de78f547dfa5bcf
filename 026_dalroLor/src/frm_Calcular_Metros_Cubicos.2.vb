' Runs the screen of a numeric entry form through its lifecycle. Load sets menu images, menu
' tooltips and form settings, then normalizes the numeric text boxes. Shown records the caller in
' frm_Chamou and then calls the product check, title, field-enabling and width routines in that
' order. Esc, or Cd_Sair pressed without Shift, closes the form, and closing clears the shared
' frm_Nome and frm_Chamou names. Every handler sends exceptions to Trata_Erros, with the current
' method name added to the message.
Partial Public Class frm_Calcular_Metros_Cubicos
    Inherits System.Windows.Forms.Form

#Region " Variáveis de Instância "

#End Region

#Region " Métodos de Negócios "

    ''' <summary>
    ''' Reads and writes _dadosMetragem directly; the setter stores the given value with no checks.
    ''' </summary>
    Property dadosMetragem() As Metragem
        Get
            Return _dadosMetragem
        End Get
        Set(value As Metragem)
            _dadosMetragem = value
        End Set
    End Property

#End Region

#Region " Metódos Privados "

    Private Sub Carrega_Imagens()

        Try
            ' Uses the image list shared with frm_Principal. Indexes 7 and 9 must exist; if they
            ' don't, the exception is logged and any later assignments are skipped.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Formata_Campos()

        Try
            st_Pesquisa.Text = "Aguarde... Formatando Campos."
            ' Lets the status text repaint before the formatting work starts.
            Application.DoEvents()
            ' Non-numeric or empty text is replaced first, so every CDbl below gets a number.
            ' Quantity falls back to 1 while every other field falls back to 0; for example, an
            ' empty quantity becomes 1 and is then shown with three decimals.
            If Not IsNumeric(Me.txt_NrQuantidade.Text) Then Me.txt_NrQuantidade.Text = 1
            If Not IsNumeric(Me.txt_NrLargura.Text) Then Me.txt_NrLargura.Text = 0
            If Not IsNumeric(Me.txt_NrEspessura.Text) Then Me.txt_NrEspessura.Text = 0
            If Not IsNumeric(Me.txt_NrIndicePeso.Text) Then Me.txt_NrIndicePeso.Text = 0
            If Not IsNumeric(Me.txt_NrComprimento.Text) Then Me.txt_NrComprimento.Text = 0
            If Not IsNumeric(Me.txt_NrAltura.Text) Then Me.txt_NrAltura.Text = 0
            If Not IsNumeric(Me.txt_NrAreaAtendida.Text) Then Me.txt_NrAreaAtendida.Text = 0
            If Not IsNumeric(Me.txtAlturaAreaAtendida.Text) Then Me.txtAlturaAreaAtendida.Text = 0
            If Not IsNumeric(Me.txtLarguraAreaAtendida.Text) Then Me.txtLarguraAreaAtendida.Text = 0
            If Not IsNumeric(Me.txt_NrDensidade.Text) Then Me.txt_NrDensidade.Text = 0
            If Not IsNumeric(Me.txt_NrCorte.Text) Then Me.txt_NrCorte.Text = 0

            ' Decimal places differ by field: quantity gets 3; width, thickness, weight index,
            ' length and height get 5; area, its height and width, density and cut get 4. Group
            ' and decimal separators follow the current culture.
            Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,###0.000")
            Me.txt_NrLargura.Text = Format(CDbl(Me.txt_NrLargura.Text), "#,####0.00000")
            Me.txt_NrEspessura.Text = Format(CDbl(Me.txt_NrEspessura.Text), "#,####0.00000")
            Me.txt_NrIndicePeso.Text = Format(CDbl(Me.txt_NrIndicePeso.Text), "#,####0.00000")
            Me.txt_NrComprimento.Text = Format(CDbl(Me.txt_NrComprimento.Text), "#,####0.00000")
            Me.txt_NrAltura.Text = Format(CDbl(Me.txt_NrAltura.Text), "#,####0.00000")
            Me.txt_NrAreaAtendida.Text = Format(CDbl(Me.txt_NrAreaAtendida.Text), "#,####0.0000")
            Me.txtAlturaAreaAtendida.Text = Format(CDbl(Me.txtAlturaAreaAtendida.Text), "#,####0.0000")
            Me.txtLarguraAreaAtendida.Text = Format(CDbl(Me.txtLarguraAreaAtendida.Text), "#,####0.0000")
            Me.txt_NrDensidade.Text = Format(CDbl(Me.txt_NrDensidade.Text), "#,####0.0000")
            Me.txt_NrCorte.Text = Format(CDbl(Me.txt_NrCorte.Text), "#,####0.0000")

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Calcular_Metros_Cubicos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' Clearing both shared names stops the next form from reading a stale caller.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Calcular_Metros_Cubicos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            ' Shift plus the exit key is ignored here, so it stays available for other uses.
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Calcular_Metros_Cubicos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            Select Case Asc(e.KeyChar)
                Case 13 '--> Enter
                    ' Enter is passed to Enter_Tab together with the form and the key event; Esc
                    ' closes the form, as the exit key does in KeyDown.
                    Call Enter_Tab(Me, e)
                Case 27 '--> Esc
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Calcular_Metros_Cubicos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Load clears frm_Chamou so that Shown can fill it from frm_Nome; Load must run before
            ' Shown for this to work.
            frm_Chamou = ""

            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            ' Runs last in Load, after the form settings are applied.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Calcular_Metros_Cubicos_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            ' A caller set between Load and Shown is kept; otherwise the current form name is
            ' used.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            ' Runs before the title, field-enabling and width calls; if it throws, those calls are
            ' skipped.
            Call Verifica_Produto()

            Call TituloFormulario()
            Call HabilitarCampos()
            Call AjustarLarguraFormulario()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
