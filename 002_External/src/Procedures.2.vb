' Provides shared helpers for an MDI desktop app: opening child forms after an ADODB permission
' check, highlighting fields on focus, showing a busy state, keyboard navigation, focusing fields
' flagged by an ErrorProvider, and trimming process memory. CentraMDIFilho is the main path: it
' reads permissions through Get_Permissao_Usuario, can register the form through Verifica_Modulo,
' then attaches the child to the parent and adds a field-configuration button to its ToolStrips,
' enabled per user or group. All helpers share module-level state such as st_Status,
' txt_DescCampo, CnBanco and the user, group, company and branch codes. Loading_Inicia and
' Loading_Fim work as a pair, as do ComFocus and SemFocus.
Imports System.Windows.Forms.ToolTip
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports ADODB
Partial Public Module Procedures


#Region "MENUS"

    ''' <summary>
    ''' Opens Form_Filho inside Form_Pai only if the permission recordset has a row whose X_ACESSO
    ''' is true. Cod_Modulo 0 skips the automatic registration attempt, so an unregistered form is
    ''' refused at once.
    ''' </summary>
    Public Sub CentraMDIFilho(Form_Pai As Form, Form_Filho As Form, Optional Cod_Modulo As Long = 0)
        Dim Rst_PermisForms As ADODB.Recordset = Nothing
        Try

            ' Runs before any permission check, so it also runs on forms that are then refused.
            Set_Botao_Configura_Coluna_Grid(Form_Filho)

            st_Status.Text = "Aguarde... Verificando Permissões do Módulo."
            ' Lets the status label repaint before the database call blocks the UI thread.
            Application.DoEvents()

            ' A client-side cursor makes ADO return a real RecordCount; with a server cursor it
            ' can be -1 and the zero-row checks below would fail.
            Rst_PermisForms = New ADODB.Recordset
            With Rst_PermisForms
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Get_Permissao_Usuario(Rst_PermisForms, Form_Filho)

            ' Zero rows means no permission entry exists for this form and user.
            If Rst_PermisForms.RecordCount = 0 Then

                ' Only with a module code can the form be registered and its permissions read a
                ' second time.
                If Cod_Modulo > 0 Then

                    'VERIFICA SE O FORM É CADASTRADO
                    Verifica_Modulo(Form_Filho, Cod_Modulo)

                    'BUSCA PERMISSÕES
                    Get_Permissao_Usuario(Rst_PermisForms, Form_Filho)

                    'VERIFICA SE O PROGRAMA ESTÁ CADASTRADO
                    If Rst_PermisForms.RecordCount = 0 Then

                        MsgBox("PROGRAMA NÃO CADASTRADO." & vbNewLine & vbNewLine & _
                               "Nome da Tela: " & Form_Filho.Text & vbNewLine & _
                               "Nome do Programa: " & Form_Filho.Name, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        ' DefaultButton2 makes No the preselected answer.
                        If Not MsgBox("Deseja Cadastrar o Programa? " & Form_Filho.Text, MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        Else
                            Exit Sub
                        End If
                        Exit Sub
                    Else
                        ' The form was registered but access is denied; the status is reset so it
                        ' does not stay on the waiting message.
                        If Rst_PermisForms.Fields("X_ACESSO").Value = False Then

                            MsgBox("USUÁRIO SEM PERMISSÃO DE ACESSO A ESSE PROGRAMA.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            st_Status.Text = "Pronto."
                            Application.DoEvents()
                            Exit Sub

                        End If
                    End If
                Else

                    MsgBox("PROGRAMA NÃO CADASTRADO." & vbNewLine & vbNewLine & _
                           "Nome da Tela: " & Form_Filho.Text & vbNewLine & _
                           "Nome do Programa: " & Form_Filho.Name, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    If Not MsgBox("Deseja Cadastrar o Programa? " & Form_Filho.Text, MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Else
                        Exit Sub
                    End If
                    Exit Sub

                End If
            Else
                ' Same access check for a row found by the first lookup.
                If Rst_PermisForms.Fields("X_ACESSO").Value = False Then

                    MsgBox("USUÁRIO SEM PERMISSÃO DE ACESSO A ESSE PROGRAMA.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    st_Status.Text = "Pronto."
                    Application.DoEvents()
                    Exit Sub

                End If
            End If

            ' Access is granted at this point. The early Exit Sub paths rely on the Finally block
            ' to close the recordset.
            If Rst_PermisForms.State = ADODB.ObjectStateEnum.adStateOpen Then Rst_PermisForms.Close()
            Rst_PermisForms = Nothing
            Form_Filho.MdiParent = Form_Pai
            Form_Filho.AutoScroll = True
            ' KeyPreview lets form-level KeyPress handlers such as Enter_Tab see keys before the
            ' focused control does.
            Form_Filho.KeyPreview = True
            Form_Filho.WindowState = FormWindowState.Maximized

            Dim y2 As Object
            ' Scans only the form's direct child controls, so a ToolStrip nested inside a panel is
            ' not found.
            For Each y2 In Form_Filho.Controls

                ' TypeName returns the exact class name, so a class derived from ToolStrip does
                ' not match.
                If TypeName(y2) = "ToolStrip" Then

                    ' A new button is made for each ToolStrip found. The module-level
                    ' btn_Configura_Campos ends up pointing at the last one.
                    btn_Configura_Campos = New ToolStripButton

                    btn_Configura_Campos.Name = "btn_Configura_Campos"
                    btn_Configura_Campos.ToolTipText = "Configurar Visualização dos Campos"
                    btn_Configura_Campos.Image = img_Menus.Images(97)

                    ' Removes any earlier copy so that opening the form again does not add a
                    ' second button. y2 is late-bound, so Items is resolved at run time.
                    For y As Integer = y2.Items.Count - 1 To 0 Step -1
                        If y2.Items(y).Name = "btn_Configura_Campos" Then
                            y2.Items.RemoveByKey("btn_Configura_Campos")
                        End If
                    Next

                    AddHandler btn_Configura_Campos.Click, AddressOf btn_Configura_Campos_ONCLICK
                    y2.Items.Add(btn_Configura_Campos)

                    ' User code 0 skips the check, so the button stays enabled.
                    If Not Codigo_Usuario = 0 Then

                        Try
                            st_Status.Text = "Aguarde... Verificando se Usuário Habilita Campos."
                            Application.DoEvents()

                            ' A numeric group code selects the group permission views; otherwise
                            ' per-user views are used. X_Permissoes_Usuario_por_Filial also
                            ' filters by company and branch, which gives four possible views.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                If Not X_Permissoes_Usuario_por_Filial Then
                                    ' A false X_HABILITA_CAMPOS disables the button. If the lookup
                                    ' or CBool throws, the empty Catch leaves the button enabled.
                                    If Not CBool(Busca_Campo_Tabela("", "X_HABILITA_CAMPOS", "SEL_USUARIOS_GRUPO_PERMISSOES", "(DS_NOMEFORM = '" & Form_Filho.Name & "') AND " & _
                                                                                      "(CD_GRUPO = " & Cod_Grupo_Usuario & ")", "")) Then
                                        y2.Items("btn_Configura_Campos").Enabled = False
                                    End If
                                Else
                                    If Not CBool(Busca_Campo_Tabela("", "X_HABILITA_CAMPOS", "SEL_USUARIOS_GRUPO_PERMISSOES_FILIAIS", "(DS_NOMEFORM = '" & Form_Filho.Name & "') AND " & _
                                                                                      "(CD_GRUPO = " & Cod_Grupo_Usuario & ") AND " & _
                                                                                      "(CD_EMPRESA = " & Codigo_Empresa & ") AND " & _
                                                                                      "(CD_FILIAL = " & Codigo_Filial & ")", "")) Then
                                        y2.Items("btn_Configura_Campos").Enabled = False
                                    End If
                                End If
                            Else
                                If Not X_Permissoes_Usuario_por_Filial Then
                                    If Not CBool(Busca_Campo_Tabela("", "X_HABILITA_CAMPOS", "SEL_PESQUISA_PERMISSOES_USUARIOS", "(DS_NOMEFORM = '" & Form_Filho.Name & "') AND " & _
                                                                                      "(CD_CODUSUARIO = " & Codigo_Usuario & ")", "")) Then
                                        y2.Items("btn_Configura_Campos").Enabled = False
                                    End If
                                Else
                                    If Not CBool(Busca_Campo_Tabela("", "X_HABILITA_CAMPOS", "SEL_PESQUISA_PERMISSOES_USUARIOS_FILIAIS", "(DS_NOMEFORM = '" & Form_Filho.Name & "') AND " & _
                                                                                      "(CD_CODUSUARIO = " & Codigo_Usuario & ") AND " & _
                                                                                      "(CD_EMPRESA = " & Codigo_Empresa & ") AND " & _
                                                                                      "(CD_FILIAL = " & Codigo_Filial & ")", "")) Then
                                        y2.Items("btn_Configura_Campos").Enabled = False
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try

                    End If


                End If

            Next

            If Form_Filho.WindowState = FormWindowState.Minimized Then
                Form_Filho.WindowState = FormWindowState.Normal
            Else
                Form_Filho.Show()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Reports the message together with the method name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
        Finally
            ' Closes the recordset on every exit path, including the early returns and errors.
            If Rst_PermisForms IsNot Nothing AndAlso Rst_PermisForms.State = ADODB.ObjectStateEnum.adStateOpen Then Rst_PermisForms.Close()
        End Try
    End Sub

#End Region

#Region "GETFOCUS E LOSTFOCUS"

    ''' <summary>
    ''' Saves the field's current text in txt_DescCampo and marks it lavender. Comando 0 shows Info
    ''' as is. Comando 1 appends the search key name, for example "Cliente - &lt;key&gt; p/
    ''' Pesquisar.". Any other value leaves the status bar unchanged.
    ''' </summary>
    Public Sub ComFocus(Campo As Control, Info As String, Comando As Integer)
        Try

            txt_DescCampo = Campo.Text
            Campo.BackColor = Lavender

            Select Case Comando
                Case 0
                    st_Status.Text = Info
                Case 1
                    st_Status.Text = Info & " - " & Busca_Descricao_Tecla(Cd_Campo_Pesq) & " p/ Pesquisar."
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Twin of ComFocus for ToolStripTextBox, which is not a Control.
    ''' </summary>
    Public Sub ComFocus_ToolStrip(Campo As ToolStripTextBox, Info As String, Comando As Integer)
        Try

            txt_DescCampo = Campo.Text
            Campo.BackColor = Lavender

            Select Case Comando
                Case 0
                    st_Status.Text = Info
                Case 1
                    st_Status.Text = Info & " - " & Busca_Descricao_Tecla(Cd_Campo_Pesq) & " p/ Pesquisar."
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Tipo 1 or 2 restores a white background; other values keep the color. The text is then
    ''' normalized: "  ab   c " becomes " ab c " after the regex and "ab c" after Trim.
    ''' </summary>
    Public Sub SemFocus(Campo As Control, Tipo As Byte)
        Try

            Select Case Tipo
                Case 1
                    Campo.BackColor = White
                Case 2
                    Campo.BackColor = White
            End Select

            Campo.Text = Trim(System.Text.RegularExpressions.Regex.Replace(Campo.Text, " +", " "))

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Twin of SemFocus for ToolStripTextBox.
    ''' </summary>
    Public Sub SemFocus_ToolStrip(Campo As ToolStripTextBox, Tipo As Byte)
        Try

            Select Case Tipo
                Case 1
                    Campo.BackColor = White
                Case 2
                    Campo.BackColor = White
            End Select

            Campo.Text = Trim(System.Text.RegularExpressions.Regex.Replace(Campo.Text, " +", " "))

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Puts the UI in a busy state until Loading_Fim is called. The inner Try blocks ignore
    ''' failures so a missing spinner or wait form does not stop the remaining steps.
    ''' </summary>
    Public Sub Loading_Inicia()
        Try

            Try

                Loading.LoadingCircleControl.Active = True
            Catch ex As Exception

            End Try

            Cursor.Current = Cursors.WaitCursor
            ' Libera_Memoria rewrites the status bar and ends with "Pronto.".
            Libera_Memoria()

            Try

                ' Restores the wait form if it was minimized; otherwise shows it.
                frm_Aguarde_Processamento.Loading.LoadingCircleControl.Active = True
                frm_Aguarde_Processamento.ShowInTaskbar = False
                If frm_Aguarde_Processamento.WindowState = FormWindowState.Minimized Then
                    frm_Aguarde_Processamento.WindowState = FormWindowState.Normal
                Else
                    frm_Aguarde_Processamento.Show()
                End If

                Dim frm_filho As Form

                ' Every MDI child and the menus are disabled so the user cannot act during
                ' processing.
                For Each frm_filho In frm_Pai.MdiChildren
                    frm_filho.Enabled = False
                Next

                Menu.Enabled = False
                Menu_Suspenso.Enabled = False
                sta_Menu.Enabled = False
                Application.DoEvents()

            Catch ex As Exception

            End Try

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Undoes Loading_Inicia. It re-enables every MDI child, including any that were disabled
    ''' before the busy state began.
    ''' </summary>
    Public Sub Loading_Fim()
        Try

            Try

                Loading.LoadingCircleControl.Active = False
            Catch ex As Exception

            End Try

            Cursor.Current = Cursors.Default
            Libera_Memoria()

            Try
                frm_Aguarde_Processamento.Loading.LoadingCircleControl.Active = False
                ' Closes the wait form; Loading_Inicia shows it again the next time it is called.
                frm_Aguarde_Processamento.Close()

                Dim frm_filho As Form

                For Each frm_filho In frm_Pai.MdiChildren
                    frm_filho.Enabled = True
                Next

                Menu.Enabled = True
                Menu_Suspenso.Enabled = True
                sta_Menu.Enabled = True
                Application.DoEvents()

            Catch ex As Exception

            End Try

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Meant for a KeyPress handler. Enter (13) is turned into a Tab keystroke that moves focus to
    ''' the next control, and Esc (27) closes the form. Setting Handled suppresses the default
    ''' handling of the key.
    ''' </summary>
    Public Sub Enter_Tab(Formulario As Form, e As System.Windows.Forms.KeyPressEventArgs)
        Try

            If e.KeyChar = Convert.ToChar(13) Then
                e.Handled = True
                SendKeys.Send("{TAB}")
            End If

            If e.KeyChar = Convert.ToChar(27) Then
                e.Handled = True
                Formulario.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
        End Try
    End Sub

#Region "TRATAMENTO DE ERROS"

    ''' <summary>
    ''' Places the error icon left of the field and sets the message; an empty message clears the
    ''' error. txt_DescCampo receives the message, or the field text when there is none.
    ''' </summary>
    Public Sub Provider_Erro(Provider As System.Windows.Forms.ErrorProvider, Campo As Control, Mensagem As String)
        Try

            Provider.SetIconAlignment(Campo, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Provider.SetError(Campo, Mensagem)
            If Mensagem <> "" Then
                txt_DescCampo = Mensagem
            Else
                txt_DescCampo = Campo.Text
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the TextBox with the lowest TabIndex that has an error, checking direct children
    ''' only. With errors at TabIndex 5 then 2 in control order, focus moves to 5, then to 2, and
    ''' stays there. With no errors, focus does not change.
    ''' </summary>
    Public Sub Seta_Foco_Erro(Provider As System.Windows.Forms.ErrorProvider, Formulario As Form)
        Try

            Dim ControleErro As Object
            Dim tabIndex As Long = 9999
            Dim msgErro As String

            ' The 9999 start assumes every TabIndex is below it.
            For Each ControleErro In Formulario.Controls

                If TypeName(ControleErro) = "TextBox" Then

                    'Busca a mensagem de erro para o controle
                    msgErro = Provider.GetError(ControleErro)
                    If msgErro <> "" Then
                        If tabIndex > ControleErro.TabIndex Then
                            ControleErro.Focus()
                            tabIndex = ControleErro.tabindex
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "")
        End Try
    End Sub

#End Region

#Region "MEMÓRIA DO COMPUTADOR"

    ''' <summary>
    ''' On NT-family platforms, passing -1 for both sizes to SetProcessWorkingSetSize asks Windows
    ''' to trim this process's working set. Any exception is ignored, and the status text may then
    ''' stay on the waiting message.
    ''' </summary>
    Public Sub Libera_Memoria()
        Try

            st_Status.Text = "Aguarde... Liberandos Dados da Memória"
            Application.DoEvents()

            ' Release the memory no longer being used by the application.
            If (Environment.OSVersion.Platform = PlatformID.Win32NT) Then
                Using myProcess As Process = System.Diagnostics.Process.GetCurrentProcess()
                    SetProcessWorkingSetSize(myProcess.Handle, -1, -1)
                End Using
            End If

            st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "SQL SERVER"

    Public Sub Libera_Memoria_SqlServer()
        Try

            st_Status.Text = "Aguarde... Liberandos Dados da Memória do Banco de Dados"
            Application.DoEvents()

            ' Collecting garbage and running finalizers first frees managed objects before the
            ' working set is trimmed.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            ' Release the memory no longer being used by the application.
            ' Windows NT/2000/XP
            If (Environment.OSVersion.Platform = PlatformID.Win32NT) Then
                Using myProcess As Process = System.Diagnostics.Process.GetCurrentProcess()
                    SetProcessWorkingSetSize(myProcess.Handle, _
                        -1, -1)
                End Using
                Dim p As System.Diagnostics.Process
                ' Also trims every process on the machine named sqlservr. An exception on one
                ' process ends the loop silently.
                For Each p In System.Diagnostics.Process.GetProcessesByName("sqlservr")
                    ' Disposes each Process object after use.
                    Using p
                        SetProcessWorkingSetSize(p.Handle, _
                            -1, -1)
                    End Using
                Next
            End If

            st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch ex As Exception

        End Try
    End Sub

#End Region

End Module
