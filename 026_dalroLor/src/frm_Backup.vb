' Backs up the connected SQL Server database to a .bak file, or restores it from one, depending on
' which of two options is checked. Loading reads the user's permissions, button images and form
' settings, and creates the Database\Backup folder under the application directory. The Execute
' button tests each option in turn, and both branches use the shared ConexaoBd.CnBanco connection
' and write a row to TBL_HISTORICO_BACKUP. A restore first takes a safety backup, then replaces
' the database, reconnects to record history and exits the application. Handler errors go to
' Trata_Erros together with the failing method's name.
Imports System.ComponentModel
Imports System.Management
Imports ADODB
Imports System.IO
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio


Public Class frm_Backup

    ''' <summary>
    ''' Filled with the logged-in user's access permissions by Get_Permissao_Usuario when the form
    ''' loads.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Holds the last file picked in the browse dialog, which is then copied into ed_Arquivo.
    ''' </summary>
    Private Caminho_Arquivo As String
    ''' <summary>
    ''' Set on load from frm_Chamou; after a successful backup, a True value makes the form end the
    ''' whole process.
    ''' </summary>
    Private X_Chamou_Backup_Configuracao As String

    ''' <summary>
    ''' Uses frm_Principal's shared image list, so indices 7, 20 and 9 depend on the order of the
    ''' images in that list.
    ''' </summary>
    Private Sub Carrega_Imagens()
        'ESTA ROTINA TEM COMO FINALIDADE CARREGAR AS IMAGENS DOS BOTOES E MENU NO FORMULÁRIO
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus                        ' Carrega as imagens do botões
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)                 ' Imagem de Ajuda
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)             ' Imagem de Executar
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)                  ' Imagem de Sair

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the form when the Cd_Sair key is pressed without Shift; btn_Sair reaches this same
    ''' path by sending that key.
    ''' </summary>
    Private Sub frm_Backup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each key press goes to Enter_Tab with the form, so key handling is shared with the other
    ''' forms that use it.
    ''' </summary>
    Private Sub frm_Backup_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are read before the images and form settings are loaded; the folder is created
    ''' last.
    ''' </summary>
    Private Sub frm_Backup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)                  'BUSCA AS PERMISSÕES DE ACESSO DO USUÁRIO DO SISTEMA
            Call Carrega_Imagens()                                        ' Carrega as imagens dos botões
            Call Carrega_Configuracoes_Formulario(Me)                     ' Carrega as configurações do formulário e usuario logado.

            ' CreateDirectory also creates a missing Database folder on the way to Backup.
            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Database\Backup") Then
                Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Database\Backup")
            End If

            ' True only when the recorded caller is frm_Principal.
            X_Chamou_Backup_Configuracao = If(frm_Chamou = "frm_Principal", True, False)

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit key instead of calling Close, so closing goes through the KeyDown
            ' handler; Busca_Descricao_Tecla supplies the key token.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The two branches are checked separately, and any failure jumps to the Catch, which restores
    ''' the cursor.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try

            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Temp\") Then
                Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Temp\")
            End If

            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Database\Backup\") Then
                Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Database\Backup\")
            End If

            ' The dialog is built even if it is never shown, because its default FileName is used
            ' to name the file when the text box holds only a folder.
            If X_Gerar.Checked Then
                Dim ofd_Caminho As New SaveFileDialog()
                ofd_Caminho.Title = "Salvar Backup"
                ' Colons in the time become hyphens, so 14:05:09 gives a name ending in 14-05-09.
                ofd_Caminho.FileName = "Backup_" & Replace(DateString, "/", "") & "_" & Replace(TimeString, ":", "-")
                ofd_Caminho.InitialDirectory = My.Application.Info.DirectoryPath & "\Database\Backup"
                ofd_Caminho.Filter = "Documento (*.bak) |*.bak"

                ' The dialog opens only when no path is typed; a cancel or a blank name leaves
                ' without a backup.
                If Trim(ed_Arquivo.Text) = "" Then
                    If ofd_Caminho.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        If Trim(ofd_Caminho.FileName) = "" Then
                            Exit Sub
                        Else
                            ed_Arquivo.Text = ofd_Caminho.FileName
                        End If
                    Else
                        Exit Sub
                    End If
                End If

                'GERANDO BACKUP
                frm_Principal.st_Status.Text = "Aguarde... Gerando Backup."
                Call Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor

                ' A path that neither ends in "\" nor contains ".bak" is treated as a folder, so
                ' "C:\Bk" becomes "C:\Bk\".
                If Not Mid(StrReverse(ed_Arquivo.Text), 1, 1) = "\" Then
                    If Not ed_Arquivo.Text.Contains(".bak") Then
                        ed_Arquivo.Text = ed_Arquivo.Text + "\"
                    End If
                End If

                ' A path containing ".bak" is used as typed; otherwise the default name plus
                ' ".bak" is appended, e.g. "C:\Bk\Backup_…_14-05-09.bak". Single quotes are
                ' doubled for the T-SQL literal. COPY_ONLY keeps this backup out of SQL Server's
                ' regular backup sequence.
                Call ConexaoBd.CnBanco.Execute("BACKUP DATABASE [" & CType(ConexaoBd.CnBanco, ADODB.Connection).DefaultDatabase() & "] TO DISK ='" & Replace(ed_Arquivo.Text & If(ed_Arquivo.Text.Contains(".bak"), "", ofd_Caminho.FileName & ".bak"), "'", "''") & "' WITH COPY_ONLY")

                frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico de Backup."
                Call Application.DoEvents()

                ' Records the user code, the operation, the database name and the version shown in
                ' the main form's status bar.
                Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_HISTORICO_BACKUP(CD_USUARIO, DS_OPERACAO, DS_DATABASE, DS_VERSAO) VALUES (" & Codigo_Usuario & ", '" & "BACKUP" & "', '" & CType(ConexaoBd.CnBanco, ADODB.Connection).DefaultDatabase() & "', '" & frm_Principal.st_Versao.Text & "')")

                ' Killing the process ends the program at once, without the normal application
                ' shutdown.
                If X_Chamou_Backup_Configuracao Then
                    Me.Cursor = Cursors.Default
                    MsgBox("BACKUP GERADO COM SUCESSO! O SISTEMA SERÁ FINALIZADO.", vbOKOnly + vbInformation, My.Application.Info.Title)
                    Call System.Diagnostics.Process.GetCurrentProcess().Kill()
                Else
                    MsgBox("BACKUP GERADO COM SUCESSO!", vbOKOnly + vbInformation, My.Application.Info.Title)
                End If

            End If

            ' Checked on its own, independent of the backup branch above.
            If X_Restaurar.Checked Then

                ' Answering No ends the handler before anything is touched.
                If MsgBox("Confirma Restaurar Banco de Dados?" & vbCrLf & vbCrLf & "ESSA OPERAÇÃO NÃO PODERÁ SER DESFEITA!!!!" & vbCrLf & vbCrLf & "CONFIRMAR?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                If Trim(ed_Arquivo.Text) = "" Then
                    MsgBox("Arquivo de Backup não Informado.", vbCritical + vbOKOnly, My.Application.Info.Title)

                    Exit Sub
                End If

                ' Only the last three characters are compared, ignoring case.
                If LCase(Trim(Microsoft.VisualBasic.Strings.Right(ed_Arquivo.Text, 3))) <> "bak" Then
                    MsgBox("O Arquivo de Backup não é Válido.", vbCritical + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Setting the cursor after the checks means an early exit leaves the cursor
                ' unchanged.
                Me.Cursor = Cursors.WaitCursor

                'GERANDO BACKUP DE SEGURANÇA
                frm_Principal.st_Status.Text = "Aguarde... Gerando Backup de Segurança."
                ' The UI is refreshed so the new status text shows before the blocking backup
                ' call.
                Call Application.DoEvents()

                ' The safety copy is always taken before the restore, in the application's Backup
                ' folder. Its name is built from the current date and time, with the ".bak"
                ' extension added.
                Call ConexaoBd.CnBanco.Execute("BACKUP DATABASE [" & CType(ConexaoBd.CnBanco, ADODB.Connection).DefaultDatabase() & "] TO DISK ='" & My.Application.Info.DirectoryPath & "\Database\Backup\" & "Backup_" & Replace(DateString, "/", "") & "_" & Replace(TimeString, ":", "-") & ".bak' WITH COPY_ONLY")

                ' Closing all connections with the database, then restore it from a full backup
                frm_Principal.st_Status.Text = "Aguarde... Restaurando Banco de Dados."
                Call Application.DoEvents()

                Dim ic_SQl As String = ""

                'COLOCA O BANCO EM MODO DE USUÁRIO ÚNICO IMEDIATAMENTE, E RESTAURA O BANCO
                ic_SQl = "USE MASTER ALTER DATABASE " & CType(ConexaoBd.CnBanco, ADODB.Connection).DefaultDatabase() & " SET SINGLE_USER WITH ROLLBACK IMMEDIATE " & "RESTORE DATABASE " & CType(ConexaoBd.CnBanco, ADODB.Connection).DefaultDatabase() & " FROM DISK = '" & Replace(ed_Arquivo.Text, "'", "''") & "' WITH MOVE 'nGestao_Data' TO '" & My.Application.Info.DirectoryPath & "\Database\nGestao_Data.MDF'," & "MOVE 'nGestao_Log' TO '" & My.Application.Info.DirectoryPath & "\Database\nGestao_Log.LDF',REPLACE ALTER DATABASE " & CType(ConexaoBd.CnBanco, ADODB.Connection).DefaultDatabase() & " SET MULTI_USER"

                ' Runs as one batch. It switches to master, forces single-user mode with immediate
                ' rollback to drop other sessions, and overwrites the database with REPLACE. The
                ' backup's logical files must be named nGestao_Data and nGestao_Log for the MOVE
                ' clauses to apply; they place the files in the application's Database folder, beside
                ' the Backup folder of the safety copy. Multi-user mode is set again at the end.
                Call ConexaoBd.CnBanco.Execute(ic_SQl)

                ' Blocks the UI thread for ten seconds after the batch before reconnecting.
                Threading.Thread.Sleep(10000)

                frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico de Restauração."
                Call Application.DoEvents()

                ' Closing and reopening gives a new session in place of the one the batch switched
                ' to master with USE MASTER.
                If CType(ConexaoBd.CnBanco, ADODB.Connection).State = ObjectStateEnum.adStateOpen Then
                    CType(ConexaoBd.CnBanco, ADODB.Connection).Close()
                End If

                'CONECTANDO NOVAMENTE COM O BANCO PARA GRAVAR MODIFICAÇÃO BANCO DE DADOS RESTAURADO.
                CType(ConexaoBd.CnBanco, ADODB.Connection).ConnectionTimeout = 120
                CType(ConexaoBd.CnBanco, ADODB.Connection).CommandTimeout = 120
                CType(ConexaoBd.CnBanco, ADODB.Connection).Open()

                ' Written only after reconnecting, so the history row lands in the restored
                ' database.
                Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_HISTORICO_BACKUP(CD_USUARIO, DS_OPERACAO, DS_DATABASE, DS_VERSAO) VALUES (" & Codigo_Usuario & ", '" & "RESTORE" & "', '" & CType(ConexaoBd.CnBanco, ADODB.Connection).DefaultDatabase() & "', '" & frm_Principal.st_Versao.Text & "')")

                frm_Principal.st_Status.Text = "Pronto."
                Me.Cursor = Cursors.Default

                MsgBox("BACKUP RESTAURADO COM SUCESSO." & vbCrLf & vbCrLf & "O SISTEMA SERÁ FECHADO PARA QUE A RESTAURAÇÃO SEJA CONCLUÍDA.", vbOKOnly + vbInformation, My.Application.Info.Title)
                ' The application is closed after every successful restore, whoever opened the
                ' form.
                Call Application.Exit()
            Else
                ' Reached whenever restore is not checked, including after a completed backup, to
                ' reset the cursor and status.
                Me.Cursor = Cursors.Default
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' Only the cursor is reset here; the status bar keeps whatever step text was last
            ' shown.
            Me.Cursor = Cursors.Default
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Buscar_Click(sender As Object, e As EventArgs) Handles btn_Buscar.Click
        Try
            ' Used only for restore, because the backup option disables this button.
            Dim ofd_Caminho As New OpenFileDialog()
            ofd_Caminho.Title = "Selecione o Documento"
            ' The pattern *.bak* also matches extensions that only start with "bak".
            ofd_Caminho.Filter = "Documento (*.Backup*) |*.bak*"
            If ofd_Caminho.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Caminho_Arquivo = ofd_Caminho.FileName
                ed_Arquivo.Text = Caminho_Arquivo
                ' An empty message clears any error icon left on the path box.
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Arquivo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs both when the option is checked and when it is unchecked; the backup path then comes
    ''' from typing or the save dialog.
    ''' </summary>
    Private Sub X_Gerar_CheckedChanged(sender As Object, e As EventArgs) Handles X_Gerar.CheckedChanged
        btn_Buscar.Enabled = False
        ed_Arquivo.Text = ""
        ed_Arquivo.Focus()
    End Sub

    ''' <summary>
    ''' Clearing the path forces a fresh choice of backup file for the restore.
    ''' </summary>
    Private Sub X_Restaurar_CheckedChanged(sender As Object, e As EventArgs) Handles X_Restaurar.CheckedChanged
        btn_Buscar.Enabled = True
        ed_Arquivo.Text = ""
    End Sub

    Private Sub ed_Arquivo_GotFocus(sender As Object, e As EventArgs) Handles ed_Arquivo.GotFocus
        ' Passes the box and its hint text to ComFocus when it gains focus; SemFocus handles
        ' leaving.
        Call ComFocus(Me, ed_Arquivo, "Caminho do Arquivo.", 0)
    End Sub

    Private Sub ed_Arquivo_LostFocus(sender As Object, e As EventArgs) Handles ed_Arquivo.LostFocus
        Call SemFocus(Me, ed_Arquivo, 0)
    End Sub

    ''' <summary>
    ''' Only shows or clears an error icon and never sets e.Cancel, so focus can still leave an
    ''' empty box.
    ''' </summary>
    Private Sub ed_Arquivo_Validating(sender As Object, e As CancelEventArgs) Handles ed_Arquivo.Validating
        Try

            If Trim(ed_Arquivo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Arquivo, "Caminho de Arquivo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Arquivo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception
                Call Trata_Erros(Exc.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
