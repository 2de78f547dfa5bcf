Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs a piece of the program as the Windows Forms program runs it: on an STA thread of its own,
''' where each message box it shows is read and closed (a WinForms timer ticks inside the box's modal
''' loop; the box's text is read from Mono's MessageBoxForm).
''' </summary>
Friend Module Tela_Teste

    Public Function Executar(Acao As Action) As List(Of String)
        Dim Mostradas As New List(Of String)
        Dim Falha As Exception = Nothing
        Dim Linha As New Thread(Sub()
                                    Using Relogio As New System.Windows.Forms.Timer With {.Interval = 20}
                                        AddHandler Relogio.Tick, Sub()
                                                                     For Each Caixa In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                                                         Mostradas.Add(CStr(Caixa.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(Caixa)))
                                                                         Caixa.Close()
                                                                     Next
                                                                 End Sub
                                        Relogio.Start()
                                        Try
                                            Acao()
                                        Catch ex As Exception
                                            Falha = ex
                                        End Try
                                    End Using
                                End Sub)
        Linha.SetApartmentState(ApartmentState.STA)
        Linha.Start()
        Linha.Join()
        If Falha IsNot Nothing Then Throw New Exception(Falha.Message, Falha)
        Return Mostradas
    End Function

    ''' <summary>The test database's connection string (stubs/ADODB/testdb-setup.sh writes it to /tmp/db-ready).</summary>
    Public Function Conexao() As String
        If File.Exists("/tmp/db-ready") Then Return File.ReadAllText("/tmp/db-ready").Trim()
        Return "Provider=MSDASQL.1;DSN=EnterpriseTest;UID=enterprise;PWD=enterprise"
    End Function
End Module
