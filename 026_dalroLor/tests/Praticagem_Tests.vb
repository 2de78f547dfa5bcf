Imports System.Reflection
Imports dalroLor

''' <summary>
''' Pilotage screens (maneuvers of a service order and their import into the invoice, boat maintenance orders) as a
''' user drives them, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated).
''' The screens are built as their designer builds them; each message box is read and closed.
''' </summary>
Public Class Praticagem_Tests

    ''' <summary>
    ''' A user with no include, delete or alter right opens a boat maintenance order: the screen sets its buttons for
    ''' viewing (as its constructor does) and stays read-only, with Save, Edit and Cancel off.
    ''' </summary>
    <Fact>
    Public Sub Manutencao_ordem_servico_sem_direitos_abre_somente_leitura()
        Dim Salvar As Boolean = True, Editar As Boolean = True, Cancelar As Boolean = True, Quantidade As Boolean = True
        Tela_Teste.Na_Filial("manutencao_ordem", "CREATE TABLE SEM_TABELA (CD INT)", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frmPraticagemManutencaoOrdemServico)()
                    Definir(Tela, "_tbPermissoes", ConexaoBd.CnBanco.Execute("SELECT FALSE AS X_INCLUIR, FALSE AS X_EXCLUIR, FALSE AS X_ALTERAR"))
                    Chamar(Tela, "ControlarBotoes", CByte(3))
                    Dim Barra = Achar(Of ToolStrip)(Tela, "bar_Menu")
                    Salvar = Barra.Items.Find("btnSalvar", True)(0).Enabled
                    Editar = Barra.Items.Find("btnEditar", True)(0).Enabled
                    Cancelar = Barra.Items.Find("btnCancelar", True)(0).Enabled
                    Quantidade = Achar(Of TextBox)(Tela, "txtQuantidade").Enabled
                End Using
            End Sub)
        Assert.False(Salvar)
        Assert.False(Editar)
        Assert.False(Cancelar)
        Assert.False(Quantidade)
    End Sub

    ''' <summary>
    ''' Order 10 has two maneuvers and only maneuver 1 has a pilot: closing the maneuvers screen is refused with the
    ''' message that a service has no pilot.
    ''' </summary>
    <Fact>
    Public Sub Manobra_sem_pratico_impede_fechar_ordem_com_outra_manobra_com_pratico()
        Dim Valida As Boolean = True
        Dim Mensagens = Tela_Teste.Na_Filial("manobras_pratico",
            "CREATE TABLE TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS (CD_ORDEM INT, CD_ITEM INT); " &
            "INSERT INTO TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS VALUES (10, 1), (10, 2); " &
            "CREATE TABLE TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO (CD_ORDEM INT, CD_ITEM_ORDEM INT, CD_ITEM INT, CD_PRATICAGEM_PRATICO INT); " &
            "INSERT INTO TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO VALUES (10, 1, 1, 5)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frmOrdemServicoPraticagemManobras)()
                    Valida = CBool(Tela.GetType().GetMethod("ValidarObrigatoriedadePratico").Invoke(Tela, {1, 10}))
                End Using
            End Sub)
        Assert.False(Valida)
        Assert.Contains(Mensagens, Function(m) m IsNot Nothing AndAlso m.Contains("Existem serviços sem práticos!"))
    End Sub

    ''' <summary>
    ''' Order 10 has one maneuver (item 1) and its last service is item 2: importing it into the invoice stages the maneuver
    ''' as item 3 and reports success.
    ''' </summary>
    <Fact>
    Public Sub Importar_manobras_para_a_nota_informa_o_sucesso()
        Dim Importou As Object = Nothing
        Dim Itens As String() = Nothing
        Tela_Teste.Na_Filial("manobras_nota",
            "CREATE TABLE SEL_ORDEM_SERVICO_SERVICOS (CD_ORDEM INT, CD_ITEM INT); INSERT INTO SEL_ORDEM_SERVICO_SERVICOS VALUES (10, 2); " &
            "CREATE TABLE TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS (CD_ORDEM INT, CD_ITEM INT, CD_MATERIAL INT, CD_PRATICAGEM_NAVIO INT, DT_INICIO TIMESTAMP, " &
            "HR_INICIO VARCHAR(5), NR_QUANTIDADE INT, VL_TOTAL NUMERIC(12,2), VL_DESCONTO NUMERIC(12,2), PR_DESCONTO NUMERIC(6,2)); " &
            "INSERT INTO TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS VALUES (10, 1, 7, 4, NULL, NULL, 1, 500, 0, 0); " &
            "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), CD_UNIDADE INT); INSERT INTO TBL_MATERIAIS VALUES (7, 'MANOBRA', 1); " &
            "CREATE TABLE TBL_MATERIAIS_UNIDADE (CD_UNIDADE INT, DS_ABREVIATURA VARCHAR(6)); INSERT INTO TBL_MATERIAIS_UNIDADE VALUES (1, 'UN'); " &
            "CREATE TABLE TBL_PRATICAGEM_NAVIO (CD_PRATICAGEM_NAVIO INT, DS_PRATICAGEM_NAVIO VARCHAR(40), VL_GRT NUMERIC(12,2), CD_PRATICAGEM_BANDEIRA INT); " &
            "INSERT INTO TBL_PRATICAGEM_NAVIO VALUES (4, 'AURORA', 900, 2); " &
            "CREATE TABLE TBL_PRATICAGEM_BANDEIRA (CD_PRATICAGEM_BANDEIRA INT, DS_PRATICAGEM_BANDEIRA VARCHAR(40)); INSERT INTO TBL_PRATICAGEM_BANDEIRA VALUES (2, 'BRASIL'); " &
            "CREATE TABLE TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO (CD_ORDEM INT, CD_ITEM_ORDEM INT, CD_PRATICAGEM_PRATICO INT, PR_PARTICIPACAO NUMERIC(6,2)); " &
            "CREATE TABLE TBL_PRATICAGEM_PRATICO (CD_PRATICAGEM_PRATICO INT, X_FATURAMENTO INT); " &
            "CREATE TABLE TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO INT, CD_IMPORTACAO INT, CD_ITEM INT, CD_MATERIAL INT, CD_USUARIO INT, CD_VENDEDOR INT, " &
            "NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), PR_COMISSAO NUMERIC(6,2), AL_ISS NUMERIC(6,2), PR_DESCONTO NUMERIC(6,2), " &
            "VL_DESCONTO NUMERIC(12,2), DS_MATERIAL VARCHAR(40), DS_UNIDADE VARCHAR(6), X_SERVICO INT, DS_OBS VARCHAR(300), VL_UNITARIO_MOEDA NUMERIC(12,2), " &
            "VL_TOTAL_MOEDA NUMERIC(12,2), CD_OBRA INT)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Importou = FuncoesPraticagem.ImportarOrdemServicoManobraParaNota("10", "")
                Itens = Tela_Teste.Linhas("SELECT CD_ITEM || ':' || CD_MATERIAL FROM TMP_IMPORTAR_LANCAMENTOS")
            End Sub)
        Assert.Equal({"3:7"}, Itens)
        Assert.Equal(True, Importou)
    End Sub

End Class
