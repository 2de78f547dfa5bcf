Imports dalroLor

''' <summary>
''' The discounts and bonuses of a management contract (frmContratosGestaoDescontoBonificacao) as a user deletes an
''' item, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO.,
''' WITH (NOLOCK)). The screen is built by its designer and not shown; each message box is answered by closing it,
''' which is no "No". The user's rights are given as VB's True (-1): the test database's driver hands a boolean over
''' as 1.
''' </summary>
Public Class Contratos_Desconto_Bonificacao_Tests

    ''' <summary>
    ''' Contract 5 holds discount items 1, 2 and 3, stored so that the table returns item 3 before item 1: deleting item
    ''' 2 numbers the rest 1 and 2, each keeping its order.
    ''' </summary>
    <Fact>
    Public Sub Exclusao_de_item_de_desconto_renumera_os_demais_sem_repetir_numero()
        Dim Itens As String() = Nothing
        Tela_Teste.Na_Filial("contrato_desconto",
            "CREATE TABLE TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO (CD_ID SERIAL, CD_CONTRATO INT, CD_ITEM INT, PR_DESCONTO NUMERIC(14,2), " &
            "VL_DESCONTO NUMERIC(14,2), DT_INICIAL TIMESTAMP, DT_FINAL TIMESTAMP, DS_OBS VARCHAR(60)); " &
            "INSERT INTO TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO (CD_CONTRATO, CD_ITEM, PR_DESCONTO) VALUES (5, 3, 30), (5, 2, 20), (5, 1, 10)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frmContratosGestaoDescontoBonificacao)()
                    Tela_Teste.Definir(Tela, "_tbPermissoes", ConexaoBd.CnBanco.Execute("SELECT -1 AS X_INCLUIR, -1 AS X_ALTERAR, -1 AS X_EXCLUIR"))
                    Tela_Teste.Definir(Tela, "_nomeTabelaPesquisa", " DBO.TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO ")
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_Contrato").Text = "5"
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_Item").Text = "2"
                    Tela_Teste.Achar(Of Label)(Tela, "lblID").Text = "2"
                    Tela_Teste.Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Excluir", True)(0).Enabled = True
                    Tela_Teste.Chamar(Tela, "Excluir")
                End Using
                Itens = Tela_Teste.Linhas("SELECT CAST(PR_DESCONTO AS INT) || ':' || CD_ITEM FROM TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO ORDER BY PR_DESCONTO")
            End Sub)
        Assert.Equal({"10:1", "30:2"}, Itens)
    End Sub

End Class
