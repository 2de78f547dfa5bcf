Imports System.Reflection
Imports dalroLor

''' <summary>
''' The load assembly search (frm_Montagem_Cargas) and the state goals screen (frm_Metas_Estados), as a user drives
''' them, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO.,
''' WITH (NOLOCK)). The screens are not shown, so their error reports stay silent.
''' </summary>
Public Class Montagem_Cargas_Tests

    Private Const Esquema As String = "montagem_cargas_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Sub Com_Banco(Tabelas As String, Acao As Action)
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Tela_Teste.Em_Esquema(Esquema, "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        If Tabelas <> "" Then ConexaoBd.CnBanco.Execute(Tabelas)
                        Acao()
                    End Sub)
            End Sub)
    End Sub

    Private Shared Sub Chamar(Tela As Form, Metodo As String)
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    Private Shared Function Campo(Tela As Form, Nome As String) As Object
        Return Tela.GetType().GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela)
    End Function

    ''' <summary>
    ''' Load 5 with one invoice. The user types only the end date of a date range, leaving its start empty, and
    ''' searches: load 5 is listed, the range left unused.
    ''' </summary>
    <Theory>
    <InlineData("txt_DtFim")>
    <InlineData("txt_DtEmissao_Final")>
    <InlineData("txtDtCarregamentoFinal")>
    Public Sub Pesquisa_com_so_a_data_final_lista_as_cargas(Data_Final As String)
        Dim Itens = "(CD_CARGA INT, VL_TOTAL NUMERIC, NR_DOCUMENTO INT, CD_CLIENTE INT, DT_EMISSAO_NF TIMESTAMP, DT_CARREGAMENTO TIMESTAMP, CD_STATUS_ORDEM_SERVICO INT)"
        Dim Listadas As Integer = -1
        Com_Banco("CREATE TABLE SEL_CARGAS_NF_FATURAMENTO " & Itens & "; INSERT INTO SEL_CARGAS_NF_FATURAMENTO (CD_CARGA, NR_DOCUMENTO) VALUES (5, 100); " &
                  "CREATE TABLE SEL_CARGAS_NF_EMITIDAS " & Itens & "; CREATE TABLE SEL_CARGAS_PEDIDOS " & Itens & "; " &
                  "CREATE TABLE SEL_CARGAS (CD_CARGA INT, CD_ROTA INT, DS_ROTA VARCHAR(50), DT_EMISSAO TIMESTAMP, DS_STATUS VARCHAR(50), CD_VEICULO INT, " &
                  "CD_RESPONSAVEL INT, DS_VEICULO VARCHAR(50), DS_RESPONSAVEL VARCHAR(50), CD_AJUDANTE_UM INT, CD_AJUDANTE_DOIS INT, CD_AJUDANTE_TRES INT, " &
                  "CD_CONFERENTE INT, DS_AJUDANTE_UM VARCHAR(50), DS_AJUDANTE_DOIS VARCHAR(50), DS_AJUDANTE_TRES VARCHAR(50), DS_CONFERENTE VARCHAR(50), " &
                  "CD_STATUS INT, VL_CARGA NUMERIC, DT_CARREGAMENTO TIMESTAMP, CD_STATUS_ORDEM_SERVICO INT, DS_OBS VARCHAR(50)); " &
                  "INSERT INTO SEL_CARGAS (CD_CARGA, CD_ROTA, CD_STATUS) VALUES (5, 1, 1)",
            Sub()
                Using Tela As New frm_Montagem_Cargas
                    Dim Criada = Tela.Handle
                    Achar(Of TextBox)(Tela, "txt_VlInicial").Text = "0"
                    Achar(Of TextBox)(Tela, "txt_VlFinal").Text = "0"
                    Achar(Of TextBox)(Tela, Data_Final).Text = "05/03/2026"
                    Chamar(Tela, "Pesquisar")
                    Listadas = Achar(Of DataGridView)(Tela, "dgv_Pesquisa").RowCount
                End Using
            End Sub)
        Assert.Equal(1, Listadas)
    End Sub

    ''' <summary>
    ''' A goal of 100 in January; the user types 500 over it in the grid and presses Cancel: the goal holds 100
    ''' again, so no later save writes the 500.
    ''' </summary>
    <Fact>
    Public Sub Cancelar_desfaz_os_valores_editados_na_grade_de_metas()
        Dim Janeiro As Object = Nothing
        Com_Banco("",
            Sub()
                Using Tela As New frm_Metas_Estados
                    Dim Direitos As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_EXCLUIR, TRUE AS X_ALTERAR")
                    GetType(frm_Metas_Estados).GetField("TbPermissoes", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, Direitos)
                    Dim Metas = CType(Campo(Tela, "Ds_Pesquisa"), DataSet)
                    Dim Fonte = CType(Campo(Tela, "Bs_Pesquisa"), BindingSource)
                    Dim Tabela = Metas.Tables.Add("TBL_METAS_ESTADOS")
                    Tabela.Columns.Add("CD_META", GetType(Integer))
                    Tabela.Columns.Add("CD_ESTADO", GetType(Integer))
                    Tabela.Columns.Add("VL_JANEIRO", GetType(Decimal))
                    Tabela.Rows.Add(1, 7, 100D)
                    Metas.AcceptChanges()
                    Fonte.DataSource = Metas
                    Fonte.DataMember = "TBL_METAS_ESTADOS"
                    Dim Criada = Tela.Handle
                    CType(Fonte.Current, DataRowView)("VL_JANEIRO") = 500D
                    Fonte.EndEdit()
                    Chamar(Tela, "Cancelar")
                    Janeiro = Tabela.Rows(0)("VL_JANEIRO")
                End Using
            End Sub)
        Assert.Equal(100D, Janeiro)
    End Sub

    ''' <summary>
    ''' Loads 5 and 7 listed, only 7 selected: the print key's report (mode 0) is filtered on load 7, whose notes and items
    ''' were copied, not on every load.
    ''' </summary>
    <Fact>
    Public Sub Tecla_de_impressao_filtra_so_as_cargas_selecionadas()
        Dim Notas = "CD_LANCAMENTO, CD_CARGA, CD_USUARIO, NR_SEQUENCIA, CD_ORIGEM, CD_VEICULO, CD_CLIENTE, CD_RESPONSAVEL, CD_CARTEIRA, CD_STATUS, " &
            "CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, " &
            "NR_FAX_CLIENTE, NR_CELULAR_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, " &
            "VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_ORIGEM, DS_CLIENTE, " &
            "DS_VEICULO, DS_RESPONSAVEL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_CIDADE_CLIENTE, " &
            "DS_UF_CLIENTE, DS_FORMA_PAGAMENTO, DS_VENDEDOR, DS_STATUS, DS_CARTEIRA"
        Dim Itens = "CD_LANCAMENTO, CD_CARGA, CD_USUARIO, CD_CLIENTE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_IDENTIFICACAO, DS_TIPO_EMBALAGEM, " &
            "DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, " &
            "VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_UNITARIO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, " &
            "CD_ORIGEM, DS_ORIGEM, DS_CLIENTE"
        Dim Formula As String = Nothing
        Com_Banco(Tela_Teste.Tabela_Relatorio("TMP_CARGAS_NOTAS_FISCAIS", Notas) & Tela_Teste.Tabela_Relatorio("TMP_CARGAS_NOTAS_FISCAIS_ITENS", Itens) &
                  String.Concat({"NF_FATURAMENTO", "NF_EMITIDAS", "PEDIDOS"}.Select(Function(Origem) "CREATE TABLE SEL_CARGAS_" & Origem &
                      " (LIKE TMP_CARGAS_NOTAS_FISCAIS); CREATE TABLE SEL_CARGAS_" & Origem & "_ITENS (LIKE TMP_CARGAS_NOTAS_FISCAIS_ITENS); ")),
            Sub()
                Variaveis.Ds_Formula_Relatorio = ""
                Using Tela = Tela_Teste.Desenhada(Of frm_Montagem_Cargas)()
                    Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                    Grade.Rows.Add(2)
                    Grade.Rows(0).Cells("CD_CARGA").Value = 5
                    Grade.Rows(1).Cells("CD_CARGA").Value = 7
                    Grade.Rows(0).Selected = False
                    Grade.Rows(1).Selected = True
                    Tela_Teste.Chamar(Tela, "Relatorio", 0L)
                End Using
                Formula = Variaveis.Ds_Formula_Relatorio
            End Sub)
        Assert.Equal("{SEL_CARGAS.CD_CARGA} = 7", Formula)
    End Sub

End Class
