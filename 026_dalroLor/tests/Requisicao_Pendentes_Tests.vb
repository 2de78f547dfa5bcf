' Two tests drive the pending-requisition search screen through Tela_Teste.Na_Filial, which takes
' a schema name, a script that builds and seeds the tables, a function that rewrites the screen's
' SQL for PostgreSQL, and an action to run. Inside the action the screen is built, the search is
' run, and what the test needs is copied into a local variable. The first test reads the
' requisition codes bound to the result grid; the second clicks the invoice button, then reads the
' invoice table. The assertions run only after Na_Filial returns.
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
        ' Filled inside the action and checked after Na_Filial returns; stays empty if the grid
        ' binds nothing.
        Dim Listadas As New List(Of Long)
        ' SEL_REQUISICAO is created as SELECT * over this table, so the view exposes exactly these
        ' columns.
        Dim Colunas = "CD_REQUISICAO INT, CD_FILIAL INT, CD_EMPRESA INT, CD_STATUS INT, DS_STATUS VARCHAR(20), CD_STATUS_SITUACAO INT, VL_TOTAL NUMERIC(12,2), " &
                      "CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(20), DT_EMISSAO TIMESTAMP, DS_CIDADE_ENTIDADE VARCHAR(20), DS_UF_ENTIDADE VARCHAR(2), " &
                      "DS_VENDEDOR VARCHAR(20), DS_REQUISITANTE VARCHAR(20), CD_USUARIO_AUTORIZOU INT"
        ' Seed: user 1 may see statuses 3 and 5; company 1's flow runs item 1 = status 5, then
        ' item 2 = status 3; requisition 10 sits at situation 3 and 11 at situation 5. The rewrite
        ' applies Sem_Dialeto, then swaps ISNULL( for COALESCE( case-insensitively.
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
                ' Variaveis is shared static state, so it is fixed here rather than inherited from
                ' another test.
                Variaveis.Codigo_Usuario_Vendedor = 0
                Using Tela = Tela_Teste.Desenhada(Of frm_Busca_Requisicao_Pendentes)()
                    ' Creates the form's controls without showing it.
                    Tela.CreateControl()
                    Chamar(Tela, "Pesquisar")
                    ' The grid's source is a BindingSource, so enumerating it yields one
                    ' DataRowView per bound row.
                    Dim Fonte = CType(Achar(Of DataGridView)(Tela, "dgv_Pesquisa").DataSource, BindingSource)
                    For Each Linha As DataRowView In Fonte
                        Listadas.Add(CLng(Linha.Row("CD_REQUISICAO")))
                    Next
                End Using
            End Sub)
        ' Exactly one row: 10 is left out because status 3 is the flow's highest item (CD_ITEM 2),
        ' and 11 at status 5 remains.
        Assert.Equal({11L}, Listadas.ToArray())
    End Sub

    ''' <summary>
    ''' Requisition 11, at the flow's invoicing stage (situation 5) and with no items, invoiced: the invoice header is
    ''' committed, so a rollback on the connection afterwards leaves it in place.
    ''' </summary>
    <Fact>
    Public Sub Nota_gerada_da_requisicao_fica_gravada()
        ' Stays Nothing if the action fails before the final query.
        Dim Notas As String() = Nothing
        ' Adds the header fields the invoice is built from (wallet, payment, freight, salesperson,
        ' carriers, notes) to the first test's columns.
        Dim Colunas = "CD_REQUISICAO INT, CD_FILIAL INT, CD_EMPRESA INT, CD_STATUS INT, DS_STATUS VARCHAR(20), CD_STATUS_SITUACAO INT, VL_TOTAL NUMERIC(12,2), " &
                      "CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(20), DT_EMISSAO TIMESTAMP, DS_CIDADE_ENTIDADE VARCHAR(20), DS_UF_ENTIDADE VARCHAR(2), " &
                      "DS_VENDEDOR VARCHAR(20), DS_REQUISITANTE VARCHAR(20), CD_USUARIO_AUTORIZOU INT, NR_QUANTIDADE NUMERIC(12,2), VL_FRETE NUMERIC(12,2), " &
                      "VL_OUTRAS NUMERIC(12,2), CD_CARTEIRA INT, CD_FORMA_PAGAMENTO INT, CD_FRETE INT, CD_VENDEDOR INT, CD_TRANSPORTADOR INT, " &
                      "CD_TRANSPORTADOR_REDESPACHO INT, DS_OBS VARCHAR(60)"
        ' Only requisition 11 exists, at status 5, with customer 9 and empty notes. CD_LANCAMENTO
        ' is SERIAL so lastval() can stand in for @@IDENTITY. The date-format pattern containing
        ' GETDATE() is replaced before bare GETDATE(); in the reverse order the longer pattern
        ' would no longer match.
        Tela_Teste.Na_Filial("requisicao_gerar_nota",
            "CREATE TABLE TBL_USUARIOS_STATUS_SITUACOES (CD_CODUSUARIO INT, CD_STATUS INT); INSERT INTO TBL_USUARIOS_STATUS_SITUACOES VALUES (1, 5); " &
            "CREATE TABLE TBL_EMPRESAS_FLUXOGRAMA_SITUACOES (CD_EMPRESA INT, CD_ITEM INT, CD_STATUS INT); INSERT INTO TBL_EMPRESAS_FLUXOGRAMA_SITUACOES VALUES (1, 1, 5), (1, 2, 3); " &
            "CREATE TABLE TBL_STATUS_ORDEM_SERVICO (CD_STATUS INT, X_FINALIZACAO INT); " &
            "CREATE TABLE TBL_REQUISICAO (" & Colunas & "); CREATE VIEW SEL_REQUISICAO AS SELECT * FROM TBL_REQUISICAO; " &
            "INSERT INTO TBL_REQUISICAO (CD_REQUISICAO, CD_FILIAL, CD_EMPRESA, CD_STATUS, CD_STATUS_SITUACAO, VL_TOTAL, CD_ENTIDADE, DS_OBS) VALUES (11, 1, 1, 5, 5, 80, 9, ''); " &
            "CREATE TABLE SEL_REQUISICAO_ITENS_PESQUISA (CD_REQUISICAO INT, CD_ITEM INT, CD_MATERIAL INT, CD_IDENTIFICACAO VARCHAR(20), DS_MATERIAL VARCHAR(20), " &
            "NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), PR_DESCONTO NUMERIC(12,2), VL_DESCONTO NUMERIC(12,2)); " &
            "CREATE TABLE TBL_REQUISICAO_ITENS (CD_REQUISICAO INT); " &
            "CREATE TABLE TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO INT, CD_ITEM INT, CD_IMPORTACAO INT, CD_TIPO_DOCUMENTO INT, NR_QUANTIDADE NUMERIC(12,2), " &
            "VL_UNITARIO NUMERIC(12,2), DS_MATERIAL VARCHAR(20), CD_MATERIAL INT, X_SERVICO INT, CD_USUARIO INT); " &
            "CREATE TABLE TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO SERIAL, CD_EMPRESA INT, CD_FILIAL INT, CD_CLIENTE INT, CD_STATUS INT, CD_CARTEIRA INT, " &
            "CD_FORMA_PAGAMENTO INT, CD_FRETE INT, CD_VENDEDOR INT, CD_TRANSPORTADOR INT, CD_TRANSPORTADOR_REDESPACHO INT, CD_USUARIO INT, CD_USUARIOAT INT, " &
            "DT_EMISSAO TIMESTAMP, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_OBS VARCHAR(60))",
            Function(Sql) Replace(Replace(Replace(Replace(Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE(", Compare:=CompareMethod.Text),
                                  "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10)", "CURRENT_DATE"), "GETDATE()", "now()"),
                                  "DS_OBS + 'Orçamento Nr. ' CD_REQUISICAO", "DS_OBS || 'Orçamento Nr. '"), "@@IDENTITY", "lastval()"),
            Sub()
                ' Fixed here, as in the first test, so no earlier value leaks in.
                Variaveis.Codigo_Usuario_Vendedor = 0
                Using Tela = Tela_Teste.Desenhada(Of frm_Busca_Requisicao_Pendentes)()
                    Tela.CreateControl()
                    ' The search runs first, so the grid holds requisition 11 before the invoice
                    ' button is clicked.
                    Chamar(Tela, "Pesquisar")
                    ' The click handler is called directly, with the form as sender.
                    Chamar(Tela, "btn_Gerar_Nota_Fiscal_Click", Tela, EventArgs.Empty)
                    ' A later rollback on the connection, as the next screen's cancel does.
                    Transacao_Cancelar(Tela)
                End Using
                ' Read after the screen is disposed and after the rollback. The CAST makes the
                ' customer code come back as text.
                Notas = Tela_Teste.Linhas("SELECT CAST(CD_CLIENTE AS VARCHAR(10)) FROM TBL_NOTAS_FATURAMENTO")
            End Sub)
        ' One header for customer 9: the requisition's CD_ENTIDADE was carried over, and the
        ' rollback did not remove it.
        Assert.Equal({"9"}, Notas)
    End Sub

End Class
