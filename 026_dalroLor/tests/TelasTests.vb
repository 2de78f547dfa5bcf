Imports System.IO
Imports dalroLor

''' <summary>
''' Every screen of the program builds its window: the designer's InitializeComponent, its controls and
''' the resources beside it (.resx images and icons), as the menus open them. Mono has no WPF, so a screen
''' that hosts a WPF control (or reaches another screen's default instance: the program's My.Forms holds the WPF
''' screens, so Mono can't create it) is counted apart, and so is one that reads the database while it is built.
''' </summary>
Public Class TelasTests

    ''' <summary>Screens whose building overflows Mono's native stack (its WinForms layout), which ends the whole run.</summary>
    Private Shared ReadOnly Derrubam_Mono As String() = {"frm_Orcamentos_Gerar_Dados_Automaticos"}

    Private Shared Function Precisa_Wpf(Causa As Exception) As Boolean
        Dim Texto As String = Causa.Message & " " & TryCast(Causa, FileNotFoundException)?.FileName
        Return {"PresentationFramework", "PresentationCore", "WindowsFormsIntegration", "System.Windows.Controls", "System.Windows.Application", "MyProject+MyForms"}.Any(Function(n) Texto.Contains(n))
    End Function

    ''' <summary>A screen the test builds; one that holds a WPF control can't even be loaded on Mono.</summary>
    Private Shared Function E_Tela(t As Type) As Boolean
        Try
            Return GetType(Form).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso Not t.ContainsGenericParameters AndAlso
                   t.GetConstructor(Type.EmptyTypes) IsNot Nothing AndAlso t IsNot GetType(frm_Principal) AndAlso Not Derrubam_Mono.Contains(t.Name)
        Catch ex As TypeLoadException
            Return False
        End Try
    End Function

    ''' <summary>A screen that reads the database while it is built needs the login's database, whose tables this test has not.</summary>
    Private Shared Function Precisa_Banco(Causa As Exception) As Boolean
        Return Causa.Message.Contains("Empresarial") OrElse Causa.GetType().Name = "PostgresException"
    End Function

    <Fact>
    Public Sub Cada_tela_monta_seus_controles_e_recursos()
        Dim Falhas As New List(Of String)
        Dim Montadas As Integer = 0
        Dim Carregados As Type()
        ' The program's My.Forms loads before the screens are listed: once Mono has failed to load a screen that
        ' holds a WPF control, it can no longer load My.Forms, which names every screen (the other tests use it).
        Tela_Teste.Definir_Principal(Nothing)
        Try
            Carregados = GetType(frm_Empresa_Selecao).Assembly.GetTypes()
        Catch ex As System.Reflection.ReflectionTypeLoadException
            ' The types that name WPF ones can't load on Mono: they are the ones counted apart.
            Carregados = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
        End Try
        Dim Tipos = Carregados.Where(AddressOf E_Tela).ToList()

        Tela_Teste.Executar(Sub()
                                ' The program's modules start before its screens (they open their data context then).
                                Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Funcoes).TypeHandle)
                                ' Screens reach the main window (image list, status bar, loading circle) while built.
                                Tela_Teste.Principal_Sem_Login()
                                For Each Classe As Type In Tipos
                                    Try
                                        Using Tela = CType(Activator.CreateInstance(Classe), Form)
                                            Montadas += 1
                                        End Using
                                    Catch ex As Exception
                                        Dim Causa = ex.GetBaseException()
                                        If Not Precisa_Wpf(Causa) AndAlso Not Precisa_Banco(Causa) Then Falhas.Add(Classe.Name & ": " & Causa.GetType().Name & " " & Causa.Message)
                                    End Try
                                Next
                                Tela_Teste.Definir_Principal(Nothing)
                            End Sub)

        Assert.True(Falhas.Count = 0, Falhas.Count & " of " & Tipos.Count & " screens fail:" & vbNewLine & String.Join(vbNewLine, Falhas))
        Assert.True(Montadas > Tipos.Count \ 2, Montadas & " of " & Tipos.Count & " screens built")
    End Sub
End Class
