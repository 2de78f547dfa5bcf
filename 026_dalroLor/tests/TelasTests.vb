Imports System.IO
Imports dalroLor

''' <summary>
''' Every screen of the program builds its window: the designer's InitializeComponent, its controls and
''' the resources beside it (.resx images and icons), as the menus open them. Mono has no WPF, so a screen
''' that hosts a WPF control (or opens the main window, whose start shows the WPF login) is counted apart.
''' </summary>
Public Class TelasTests

    Private Shared Function Precisa_Wpf(Causa As Exception) As Boolean
        Dim Texto As String = Causa.Message & " " & TryCast(Causa, FileNotFoundException)?.FileName
        Return {"PresentationFramework", "PresentationCore", "WindowsFormsIntegration", "System.Windows.Controls", "System.Windows.Application"}.Any(Function(n) Texto.Contains(n))
    End Function

    <Fact>
    Public Sub Cada_tela_monta_seus_controles_e_recursos()
        Dim Falhas As New List(Of String)
        Dim Montadas As Integer = 0
        Dim Tipos = GetType(frm_Empresa_Selecao).Assembly.GetTypes().
            Where(Function(t) GetType(Form).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso Not t.ContainsGenericParameters AndAlso
                  t.GetConstructor(Type.EmptyTypes) IsNot Nothing AndAlso t IsNot GetType(frm_Principal)).ToList()

        Tela_Teste.Executar(Sub()
                                For Each Tipo In Tipos
                                    Try
                                        Using Tela = CType(Activator.CreateInstance(Tipo), Form)
                                            Montadas += 1
                                        End Using
                                    Catch ex As Exception
                                        Dim Causa = ex.GetBaseException()
                                        If Not Precisa_Wpf(Causa) Then Falhas.Add(Tipo.Name & ": " & Causa.GetType().Name & " " & Causa.Message)
                                    End Try
                                Next
                            End Sub)

        Assert.True(Falhas.Count = 0, Falhas.Count & " of " & Tipos.Count & " screens fail:" & vbNewLine & String.Join(vbNewLine, Falhas))
        Assert.True(Montadas > Tipos.Count \ 2, Montadas & " of " & Tipos.Count & " screens built")
    End Sub
End Class
