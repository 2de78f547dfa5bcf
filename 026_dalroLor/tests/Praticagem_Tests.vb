Imports System.Reflection
Imports dalroLor

''' <summary>
''' Pilotage screens (maneuvers of a service order, boat maintenance orders) as a user drives them, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated). The screens are built
''' as their designer builds them; each message box is read and closed.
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

End Class
