Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The import screens of receipts, payroll and stock counts, the lot split and the login
''' settings: the login settings a user saves (connection, updater, zoom, multiple connection) come back when
''' the screen is opened again; the lot split sets a quantity above the lot's stock back to zero and takes
''' a cleared quantity as zero, with the informed total following each edit; and the payroll file's lines go
''' into the import table each with its own summary, on the program's connection to a schema of this test
''' (SQL Server's dialect translated as in Modulos_Tests).
''' </summary>
Public Class Importar_Cupom_Folha_Tests

    ''' <summary>
    ''' The settings files sit in the program's folder (My.Application.Info.DirectoryPath); the ones found there
    ''' are put back after the test.
    ''' </summary>
    <Fact>
    Public Sub Configuracao_do_login_gravada_volta_ao_abrir_a_tela()
        Dim Lidas As New List(Of String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Dim Aplicacao = GetType(frm_Principal).Assembly.GetType("dalroLor.My.MyProject").GetProperty("Application", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
                Dim Pasta As String = CType(Aplicacao, Microsoft.VisualBasic.ApplicationServices.ApplicationBase).Info.DirectoryPath
                Dim Arquivos = {Pasta & "\PROAPP.XML", Pasta & "\PROAPP_DADOS.XML", Pasta & "\User_PROAPP.XML"}
                Dim Guardados = Arquivos.Select(Function(a) If(File.Exists(a), File.ReadAllBytes(a), Nothing)).ToArray()
                Try
                    For Each Arquivo In Arquivos
                        If File.Exists(Arquivo) Then File.Delete(Arquivo)
                    Next

                    ' The first save writes the three files; the second, of another connection than the one chosen at
                    ' login, adds it to PROAPP.XML.
                    For Each Nome In {"TESTE", "OUTRA"}
                        ConexaoBd.NomeConexaoSelecionada = "TESTE"
                        Gravar_Configuracao(Nome, If(Nome = "TESTE", "10.0.0.5", "10.0.0.9"), "150 %", "Não")
                        ConexaoBd.NomeConexaoSelecionada = Nome
                        Using Tela As New frm_Login_Configuracao
                            Tela.CreateControl()
                            Levantar(Tela, "OnLoad", EventArgs.Empty)
                            Lidas.Add(String.Join("|", Achar(Of TextBox)(Tela, "txt_Conexao").Text, Achar(Of TextBox)(Tela, "txt_IP").Text,
                                                  Achar(Of TextBox)(Tela, "txt_Database").Text, Achar(Of TextBox)(Tela, "txt_Usuario").Text,
                                                  Achar(Of TextBox)(Tela, "txt_Senha").Text, Trim(Achar(Of TextBox)(Tela, "txt_Atualizador").Text),
                                                  Achar(Of ComboBox)(Tela, "cmb_Zoom").Text, Achar(Of ComboBox)(Tela, "cmb_Conexao_Multipla").Text))
                        End Using
                    Next
                Finally
                    For i As Integer = 0 To Arquivos.Length - 1
                        If Guardados(i) IsNot Nothing Then
                            File.WriteAllBytes(Arquivos(i), Guardados(i))
                        ElseIf File.Exists(Arquivos(i)) Then
                            File.Delete(Arquivos(i))
                        End If
                    Next
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"TESTE|10.0.0.5|SEGURANCA|sa|segredo|C:\ATUALIZA\UPDATE.EXE|150 %|Não",
                      "OUTRA|10.0.0.9|SEGURANCA|sa|segredo|C:\ATUALIZA\UPDATE.EXE|150 %|Não"}, Lidas.ToArray())
    End Sub

    ''' <summary>The settings as a user types them on the screen and saves them with Gravar.</summary>
    Private Shared Sub Gravar_Configuracao(Nome As String, IP As String, Zoom As String, Multipla As String)
        Dim Tela As New frm_Login_Configuracao
        Tela.CreateControl()
        Levantar(Tela, "OnLoad", EventArgs.Empty)
        Achar(Of TextBox)(Tela, "txt_Conexao").Text = Nome
        Achar(Of TextBox)(Tela, "txt_IP").Text = IP
        Achar(Of TextBox)(Tela, "txt_Database").Text = "SEGURANCA"
        Achar(Of TextBox)(Tela, "txt_Usuario").Text = "sa"
        Achar(Of TextBox)(Tela, "txt_Senha").Text = "segredo"
        Achar(Of TextBox)(Tela, "txt_Atualizador").Text = "C:\ATUALIZA\UPDATE.EXE"
        Achar(Of ComboBox)(Tela, "cmb_Zoom").Text = Zoom
        Achar(Of ComboBox)(Tela, "cmb_Conexao_Multipla").Text = Multipla
        ' Gravar closes the screen itself.
        Levantar(Achar(Of Button)(Tela, "cmd_Gravar"), "OnClick", EventArgs.Empty)
        Assert.True(Tela.IsDisposed)
    End Sub

    <Fact>
    Public Sub Lote_acima_do_estoque_volta_a_zero_e_quantidade_apagada_conta_zero()
        Dim Passos As New List(Of String)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Using Tela As New frm_Insercao_Lotes
                    Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                    Dim Informada = Achar(Of Label)(Tela, "lbl_QuantidadeInformada")
                    ' The lots as the search brings them: lot, stock and the quantity saved before.
                    Tela.CreateControl()
                    Grade.Rows.Add(1, "LOTE 1", 10.0, 8.0)
                    Grade.Rows.Add(2, "LOTE 2", 5.0, 0.0)
                    Dim Coluna As Integer = Grade.Columns("NR_QUANTIDADE").Index
                    Grade.CurrentCell = Grade.Rows(1).Cells(Coluna)

                    ' 7 of lot 2, which has 5 in stock, then lot 2's quantity cleared.
                    For Each Valor In {CObj(7.0), CObj(DBNull.Value)}
                        Grade.CurrentCell.Value = Valor
                        Levantar(Grade, "OnCellEndEdit", New DataGridViewCellEventArgs(Coluna, 1))
                        Passos.Add(Convert.ToString(Grade.Rows(0).Cells(Coluna).Value) & "|" & Convert.ToString(Grade.Rows(1).Cells(Coluna).Value) & "|" & Informada.Text)
                    Next
                End Using
            End Sub)
        Assert.Equal({"Quantidade Informada Superior a Disponível."}, Mensagens.ToArray())
        Assert.Equal({"8|0|" & Format(8, "#0.00000"), "8|0|" & Format(8, "#0.00000")}, Passos.ToArray())
    End Sub

    Private Const Esquema As String = "importar_cupom_folha_teste"

    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Replace(Sql, " WITH (NOLOCK)", ""), "\bDBO\.", "", RegexOptions.IgnoreCase)
        Sql = Regex.Replace(Sql, "^\s*DELETE\s+(?!FROM\b)", "DELETE FROM ", RegexOptions.IgnoreCase)
        Return Replace(Sql, "@@IDENTITY", "lastval()")
    End Function

    ''' <summary>A line without the optional due date and summary follows one that has them.</summary>
    <Fact>
    Public Sub Folha_de_pagamento_sem_resumo_nao_leva_o_resumo_da_linha_anterior()
        Dim Linhas As New List(Of String)
        Dim Arquivo As String = Path.GetTempFileName()
        File.WriteAllLines(Arquivo, {"11122233344,0,0,1500,0,0,1500,05022026,SALARIO JANEIRO", "55566677788,0,0,800,0,0,800"})
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, AddressOf Traducao)
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute("CREATE FUNCTION LIMPAR_CNPJ_ALFANUMERICO(TEXT) RETURNS TEXT LANGUAGE SQL AS 'SELECT $1'")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(60), NR_CPFCNPJ VARCHAR(20)); " &
                                              "INSERT INTO TBL_ENTIDADES VALUES (1, 'ANA', '11122233344'), (2, 'BRUNO', '55566677788')")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_IMPORTAR_FOLHA_PAGAMENTO (CD_ID SERIAL, CD_USUARIO INT, CD_FUNCIONARIO INT, DS_FUNCIONARIO VARCHAR(60), " &
                                              "DS_RESUMO VARCHAR(100), VL_CREDITO NUMERIC(18,2), VL_DEBITO NUMERIC(18,2), VL_ADIANTAMENTO NUMERIC(18,2), " &
                                              "VL_TRANSFERENCIA NUMERIC(18,2), VL_SALDO NUMERIC(18,2), CD_ID_CONTA INT, DT_VENCIMENTO VARCHAR(8), X_IMPORTAR INT)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_IMPORTAR_FOLHA_PAGAMENTO_CUSTO (CD_USUARIO INT, CD_ID_FOLHA INT, X_DEBITO INT, CD_CENTRO_CUSTO INT, VL_CUSTO NUMERIC(18,2), CD_OBRA INT)")
                    Variaveis.Codigo_Usuario = 1

                    Using Tela As New frm_Importar_Folha_Pagamento
                        Tela.CreateControl()
                        Achar(Of TextBox)(Tela, "ed_Arquivo").Text = Arquivo
                        GetType(frm_Importar_Folha_Pagamento).GetMethod("Ler_Arquivo", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    End Using
                    Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT DS_FUNCIONARIO || ':' || COALESCE(DS_RESUMO, '') || ':' || COALESCE(DT_VENCIMENTO, '') AS DS FROM TMP_IMPORTAR_FOLHA_PAGAMENTO ORDER BY CD_ID")
                    Do While Not Rs.EOF
                        Linhas.Add(CStr(Rs.Fields("DS").Value))
                        Rs.MoveNext()
                    Loop
                    Rs.Close()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                    File.Delete(Arquivo)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"ANA:SALARIO JANEIRO:20260205", "BRUNO::"}, Linhas.ToArray())
    End Sub

End Class
