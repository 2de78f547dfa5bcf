Imports System.Data
Imports System.Windows.Forms
Imports dalroLor
Imports Xunit

''' <summary>
''' The tax grid rows of a product and a customer (Funcoes.Get_Grade_Tributaria), as the sales screens read them for an
''' item, from a schema of this test (SQL Server's dialect translated: no NOLOCK, no dbo).
''' </summary>
Public Class Funcoes_Grade_Tributaria_Tests

    Private Const Tabelas As String =
        "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, AL_ICMS_DENTRO_UF NUMERIC(9,2), CD_GRADE_TRIBUTARIA INT, CD_GRADE_TRIBUTARIA_SUBGRUPO INT); " &
        "CREATE TABLE SEL_ENTIDADES (CD_ENTIDADE INT, AL_ICMS_DENTRO NUMERIC(9,2), CD_CLASSIFICACAO INT, CD_CLASSIFICACAO_FORNECEDOR INT, DS_UF VARCHAR(2), " &
        "NR_IE VARCHAR(20), X_GRADE_TRIBUTARIA BOOLEAN, X_GRADE_TRIBUTARIA_FORNECEDOR BOOLEAN); " &
        "INSERT INTO SEL_ENTIDADES VALUES (9, 17, NULL, NULL, 'SC', '123456', FALSE, FALSE); " &
        "CREATE TABLE SEL_EMPRESAS_FILIAIS (CD_EMPRESA INT, CD_FILIAL INT, AL_ICMS_DENTRO NUMERIC(9,2)); " &
        "INSERT INTO SEL_EMPRESAS_FILIAIS VALUES (1, 1, 17); "

    ''' <summary>
    ''' Product 7 of tax grade 3 has no internal ICMS rate on record; customer 9 of SC buys it: the grade's SC row is
    ''' still returned (the rate is not needed for it).
    ''' </summary>
    <Fact>
    Public Sub Produto_sem_aliquota_interna_ainda_tem_a_grade()
        Dim Linhas As Integer = -1
        Dim Mensagens = Tela_Teste.Na_Filial("grade_tributaria_1",
            Tabelas &
            "INSERT INTO SEL_MATERIAIS VALUES (7, NULL, 3, NULL); " &
            Tela_Teste.Tabela_Relatorio("SEL_GRADE_TRIBUTARIA_ITENS", "CD_EMPRESA, CD_FILIAL, CD_GRADE, CD_ESTADO, CD_CLASSIFICACAO, CD_TIPODOCUMENTO, DS_UF, " &
                "DS_OBSERVACOES, CD_CME_SIMPLES_REMESSA, DS_CME_SIMPLES_REMESSA, CD_CME_SAIDA, DS_CME_SAIDA, CD_CME_ENTRADA, DS_CME_ENTRADA, AL_ICMS, " &
                "AL_ICMS_SUBST, AL_ICMS_MARGEM_LUCRO, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_RED_ICMSST, NR_MARGEM_SITUACAO_TRIBUTARIA, " &
                "NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL, NR_MARGEM_LUCRO, VL_PAUTA, AL_PIS, AL_COFINS") &
            "INSERT INTO SEL_GRADE_TRIBUTARIA_ITENS (CD_EMPRESA, CD_FILIAL, CD_GRADE, DS_UF, CD_CME_SAIDA, AL_ICMS) VALUES (1, 1, 3, 'SC', 5102, 17)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New Form With {.Name = "frm_Pedidos"}
                    Dim Grade = Funcoes.Get_Grade_Tributaria(Tela, "1", "9", "7", "SC", False, 0)
                    If Grade.Tables.Count > 0 Then Linhas = Grade.Tables(0).Rows.Count Else Linhas = 0
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(1, Linhas)
    End Sub

End Class
