Imports System.Reflection
Imports dalroLor

''' <summary>
''' The company's accounting export configuration screen (frm_Empresa_Configuracao_Exportacao_CTB) as its designer
''' builds it, with the main window built on a schema of this test in the PostgreSQL test database (SQL Server's
''' dialect translated). Each message box is read and closed.
''' </summary>
Public Class Empresa_Configuracao_Exportacao_CTB_Tests

    Private Const Colunas As String =
        "CD_ID SERIAL, CD_EMPRESA INT, DS_SUBGRUPO_NAO_MOSTRAR_INVENTARIO, CD_MOVIMENTO_APRESENTACAO_INVENTARIO, " &
        "NR_EXPORTACAO_SERVICOS_DETALHAMENTO_ICMS, NR_EXPORTAR_NFSE_VALOR_TOTAL, X_CONTABILIZAR_DESCONTO_FINANCEIRO_NF_FATURAMENTO, " &
        "X_DISTRIBUIR_CENTRO_CUSTO_PLANO_CONTAS_GERENCIAL, X_EXPORTAR_VALOR_BRUTO_RECEITA_PIS_COFINS_ECF, " &
        "X_INTEGRAR_DESDOBRAMENTO_CUSTO_CONFORME_VL_LANCAMENTO_CONTABIL, X_INTEGRAR_PRODUTO_REFERENCIA, X_REGISTRO_A, X_REGISTRO_B, " &
        "X_REGISTRO_C, X_REGISTRO_D, X_REGISTRO_E, X_REGISTRO_F, X_REGISTRO_G, X_REGISTRO_H, X_REGISTRO_J, X_REGISTRO_K, X_REGISTRO_M, " &
        "X_REGISTRO_O, X_REGISTRO_R, X_VALIDAR_PERIODO_TRIBUTARIO, X_WEBSERVICE_ATUALIZA_CLIENTE, X_WEBSERVICE_ATUALIZA_FORNECEDOR, " &
        "X_WEBSERVICE_ATUALIZA_PRODUTO_ENTRADA, X_WEBSERVICE_ATUALIZA_PRODUTO_SAIDA, X_WEBSERVICE_CONTA_CONTABIL_DETALHAMENTO, " &
        "X_WEBSERVICE_DOCUMENTO_NFSE, X_WEBSERVICE_ENTRADA_CENTRO_CUSTO, X_WEBSERVICE_ENTRADA_COBRANCA, X_WEBSERVICE_ENTRADA_DESCONTA_FUNRURAL, " &
        "X_WEBSERVICE_ENTRADA_EXTENSAO_CFOP, X_WEBSERVICE_ENTRADA_ITENS, X_WEBSERVICE_ENTRADA_PESSOA, X_WEBSERVICE_ENTRADA_PIS_COFINS, " &
        "X_WEBSERVICE_ENTRADA_PRODUTO, X_WEBSERVICE_ENTRADA_PRODUTO_REFERENCIA, X_WEBSERVICE_ENTRADA_ST, X_WEBSERVICE_SAIDA_CENTRO_CUSTO, " &
        "X_WEBSERVICE_SAIDA_COBRANCA, X_WEBSERVICE_SAIDA_COMBUSTIVEL, X_WEBSERVICE_SAIDA_EMITENTE, X_WEBSERVICE_SAIDA_EXTENSAO_CFOP, " &
        "X_WEBSERVICE_SAIDA_ITENS, X_WEBSERVICE_SAIDA_PESSOA, X_WEBSERVICE_SAIDA_PIS_COFINS, X_WEBSERVICE_SAIDA_PRODUTO, " &
        "X_WEBSERVICE_SAIDA_PRODUTO_REFERENCIA, X_WEBSERVICE_SAIDA_RETIDO, X_WEBSERVICE_SAIDA_ST"

    ''' <summary>
    ''' Company 1 has its configuration saved with register A exported ("Sim"). The user edits it and cancels: the
    ''' saved configuration is shown again, register A still "Sim", and the screen is back in view mode, not cleared
    ''' into a new entry that a save would write over the saved row.
    ''' </summary>
    <Fact>
    Public Sub Cancelar_edicao_mostra_de_novo_a_configuracao_gravada()
        Dim Registro_A As Integer = -1
        Dim Editar As Boolean = False
        Dim Colunas_Opcoes = Colunas.Split(","c).Select(Function(c) c.Trim()).Where(Function(c) c.StartsWith("X_") OrElse c.StartsWith("NR_") OrElse c.StartsWith("CD_MOVIMENTO")).ToArray()
        Tela_Teste.Na_Filial("exportacao_ctb_cancelar",
            Tela_Teste.Tabela_Relatorio("TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB", Colunas) &
            "INSERT INTO TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB (CD_EMPRESA, " & String.Join(", ", Colunas_Opcoes) & ") VALUES (1, " &
            String.Join(", ", Colunas_Opcoes.Select(Function(c) If(c = "X_REGISTRO_A", "1", "0"))) & ")",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Empresa_Configuracao_Exportacao_CTB)()
                    Tela_Teste.Definir(Tela, "TbConfiguracaoExportacao", New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient})
                    Tela_Teste.Chamar(Tela, "Localizar")
                    Tela_Teste.Chamar(Tela, "Alterar")
                    Tela_Teste.Chamar(Tela, "Cancelar")

                    Registro_A = Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Registro_A").SelectedIndex
                    Editar = CType(Tela.GetType().GetProperty("btn_Editar", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela), ToolStripItem).Enabled
                End Using
            End Sub)
        Assert.Equal(1, Registro_A)
        Assert.True(Editar)
    End Sub

End Class
