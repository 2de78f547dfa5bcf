Imports System.Reflection
Imports dalroLor

''' <summary>
''' The licence check that the company selection runs before the menus open (frm_Empresa_Selecao's
''' Verifica_Licenca_Server): a database with no licence row, or with a row that does not decipher to
''' this database and computer, is refused with the program's message.
''' </summary>
Public Class LicencaTests

    Private Shared Function Verifica_Licenca(Linha As String) As Tuple(Of Boolean, List(Of String))
        Dim Aceita As Boolean
        Dim Mostradas = Tela_Teste.Executar(
            Sub()
                ' The main window without its WPF login, whose status bar the check writes.
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Try
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA IF NOT EXISTS dbo")
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_CONFIGURACOES_PERSONALIZACAO")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE dbo.TBL_CONFIGURACOES_PERSONALIZACAO (NR_COMPUTADOR VARCHAR(40), NR_CODIGO_REGISTRO VARCHAR(80), DS_DATABASE VARCHAR(80), NR_ACESSOS_LIBERADOS VARCHAR(80), NR_EMPRESAS_LIBERADAS VARCHAR(80), DT_EXPIRACAO VARCHAR(80), CHECKSUM VARCHAR(80), NR_CNPJCPF VARCHAR(20), X_PDV_STANDALONE VARCHAR(80), NR_QUANTIDADE_CAIXAS VARCHAR(80))")
                    If Linha <> "" Then ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_CONFIGURACOES_PERSONALIZACAO VALUES (" & Linha & ")")
                    Using Tela As New frm_Empresa_Selecao
                        Aceita = CBool(GetType(frm_Empresa_Selecao).GetMethod("Verifica_Licenca_Server", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing))
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_CONFIGURACOES_PERSONALIZACAO")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Return Tuple.Create(Aceita, Mostradas)
    End Function

    <Fact>
    Public Sub Banco_sem_licenca_ou_com_licenca_que_nao_confere_e_recusado()
        Dim Sem_Linha = Verifica_Licenca("")
        Assert.False(Sem_Linha.Item1)
        Assert.Contains(Sem_Linha.Item2, Function(m) m.Contains("Nenhuma Licença Encontrada"))

        ' A row whose fields are not the program's cipher of this database and computer.
        Dim Nao_Confere = Verifica_Licenca("'PC-01', 'PC-01', 'enterprise', '010PC-01', '005PC-01', '2099-12-31PC-01', 'X', '12345678000190', 'True', '02'")
        Assert.False(Nao_Confere.Item1)
        Assert.Contains(Nao_Confere.Item2, Function(m) m.Contains("não confere"))
    End Sub

End Class
