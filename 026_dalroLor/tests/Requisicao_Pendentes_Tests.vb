Imports System.Reflection
Imports dalroLor

''' <summary>
''' The pending requisitions list (frm_Busca_Requisicao_Pendentes) on a designer-built screen, searched for user 1 of
''' company 1, branch 1.
''' </summary>
Public Class Requisicao_Pendentes_Tests

    ''' <summary>
    ''' The user may see situations 3 and 5; situation 3 is the flow's last item (concluded). Requisition 10 is concluded,
    ''' 11 is at situation 5: only 11 is pending.
    ''' </summary>
    <Fact>
    Public Sub Situacao_final_do_fluxograma_nao_fica_pendente()
        Dim Listadas As New List(Of Long)
        Dim Colunas = "CD_REQUISICAO INT, CD_FILIAL INT, CD_EMPRESA INT, CD_STATUS INT, DS_STATUS VARCHAR(20), CD_STATUS_SITUACAO INT, VL_TOTAL NUMERIC(12,2), " &
                      "CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(20), DT_EMISSAO TIMESTAMP, DS_CIDADE_ENTIDADE VARCHAR(20), DS_UF_ENTIDADE VARCHAR(2), " &
                      "DS_VENDEDOR VARCHAR(20), DS_REQUISITANTE VARCHAR(20), CD_USUARIO_AUTORIZOU INT"
        Tela_Teste.Na_Filial("requisicao_pendentes",
            "CREATE TABLE TBL_USUARIOS_STATUS_SITUACOES (CD_CODUSUARIO INT, CD_STATUS INT); INSERT INTO TBL_USUARIOS_STATUS_SITUACOES VALUES (1, 3), (1, 5); " &
            "CREATE TABLE TBL_EMPRESAS_FLUXOGRAMA_SITUACOES (CD_EMPRESA INT, CD_ITEM INT, CD_STATUS INT); INSERT INTO TBL_EMPRESAS_FLUXOGRAMA_SITUACOES VALUES (1, 1, 5), (1, 2, 3); " &
            "CREATE TABLE TBL_STATUS_ORDEM_SERVICO (CD_STATUS INT, X_FINALIZACAO INT); " &
            "CREATE TABLE TBL_REQUISICAO (" & Colunas & "); CREATE VIEW SEL_REQUISICAO AS SELECT * FROM TBL_REQUISICAO; " &
            "INSERT INTO TBL_REQUISICAO (CD_REQUISICAO, CD_FILIAL, CD_EMPRESA, CD_STATUS, CD_STATUS_SITUACAO, VL_TOTAL) VALUES (10, 1, 1, 1, 3, 50), (11, 1, 1, 1, 5, 80); " &
            "CREATE TABLE SEL_REQUISICAO_ITENS_PESQUISA (CD_REQUISICAO INT, CD_ITEM INT, CD_MATERIAL INT, CD_IDENTIFICACAO VARCHAR(20), DS_MATERIAL VARCHAR(20), " &
            "NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), PR_DESCONTO NUMERIC(12,2), VL_DESCONTO NUMERIC(12,2))",
            Function(Sql) Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE(", Compare:=CompareMethod.Text),
            Sub()
                Variaveis.Codigo_Usuario_Vendedor = 0
                Using Tela = Tela_Teste.Desenhada(Of frm_Busca_Requisicao_Pendentes)()
                    Tela.CreateControl()
                    Chamar(Tela, "Pesquisar")
                    Dim Fonte = CType(Achar(Of DataGridView)(Tela, "dgv_Pesquisa").DataSource, BindingSource)
                    For Each Linha As DataRowView In Fonte
                        Listadas.Add(CLng(Linha.Row("CD_REQUISICAO")))
                    Next
                End Using
            End Sub)
        Assert.Equal({11L}, Listadas.ToArray())
    End Sub

End Class
