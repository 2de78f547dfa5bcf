' Each test opens the program's shared connection (ConexaoBd.CnBanco) inside Tela_Teste.Executar.
' It then builds a schema of its own holding only the rows the screen reads, and drives a screen
' that is created but never shown. A Finally block drops the schema, closes the connection and
' clears the main window. Results are gathered in a list outside the run and compared only after
' Executar returns, together with its messages, which must be empty.
Imports System.ComponentModel
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The collective printing of invoices and the chemical analysis report, on rows read from the database: the
''' seller typed on the printing screen is taken only where its branch list names the current branch as a whole
''' code, and deleting a line of an analysis report renumbers the lot's lines in their item order, with no item
''' number given twice.
''' </summary>
Public Class Impressao_Coletiva_Laudo_Tests

    <Fact>
    Public Sub Vendedor_da_impressao_coletiva_so_e_aceito_com_a_filial_inteira_na_lista_de_acesso()
        Dim Resultados As New List(Of String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Dim Icones = Tela_Teste.Principal_Sem_Login()
                ' Codigo_Filial is shared program state that the validation reads; it is saved
                ' here and restored in Finally so later tests keep their own branch.
                Dim Filial_Anterior As Long = Variaveis.Codigo_Filial
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                ' Strips the SQL Server hint and the DBO. prefix so the screen's queries find the
                ' tables through the search_path set below.
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""))
                Try
                    ' Dropping first keeps a schema left by an interrupted run from breaking the
                    ' CREATE.
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS impressao_coletiva_laudo_teste CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA impressao_coletiva_laudo_teste")
                    ConexaoBd.CnBanco.Execute("SET search_path TO impressao_coletiva_laudo_teste")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(60), X_VENDEDOR INT, DS_FILIAIS_ACESSO VARCHAR(60), DS_FILIAL_ENTIDADE VARCHAR(60))")
                    ' Seller 7 works in branches 12 and 20 only; 8 and 9 work in branch 2 among others.
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_ENTIDADES VALUES (7, 'VENDEDOR DAS FILIAIS 12 E 20', 1, '12;20', NULL), " &
                                              "(8, 'VENDEDOR DAS FILIAIS 1 E 2', 1, '1;2', NULL), (9, 'VENDEDOR DAS FILIAIS 2 E 5', 1, '2;5', NULL)")
                    ' Branch 2 is the telling case: seller 7's list 12;20 holds the character 2
                    ' inside both codes but not as a whole code, so only a whole-code match
                    ' refuses it.
                    Variaveis.Codigo_Filial = 2

                    Using Tela As New frm_Impressao_Coletiva_Notas_Fiscais
                        Tela.CreateControl()
                        Dim Vendedor = Achar(Of TextBox)(Tela, "txt_Vendedor")
                        For Each Codigo In {"7", "8", "9"}
                            Vendedor.Text = Codigo
                            ' Cleared on each pass so a name shown for the previous code cannot
                            ' pass for this one's.
                            Achar(Of Label)(Tela, "lbl_Vendedor").Text = ""
                            Dim Validacao As New CancelEventArgs
                            ' Raises the protected OnValidating as leaving the box would; Cancel
                            ' set to True means the code was refused.
                            Levantar(Vendedor, "OnValidating", Validacao)
                            ' Each entry joins the code, whether validation was cancelled, the
                            ' error text the main window's provider holds for the box, and the
                            ' label's text.
                            Resultados.Add(Codigo & ": " & Validacao.Cancel & " " & Icones.GetError(Vendedor) & Achar(Of Label)(Tela, "lbl_Vendedor").Text)
                        Next
                    End Using
                Finally
                    Variaveis.Codigo_Filial = Filial_Anterior
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS impressao_coletiva_laudo_teste CASCADE")
                    ConexaoBd.CnBanco.Close()
                    ' Clears the main window that Principal_Sem_Login set, so the next test starts
                    ' without one.
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"7: True Nenhum Vendedor com este Código.",
                      "8: False VENDEDOR DAS FILIAIS 1 E 2",
                      "9: False VENDEDOR DAS FILIAIS 2 E 5"}, Resultados.ToArray())
    End Sub

    <Fact>
    Public Sub Laudo_quimico_renumera_os_itens_do_lote_na_ordem_sem_repetir_numero()
        Dim Itens As New List(Of String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS impressao_coletiva_laudo_teste CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA impressao_coletiva_laudo_teste")
                    ConexaoBd.CnBanco.Execute("SET search_path TO impressao_coletiva_laudo_teste")
                    ' Item 3 of lot 5 was deleted; the table gives its rows back as they were written, not by item.
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS (CD_LOTE INT, CD_ITEM INT, DS_RESULTADO VARCHAR(20))")
                    ' Lot 5 holds items 4, 1 and 2 in that insert order, with lot 6 in between;
                    ' item 4 must become 3 while lot 6's item 1 stays as it is.
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS VALUES (5, 4, 'UMIDADE'), (5, 1, 'PH'), (6, 1, 'CINZAS'), (5, 2, 'DENSIDADE')")

                    Using Tela As New frm_Laudo_Analise_Caracteristicas_Quimicas
                        Tela.CreateControl()
                        ' The lot typed here picks which rows Atualiza_Item renumbers.
                        Achar(Of TextBox)(Tela, "ed_Lote").Text = "5"
                        ' Excluir renumbers the lot's items after the delete.
                        GetType(frm_Laudo_Analise_Caracteristicas_Quimicas).GetMethod("Atualiza_Item", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    End Using
                    ' Ordering on lot, item and result makes the list independent of the table's
                    ' row order.
                    Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_LOTE || ':' || CD_ITEM || ':' || DS_RESULTADO AS DS FROM SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS ORDER BY CD_LOTE, CD_ITEM, DS_RESULTADO")
                    Do While Not Rs.EOF
                        Itens.Add(CStr(Rs.Fields("DS").Value))
                        Rs.MoveNext()
                    Loop
                    Rs.Close()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS impressao_coletiva_laudo_teste CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        ' Lot 5's items 1, 2 and 4 become 1, 2 and 3, keeping PH, DENSIDADE and UMIDADE in their
        ' item order; lot 6 is untouched.
        Assert.Equal({"5:1:PH", "5:2:DENSIDADE", "5:3:UMIDADE", "6:1:CINZAS"}, Itens.ToArray())
    End Sub

End Class
