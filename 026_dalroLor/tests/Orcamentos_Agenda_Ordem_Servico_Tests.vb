Imports System.Reflection
Imports dalroLor

''' <summary>
''' The quote screen (frm_Orcamentos): writing a calendar entry and generating one service order per service unit,
''' against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK),
''' ISNULL, GETDATE, @@IDENTITY). Each message box is answered by closing it.
''' </summary>
Public Class Orcamentos_Agenda_Ordem_Servico_Tests

    Private Const Esquema As String = "orcamentos_agenda_ordem_servico_teste"

    ''' <summary>SQL Server's dialect as this screen writes it, for PostgreSQL.</summary>
    Private Shared Function Traducao(Sql As String) As String
        Return Replace(Replace(Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE(", Compare:=CompareMethod.Text), "GETDATE()", "LOCALTIMESTAMP", Compare:=CompareMethod.Text), "@@IDENTITY", "lastval()")
    End Function

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao, Acao)
    End Function

    ''' <summary>
    ''' A new calendar entry for a quote whose client field is empty: the entry cannot be written; the click handler
    ''' reports the error itself and leaves no calendar row, instead of the exception escaping it.
    ''' </summary>
    <Fact>
    Public Sub Anotacao_na_agenda_sem_cliente_relata_o_erro_sem_gravar()
        Dim Gravadas As String() = Nothing
        Com_Banco("CREATE TABLE TBL_USUARIOS (CD_CODUSUARIO INT, CD_DEPARTAMENTO INT); INSERT INTO TBL_USUARIOS VALUES (1, 3); " &
                  "CREATE TABLE TBL_AGENDA_COMPROMISSOS (CD_COMPROMISSO SERIAL PRIMARY KEY, CD_USUARIO INT, CD_USUARIOAT INT, DS_ASSUNTO VARCHAR(100), " &
                  "DS_LOCAL VARCHAR(60), DT_COMPROMISSO TIMESTAMP, HR_INICIAL VARCHAR(8), HR_FINAL VARCHAR(8), X_CONFIDENCIAL INT, CD_USUARIO_COMPROMISSO INT, " &
                  "CD_ENTIDADE INT, CD_DEPARTAMENTO INT, DS_OBS VARCHAR(200), CD_ORCAMENTO INT, DT_ATUALIZACAO TIMESTAMP)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Orcamentos)()
                    Achar(Of Control)(Tela, "lbl_Cod").Text = "7"
                    Achar(Of Control)(Tela, "txt_DtRetorno").Text = "10/01/2027"
                    Achar(Of Control)(Tela, "txt_Cliente").Text = ""
                    GetType(frm_Orcamentos).GetMethod("btn_Nova_Anotacao_Agenda_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {Nothing, EventArgs.Empty})
                End Using
                Gravadas = Tela_Teste.Linhas("SELECT CAST(CD_COMPROMISSO AS VARCHAR) FROM TBL_AGENDA_COMPROMISSOS")
            End Sub)
        Assert.Empty(Gravadas)
    End Sub

    ''' <summary>
    ''' A quote of 100.00 whose one service has 2 units at 30.00: each of the two service orders generated has the
    ''' 30.00 of its single service unit as its total, not the quote's whole total.
    ''' </summary>
    <Fact>
    Public Sub Ordem_de_servico_por_unidade_tem_o_total_do_seu_servico()
        Dim Totais As String() = Nothing
        Com_Banco("CREATE TABLE TBL_ORCAMENTOS (CD_ORCAMENTO INT, X_DAV_MESCLADA BOOLEAN); INSERT INTO TBL_ORCAMENTOS VALUES (7, FALSE); " &
                  "CREATE TABLE SEL_ORCAMENTOS (CD_ORCAMENTO INT, CD_EMPRESA INT, CD_FILIAL INT, CD_STATUS_SITUACAO INT, CD_ENTIDADE INT, CD_CARTEIRA INT, " &
                  "CD_FORMA_PAGAMENTO INT, DT_EMISSAO TIMESTAMP, DS_ENTIDADE VARCHAR(60), DS_OBS VARCHAR(200), VL_TOTAL NUMERIC, VL_COTACAO NUMERIC); " &
                  "INSERT INTO SEL_ORCAMENTOS VALUES (7, 1, 1, 1, 20, 1, 1, '2027-01-10', 'CLIENTE', NULL, 100, NULL); " &
                  "CREATE TABLE SEL_ORCAMENTOS_SERVICOS (CD_ORCAMENTO INT, CD_ITEM INT, CD_SERVICO INT, DS_SERVICO VARCHAR(60), DS_UNIDADE VARCHAR(6), " &
                  "DS_OBS VARCHAR(200), NR_QUANTIDADE NUMERIC, VL_UNITARIO NUMERIC, VL_TOTAL NUMERIC); " &
                  "INSERT INTO SEL_ORCAMENTOS_SERVICOS VALUES (7, 1, 40, 'MONTAGEM', 'UN', NULL, 2, 30, 60); " &
                  "CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_EMPRESA INT, CD_FILIAL INT, CD_ENTIDADE INT); INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 1, 5); " &
                  "CREATE TABLE TBL_ORDEM_SERVICO (CD_ORDEM SERIAL PRIMARY KEY, CD_EMPRESA INT, CD_FILIAL INT, CD_USUARIO INT, CD_USUARIOAT INT, CD_STATUS INT, " &
                  "CD_ORIGEM_DADOS INT, CD_STATUS_SITUACAO INT, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, CD_CLIENTE INT, CD_CARTEIRA INT, " &
                  "CD_FORMA_PAGAMENTO INT, DT_EMISSAO TIMESTAMP, DS_CLIENTE VARCHAR(60), DS_OBS VARCHAR(200), NR_TELEFONE INT, VL_TOTAL NUMERIC, " &
                  "CD_ORCAMENTO INT, VL_COTACAO NUMERIC); " &
                  "CREATE TABLE TBL_ORDEM_SERVICO_SERVICOS (CD_ID SERIAL PRIMARY KEY, CD_ORDEM INT, CD_USUARIO INT, CD_USUARIOAT INT, CD_ITEM INT, CD_SERVICO INT, " &
                  "DS_SERVICO VARCHAR(60), DS_OBS VARCHAR(200), DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, NR_QUANTIDADE NUMERIC, VL_UNITARIO NUMERIC, " &
                  "VL_TOTAL NUMERIC, CD_TECNICO INT)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Orcamentos)()
                    Achar(Of Control)(Tela, "lbl_Cod").Text = "7"
                    Achar(Of Control)(Tela, "txt_Codigo").Text = "7"
                    GetType(frm_Orcamentos).GetMethod("Gerar_Ordem_Servico_Individual_Servico", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Totais = Tela_Teste.Linhas("SELECT CAST(VL_TOTAL AS VARCHAR) FROM TBL_ORDEM_SERVICO ORDER BY CD_ORDEM")
            End Sub)
        Assert.Equal(2, Totais.Length)
        Assert.All(Totais, Sub(Total) Assert.Equal(30D, Decimal.Parse(Total, Globalization.CultureInfo.InvariantCulture)))
    End Sub

End Class
