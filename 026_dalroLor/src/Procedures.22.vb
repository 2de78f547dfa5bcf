''' <summary>
''' Shared WinForms helpers for an MDI application: enabling and colouring fields, showing a wait
''' window around long work, standard message boxes, marking validation errors and focusing them,
''' stripping accents and formatting a form's controls. Loading_Inicia and Loading_Fim are meant to
''' bracket an operation: the first shows the wait form and disables toolstrips, binding navigators
''' and the main menus, the second undoes each of those steps. Most routines route exceptions to
''' Trata_Erros with the current method name appended. Several write progress text to the main
''' form's status bar and call Application.DoEvents so it repaints before slow work continues.
''' </summary>
Public Module Procedures


    'Desabilita ou habilita o campo passado por parâmetro e ajusta a sua cor de fundo
    Public Sub HabilitarCampo(Campo As Control, Habilitar As Boolean)
        Campo.Enabled = Habilitar
        ' Disabled fields get the ButtonFace background so they read as locked; IIf evaluates both
        ' colours and returns Object, which is converted back to Color on assignment.
        Campo.BackColor = IIf(Habilitar, SystemColors.Window, SystemColors.ButtonFace)
    End Sub

    Public Sub Libera_Form(ByVal Formulario As Form)
        'Libera Módulo da Memória---------------------------------------------
        Try


            ' Clears the shared frm_Nome and frm_Chamou values before the form is released.
            frm_Nome = ""
            frm_Chamou = ""

            frm_Principal.st_Status.Text = "Liberando Módulo da Memória."
            ' DoEvents lets the status bar repaint with the new text before Dispose runs.
            Application.DoEvents()
            Formulario.Dispose()
            frm_Principal.st_Status.Text = "Pronto."

        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbCrLf & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    Public Sub Loading_Inicia(Optional X_Abrindo_Formulario As Boolean = False)
        Try

            Try


                ' A minimized wait form is restored rather than shown again; otherwise Show opens
                ' it modelessly, so the caller keeps running while it is visible.
                frm_Aguarde_Processamento.Loading.LoadingCircleControl.Active = True
                frm_Aguarde_Processamento.ShowInTaskbar = False
                If frm_Aguarde_Processamento.WindowState = FormWindowState.Minimized Then
                    frm_Aguarde_Processamento.WindowState = FormWindowState.Normal
                Else
                    frm_Aguarde_Processamento.Show()
                End If

                ' Only the direct controls of each MDI child are scanned, so a ToolStrip nested
                ' inside a panel stays enabled. Matching is by TypeName text, which is why
                ' BindingNavigator, a ToolStrip subclass, is listed separately.
                For Each frm As Form In frm_Principal.MdiChildren

                    For Each Controle In frm.Controls
                        If (TypeName(Controle) = "ToolStrip") Or (TypeName(Controle) = "BindingNavigator") Then
                            Controle.Enabled = False
                        End If
                    Next

                Next

                ' These three main-form menus are the same ones Loading_Fim turns back on.
                frm_Principal.menu.Enabled = False
                frm_Principal.menu_Suspenso.Enabled = False
                frm_Principal.sta_Menu.Enabled = False

                Application.DoEvents()


            Catch Exception As Exception

            End Try


        Catch Exception As Exception

            Trata_Erros(Exception.Message & vbCrLf & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)

        End Try
    End Sub
    Public Sub Loading_Fim(Optional X_Abriu_Formulario As Boolean = False)
        Try

            With frm_Principal
                ' Also stops the main form's own spinner, the one Loading_Principal controls, and
                ' resets any wait cursor set earlier.
                .Loading.LoadingCircleControl.Visible = False
                .Loading.LoadingCircleControl.Active = False
                Cursor.Current = Cursors.Default
            End With

            Libera_Memoria()

            Try


                frm_Aguarde_Processamento.Loading.LoadingCircleControl.Active = False
                frm_Aguarde_Processamento.Close()

                ' Mirrors Loading_Inicia control for control, so both lists must change together
                ' or something stays disabled after the operation ends.
                For Each frm As Form In frm_Principal.MdiChildren

                    For Each Controle In frm.Controls
                        If (TypeName(Controle) = "ToolStrip") Or (TypeName(Controle) = "BindingNavigator") Then
                            Controle.Enabled = True
                        End If
                    Next

                Next

                frm_Principal.menu.Enabled = True
                frm_Principal.menu_Suspenso.Enabled = True
                frm_Principal.sta_Menu.Enabled = True


            Catch Exception As Exception


            Finally
                ' Runs whether or not re-enabling failed, so the closed wait form and restored
                ' controls repaint.
                Application.DoEvents()
            End Try

        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbCrLf & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    Public Sub Loading_Principal(inicia As Boolean)
        ' Drives only the main form's spinner, independently of the wait form used by
        ' Loading_Inicia.
        frm_Principal.Loading.LoadingCircleControl.Visible = inicia
        frm_Principal.Loading.LoadingCircleControl.Active = inicia
    End Sub

    ''' <summary>
    ''' Recurses through the whole control tree, unlike the loading routines. HabilitarInteracao
    ''' enables every descendant afterwards, including any that were disabled before this call.
    ''' </summary>
    Public Sub DesabilitarInteracao(controle As Control)
        controle.Enabled = False

        For Each subControle As Control In controle.Controls
            DesabilitarInteracao(subControle)
        Next
    End Sub

    Public Sub HabilitarInteracao(controle As Control)
        controle.Enabled = True

        For Each subControle As Control In controle.Controls
            HabilitarInteracao(subControle)
        Next
    End Sub

    Public Sub Mensagem_Padrao(ByVal Ds_Mensagem As String, ByVal Cd_Tipo As Integer)
        Try
            ' Cd_Tipo 1 shows a critical icon, 2 information and 3 exclamation; any other value
            ' shows nothing. The application title is the caption.
            If Cd_Tipo = 1 Then
                MsgBox(Ds_Mensagem, vbCritical, My.Application.Info.Title)
            End If

            If Cd_Tipo = 2 Then
                MsgBox(Ds_Mensagem, vbInformation, My.Application.Info.Title)
            End If

            If Cd_Tipo = 3 Then
                MsgBox(Ds_Mensagem, vbExclamation, My.Application.Info.Title)
            End If

        Catch Exception As Exception

            Trata_Erros(Exception.Message & vbCrLf & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub

    Public Sub Provider_Erro(ByVal Provider As ErrorProvider, ByVal Campo As Control, Optional ByVal Mensagem As String = "",
                             Optional ByVal Alinhamento As ErrorIconAlignment = ErrorIconAlignment.MiddleLeft)

        Try


            ' An empty Mensagem clears the field's error, since ErrorProvider hides the icon when
            ' the error text is empty.
            Provider.SetIconAlignment(Campo, Alinhamento)
            Provider.SetError(Campo, Mensagem)

            ' The shared txt_DescCampo receives the message, or the field's current text when the
            ' message is empty; clearing an error on a box holding "abc" stores "abc".
            If Mensagem <> "" Then
                Variaveis.txt_DescCampo = Mensagem
            Else
                Variaveis.txt_DescCampo = Campo.Text
            End If

        Catch Exception As Exception

            Trata_Erros(Exception.Message & vbCrLf & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub

    Public Sub Seta_Foco_Erro(ByVal Provider As ErrorProvider, ByVal Formulario As Form)

        Dim sTexto As String = ""
        Dim OrdemCom As New CamposObrigatorios
        Dim OrdemComp As New List(Of CamposObrigatorios)
        Dim OrdemComp2 As New List(Of CamposObrigatorios)
        Dim txtCampo As New TextBox

        Try

            ' Only TextBox controls are collected, so errors set on other control types are never
            ' focused here.
            Dim controlesFormulário As List(Of Control) = calviFen.Configuracoes.Configuracao.Obter_Controles(Of TextBox)(Formulario)

            For Each ctrl As Control In controlesFormulário

                ' Skips any name containing "ed_" anywhere, and any field without error text.
                If ctrl.Name.ToString.Contains("ed_") = False And (Provider.GetError(ctrl) <> "") Then

                    sTexto = ""
                    sTexto = Provider.GetError(ctrl)

                    OrdemComp.Add(OrdemCom.criaCampoObrigatorio(ctrl.TabIndex, ctrl.Name, ctrl, sTexto))

                End If

            Next


            ' Orders the collected entries by ID and focuses the first. When no field has an
            ' error, focus does not change.
            OrdemComp2 = OrdemComp.OrderBy(Function(x) x.ID).ToList

            If OrdemComp2.Count > 0 Then

                OrdemCom = OrdemComp2.First()

                CType(OrdemCom.Campo, TextBox).Focus()

            End If


        Catch Exception As Exception

            Trata_Erros(Exception.Message & vbCrLf & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub

    Public Function TirarAcento(ByVal Palavra As String) As String

        'Tirar Acentos

        Try

            Dim Retorno As String = Nothing
            ' The two strings are parallel: the character at index i of ComAcento becomes index i
            ' of SemAcento, so both must keep the same length and order. The apostrophe maps to a
            ' space, so "São José's" becomes "Sao Jose s".
            Dim ComAcento As String = "áàãâäéèêëíìîïóòõôöúùûüçÁÀÃÂÄÉÈÊËÍÌÎÏÓÒÕÖÔÚÙÛÜÇ'"
            Dim SemAcento As String = "aaaaaeeeeiiiiooooouuuucAAAAAEEEEIIIIOOOOOUUUUC "

            ' Blank or whitespace-only input skips the loop and returns Nothing, not the original
            ' text.
            If Trim(Palavra) <> "" Then
                For Cont As Integer = 0 To Palavra.Length - 1
                    If ComAcento.IndexOf(Convert.ToChar(Palavra.Substring(Cont, 1))) >= 0 Then
                        Dim Car As Integer = ComAcento.IndexOf(Convert.ToChar(Palavra.Substring(Cont, 1)))
                        Retorno = Retorno + SemAcento.Substring(Car, 1)
                    Else
                        Retorno = Retorno + Palavra.Substring(Cont, 1)
                    End If
                Next
            End If

            TirarAcento = Retorno

        Catch

            ' On any failure the input is returned unchanged.
            TirarAcento = Palavra

        End Try

    End Function

    Public Sub Type_Cast(ByVal Formulario As Form)

        Try

            'Formata Campos
            Cursor.Current = Cursors.WaitCursor

            frm_Principal.st_Status.Text = "Aguarde... Limpando Campos."
            Application.DoEvents()

            Funcoes.Set_Informacoes_Extras(Formulario, Nothing, New Opcoes_Informacoes_Extras(True))

            Dim ControlesInterface As List(Of Control) = calviFen.Configuracoes.Configuracao.Obter_Controles(Of Control)(Formulario)

            ' Controls are passed in TabIndex order; OrderBy is stable, so equal TabIndex values
            ' keep the order Obter_Controles returned.
            calviFen.Configuracoes.Configuracao.Formatar_Controles(New List(Of Control)(ControlesInterface.OrderBy(Function(ctrl) ctrl.TabIndex)))

            frm_Principal.st_Status.Text = "Pronto."
            Cursor.Current = Cursors.Default

        Catch Exception As Exception

            Trata_Erros(Exception.Message & vbCrLf & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)

        End Try


    End Sub

    Public Sub Alerta_Windows()
        Try

            ' Any exception from playing the sound is swallowed, so the alert cannot interrupt the
            ' caller.
            System.Media.SystemSounds.Exclamation.Play()

        Catch

        End Try
    End Sub

    Public Sub ShowDialogException(exception As Exception, callerMemberName As String, Optional formName As String = "")
        ' Produces the message, a blank line, "Natureza do Evento:" with the caller's name, a
        ' blank line, then "Trace:" with the stack trace on the next line. Unlike the other
        ' routines, it passes the form name on to Trata_Erros.
        Dim trace As String = String.Format("{0}{1}{2}Natureza do Evento: {3}{4}{5}Trace:{6}{7}", exception.Message, vbCrLf, vbCrLf, callerMemberName, vbCrLf, vbCrLf, vbCrLf, exception.StackTrace)
        Trata_Erros(trace, formName, Nothing)
    End Sub

End Module
