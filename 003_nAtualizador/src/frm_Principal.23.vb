' Runs the updater's main form: on load it prepares the update settings, and two routines seed
' database tables from text files embedded in the assembly. On load it shows the version, loads
' the general configuration, and makes sure config-atualizador.xml exists, opening a setup dialog
' if needed. It then reads the update source and folders. When repositorio.zip is present it also
' fills the connection fields from configuracao.config and from the registry. Gera_NBS and
' Set_IBPT_NCM share the connection CnBanco, the progress bar and status labels, and record
' failures in lst_Atualizacao and the Erros string.
Imports ADODB, System.IO, Microsoft.Win32, System.Reflection
Imports System.Xml


Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "frm"

    Private Sub frm_Principal_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Digits typed while Ctrl alone is held are appended to Senha_Secreta, with top-row and numpad
    ''' keys giving the same character. Ctrl+Backspace clears the buffer and disables
    ''' lst_Atualizacao again. The exact equality test on ModifierKeys means Ctrl+Shift or Ctrl+Alt
    ''' combinations are ignored.
    ''' </summary>
    Private Sub frm_Principal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Control.ModifierKeys = Keys.Control Then
            Select Case e.KeyCode
                Case Keys.D0, Keys.NumPad0
                    Senha_Secreta = Senha_Secreta & "0"
                Case Keys.D1, Keys.NumPad1
                    Senha_Secreta = Senha_Secreta & "1"
                Case Keys.D2, Keys.NumPad2
                    Senha_Secreta = Senha_Secreta & "2"
                Case Keys.D3, Keys.NumPad3
                    Senha_Secreta = Senha_Secreta & "3"
                Case Keys.D4, Keys.NumPad4
                    Senha_Secreta = Senha_Secreta & "4"
                Case Keys.D5, Keys.NumPad5
                    Senha_Secreta = Senha_Secreta & "5"
                Case Keys.D6, Keys.NumPad6
                    Senha_Secreta = Senha_Secreta & "6"
                Case Keys.D7, Keys.NumPad7
                    Senha_Secreta = Senha_Secreta & "7"
                Case Keys.D8, Keys.NumPad8
                    Senha_Secreta = Senha_Secreta & "8"
                Case Keys.D9, Keys.NumPad9
                    Senha_Secreta = Senha_Secreta & "9"
                Case Keys.Back
                    Senha_Secreta = ""
                    lst_Atualizacao.Enabled = False
            End Select

            ' The buffer is checked after every Ctrl key press, so the list is enabled as soon as
            ' it matches. A wrong or extra digit keeps it from matching until Backspace resets the
            ' buffer.
            If Senha_Secreta = "<SENHA_SECRETA>" Then
                lst_Atualizacao.Enabled = True
            End If
        End If
    End Sub

    Private Sub frm_Principal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lbl_Versao_Atualizador.Text = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision

            Call Carrega_Configuracao()

            'Verifica arquivo de configuração
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\config-atualizador.xml") = False Then
                ' ShowDialog blocks until the dialog closes. The file is checked again afterwards
                ' because the dialog can close without writing it.
                frm_Login_Configuracao.ShowDialog()
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\config-atualizador.xml") = False Then
                    Call MsgBox("Erro na criação do arquivo de configuração.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    ' Application.Exit does not leave this handler by itself, so Exit Sub stops
                    ' the remaining setup steps from running.
                    Windows.Forms.Application.Exit()
                    Exit Sub
                End If
            End If

            ' This line is reached only once config-atualizador.xml exists, so the Load inside
            ' cannot fail for a missing file.
            Call Carrega_Config_Atualizador()

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\repositorio.zip") = True Then
                Dim Objeto_Criptografia As New Cryptografia

                Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument
                ' The connection settings in configuracao.config are read only when
                ' repositorio.zip exists.
                xmlDoc.Load(My.Application.Info.DirectoryPath & "\configuracao.config")

                Dim MyNodeList As XmlNode = xmlDoc.SelectSingleNode("/Database")
                If (MyNodeList Is Nothing = False) Then

                    ' The children of /Database are read by fixed position: 0 server, 1 port, 2
                    ' user, 3 encrypted password, 4 authentication flag.
                    For Contador As Integer = 0 To MyNodeList.ChildNodes.Count - 1
                        txt_Servidor.Text = MyNodeList.ChildNodes.Item(0).InnerText.ToString
                        txt_Porta.Text = MyNodeList.ChildNodes.Item(1).InnerText.ToString
                        txt_Usuario.Text = MyNodeList.ChildNodes.Item(2).InnerText.ToString

                        If Trim(MyNodeList.ChildNodes.Item(3).InnerText) <> "" Then
                            ' The False argument selects decryption, as the trailing comment says.
                            ' A blank stored password leaves txt_Senha unchanged.
                            txt_Senha.Text = Objeto_Criptografia.clsCrypto(MyNodeList.ChildNodes.Item(3).InnerText.ToString, False) 'Descriptografa
                        End If

                        ' VB converts the text to a number for this comparison, so "0" unchecks
                        ' the box and any other number checks it. Non-numeric text throws, and the
                        ' outer handler reports the error.
                        If MyNodeList.ChildNodes.Item(4).InnerText = 0 Then
                            X_Autenticar.Checked = False
                        Else
                            X_Autenticar.Checked = True
                        End If
                    Next
                End If

                'Verifica chave de registro
                Using Chave As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Controle_Comercial\nAutomacao\nAtualizador\", False)

                ' DiretorioRaizRepository holds the server and port joined by "#com", for example
                ' "srv01#com21" gives Servidor "srv01" and Porta 21.
                If Chave.GetValue("AcionaFTP") = 1 Then

                    Dim strDiretorioAtualizacao As String = Chave.GetValue("DiretorioRaizRepository")
                    Dim Diretorio As String() = Split(strDiretorioAtualizacao, "#com")

                    Dim Servidor As String = Diretorio(0)
                    Dim Porta As Integer = Diretorio(1)

                    ' Registry values only fill blank fields, so values already loaded from
                    ' configuracao.config take precedence.
                    If Trim(txt_Servidor.Text) = "" Then
                        txt_Servidor.Text = Servidor
                    End If

                    If Trim(txt_Porta.Text) = "" Then
                        txt_Porta.Text = Porta
                    End If

                End If
                End Using
            End If
        Catch ex As Exception
            ' Any failure during load is only shown in a message box, and the form stays open with
            ' whatever fields were already set.
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "Configuração do Atualizador"
    ''' <summary>
    ''' Update source and client folders from config-atualizador.xml, by position as
    ''' frm_Login_Configuracao writes them.
    ''' </summary>
    Private Sub Carrega_Config_Atualizador()
        Dim xmlAtualizador As New System.Xml.XmlDocument
        ' Clearing the resolver stops the loader from fetching external DTDs or entities
        ' referenced by the file.
        xmlAtualizador.XmlResolver = Nothing
        xmlAtualizador.Load(My.Application.Info.DirectoryPath & "\config-atualizador.xml")
        Dim NodeAtualizador As XmlNode = xmlAtualizador.SelectSingleNode("/configuration/Atualizador")
        If NodeAtualizador IsNot Nothing Then
            ' The children are read by position: 0 the URL, 1 Dir_nMivorio, 2 Dir_Backup. If the
            ' node is absent, these variables keep their previous values.
            URL = NodeAtualizador.ChildNodes.Item(0).InnerText
            Dir_nMivorio = NodeAtualizador.ChildNodes.Item(1).InnerText
            Dir_Backup = NodeAtualizador.ChildNodes.Item(2).InnerText
            ' Package names are joined to the folder with no separator.
            If Dir_nMivorio <> "" And Not Dir_nMivorio.EndsWith("\") Then Dir_nMivorio &= "\"
        End If
    End Sub
#End Region

#Region "Rotinas"
    Private Sub Gera_NBS()
        Dim MyStreamReader As StreamReader = Nothing
        Try
            'Passo 3
            Call Procedures.CnBanco.Execute("Select Distinct NBS from Servicos")
            lbl_Informacao.Text = "Configurando Serviços..."
            st_Status.Text = "Configurando Serviços..."
            Application.DoEvents()

            ' The resource is applied only when Busca_Count returns zero for this query on items
            ' with an empty NBS.
            If Busca_Count("select left(ncm,2) as NBS from Itens_Gerenciador where isnull(NBS,'') = '' and Deletado = 0 group by left(ncm,2)", "") > 0 Then
                Exit Sub
            End If

            Dim MyStream As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("nAtualizador.NBS_Servicos_Itens.txt")
            MyStreamReader = New StreamReader(MyStream, System.Text.Encoding.UTF7)
            Dim inFile As String = MyStreamReader.ReadToEnd

            ' The line count comes from splitting on CR and sets the progress maximum. The
            ' resource is opened a second time because ReadToEnd consumed the first stream.
            Dim LinCount As Long = inFile.Split(vbCr).Length

            MyStreamReader.Close()
            MyStream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("nAtualizador.NBS_Servicos_Itens.txt")
            MyStreamReader = New StreamReader(MyStream, System.Text.Encoding.UTF7)
            Dim linha As String = MyStreamReader.ReadLine

            ' A blank first line skips the whole update, although the status still ends as
            ' "Concluído.".
            If Trim(linha) = "" Then
            Else
                'Barra de progresso
                bar_Progresso.Value = 0
                bar_Progresso.Maximum = LinCount

                Dim Sql As String = ""
                Dim RsNBS As New Recordset

                RsNBS.ActiveConnection = CnBanco : RsNBS.CursorLocation = CursorLocationEnum.adUseClient

                Do Until linha Is Nothing
                    Dim V() As String = Split(linha, vbTab)
                    lbl_Informacao.Text = "Configurando Serviços... (NBS)"
                    st_Status.Text = "Configurando Serviços... (NBS)"
                    Application.DoEvents()

                    ' Each line is split on tabs into a code V(0) and an old value V(1). For
                    ' example, V(0) "1.0101.10" loses its dots to become "1010110", and Mid from
                    ' position 2 gives "010110". Rows are updated where Nbs equals V(1) or starts
                    ' with characters 3 and 4 of V(0), "01" here. Single quotes are doubled inside
                    ' the literals.
                    CnBanco.Execute("Update Servicos set Nbs = '" & Replace(Mid(Replace(V(0), ".", ""), 2, Len(V(0))), "'", "''") & "' where Nbs = '" & Replace(V(1), "'", "''") & "' or Nbs like '" & Replace(Mid(V(0), 3, 2), "'", "''") & "%'")

                    linha = MyStreamReader.ReadLine
                    bar_Progresso.Value = bar_Progresso.Value + 1
                Loop
            End If
            MyStreamReader.Close()
            MyStreamReader = Nothing
            lbl_Informacao.Text = "Concluído."
            st_Status.Text = "Concluído."
        Catch ex As Exception
            Me.lst_Atualizacao.Items.Add("Set_IBPT_NCM: Erro ao acessar o procedimento NBS.")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

            ' GetCurrentMethod names the running routine, so each entry is appended as
            ' "[Gera_NBS]: ..." on its own line.
            Erros = Erros & vbCrLf & "[" & System.Reflection.MethodBase.GetCurrentMethod().Name & "]: " & "Erro ao acessar o procedimento NBS."
        Finally
            ' The reader is closed here if an exception left it open. On the normal path it is
            ' already Nothing, so it is not closed twice.
            If MyStreamReader IsNot Nothing Then MyStreamReader.Close()
        End Try
    End Sub
    Private Sub Set_IBPT_NCM()
        Dim MyStreamReader As StreamReader = Nothing
        Try
            'Passo 1
            lbl_Informacao.Text = "Configurando NCM..."
            st_Status.Text = "Configurando NCM..."
            Application.DoEvents()

            ' The routine seeds Cfop only when Busca_Count returns zero for the count query.
            If Busca_Count("Select count(*) from Cfop", "Erro ao verificar a tabela CFOP.") > 0 Then
                Exit Sub
            End If

            Dim MyStream As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("nAtualizador.SET_CST_CFOP_NCM_IBPT.txt")
            ' Unlike Gera_NBS, this reader uses the StreamReader default encoding, UTF-8.
            MyStreamReader = New StreamReader(MyStream)
            Dim inFile As String = MyStreamReader.ReadToEnd

            Dim LinCount As Long = inFile.Split(vbCr).Length

            MyStreamReader.Close()
            MyStream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("nAtualizador.SET_CST_CFOP_NCM_IBPT.txt")
            MyStreamReader = New StreamReader(MyStream)
            Dim linha As String = MyStreamReader.ReadLine

            If Trim(linha) = "" Then
            Else
                'Barra de progresso
                bar_Progresso.Value = 0
                bar_Progresso.Maximum = LinCount

                Dim Sql As String = ""
                Dim RsItens As New Recordset

                RsItens.ActiveConnection = CnBanco : RsItens.CursorLocation = CursorLocationEnum.adUseClient

                Do Until linha Is Nothing
                    lbl_Informacao.Text = "Configurando NCM..."
                    st_Status.Text = "Configurando NCM..."
                    Application.DoEvents()

                    With RsItens
                        ' Fields are separated by semicolons: V(0) is an NCM prefix, V(2) a flag,
                        ' and V(3) and V(4) the values inserted. Only lines whose flag is "0" are
                        ' processed.
                        Dim V() As String = Split(linha, ";")

                        If V(2) = "0" Then
                            ' State 1 means the recordset is open, and ADO cannot Open a recordset
                            ' that is already open.
                            If .State = 1 Then .Close()
                            ' The query formats each NCM as "xxxx.xx.xx", for example "12345678"
                            ' becomes "1234.56.78". Only the number of matching rows affects the
                            ' inserts.
                            Sql = "Select RTrim(cast(left(ncm,4) as varchar(4))) + '.' + RTrim(cast(substring(ncm,5,2) as varchar(2))) + '.' + RTrim(cast(right(ncm,2) as varchar(2))) as Ncmf from itens_gerenciador where ncm like '" & Replace(V(0), "'", "''") & "%' and deletado = 0"
                            .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                            Sql = ""
                            If RsItens.RecordCount > 0 Then
                                Do While Not .EOF
                                    ' One row is inserted per matching item, so a prefix that
                                    ' matches three items inserts three identical rows. Quotes in
                                    ' V(3) and V(4) are replaced with periods, while quotes in
                                    ' V(0) are doubled.
                                    CnBanco.Execute("insert into CFOP values('" & Replace(V(3), "'", ".") & "', '" & Replace(V(4), "'", ".") & "', '" & Replace(V(0), "'", "''") & "')")
                                    .MoveNext()
                                Loop
                            End If
                        End If
                    End With

                    linha = MyStreamReader.ReadLine
                    bar_Progresso.Value = bar_Progresso.Value + 1
                Loop

                ' The recordset is reopened for every flagged line, so the last one opened is
                ' closed here.
                If RsItens.State = 1 Then RsItens.Close()
            End If
            MyStreamReader.Close()
            MyStreamReader = Nothing
        Catch ex As Exception
            Me.lst_Atualizacao.Items.Add("Set_IBPT_NCM: Erro ao acessar o procedimento IBPT.")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

            Erros = Erros & vbCrLf & "[" & System.Reflection.MethodBase.GetCurrentMethod().Name & "]: " & "Erro ao acessar o procedimento IBPT."
        Finally
            If MyStreamReader IsNot Nothing Then MyStreamReader.Close()
        End Try
    End Sub
#End Region

End Class
