Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The materials report screen (frm_Rel_Materiais) as its stock report routines fill TMP_KARDEX for the current user,
''' against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK),
''' CONVERT(DATETIME, ..., 102)). The report combo is left empty, so no layout opens; each message box is answered by
''' closing it.
''' </summary>
Public Class Rel_Materiais_Tests

    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), " WITH \(NOLOCK\)", "", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
    End Function

    ''' <summary>
    ''' A table with these columns: codes (CD_) and flags (X_) whole numbers, NR_/VL_ numbers, dates (DT_) of type Datas,
    ''' the rest text.
    ''' </summary>
    Private Shared Function Tabela(Nome As String, Colunas As String, Optional Datas As String = "TIMESTAMP") As String
        Return "CREATE TABLE " & Nome & " (" & String.Join(", ", Colunas.Split(","c).Select(Function(Coluna) Coluna.Trim()).Select(
            Function(Coluna) Coluna & If(Coluna.StartsWith("CD_") OrElse Coluna.StartsWith("X_"), " INT", If(Coluna.StartsWith("DT_"), " " & Datas,
                                         If(Coluna.StartsWith("NR_") OrElse Coluna.StartsWith("VL_"), " NUMERIC", " TEXT"))))) & "); "
    End Function

    ''' <summary>
    ''' Runs report routine Rotina of a designer-built screen for March 2026 after Preparar has filled its fields, on a
    ''' schema made by Tabelas; gives "material branch-name" for each row the routine put in TMP_KARDEX for user 1.
    ''' </summary>
    Private Shared Function Kardex(Esquema As String, Tabelas As String, Rotina As String, Preparar As Action(Of frm_Rel_Materiais)) As String()
        Dim Lidas As String() = Nothing
        Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Rel_Materiais)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "01/03/2026"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/03/2026"
                    Preparar(Tela)
                    GetType(frm_Rel_Materiais).GetMethod(Rotina, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Lidas = Tela_Teste.Linhas("SELECT CAST(CD_MATERIAL AS INT) || ' ' || COALESCE(DS_FILIAL, '') FROM TMP_KARDEX WHERE CD_USUARIO = 1 ORDER BY 1")
            End Sub)
        Return Lidas
    End Function

    ''' <summary>
    ''' The tables the stock-without-movement report reads, with material 5 last moved in branch 1 of company 1 and material
    ''' 6 in branch 2 of company 2, both in January 2026; branch 1 is also a branch code of company 2. Then Dados.
    ''' </summary>
    Private Shared Function Sem_Movimento(Dados As String) As String
        Return Tabela("TBL_MATERIAIS", "CD_MATERIAL, DS_MATERIAL, CD_IDENTIFICACAO, CD_SUBGRUPO, CD_UNIDADE, VL_VENDA, CD_MARCA, CD_CLASSIFICACAO, " &
                      "CD_FORNECEDOR, CD_LOCALIZACAO_ESTOQUE_CADASTRO, CD_TIPO_ITEM, DS_LOCALIZACAO_ESTOQUE, X_ATIVO") &
            Tabela("TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO, CD_GRUPO, DS_SUBGRUPO") &
            Tabela("TBL_MATERIAIS_GRUPO", "CD_GRUPO, DS_GRUPO") &
            Tabela("TBL_MATERIAIS_UNIDADE", "CD_UNIDADE, DS_ABREVIATURA") &
            Tabela("TBL_MATERIAIS_KARDEX_ESTOQUE", "CD_MATERIAL, CD_EMPRESA, CD_FILIAL, CD_ORIGEM, DT_LANCAMENTO") &
            Tabela("TBL_MATERIAIS_ESTOQUE", "CD_MATERIAL, CD_EMPRESA, CD_FILIAL, VL_ULTIMA_COMPRA, VL_CUSTO_MEDIO") &
            Tabela("TBL_EMPRESAS", "CD_EMPRESA, DS_EMPRESA") &
            Tabela("TBL_EMPRESAS_FILIAIS", "CD_EMPRESA, CD_FILIAL, DS_FILIAL") &
            Tabela("TMP_KARDEX", "CD_USUARIO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_GRUPO, CD_SUBGRUPO, DS_GRUPO, DS_SUBGRUPO, CD_MATERIAL, " &
                   "DS_MATERIAL, CD_IDENTIFICACAO, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, DS_ORIGEM, DS_EMPRESA, DS_FILIAL, DS_ENTIDADE, DS_CME, DS_UNIDADE, " &
                   "DT_LANCAMENTO, DT_CADASTRO, DT_KARDEX, VL_UNITARIO, VL_CUSTO_OPERACAO, VL_CUSTO_MEDIO", "TEXT") &
            "INSERT INTO TBL_MATERIAIS (CD_MATERIAL, DS_MATERIAL) VALUES (5, 'PARAFUSO'), (6, 'PORCA'); " &
            "INSERT INTO TBL_EMPRESAS VALUES (1, 'EMPRESA UM'), (2, 'EMPRESA DOIS'); " &
            "INSERT INTO TBL_MATERIAIS_KARDEX_ESTOQUE VALUES (5, 1, 1, 1, '2026-01-10'), (6, 2, 2, 1, '2026-01-12'); " &
            "INSERT INTO TBL_MATERIAIS_ESTOQUE VALUES (5, 1, 1, 2, 2), (6, 2, 2, 3, 3); " & Dados
    End Function

    ''' <summary>
    ''' Stock without movement in March 2026 for company 1, where branch 1 of company 1 is "MATRIZ UM" and branch 1 of
    ''' company 2 is "MATRIZ DOIS": material 5 is listed once, under "MATRIZ UM".
    ''' </summary>
    <Fact>
    Public Sub Sem_movimento_lista_a_filial_da_propria_empresa()
        Dim Lidas = Kardex("rel_mat_sem_mov_filial",
                           Sem_Movimento("INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 1, 'MATRIZ UM'), (2, 1, 'MATRIZ DOIS'), (2, 2, 'FILIAL DOIS')"),
                           "Estoque_Movimentacao_Kardex_Sem_Movimento",
                           Sub(Tela)
                               Tela_Teste.Achar(Of TextBox)(Tela, "ed_Empresa").Text = "1"
                               Tela_Teste.Achar(Of CheckedListBox)(Tela, "ckd_Origem").SetItemChecked(0, True)
                           End Sub)
        Assert.Equal({"5 MATRIZ UM"}, Lidas)
    End Sub

    ''' <summary>
    ''' Stock without movement in March 2026 for companies "1;" (the list ends with its separator): material 5 of company 1
    ''' goes to the report; material 6 of company 2 doesn't.
    ''' </summary>
    <Fact>
    Public Sub Sem_movimento_com_lista_de_empresas_terminada_no_separador_gera_o_relatorio()
        Dim Lidas = Kardex("rel_mat_sem_mov_lista",
                           Sem_Movimento("INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 1, 'MATRIZ UM'), (2, 2, 'FILIAL DOIS')"),
                           "Estoque_Movimentacao_Kardex_Sem_Movimento",
                           Sub(Tela)
                               Tela_Teste.Achar(Of TextBox)(Tela, "ed_Empresa").Text = "1;"
                               Tela_Teste.Achar(Of CheckedListBox)(Tela, "ckd_Origem").SetItemChecked(0, True)
                           End Sub)
        Assert.Equal({"5 MATRIZ UM"}, Lidas)
    End Sub

    ''' <summary>
    ''' Products movement book (LMP), layout "Entradas", for March 2026 and companies "1;2": the purchases of material 5
    ''' (company 1) and 6 (company 2) go to the report; the purchase of material 7 (company 3) doesn't.
    ''' </summary>
    <Fact>
    Public Sub Livro_de_movimentacao_segue_a_lista_de_empresas()
        Dim Visao = "CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CME, CD_MATERIAL, CD_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_CONTADOR, DS_ORIGEM, DS_EMPRESA, " &
            "DS_FILIAL, DS_ENTIDADE, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_CME, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_CEP_FILIAL, " &
            "NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, " &
            "DS_DOSAGEM, DS_INGREDIENTE_ATIVO_LIVROS, DS_FORMULACAO_LIVROS, DS_CLASSE_LIVROS, DS_CONCENTRACAO_LIVROS, DS_MATERIAL, DS_UNIDADE, " &
            "DT_LANCAMENTO, DT_CADASTRO, NR_DOCUMENTO, NR_SERIE, NR_SEAPA, NR_ANTERIOR, NR_ENTRADA, NR_SAIDA, VL_UNITARIO, VL_CUSTO_OPERACAO, " &
            "VL_CUSTO_MEDIO, NR_RECEITA, CD_LOTE, DS_LOTE, X_MOSTRAR_LMP, X_VENDA_FORA"
        Dim Lidas = Kardex("rel_mat_lmp_empresas",
                           Tabela("SRE_KARDEX_COMPRAS_NOTAFISCAL_ENTRADA", Visao) &
                           "CREATE TABLE SRE_KARDEX_NOTAS_EMITIDAS_ENTRADAS (LIKE SRE_KARDEX_COMPRAS_NOTAFISCAL_ENTRADA); " &
                           "CREATE TABLE SRE_KARDEX_NOTAS_FATURAMENTO (LIKE SRE_KARDEX_COMPRAS_NOTAFISCAL_ENTRADA); " &
                           "CREATE TABLE SRE_KARDEX_NOTAS_EMITIDAS_SAIDAS (LIKE SRE_KARDEX_COMPRAS_NOTAFISCAL_ENTRADA); " &
                           Tabela("TMP_KARDEX", "CD_USUARIO, " & Replace(Visao, ", X_VENDA_FORA", "") &
                                  ", DT_KARDEX, NR_SALDO_ANTERIOR, NR_OUTRAS_ENTRADA, NR_OUTRAS_SAIDA", "TEXT") &
                           "INSERT INTO SRE_KARDEX_COMPRAS_NOTAFISCAL_ENTRADA (CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CONTADOR, DT_LANCAMENTO, NR_ANTERIOR, NR_ENTRADA, NR_SAIDA) VALUES " &
                           "(1, 1, 5, 1, '2026-03-10', 0, 3, 0), (2, 1, 6, 2, '2026-03-11', 0, 4, 0), (3, 1, 7, 3, '2026-03-12', 0, 5, 0)",
                           "Estoque_Movimentacao_Kardex_TRR",
                           Sub(Tela)
                               ' The layout the products movement book is opened with.
                               Dim Layout = Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Layout")
                               Layout.SelectedIndex = Layout.Items.Add("Entradas")
                               Tela_Teste.Achar(Of TextBox)(Tela, "ed_Empresa").Text = "1;2"
                           End Sub)
        Assert.Equal({"5 ", "6 "}, Lidas)
    End Sub

End Class
