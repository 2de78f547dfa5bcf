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
    ''' The main window as its constructor builds it before the WPF login (the Form, then the designer's controls:
    ''' menus, status bar, image list, ErrorProvider, loading circle), made the program's default instance. frm_Principal
    ''' can't be built under Mono: its constructor opens the WPF login. Gives the window's ErrorProvider.
    ''' </summary>
    Public Function Principal_Sem_Login() As ErrorProvider
        Dim Principal = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_Principal)), frm_Principal)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(Principal, Nothing)
        GetType(frm_Principal).GetMethod("InitializeComponent", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Principal, Nothing)
        Definir_Principal(Principal)
        Return CType(GetType(frm_Principal).GetProperty("ErrorProvider", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Principal), ErrorProvider)
    End Function

    Public Sub Definir_Principal(Principal As frm_Principal)
        Dim Projeto = GetType(frm_Principal).Assembly.GetType("dalroLor.My.MyProject")
        Dim Formularios = Projeto.GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        Formularios.GetType().GetField("m_frm_Principal", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Formularios, Principal)
    End Sub

    ''' <summary>Raises a control's event as Windows Forms does, through its protected On... method.</summary>
    Public Sub Levantar(Controle As Control, Metodo As String, Argumento As EventArgs)
        Controle.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {Argumento.GetType()}, Nothing).Invoke(Controle, {Argumento})
    End Sub

    Public Function Achar(Of T As Control)(Tela As Form, Nome As String) As T
        Return CType(Tela.Controls.Find(Nome, True)(0), T)
    End Function
End Module
