' Creates the desktop shortcuts, the Startup-folder entry and a hidden notice file for the
' installed executables, and reads the database connection settings that this work depends on.
' Configura_Atalhos_Sistema first calls Conectar, which selects a server entry in XBanco.xml by
' the text of cmb_Conexao and opens the shared CnBanco connection. It then walks every row of the
' Empresa table, and the null state of three columns decides which optional shortcuts are rebuilt.
' Both routines send failures to Trata_Erros instead of throwing. Instancias_SQLServer stands
' apart and lists the SQL Server instance names recorded in the machine registry.
Imports System.IO
Imports System.Xml
Imports ADODB
Imports Microsoft.Win32

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Procedimentos"
    ''' <summary>
    ''' Rebuilds the shortcut set once per Empresa row, deleting the old shortcuts and creating new
    ''' ones, so the desktop ends up reflecting only the last row. For example, if row 1 has a null
    ''' TX_DIRBALANCA, that row creates the scale shortcut. If row 2 has a value in that column, row
    ''' 2 deletes the shortcut and never recreates it.
    ''' </summary>
    Private Sub Configura_Atalhos_Sistema()
        Try
            ' Conectar handles its own errors, so a failed connection does not stop this routine
            ' here. The failure surfaces later, when Rst.Open raises and control reaches the Catch
            ' below.
            Conectar()
            st_Status.Text = "Criando Atalhos do Sistema ..."
            ' DoEvents lets the form repaint the status label before the blocking database and
            ' file work starts.
            Application.DoEvents()

            Dim Rst As New Recordset
            Dim Cripto As Cryptografia
            Dim SQL = ""
            Rst.ActiveConnection = CnBanco
            ' A client-side cursor is what makes RecordCount return a real count. With a server
            ' cursor ADO can report -1, which would skip the loop even when rows exist.
            Rst.CursorLocation = CursorLocationEnum.adUseClient
            SQL = "Select * From Empresa"
            ' The 2 and 1 are ADO's adOpenDynamic and adLockReadOnly. A client-side cursor is
            ' served as a static snapshot either way, and the rows are only read.
            Rst.Open(SQL, , 2, 1)
            SQL = String.Empty
            If Rst.RecordCount > 0 Then
                Cripto = New Cryptografia
                st_Status.Text = "Configurando Atalhos"
                Application.DoEvents()
                Do While Not Rst.EOF
                    ' Each key holds either the last four characters of the clsCrypto output for
                    ' its column or the literal "Nothing". Strings.Right with 4 returns at most
                    ' four characters, so a real value can never equal the seven-character marker.
                    ' The marker therefore means only that the column was DBNull.
                    Dim Chave_ContadorCaixa = ""
                    Dim Chave_BalancaPublicar = ""
                    Dim Chave_BalancaFiscal = ""
                    If Not IsDBNull(Rst.Fields("TX_DIRCONTADOR").Value) Then
                        ' If clsCrypto returns fewer than four characters, Strings.Right returns
                        ' the whole string rather than failing.
                        Chave_ContadorCaixa = Strings.Right(Cripto.clsCrypto(Rst.Fields("TX_DIRCONTADOR").Value, False), 4)
                    Else
                        Chave_ContadorCaixa = "Nothing"
                    End If
                    If Not IsDBNull(Rst.Fields("TX_DIRBALANCA").Value) Then
                        Chave_BalancaPublicar = Strings.Right(Cripto.clsCrypto(Rst.Fields("TX_DIRBALANCA").Value, False), 4)
                    Else
                        Chave_BalancaPublicar = "Nothing"
                    End If
                    If Not IsDBNull(Rst.Fields("TX_DIRCONSUMIDOR").Value) Then
                        Chave_BalancaFiscal = Strings.Right(Cripto.clsCrypto(Rst.Fields("TX_DIRCONSUMIDOR").Value, False), 4)
                    Else
                        Chave_BalancaFiscal = "Nothing"
                    End If

                    'Verifica Pasta Integrador na Área de Trabalho
                    If Not Directory.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Principal") Then
                        Directory.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Principal")
                    End If

                    'Exclui Ícone da Área de Trabalho caso exista
                    If File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\nMivorio.ico") Then
                        File.Delete(My.Computer.FileSystem.SpecialDirectories.Desktop & "\nMivorio.ico")
                    End If

                    ' This check runs right after the folder is created, so it only fails when
                    ' CreateDirectory did not take effect. Exit Sub then abandons this row and all
                    ' later rows before any shortcut is touched.
                    If Not Directory.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Principal") Then
                        MsgBox("Não foi possível encontrar o diretório Integrador na Área de Trabalho ..." & vbCrLf & _
                               "Avise o Administrador do Sistema !", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                    ' This is checked per row before any deletion, so a missing executable leaves
                    ' the existing shortcuts in place.
                    If Not File.Exists(Dir_nMivorio & "\Integrador.exe") Then
                        MsgBox("O arquivo Integrador.exe não existe ..." & vbCrLf & "Avise o Administrador do Sistema !", _
                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    'Cria Arquivo de Aviso Contador DLL
                    Dim filePath As String = "AvisoContador.dll"

                    'Cria Arquivo Invisível no Diretório Integrador
                    Dim caminho As String
                    Dim di As New IO.DirectoryInfo(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Principal")
                    caminho = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Principal", filePath)
                    ' StreamWriter truncates any existing file at this path, so each row rewrites
                    ' the three lines instead of appending to them.
                    Using sw As New StreamWriter(caminho)
                        sw.WriteLine("[Aviso]")
                        ' The {0} placeholder takes the full executable path, which gives a line
                        ' such as "AvisoNome = <folder>\Integrador.exe".
                        sw.WriteLine("AvisoNome = {0}", Dir_nMivorio & "\Integrador.exe")
                        sw.WriteLine("Aviso = {0}", 0)
                        sw.Close()
                    End Using
                    'Atribui Invisibilidade ao Arquivo
                    di.Attributes = di.Attributes Or IO.FileAttributes.System
                    ' The System flag is ORed onto the folder and Hidden onto the file, so any
                    ' attributes they already carry are kept.
                    File.SetAttributes(caminho, File.GetAttributes(caminho) Or System.IO.FileAttributes.Hidden)

                    'Exclui Atalho FWN Integrador caso exista
                    Dim Shell As New IWshRuntimeLibrary.WshShell
                    If File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Integrador.lnk") Then
                        File.Delete(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Integrador.lnk")
                    End If

                    'Exclui Atalho FWN Balança Publicar caso exista
                    If File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Balança RalveRa.lnk") Then File.Delete(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Balança RalveRa.lnk")

                    'Exclui Atalho Gerenciador Mivorio Framework caso exista
                    If File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Mivorio_FWToDB.lnk") Then
                        File.Delete(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Mivorio_FWToDB.lnk")
                    End If

                    'Exclui Atalho Balança Fiscal caso exista
                    If File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Balança_Fiscal.lnk") Then File.Delete(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Balança_Fiscal.lnk")

                    'Exclui Atalho FWN Consumidor Fiscal caso exista
                    If File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Consumidor Fiscal.lnk") Then
                        File.Delete(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Consumidor Fiscal.lnk")
                    End If

                    'Exclui Atalho FWN Contador caso exista
                    If File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Contador.lnk") Then
                        File.Delete(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Contador.lnk")
                    End If

                    'Exclui Atalho FWN Principal caso exista
                    If File.Exists(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Principal.lnk") Then
                        File.Delete(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Principal.lnk")
                    End If

                    'Exclui Atalho Automático Mivorio Framework caso exista
                    If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Startup) & "\FWN Principal.lnk") Then
                        File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.Startup) & "\FWN Principal.lnk")
                    End If

                    'Cria Atalho FWN Integrador
                    If File.Exists(Dir_nMivorio & "\Integrador.exe") Then
                        Dim sc = CType(Shell.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Integrador.lnk"), IWshRuntimeLibrary.IWshShortcut)
                        With sc
                            .TargetPath = Dir_nMivorio & "\Integrador.exe"
                            ' WindowStyle 1 is the WSH value for a normal window. Every shortcut
                            ' this routine creates uses it.
                            .WindowStyle = 1
                            .Description = "Coletor de Informações"
                            .WorkingDirectory = Dir_nMivorio
                            .Save()
                        End With
                    End If

                    'Cria Atalho FWN Contador
                    If File.Exists(Dir_nMivorio & "\Contador.exe") Then
                        Dim sc2 = CType(Shell.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Contador.lnk"), IWshRuntimeLibrary.IWshShortcut)
                        With sc2
                            .TargetPath = Dir_nMivorio & "\Contador.exe"
                            .WindowStyle = 1
                            .Description = "Contador de Movimento"
                            .WorkingDirectory = Dir_nMivorio
                            .Save()
                        End With
                    End If

                    'Cria Atalho Modulo Balanças para Publicar
                    If Chave_BalancaPublicar = "Nothing" Then
                        If File.Exists(Dir_nMivorio & "\BalanÁa_GFT.exe") Then
                            Dim sc3 = CType(Shell.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Balança RalveRa.lnk"), IWshRuntimeLibrary.IWshShortcut)
                            With sc3
                                .TargetPath = Dir_nMivorio & "\BalanÁa_GFT.exe"
                                .WindowStyle = 1
                                .Description = "Balança RalveRa"
                                .WorkingDirectory = Dir_nMivorio
                                .Save()
                            End With
                        End If
                    End If

                    'Cria Atalho Gerenciador Framework Mivorio Framework
                    If Chave_ContadorCaixa = "Nothing" Then
                        If File.Exists(Dir_nMivorio & "\Framework\Mivorio_FWToDB.exe") Then
                            Dim sc5 = CType(Shell.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Mivorio_FWToDB.lnk"), IWshRuntimeLibrary.IWshShortcut)
                            With sc5
                                .TargetPath = Dir_nMivorio & "\Framework\Mivorio_FWToDB.exe"
                                .WindowStyle = 1
                                .Description = "Gerenciador SyraLio"
                                .WorkingDirectory = Dir_nMivorio
                                .Save()
                            End With
                        End If
                    End If

                    'Cria Atalho Modulo Balanças Fiscal
                    If Chave_BalancaFiscal = "Nothing" Then
                        If File.Exists(Dir_nMivorio & "\BalanÁa_GFTF.exe") Then
                            Dim sc6 = CType(Shell.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\Balança_Fiscal.lnk"), IWshRuntimeLibrary.IWshShortcut)
                            With sc6
                                .TargetPath = Dir_nMivorio & "\BalanÁa_GFTF.exe"
                                .WindowStyle = 1
                                .Description = "Balança Fiscal"
                                .WorkingDirectory = Dir_nMivorio
                                .Save()
                            End With
                        End If
                    End If

                    ' This single existence test controls both the desktop shortcut and the
                    ' Startup entry, so both are present or both are absent after each row.
                    If File.Exists(Dir_nMivorio & "\frm_Principal.exe") Then
                        If File.Exists(Dir_nMivorio & "\frm_Principal.exe") Then
                            Dim sc7 = CType(Shell.CreateShortcut(My.Computer.FileSystem.SpecialDirectories.Desktop & "\FWN Principal.lnk"), IWshRuntimeLibrary.IWshShortcut)
                            With sc7
                                .TargetPath = Dir_nMivorio & "\frm_Principal.exe"
                                .WindowStyle = 1
                                .Description = "Abre Programa Principal do Mivorio Framework"
                                .WorkingDirectory = Dir_nMivorio
                                .Save()
                            End With
                        End If

                        'Cria Atalho Execução Automática Mivorio Framework
                        If File.Exists(Dir_nMivorio & "\frm_Principal.exe") Then
                            Dim sc8 = CType(Shell.CreateShortcut(Environment.GetFolderPath(Environment.SpecialFolder.Startup) & "\FWN Principal.lnk"), IWshRuntimeLibrary.IWshShortcut)
                            With sc8
                                .TargetPath = Dir_nMivorio & "\frm_Principal.exe"
                                .WindowStyle = 1
                                .Description = "Abre Programa Principal do Mivorio Framework"
                                .WorkingDirectory = Dir_nMivorio
                                .Save()
                            End With
                        End If
                    End If
                    ' MoveNext must run on every path through the body. Without it EOF would never
                    ' become true and the loop would not end.
                    Rst.MoveNext()
                Loop
            End If
            Rst = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Na Rotina : " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the InstalledInstances multi-string value as an array of instance names. No handler
    ''' is present, so if the registry key is missing the call on wkrSistema raises
    ''' NullReferenceException to the caller.
    ''' </summary>
    Private Function Instancias_SQLServer() As String()
        Dim wkrSistema As Microsoft.Win32.RegistryKey
        Dim wkrInstancias As String()

        wkrSistema = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server", False)
        ' GetValue returns Object. The assignment to String() relies on implicit conversion, and a
        ' REG_MULTI_SZ value comes back as a string array.
        wkrInstancias = wkrSistema.GetValue("InstalledInstances")

        Instancias_SQLServer = wkrInstancias
    End Function

    ''' <summary>
    ''' Fills the module-level connection fields from the XBanco.xml entry whose IdCodigo attribute
    ''' matches the combo text, then reopens CnBanco with them. If no entry matches, the values set
    ''' by an earlier call are used unchanged.
    ''' </summary>
    Private Sub Conectar()
        Try
            Dim Cripto As New Cryptografia

            Dim xmlXBanco As New XmlDocument
            ' Setting XmlResolver to Nothing stops Load from fetching external DTDs or entities
            ' referenced by the file.
            xmlXBanco.XmlResolver = Nothing
            xmlXBanco.Load(Dir_nMivorio & "\XBanco.xml")

            Dim nodeReponse As XmlNode
            nodeReponse = xmlXBanco.SelectSingleNode("//XBanco/XServidor[@IdCodigo='" + cmb_Conexao.Text + "']") 'traz o nó da aplicação selecionada

            If Not nodeReponse Is Nothing Then
                ' The loop reads the children by position, not by name: 0 is the server address, 1
                ' the database, 2 the user and 3 the password passed through clsCrypto. Each pass
                ' assigns the same four values, so the result is the same as one pass. A node with
                ' fewer than four children raises ArgumentOutOfRangeException, which the Catch
                ' handles.
                For i As Integer = 0 To (nodeReponse.ChildNodes.Count - 1)
                    Endereco_Conexao = nodeReponse.ChildNodes.Item(0).InnerText.ToString
                    CnDatabase = nodeReponse.ChildNodes.Item(1).InnerText.ToString
                    User_DB = nodeReponse.ChildNodes.Item(2).InnerText.ToString
                    Senha_DB = Cripto.clsCrypto(nodeReponse.ChildNodes.Item(3).InnerText.ToString, False)
                Next i
            End If

            st_Status.Text = "Conectando ao Servidor de Dados, aguarde ..."
            Application.DoEvents()
            CnServidor = "FILEDSN=;" & "USER_SENHA=" & Senha_DB & _
                         ";User_DB=" & User_DB & _
                         ";DATABASE=" & CnDatabase & _
                         ";SERVER=" & Endereco_Conexao
            ' State 1 is adStateOpen. The connection must be closed first because ConnectionString
            ' cannot be changed on an open ADO connection.
            If CnBanco.State = 1 Then CnBanco.Close()
            CnBanco.ConnectionTimeout = 120
            ' In ADO a CommandTimeout of 0 means commands wait with no time limit, while the open
            ' itself gives up after 120 seconds.
            CnBanco.CommandTimeout = 0
            CnBanco.CursorLocation = CursorLocationEnum.adUseServer
            CnBanco.ConnectionString = CnServidor
            CnBanco.Open()
            ' Clearing CnServidor after Open keeps the assembled string, including the password,
            ' out of the shared field.
            CnServidor = String.Empty
            ' Doubling any ] keeps the name inside the bracketed identifier. For example, a
            ' database named a]b becomes USE [a]]b].
            Dim RstConectar = CnBanco.Execute("USE [" & Replace(CnDatabase, "]", "]]") & "]" & vbCrLf)
            st_Status.Text = "Conexão com o Servidor de Dados estabelecida !"
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Na Rotina : " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub
#End Region
End Class
