Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The overhead costs of a produced product (frm_Produto_Produzido_Custos_Agregados) as a user loads and deletes them:
''' production order 3 stands open in frm_Ordem_Producao and its product 7 has costs saved. Against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). The screen is not
''' shown, so its error reports stay silent; each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Produto_Produzido_Custos_Agregados_Tests

    ''' <summary>
    ''' Costs 10 (row 5) and 11 (row 6) of product 7 are saved. The user double-clicks cost 10, which loads it, then
    ''' clicks the row of cost 11 in the grid, edits and deletes: the cost loaded and named in the confirmation, 10, is
    ''' deleted, and cost 11 stays.
    ''' </summary>
    <Fact>
    Public Sub Exclusao_apaga_o_custo_carregado_e_nao_a_linha_corrente_da_grade()
        Dim Gravados As String() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("custos_excluir",
            "CREATE TABLE SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (CD_ENTRADA INT, CD_ITEM INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), NR_QUANTIDADE_PRODUZIDA NUMERIC(12,2), VL_TOTAL_CUSTO_CONSUMO NUMERIC(15,2)); " &
            "INSERT INTO SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO VALUES (3, 1, 7, 'MESA', 20, 1000); " &
            "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, DS_MATERIAL VARCHAR(40)); INSERT INTO TBL_MATERIAIS VALUES (7, 'MESA'), (50, 'ENERGIA'), (51, 'ALUGUEL'); " &
            "CREATE TABLE TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO (CD_CUSTO INT, DS_CUSTO VARCHAR(40)); INSERT INTO TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO VALUES (1, 'ENERGIA'), (2, 'ALUGUEL'); " &
            "CREATE TABLE TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM (CD_CUSTO_ITEM INT, CD_CUSTO INT, CD_MATERIAL INT); " &
            "INSERT INTO TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM VALUES (10, 1, 50), (11, 2, 51); " &
            "CREATE TABLE TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS (CD_ID INT, CD_ORDEM_PRODUCAO INT, CD_PRODUTO_PRODUZIDO INT, CD_CUSTO_AGREGADO INT, PR_CUSTO NUMERIC(9,2), VL_CUSTO NUMERIC(15,2)); " &
            "INSERT INTO TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS VALUES (5, 3, 7, 10, 4, 40), (6, 3, 7, 11, 6, 60)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Dim Forms = Tela_Teste.Formularios()
                Dim Ordem_Aberta = Forms.GetType().GetField("m_frm_Ordem_Producao", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                Using Ordem = Tela_Teste.Desenhada(Of frm_Ordem_Producao)(), Tela As New frm_Produto_Produzido_Custos_Agregados
                    Try
                        Ordem_Aberta.SetValue(Forms, Ordem)
                        Achar(Of Label)(Ordem, "lbl_Cod").Text = "3"
                        Achar(Of TextBox)(Ordem, "ed_Status").Text = "1"
                        Tela.CreateControl()
                        GetType(frm_Produto_Produzido_Custos_Agregados).GetField("TbPermissoes", BindingFlags.Instance Or BindingFlags.NonPublic).
                            SetValue(Tela, ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_EXCLUIR, TRUE AS X_ALTERAR"))
                        For Each Passo In {"Carrega_Dados_Cabecalho", "Carrega_Grid_Itens_Produzido", "Carrega_Grid_Itens", "Novo"}
                            Chamar(Tela, Passo)
                        Next
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Detalhamento")
                        Grade.CurrentCell = Grade.Rows(0).Cells("CD_ITEM")
                        Levantar(Grade, "OnDoubleClick", EventArgs.Empty)
                        Grade.CurrentCell = Grade.Rows(1).Cells("CD_ITEM")
                        Chamar(Tela, "Alterar")
                        Chamar(Tela, "Excluir")
                    Finally
                        Ordem_Aberta.SetValue(Forms, Nothing)
                    End Try
                End Using
                Gravados = Tela_Teste.Linhas("SELECT CD_ID || ' ' || CD_CUSTO_AGREGADO FROM TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS ORDER BY CD_ID")
            End Sub)
        Assert.Equal({"Confirma Exclusão do Item referente ao Custo Agregado: ENERGIA - MESA?"}, Mensagens)
        Assert.Equal({"6 11"}, Gravados)
    End Sub

    Private Shared Sub Chamar(Tela As frm_Produto_Produzido_Custos_Agregados, Metodo As String)
        GetType(frm_Produto_Produzido_Custos_Agregados).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

End Class
