' Drives four registration screens against a live PostgreSQL connection: the entity search (its
' field choice, key filtering and legend colours), renumbering of a client's credit limit items,
' the branch duplicate check when saving e-Doc settings, and the period field of the integration
' settings. Each database test creates its own schema, points search_path at it, and drops it in
' Finally before closing the connection, so a failed assertion leaves no tables behind. The
' message box texts returned by Tela_Teste.Executar are the outcome checked where a screen answers
' with a box rather than a value.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Reflection
Imports dalroLor

''' <summary>
''' Registrations and tax tables: the entity search as a user drives it (its field list, its
''' text filter and the legend colours of the rows read from the database), the save check of a
''' branch's e-Doc settings, and, with the main window standing without its login
''' (Tela_Teste.Principal_Sem_Login), the period field of the company's integration settings.
''' </summary>
Public Class Eventos_Cadastros_Tests

    ''' <summary>
    ''' Ages are counted from the search date fixed at 01/12/2026: entity 2 last bought 100 days
    ''' before (23/08), entity 3 45 days before (17/10), entity 4 one day before, and entity 1 is
    ''' blocked.
    ''' </summary>
    <Fact>
    Public Sub Pesquisa_de_entidades_troca_campo_filtra_texto_e_pinta_linhas_pela_legenda()
        Tela_Teste.Executar(
            Sub()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Try
                    ' Dropping first lets a schema left by an aborted run not make the CREATE
                    ' fail.
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS eventos_cadastros_teste CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA eventos_cadastros_teste")
                    ' Unqualified table names in the screen's SQL then resolve to this schema's
                    ' tables.
                    ConexaoBd.CnBanco.Execute("SET search_path TO eventos_cadastros_teste")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_ENTIDADES (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(60), DT_ULTIMA_VENDA TIMESTAMP, X_FATURAMENTO_BLOQUEADO_EXTENSO VARCHAR(3))")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_ENTIDADES VALUES (1, 'BLOQUEADA', '2026-11-25', 'SIM'), (2, 'PARADA HA 100 DIAS', '2026-08-23', 'NÃO'), " &
                                              "(3, 'PARADA HA 45 DIAS', '2026-10-17', 'NÃO'), (4, 'COMPROU ONTEM', '2026-11-30', 'NÃO')")

                    Using Tela As New frm_PesqEntidades
                        Dim Grade = CType(Tela.Controls.Find("dgv_Pesquisa", True)(0), DataGridView)
                        Dim Campos = CType(Tela.Controls.Find("cmb_Campos", True)(0), ComboBox)
                        Dim Metodo = CType(Tela.Controls.Find("cmb_Metodo", True)(0), ComboBox)
                        Dim Texto = CType(Tela.Controls.Find("txt_Texto", True)(0), TextBox)
                        ' Builds the form's controls without showing it, so that setting
                        ' SelectedIndex and DataSource below acts as it would on screen.
                        Tela.CreateControl()

                        ' Searching by salesman code takes digits only and no method; by name, letters and a method.
                        Campos.SelectedIndex = 4
                        Assert.False(Metodo.Enabled)
                        Dim Tecla As New KeyPressEventArgs("A"c)
                        ' Levantar calls the protected OnKeyPress as a typed key would; the
                        ' handler rejects a key by turning KeyChar into ChrW(0).
                        Levantar(Texto, "OnKeyPress", Tecla)
                        Assert.Equal(ChrW(0), Tecla.KeyChar)
                        Campos.SelectedIndex = 1
                        Assert.True(Metodo.Enabled)

                        ' The rows as the search brings them, on the search date of 01/12/2026.
                        Dim Linhas As New DataTable
                        ' The rows are copied into a DataTable with upper-cased column names,
                        ' because PostgreSQL returns lower-case names while the grid's columns,
                        ' such as DS_ENTIDADE below, are looked up in upper case.
                        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_ENTIDADE, DS_ENTIDADE, DT_ULTIMA_VENDA, X_FATURAMENTO_BLOQUEADO_EXTENSO FROM SEL_ENTIDADES ORDER BY CD_ENTIDADE")
                        For i As Integer = 0 To Rs.Fields.Count - 1
                            Linhas.Columns.Add(Rs.Fields(i).Name.ToUpperInvariant())
                        Next
                        Do While Not Rs.EOF
                            Linhas.Rows.Add(Enumerable.Range(0, Rs.Fields.Count).Select(Function(i) Rs.Fields(i).Value).ToArray())
                            Rs.MoveNext()
                        Loop
                        Rs.Close()
                        ' Dt_Atual holds the reference date as text in the current culture's
                        ' format; fixing it keeps the day counts independent of the day the test
                        ' runs.
                        GetType(frm_PesqEntidades).GetField("Dt_Atual", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, New Date(2026, 12, 1).ToString())
                        Grade.DataSource = Linhas
                        ' The grid's new-row placeholder is excluded, leaving the four data rows.
                        Assert.Equal(4, Grade.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))

                        Dim Coluna As Integer = Grade.Columns("DS_ENTIDADE").Index
                        Dim Cores As New List(Of Color)
                        For Linha As Integer = 0 To 3
                            Dim Estilo As New DataGridViewCellStyle
                            ' CellFormatting is raised for each row on the name column with a
                            ' fresh style; a row the handler does not colour keeps ForeColor as
                            ' Color.Empty, which is what entity 4 expects.
                            Levantar(Grade, "OnCellFormatting", New DataGridViewCellFormattingEventArgs(Coluna, Linha, Grade.Rows(Linha).Cells(Coluna).Value, GetType(String), Estilo))
                            Cores.Add(Estilo.ForeColor)
                        Next
                        Assert.Equal({CType(Tela.Controls.Find("lab_Bloqueado", True)(0), Label).ForeColor,
                                      CType(Tela.Controls.Find("lab_Sem_Mov90", True)(0), Label).ForeColor,
                                      CType(Tela.Controls.Find("lab_Sem_Mov30", True)(0), Label).ForeColor,
                                      Color.Empty}, Cores.ToArray())
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS eventos_cadastros_teste CASCADE")
                    ConexaoBd.CnBanco.Close()
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' Client 5 has items 4, 1 and 2 (item 3 gone) stored out of order; renumbering by document
    ''' order must yield 10→1, 20→2, 40→3, and client 6's item must stay as it is.
    ''' </summary>
    <Fact>
    Public Sub Limite_de_credito_renumera_os_itens_na_ordem_sem_repetir_numero()
        Dim Itens As New List(Of String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                ' Every command is rewritten before reaching PostgreSQL, stripping SQL Server's
                ' WITH (NOLOCK) hints and DBO. prefixes.
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS limite_credito CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA limite_credito")
                    ConexaoBd.CnBanco.Execute("SET search_path TO limite_credito")
                    ' Item 3 of client 5 was deleted; the table gives its rows back as they were written, not by item.
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_ENTIDADES_LIMITE_CREDITO (CD_ENTIDADE INT, CD_ITEM INT, NR_DOCUMENTO INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_ENTIDADES_LIMITE_CREDITO VALUES (5, 4, 40), (5, 1, 10), (6, 1, 60), (5, 2, 20)")

                    Using Tela As New frm_Clientes_Limite_Credito
                        Tela.CreateControl()
                        Achar(Of TextBox)(Tela, "ed_Entidade").Text = "5"
                        ' Excluir renumbers the client's items after the delete.
                        GetType(frm_Clientes_Limite_Credito).GetMethod("Atualiza_Item", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    End Using
                    ' Ordering by document rather than by item shows which new item number each
                    ' document received.
                    Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_ENTIDADE || ':' || CD_ITEM || ':' || NR_DOCUMENTO AS DS FROM TBL_ENTIDADES_LIMITE_CREDITO ORDER BY CD_ENTIDADE, NR_DOCUMENTO")
                    Do While Not Rs.EOF
                        Itens.Add(CStr(Rs.Fields("DS").Value))
                        Rs.MoveNext()
                    Loop
                    Rs.Close()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS limite_credito CASCADE")
                    ConexaoBd.CnBanco.Close()
                End Try
            End Sub)
        ' The renumbering must complete without raising any message box.
        Assert.Empty(Mensagens)
        Assert.Equal({"5:1:10", "5:2:20", "5:3:40", "6:1:60"}, Itens.ToArray())
    End Sub

    ''' <summary>
    ''' Saving a branch's e-Doc settings: refused where that branch already has settings, not where only another
    ''' branch has them (that save goes on to ask for the URL left blank). SQL Server's ISNULL stands in the schema.
    ''' </summary>
    <Theory>
    <InlineData("1", "Campo Url obrigatório.")>
    <InlineData("2", "Já existe um registro com a mesma filial cadastrado, por favor edite o lançamento.")>
    Public Sub Configuracao_edoc_da_filial_e_recusada_so_onde_a_filial_ja_tem_uma(Filial As String, Mensagem As String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS configuracao_edoc CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA configuracao_edoc")
                    ConexaoBd.CnBanco.Execute("SET search_path TO configuracao_edoc")
                    ' Gives PostgreSQL an ISNULL taking a BIGINT and an INT, returning the first
                    ' non-null argument cast to INT.
                    ConexaoBd.CnBanco.Execute("CREATE FUNCTION ISNULL(BIGINT, INT) RETURNS INT LANGUAGE SQL AS 'SELECT COALESCE($1, $2)::INT'")
                    ' The only settings row belongs to branch 2, so saving for branch "2" hits the
                    ' duplicate message while branch "1" passes that check and stops at the blank
                    ' URL.
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_CONFIGURACOES_EDOC_CLIENTES (CD_ID INT, CD_FILIAL INT); INSERT INTO TBL_CONFIGURACOES_EDOC_CLIENTES VALUES (1, 2)")
                    Using Tela As New frmConfiguracoesEdocClientes
                        Tela.CreateControl()
                        Achar(Of TextBox)(Tela, "txtFilial").Text = Filial
                        ' Gravar is called directly; each case must end with exactly the one
                        ' message in the theory data.
                        Tela.Gravar()
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS configuracao_edoc CASCADE")
                    ConexaoBd.CnBanco.Close()
                End Try
            End Sub)
        Assert.Equal({Mensagem}, Mensagens.ToArray())
    End Sub

    ''' <summary>
    ''' With the integration running by itself, the period is required whatever the connection field holds, and a
    ''' period that is no number is marked on the field.
    ''' </summary>
    <Fact>
    Public Sub Periodo_da_integracao_automatica_e_obrigatorio_e_texto_que_nao_e_numero_e_marcado()
        Dim Erros As New List(Of String)
        Tela_Teste.Executar(
            Sub()
                ' Principal_Sem_Login gives back the error provider whose icons the screen sets,
                ' so errors are read from it rather than from the form.
                Dim Icones = Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela As New FrmEmpresaIntegracaoConfiguracao
                        Tela.CreateControl()
                        Dim Periodo = Achar(Of TextBox)(Tela, "txtGeraisPeriodoCicloIntegracao")
                        Achar(Of TextBox)(Tela, "txtGeraisConexaoIntegracao").Text = "1"
                        ' Index 1 turns automatic integration on; with the period still empty the
                        ' required error must appear at once, and the connection field holds "1"
                        ' so the error cannot come from an empty connection.
                        Achar(Of ComboBox)(Tela, "cmbGeraisIntegracaoAutomatizada").SelectedIndex = 1
                        Erros.Add(Icones.GetError(Periodo))
                        ' "," has no digits, so it is not a number; OnValidating is raised as
                        ' leaving the field would, and the error must change to "Valor inválido".
                        Periodo.Text = ","
                        Levantar(Periodo, "OnValidating", New CancelEventArgs)
                        Erros.Add(Icones.GetError(Periodo))
                    End Using
                Finally
                    ' Clearing the main window keeps it from leaking into later tests that build
                    ' their own.
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal({"Campo obrigatório", "Valor inválido"}, Erros.ToArray())
    End Sub

End Class
