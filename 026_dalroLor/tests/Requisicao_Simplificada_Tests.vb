Imports System.ComponentModel
Imports dalroLor

''' <summary>
''' The simplified requisition screen (frm_Requisicao_Simplificada), against a schema of this test in the PostgreSQL
''' test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is answered by closing it.
''' </summary>
Public Class Requisicao_Simplificada_Tests

    Private Const Esquema As String = "requisicao_simplificada"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto, Acao)
    End Function

    ''' <summary>
    ''' Requisition 7 has a material line of 100,00 with a discount of 10,00 (10%) and a service line of 50,00. The item
    ''' grid is loaded: the material line shows its discount of 10,00 and 10%, and a net total of 90,00.
    ''' </summary>
    <Fact>
    Public Sub Grade_mostra_o_desconto_da_linha_de_material()
        Dim Desconto As Object = Nothing, Percentual As Object = Nothing, Liquido As Object = Nothing
        Com_Banco("CREATE TABLE SEL_REQUISICAO_ITENS (CD_ID INT, CD_ITEM INT, CD_REQUISICAO INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), " &
                  "NR_QUANTIDADE NUMERIC(15,4), VL_UNITARIO NUMERIC(15,4), VL_DESCONTO NUMERIC(15,2), PR_DESCONTO NUMERIC(15,2), VL_TOTAL NUMERIC(15,2)); " &
                  "INSERT INTO SEL_REQUISICAO_ITENS VALUES (31, 1, 7, 500, 'PARAFUSO', 10, 10, 10, 10, 100); " &
                  "CREATE TABLE SEL_REQUISICAO_SERVICOS (CD_ID INT, CD_ITEM INT, CD_REQUISICAO INT, CD_SERVICO INT, DS_SERVICO VARCHAR(40), " &
                  "NR_QUANTIDADE NUMERIC(15,4), VL_UNITARIO NUMERIC(15,4), VL_TOTAL NUMERIC(15,2)); " &
                  "INSERT INTO SEL_REQUISICAO_SERVICOS VALUES (41, 2, 7, 900, 'MONTAGEM', 1, 50, 50)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Requisicao_Simplificada)()
                    Tela_Teste.Definir(Tela, "Ds_Pesquisa_Item", New DataSet)
                    Tela_Teste.Definir(Tela, "Bs_Pesquisa_Item", New BindingSource)
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "7"
                    Tela_Teste.Chamar(Tela, "Carrega_Grid_Itens")
                    Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Detalhamento")
                    Dim Material = Grade.Rows.Cast(Of DataGridViewRow)().First(Function(Linha) CInt(Linha.Cells("CD_MATERIAL").Value) = 500)
                    Desconto = Material.Cells("VL_DESCONTO").Value
                    Percentual = Material.Cells("PR_DESCONTO").Value
                    Liquido = Material.Cells("VL_TOTAL_LIQUIDO").Value
                End Using
            End Sub)
        Assert.Equal(10D, CDec(Desconto))
        Assert.Equal(10D, CDec(Percentual))
        Assert.Equal(90D, CDec(Liquido))
    End Sub

    ''' <summary>
    ''' An item of quantity 1 at a unit price of 0,00 (item total 0,00): leaving the discount value field with 0,00 gives
    ''' a discount percentage of 0, not NaN.
    ''' </summary>
    <Fact>
    Public Sub Desconto_zero_sobre_total_zero_da_percentual_zero()
        Dim Percentual As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Variaveis.txt_DescCampo = ""
                Using Tela = Tela_Teste.Desenhada(Of frm_Requisicao_Simplificada)()
                    Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "0"
                    Achar(Of TextBox)(Tela, "ed_VlTotal_Item").Text = "0"
                    Achar(Of TextBox)(Tela, "txt_VlDesconto_Item").Text = "0"
                    Achar(Of TextBox)(Tela, "txt_PrDesconto_Item").Text = "0"
                    Tela_Teste.Chamar(Tela, "txt_VlDesconto_Validating", Tela, New CancelEventArgs)
                    Percentual = Achar(Of TextBox)(Tela, "txt_PrDesconto_Item").Text
                End Using
            End Sub)
        Assert.Equal(0.0, CDbl(Percentual))
    End Sub

    ''' <summary>
    ''' A user with every right, whose settings let him change the wallet and the payment method, edits a requisition
    ''' and then has it shown read-only (after saving, locating or cancelling): while editing, the wallet and payment
    ''' method fields and their search buttons are enabled; read-only, they are disabled like the rest of the form.
    ''' </summary>
    <Fact>
    Public Sub Carteira_e_forma_de_pagamento_ficam_so_leitura_fora_da_edicao()
        Dim Na_Edicao As New List(Of Boolean), Na_Leitura As New List(Of Boolean)
        Com_Banco("CREATE TABLE TBL_CONFIGURACOES_CAMPOS (DS_FORM_PESQUISA VARCHAR(60), DS_TIPO_CAMPO VARCHAR(20), DS_CAMPO_TEXT VARCHAR(100), " &
                  "DS_TAG_CAMPO VARCHAR(60), X_ENABLE BOOLEAN, CD_EMPRESA INT)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Requisicao_Simplificada)()
                    Tela_Teste.Definir(Tela, "TbPermissoes", ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_EXCLUIR, TRUE AS X_ALTERAR"))
                    Tela_Teste.Definir(Tela, "X_Permitir_Alterar_Carteira_Requisicao", True)
                    Tela_Teste.Definir(Tela, "X_Permitir_Alterar_Forma_Pgto_Requisicao", True)
                    Tela_Teste.Definir(Tela, "Vetor_Dados_Anterior", New String(0) {})
                    Dim Campos As Control() = {Achar(Of Control)(Tela, "txt_Carteira"), Achar(Of Control)(Tela, "btn_Carteira"),
                                               Achar(Of Control)(Tela, "txt_FrPagto"), Achar(Of Control)(Tela, "btn_FrPagto")}
                    Tela_Teste.Chamar(Tela, "Controla_Botoes", CByte(3))
                    Na_Edicao.AddRange(Campos.Select(Function(Campo) Campo.Enabled))
                    Tela_Teste.Chamar(Tela, "Controla_Botoes", CByte(4))
                    Na_Leitura.AddRange(Campos.Select(Function(Campo) Campo.Enabled))
                End Using
            End Sub)
        Assert.Equal({True, True, True, True}, Na_Edicao)
        Assert.Equal({False, False, False, False}, Na_Leitura)
    End Sub

    ''' <summary>
    ''' The requisition showed customer 20's salesperson 5 ("VENDEDOR ANTIGO"). Customer 30, who has no salesperson, is
    ''' typed, and the screen has no default salesperson: the salesperson code and its name are both cleared.
    ''' </summary>
    <Fact>
    Public Sub Cliente_sem_vendedor_limpa_o_nome_do_vendedor()
        Dim Codigo As String = Nothing, Nome As String = Nothing
        Com_Banco("CREATE TABLE SEL_CLIENTES (CD_ENTIDADE INT, CD_VENDEDOR INT, CD_CARTEIRA INT, DS_CARTEIRA VARCHAR(40), " &
                  "CD_FORMA_PAGAMENTO INT, DS_FORMA_PAGAMENTO VARCHAR(40), DS_OBS VARCHAR(100)); " &
                  "INSERT INTO SEL_CLIENTES VALUES (30, NULL, NULL, NULL, NULL, NULL, NULL); " &
                  "CREATE TABLE SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS (CD_ENTIDADE INT, CD_ITEM INT, CD_FORMA_PAGAMENTO INT, " &
                  "DS_FORMA_PAGAMENTO VARCHAR(40), X_VENDEDOR INT)",
            Sub()
                Variaveis.Codigo_Usuario_Vendedor = 0
                Using Tela = Tela_Teste.Desenhada(Of frm_Requisicao_Simplificada)()
                    Achar(Of TextBox)(Tela, "txt_Vendedor").Text = "5"
                    Achar(Of Label)(Tela, "lbl_Vendedor").Text = "VENDEDOR ANTIGO"
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "30"
                    Tela_Teste.Chamar(Tela, "Get_Dados_Padrao_Cliente")
                    Codigo = Achar(Of TextBox)(Tela, "txt_Vendedor").Text
                    Nome = Achar(Of Label)(Tela, "lbl_Vendedor").Text
                End Using
            End Sub)
        Assert.Equal("", Codigo)
        Assert.Equal("", Nome)
    End Sub

End Class
