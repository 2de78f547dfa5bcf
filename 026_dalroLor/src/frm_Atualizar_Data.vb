''' <summary>
''' Dialog that asks for a single date and hands it back to its caller through the shared variable
''' txt_DescCampo rather than a return value. Load clears that variable and sets up images, menu
''' tips and focus helpers, so closing without confirming leaves it empty. The execute button checks
''' the date, asks for confirmation and stores the typed text before closing, while the clear button
''' stores "0" instead. Exit keys and the exit button all end in Me.Close, and FormClosed wipes the
''' shared form-name globals.
''' </summary>
Public Class frm_Atualizar_Data

    ''' <summary>
    ''' Name of the calling screen, copied from the global frm_Nome when the form is shown.
    ''' </summary>
    Dim frm_Chamou_Tela As String = ""

    Private Sub Carrega_Imagens()
        Try

            ' All button images come from the main form's image list, so this form uses the same
            ' icon set as the main menu.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Btn_Limpar_Distrato.Image = frm_Principal.img_Menus.Images(2)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            ' Errors are reported with the current method name appended, so the report identifies
            ' which handler failed.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Atualizar_Data_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Clearing these globals on close means the next form opened does not start with stale
            ' form names.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Atualizar_Data_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Only the configured exit key without Shift closes the form; btn_Sair reaches this
            ' same path by sending that key.
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Atualizar_Data_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Dim KeyAscii As Integer = Asc(e.KeyChar)
            Select Case KeyAscii
                ' Enter is handed to Enter_Tab; Esc closes without setting a result, so
                ' txt_DescCampo stays as Load left it.
                Case 13
                    Call Enter_Tab(Me, e)
                Case 27
                    Me.Close() 'Fecha o Formulário
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Atualizar_Data_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' After close, txt_DescCampo holds "" if nothing was confirmed, the date text after
            ' Execute, or "0" after the clear button.
            Codigo_Pesquisado = 0
            txt_DescCampo = ""
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Atualizar_Data_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            frm_Chamou_Tela = frm_Nome
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sending the exit key's description as a SendKeys token routes the click through the
            ' KeyDown handler instead of closing directly.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Sair) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Data_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Data.GotFocus
        Call ComFocus(Me, txt_Data, "Código da Tabela de Preços.", 1)
    End Sub
    Private Sub txt_Data_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Data.LostFocus
        Call SemFocus(Me, txt_Data, 1)
    End Sub
    Private Sub txt_Data_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Data.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed character's code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Data_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Data.Validating
        'Efetuar o Mesmo tratamento do método Valida_Campo_Tela()
        Try
            ' Text equal to txt_DescCampo skips every check below, for example an empty box right
            ' after Load, where txt_DescCampo is "".
            If txt_Data.Text = txt_DescCampo Then 'verifica se o valor foi alterado
                Exit Sub
            End If
            If Trim(Me.txt_Data.Text) <> "" Then
                ' Format_Data receives the control as well as its text; a False result cancels
                ' validation, so focus stays in the box.
                If Format_Data(txt_Data, txt_Data.Text) = False Then
                    e.Cancel = True
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Data, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Blank text is not cancelled here, only flagged on the shared ErrorProvider,
                ' which Execute inspects later.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Data, "Data é Obrigatória.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        Try

            ' Execute checks the date again itself because Validating can be skipped; a non-date
            ' sets the error, a valid date clears it.
            If Not IsDate(txt_Data.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Data, "Data é Obrigatória.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Data, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            '*** verifica se Existe Campo Com Erro na Validacao
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Any error still set on the shared provider for this form blocks the save and
                ' moves focus to the first flagged field.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me) 'Seta o foco sobre o 1o campo com erro.
                Exit Sub
            End If '*** verifica se Existe Campo Com Erro na Validacao

            ' DefaultButton2 makes No the default answer, so pressing Enter at this prompt does
            ' not confirm.
            If MsgBox("CONFIRMA DATA INFORMADA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' The result is stored only after confirmation, immediately before closing.
            txt_DescCampo = txt_Data.Text
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Btn_Limpar_Distrito_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Limpar_Distrato.Click
        If MsgBox("CONFIRMA APAGAR DATA DE DISTRATO DO LANÇAMENTO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
            ' The string "0" marks clearing the distrato date, distinct from the "" left when the
            ' form is closed without confirming.
            txt_DescCampo = "0"
            Me.Close()
        End If
    End Sub
End Class
