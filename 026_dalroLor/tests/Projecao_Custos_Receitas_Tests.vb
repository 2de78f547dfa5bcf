Imports dalroLor

''' <summary>
''' The contract's cost projection (frmProjecaoCustosReceitas): the management account field, against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO.).
''' </summary>
Public Class Projecao_Custos_Receitas_Tests

    ''' <summary>
    ''' Account 99 is not in company 1's management chart (only account 7 is): leaving the field marks it "Nenhum
    ''' Registro com este Código." and keeps the focus there.
    ''' </summary>
    <Fact>
    Public Sub Conta_gerencial_inexistente_marca_o_campo()
        Dim Segurou As Boolean
        Dim Erro As String = Nothing
        Tela_Teste.Na_Filial("projecao_conta_gerencial",
            "CREATE TABLE SEL_CONTABIL_PLANO_CONTAS_GERENCIAL (CD_CONTA_GERENCIAL INT, DS_CONTA_GERENCIAL VARCHAR(60), CD_CENTRO_CUSTO INT, " &
            "DS_CENTRO_CUSTO VARCHAR(60), CD_CONTA_CTB INT, CD_EMPRESA INT, X_ATIVO INT); " &
            "INSERT INTO SEL_CONTABIL_PLANO_CONTAS_GERENCIAL VALUES (7, 'MANUTENCAO', 3, 'OFICINA', 11, 1, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frmProjecaoCustosReceitas)()
                    Dim Campo = Achar(Of TextBox)(Tela, "txtContaGerencial")
                    Segurou = Tela_Teste.Sair_Do_Campo(Campo, "99")
                    Erro = Tela_Teste.Erros_Principal().GetError(Campo)
                End Using
            End Sub)
        Assert.True(Segurou)
        Assert.Equal("Nenhum Registro com este Código.", Erro)
    End Sub

End Class
