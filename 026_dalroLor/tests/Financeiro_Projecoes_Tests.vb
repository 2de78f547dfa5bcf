Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The financial projection screen (frm_Financeiro_Projecoes) as its designer builds it, with the main window built, for
''' company 1, branch 1 and user 1, on a schema of this test. The program writes SQL Server's dialect; the test connection
''' drops the NOLOCK hint and dbo, and takes CONVERT(DATETIME, text, 102) for a cast.
''' </summary>
Public Class Financeiro_Projecoes_Tests

    Private Shared Function Traducao(Sql As String) As String
        Return Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "CONVERT\(DATETIME, ('[^']*'), 102\)", "CAST($1 AS TIMESTAMP)", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Projection 7 has an instalment but no row in the view the payable's header is made from: no header comes of it, and
    ''' no instalment is written under a title 0 nor is success reported.
    ''' </summary>
    <Fact>
    Public Sub Sem_cabecalho_gerado_nenhuma_parcela_vai_ao_titulo_zero()
        Dim Parcelas As String() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("projecoes_cp",
            Tela_Teste.Tabela_Relatorio("SEL_GERA_TITULOS_APAGAR_FINANCEIRO_PROJECOES", "CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO, DT_LANCAMENTO, DS_OBS, VL_LANCAMENTO, DS_REFERENTE") &
            Tela_Teste.Tabela_Relatorio("TBL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO SERIAL, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO_PROJECAO, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, DS_OBS, NR_DOCUMENTO, VL_TITULO, DS_ESPECIE, DS_REFERENTE") &
            Tela_Teste.Tabela_Relatorio("TBL_FINANCEIRO_PROJECOES_PARCELAS", "CD_LANCAMENTO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA") &
            "INSERT INTO TBL_FINANCEIRO_PROJECOES_PARCELAS VALUES (7, 1, '2026-05-10', 150); " &
            Tela_Teste.Tabela_Relatorio("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO, NR_PARCELA, CD_USUARIO, CD_USUARIOAT, DT_VENCIMENTO, VL_PARCELA") &
            Tela_Teste.Tabela_Relatorio("TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO, CD_USUARIO, CD_USUARIOAT, CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO, CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, " &
                                        "NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_OBS, CD_VEICULO, CD_OBRA") &
            Tela_Teste.Tabela_Relatorio("TBL_FINANCEIRO_PROJECOES", "CD_LANCAMENTO, X_GEROU_CP, CD_STATUS") &
            "INSERT INTO TBL_FINANCEIRO_PROJECOES VALUES (7, 0, 1)",
            AddressOf Traducao,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Projecoes)()
                    Tela_Teste.Definir(Tela, "X_Permitir_Gerar_Contas_APagar_APartir_da_Projecao_Financeira", True)
                    Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text = "7"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Carteira").Text = "1"
                    Tela_Teste.Chamar(Tela, "Gera_Contas_APagar")
                End Using
                Parcelas = Tela_Teste.Linhas("SELECT CD_LANCAMENTO || ':' || NR_PARCELA FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS")
            End Sub)
        Assert.Equal({"Confirma Gerar Contas a Pagar?"}, Mensagens.ToArray())
        Assert.Empty(Parcelas)
    End Sub

End Class
