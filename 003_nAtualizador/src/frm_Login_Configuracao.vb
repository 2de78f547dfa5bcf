''' <summary>
''' Lets the user edit config-atualizador.xml in the application directory, which holds a URL, two
''' directory paths and two restart flags under /configuration/Atualizador. Load fills the three
''' text boxes from that node if the file exists. Saving either creates the file from scratch or
''' edits it in place, then disposes the form. The create, update and load paths all rely on the
''' same child order. Each text box pairs GotFocus and LostFocus calls to ComFocus and SemFocus with
''' a Validating handler that sets or clears a message on frm_Principal's ErrorProvider, and every
''' handler sends exceptions to Trata_Erros.
''' </summary>
Public Class frm_Login_Configuracao

    ''' <summary>
    ''' Both branches pass the three box values through TirarAcento, so the file gets that result
    ''' rather than the raw text. The form is disposed only after a write finishes; if anything
    ''' throws first, control jumps to the Catch and the form stays open.
    ''' </summary>
    Private Sub btn_Gravar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Gravar.Click
        Try
            ' When the file is missing, a new one is written by hand. The child order (URL,
            ' DirMivorio, DirBackup_Mivorio, then the two restart flags) must stay as it is,
            ' because the update branch and Load find these nodes by position, not by name.
            If Not System.IO.File.Exists((My.Application.Info.DirectoryPath) + ("\config-atualizador.xml")) Then
                ' CreateText creates the file, or overwrites it if it appeared after the Exists
                ' check.
                Dim sw As System.IO.StreamWriter = System.IO.File.CreateText((My.Application.Info.DirectoryPath) + ("\config-atualizador.xml"))
                sw.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                sw.WriteLine("<configuration>")
                sw.WriteLine("<Atualizador>")
                sw.WriteLine("<URL>" & TirarAcento(Me.txt_URL.Text) & "</URL>")
                sw.WriteLine("<DirMivorio>" & TirarAcento(Me.txt_DirMivorio.Text) & "</DirMivorio>")
                sw.WriteLine("<DirBackup_Mivorio>" & TirarAcento(Me.txt_DirBackup_Mivorio.Text) & "</DirBackup_Mivorio>")
                ' A new file starts with Atualizador_Reiniciar True and Mivorio_Reiniciar False.
                sw.WriteLine("<Atualizador_Reiniciar>True</Atualizador_Reiniciar>")
                sw.WriteLine("<Mivorio_Reiniciar>False</Mivorio_Reiniciar>")
                sw.WriteLine("</Atualizador>")
                sw.WriteLine("</configuration>")
                ' Close flushes the buffered lines to disk; without it, Dispose could leave the
                ' file empty or cut short.
                sw.Close()
                Call Me.Dispose()
            Else
                Dim path As String = My.Application.Info.DirectoryPath + "\config-atualizador.xml"
                Dim xmlDoc = New Xml.XmlDocument
                ' With no resolver, Load does not fetch external DTDs or entities that the file
                ' might reference.
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(path)
                ' SelectSingleNode returns Nothing when the path is absent. In that case nothing
                ' is saved, but the form is still disposed below.
                Dim xmlConfiguracao As Xml.XmlNode = xmlDoc.SelectSingleNode("/configuration/Atualizador")
                If Not xmlConfiguracao Is Nothing Then
                    ' XmlNodeList.Item returns Nothing for an index past the end. With fewer than
                    ' five children, the assignment throws before Save, so the file on disk is
                    ' left unchanged. Comment nodes count as children and would shift every
                    ' position.
                    xmlConfiguracao.ChildNodes.Item(0).InnerText = TirarAcento(Me.txt_URL.Text)
                    xmlConfiguracao.ChildNodes.Item(1).InnerText = TirarAcento(Me.txt_DirMivorio.Text)
                    xmlConfiguracao.ChildNodes.Item(2).InnerText = TirarAcento(Me.txt_DirBackup_Mivorio.Text)
                    ' The restart flags are reset on every save, so an edited file ends up with
                    ' the same flag values as a newly created one.
                    xmlConfiguracao.ChildNodes.Item(3).InnerText = "True"
                    xmlConfiguracao.ChildNodes.Item(4).InnerText = "False"
                    xmlDoc.Save(path)
                End If
                Call Me.Dispose()
            End If

        Catch ex As Exception
            ' The handler's own name, taken through reflection, is appended so Trata_Erros can
            ' report where the failure happened.
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    ' Esc para "Sair"
    Private Sub frm_Login_Configuracao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Comparing the character code with Keys values works because they coincide for these
            ' keys: Esc is 27 in both, and Enter arrives as carriage return 13, which equals
            ' Keys.Enter.
            Dim KeyAscii As Integer = Asc(e.KeyChar)
            ' Esc closes the form. KeyPreview is on, so the form sees the key before the
            ' focused text box.
            If KeyAscii = Keys.Escape Then
                Call Me.Close()
            Else
                If KeyAscii = Keys.Enter Then
                    ' Enter is marked handled so the text boxes don't act on it.
                    e.Handled = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    ''' <summary>
    ''' If the file is missing, the boxes keep whatever text the designer gave them. Only children 0
    ''' to 2 are read, and the restart flags are never shown.
    ''' </summary>
    Private Sub frm_Login_Configuracao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If Not System.IO.File.Exists((My.Application.Info.DirectoryPath) + ("\config-atualizador.xml")) Then
                Exit Sub
            End If
            Dim xmlDoc = New Xml.XmlDocument
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(My.Application.Info.DirectoryPath + "\config-atualizador.xml")
            Dim xmlConfiguracao As Xml.XmlNode = xmlDoc.SelectSingleNode("/configuration/Atualizador")
            If Not xmlConfiguracao Is Nothing Then
                ' The loop body ignores I, so each pass assigns the same three values again. With
                ' only two children, pass 0 fills URL and DirMivorio and then reading index 2
                ' throws. The backup box is left as it was, and the error goes to Trata_Erros.
                For I As Integer = 0 To xmlConfiguracao.ChildNodes.Count - 1
                    Me.txt_URL.Text = xmlConfiguracao.ChildNodes.Item(0).InnerText
                    Me.txt_DirMivorio.Text = xmlConfiguracao.ChildNodes.Item(1).InnerText
                    Me.txt_DirBackup_Mivorio.Text = xmlConfiguracao.ChildNodes.Item(2).InnerText
                Next
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    ''' <summary>
    ''' Closing here writes nothing, so any edits made in the boxes are dropped.
    ''' </summary>
    Private Sub cmd_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Cancelar.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub


    Private Sub txt_URL_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_URL.GotFocus
        Try
            ' The same ComFocus/SemFocus pairing is repeated for each box, each with its own
            ' example text and the arguments 0 and 1.
            ComFocus(Me.txt_URL, "Ex. ftp://ftp.fornecedor.example/Setup.zip", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    Private Sub txt_URL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_URL.KeyPress
        ' Typed spaces (code 32) are swallowed, so the URL box never receives them from the
        ' keyboard. Every other key passes through untouched.
        If e.KeyChar = Chr(32) Then
            e.Handled = True
        Else
            Exit Sub
        End If
    End Sub
    Private Sub txt_URL_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_URL.LostFocus
        Try
            SemFocus(Me.txt_URL, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    ''' <summary>
    ''' e.Cancel is never set, so focus can still leave a blank box; the only effect is the error
    ''' icon. Saving does not check these messages either.
    ''' </summary>
    Private Sub txt_URL_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_URL.Validating
        Try
            ' When the box text equals Variaveis.txt_DescCampo, validation is skipped and any
            ' existing error message is left as it was.
            If Me.txt_URL.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' Trim makes a box holding only spaces count as blank. An empty message passed to
            ' Provider_Erro clears the error on that box.
            If Trim(Me.txt_URL.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_URL, "A URL não pode ficar em branco.")
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_URL, "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    '-------------------- Diretório do Mivorio
    Private Sub txt_DirMivorio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DirMivorio.GotFocus
        Try
            ComFocus(Me.txt_DirMivorio, "Ex. D:\MIVORIO", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    Private Sub txt_DirMivorio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DirMivorio.LostFocus
        Try
            SemFocus(Me.txt_DirMivorio, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    Private Sub txt_DirMivorio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DirMivorio.Validating
        Try
            ' This follows the same rule as the URL box: text equal to Variaveis.txt_DescCampo
            ' skips the check, and whitespace-only text counts as blank.
            If Me.txt_DirMivorio.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If Trim(Me.txt_DirMivorio.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DirMivorio, "O diretório do Mivorio não pode ficar em branco.")
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DirMivorio, "")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    '-------------------- Diretório Backup Mivorio
    Private Sub txt_DirBackup_Mivorio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DirBackup_Mivorio.GotFocus
        Try
            ComFocus(Me.txt_DirBackup_Mivorio, "Ex. D:\MIVORIO\BACKUP", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    Private Sub txt_DirBackup_Mivorio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DirBackup_Mivorio.LostFocus
        Try
            SemFocus(Me.txt_DirBackup_Mivorio, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    Private Sub txt_DirBackup_Mivorio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DirBackup_Mivorio.Validating
        Try
            ' This applies the same check to the backup directory box, using the same skip rule
            ' and the same blank test as the other two boxes.
            If Me.txt_DirBackup_Mivorio.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If Trim(Me.txt_DirBackup_Mivorio.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DirBackup_Mivorio, "O diretório do Mivorio não pode ficar em branco.")
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DirBackup_Mivorio, "")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine + System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

End Class
