' Two tests drive invoicing screens by raising their protected On* events through Levantar, inside
' Tela_Teste.Executar, whose result the tests read as the messages shown during the run. Each test
' builds its own PostgreSQL schema, fills tables named the way the screens' SQL expects, points
' search_path at it, and drops it in Finally whether the test passes or fails. The first test
' binds notes read from the database to the dynamic invoicing grid and checks the filter
' exclusivity, key filtering, row colours and failure message. The second scans products against
' delivery-check lines and takes a snapshot of the counts through Contagem after each step.
Imports System.Drawing
Imports System.Reflection
Imports dalroLor

''' <summary>
''' Invoicing: the dynamic invoicing screen as a user drives it. Its Load, look-up
''' fields, search and toolbar name frm_Principal (status bar, error icons, search screens), which
''' Mono can't load, so the screen is driven through the handlers that run here: the status filters,
''' the number field's key filter, the grid painted from the notes read from the database and the
''' validation failure a user opens from a row.
''' </summary>
Public Class Eventos_Faturamento_Tests

    <Fact>
    Public Sub Notas_dinamicas_filtram_status_pintam_notas_do_banco_e_mostram_a_falha()
        ' The message assertions run after Executar returns, outside the delegate, so by then the
        ' schema has already been dropped.
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Try
                    ' Dropping with CASCADE first clears a schema left behind by an interrupted
                    ' run, so the CREATE SCHEMA that follows does not fail.
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS eventos_faturamento_teste CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA eventos_faturamento_teste")
                    ' The screens' SQL uses unqualified table names, and search_path makes them
                    ' resolve to this schema's tables.
                    ConexaoBd.CnBanco.Execute("SET search_path TO eventos_faturamento_teste")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, DS_ESPECIE_NF VARCHAR(10), NR_DOCUMENTO VARCHAR(10), NR_CHAVE_NFE VARCHAR(44), " &
                                              "CD_STATUS_NFE_RETORNO VARCHAR(5), CD_STATUS_NFSE VARCHAR(5), BTN_VISUALIZAR_FALHA_VALIDACAO VARCHAR(20), DS_ERRO_VALIDACAO VARCHAR(200), X_TRANSMITIR INT)")
                    ' Row order matters. Note 10 has return status 100. Note 11 has status 539 and
                    ' becomes grid row 1. Note 12 is an NFSE with no NF-e key.
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_NOTAS_FATURAMENTO VALUES (10, 'NFE', '501', 'K10', '100', '0', '', '', 0), " &
                                              "(11, 'NFE', '502', 'K11', '539', '0', '', '', 0), (12, 'NFSE', '77', NULL, '', '4', '', '', 0)")

                    Using Tela As New frm_Notas_Faturamento_Dinamico
                        Tela.CreateControl()
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Nota")
                        Dim Pendentes = Achar(Of CheckBox)(Tela, "X_Exibir_NF_Pendentes")
                        Dim Faturadas = Achar(Of CheckBox)(Tela, "X_Exibir_NF_Faturadas")
                        ' btn_Faturar is not exposed publicly, so it is read through its
                        ' non-public property.
                        Dim Faturar = CType(GetType(frm_Notas_Faturamento_Dinamico).GetProperty("btn_Faturar", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ToolStripButton)

                        ' The status filters exclude each other; showing invoiced notes turns invoicing off.
                        ' (a click ticks or unticks the box, as the mouse does).
                        Levantar(Pendentes, "OnClick", EventArgs.Empty)
                        Assert.True(Pendentes.Checked)
                        Levantar(Faturadas, "OnClick", EventArgs.Empty)
                        Assert.True(Faturadas.Checked)
                        Assert.False(Pendentes.Checked)
                        Assert.False(Faturar.Enabled)
                        Levantar(Faturadas, "OnClick", EventArgs.Empty)
                        ' Unticking Faturadas again brings invoicing back on.
                        Assert.True(Faturar.Enabled)

                        ' The document number filter takes digits only.
                        Dim Tecla As New KeyPressEventArgs("A"c)
                        Levantar(Achar(Of TextBox)(Tela, "txt_NrInicial"), "OnKeyPress", Tecla)
                        Assert.Equal(ChrW(0), Tecla.KeyChar)

                        ' The notes as the database holds them, one of them refused by the SEFAZ.
                        Dim Notas As New DataTable
                        ' SELECT * copies every column, including BTN_VISUALIZAR_FALHA_VALIDACAO,
                        ' which the assertions later address by name. Names are upper-cased so
                        ' they match the grid's column names.
                        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT * FROM SEL_NOTAS_FATURAMENTO ORDER BY CD_LANCAMENTO")
                        For i As Integer = 0 To Rs.Fields.Count - 1
                            Notas.Columns.Add(Rs.Fields(i).Name.ToUpperInvariant())
                        Next
                        Do While Not Rs.EOF
                            Notas.Rows.Add(Enumerable.Range(0, Rs.Fields.Count).Select(Function(i) Rs.Fields(i).Value).ToArray())
                            Rs.MoveNext()
                        Loop
                        Rs.Close()
                        ' With column generation off, the grid keeps its own columns, and each one
                        ' takes its value from the table column named by its DataPropertyName.
                        Grade.AutoGenerateColumns = False
                        Grade.DataSource = Notas
                        ' Vetor_Falha_NFe holds one entry per grid row. Index 1 carries note 11's
                        ' rejection and the other rows hold Nothing. This exact text is what the
                        ' final assertion expects to see shown.
                        GetType(frm_Notas_Faturamento_Dinamico).GetField("Vetor_Falha_NFe", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, New String() {Nothing, "Rejeição 539: Duplicidade de NF-e", Nothing})

                        ' Sorting by a header repaints the rows and puts the failure on its row.
                        Levantar(Grade, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(1, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                        ' The test expects PaleGreen for the authorised NF-e and the NFSE, and
                        ' LightCoral for row 1, the note refused with 539.
                        Assert.Equal({Color.PaleGreen, Color.LightCoral, Color.PaleGreen}, Grade.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.DefaultCellStyle.BackColor).ToArray())
                        Assert.Equal("Falha NF-e", Grade.Rows(1).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value)

                        ' Clicking the failure button of that row shows why the note was refused.
                        Dim Botao As Integer = Grade.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Index
                        ' A mouse click moves the current cell before CellContentClick fires, so
                        ' the test sets it first to match.
                        Grade.CurrentCell = Grade.Rows(1).Cells(Botao)
                        Levantar(Grade, "OnCellContentClick", New DataGridViewCellEventArgs(Botao, 1))
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS eventos_faturamento_teste CASCADE")
                    ConexaoBd.CnBanco.Close()
                End Try
            End Sub)

        ' This message comes from ticking Faturadas, which turned invoicing off.
        Assert.Contains(Mensagens, Function(m) m.Contains("TRANSMISSÃO NF-e FOI DESABILITADA"))
        Assert.Contains(Mensagens, Function(m) m = "Rejeição 539: Duplicidade de NF-e")
    End Sub

    <Fact>
    Public Sub Conferencia_de_entrega_conta_o_produto_linha_a_linha_e_limpa_a_contagem_da_linha()
        Dim Contagens As New List(Of String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                ' The main window is set before anything else, and Finally clears it with
                ' Definir_Principal(Nothing).
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                ' Each replacement strips SQL Server syntax from the screen's SQL. For example,
                ' "SELECT * FROM DBO.SEL_MATERIAIS WITH (NOLOCK)" becomes "SELECT * FROM
                ' SEL_MATERIAIS".
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS conferencia_entrega CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA conferencia_entrega")
                    ConexaoBd.CnBanco.Execute("SET search_path TO conferencia_entrega")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), NR_INDICE_CALCULO_QUANTIDADE_PESO NUMERIC(9,4), CD_CODBARRA VARCHAR(20), " &
                                              "CD_IDENTIFICACAO VARCHAR(20), X_ATIVO INT, CD_FILIAL_MATERIAL VARCHAR(20))")
                    ' Material 7, the screw, is what each scan below types as its code.
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_MATERIAIS VALUES (7, 'PARAFUSO', 0, '789', '', 1, NULL)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA (CD_ID_ITEM INT, NR_DOCUMENTO VARCHAR(10), X_ENTREGUE INT, CD_USUARIO_ENTREGOU INT, DT_ENTREGA TIMESTAMP)")
                    ' The invoice has the screw on two lines, 2 and 1 units.
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA (CD_ID INT, CD_LANCAMENTO INT, CD_ORIGEM INT, CD_ITEM INT, CD_ID_ITEM INT, CD_MATERIAL INT, CD_USUARIO INT, " &
                                              "DS_MATERIAL VARCHAR(40), DS_UNIDADE VARCHAR(5), NR_QUANTIDADE NUMERIC(9,2), NR_QUANTIDADE_COLETOR NUMERIC(9,2) DEFAULT 0, NR_QUANTIDADE_DIFERENCA NUMERIC(9,2), " &
                                              "VL_UNITARIO NUMERIC(9,2), VL_TOTAL NUMERIC(9,2), X_GERAR INT DEFAULT 0)")
                    ' Both lines hold material 7, with quantities 2 and 1. The difference starts
                    ' equal to the quantity and the counted amount defaults to 0, so the snapshot
                    ' would read "0/2 0/1" before any scan.
                    ConexaoBd.CnBanco.Execute("INSERT INTO TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA (CD_ID, CD_LANCAMENTO, CD_ORIGEM, CD_ITEM, CD_ID_ITEM, CD_MATERIAL, CD_USUARIO, NR_QUANTIDADE, NR_QUANTIDADE_DIFERENCA) " &
                                              "VALUES (1, 9, 0, 1, 91, 7, 1, 2, 2), (2, 9, 0, 2, 92, 7, 1, 1, 1)")
                    Variaveis.Codigo_Usuario = 1
                    Variaveis.Codigo_Filial = 1

                    Using Tela As New frm_Notas_Faturamento_Conferencia_Entrega
                        Tela.CreateControl()
                        ' The branch counts the products of the invoice (Load reads it from the user's settings).
                        GetType(frm_Notas_Faturamento_Conferencia_Entrega).GetField("X_Conferencia", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, True)
                        GetType(frm_Notas_Faturamento_Conferencia_Entrega).GetMethod("Carrega_Grid", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {False})
                        Dim Produto = Achar(Of TextBox)(Tela, "txt_Produto")
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Produtos")

                        ' Three screws read one by one fill the two lines (entering the empty field clears txt_DescCampo).
                        For Leitura As Integer = 1 To 3
                            ' Each read starts from an empty txt_DescCampo, as entering the field
                            ' would leave it.
                            Variaveis.txt_DescCampo = ""
                            Produto.Text = "7"
                            Levantar(Produto, "OnValidating", New System.ComponentModel.CancelEventArgs)
                        Next
                        Contagens.Add(Contagem())

                        ' The first line's clear button clears that line's count.
                        Dim Primeira = Grade.Rows.Cast(Of DataGridViewRow)().First(Function(Linha) CInt(Linha.Cells("CD_ITEM").Value) = 1).Index
                        Levantar(Grade, "OnCellContentClick", New DataGridViewCellEventArgs(Grade.Columns("BTN_LIMPAR_QTDC").Index, Primeira))
                        Contagens.Add(Contagem())
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS conferencia_entrega CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        ' No message may appear during the run. A count that exceeds the invoice or a failed
        ' look-up would break this assertion by showing one.
        Assert.Empty(Mensagens)
        ' Counted and difference of each line.
        Assert.Equal({"2/0 1/0", "0/2 1/0"}, Contagens.ToArray())
    End Sub

    ''' <summary>
    ''' Builds one "counted/difference" pair per line, ordered by CD_ITEM and joined by spaces. The
    ''' cast to INT drops the decimals of NUMERIC(9,2), so 2.00 and 0.00 give "2/0".
    ''' </summary>
    Private Shared Function Contagem() As String
        Dim Linhas As New List(Of String)
        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CAST(NR_QUANTIDADE_COLETOR AS INT) || '/' || CAST(NR_QUANTIDADE_DIFERENCA AS INT) AS DS FROM TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA ORDER BY CD_ITEM")
        Do While Not Rs.EOF
            Linhas.Add(CStr(Rs.Fields("DS").Value))
            Rs.MoveNext()
        Loop
        Rs.Close()
        Return String.Join(" ", Linhas)
    End Function

End Class
