Imports dalroLor

''' <summary>
''' The unit price an entry takes from its price table (Funcoes.Get_Tabela_Preco_Cabecalho_Lcto), as the invoice
''' item screens look it up, and a quote's values updated by its price tables (Funcoes.Atualizar_Valores_Tabela_Preco),
''' from a schema of this test. The program writes SQL Server's dialect; the test
''' connection drops the NOLOCK hint and dbo.
''' </summary>
Public Class Funcoes_Tabela_Preco_Tests

    ''' <summary>
    ''' The user enters material 10 (registered price 50) on an entry with price table 3 and payment form 2 but no
    ''' wallet; the table has 45 for that payment form with no wallet: the entry takes 45 and reports no error.
    ''' </summary>
    <Fact>
    Public Sub Forma_de_pagamento_sem_carteira_usa_o_preco_da_tabela()
        Dim Preco As String = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("tabela_preco",
            "CREATE TABLE SEL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO INT, CD_FILIAL INT, CD_EMPRESA INT, CD_MATERIAL INT, CD_FORMA_PAGAMENTO INT, CD_CARTEIRA INT, CD_MOEDA INT, VL_UNITARIO NUMERIC(15,2)); " &
            "INSERT INTO SEL_TABELA_PRECOS_ITENS VALUES (3, 1, 1, 10, 2, NULL, NULL, 45)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Preco = Funcoes.Get_Tabela_Preco_Cabecalho_Lcto("10", "50", "3", "2", "05/03/2024")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(45.0, CDbl(Preco))
    End Sub

    ''' <summary>
    ''' The counter quote 8 (the quote screen's default instance) has material 7 on price table 1, which lists it at 12:
    ''' updating the quote's values by its price tables writes 12 to the item, reports success and returns True.
    ''' </summary>
    <Fact>
    Public Sub Orcamento_balcao_atualizado_pela_tabela_de_preco_informa_o_sucesso()
        Dim Atualizou As Boolean
        Dim Itens As String() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("tabela_preco_balcao",
            "DROP TABLE IF EXISTS public.TBL_CONFIGURACOES_ORCAMENTOS; " &
            "CREATE TABLE public.TBL_CONFIGURACOES_ORCAMENTOS (CD_EMPRESA INT, CD_FILIAL INT, X_ATUALIZAR_VALORES_TABELA_PRECO_ALTERAR_FR_PAGTO BOOLEAN); " &
            "CREATE TABLE TBL_ORCAMENTOS_ITENS (CD_ID INT, CD_ORCAMENTO INT, CD_MATERIAL INT, CD_TABELA_PRECO INT, DT_INICIO_PROMOCAO TIMESTAMP, " &
            "DT_FIM_PROMOCAO TIMESTAMP, NR_QUANTIDADE NUMERIC(15,2), VL_UNITARIO NUMERIC(15,2), VL_TOTAL NUMERIC(15,2)); " &
            "INSERT INTO TBL_ORCAMENTOS_ITENS VALUES (1, 8, 7, 1, NULL, NULL, 2, 5, 10); " &
            "CREATE TABLE SEL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO INT, CD_MATERIAL INT, CD_FORMA_PAGAMENTO INT, CD_CARTEIRA INT, VL_UNITARIO NUMERIC(15,2)); " &
            "INSERT INTO SEL_TABELA_PRECOS_ITENS VALUES (1, 7, NULL, NULL, 12)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                ' The quote configuration is read on the program's connection entry, whose search path is public.
                Dim Forms = Tela_Teste.Formularios()
                Dim Padrao = Forms.GetType().GetField("m_frm_Orcamentos_Balcao", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
                Using Balcao = Tela_Teste.Desenhada(Of frm_Orcamentos_Balcao)()
                    Padrao.SetValue(Forms, Balcao)
                    Try
                        Tela_Teste.Achar(Of Label)(Balcao, "lbl_Cod").Text = "8"
                        Atualizou = Funcoes.Atualizar_Valores_Tabela_Preco("frm_Orcamentos_Balcao", True, "")
                        Itens = Tela_Teste.Linhas("SELECT VL_UNITARIO FROM TBL_ORCAMENTOS_ITENS")
                    Finally
                        Padrao.SetValue(Forms, Nothing)
                        ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS public.TBL_CONFIGURACOES_ORCAMENTOS")
                    End Try
                End Using
            End Sub)
        Assert.Equal({"Os valores dos produtos foram atualizados com sucesso de acordo com a forma de pagamento / tabela de preços selecionadas!"}, Mensagens.ToArray())
        Assert.Equal({"12.00"}, Itens)
        Assert.True(Atualizou)
    End Sub

End Class
