Imports System.Reflection
Imports dalroLor

''' <summary>
''' The warehouse transfer search (frm_PesqMateriais_Almoxarifado_Transferencias) and its items grid, against a schema of
''' this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box
''' is answered by closing it.
''' </summary>
Public Class PesqMateriais_Almoxarifado_Transferencias_Tests

    ''' <summary>
    ''' Transfer 1 moves 5 of product 7. A search by code 1 lists it with its item; a following search by code 2 finds
    ''' no transfer, and the items grid no longer shows transfer 1's item.
    ''' </summary>
    <Fact>
    Public Sub Pesquisa_sem_transferencias_esvazia_a_grade_de_itens()
        Dim Itens_Antes As Integer = -1, Itens_Depois As Integer = -1
        Dim Mensagens = Tela_Teste.Na_Filial("transferencias_1",
            "CREATE TABLE SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS (CD_TRANSFERENCIA INT, CD_FILIAL INT, CD_EMPRESA INT, CD_STATUS INT, DS_STATUS VARCHAR(30), " &
            "DS_OBS VARCHAR(100), DT_TRANSFERENCIA TIMESTAMP); " &
            "INSERT INTO SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS VALUES (1, 1, 1, 1, 'ABERTA', NULL, '2026-12-01'); " &
            "CREATE TABLE SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS (CD_ID INT, CD_TRANSFERENCIA INT, CD_ITEM INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), " &
            "CD_ALMOXARIFADO_SAIDA INT, DS_ALMOXARIFADO_SAIDA VARCHAR(30), CD_ALMOXARIFADO_ENTRADA INT, DS_ALMOXARIFADO_ENTRADA VARCHAR(30), NR_QUANTIDADE NUMERIC(12,2)); " &
            "INSERT INTO SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS VALUES (1, 1, 1, 7, 'PARAFUSO', 1, 'LOJA', 2, 'DEPOSITO', 5)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frm_PesqMateriais_Almoxarifado_Transferencias
                    Tela.CreateControl()
                    Dim Pesquisar = GetType(frm_PesqMateriais_Almoxarifado_Transferencias).GetMethod("Pesquisar", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Dim Texto = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Texto")
                    Dim Itens = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Pesquisa_Itens")
                    ' Field 0 is the transfer code.
                    Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Campos").SelectedIndex = 0
                    Texto.Text = "1"
                    Pesquisar.Invoke(Tela, Nothing)
                    Itens_Antes = Itens.RowCount
                    Texto.Text = "2"
                    Pesquisar.Invoke(Tela, Nothing)
                    Itens_Depois = Itens.RowCount
                End Using
            End Sub)
        Assert.Equal(1, Itens_Antes)
        Assert.Equal(0, Itens_Depois)
        Assert.Contains(Mensagens, Function(m) m.Contains("Nenhum Registro Localizado"))
    End Sub

End Class
