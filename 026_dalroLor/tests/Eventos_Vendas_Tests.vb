Imports System.Reflection
Imports dalroLor

''' <summary>
''' Sales, orders, service orders: the grouped invoicing screen as a user drives it. Its
''' Load, look-up fields, searches and prints name frm_Principal (status bar, error icons, search and
''' report screens), which Mono can't load, so the screen is driven through the handlers that run
''' here: the vendor field's key filter, the document range, and the select/clear-all menus over the
''' orders and invoices read from the database.
''' </summary>
Public Class Eventos_Vendas_Tests

    Private Shared Function Menu(Tela As Form, Nome As String) As ToolStripItem
        Return CType(Tela.GetType().GetProperty(Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela), ToolStripItem)
    End Function

    Private Shared Function Ler(Sql As String) As DataTable
        Dim Tabela As New DataTable
        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute(Sql)
        For i As Integer = 0 To Rs.Fields.Count - 1
            Tabela.Columns.Add(Rs.Fields(i).Name.ToUpperInvariant(), If(Rs.Fields(i).Name.ToUpperInvariant().StartsWith("X_"), GetType(Integer), GetType(String)))
        Next
        Do While Not Rs.EOF
            Tabela.Rows.Add(Enumerable.Range(0, Rs.Fields.Count).Select(Function(i) Rs.Fields(i).Value).ToArray())
            Rs.MoveNext()
        Loop
        Rs.Close()
        Return Tabela
    End Function

    <Fact>
    Public Sub Faturamento_agrupado_filtra_vendedor_e_marca_pedidos_e_notas_do_banco()
        Tela_Teste.Executar(
            Sub()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS eventos_vendas_teste CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA eventos_vendas_teste")
                    ConexaoBd.CnBanco.Execute("SET search_path TO eventos_vendas_teste")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_PEDIDOS_FATURAMENTO_AGRUPADO (CD_PEDIDO INT, DS_CLIENTE VARCHAR(40), X_FATURAR INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TMP_PEDIDOS_FATURAMENTO_AGRUPADO VALUES (501, 'ALFA', 0), (502, 'BETA', 0), (503, 'ALFA', 0)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, NR_DOCUMENTO VARCHAR(10), DS_ORIGEM_NF VARCHAR(3), CD_STATUS_NFE_RETORNO VARCHAR(5), X_IMPRIMIR INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_NOTAS_FATURAMENTO VALUES (10, '701', 'NFV', '100', 0), (11, '702', 'NFV', '539', 0), (12, '90', 'NFO', '100', 0)")

                    Using Tela As New frm_Pedidos_Faturamento_Agrupado
                        Tela.CreateControl()

                        ' The vendor filter takes digits only.
                        Dim Tecla As New KeyPressEventArgs("A"c)
                        Levantar(Achar(Of TextBox)(Tela, "txt_Vendedor"), "OnKeyPress", Tecla)
                        Assert.Equal(ChrW(0), Tecla.KeyChar)

                        ' An empty final document number takes the initial one.
                        Achar(Of TextBox)(Tela, "txt_NrDocumento_Inicial").Text = "701"
                        Dim Final = Achar(Of TextBox)(Tela, "txt_NrDocumento_Final")
                        Final.Text = ""
                        Levantar(Final, "OnValidating", New System.ComponentModel.CancelEventArgs())
                        Assert.Equal("701", Final.Text)

                        ' The orders listed, as the database holds them: "select all" marks every
                        ' one for invoicing and "clear all" unmarks them.
                        Dim Pedidos = CType(GetType(frm_Pedidos_Faturamento_Agrupado).GetField("Ds_Pedidos", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), DataSet)
                        Dim Tabela = Ler("SELECT * FROM TMP_PEDIDOS_FATURAMENTO_AGRUPADO ORDER BY CD_PEDIDO")
                        Tabela.TableName = "TMP_PEDIDOS_FATURAMENTO_AGRUPADO"
                        Pedidos.Tables.Add(Tabela)
                        Dim Grade_Pedidos = Achar(Of DataGridView)(Tela, "dgv_Pedidos")
                        Grade_Pedidos.AutoGenerateColumns = False
                        Grade_Pedidos.DataSource = Tabela

                        Menu(Tela, "btn_Todos").PerformClick()
                        Assert.Equal({1, 1, 1}, Tabela.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("X_FATURAR"))).ToArray())
                        Menu(Tela, "btn_Nenhum").PerformClick()
                        Assert.Equal({0, 0, 0}, Tabela.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("X_FATURAR"))).ToArray())

                        ' The invoices found: only the authorised sales invoice is marked by
                        ' "authorised", only the refused one by "pending"; the other-notes invoice
                        ' is left alone.
                        Dim Notas = Ler("SELECT * FROM SEL_NOTAS_FATURAMENTO ORDER BY CD_LANCAMENTO")
                        Dim Grade_Notas = Achar(Of DataGridView)(Tela, "dgv_Nota")
                        Grade_Notas.AutoGenerateColumns = False
                        Grade_Notas.DataSource = Notas
                        Dim Marcadas = Function() Grade_Notas.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CInt(r.Cells("X_IMPRIMIR").Value)).ToArray()

                        Menu(Tela, "btn_NF_Venda_Autorizadas").PerformClick()
                        Assert.Equal({1, 0, 0}, Marcadas())
                        Menu(Tela, "btn_NF_Venda_Pendentes").PerformClick()
                        Assert.Equal({1, 1, 0}, Marcadas())
                        Menu(Tela, "btn_Nenhum_NF_Venda_Autorizadas").PerformClick()
                        Assert.Equal({0, 1, 0}, Marcadas())
                        Menu(Tela, "btn_Nenhum_NF_Venda_Pendente").PerformClick()
                        Assert.Equal({0, 0, 0}, Marcadas())
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS eventos_vendas_teste CASCADE")
                    ConexaoBd.CnBanco.Close()
                End Try
            End Sub)
    End Sub

End Class
