Imports System.Reflection
Imports dalroLor

''' <summary>
''' The services screen (frm_Servicos) as it unifies the service register into the materials, against a schema of
''' this test in the PostgreSQL test database.
''' </summary>
Public Class Servicos_Tests

    ''' <summary>
    ''' The test's appSettings (App.config) set the unify password to "unificar"; the user confirms the unify and types
    ''' it: the unify goes on and finds no service to bring over.
    ''' </summary>
    <Fact>
    Public Sub Unificar_aceita_a_senha_das_appSettings()
        System.Configuration.ConfigurationManager.RefreshSection("appSettings")
        Dim Mostradas As List(Of String)
        Tela_Teste.Digitado = "unificar"
        Try
            Mostradas = Tela_Teste.Na_Filial("servicos_unificar", "CREATE TABLE TBL_SERVICOS (CD_SERVICO INT, DS_SERVICO VARCHAR(60))", AddressOf Tela_Teste.Sem_Dialeto,
                Sub()
                    Using Tela = Tela_Teste.Desenhada(Of frm_Servicos)()
                        CType(GetType(frm_Servicos).GetProperty("btn_Unificar_Cadastro", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ToolStripButton).PerformClick()
                    End Using
                End Sub)
        Finally
            Tela_Teste.Digitado = Nothing
        End Try
        Assert.Contains("Nenhum Serviço a Importar.", Mostradas)
    End Sub

End Class
