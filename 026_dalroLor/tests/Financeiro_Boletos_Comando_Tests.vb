Imports dalroLor

''' <summary>
''' The boleto command screen (frm_Financeiro_Boletos_Comando) as its designer builds it, with the main window built,
''' for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of this test.
''' </summary>
Public Class Financeiro_Boletos_Comando_Tests

    ''' <summary>
    ''' Command 3 is registered for banks 001 and 237. Deleting it while bank 001's row is on screen removes that row
    ''' only; bank 237's command 3 stays (the delete filtered on the code alone).
    ''' </summary>
    <Fact>
    Public Sub Excluir_comando_remove_so_o_do_banco_na_tela()
        Dim Restantes As String() = Nothing
        Tela_Teste.Na_Filial("comando_excluir",
            "CREATE TABLE TBL_FINANCEIRO_BOLETOS_COMANDOS (CD_COMANDO INT, NR_BANCO VARCHAR(3), DS_COMANDO VARCHAR(40), CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
            "INSERT INTO TBL_FINANCEIRO_BOLETOS_COMANDOS VALUES (3, '001', 'REMESSA', 1, NULL), (3, '237', 'REMESSA', 1, NULL)",
            Function(Sql) Replace(Tela_Teste.Sem_Dialeto(Sql), "GETDATE()", "NOW()", Compare:=CompareMethod.Text),
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Boletos_Comando)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Codigo").Text = "3"
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_NrBanco").Text = "001"
                    Tela_Teste.Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Excluir", True)(0).Enabled = True
                    Tela_Teste.Chamar(Tela, "Excluir")
                End Using
                Restantes = Tela_Teste.Linhas("SELECT CD_COMANDO || ':' || NR_BANCO FROM TBL_FINANCEIRO_BOLETOS_COMANDOS")
            End Sub)
        Assert.Equal({"3:237"}, Restantes)
    End Sub

End Class
