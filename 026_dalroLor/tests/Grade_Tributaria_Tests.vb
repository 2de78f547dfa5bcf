Imports dalroLor

''' <summary>
''' The tax grid screens (the grid's items and the branch dialog) as their designers build them, with the
''' main window built, for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of this test.
''' </summary>
Public Class Grade_Tributaria_Tests

    ''' <summary>SQL Server's dialect for PostgreSQL, with ISNULL as COALESCE.</summary>
    Private Shared Function Traduzir(Sql As String) As String
        Return Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE(", Compare:=CompareMethod.Text)
    End Function

    ''' <summary>
    ''' Branch 9 does not exist: the field is marked, so Executar can't hand it back. Branch 1, typed next, clears the mark.
    ''' </summary>
    <Fact>
    Public Sub Filial_inexistente_fica_marcada_ate_uma_filial_cadastrada()
        Dim Erro_Inexistente As String = Nothing, Erro_Cadastrada As String = Nothing, Descricao As String = Nothing
        Tela_Teste.Na_Filial("grade_filial",
            "CREATE TABLE SEL_EMPRESAS_FILIAIS (CD_EMPRESA INT, CD_FILIAL INT, DS_FILIAL VARCHAR(60), DS_UF VARCHAR(2), X_PAF_ECF INT, X_INTEGRACAO_WEBSERVICE INT, " &
            "DS_URL_WEBSERVICE VARCHAR(60), CD_EMPRESA_MIVORIO INT, CD_FILIAL_MIVORIO INT, NR_EAN NUMERIC(14)); " &
            "INSERT INTO SEL_EMPRESAS_FILIAIS (CD_EMPRESA, CD_FILIAL, DS_FILIAL) VALUES (1, 1, 'MATRIZ')", AddressOf Traduzir,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Grade_Tributaria_Duplicar_Filial)()
                    Dim Filial = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Filial")
                    Tela_Teste.Sair_Do_Campo(Filial, "9")
                    Erro_Inexistente = Tela_Teste.Erros_Principal().GetError(Filial)
                    Tela_Teste.Sair_Do_Campo(Filial, "1")
                    Erro_Cadastrada = Tela_Teste.Erros_Principal().GetError(Filial)
                    Descricao = Tela_Teste.Achar(Of Label)(Tela, "lbl_Filial").Text
                End Using
            End Sub)
        Assert.NotEqual("", Erro_Inexistente)
        Assert.Equal("", Erro_Cadastrada)
        Assert.Equal("MATRIZ", Descricao)
    End Sub

    ''' <summary>Clearing the ICMS profit-margin field of an item and leaving it puts 0 in it, as in any blank field.</summary>
    <Fact>
    Public Sub Item_com_icms_margem_lucro_apagado_fica_zero()
        Dim Texto As String = Nothing
        Tela_Teste.Na_Filial("grade_itens_margem", "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Grade_Tributaria_Itens)()
                    Dim Campo = Tela_Teste.Achar(Of TextBox)(Tela, "txt_PrICMS_Lucro")
                    Campo.Text = "5"
                    Tela_Teste.Sair_Do_Campo(Campo, "")
                    Texto = Campo.Text
                End Using
            End Sub)
        Assert.Equal(Format(0.0, "Standard"), Texto)
    End Sub

End Class
