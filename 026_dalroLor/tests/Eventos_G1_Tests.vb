Imports System.Drawing
Imports System.Reflection
Imports dalroLor

''' <summary>
''' Group G1 (invoicing): the dynamic invoicing screen as a user drives it. Its Load, look-up
''' fields, search and toolbar name frm_Principal (status bar, error icons, search screens), which
''' Mono can't load, so the screen is driven through the handlers that run here: the status filters,
''' the number field's key filter, the grid painted from the notes read from the database and the
''' validation failure a user opens from a row.
''' </summary>
Public Class Eventos_G1_Tests

    <Fact>
    Public Sub Notas_dinamicas_filtram_status_pintam_notas_do_banco_e_mostram_a_falha()
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS h35g1_teste CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA h35g1_teste")
                    ConexaoBd.CnBanco.Execute("SET search_path TO h35g1_teste")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, DS_ESPECIE_NF VARCHAR(10), NR_DOCUMENTO VARCHAR(10), NR_CHAVE_NFE VARCHAR(44), " &
                                              "CD_STATUS_NFE_RETORNO VARCHAR(5), CD_STATUS_NFSE VARCHAR(5), BTN_VISUALIZAR_FALHA_VALIDACAO VARCHAR(20), DS_ERRO_VALIDACAO VARCHAR(200), X_TRANSMITIR INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_NOTAS_FATURAMENTO VALUES (10, 'NFE', '501', 'K10', '100', '0', '', '', 0), " &
                                              "(11, 'NFE', '502', 'K11', '539', '0', '', '', 0), (12, 'NFSE', '77', NULL, '', '4', '', '', 0)")

                    Using Tela As New frm_Notas_Faturamento_Dinamico
                        Tela.CreateControl()
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Nota")
                        Dim Pendentes = Achar(Of CheckBox)(Tela, "X_Exibir_NF_Pendentes")
                        Dim Faturadas = Achar(Of CheckBox)(Tela, "X_Exibir_NF_Faturadas")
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
                        Assert.True(Faturar.Enabled)

                        ' The document number filter takes digits only.
                        Dim Tecla As New KeyPressEventArgs("A"c)
                        Levantar(Achar(Of TextBox)(Tela, "txt_NrInicial"), "OnKeyPress", Tecla)
                        Assert.Equal(ChrW(0), Tecla.KeyChar)

                        ' The notes as the database holds them, one of them refused by the SEFAZ.
                        Dim Notas As New DataTable
                        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT * FROM SEL_NOTAS_FATURAMENTO ORDER BY CD_LANCAMENTO")
                        For i As Integer = 0 To Rs.Fields.Count - 1
                            Notas.Columns.Add(Rs.Fields(i).Name.ToUpperInvariant())
                        Next
                        Do While Not Rs.EOF
                            Notas.Rows.Add(Enumerable.Range(0, Rs.Fields.Count).Select(Function(i) Rs.Fields(i).Value).ToArray())
                            Rs.MoveNext()
                        Loop
                        Rs.Close()
                        Grade.AutoGenerateColumns = False
                        Grade.DataSource = Notas
                        GetType(frm_Notas_Faturamento_Dinamico).GetField("Vetor_Falha_NFe", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, New String() {Nothing, "Rejeição 539: Duplicidade de NF-e", Nothing})

                        ' Sorting by a header repaints the rows and puts the failure on its row.
                        Levantar(Grade, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(1, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                        Assert.Equal({Color.PaleGreen, Color.LightCoral, Color.PaleGreen}, Grade.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.DefaultCellStyle.BackColor).ToArray())
                        Assert.Equal("Falha NF-e", Grade.Rows(1).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value)

                        ' Clicking the failure button of that row shows why the note was refused.
                        Dim Botao As Integer = Grade.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Index
                        Grade.CurrentCell = Grade.Rows(1).Cells(Botao)
                        Levantar(Grade, "OnCellContentClick", New DataGridViewCellEventArgs(Botao, 1))
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS h35g1_teste CASCADE")
                    ConexaoBd.CnBanco.Close()
                End Try
            End Sub)

        Assert.Contains(Mensagens, Function(m) m.Contains("TRANSMISSÃO NF-e FOI DESABILITADA"))
        Assert.Contains(Mensagens, Function(m) m = "Rejeição 539: Duplicidade de NF-e")
    End Sub

End Class
