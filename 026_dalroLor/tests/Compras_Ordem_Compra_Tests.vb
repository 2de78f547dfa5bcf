Imports dalroLor

''' <summary>
''' The purchase order screen (frm_Compras_Ordem_Compra), against a schema of this test in the PostgreSQL test database
''' (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Compras_Ordem_Compra_Tests

    ''' <summary>
    ''' Order 5 already has its financial projection, entry 99: generating it again names entry 99 and inserts no
    ''' second projection.
    ''' </summary>
    <Fact>
    Public Sub Projecao_ja_gerada_e_achada_pela_ordem()
        Dim Projecoes As String() = Nothing
        Dim Mostradas = Tela_Teste.Na_Filial("ordem_compra_projecao",
            "CREATE TABLE TBL_CONFIGURACOES_COMPRAS (CD_FILIAL INT, CD_EMPRESA INT, X_CALCULAR_PARCELAS_DE_ACORDO_COM_DT_ENTREGA INT); " &
            "INSERT INTO TBL_CONFIGURACOES_COMPRAS VALUES (1, 1, 0); " &
            "CREATE TABLE TBL_FINANCEIRO_PROJECOES (CD_LANCAMENTO INT, CD_ORDEM_COMPRA INT); " &
            "INSERT INTO TBL_FINANCEIRO_PROJECOES VALUES (99, 5)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Compras_Ordem_Compra)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Filial").Text = "1"
                    Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text = "5"
                    Tela_Teste.Chamar(Tela, "btn_Gerar_Previsao_Financeira_Click", Tela, EventArgs.Empty)
                End Using
                Projecoes = Tela_Teste.Linhas("SELECT CD_LANCAMENTO FROM TBL_FINANCEIRO_PROJECOES")
            End Sub)
        Assert.Contains("Projeção já Gerada no Lançamento Nr: 99", Mostradas)
        Assert.Equal({"99"}, Projecoes)
    End Sub

End Class
