Imports System.Reflection
Imports dalroLor

''' <summary>
''' Cancelling the sales invoice that a quote's automatic data produced: the cascade cancel screen
''' (frm_Orcamentos_Cancelar_Dados_Automaticos) and the rollback of the generating screen
''' (frm_Orcamentos_Gerar_Dados_Automaticos), against a schema of this test in the PostgreSQL test
''' database (SQL Server's dialect translated). The invoice is not sent to the tax authority, so only
''' the database side runs.
''' </summary>
Public Class Orcamentos_Dados_Automaticos_Cancelamento_Tests

    Private Const Esquema As String = "orcamentos_dados_automaticos_cancelamento_teste"

    ''' <summary>The tables the two cancel routines read and clear for sales invoice 50, empty.</summary>
    Private Const Tabelas As String =
        "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
        "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER (CD_LANCAMENTO INT PRIMARY KEY, CD_NOTA_FATURAMENTO INT, CD_GNRE INT, CD_USUARIOAT INT); " &
        "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS (CD_LANCAMENTO INT, NR_PARCELA INT, CD_ITEM INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
        "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO INT PRIMARY KEY, NR_PARCELA INT, CD_USUARIOAT INT); " &
        "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO (CD_LANCAMENTO INT PRIMARY KEY, CD_USUARIOAT INT); " &
        "CREATE TABLE TBL_FINANCEIRO_RECIBO (CD_LANCAMENTO_CR INT PRIMARY KEY, CD_USUARIOAT INT); " &
        "CREATE TABLE TBL_AGENDA_COMPROMISSOS (CD_LANCAMENTO_CR INT PRIMARY KEY, CD_USUARIOAT INT); " &
        "CREATE TABLE TBL_ENTIDADES_LIMITE_CREDITO (CD_LANCAMENTO_CR INT, CD_ITEM_BAIXA INT, NR_PARCELA_BAIXA INT, CD_LANCAMENTO_FATURAMENTO INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
        "CREATE TABLE TBL_ENTIDADES_ADIANTAMENTOS (CD_LCTO_CR INT, NR_PARCELA INT, CD_ITEM INT, X_ADTO_CLIENTE INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
        "CREATE TABLE TBL_CUSTOS_DESDOBRADOS (CD_LANCAMENTO INT, NR_PARCELA INT, CD_ITEM_PARCELA INT, CD_ORIGEM INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
        "CREATE TABLE TBL_NOTAS_FATURAMENTO_GNRE (CD_GNRE INT, CD_LANCAMENTO INT); " &
        "CREATE TABLE TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT PRIMARY KEY, NR_DOCUMENTO INT, CD_STATUS INT, CD_EMPRESA INT, CD_FILIAL INT, CD_CLIENTE INT, DT_EMISSAO TIMESTAMP, CD_CEREAIS INT); " &
        "CREATE TABLE TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO INT, CD_ID INT, CD_ALMOXARIFADO INT, CD_LOTE INT, CD_MATERIAL INT); " &
        "CREATE TABLE TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS (CD_LANCAMENTO INT, CD_NOTA_FATURAMENTO INT); " &
        "CREATE TABLE TBL_CONTABIL_LANCAMENTOS_CTB (CD_LANCAMENTO INT, CD_ORIGEM INT); " &
        "CREATE TABLE TBL_CONTROLE_ENTREGAS (CD_NOTA_FATURAMENTO INT); " &
        "CREATE TABLE TBL_NOTAS_FATURAMENTO_MENSAGENS (CD_LANCAMENTO INT); " &
        "CREATE TABLE TBL_PEDIDOS_ITENS_FATURAMENTO (CD_LANCAMENTO_FATURAMENTO INT, X_CANCELADO INT); " &
        "INSERT INTO TBL_NOTAS_FATURAMENTO VALUES (50, 0, 2, 1, 1, 7, '2024-03-05', NULL); "

    ''' <summary>Runs Acao on a connection to this test's schema, which Dados fills after the tables and which is dropped after.</summary>
    Private Shared Function Com_Banco(Dados As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas & Dados, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.X_Regra_Pis_Cofins_CSLL = False
                Acao()
            End Sub)
    End Function

    Private Shared Sub Chamar(Alvo As Object, Metodo As String, ParamArray Argumentos As Object())
        Alvo.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Alvo, Argumentos)
    End Sub

    ''' <summary>
    ''' The cascade cancels sales invoice 50, which has two receivables: both are removed, none is
    ''' left behind.
    ''' </summary>
    <Fact>
    Public Sub Cancelar_nota_de_venda_remove_todos_os_titulos_a_receber()
        Dim Titulos As String() = Nothing
        Com_Banco("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER VALUES (500, 50, NULL, 1), (501, 50, NULL, 1)",
            Sub()
                Using Cancelar = Tela_Teste.Desenhada(Of frm_Orcamentos_Cancelar_Dados_Automaticos)()
                    Dim Grade = Achar(Of DataGridView)(Cancelar, "dgv_Pesquisa")
                    Grade.Rows.Add(4)
                    Grade.Rows(3).Cells("CD_LANCAMENTO").Value = 50
                    Grade.Rows(3).Cells("CD_STATUS_NFE").Value = "135"
                    Grade.Rows(3).Cells("NR_CHAVE_NFE").Value = ""
                    Chamar(Cancelar, "Documento_Cancela_Nota_Faturamento", "50")
                End Using
                Titulos = Tela_Teste.Linhas("SELECT CD_LANCAMENTO FROM TBL_FINANCEIRO_TITULOS_ARECEBER")
            End Sub)
        Assert.Empty(Titulos)
    End Sub

    ''' <summary>
    ''' The generating screen rolls back sales invoice 50, whose receivable has a payment on each of
    ''' its two installments, each payment with a customer advance: both payments and both advances
    ''' go with the receivable.
    ''' </summary>
    <Fact>
    Public Sub Desfazer_faturamento_remove_as_baixas_de_todas_as_parcelas()
        Dim Baixas As String() = Nothing, Adiantamentos As String() = Nothing
        Com_Banco("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER VALUES (500, 50, NULL, 1); " &
                  "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS VALUES (500, 1, 1, 1, NULL), (500, 2, 1, 1, NULL); " &
                  "INSERT INTO TBL_ENTIDADES_ADIANTAMENTOS VALUES (500, 1, 1, 1, 1, NULL), (500, 2, 1, 1, 1, NULL)",
            Sub()
                Using Gerar = Tela_Teste.Desenhada(Of frm_Orcamentos_Gerar_Dados_Automaticos)()
                    Chamar(Gerar, "Cancela_Faturamento", 50L)
                End Using
                Baixas = Tela_Teste.Linhas("SELECT NR_PARCELA FROM TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS")
                Adiantamentos = Tela_Teste.Linhas("SELECT NR_PARCELA FROM TBL_ENTIDADES_ADIANTAMENTOS")
            End Sub)
        Assert.Empty(Baixas)
        Assert.Empty(Adiantamentos)
    End Sub

    ''' <summary>
    ''' The generating screen rolls back sales invoice 50, which has two receivables: both go.
    ''' </summary>
    <Fact>
    Public Sub Desfazer_faturamento_remove_todos_os_titulos_a_receber()
        Dim Titulos As String() = Nothing
        Com_Banco("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER VALUES (500, 50, NULL, 1), (501, 50, NULL, 1)",
            Sub()
                Using Gerar = Tela_Teste.Desenhada(Of frm_Orcamentos_Gerar_Dados_Automaticos)()
                    Chamar(Gerar, "Cancela_Faturamento", 50L)
                End Using
                Titulos = Tela_Teste.Linhas("SELECT CD_LANCAMENTO FROM TBL_FINANCEIRO_TITULOS_ARECEBER")
            End Sub)
        Assert.Empty(Titulos)
    End Sub

End Class
