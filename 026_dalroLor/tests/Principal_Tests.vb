Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The main window's report menus (frm_Principal): the report screen each item opens, as the program registers it in
''' TBL_FORMULARIOS when it first opens it. Against a schema of this test in the PostgreSQL test database (SQL Server's
''' dialect translated: DBO., WITH (NOLOCK), @@IDENTITY, INSERT without INTO). The user has no permission on the
''' screens, so each one is registered and then refused with a message box, which is answered by closing it.
''' </summary>
Public Class Principal_Tests

    Private Shared Function Traducao(Sql As String) As String
        Sql = Replace(Tela_Teste.Sem_Dialeto(Sql), "@@IDENTITY", "lastval()")
        Return Regex.Replace(Sql, "^INSERT (?!INTO )", "INSERT INTO ")
    End Function

    ''' <summary>Clicks the main window's menu items named in Itens, in that order, and gives the screens registered.</summary>
    Private Shared Function Registradas(Esquema As String, ParamArray Itens As String()) As String()
        Dim Lidas As String() = Nothing
        Tela_Teste.Na_Filial(Esquema,
            "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
            "CREATE TABLE SEL_PESQUISA_PERMISSOES_USUARIOS (DS_NOMEFORM VARCHAR(100), CD_CODUSUARIO INT, X_ACESSO BOOLEAN, X_INCLUIR BOOLEAN, X_ALTERAR BOOLEAN, X_EXCLUIR BOOLEAN); " &
            "CREATE TABLE TBL_FORMULARIOS (CD_FORMULARIO SERIAL, CD_USUARIO INT, CD_USUARIOAT INT, CD_MODULO INT, DS_FORMULARIO VARCHAR(120), DS_NOMEFORM VARCHAR(100), " &
            "DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP); " &
            "CREATE TABLE TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO INT, CD_FORMULARIO INT, X_ACESSO INT, X_VISUALIZAR INT, X_EXCLUIR INT, X_ALTERAR INT, X_INCLUIR INT)",
            AddressOf Traducao,
            Sub()
                Variaveis.Cod_Grupo_Usuario = ""
                Variaveis.X_Permissoes_Usuario_por_Filial = False
                Dim Forms = Tela_Teste.Formularios()
                Dim Principal = Forms.GetType().GetField("m_frm_Principal", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Forms)
                For Each Item In Itens
                    CType(GetType(frm_Principal).GetProperty(Item, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Principal), ToolStripMenuItem).PerformClick()
                Next
                Lidas = Tela_Teste.Linhas("SELECT CD_MODULO || ' ' || DS_NOMEFORM || ' ' || DS_FORMULARIO FROM TBL_FORMULARIOS ORDER BY CD_FORMULARIO")
            End Sub)
        Return Lidas
    End Function

    ''' <summary>
    ''' The fiscal coupon reports' "Menor Preço" item opens the lowest-price report and "Maior Preço" the highest-price one.
    ''' </summary>
    <Fact>
    Public Sub Cupom_fiscal_menor_e_maior_preco_abrem_cada_um_o_seu_relatorio()
        Assert.Equal({"1 frm_Rel_Faturamento_Cupom_Fiscal_Menor_Preco Relatório de Cupom Fiscal Menor Preço",
                      "1 frm_Rel_Faturamento_Cupom_Fiscal_Maior_Preco Relatório de Cupom Fiscal Maior Preço"},
                     Registradas("principal_cupom", "mnu_Faturamento_Relatorios_Cupom_Fiscal_Menor_Preco", "mnu_Faturamento_Relatorios_Cupom_Fiscal_Maior_Preco"))
    End Sub

    ''' <summary>
    ''' The projected cash flow by wallet report, model 2, is a finance report: it is registered under module 2, as every
    ''' other finance report is.
    ''' </summary>
    <Fact>
    Public Sub Fluxo_de_caixa_previsto_por_carteira_modelo_2_fica_no_modulo_financeiro()
        Assert.Equal({"2 frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira_Mod2 Relatório de Fluxo de Caixa Previsto por Carteira"},
                     Registradas("principal_fluxo", "mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto_Carteira_Modelo2"))
    End Sub

End Class
