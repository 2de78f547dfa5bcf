Imports System.Reflection
Imports dalroLor

''' <summary>
''' Other notes / fiscal: the NF-e reference screen of the other notes as a user drives it.
''' Its Shown (toolbar images, hints) and the field checks' error icons name frm_Principal, and the
''' item and note screens' Load, toolbar and look-ups name frm_Principal and frm_Outras_Notas, which
''' Mono can't load; here the screen is loaded for a note, references the NF-e picked from the search
''' grid and the one typed by hand, and refuses the same key twice, all through the database.
''' </summary>
Public Class Eventos_Outras_Notas_Tests

    Private Shared Function Referencias(Nota As Integer) As List(Of String)
        Dim Chaves As New List(Of String)
        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT NR_DOCUMENTO, NR_CHAVE_NFE FROM dbo.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA WHERE CD_NOTA = " & Nota & " ORDER BY NR_DOCUMENTO")
        Do While Not Rs.EOF
            Chaves.Add(CStr(Rs.Fields(0).Value) & ":" & CStr(Rs.Fields(1).Value))
            Rs.MoveNext()
        Loop
        Rs.Close()
        Return Chaves
    End Function

    <Fact>
    Public Sub Referencias_de_NFe_da_nota_vem_da_pesquisa_e_da_digitacao_sem_repetir()
        Const Chave_Pesquisa As String = "35240112345678000199550010000005011000000011"
        Const Chave_Digitada As String = "41240198765432000155550020000012341000000027"
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Try
                    ' The note's SQL names its tables under DBO.
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA IF NOT EXISTS dbo")
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE dbo.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA (CD_NOTA INT, NR_DOCUMENTO INT, NR_CHAVE_NFE VARCHAR(44), DS_UF VARCHAR(2), " &
                                              "DT_EMISSAO TIMESTAMP, NR_CNPJ VARCHAR(18), DS_MODALIDADE VARCHAR(2), NR_SERIE VARCHAR(3))")
                    ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA (CD_NOTA, NR_DOCUMENTO, NR_CHAVE_NFE) VALUES (10, 300, 'K300'), (11, 400, 'K400')")
                    Variaveis.frm_Nome = ""

                    Using Tela As New frm_PesqNFe
                        Tela.CreateControl()
                        GetType(frm_PesqNFe).GetField("CodigoNotaVinculo", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, 10)
                        Dim Referenciadas = Achar(Of DataGridView)(Tela, "dgv_Detalhamento_NFReferenciada")
                        Dim Linhas = Function() Referenciadas.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Count()

                        ' Opening the screen lists the note's own references only; typing by hand is off.
                        Levantar(Tela, "OnLoad", EventArgs.Empty)
                        Assert.Equal(1, Linhas())
                        Assert.False(Achar(Of TextBox)(Tela, "ed_NFE").Enabled)

                        ' A NF-e picked from the search grid (double click) is referenced.
                        Dim Pesquisa = Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                        Dim Achadas As New DataTable
                        For Each Coluna In {"DS_ORIGEM", "DS_ENTIDADE", "DT_EMISSAO", "NR_DOCUMENTO", "NR_CHAVE_NFE", "CD_LANCAMENTO"}
                            Achadas.Columns.Add(Coluna)
                        Next
                        Achadas.Rows.Add("NFV", "CLIENTE", "01/01/2024", "501", Chave_Pesquisa, "77")
                        Pesquisa.AutoGenerateColumns = False
                        Pesquisa.DataSource = Achadas
                        Pesquisa.CurrentCell = Pesquisa.Rows(0).Cells("NR_DOCUMENTO")
                        Levantar(Pesquisa, "OnDoubleClick", EventArgs.Empty)
                        Assert.Equal({"300:K300", "501:" & Chave_Pesquisa}, Referencias(10).ToArray())
                        Assert.Equal(2, Linhas())

                        ' A NF-e not in the system: the option opens the fields, the key takes digits only
                        ' and Enter on the number references it.
                        Dim Informar = Achar(Of CheckBox)(Tela, "X_informar_NF")
                        Levantar(Informar, "OnClick", EventArgs.Empty)
                        Assert.True(Informar.Checked)
                        Dim Chave = Achar(Of TextBox)(Tela, "ed_NFE")
                        Dim Numero = Achar(Of TextBox)(Tela, "ed_Documento")
                        Assert.True(Chave.Enabled)
                        Dim Letra As New KeyPressEventArgs("A"c)
                        Levantar(Chave, "OnKeyPress", Letra)
                        Assert.Equal(ChrW(0), Letra.KeyChar)
                        Chave.Text = Chave_Digitada
                        Numero.Text = "1234"
                        Levantar(Numero, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                        Assert.Equal({"300:K300", "501:" & Chave_Pesquisa, "1234:" & Chave_Digitada}, Referencias(10).ToArray())
                        Assert.Equal(3, Linhas())
                        Assert.Equal("", Chave.Text)

                        ' The same key again is refused; the other note's reference is untouched.
                        Chave.Text = Chave_Digitada
                        Numero.Text = "1234"
                        Levantar(Numero, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                        Assert.Equal(3, Referencias(10).Count)
                        Assert.Equal({"400:K400"}, Referencias(11).ToArray())
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA")
                    ConexaoBd.CnBanco.Close()
                End Try
            End Sub)
        Assert.Equal({"NF-e já Referenciada nesta Nota."}, Mensagens.ToArray())
    End Sub

End Class
