' Shared WinForms helpers for an MDI application. The first is a central error handler that reads
' the error text, picks the first matching case, and then shows the error form, shows a message
' box, retries the ADO connection or does nothing. The second opens a form as a modal dialog and
' adds a column-configuration button to each BindingNavigator found directly inside one of the
' form's top-level Panels. The buttons live in module-level WithEvents fields, so each new button
' assigned there is wired to its Handles clause. The click handlers put a form name in
' Variaveis.frm_Nome before opening a configuration form, which is how the target form is passed
' on.
Partial Public Module Procedures

#Region " Variáveis do Tipo Objeto "

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new button detaches the previous instance, so
    ''' only the most recently created button raises btn_Colunas_Grid_Click.
    ''' </summary>
    Private WithEvents btn_Colunas_Grid As ToolStripButton
    Private WithEvents btn_Colunas_Grid_Normal As ToolStripButton
    Private WithEvents btn_Configura_Campos As ToolStripButton
    Private WithEvents btn_Adiciona_Filtro As ToolStripButton
    Private WithEvents btn_Configura_Coluna_Grid_Grupo As ToolStripButton
    Private WithEvents btn_Configura_Combo_Filtro As ToolStripButton
    Private WithEvents btn_Ocultar_Pesquisa As ToolStripButton
    Private WithEvents btn_Configura_Atalhos As ToolStripButton
    Private WithEvents btn_Sair As ToolStripButton
    Private WithEvents btn_Visualizar_Permissoes As ToolStripButton
    Private WithEvents btn_Registro_Bloqueado_Edicao As ToolStripButton
    Private dgv_Pesquisa As DataGridView
    Private pnl_Filtros_Pesquisa As Panel
    Private txt_Texto_Pesquisa As TextBox
    Private Formulario_Pesquisa_Normal, Formulario_Chamou, Formulario_Abriu, Formulario_Permissoes, Formulario_Pesquisa As Form

#End Region

#Region " Variáveis Procedures "

    Private Nome_Formulario_MDI As String = ""
    Private Ds_Nome_Campo As String = ""
    Private Ds_Label_Campo As String = ""
    Private Ds_Data_Type_Coluna_Grid As String = ""
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal process As IntPtr, ByVal minimumWorkingSetSize As Integer, ByVal maximumWorkingSetSize As Integer) As Integer

#End Region

#Region " Botão Configura Campos MDI "

    ''' <summary>
    ''' Stores the active MDI child's name in the shared Variaveis.frm_Nome before opening the field
    ''' configuration dialog; with no active child, ActiveMdiChild is Nothing and the resulting
    ''' exception is routed to Trata_Erros.
    ''' </summary>
    Private Sub btn_Configura_Campos_ONCLICK()

        Try

            Variaveis.frm_Nome = Variaveis.frm_Pai.ActiveMdiChild.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracao_Campos)

        Catch ex As Exception
            ' The reflected method name is appended so the error text names the routine that
            ' failed; Ds_Formulario is left at its default, so any dialog branch sets frm_Nome to
            ' an empty string.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub

#End Region

#Region " Botão Configuração de Colunas da Pesquisa "

    ''' <summary>
    ''' Fires for the button that Centra_Pesquisa_Sem_Maximizar created last; Formulario_Pesquisa
    ''' must already be assigned or reading its Name throws and the error is reported instead.
    ''' </summary>
    Private Sub btn_Colunas_Grid_Click(sender As Object, e As EventArgs) Handles btn_Colunas_Grid.Click

        Try

            Variaveis.frm_Nome = Formulario_Pesquisa.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Usuarios_Configuracao_Pesquisas)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub

#End Region

#Region " Botão Configuração de Colunas do Grid da Pesquisa "

    Private Sub btn_Colunas_Grid_Normal_Click(sender As Object, e As EventArgs) Handles btn_Colunas_Grid_Normal.Click

        Try

            Variaveis.frm_Nome = Formulario_Pesquisa.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Usuarios_Configuracao_Grid)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub

#End Region

#Region " Trata_Erros "

    ''' <summary>
    ''' Branches are tested in order and only the first match runs, so a message containing both
    ''' "DELETE" and "Falha de conexão" is handled as a delete error.
    ''' </summary>
    Public Sub Trata_Erros(ByVal Erro As String, Optional ByVal Ds_Formulario As String = "")

        Try

            ' The cursor and status-bar updates happen before any dialog, and DoEvents lets the "
            ' [ FALHOU ]" suffix repaint; that suffix is also quoted in the error form text below.
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Variaveis.st_Status.Text = Variaveis.st_Status.Text & " [ FALHOU ]"
            Application.DoEvents()

            Loading_Fim()

            ' Matches text whose characters 5 to 10 are "DELETE", that is, a four-character prefix
            ' before the word; the next branch handles the word at position 1.
            If Mid(Erro, 5, 6) = "DELETE" Then

                Dim Arr_Erro_Dbo() As String = Split(Erro, "dbo.")
                Dim Arr_Tabela_Erro() As String = Split(Erro, ", column")
                ' Takes the text from the character before the first "dbo." up to just before ",
                ' column", then strips "dbo.". For "ABC dbo.Pedidos, column X", the first piece
                ' has length 4 and the second has length 15, so Mid(Erro, 4, 12) gives "
                ' dbo.Pedidos" and the table is " Pedidos", with the leading space kept.
                Dim Ds_Tabela_Erro As String = Replace(Mid(Erro, Len(Arr_Erro_Dbo(0)), Len(Arr_Tabela_Erro(0)) + 1 - Len(Arr_Erro_Dbo(0))), "dbo.", "")

                Variaveis.frm_Nome = Ds_Formulario
                frm_Erros.txt_Erro.Text = "Existem Informações Relacionadas com os Dados Atuais. " _
                & vbNewLine & "Tabela Relacionada: " & Ds_Tabela_Erro & vbNewLine & vbNewLine & "IMPOSSÍVEL EXCLUIR." _
                & vbNewLine & "BARRA STATUS: " & Variaveis.st_Status.Text
                frm_Erros.ShowDialog()

            ElseIf Mid(Erro, 1, 6) = "DELETE" Then

                Dim Arr_Erro_Dbo() As String = Split(Erro, "dbo.")
                Dim Arr_Tabela_Erro() As String = Split(Erro, ", column")
                Dim Ds_Tabela_Erro As String = Replace(Mid(Erro, Len(Arr_Erro_Dbo(0)), Len(Arr_Tabela_Erro(0)) + 1 - Len(Arr_Erro_Dbo(0))), "dbo.", "")

                Variaveis.frm_Nome = Ds_Formulario
                frm_Erros.txt_Erro.Text = "Existem Informações Relacionadas com os Dados Atuais. " _
                & vbNewLine & "Tabela Relacionada: " & Ds_Tabela_Erro & vbNewLine & vbNewLine & "IMPOSSÍVEL EXCLUIR." _
                & vbNewLine & "BARRA STATUS: " & Variaveis.st_Status.Text
                frm_Erros.ShowDialog()

            ElseIf Mid(Erro, 1, 12) = "SQLSERVER - " Then

                Variaveis.frm_Nome = Ds_Formulario
                ' Drops the 12-character "SQLSERVER - " prefix so that only the server's own
                ' message is shown.
                frm_Erros.txt_Erro.Text = Mid(Erro, 13, Len(Erro)) & vbNewLine & "BARRA STATUS: " & Variaveis.st_Status.Text
                frm_Erros.ShowDialog()

            ElseIf Erro.IndexOf("CrystalDecisions.CrystalReports") >= 0 Then

                Variaveis.frm_Nome = Ds_Formulario
                frm_Erros.txt_Erro.Text = "RUN TIME CRYSTAL REPORTS NÃO ENCONTRADO!" & vbNewLine & Erro & vbNewLine & "BARRA STATUS: " & Variaveis.st_Status.Text
                frm_Erros.ShowDialog()

            ElseIf Erro.IndexOf("Erro geral de rede. Verifique a documentação da rede") >= 0 Then

                ' The modal MsgBox waits for OK. The existing connection is then closed if open
                ' and reopened with its current settings. If reopening throws, the original error
                ' text goes to the error form.
                Try

                    MsgBox("Ocorreu um Erro na Conexão com o Servidor!" & vbNewLine & vbNewLine _
                    & "Clique em OK!" & vbNewLine & "Será Realizada uma Tentativa para Restaurar a Conexão.", MsgBoxStyle.Critical, My.Application.Info.Title)

                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Variaveis.st_Status.Text = "Aguarde... Tentando Refazer a Conexão."
                    Application.DoEvents()

                    If Variaveis.CnBanco.State = ADODB.ObjectStateEnum.adStateOpen Then Variaveis.CnBanco.Close()
                    Variaveis.CnBanco.Open()

                    Cursor.Current = System.Windows.Forms.Cursors.Default

                Catch ex As Exception

                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    Variaveis.frm_Nome = Ds_Formulario
                    frm_Erros.txt_Erro.Text = Erro & vbNewLine & "BARRA STATUS: " & Variaveis.st_Status.Text
                    frm_Erros.ShowDialog()

                End Try

            ElseIf Erro.IndexOf("Falha de conexão") >= 0 Then

                ' Same reconnect attempt as the network-error branch, triggered by a different
                ' message text.
                Try

                    MsgBox("Ocorreu um Erro na Conexão com o Servidor!" & vbNewLine & vbNewLine _
                    & "Clique em OK!" & vbNewLine & "Será Realizada uma Tentativa para Restaurar a Conexão.", MsgBoxStyle.Critical, My.Application.Info.Title)

                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Variaveis.st_Status.Text = "Aguarde... Tentando Refazer a Conexão."
                    Application.DoEvents()

                    If Variaveis.CnBanco.State = ADODB.ObjectStateEnum.adStateOpen Then Variaveis.CnBanco.Close()
                    Variaveis.CnBanco.Open()

                    Cursor.Current = System.Windows.Forms.Cursors.Default

                Catch ex As Exception

                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    Variaveis.frm_Nome = Ds_Formulario
                    frm_Erros.txt_Erro.Text = Erro & vbNewLine & "BARRA STATUS: " & Variaveis.st_Status.Text
                    frm_Erros.ShowDialog()

                End Try

            ElseIf Erro.IndexOf("SelectedIndex") >= 0 Then

            ElseIf Erro.IndexOf("DISP_E_BADINDEX") >= 0 Then

                MsgBox("Fórmula Interna do Relatório não Encontrada!" & vbNewLine & "O Relatório não poderá ser Exibido." _
                & vbNewLine & "Motivo: " & Erro _
                & vbNewLine & "Solução: Atualize os Relatórios Gráficos do Sistema." _
                & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)

                Cursor.Current = System.Windows.Forms.Cursors.Default

            ElseIf Mid(Erro, 1, 10) = "DllInscE32" Then

                MsgBox("A Inscrição Estadual não pode ser Validada!" & vbNewLine _
                & "Motivo: " & Erro _
                & vbNewLine & "Solução: Adicione na Pasta do Sistema o Arquivo [DllInscE32.dll]." _
                & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)

                Cursor.Current = System.Windows.Forms.Cursors.Default

            ElseIf Mid(Erro, 1, 48) = "A linha não pode ser localizada para atualização" Then

                MsgBox("Os Dados do Lançamento Atual Foram Alterados!" & vbNewLine _
                & "Não é Possível Atualizar o Lançamento com os Dados Atuais." & vbNewLine & "Motivo: " & Erro _
                & vbNewLine & "Solução: Localize e Abra o Lançamento Atual Novamente." _
                & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)

                Cursor.Current = System.Windows.Forms.Cursors.Default

            ElseIf Mid(Erro, 1, 26) = "ConnectionOpen (Connect())" Then

                MsgBox("O Servidor do Banco de Dados não foi Localizado!" & vbNewLine & "Motivo: " & Erro _
                & vbNewLine & "Solução: Verifique as Configurações da Conexão com o Servidor." _
                & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)

                Cursor.Current = System.Windows.Forms.Cursors.Default

            ElseIf Mid(Erro, 1, 21) = "Login failed for user" Or Mid(Erro, 1, 25) = "Falha de logon do usuário" Then

                MsgBox("Falha no Login do Usuário do Banco de Dados!" & vbNewLine & "Motivo: " & Erro _
                & vbNewLine & "Solução: Verifique a Senha do Usuário do Banco de Dados." _
                & vbNewLine & vbNewLine & "Se o Erro Persistir Contate o Administrador do Sistema.", MsgBoxStyle.Critical, My.Application.Info.Title)

                Cursor.Current = System.Windows.Forms.Cursors.Default

            Else

                Variaveis.frm_Nome = Ds_Formulario
                frm_Erros.txt_Erro.Text = Erro & vbNewLine & "BARRA STATUS: " & Variaveis.st_Status.Text
                frm_Erros.ShowDialog()

            End If

            Ds_Formulario = String.Empty

        Catch
            ' A parameterless Catch still fills Err, so Err.Description describes whatever failed
            ' while the error itself was being handled.
            MsgBox("ERRO DESCONHECIDO: " & Err.Description, MsgBoxStyle.Critical, My.Application.Info.Title)
        End Try

    End Sub

#End Region

#Region " Centra_ Pesquisa Sem Maximizar "

    ''' <summary>
    ''' Prepares the form, shows it modally and disposes it when it closes, so the instance passed
    ''' in cannot be shown again.
    ''' </summary>
    Public Sub Centra_Pesquisa_Sem_Maximizar(Formulario As Form)

        Try

            Formulario.ShowInTaskbar = False
            Formulario.MinimizeBox = False
            Formulario.AutoScroll = True
            Formulario.KeyPreview = True

            ' Only direct child Panels are searched, one level deep; TypeName compares exact
            ' runtime type names, so subclasses of Panel or BindingNavigator are skipped. Items is
            ' reached by late binding.
            For Each obj_Controls In Formulario.Controls

                If TypeName(obj_Controls) = "Panel" Then

                    For Each obj_Controls_Panel In obj_Controls.Controls

                        If TypeName(obj_Controls_Panel) = "BindingNavigator" Then

                            ' A new button is created for each navigator found and assigned to the
                            ' WithEvents field, so with several navigators only the last one's
                            ' button triggers the Click handler.
                            btn_Colunas_Grid = New ToolStripButton
                            btn_Colunas_Grid.Name = "btn_Configura_Coluna_Grid"
                            btn_Colunas_Grid.ToolTipText = "Configurar Visualização das Colunas"
                            ' Requires the shared image list to hold at least 114 images;
                            ' otherwise this throws and the form is never shown.
                            btn_Colunas_Grid.Image = Variaveis.img_Menus.Images.Item(113)
                            ' Removes a button added by an earlier call on the same form, so
                            ' repeated calls do not stack duplicate buttons.
                            For I As Integer = obj_Controls_Panel.Items.Count - 1 To 0 Step -1
                                If obj_Controls_Panel.Items(I).Name = "btn_Configura_Coluna_Grid" Then
                                    obj_Controls_Panel.Items.RemoveByKey("btn_Configura_Coluna_Grid")
                                End If
                            Next
                            obj_Controls_Panel.Items.Add(btn_Colunas_Grid)
                            ' Runs once for each matching navigator, before the form is shown.
                            Configura_Colunas_Pesquisa(Formulario)

                        End If

                    Next

                End If

            Next

            ' ShowDialog blocks until the user closes the form, and only then is the form
            ' disposed.
            Formulario.ShowDialog()
            Formulario.Dispose()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try

    End Sub

#End Region

End Module
