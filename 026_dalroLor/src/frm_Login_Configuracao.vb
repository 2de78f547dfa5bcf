' Edits the application's local settings, kept in three XML files beside the executable:
' PROAPP.XML holds one Servidor_Conexao_<name> entry per ODBC connection plus the updater path,
' PROAPP_DADOS.XML holds the zoom percentage, and User_PROAPP.XML holds two combo choices. Load
' fills the fields from these files for the connection selected at login (NomeConexaoSelecionada)
' and decrypts the stored password. Save validates the five connection fields, creates or updates
' each file, copies the multiple-connection choice and zoom into Variaveis, and disposes the form.
' The test and table buttons build an ODBC connection string from the fields as typed and open the
' shared ConexaoBd.CnBanco with it. Per-field focus, key and validating handlers keep the error
' provider on frm_Principal in step with the fields, and save checks that provider before writing
' anything.
Imports System.Xml
Imports System.IO

Imports ADODB

Public Class frm_Login_Configuracao

    Dim CnDatabase As String
    ''' <summary>
    ''' Holds the ODBC connection string built by btn_Testar_Click and btn_Corrigir_Tabelas_Click,
    ''' including the password in clear. Both handlers empty it once Open returns.
    ''' </summary>
    Dim CnServidor As String

    ''' <summary>
    ''' Buffer of characters built from Ctrl+digit presses in the KeyDown handler. It starts empty,
    ''' grows by one character per mapped key and is emptied by Ctrl+Backspace.
    ''' </summary>
    Dim Senha_Liberar_Acessos As String

    ''' <summary>
    ''' Fills cmb_Zoom with the percentages offered on this form, then selects a default that Load
    ''' may later replace with the saved value.
    ''' </summary>
    Private Sub Carrega_Combo()

        Try

            Dim Entrada As Long = 0
            Dim Acumula As Long

            ' The loop runs 40 times (5 to 44) and adds 5 before each item, so the list is 5 %, 10
            ' %, ... 200 %. The counter only bounds the loop, and Entrada supplies the value.
            For Acumula = 5 To 44
                Entrada = Entrada + 5
                Me.cmb_Zoom.Items.Add(Entrada & " %")
            Next Acumula

            ' This is the default when PROAPP_DADOS.XML is absent or has no zoom. Load runs this
            ' routine first, so the value read from the file replaces it.
            Me.cmb_Zoom.Text = "100 %"


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the connection fields, then writes PROAPP.XML, PROAPP_DADOS.XML and
    ''' User_PROAPP.XML in that order, publishes two values to Variaveis and disposes the form. Any
    ''' exception goes to Trata_Erros, and the form stays open with whatever was already saved.
    ''' </summary>
    Private Sub btn_Gravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Gravar.Click

        Try

            Dim Crypto As New Cryptografia

            ' Each empty field is flagged on the shared provider without leaving the method, so
            ' all missing fields are marked before the single check below.
            If Trim(txt_Conexao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conexao, "A Conexão ODBC do NF-e Deve Ser Preenchido !")
            End If

            If Trim(txt_IP.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IP, "O Endereço IP Deve Ser Preenchido !")
            End If

            If Trim(txt_Database.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Database, "O Nome Database de Segurança Deve Ser Preenchido !")
            End If

            If Trim(txt_Usuario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "O Usuário de Conexão Deve Ser Preenchido !")
            End If

            If Trim(txt_Senha.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "A Senha de Conexão Deve Ser Preenchida !")
            End If

            ' When this check returns True, the user is warned, focus moves to a flagged control
            ' and nothing is written to any file.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Preencha Todos os Campos Destacados em Vermelho !", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' First save. The whole file is written in one pass. The connection gets its own
            ' Servidor_Conexao_<name> node, as load reads it, and the password is stored through
            ' clsCrypto with True. Load reverses it with False.
            If IO.File.Exists(My.Application.Info.DirectoryPath & "\PROAPP.XML") = False Then

                Dim fil As StreamWriter

                fil = IO.File.CreateText(My.Application.Info.DirectoryPath & "\PROAPP.XML")
                fil.WriteLine("<?xml version=""1.0""?>")
                fil.WriteLine("<Servidores_Conexoes_Dados>")
                ' The element name is built from the connection text. txt_Conexao_KeyPress rejects
                ' spaces, which keeps the name usable inside an XML element name.
                fil.WriteLine("	<Servidor_Conexao_" & TirarAcento(txt_Conexao.Text) & ">")
                fil.WriteLine("		<Endereço_IP>" & TirarAcento(txt_IP.Text) & "</Endereço_IP>")
                fil.WriteLine("		<Nome_Base_Segurança>" & TirarAcento(txt_Database.Text) & "</Nome_Base_Segurança>")
                ' The user name is written as typed, while the IP, database and connection name
                ' pass through TirarAcento.
                fil.WriteLine("		<Usuario_Conexao>" & txt_Usuario.Text & "</Usuario_Conexao>")
                fil.WriteLine("		<Senha_Conexao>" & Crypto.clsCrypto(txt_Senha.Text, True) & "</Senha_Conexao>")
                ' The ODBC connection name is written twice, in the element name and as DataBase.
                fil.WriteLine("		<DataBase>" & TirarAcento(txt_Conexao.Text) & "</DataBase>")
                fil.WriteLine("	</Servidor_Conexao_" & TirarAcento(txt_Conexao.Text) & ">")
                ' The Atualizador block is a sibling of the server entries inside the same root.
                ' Its path is padded with two spaces on each side. Load tests emptiness on the
                ' trimmed text but copies the untrimmed text into the field.
                fil.WriteLine("<Atualizador>")
                fil.WriteLine("	<Caminho>  " & txt_Atualizador.Text & "  </Caminho>")
                fil.WriteLine("</Atualizador>")
                fil.WriteLine("</Servidores_Conexoes_Dados>")
                fil.Close()

            Else

                Dim Recebe_Arquivo As String = My.Application.Info.DirectoryPath & "\PROAPP.XML"

                Dim xmlDoc As New XmlDocument
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(Recebe_Arquivo)

                ' The loop runs once per child but always writes child 0 (Caminho) and saves on
                ' each pass, so the result is that one element updated. An empty field stores
                ' UPDATE.EXE, matching Load's fallback.
                Dim Recebe_Atualizador As XmlNode = xmlDoc.SelectSingleNode("Servidores_Conexoes_Dados/Atualizador")

                If Not Recebe_Atualizador Is Nothing Then
                    Dim I01 As Integer = 0
                    For I01 = 0 To Recebe_Atualizador.ChildNodes.Count - 1
                        If Trim(txt_Atualizador.Text) <> "" Then
                            Recebe_Atualizador.ChildNodes.Item(0).InnerText = txt_Atualizador.Text
                        Else
                            Recebe_Atualizador.ChildNodes.Item(0).InnerText = "UPDATE.EXE"
                        End If

                        xmlDoc.Save(Recebe_Arquivo)
                    Next
                End If


                ' A name equal to the connection selected at login updates that entry in place.
                ' Any other name goes to the else branch and is added as a new entry.
                If txt_Conexao.Text = NomeConexaoSelecionada Then

                    Dim Recebe_Arquivo_02 As String = My.Application.Info.DirectoryPath & "\PROAPP.XML"

                    Dim xmlDoc_02 As New XmlDocument
                    xmlDoc_02.XmlResolver = Nothing
                    xmlDoc_02.Load(Recebe_Arquivo_02)

                    ' When no element with that name exists, nothing is written for the connection
                    ' and no message is shown.
                    Dim Recebe_Dados As XmlNode = xmlDoc_02.SelectSingleNode("Servidores_Conexoes_Dados/Servidor_Conexao_" & NomeConexaoSelecionada)

                    If Not Recebe_Dados Is Nothing Then

                        ' Children are addressed by position, so their order must match the write
                        ' order above: 0 IP, 1 security database, 2 user, 3 encrypted password.
                        ' Child 4 (DataBase) is left as it was.
                        Recebe_Dados.ChildNodes.Item(0).InnerText = TirarAcento(txt_IP.Text)
                        Recebe_Dados.ChildNodes.Item(1).InnerText = TirarAcento(txt_Database.Text)
                        Recebe_Dados.ChildNodes.Item(2).InnerText = txt_Usuario.Text
                        Recebe_Dados.ChildNodes.Item(3).InnerText = Crypto.clsCrypto(txt_Senha.Text, True)

                        xmlDoc_02.Save(Recebe_Arquivo_02)

                    End If
                Else

                    ' Rebuilds the file as text. Every line before the first line that is exactly
                    ' the root's closing tag is kept, including the Atualizador block, and the new
                    ' entry is then written, followed by the closing tag.
                    Dim arquivo As StreamReader
                    arquivo = New StreamReader(My.Application.Info.DirectoryPath & "\PROAPP.XML")
                    Dim LinhaLocal As String = String.Empty
                    Dim Linhas As String = String.Empty
                    If IO.File.Exists(My.Application.Info.DirectoryPath & "\PROAPP.XML") Then
                        While 0 = 0
                            LinhaLocal = arquivo.ReadLine   ' ROTINA PARA RECONSTRUIR O CONTEUDO DO ARQUIVO
                            If LinhaLocal = "</Servidores_Conexoes_Dados>" Then
                                arquivo.Close()
                                Exit While
                            Else
                                ' Each kept line gets vbCrLf, and WriteLine adds its own line
                                ' break, so a blank line appears before the new entry.
                                Linhas = Linhas & LinhaLocal & vbCrLf
                            End If
                        End While

                        Dim fil As StreamWriter

                        fil = IO.File.CreateText(My.Application.Info.DirectoryPath & "\PROAPP.XML")
                        fil.WriteLine(Linhas)
                        fil.WriteLine("	<Servidor_Conexao_" & TirarAcento(txt_Conexao.Text) & ">")
                        fil.WriteLine("		<Endereço_IP>" & TirarAcento(txt_IP.Text) & "</Endereço_IP>")
                        fil.WriteLine("		<Nome_Base_Segurança>" & TirarAcento(txt_Database.Text) & "</Nome_Base_Segurança>")
                        fil.WriteLine("		<Usuario_Conexao>" & txt_Usuario.Text & "</Usuario_Conexao>")
                        fil.WriteLine("		<Senha_Conexao>" & Crypto.clsCrypto(txt_Senha.Text, True) & "</Senha_Conexao>")
                        fil.WriteLine("		<DataBase>" & TirarAcento(txt_Conexao.Text) & "</DataBase>")
                        fil.WriteLine("	</Servidor_Conexao_" & TirarAcento(txt_Conexao.Text) & ">")
                        fil.WriteLine("</Servidores_Conexoes_Dados>")
                        fil.Close()
                    End If

                End If

            End If

            ' The zoom is stored without the " %" suffix and padded with spaces. For example, "150
            ' %" becomes "150", and Load trims it and adds " %" back.
            If IO.File.Exists(My.Application.Info.DirectoryPath & "\PROAPP_DADOS.XML") = False Then

                Dim fil As StreamWriter

                fil = IO.File.CreateText(My.Application.Info.DirectoryPath & "\PROAPP_DADOS.XML")
                fil.WriteLine("<?xml version=""1.0""?>")
                fil.WriteLine("<Visualizacao>")
                fil.WriteLine("	<Zoom_Percentual>  " & Replace(Me.cmb_Zoom.Text, " %", "") & "  </Zoom_Percentual>")
                fil.WriteLine("</Visualizacao>")
                fil.Close()

            Else

                Dim Recebe_Arquivo As String = My.Application.Info.DirectoryPath & "\PROAPP_DADOS.XML"

                Dim xmlDoc As New XmlDocument
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(Recebe_Arquivo)

                Dim Recebe_Nodos As XmlNode = xmlDoc.SelectSingleNode("Visualizacao")

                If Not Recebe_Nodos Is Nothing Then
                    Dim I01 As Integer = 0
                    ' As with Atualizador, only child 0 (the zoom value) is written, once per
                    ' child. An empty combo stores a single space.
                    For I01 = 0 To Recebe_Nodos.ChildNodes.Count - 1
                        If Trim(Me.cmb_Zoom.Text) <> "" Then
                            Recebe_Nodos.ChildNodes.Item(0).InnerText = Replace(Me.cmb_Zoom.Text, " %", "")
                        Else
                            Recebe_Nodos.ChildNodes.Item(0).InnerText = " "
                        End If

                        xmlDoc.Save(Recebe_Arquivo)
                    Next
                End If


            End If

            ' Stores the two combo choices. Load and the update loop below read them by name and
            ' by position respectively.
            If IO.File.Exists(My.Application.Info.DirectoryPath & "\User_PROAPP.XML") = False Then

                Dim fil As StreamWriter

                fil = IO.File.CreateText(My.Application.Info.DirectoryPath & "\User_PROAPP.XML")
                fil.WriteLine("<?xml version=""1.0""?>")
                fil.WriteLine("<User>")
                fil.WriteLine("	<Conexao_Multipla>  " & Me.cmb_Conexao_Multipla.Text & "  </Conexao_Multipla>")
                fil.WriteLine("	<Salvar_Senha_Conexao>  " & Me.cmb_Salvar_Senha_Conexao.Text & "  </Salvar_Senha_Conexao>")
                fil.WriteLine("</User>")
                fil.Close()

            Else

                Dim Recebe_Arquivo As String = My.Application.Info.DirectoryPath & "\User_PROAPP.XML"

                Dim xmlDoc As New XmlDocument
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(Recebe_Arquivo)

                ' Files created before Salvar_Senha_Conexao existed lack that element. It is
                ' appended as the last child, saved and reloaded, so the positional update below
                ' finds it at index 1.
                Dim Recebe_User As XmlNode = xmlDoc.SelectSingleNode("User/Salvar_Senha_Conexao")

                If Recebe_User Is Nothing Then

                    Dim No_Principal As XmlElement = xmlDoc.CreateElement("Salvar_Senha_Conexao")
                    Dim texto As XmlText = xmlDoc.CreateTextNode(Me.cmb_Salvar_Senha_Conexao.Text)
                    xmlDoc.DocumentElement.AppendChild(No_Principal)
                    xmlDoc.DocumentElement.LastChild.AppendChild(texto)
                    xmlDoc.Save(My.Application.Info.DirectoryPath & "\User_PROAPP.XML")
                    xmlDoc.Load(Recebe_Arquivo)

                End If

                ' Positional update: index 0 must be Conexao_Multipla and index 1
                ' Salvar_Senha_Conexao, the order both branches of this method produce.
                Dim xmlDoc_02 As XmlNode = xmlDoc.SelectSingleNode("User")

                If Not xmlDoc_02 Is Nothing Then
                    Dim I02 As Integer = 0
                    For I02 = 0 To xmlDoc_02.ChildNodes.Count - 1
                        xmlDoc_02.ChildNodes.Item(0).InnerText = Me.cmb_Conexao_Multipla.Text
                        xmlDoc_02.ChildNodes.Item(1).InnerText = Me.cmb_Salvar_Senha_Conexao.Text

                        xmlDoc.Save(Recebe_Arquivo)
                    Next

                End If

            End If

            ' Publishes the choices to the shared Variaveis module. Nr_Zoom receives the number
            ' without " %", e.g. "100".
            Variaveis.X_Conexao_Multipla = Me.cmb_Conexao_Multipla.Text

            Variaveis.Nr_Zoom = Replace(Me.cmb_Zoom.Text, " %", "")

            ' Disposing closes the form. This line is reached only when every file step above
            ' finished without an exception.
            Me.Dispose()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Login_Configuracao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Builds Senha_Liberar_Acessos from Ctrl+digit presses: Ctrl+0 appends "0", Ctrl+1 to Ctrl+9
    ''' append A to I, and Ctrl+Backspace empties it. After each Ctrl keystroke, masking of
    ''' txt_Senha is set from a comparison with a fixed word.
    ''' </summary>
    Private Sub frm_Login_Configuracao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' ModifierKeys must equal Control exactly, so Ctrl combined with Shift or Alt does nothing
        ' here.
        If Control.ModifierKeys = Keys.Control Then

            Select Case e.KeyCode
                Case Keys.D0, Keys.NumPad0 : Senha_Liberar_Acessos = Senha_Liberar_Acessos + "0"
                Case Keys.D1, Keys.NumPad1 : Senha_Liberar_Acessos = Senha_Liberar_Acessos + "A"
                Case Keys.D2, Keys.NumPad2 : Senha_Liberar_Acessos = Senha_Liberar_Acessos + "B"
                Case Keys.D3, Keys.NumPad3 : Senha_Liberar_Acessos = Senha_Liberar_Acessos + "C"
                Case Keys.D4, Keys.NumPad4 : Senha_Liberar_Acessos = Senha_Liberar_Acessos + "D"
                Case Keys.D5, Keys.NumPad5 : Senha_Liberar_Acessos = Senha_Liberar_Acessos + "E"
                Case Keys.D6, Keys.NumPad6 : Senha_Liberar_Acessos = Senha_Liberar_Acessos + "F"
                Case Keys.D7, Keys.NumPad7 : Senha_Liberar_Acessos = Senha_Liberar_Acessos + "G"
                Case Keys.D8, Keys.NumPad8 : Senha_Liberar_Acessos = Senha_Liberar_Acessos + "H"
                Case Keys.D9, Keys.NumPad9 : Senha_Liberar_Acessos = Senha_Liberar_Acessos + "I"
                Case Keys.Back : Senha_Liberar_Acessos = ""
            End Select

            ' This runs after every Ctrl keystroke, including keys not handled above. Any
            ' non-matching buffer therefore turns password masking back on.
            If Senha_Liberar_Acessos = "ADMINISTRATOR" Then
                Me.txt_Senha.UseSystemPasswordChar = False
            Else
                Me.txt_Senha.UseSystemPasswordChar = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' ESC closes the form without saving. Enter is marked handled, so it goes no further.
    ''' </summary>
    Private Sub frm_Login_Configuracao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case 27 : Me.Close() ' ESC
                Case 13 : e.Handled = True ' ENTER
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the zoom list is filled first so the saved zoom can override its default, and
    ''' the two flag combos get "Sim" before the file is read so missing values keep it.
    ''' </summary>
    Private Sub frm_Login_Configuracao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Carrega_Combo()

            If IO.File.Exists(My.Application.Info.DirectoryPath & "\PROAPP.XML") Then

                Dim CnCrypto As New Cryptografia

                Dim Recebe_Arquivo As String = My.Application.Info.DirectoryPath & "\PROAPP.XML"

                Dim xmlDoc As New XmlDocument
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(Recebe_Arquivo)

                ' Only the entry for the connection currently chosen at login (NomeConexaoSelecionada) is loaded. The
                ' ODBC name field takes that combo's text, not a value from the file.
                Dim Recebe_Dados As XmlNode = xmlDoc.SelectSingleNode("Servidores_Conexoes_Dados/Servidor_Conexao_" & NomeConexaoSelecionada)

                ' Only the selected connection's entry is read. When it is missing, the connection
                ' fields stay empty.
                If Not Recebe_Dados Is Nothing Then
                    Dim I01 As Integer = 0
                    ' The body repeats identical assignments once per child, so the result equals
                    ' a single pass. Children are read by position: 0 IP, 1 database, 2 user, 3
                    ' password, decrypted with False to reverse the True used when saving.
                    For I01 = 0 To Recebe_Dados.ChildNodes.Count - 1
                        txt_Conexao.Text = NomeConexaoSelecionada
                        txt_IP.Text = Recebe_Dados.ChildNodes.Item(0).InnerText.ToString
                        txt_Database.Text = Recebe_Dados.ChildNodes.Item(1).InnerText.ToString
                        txt_Usuario.Text = Recebe_Dados.ChildNodes.Item(2).InnerText.ToString
                        txt_Senha.Text = CnCrypto.clsCrypto(Recebe_Dados.ChildNodes.Item(3).InnerText.ToString, False)
                    Next
                End If

                Dim Recebe_Atualizador As XmlNode = xmlDoc.SelectSingleNode("Servidores_Conexoes_Dados/Atualizador")

                If Not Recebe_Atualizador Is Nothing Then
                    Dim I01 As Integer = 0
                    For I01 = 0 To Recebe_Atualizador.ChildNodes.Count - 1
                        ' Blank or whitespace-only paths fall back to UPDATE.EXE. Otherwise the
                        ' stored text, padding included, goes into the field.
                        If Trim(Recebe_Atualizador.ChildNodes.Item(0).InnerText.ToString) <> "" Then
                            txt_Atualizador.Text = Recebe_Atualizador.ChildNodes.Item(0).InnerText.ToString
                        Else
                            txt_Atualizador.Text = "UPDATE.EXE"
                        End If
                    Next
                End If

            End If

            If IO.File.Exists(My.Application.Info.DirectoryPath & "\PROAPP_DADOS.XML") Then

                Dim Recebe_Arquivo As String = My.Application.Info.DirectoryPath & "\PROAPP_DADOS.XML"

                Dim xmlDoc As New XmlDocument
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(Recebe_Arquivo)

                Dim Recebe_Zoom As XmlNode = xmlDoc.SelectSingleNode("Visualizacao")

                If Not Recebe_Zoom Is Nothing Then
                    Dim I01 As Integer = 0
                    For I01 = 0 To Recebe_Zoom.ChildNodes.Count - 1
                        ' Trims the padding written on save and adds back the suffix, e.g. "  150
                        ' " gives "150 %", matching the list items.
                        Me.cmb_Zoom.Text = Trim(Recebe_Zoom.ChildNodes.Item(0).InnerText.ToString) & " %"
                    Next
                End If

            End If

            Me.cmb_Conexao_Multipla.Text = "Sim"
            Me.cmb_Salvar_Senha_Conexao.Text = "Sim"

            If IO.File.Exists(My.Application.Info.DirectoryPath & "\User_PROAPP.XML") Then

                Dim Recebe_Arquivo As String = My.Application.Info.DirectoryPath & "\User_PROAPP.XML"

                Dim xmlDoc As New XmlDocument
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(Recebe_Arquivo)

                Dim Recebe_User_01 As XmlNode = xmlDoc.SelectSingleNode("User/Conexao_Multipla")

                If Not Recebe_User_01 Is Nothing Then
                    Dim I01 As Integer = 0
                    ' The element's only child is its text node. An empty element has no children,
                    ' so the loop does not run and "Sim" remains.
                    For I01 = 0 To Recebe_User_01.ChildNodes.Count - 1
                        Me.cmb_Conexao_Multipla.Text = Trim(Recebe_User_01.ChildNodes.Item(0).InnerText.ToString)
                    Next
                End If

                Dim Recebe_User_02 As XmlNode = xmlDoc.SelectSingleNode("User/Salvar_Senha_Conexao")

                If Not Recebe_User_02 Is Nothing Then
                    Dim I01 As Integer = 0
                    For I01 = 0 To Recebe_User_02.ChildNodes.Count - 1
                        Me.cmb_Salvar_Senha_Conexao.Text = Trim(Recebe_User_02.ChildNodes.Item(0).InnerText.ToString)
                    Next
                End If

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' Closes without writing any file, leaving saved settings as they were.
    ''' </summary>
    Private Sub cmd_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Cancelar.Click
        Try
            Me.Close()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' ComFocus and SemFocus receive the form, the field and, on entry, its required-field message.
    ''' The same pair is used for every connection field.
    ''' </summary>
    Private Sub txt_Conexao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conexao.GotFocus
        Try
            Call ComFocus(Me, txt_Conexao, "A Conexão ODBC do NF-e Deve Ser Preenchido !", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Conexao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conexao.KeyPress
        ' Spaces are discarded because this text becomes part of an XML element name on save.
        ' Every other key then passes through Letras.
        If e.KeyChar = Chr(32) Then : e.Handled = True : End If
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Conexao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conexao.LostFocus
        Try
            Call SemFocus(Me, txt_Conexao, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Text equal to txt_DescCampo is skipped. Otherwise an empty value sets the provider error,
    ''' and a non-empty one clears it with an empty message, so a field fixed after a failed save is
    ''' no longer flagged. The IP, database, user and password handlers below follow the same
    ''' pattern.
    ''' </summary>
    Private Sub txt_Conexao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conexao.Validating
        Try
            If txt_Conexao.Text = txt_DescCampo Then : Exit Sub : End If
            If Trim(txt_Conexao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conexao, "A Conexão ODBC do NF-e Deve Ser Preenchido !")
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conexao, "")
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_IP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IP.GotFocus
        Try
            Call ComFocus(Me, txt_IP, "O Endereço IP Deve Ser Preenchido !", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike txt_Conexao, spaces are not discarded here. Only Letras filters the key.
    ''' </summary>
    Private Sub txt_IP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_IP.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_IP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IP.LostFocus
        Try
            Call SemFocus(Me, txt_IP, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_IP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_IP.Validating
        Try
            If txt_IP.Text = txt_DescCampo Then : Exit Sub : End If
            If Trim(txt_IP.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IP, "O Endereço IP Deve Ser Preenchido !")
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IP, "")
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Database_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Database.GotFocus
        Try
            Call ComFocus(Me, txt_Database, "O Nome Database de Segurança Deve Ser Preenchido !", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Database_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Database.LostFocus
        Try
            Call SemFocus(Me, txt_Database, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Database_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Database.Validating
        Try
            If txt_Database.Text = txt_DescCampo Then : Exit Sub : End If
            If Trim(txt_Database.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Database, "O Nome Database de Segurança Deve Ser Preenchido !")
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Database, "")
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Usuario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Usuario.GotFocus
        Try
            Call ComFocus(Me, txt_Usuario, "O Usuário de Conexão Deve Ser Preenchido !", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Usuario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Usuario.LostFocus
        Try
            Call SemFocus(Me, txt_Usuario, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Usuario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Usuario.Validating
        Try
            If txt_Usuario.Text = txt_DescCampo Then : Exit Sub : End If
            If Trim(txt_Usuario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "O Usuário de Conexão Deve Ser Preenchido !")
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "")
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The password focus handlers call the same helpers as the other fields, without the Try block
    ''' used elsewhere.
    ''' </summary>
    Private Sub txt_Senha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha.GotFocus
        Call ComFocus(Me, txt_Senha, "A Senha de Conexão Deve Ser Preenchida !", 0)
    End Sub
    Private Sub txt_Senha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha.LostFocus
        Call SemFocus(Me, txt_Senha, 1)
    End Sub
    Private Sub txt_Senha_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Senha.Validating
        Try
            If txt_Senha.Text = txt_DescCampo Then : Exit Sub : End If
            If Trim(txt_Senha.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "A Senha de Conexão Deve Ser Preenchida !")
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "")
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the connection string from the fields as currently typed, not from the saved file, so
    ''' a connection can be tested before saving. txt_Conexao is not part of it.
    ''' </summary>
    Private Sub btn_Testar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Testar.Click

        Try

            Me.CnServidor = "Provider=MSDASQL.1;Persist Security Info=False;Pwd=" & Me.txt_Senha.Text & ";Uid=" & Me.txt_Usuario.Text & ";DATABASE=" & Me.txt_Database.Text & ";SERVER=" & Me.txt_IP.Text
            Me.CnDatabase = ""

            ' A State of 1 means the shared connection is open. It is closed before its properties
            ' and string are changed.
            If ConexaoBd.CnBanco.State = 1 Then
                ConexaoBd.CnBanco.Close()
            End If

            ' Timeouts are in seconds, and 3 selects a client-side cursor, as the inline note
            ' says.
            ConexaoBd.CnBanco.ConnectionTimeout = 120
            ConexaoBd.CnBanco.CommandTimeout = 120
            ConexaoBd.CnBanco.CursorLocation = 3 'CursorLocationEnum.adUseClient

            ConexaoBd.CnBanco.ConnectionString = Me.CnServidor
            ' Open throws when the server rejects the connection. Trata_Erros then reports it, and
            ' no success message appears.
            ConexaoBd.CnBanco.Open()

            Me.CnServidor = ""

            ' The shared connection is left closed after a successful test.
            ConexaoBd.CnBanco.Close()

            Dim Resposta_Banco As MsgBoxResult = MsgBox("TESTE DE CONEXÃO EFETUADO COM SUCESSO.", vbInformation, My.Application.Info.Title)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the shared connection with the typed fields, as the test does, then shows
    ''' frm_Atualiza_Tabelas. The connection is closed once that call returns.
    ''' </summary>
    Private Sub btn_Corrigir_Tabelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Corrigir_Tabelas.Click

        Try

            Me.CnServidor = "Provider=MSDASQL.1;Persist Security Info=False;Pwd=" & Me.txt_Senha.Text & ";Uid=" & Me.txt_Usuario.Text & ";DATABASE=" & Me.txt_Database.Text & ";SERVER=" & Me.txt_IP.Text
            Me.CnDatabase = ""

            If ConexaoBd.CnBanco.State = 1 Then
                ConexaoBd.CnBanco.Close()
            End If

            ConexaoBd.CnBanco.ConnectionTimeout = 120
            ConexaoBd.CnBanco.CommandTimeout = 120
            ConexaoBd.CnBanco.CursorLocation = 3 'CursorLocationEnum.adUseClient

            ConexaoBd.CnBanco.ConnectionString = Me.CnServidor
            ConexaoBd.CnBanco.Open()

            Me.CnServidor = ""

            ' frm_Atualiza_Tabelas is shown while ConexaoBd.CnBanco is open with the connection
            ' built above.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Atualiza_Tabelas)

            ConexaoBd.CnBanco.Close()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & ", " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
