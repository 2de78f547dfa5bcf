Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The grouped order invoicing screen (frm_Pedidos_Faturamento_Agrupado) as it searches the invoices and adds the
''' Simples Nacional credit note, and the cascade discount window (frm_Pedidos_Desconto_Cascata) as it checks the
''' payment form's limit, against a schema of this test in the PostgreSQL test database (SQL Server's dialect
''' translated: DBO., WITH (NOLOCK), ISNULL). Each message box is answered by closing it.
''' </summary>
Public Class Pedidos_Faturamento_Agrupado_Desconto_Tests

    Private Shared Function Traducao(Sql As String) As String
        Return Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>Runs Acao on a connection to schema Esquema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Esquema As String, Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Acao()
            End Sub)
    End Function

    Private Shared Sub Definir(Tela As Form, Nome As String, Valor As Object)
        Tela.GetType().GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Tela, Valor)
    End Sub

    Private Const Colunas_Nota As String =
        "CD_FILIAL INT, CD_EMPRESA INT, CD_CARTEIRA INT, DS_CARTEIRA VARCHAR(40), CD_FORMA_PAGAMENTO INT, DS_FORMA_PAGAMENTO VARCHAR(40), " &
        "DS_ESPECIE_NF VARCHAR(5), NR_CHAVE_NFE VARCHAR(44), CD_STATUS_NFE_RETORNO VARCHAR(5), DS_STATUS_NFE_RETORNO VARCHAR(40), NR_DOCUMENTO INT, " &
        "DT_EMISSAO DATE, VL_TOTAL NUMERIC(15,2), CD_STATUS INT, CD_SERIE_NF INT"

    ''' <summary>
    ''' Pending invoices searched with the branch list "1;" as typed (the separator left at the end): invoice 10, of
    ''' branch 1, is listed, and invoice 11, of branch 2, is not.
    ''' </summary>
    <Fact>
    Public Sub Pesquisa_de_notas_com_filial_terminada_em_separador_lista_a_filial()
        Dim Notas As String() = Nothing
        Com_Banco("agrupado_desconto_1",
            "CREATE TABLE SEL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, CD_CLIENTE INT, DS_CLIENTE VARCHAR(40), " & Colunas_Nota & "); " &
            "CREATE TABLE SEL_NOTAS_EMITIDAS (CD_NOTA INT, CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(40), " & Colunas_Nota & "); " &
            "INSERT INTO SEL_NOTAS_FATURAMENTO (CD_LANCAMENTO, CD_CLIENTE, DS_CLIENTE, CD_FILIAL, CD_EMPRESA, DS_ESPECIE_NF, NR_DOCUMENTO, DT_EMISSAO, VL_TOTAL, CD_STATUS) " &
            "VALUES (10, 7, 'CLIENTE', 1, 1, 'NFE', 501, CURRENT_DATE, 100, 1), (11, 7, 'CLIENTE', 2, 1, 'NFE', 502, CURRENT_DATE, 100, 1)",
            Sub()
                Using Tela As New frm_Pedidos_Faturamento_Agrupado
                    Tela.CreateControl()
                    Achar(Of TextBox)(Tela, "txt_Filial").Text = "1;"
                    Tela.GetType().GetProperty("btn_Pesquisar_NotasFiscaisDeVendaPendentes", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela).PerformClick()
                    Dim Ds_Nota = CType(Tela.GetType().GetField("Ds_Nota", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), DataSet)
                    Notas = If(Ds_Nota.Tables.Contains("SEL_NOTAS_FATURAMENTO"), Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("CD_LANCAMENTO"))).ToArray(), {})
                End Using
            End Sub)
        Assert.Equal({"10"}, Notas)
    End Sub

    ''' <summary>
    ''' Invoice 10 of a Simples Nacional branch (2% credit on the invoice total) gets its credit note while the credit
    ''' share-out fails (the test database has no such procedure, so it fails as any database error would): the
    ''' invoice's remarks stay empty, so the next run, which looks for the note, completes it.
    ''' </summary>
    <Fact>
    Public Sub Rateio_do_credito_que_falha_nao_deixa_a_observacao_gravada()
        Dim Obs As String() = Nothing
        Com_Banco("agrupado_desconto_2",
            "CREATE TABLE TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, DS_OBS VARCHAR(1000)); " &
            "INSERT INTO TBL_NOTAS_FATURAMENTO VALUES (10, '')",
            Sub()
                Using Tela As New frm_Pedidos_Faturamento_Agrupado
                    Definir(Tela, "Nr_Tributacao", 3)
                    Definir(Tela, "Pr_Credito_Simples_Nacional", "2")
                    Definir(Tela, "Nr_Base_Simples_Nacional", "0")
                    GetType(frm_Pedidos_Faturamento_Agrupado).GetMethod("Observacao_Simples_Nacional", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {"10", "", "1000", "1000"})
                End Using
                Obs = Tela_Teste.Linhas("SELECT DS_OBS FROM TBL_NOTAS_FATURAMENTO")
            End Sub)
        Assert.Equal({""}, Obs)
    End Sub

    ''' <summary>
    ''' Quote of 1.000,00 with payment form 5, limited to a discount of 50,00 and no percentage: a cascade discount of
    ''' 10% (100,00) is refused with the value message, and with the authorization not given the total goes back to
    ''' 1.000,00.
    ''' </summary>
    <Fact>
    Public Sub Desconto_acima_do_valor_maximo_da_forma_de_pagamento_pede_autorizacao()
        Dim Total As String = ""
        Dim Mensagens = Com_Banco("agrupado_desconto_3",
            "CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO INT, PR_INDICE_VENDA NUMERIC(15,2), PR_MAXIMO_DESCONTO NUMERIC(15,2), VL_MAXIMO_DESCONTO NUMERIC(15,2)); " &
            "INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO VALUES (5, 0, 0, 50)",
            Sub()
                Variaveis.X_Autorizou_Credito = False
                Using Cabecalho = Tela_Teste.Desenhada(Of frm_Orcamentos)(), Tela = Tela_Teste.Desenhada(Of frm_Pedidos_Desconto_Cascata)()
                    Dim Forms = Tela_Teste.Formularios()
                    Forms.GetType().GetField("m_frm_Orcamentos", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Forms, Cabecalho)
                    Achar(Of TextBox)(Cabecalho, "ed_VlProdutos").Text = "1000"
                    Achar(Of TextBox)(Cabecalho, "ed_VlServicos").Text = "0"
                    Achar(Of TextBox)(Cabecalho, "txt_FrPagto").Text = "5"
                    Definir(Tela, "frm_Chamou_Desconto", "frm_Orcamentos")
                    Dim Desconto = Achar(Of TextBox)(Tela, "txt_PrDescontoCascata")
                    Desconto.Text = "10"
                    Tela_Teste.Levantar(Desconto, "OnValidating", New System.ComponentModel.CancelEventArgs())
                    Total = Achar(Of TextBox)(Tela, "ed_VlTotalNF").Text
                End Using
            End Sub)
        Assert.Contains(Mensagens, Function(m) m IsNot Nothing AndAlso m.StartsWith("O Valor de Desconto Informado não Autorizado"))
        Assert.Equal("1.000,00", Total)
    End Sub

End Class
