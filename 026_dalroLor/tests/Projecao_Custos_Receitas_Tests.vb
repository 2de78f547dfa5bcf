Imports System.Reflection
Imports dalroLor

''' <summary>
''' The contract's cost projection (frmProjecaoCustosReceitas): the management account field, against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO.).
''' </summary>
Public Class Projecao_Custos_Receitas_Tests

    ''' <summary>
    ''' Account 99 is not in company 1's management chart (only account 7 is): leaving the field marks it "Nenhum
    ''' Registro com este Código." and keeps the focus there.
    ''' </summary>
    <Fact>
    Public Sub Conta_gerencial_inexistente_marca_o_campo()
        Dim Segurou As Boolean
        Dim Erro As String = Nothing
        Tela_Teste.Na_Filial("projecao_conta_gerencial",
            "CREATE TABLE SEL_CONTABIL_PLANO_CONTAS_GERENCIAL (CD_CONTA_GERENCIAL INT, DS_CONTA_GERENCIAL VARCHAR(60), CD_CENTRO_CUSTO INT, " &
            "DS_CENTRO_CUSTO VARCHAR(60), CD_CONTA_CTB INT, CD_EMPRESA INT, X_ATIVO INT); " &
            "INSERT INTO SEL_CONTABIL_PLANO_CONTAS_GERENCIAL VALUES (7, 'MANUTENCAO', 3, 'OFICINA', 11, 1, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frmProjecaoCustosReceitas)()
                    Dim Campo = Achar(Of TextBox)(Tela, "txtContaGerencial")
                    Segurou = Tela_Teste.Sair_Do_Campo(Campo, "99")
                    Erro = Tela_Teste.Erros_Principal().GetError(Campo)
                End Using
            End Sub)
        Assert.True(Segurou)
        Assert.Equal("Nenhum Registro com este Código.", Erro)
    End Sub

    ''' <summary>
    ''' Cost entry 4 of contract 30 was created by user 1 (ANA) and last updated by user 2 (BETO): loading it shows ANA as
    ''' its creator and BETO as the user who updated it.
    ''' </summary>
    <Fact>
    Public Sub Custo_carregado_mostra_o_usuario_que_o_atualizou()
        Dim Criou As String = Nothing, Atualizou As String = Nothing
        Tela_Teste.Na_Filial("projecao_usuario_atualizacao",
            "CREATE TABLE TBL_CONTRATOS_GESTAO_CUSTOS (CD_ID INT, CD_ITEM INT, CD_CONTRATO INT, CD_EMPRESA INT, CD_CENTRO_CUSTO INT, CD_CONTA_GERENCIAL INT, " &
            "CD_VEICULO INT, VL_PERCENTUAL NUMERIC(12,2), VL_CUSTO NUMERIC(12,2), CD_OBRA INT, CD_ENTIDADE INT, DS_COMPLEMENTO VARCHAR(60), " &
            "CD_USUARIO INT, CD_USUARIOAT INT, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP); " &
            "INSERT INTO TBL_CONTRATOS_GESTAO_CUSTOS VALUES (4, 1, 30, 1, NULL, NULL, NULL, 100, 50, NULL, NULL, NULL, 1, 2, NULL, NULL); " &
            "CREATE TABLE TBL_USUARIOS (CD_CODUSUARIO INT, DS_LOGIN VARCHAR(20)); INSERT INTO TBL_USUARIOS VALUES (1, 'ANA'), (2, 'BETO'); " &
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(60)); CREATE TABLE TBL_ENTIDADES_VEICULOS (CD_VEICULO INT, DS_VEICULO VARCHAR(60)); " &
            "CREATE TABLE TBL_OBRAS (CD_OBRA INT, DS_OBRA VARCHAR(60)); CREATE TABLE TBL_CUSTOS_CENTRO_CUSTOS (CD_CENTRO_CUSTO INT, CD_EMPRESA INT, DS_CENTRO_CUSTO VARCHAR(60)); " &
            "CREATE TABLE TBL_CONTABIL_PLANO_CONTAS_GERENCIAL (CD_CONTA_GERENCIAL INT, CD_EMPRESA INT, DS_CONTA_GERENCIAL VARCHAR(60))",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frmProjecaoCustosReceitas)()
                    Tela_Teste.Definir(Tela, "TbDesdobramento", New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco})
                    Tela_Teste.Definir(Tela, "CodigoItem", 4)
                    Variaveis.Codigo_Pesquisado = 30
                    Tela_Teste.Chamar(Tela, "Localizar")
                    Criou = CType(GetType(frmProjecaoCustosReceitas).GetProperty("lblUsuario", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ToolStripStatusLabel).Text
                    Atualizou = CType(GetType(frmProjecaoCustosReceitas).GetProperty("lblUsuarioAt", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ToolStripStatusLabel).Text
                End Using
            End Sub)
        Assert.Equal("ANA", Criou)
        Assert.Equal("BETO", Atualizou)
    End Sub

End Class
