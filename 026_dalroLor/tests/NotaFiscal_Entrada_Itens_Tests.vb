Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The items of an inbound invoice (frm_NotaFiscal_Entrada_Itens) and their serial numbers
''' (frm_NotaFiscal_Entrada_Itens_Numero_Serie), as a user saves them, against a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK), GETDATE). Each message box is
''' answered by closing it, which is no "No".
''' </summary>
Public Class NotaFiscal_Entrada_Itens_Tests

    Private Const Esquema As String = "notafiscal_entrada_itens_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", "", Compare:=CompareMethod.Text), "GETDATE()", "NOW()"))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute(Tabelas)
                    Variaveis.Codigo_Empresa = 1
                    Variaveis.Codigo_Filial = 1
                    Variaveis.Codigo_Usuario = 1
                    Acao()
                Finally
                    Dim Forms = Tela_Teste.Formularios()
                    For Each Tela In {"frm_NotaFiscal_Entrada", "frm_NotaFiscal_Entrada_Itens"}
                        Forms.GetType().GetProperty(Tela).SetValue(Forms, Nothing)
                    Next
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
    End Function

    ''' <summary>
    ''' The items screen as its designer builds it, made the program's default instance (its field initialisers ask
    ''' the IoC kernel for a data context, which none of these jobs uses), showing item Item of entry Entrada.
    ''' </summary>
    Private Shared Function Tela_Itens(Entrada As Integer, Item As Integer) As frm_NotaFiscal_Entrada_Itens
        Dim Tela = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_NotaFiscal_Entrada_Itens)), frm_NotaFiscal_Entrada_Itens)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(Tela, Nothing)
        GetType(frm_NotaFiscal_Entrada_Itens).GetMethod("InitializeComponent", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
        GetType(frm_NotaFiscal_Entrada_Itens).GetField("TbNFEntradaItens", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, New ADODB.Recordset)
        Dim Forms = Tela_Teste.Formularios()
        Forms.GetType().GetField("m_frm_NotaFiscal_Entrada_Itens", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Forms, Tela)
        Achar(Of TextBox)(Tela, "ed_Entrada").Text = CStr(Entrada)
        Achar(Of TextBox)(Tela, "ed_Item").Text = CStr(Item)
        Return Tela
    End Function

    Private Shared Function Salvar(Tela As Form) As ToolStripButton
        Return CType(Tela.GetType().GetProperty("btn_Salvar", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela), ToolStripButton)
    End Function

    Private Shared Sub Chamar(Tela As Form, Metodo As String, ParamArray Argumentos As Object())
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>
    ''' Entry 9 carries 10,00 of freight: the user confirms the apportionment, but the item lacks its product, so the
    ''' save is refused. The entry keeps its freight, in the database and on its screen.
    ''' </summary>
    <Fact>
    Public Sub Item_recusado_nao_apaga_o_frete_da_nota()
        Dim Frete As Object = Nothing
        Dim Frete_Na_Tela As String = Nothing
        Com_Banco("CREATE TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_ENTRADA INT, AL_ICMS_FRETEAP NUMERIC, VL_FRETEAP NUMERIC, VL_FRETENF NUMERIC, " &
                  "VL_SEGURO NUMERIC, VL_OUTRAS NUMERIC, VL_OUTRAS_DESPESAS NUMERIC, VL_DESCONTO NUMERIC); " &
                  "INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA VALUES (9, 0, 10, 0, 0, 0, 0, 0)",
            Sub()
                Dim Forms = Tela_Teste.Formularios()
                Dim Nota = CType(Forms.GetType().GetProperty("frm_NotaFiscal_Entrada").GetValue(Forms), Form)
                For Each Campo In {"txt_VlFrete_NF", "txt_VlOutras", "txt_VlOutras_Despesas", "txt_VlSeguro", "txt_VlDesconto"}
                    Achar(Of TextBox)(Nota, Campo).Text = "0,00"
                Next
                Achar(Of TextBox)(Nota, "txt_VlFrete_Conhecimento").Text = "10,00"
                Using Tela = Tela_Itens(9, 1)
                    Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "5,00"
                    Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "1"
                    Salvar(Tela).Enabled = True
                    Chamar(Tela, "Gravar", CByte(0))
                End Using
                Frete = ConexaoBd.CnBanco.Execute("SELECT VL_FRETEAP FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = 9").Fields(0).Value
                Frete_Na_Tela = Achar(Of TextBox)(Nota, "txt_VlFrete_Conhecimento").Text
            End Sub)
        Assert.Equal(10D, CDec(Frete))
        Assert.Equal("10,00", Frete_Na_Tela)
    End Sub

    ''' <summary>
    ''' Serial ABC123 of item 1 of entry 9, opened from the grid and saved again with only a note: the row's own serial
    ''' is no duplicate, so the save goes on with the serial kept in its field.
    ''' </summary>
    <Fact>
    Public Sub Serie_existente_regravada_nao_e_duplicada()
        Dim Serie As String = Nothing
        Dim Mensagens = Com_Banco(
            "CREATE TABLE SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE (CD_ID INT, CD_USUARIO INT, DS_LOGIN VARCHAR(20), CD_USUARIOAT INT, " &
            "DS_LOGINAT VARCHAR(20), CD_ENTRADA INT, CD_ITEM INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(50), DS_UNIDADE VARCHAR(10), " &
            "NR_QUANTIDADE_COMPRA NUMERIC, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_NR_SERIE VARCHAR(50), NR_CNPJ_IMPORTADOR VARCHAR(20), " &
            "DS_OBS VARCHAR(200)); " &
            "INSERT INTO SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE (CD_ID, CD_ENTRADA, CD_ITEM, CD_MATERIAL, DS_NR_SERIE) VALUES (1, 9, 1, 5, 'ABC123'); " &
            "CREATE VIEW TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE AS SELECT * FROM SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE; " &
            "CREATE TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_ENTRADA INT, CD_STATUS INT, CD_EMPRESA INT, CD_FILIAL INT); " &
            "INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA VALUES (9, 1, 1, 1); " &
            "CREATE TABLE TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE (NR_SERIE VARCHAR(50), CD_EMPRESA INT, CD_FILIAL INT)",
            Sub()
                Using Itens = Tela_Itens(9, 1)
                    Achar(Of TextBox)(Itens, "txt_Produto").Text = "5"
                    Achar(Of TextBox)(Itens, "txt_NrQuantidade").Text = "2"
                    Using Tela As New frm_NotaFiscal_Entrada_Itens_Numero_Serie
                        Dim Registro = CType(GetType(frm_NotaFiscal_Entrada_Itens_Numero_Serie).GetField("TbSerie", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ADODB.Recordset)
                        Registro.ActiveConnection = ConexaoBd.CnBanco
                        Registro.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        Achar(Of TextBox)(Tela, "ed_Entrada").Text = "9"
                        Variaveis.Codigo_Pesquisado = 1
                        Chamar(Tela, "Localizar")
                        Achar(Of TextBox)(Tela, "txt_OBS").Text = "CONFERIDA"
                        Salvar(Tela).Enabled = True
                        Chamar(Tela, "Gravar", CByte(0))
                        Serie = Achar(Of TextBox)(Tela, "txt_Serie").Text
                    End Using
                End Using
            End Sub)
        Assert.DoesNotContain(Mensagens, Function(m) m IsNot Nothing AndAlso m.StartsWith("JÁ EXISTE UMA SÉRIE"))
        Assert.Equal("ABC123", Serie)
    End Sub

End Class
