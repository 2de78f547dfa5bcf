''' <summary>
''' Shows a product-import validation text in a read-only-style window, with keyboard and button
''' shortcuts to close it. On load, the text is taken from txt_DescCampo into Ds_Texto, the menu
''' images, tooltips and form size are set up, and only then is the text written to txt_Texto. Every
''' handler traps its own exceptions and passes the message plus the current method name to
''' Trata_Erros, so a failure is reported without stopping the form. Closing by any route ends in
''' the FormClosed handler, which clears the shared frm_Nome and frm_Chamou values.
''' </summary>
Public Class frm_Validacao_Importacao_Produtos

    ''' <summary>
    ''' Holds the text captured from txt_DescCampo during Load; it is the only content placed in
    ''' txt_Texto.
    ''' </summary>
    Dim Ds_Texto As String = ""
    '----------------------------------------------------------------
    '--- CARREGA AS IMAGENS DO FORMULÁRIO
    '----------------------------------------------------------------
    Private Sub Carrega_Imagens()
        Try
            ' Images 7 and 9 are picked by position in frm_Principal.img_Menus, so reordering that
            ' list changes these icons; an error here is reported inside this method and Load
            ' continues.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '----------------------------------------------------------------
    '--- FECHAR O FORMULÁRIO DEIXANDO AS PROPRIEDADES VAZIAS
    '----------------------------------------------------------------
    Private Sub frm_Conferencias_Produtos_Quantidades_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Runs after every kind of close (Esc, exit key, button), so these shared values are
            ' always emptied when the form goes away.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '----------------------------------------------------------------
    '--- ATALHOS DO TECLADO PARA O FORMULÁRIO / BOTÕES
    '----------------------------------------------------------------
    Private Sub frm_Conferencias_Produtos_Quantidades_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' The exit key closes the form only when Shift is not held; with Shift down the key is
            ' ignored here.
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '----------------------------------------------------------------
    '--- ENTER POR TAB ENTRE CAMPOS / ESC PARA FECHAR O FORMULÁRIO
    '----------------------------------------------------------------
    Private Sub frm_Conferencias_Produtos_Quantidades_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Character 13 is Enter, handed to Enter_Tab with the event data; character 27 is Esc,
            ' which closes the form.
            Select Case Asc(e.KeyChar)
                Case 13
                    Call Enter_Tab(Me, e)
                Case 27
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '----------------------------------------------------------------
    '--- CARREGA AS CONFIGURAÇÕES DO FORMULÁRIO 
    '----------------------------------------------------------------
    Private Sub frm_Conferencias_Produtos_Quantidades_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The text is read before the configuration calls below and assigned to the text box
            ' only after them.
            Ds_Texto = txt_DescCampo

            Call Carrega_Imagens() 'Carrega as imagens do form
            Call Dicas_BarraMenu(Me, bar_Menu) 'Coloca dica nos botões da barra
            Call Carrega_Configuracoes_Formulario(Me) 'Configura o tamanho do Formulário
            txt_Texto.Text = Ds_Texto
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub

    '----------------------------------------------------------------
    '--- CLIQUES DOS BOTÕES
    '----------------------------------------------------------------
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Instead of closing directly, the button sends the exit key itself, wrapping its
            ' description from Busca_Descricao_Tecla in braces as SendKeys requires, so closing
            ' follows the same path as pressing that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmd_Calcular_Click(sender As Object, e As EventArgs) Handles cmd_Calcular.Click
        Try
            ' This button performs no calculation; it only closes the form.
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '----------------------------------------------------------------
    '--- GOTFOCUS / LOSTFOCUS DOS CAMPOS
    '----------------------------------------------------------------
    Private Sub txt_Texto_Procurar_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        ' On focus, ComFocus gets the form, the box, the hint text for not-registered products and
        ' 0; LostFocus pairs it with SemFocus and 1.
        Call ComFocus(Me, txt_Texto, "Produtos não Cadastrados.", 0)
    End Sub

    Private Sub txt_Texto_Procurar_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        Call SemFocus(Me, txt_Texto, 1)
    End Sub


End Class
