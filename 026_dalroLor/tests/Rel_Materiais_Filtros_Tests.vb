Imports System.Reflection
Imports dalroLor

''' <summary>
''' The materials report (frm_Rel_Materiais) as the user sets its filters: the stock nature field and the movement
''' origins checked. Against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated:
''' DBO., WITH (NOLOCK)). The main window stands without its WPF login, whose ErrorProvider the handlers mark.
''' </summary>
Public Class Rel_Materiais_Filtros_Tests

    ''' <summary>
    ''' No stock nature 99 exists. The user types 99 in the stock nature field and leaves it: the field is marked and
    ''' holds the focus. The user then empties the field and leaves it: the mark is gone.
    ''' </summary>
    <Fact>
    Public Sub Natureza_de_estoque_apagada_depois_de_um_codigo_errado_fica_sem_erro()
        Dim Segurou As Boolean
        Dim Erro_Errado As String = Nothing
        Dim Erro_Vazio As String = Nothing
        Tela_Teste.Na_Filial("rel_mat_cme",
            "CREATE TABLE TBL_CME (CD_CME INT, DS_CME VARCHAR(60))",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Rel_Materiais)()
                    Dim Natureza = Tela_Teste.Achar(Of TextBox)(Tela, "txt_CME")
                    Segurou = Tela_Teste.Sair_Do_Campo(Natureza, "99")
                    Erro_Errado = Tela_Teste.Erros_Principal().GetError(Natureza)
                    Tela_Teste.Sair_Do_Campo(Natureza, "")
                    Erro_Vazio = Tela_Teste.Erros_Principal().GetError(Natureza)
                End Using
            End Sub)
        Assert.True(Segurou)
        Assert.NotEqual("", Erro_Errado)
        Assert.Equal("", Erro_Vazio)
    End Sub

    ''' <summary>
    ''' The stock moves: a count entry (origin 100) of 5, a count exit (origin 100) of 3 and a sale (origin 41) of 2. The
    ''' user checks the origins "Entrada - Contagem" and "Saídas - Notas de Venda": the count entry and the sale are
    ''' reported.
    ''' </summary>
    <Fact>
    Public Sub Origem_contagem_de_entrada_com_saida_de_venda_traz_as_vendas()
        Dim Movimentos As String() = Nothing
        Tela_Teste.Na_Filial("rel_mat_origens",
            "CREATE TABLE MOVIMENTOS (CD_MOVIMENTO INT, CD_ORIGEM INT, NR_ENTRADA NUMERIC(14,2), NR_SAIDA NUMERIC(14,2)); " &
            "INSERT INTO MOVIMENTOS VALUES (1, 100, 5, 0), (2, 100, 0, 3), (3, 41, 0, 2)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Rel_Materiais)()
                    Dim Origens = Tela_Teste.Achar(Of CheckedListBox)(Tela, "ckd_Origem")
                    Origens.SetItemChecked(Origens.Items.IndexOf("Entrada - Contagem"), True)
                    Origens.SetItemChecked(Origens.Items.IndexOf("Saídas   - Notas de Venda"), True)
                    Dim Filtro = CStr(GetType(frm_Rel_Materiais).GetMethod("verificarOrigem", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing))
                    Movimentos = Tela_Teste.Linhas("SELECT CD_MOVIMENTO FROM MOVIMENTOS WHERE " & Filtro & " ORDER BY CD_MOVIMENTO")
                End Using
            End Sub)
        Assert.Equal({"1", "3"}, Movimentos)
    End Sub

End Class
