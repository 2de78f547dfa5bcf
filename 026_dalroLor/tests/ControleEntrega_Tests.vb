Imports dalroLor

''' <summary>
''' The delivery control screen (frm_ControleEntrega), designer-built, against a schema of this test in the PostgreSQL
''' test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class ControleEntrega_Tests

    ''' <summary>
    ''' Series 5 exists, 99 does not. The user types "99;5" and leaves the field: focus is held and the field keeps
    ''' the error mark for 99, though 5 was found after it.
    ''' </summary>
    <Fact>
    Public Sub Serie_inexistente_antes_de_uma_valida_mantem_o_erro()
        Dim Preso As Boolean = False, Erro As String = Nothing
        Tela_Teste.Na_Filial("entrega_serie",
            "CREATE TABLE TBL_EMPRESAS_FILIAIS_SERIE_NOTAS (CD_SERIE INT, DS_SERIE VARCHAR(30)); " &
            "INSERT INTO TBL_EMPRESAS_FILIAIS_SERIE_NOTAS VALUES (5, 'SERIE 5')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_ControleEntrega)()
                    Dim Serie = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Serie")
                    Preso = Tela_Teste.Sair_Do_Campo(Serie, "99;5")
                    Erro = Tela_Teste.Erros_Principal().GetError(Serie)
                End Using
            End Sub)
        Assert.True(Preso)
        Assert.Equal("Nenhuma Série com este Código", Erro)
    End Sub

End Class
