Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The purchase reports screen (frm_Rel_Compras): the rows its report routines put in TMP_COMPRAS for the current user,
''' against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK),
''' ISNULL, CONVERT(DATETIME, ..., 102) and CONVERT(VARCHAR, ..., style)). The report and layout combos are left empty,
''' so no layout opens.
''' </summary>
Public Class Rel_Compras_Tests

    ''' <summary>
    ''' CONVERT(VARCHAR, column, 110 or 112) as SQL Server writes the date (mm-dd-yyyy, yyyymmdd); a quoted text stays
    ''' the text.
    ''' </summary>
    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), " WITH \(NOLOCK\)", "", RegexOptions.IgnoreCase)
        Sql = Regex.Replace(Sql, "ISNULL\(", "COALESCE(")
        Sql = Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
        Sql = Regex.Replace(Sql, "CONVERT\(VARCHAR, ('[^']*'), \d+\)", "$1")
        Sql = Regex.Replace(Sql, "CONVERT\(VARCHAR, (\w+), 110\)", "to_char($1, 'MM-DD-YYYY')")
        Return Regex.Replace(Sql, "CONVERT\(VARCHAR, (\w+), 112\)", "to_char($1, 'YYYYMMDD')")
    End Function

    ''' <summary>A table with these columns: codes (CD_) whole numbers, dates (DT_) timestamps, NR_/VL_/AL_ numbers, the rest text.</summary>
    Private Shared Function Tabela(Nome As String, Colunas As String) As String
        Return "CREATE TABLE " & Nome & " (" & String.Join(", ", Colunas.Split(","c).Select(Function(Coluna) Coluna.Trim()).Select(
            Function(Coluna) Coluna & If(Coluna.StartsWith("CD_"), " INT", If(Coluna.StartsWith("DT_"), " TIMESTAMP",
                                         If(Coluna.StartsWith("NR_") OrElse Coluna.StartsWith("VL_") OrElse Coluna.StartsWith("AL_"), " NUMERIC", " TEXT"))))) & "); "
    End Function

    ''' <summary>TMP_COMPRAS with every column the purchase and serial number reports write.</summary>
    Private Const Temporaria As String =
        "CD_USUARIO, CD_ENTRADA, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, NR_PLACA, CD_CME, CD_LOTE, CD_CONTA_CONTABIL, CD_FORNECEDOR, " &
        "CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_EXTENSAO, DS_NATUREZA_OPERACAO, DT_EMISSAO, " &
        "DT_ENTRADA, NR_DOCUMENTO, NR_QUANTIDADE, NR_QUANTIDADE_PESO, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, " &
        "VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_IPI, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_FUNRURAL, " &
        "NR_QUALIFICACAO_FORNECEDOR, DT_ACEITE_MERCADORIA, CD_USUARIO_CONFERENTE, CD_USUARIO_COMPRADOR, DS_OBSERVACAO_QUALIFICACAO, " &
        "DS_LOGIN_CONFERENTE, DS_USUARIO_COMPRADOR, VL_FCP_ST, AL_IMPOSTO_SELETIVO, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, VL_BASE_CBS, " &
        "VL_BASE_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_CBS, AL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, " &
        "VL_IMPOSTO_SELETIVO, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, " &
        "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, DS_NR_SERIE, NR_QUANTIDADE_SERIE"

    ''' <summary>The columns the report views (SRE_REL_COMPRAS, SRE_REL_COMPRAS_NUMEROS_SERIES) give.</summary>
    Private Const Visao As String =
        "CD_ENTRADA, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, NR_PLACA, CD_CME, CD_LOTE, CD_CONTA_CONTABIL, CD_ENTIDADE, CD_TRANSPORTADOR, " &
        "CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_EXTENSAO, DS_NATUREZA, DT_EMISSAO, DT_ENTRADA, DT_CADASTRO, " &
        "NR_DOCUMENTO, NR_QUANTIDADE, NR_INDICE, VL_UNITARIO, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_PIS, " &
        "VL_COFINS, VL_IPI, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_FUNRURAL, NR_QUALIFICACAO_FORNECEDOR, " &
        "DT_ACEITE_MERCADORIA, CD_USUARIO_CONFERENTE, CD_USUARIO_COMPRADOR, DS_OBSERVACAO_QUALIFICACAO, DS_LOGIN_CONFERENTE, " &
        "DS_USUARIO_COMPRADOR, VL_FCP_ST, AL_IMPOSTO_SELETIVO, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, VL_BASE_CBS, VL_BASE_IMPOSTO_SELETIVO, " &
        "VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_CBS, AL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, " &
        "AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, " &
        "DS_NR_SERIE, NR_QUANTIDADE_SERIE"

    ''' <summary>
    ''' Runs report routine Rotina of a designer-built screen for dates Inicial to Final after Preparar has filled its
    ''' fields, with view Nome_Visao holding the entries given as (CD_ENTRADA, CD_EMPRESA, DT_EMISSAO, DT_CADASTRO); gives
    ''' the entries the routine put in TMP_COMPRAS for user 1.
    ''' </summary>
    Private Shared Function Entradas(Esquema As String, Nome_Visao As String, Linhas_Visao As String, Rotina As String,
                                     Inicial As String, Final As String, Preparar As Action(Of frm_Rel_Compras), ByRef Mostradas As List(Of String)) As String()
        Dim Lidas As String() = Nothing
        Mostradas = Tela_Teste.Na_Filial(Esquema,
            Tabela("TMP_COMPRAS", Temporaria) & Tabela(Nome_Visao, Visao) &
            "INSERT INTO " & Nome_Visao & " (CD_ENTRADA, CD_EMPRESA, DT_EMISSAO, DT_CADASTRO) VALUES " & Linhas_Visao,
            AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Rel_Compras)()
                    ' Set by the screen's Load from the company: a company without the public-sector wording.
                    Dim Campo = GetType(frm_Rel_Compras).GetField("_adequacaoRamoAtividade", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Dim Adequacao = Runtime.Serialization.FormatterServices.GetUninitializedObject(Campo.FieldType)
                    Campo.FieldType.GetField("_existeAdequacao", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Adequacao, False)
                    Campo.SetValue(Tela, Adequacao)
                    Achar(Of Control)(Tela, "txt_DtInicial").Text = Inicial
                    Achar(Of Control)(Tela, "txt_DtFinal").Text = Final
                    Preparar(Tela)
                    GetType(frm_Rel_Compras).GetMethod(Rotina, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Lidas = Tela_Teste.Linhas("SELECT CD_ENTRADA FROM TMP_COMPRAS WHERE CD_USUARIO = 1 ORDER BY CD_ENTRADA")
            End Sub)
        Return Lidas
    End Function

    ''' <summary>
    ''' Serial number report for March 2026 and company "1;" (the list ends with its separator): entry 10 of company 1
    ''' goes to the report; entry 20 of company 2 and entry 30 of April don't.
    ''' </summary>
    <Fact>
    Public Sub Numeros_de_serie_com_lista_de_empresas_terminada_no_separador_gera_o_relatorio()
        Dim Mostradas As List(Of String) = Nothing
        Dim Lidas = Entradas("rel_compras_series", "SRE_REL_COMPRAS_NUMEROS_SERIES",
                             "(10, 1, '2026-03-10', NULL), (20, 2, '2026-03-10', NULL), (30, 1, '2026-04-10', NULL)",
                             "Compras_Numero_Series", "01/03/2026", "31/03/2026",
                             Sub(Tela) Achar(Of Control)(Tela, "ed_Empresa").Text = "1;", Mostradas)
        Assert.Empty(Mostradas)
        Assert.Equal({"10"}, Lidas)
    End Sub

    ''' <summary>
    ''' Purchase report by registration date from 15/12/2025 to 10/01/2026, across the turn of the year: entries 10
    ''' (20/12/2025) and 20 (05/01/2026) go to the report; entry 30 (01/06/2025) doesn't.
    ''' </summary>
    <Fact>
    Public Sub Compras_por_data_de_cadastro_na_virada_do_ano_traz_os_dois_anos()
        Dim Mostradas As List(Of String) = Nothing
        Dim Lidas = Entradas("rel_compras_cadastro", "SRE_REL_COMPRAS",
                             "(10, 1, '2025-12-20', '2025-12-20 09:30'), (20, 1, '2026-01-05', '2026-01-05 17:00'), (30, 1, '2025-06-01', '2025-06-01 08:00')",
                             "Compras", "15/12/2025", "10/01/2026",
                             Sub(Tela) CType(Achar(Of Control)(Tela, "cmb_Data_Filtrar"), ComboBox).SelectedIndex = 2, Mostradas)
        Assert.Empty(Mostradas)
        Assert.Equal({"10", "20"}, Lidas)
    End Sub

End Class
