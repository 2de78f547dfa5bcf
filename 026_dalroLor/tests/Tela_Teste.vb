Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports dalroLor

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
                                                                     ' The program's own dialogs (its error screen among them) are closed too.
                                                                     For Each Dialogo In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                                                         Mostradas.Add(Dialogo.Text)
                                                                         Dialogo.Close()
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

    ''' <summary>
    ''' frm_Principal can't be built under Mono (its constructor opens the WPF login), so the program's default
    ''' instance is a bare one holding only what the screens' handlers use: the status bar label and the ErrorProvider.
    ''' </summary>
    Public Function Principal_Reduzido() As ErrorProvider
        Dim Principal = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_Principal)), frm_Principal)
        GC.SuppressFinalize(Principal)
        Dim Erros As New ErrorProvider
        GetType(frm_Principal).GetField("_ErrorProvider", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Principal, Erros)
        GetType(frm_Principal).GetField("_st_Status", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Principal, New ToolStripStatusLabel)
        Definir_Principal(Principal)
        Return Erros
    End Function

    ''' <summary>
    ''' The main window as its constructor builds it before the WPF login (the Form, then the designer's controls:
    ''' menus, status bar, image list, loading circle), made the program's default instance.
    ''' </summary>
    Public Sub Principal_Sem_Login()
        Dim Principal = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_Principal)), frm_Principal)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(Principal, Nothing)
        GetType(frm_Principal).GetMethod("InitializeComponent", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Principal, Nothing)
        Definir_Principal(Principal)
    End Sub

    Public Sub Definir_Principal(Principal As frm_Principal)
        Dim Projeto = GetType(frm_Principal).Assembly.GetType("dalroLor.My.MyProject")
        Dim Formularios = Projeto.GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        Formularios.GetType().GetField("m_frm_Principal", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Formularios, Principal)
    End Sub
End Module
