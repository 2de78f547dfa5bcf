Imports System.Reflection
Imports dalroLor

''' <summary>
''' Stock, management panel, pending lists: the pending quotes screen as a user drives
''' it. The other handlers of those screens (Load, look-up Validating, Novo/Salvar/Pesquisar, the searches) name
''' frm_Principal (status bar, error icons, period) or another default instance, which Mono can't
''' load, so the screen's item discount check, its filter keys and Sair are what run here, on items
''' read from the database.
''' </summary>
Public Class Eventos_Estoque_Pendencias_Tests

    <Fact>
    Public Sub Orcamentos_pendentes_filtra_teclas_mostra_descontos_dos_itens_e_sai()
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS eventos_estoque_pendencias_teste CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA eventos_estoque_pendencias_teste")
                    ConexaoBd.CnBanco.Execute("SET search_path TO eventos_estoque_pendencias_teste")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_ORCAMENTOS_ITENS_PESQUISA (CD_ORCAMENTO INT, CD_ITEM INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(60), " &
                                              "NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), PR_DESCONTO NUMERIC(12,2), VL_DESCONTO NUMERIC(12,2))")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_ORCAMENTOS_ITENS_PESQUISA VALUES (15, 1, 7, 'PARAFUSO SEXTAVADO', 10, 5, 50, 10, 5), (15, 2, 8, 'ARRUELA LISA', 4, 2, 8, 0, 0)")

                    Using Tela As New frm_Busca_Orcamentos_Pendentes
                        Dim Barra = CType(Tela.Controls.Find("Nav_Bar", True)(0), ToolStrip)
                        Dim Status = CType(Tela.Controls.Find("txt_Status", True)(0), TextBox)
                        Dim Valor = CType(Tela.Controls.Find("txt_VlInicial", True)(0), TextBox)
                        Dim Itens_Grade = CType(Tela.Controls.Find("dgv_Detalhamento", True)(0), DataGridView)
                        Tela.CreateControl()

                        ' The status filter takes a ';' list of codes and no letters; the value range only numbers.
                        Dim Tecla As New KeyPressEventArgs(";"c)
                        Levantar(Status, "OnKeyPress", Tecla)
                        Assert.Equal(";"c, Tecla.KeyChar)
                        Tecla = New KeyPressEventArgs("x"c)
                        Levantar(Status, "OnKeyPress", Tecla)
                        Assert.Equal(ChrW(0), Tecla.KeyChar)
                        Tela.ActiveControl = Valor
                        Tecla = New KeyPressEventArgs("x"c)
                        Levantar(Valor, "OnKeyPress", Tecla)
                        Assert.Equal(ChrW(0), Tecla.KeyChar)

                        ' The items of quote 15 as the detail grid shows them.
                        Dim Itens As New DataTable
                        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO " &
                                                                              "FROM SEL_ORCAMENTOS_ITENS_PESQUISA WHERE CD_ORCAMENTO = 15 ORDER BY CD_ITEM")
                        For i As Integer = 0 To Rs.Fields.Count - 1
                            Itens.Columns.Add(Rs.Fields(i).Name.ToUpperInvariant())
                        Next
                        Do While Not Rs.EOF
                            Itens.Rows.Add(Enumerable.Range(0, Rs.Fields.Count).Select(Function(i) Rs.Fields(i).Value).ToArray())
                            Rs.MoveNext()
                        Loop
                        Rs.Close()
                        Itens_Grade.AutoGenerateColumns = False
                        Itens_Grade.DataSource = Itens
                        Assert.Equal(2, Itens_Grade.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))

                        ' Verificar Desconto lists the discounted item only.
                        Barra.Items("btn_Verificar_Desconto").PerformClick()

                        ' Sair closes the screen.
                        Barra.Items("btn_Sair").PerformClick()
                        Assert.True(Tela.IsDisposed)
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS eventos_estoque_pendencias_teste CASCADE")
                    ConexaoBd.CnBanco.Close()
                End Try
            End Sub)

        Dim Descontos = Mensagens.SingleOrDefault(Function(m) m IsNot Nothing AndAlso m.StartsWith("INFORMAÇÕES DOS DESCONTOS"))
        Assert.NotNull(Descontos)
        Assert.Contains("7 - PARAFUSO SEXTAVADO", Descontos)
        Assert.DoesNotContain("ARRUELA", Descontos)
    End Sub

End Class
