Imports System.Data
Imports System.Data.Common
Imports System.Reflection
Imports dalroLor
Imports dalroLor.Imposto.Interface

''' <summary>
''' The tax chain of an order item: Impostos (026's own IPedido) wires ISSDaFilial, ISSDoCadastro
''' and ISSDaCidade and asks the first for the item's ISS rate; CSLL, INSS and IRRF (and the ISS base link)
''' give no rate. The ISS links read their rates with Busca_Campo_Tabela from the test database.
''' Their error paths (an order without a code, a link with no rate and no next link) end in Trata_Erros,
''' whose Loading_Fim builds frm_Principal's default instance; on Mono its WPF part can't load, and the two call each
''' other until the test host's stack overflows, so those paths are not run here.
''' </summary>
Public Class Impostos_Tests

    Private Const Esquema As String = "impostos"

    ''' <summary>A next link that always has a rate of its own, and counts the items handed to it.</summary>
    Private NotInheritable Class Proximo_Com_Taxa
        Implements IImposto
        Public Chamadas As Integer
        Public Function ObterImposto(ItemPedido As IPedido) As Double Implements IImposto.ObterImposto
            Chamadas += 1
            Return 4.0
        End Function
        Public Property Proximo As IImposto Implements IImposto.Proximo
    End Class

    ''' <summary>
    ''' Runs Acao on the program's connection (ConexaoBd.CnBanco) to a schema of this test holding the three
    ''' ISS rate sources; each source also holds rates of other branches, items and companies (9.00).
    ''' </summary>
    Private Shared Sub Com_Taxas(Filial As String, Cadastro As String, Cidade As String, Acao As Action)
        ConexaoBd.CnBanco = New ADODB.Connection
        ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
        Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Sql, " WITH (NOLOCK)", ""))
        Try
            ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
            ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
            ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
            ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL (CD_FILIAL INT, CD_SERVICO INT, AL_ISS NUMERIC(5,2))")
            ConexaoBd.CnBanco.Execute("INSERT INTO SEL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL VALUES (8, 5, 9), (7, 6, 9)" & Filial)
            ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, AL_ISS NUMERIC(5,2))")
            ConexaoBd.CnBanco.Execute("INSERT INTO SEL_MATERIAIS VALUES (6, 9)" & Cadastro)
            ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_ENTIDADES (CD_ENTIDADE INT, CD_FILIAL INT, AL_ISS NUMERIC(5,2))")
            ConexaoBd.CnBanco.Execute("INSERT INTO SEL_ENTIDADES VALUES (1, 8, 9), (2, 7, 9)" & Cidade)
            Acao()
        Finally
            ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
            ConexaoBd.CnBanco.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Item 5 of order 100 of company 1, branch 7: the branch's rate for the service wins, a zero or missing one
    ''' leaves it to the item's registration, then to the company's city; with none the rate is 0.
    ''' </summary>
    <Theory>
    <InlineData(", (7, 5, 2.5)", ", (5, 3.5)", ", (1, 7, 5)", 2.5)>
    <InlineData(", (7, 5, 0)", ", (5, 3.5)", ", (1, 7, 5)", 3.5)>
    <InlineData("", "", ", (1, 7, 5)", 5.0)>
    <InlineData("", "", "", 0.0)>
    Public Sub ISS_do_item_vem_da_filial_senao_do_cadastro_senao_da_cidade(Filial As String, Cadastro As String, Cidade As String, Esperado As Double)
        Com_Taxas(Filial, Cadastro, Cidade,
                  Sub() Assert.Equal(Esperado, New Impostos(100, 5, 1, 7).ObterValorISS()))
    End Sub

    ''' <summary>CSLL, INSS, IRRF and the ISS base link give no rate and hand nothing on; the order's CSLL, INSS and IRRF are 0.</summary>
    <Theory>
    <InlineData(GetType(CSLL), "ObterValorCsll")>
    <InlineData(GetType(INSS), "ObterValorInss")>
    <InlineData(GetType(IRRF), "ObterValorIrrf")>
    <InlineData(GetType(ISS), Nothing)>
    Public Sub CSLL_INSS_IRRF_e_ISS_base_nao_dao_taxa_nem_passam_adiante(Elo As Type, Metodo_Do_Pedido As String)
        Dim Pedido As New Impostos(100, 5, 1, 7)
        Dim Proximo As New Proximo_Com_Taxa
        Dim Imposto = CType(Activator.CreateInstance(Elo), IImposto)
        Imposto.Proximo = Proximo
        Assert.Equal(0.0, Imposto.ObterImposto(Pedido))
        Assert.Equal(0, Proximo.Chamadas)
        If Metodo_Do_Pedido IsNot Nothing Then Assert.Equal(0.0, CDbl(CallByName(Pedido, Metodo_Do_Pedido, CallType.Method)))
    End Sub

End Class
