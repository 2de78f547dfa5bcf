Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The PDV screens of group C as a user drives them: the delivery check of a receipt (frm_PDV_Conferencia_Entrega)
''' scanning products, the printer register (frm_PDV_Impressoras) with an amount cleared, and the ISSQN items of a
''' Z reduction (frm_PDV_ReducaoZ_ISSQN) renumbered after a delete, against a schema of this test in the PostgreSQL
''' test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class PDV_Conferencia_Impressoras_ReducaoZ_Tests

    Private Shared Sub Chamar(Tela As Form, Rotina As String, ParamArray Argumentos As Object())
        Tela.GetType().GetMethod(Rotina, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Sub

    Private Const Tabelas_Conferencia As String =
        "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), NR_INDICE_CALCULO_QUANTIDADE_PESO NUMERIC(12,4), " &
        "CD_CODBARRA VARCHAR(20), CD_IDENTIFICACAO VARCHAR(20), X_ATIVO INT, CD_FILIAL_MATERIAL VARCHAR(20)); " &
        "INSERT INTO SEL_MATERIAIS VALUES (7, 'CIMENTO', 0, '789', '7', 1, NULL); " &
        "CREATE TABLE TMP_PDV_ITENS_CONTROLE_ENTREGA (CD_PDV INT, CD_ID_ITEM INT, CD_ITEM INT, CD_MATERIAL INT, CD_USUARIO INT, DS_MATERIAL VARCHAR(40), " &
        "DS_UNIDADE VARCHAR(6), NR_QUANTIDADE NUMERIC(12,2), NR_QUANTIDADE_COLETOR NUMERIC(12,2) DEFAULT 0, NR_QUANTIDADE_DIFERENCA NUMERIC(12,2), X_GERAR INT DEFAULT 0); "

    ''' <summary>Scans product 7 Vezes times on the delivery check of the receipt whose lines Tabelas holds.</summary>
    Private Shared Sub Conferir(Esquema As String, Tabelas As String, Vezes As Integer, Leitura As Action)
        Tela_Teste.Na_Filial(Esquema, Tabelas_Conferencia & Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frm_PDV_Conferencia_Entrega
                    Tela.CreateControl()
                    Chamar(Tela, "Carrega_Grid")
                    For Vez As Integer = 1 To Vezes
                        ' Each scan starts in the emptied field, which takes its focus back empty.
                        Variaveis.txt_DescCampo = ""
                        Achar(Of TextBox)(Tela, "txt_Produto").Text = "7"
                        Chamar(Tela, "txt_Produto_Validating", Tela, New CancelEventArgs)
                    Next
                End Using
                Leitura()
            End Sub)
    End Sub

    ''' <summary>
    ''' Receipt line of 3 units of product 7, scanned twice: 2 are collected and 1 is still missing, not 2 (3 minus
    ''' the last scan only).
    ''' </summary>
    <Fact>
    Public Sub Segunda_leitura_do_produto_deixa_a_diferenca_do_que_falta()
        Dim Linhas As String() = Nothing
        Conferir("conferencia_1",
            "INSERT INTO TMP_PDV_ITENS_CONTROLE_ENTREGA (CD_ITEM, CD_MATERIAL, CD_USUARIO, NR_QUANTIDADE, NR_QUANTIDADE_DIFERENCA) VALUES (1, 7, 1, 3, 3)",
            2,
            Sub() Linhas = Tela_Teste.Linhas("SELECT CAST(NR_QUANTIDADE_COLETOR AS INT) || ' ' || CAST(NR_QUANTIDADE_DIFERENCA AS INT) FROM TMP_PDV_ITENS_CONTROLE_ENTREGA"))
        Assert.Equal({"2 1"}, Linhas)
    End Sub

    ''' <summary>
    ''' Product 7 on two lines of the receipt, scanned once: one unit is collected, not one per line the grid shows.
    ''' </summary>
    <Fact>
    Public Sub Produto_em_duas_linhas_e_contado_uma_vez_por_leitura()
        Dim Linhas As String() = Nothing
        Conferir("conferencia_2",
            "INSERT INTO TMP_PDV_ITENS_CONTROLE_ENTREGA (CD_ITEM, CD_MATERIAL, CD_USUARIO, NR_QUANTIDADE, NR_QUANTIDADE_DIFERENCA) VALUES (1, 7, 1, 2, 2), (2, 7, 1, 1, 1)",
            1,
            Sub() Linhas = Tela_Teste.Linhas("SELECT CAST(NR_QUANTIDADE_COLETOR AS INT) FROM TMP_PDV_ITENS_CONTROLE_ENTREGA ORDER BY CD_ITEM"))
        Assert.Equal({"1", "1"}, Linhas)
    End Sub

    ''' <summary>The acquisition amount of a printer cleared and left: it is formatted to 0,00, as the other amounts are.</summary>
    <Fact>
    Public Sub Valor_de_aquisicao_apagado_fica_zero()
        Dim Valor As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Tela_Teste.Principal_Sem_Login()
                Using Tela As New frm_PDV_Impressoras
                    Achar(Of TextBox)(Tela, "txt_VlTitulo").Text = ""
                    Chamar(Tela, "txt_VlTitulo_Validating", Tela, New CancelEventArgs)
                    Valor = Achar(Of TextBox)(Tela, "txt_VlTitulo").Text
                End Using
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.Equal("0,00", Valor)
    End Sub

    ''' <summary>
    ''' ISSQN items 3 and 1 of Z reduction 5 are left after item 2 was deleted, stored in that order. Renumbering gives
    ''' 1 and 2; read in stored order, item 3 became 1 first and both rows then ended as 2.
    ''' </summary>
    <Fact>
    Public Sub Renumeracao_de_itens_ISSQN_guardados_fora_de_ordem_nao_repete_item()
        Dim Itens As String() = Nothing
        Tela_Teste.Na_Filial("issqn_1",
            "CREATE TABLE TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN (CD_ID INT, CD_LANCAMENTO INT, CD_ITEM INT); " &
            "INSERT INTO TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN VALUES (30, 5, 3), (10, 5, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frm_PDV_ReducaoZ_ISSQN
                    Achar(Of TextBox)(Tela, "ed_Reducao").Text = "5"
                    Chamar(Tela, "Atualiza_Item")
                End Using
                Itens = Tela_Teste.Linhas("SELECT CD_ID || ':' || CD_ITEM FROM TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN ORDER BY CD_ID")
            End Sub)
        Assert.Equal({"10:1", "30:2"}, Itens)
    End Sub

End Class
