Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The services screen (frm_Servicos) as it unifies the service register into the materials, against a schema of
''' this test in the PostgreSQL test database.
''' </summary>
Public Class Servicos_Tests

    ''' <summary>
    ''' The test's appSettings (App.config) set the unify password to "unificar"; the user confirms the unify and types
    ''' it: the unify goes on and finds no service to bring over. The password box is answered here, so the screen runs
    ''' on a thread of this test, where each message box is read and closed (as Tela_Teste.Executar does).
    ''' </summary>
    <Fact>
    Public Sub Unificar_aceita_a_senha_das_appSettings()
        System.Configuration.ConfigurationManager.RefreshSection("appSettings")
        Dim Mostradas As New List(Of String)
        Dim Falha As Exception = Nothing
        Dim Linha As New Thread(
            Sub()
                Using Relogio As New System.Windows.Forms.Timer With {.Interval = 20}
                    AddHandler Relogio.Tick,
                        Sub()
                            For Each Caixa In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                If Caixa.GetType().Name = "MessageBoxForm" Then
                                    Mostradas.Add(CStr(Caixa.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Caixa)))
                                    Caixa.Close()
                                ElseIf Caixa.Text = "Senha" Then
                                    Caixa.Controls.OfType(Of TextBox)().Single().Text = "unificar"
                                    Caixa.DialogResult = DialogResult.OK
                                End If
                            Next
                        End Sub
                    Relogio.Start()
                    Try
                        Tela_Teste.Principal_Sem_Login()
                        Tela_Teste.Em_Esquema("servicos_unificar", "CREATE TABLE TBL_SERVICOS (CD_SERVICO INT, DS_SERVICO VARCHAR(60))", AddressOf Tela_Teste.Sem_Dialeto,
                            Sub()
                                Using Tela = Tela_Teste.Desenhada(Of frm_Servicos)()
                                    CType(GetType(frm_Servicos).GetProperty("btn_Unificar_Cadastro", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ToolStripButton).PerformClick()
                                End Using
                            End Sub)
                    Catch ex As Exception
                        Falha = ex
                    End Try
                End Using
            End Sub)
        Linha.SetApartmentState(ApartmentState.STA)
        Linha.Start()
        Linha.Join()
        Assert.Null(Falha)
        Assert.Contains("Nenhum Serviço a Importar.", Mostradas)
    End Sub

End Class
