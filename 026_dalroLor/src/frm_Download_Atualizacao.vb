' Downloads update files stored in a database into the application's folder. On load, the form
' reads the current version from the main connection `CnBanco` and keeps it in a field.
' `Download_Arquivos_BD` then uses the separate `ArquivosBD` connection, opened by
' `Conectar_BD_Arquivos`, to fetch every file row tagged with that version. Each name passes
' through `Caminho_Arquivo_Destino` before its bytes are written, and closing the form closes that
' connection.
Imports System.IO
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios
Imports System.Windows.Forms

Public Class frm_Download_Atualizacao
    ''' <summary>
    ''' Filled by the Load handler and used as the version filter in `Download_Arquivos_BD`, so Load
    ''' must run first.
    ''' </summary>
    Dim Ds_Versao_Atual_Database As String = ""
    Dim CnBanco_Arquivos_BD As New ADODB.Connection
    Private Sub Conectar_BD_Arquivos()
        Try
            frm_Principal.st_Status.Text = "Conectando Servidor [Database BD Arquivos]."
            Application.DoEvents()

            Dim str_Connect_BD As String = ("Provider=SQLOLEDB.1;Password = " & _
                                    Senha_DB & ";Persist Security Info = True; User ID = " & _
                                    User_DB & " ;Initial Catalog = ArquivosBD; Data Source = " & _
                                    Endereco_Conexao)

            ' The connection object is replaced below, so an already open one is closed first
            ' rather than left open.
            If CnBanco_Arquivos_BD.State = ADODB.ObjectStateEnum.adStateOpen Then
                CnBanco_Arquivos_BD.Close()
            End If

            CnBanco_Arquivos_BD = New ADODB.Connection

            CnBanco_Arquivos_BD.ConnectionTimeout = 120 ' Definir um tempo de 2 minutos de tmeout - Global para todas as rotinas que usem o objeto aberto CnBanco.
            CnBanco_Arquivos_BD.CommandTimeout = 0 ' 0 para timeout ilimitado.  

            CnBanco_Arquivos_BD.CursorLocation = 2
            CnBanco_Arquivos_BD.ConnectionString = str_Connect_BD
            CnBanco_Arquivos_BD.Open()

            str_Connect_BD = String.Empty

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Download_Atualizacao_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Versão."
            Application.DoEvents()

            Dim Rst As New ADODB.Recordset
            Dim Qr As String

            With Rst
                .ActiveConnection = CnBanco
                ' ADO client-side cursor (`adUseClient`), which makes `RecordCount` available for
                ' the check below.
                .CursorLocation = 3

                Qr = "SELECT DS_VERSAO, DS_VERSAO_PACH " & _
                     "FROM DBO.TBL_CONFIGURACOES_SERVER_APP"

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Qr)
                Qr = String.Empty

                ' Only the first row's `DS_VERSAO` is taken; with no rows the field keeps its
                ' earlier value.
                If .RecordCount > 0 Then
                    Ds_Versao_Atual_Database = .Fields("DS_VERSAO").Value
                End If
            End With
            Call Fechar_Recordset(Rst)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Public Sub Download_Arquivos_BD()
        Dim Rst As New ADODB.Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Arquivos BD."
            Application.DoEvents()

            Dim str_SQL As String = ""

            With Rst
                ' Relies on `CnBanco_Arquivos_BD` having been opened by `Conectar_BD_Arquivos`.
                .ActiveConnection = CnBanco_Arquivos_BD
                .CursorLocation = 3

                str_SQL = "SELECT * FROM DBO.TBL_ARQUIVOS" & _
                          " WHERE (DS_VERSAO = '" & Replace(Ds_Versao_Atual_Database, "'", "''") & "')"

                .Open(str_SQL, , 2, 2)
                str_SQL = String.Empty

                If .RecordCount > 0 Then
                    While Not .EOF

                        Dim Img_File_Zip() As Byte = .Fields("IM_ARQUIVO").Value
                        Dim mstream As New System.IO.MemoryStream(Img_File_Zip)

                        Dim str_Caminho_Arquivo As String = Caminho_Arquivo_Destino(Convert.ToString(.Fields("DS_NOME_ARQUIVO_FULL").Value))

                        If str_Caminho_Arquivo IsNot Nothing Then
                            ' `OpenOrCreate` does not truncate, so deleting first keeps an older,
                            ' longer file from leaving trailing bytes after the new content.
                            If File.Exists(str_Caminho_Arquivo) Then
                                File.Delete(str_Caminho_Arquivo)
                            End If

                            Dim fstream As New System.IO.FileStream(str_Caminho_Arquivo, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite)

                            ' The memory stream wraps the same array, so its length equals the
                            ' full byte count written.
                            fstream.Write(Img_File_Zip, 0, CInt(mstream.Length))

                            ' CLOSE THE FILESTREAM
                            fstream.Close()
                        End If

                        mstream = Nothing : Img_File_Zip = Nothing

                        .MoveNext()
                    End While
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Runs even after an error, so the recordset is always closed.
            Call Fechar_Recordset(Rst)
        End Try
    End Sub
    Private Sub frm_Download_Atualizacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If CnBanco_Arquivos_BD.State = ADODB.ObjectStateEnum.adStateOpen Then
            CnBanco_Arquivos_BD.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns the full path of a name inside the application folder, or `Nothing` when the
    ''' resolved path leaves that folder. For example, `sub\a.dll` gives `&lt;app&gt;\sub\a.dll`,
    ''' while `..\a.dll` resolves to the parent folder and returns `Nothing`, so the caller skips
    ''' that file.
    ''' </summary>
    Private Function Caminho_Arquivo_Destino(ByVal ds_Nome_Arquivo As String) As String
        Dim str_Base As String = Path.GetFullPath(My.Application.Info.DirectoryPath)
        ' The trailing separator keeps a sibling folder such as `<app>X` from passing the prefix
        ' test below.
        If Not str_Base.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            str_Base &= Path.DirectorySeparatorChar
        End If

        Dim str_Caminho As String = Path.GetFullPath(str_Base & ds_Nome_Arquivo)
        If Not str_Caminho.StartsWith(str_Base, StringComparison.OrdinalIgnoreCase) Then
            Return Nothing
        End If

        Return str_Caminho
    End Function

End Class
