Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The chart of accounts configuration screen (frm_Plano_Contas_Configuracao), one configuration per company, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., GETDATE()). Each message
''' box is answered by closing it.
''' </summary>
Public Class Plano_Contas_Configuracao_Tests

    ''' <summary>
    ''' Configuration 1 belongs to company 2 and configuration 2 to company 1. Deleting configuration 1, shown on the
    ''' screen, removes company 2's configuration and leaves company 1's.
    ''' </summary>
    <Fact>
    Public Sub Excluir_apaga_a_configuracao_mostrada()
        Dim Restantes As String() = Nothing
        Tela_Teste.Na_Filial("plano_config_excluir",
            "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
            "CREATE TABLE TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO (CD_ID INT, CD_EMPRESA INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
            "INSERT INTO TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO VALUES (1, 2, 1, NULL), (2, 1, 1, NULL)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Plano_Contas_Configuracao)()
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_Empresa").Text = "2"
                    GetType(frm_Plano_Contas_Configuracao).GetMethod("Excluir", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Restantes = Tela_Teste.Linhas("SELECT CD_ID || ' ' || CD_EMPRESA FROM TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO ORDER BY CD_ID")
            End Sub)
        Assert.Equal({"2 1"}, Restantes)
    End Sub

End Class
