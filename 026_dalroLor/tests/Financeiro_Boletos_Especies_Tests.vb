Imports dalroLor

''' <summary>
''' The boleto species screen (frm_Financeiro_Boletos_Especies) as its designer builds it, with the main window built,
''' for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of this test.
''' </summary>
Public Class Financeiro_Boletos_Especies_Tests

    ''' <summary>
    ''' Species 3 is registered for banks 001 and 237. Deleting it while bank 001's row is on screen removes that row
    ''' only; bank 237's species 3 stays (the delete filtered on the code alone).
    ''' </summary>
    <Fact>
    Public Sub Excluir_especie_remove_so_a_do_banco_na_tela()
        Dim Restantes As String() = Nothing
        Tela_Teste.Na_Filial("especies_excluir",
            "CREATE TABLE TBL_FINANCEIRO_BOLETOS_ESPECIES (CD_ESPECIE INT, NR_BANCO VARCHAR(3), DS_ESPECIE VARCHAR(40), CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
            "INSERT INTO TBL_FINANCEIRO_BOLETOS_ESPECIES VALUES (3, '001', 'DUPLICATA', 1, NULL), (3, '237', 'DUPLICATA', 1, NULL)",
            Function(Sql) Replace(Tela_Teste.Sem_Dialeto(Sql), "GETDATE()", "NOW()", Compare:=CompareMethod.Text),
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Boletos_Especies)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Codigo").Text = "3"
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_NrBanco").Text = "001"
                    Tela_Teste.Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Excluir", True)(0).Enabled = True
                    Tela_Teste.Chamar(Tela, "Excluir")
                End Using
                Restantes = Tela_Teste.Linhas("SELECT CD_ESPECIE || ':' || NR_BANCO FROM TBL_FINANCEIRO_BOLETOS_ESPECIES")
            End Sub)
        Assert.Equal({"3:237"}, Restantes)
    End Sub

End Class
