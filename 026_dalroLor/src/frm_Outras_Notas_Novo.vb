' Builds and runs SQL for the other-notes form. Return items are copied from purchase-entry item
' rows into issued-note items with one INSERT…SELECT, built from a column map that
' GerarScriptSqlInserirDadosNotasEmitidasItens fills through lookup helpers and
' GerarScriptSqlInsertPorSelect turns into text. Other routines renumber a note's items, recompute
' retained ICMS-ST per item, validate the exit date, call the weapons service and the TalroLix
' integration, check e-doc settings, and copy the NFe key back to the entry. Several methods read
' shared form state (txt_Codigo, txt_Entidade, Codigo_Usuario, Codigo_Filial), so those must hold
' the current note before they run.
Imports System.Text
Imports System.Reflection
Imports nMivorio.Tools.MetodosExtensao
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios.Armamento
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Fiscal
Imports System.Runtime.InteropServices
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Negocios.Estoque

Partial Public Class frm_Outras_Notas

    Inherits System.Windows.Forms.Form

#Region " Código gerado pelo Windows Form Designer "

#End Region
#Region "Devoluçoes para lancamentos de devoluções realizadas juntas"

    ''' <summary>
    ''' Each map value becomes one SELECT expression. Bare names such as "CD_MATERIAL" copy that
    ''' column from the matched entry item. Quoted text, NULL or interpolated numbers are inserted
    ''' as constants. Keys carry padding that is trimmed later. When isDevolucao is False,
    ''' DS_SITTRIBUTARIA, DS_NATUREZA and DS_CFOP copy the source columns CD_SITTRIBUTARIA,
    ''' DS_NATUREZA and DS_CFOP. When True, they become quoted values looked up from TBL_CME and
    ''' TBL_CFOP. Example: codigoLancamentoDevolucao "15" and idNotaFiscalEntradaItens "7" select
    ''' the single source row WHERE CD_ENTRADA = 15 AND CD_ID = 7.
    ''' </summary>
    Private Function GerarScriptSqlInserirDadosNotasEmitidasItens(codigoLancamento As String,
                                                                  codigoItem As Integer,
                                                                  codigoNaturezaCme As String,
                                                                  descricaoNaturezaCme As String,
                                                                  codigoLancamentoDevolucao As String,
                                                                  codigoVendedor As String,
                                                                  descricaoUnidade As String,
                                                                  idNotaFiscalEntradaItens As String,
                                                                  Optional isDevolucao As Boolean = False) As String


        Dim tabelaOrigemSelect As String = "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS"
        Dim tabelaDestinoInsert As String = "DBO.TBL_NOTAS_EMITIDAS_ITENS"
        ' Read from the temporary returns table for the current user. It is written into
        ' PR_DEVOLUCAO as a dot-decimal literal with four places.
        Dim percentualDevolucao = ObterPercentualDevolucaoItem(codigoLancamentoDevolucao, idNotaFiscalEntradaItens)
        Dim codigoSittributaria = If(Not isDevolucao, "CD_SITTRIBUTARIA", FormatarTexto(BuscarCampoTabela("DS_SITTRIBUTARIA", "TBL_CME", $"CD_CME = {codigoNaturezaCme}")))
        ' If() evaluates only the chosen branch, so the CFOP tuple is fetched only for returns.
        ' Item1 and Item2 are only read in the True branches below, where the tuple is not
        ' Nothing.
        Dim cfopNaturezaDescricao = If(Not isDevolucao, Nothing, ObterCFOPNaturezaDescricao(codigoNaturezaCme))
        Dim naturezaCme = If(Not isDevolucao, "DS_NATUREZA", FormatarTexto(cfopNaturezaDescricao.Item2))
        Dim cfop = If(Not isDevolucao, "DS_CFOP", FormatarTexto(cfopNaturezaDescricao.Item1))
        ' Nothing for codes at or below zero; the ?. operators then pass Nothing to FormatarTexto,
        ' which writes NULL for both IBS/CBS columns.
        Dim classificacaoTributaria = ObterClassificacaoTributaria(codigoNaturezaCme)

        If isDevolucao Then
            ' For returns the description passed in is ignored and replaced by DS_CME of the
            ' chosen nature.
            descricaoNaturezaCme = BuscarCampoTabela("DS_CME", "TBL_CME", $"CD_CME = {codigoNaturezaCme}")
        End If

        'Pega todos os campos da tabela de origem
        Dim campos As New Dictionary(Of String, Object) From {
            {"CD_NOTA									", $"{codigoLancamento}"},
            {"CD_ITEM									", $"{codigoItem}"},
            {"CD_USUARIO								", $"{Codigo_Usuario}"},
            {"CD_USUARIOAT							", $"{Codigo_Usuario}"},
            {"CD_CME									", $"{codigoNaturezaCme}"},
            {"DS_CME									", FormatarTexto(descricaoNaturezaCme)},
            {"CD_LANCAMENTO_DEVOLUCAO					", $"{codigoLancamentoDevolucao}"},
            {"CD_ITEM_DEVOLUCAO						", "CD_ITEM"},
            {"CD_ID_ITEM_DEVOLUCAO					", "CD_ID"},
            {"CD_CME_DEVOLUCAO						", "CD_CME"},
            {"CD_MATERIAL								", "CD_MATERIAL"},
            {"DS_MATERIAL								", "DS_MATERIAL"},
            {"CD_LOTE									", "CD_LOTE"},
            {"CD_ALMOXARIFADO							", "CD_ALMOXARIFADO"},
            {"DS_UNIDADE								", FormatarTexto(descricaoUnidade)},
            {"NR_QUANTIDADE							", "NR_QUANTIDADE"},
            {"VL_UNITARIO								", "VL_UNITARIO"},
            {"VL_TOTAL								", "VL_TOTAL"},
            {"VL_DESCONTO_ITEM						", "VL_DESCONTO_ITEM"},
            {"PR_DESCONTO								", "PR_DESCONTO"},
            {"CD_VENDEDOR								", $"{codigoVendedor}"},
            {"DS_SITTRIBUTARIA						", $"{codigoSittributaria}"},
            {"DS_NATUREZA								", $"{naturezaCme}"},
            {"DS_CFOP									", $"{cfop}"},
            {"VL_BASE_ICMS							", "VL_BASE_ICMS"},
            {"AL_ICMS									", "AL_ICMS"},
            {"VL_ICMS									", "VL_ICMS"},
            {"VL_ISENTAS_ICMS							", "VL_ISENTAS_ICMS"},
            {"VL_OUTRAS_ICMS							", "VL_OUTRAS_ICMS"},
            {"VL_BASE_ICMS_SUBST						", "VL_BASE_ICMS_SUBST"},
            {"AL_ICMS_SUBST							", "AL_ICMS_SUBST"},
            {"PR_REDUCAO_ST							", "PR_REDUCAO"},
            {"AL_MARGEM_SUBST							", "AL_MARGEM_SUBST"},
            {"VL_ICMS_SUBST							", "VL_ICMS_SUBST"},
            {"AL_ICMS_ST_RETIDO						", "PR_ST"},
            {"VL_BASE_IPI								", "VL_BASE_IPI"},
            {"AL_IPI									", "AL_IPI"},
            {"VL_IPI									", "VL_IPI"},
            {"AL_PIS									", "AL_PIS"},
            {"VL_PIS									", "VL_PIS"},
            {"AL_COFINS								", "AL_COFINS"},
            {"VL_COFINS								", "VL_COFINS"},
            {"PR_REDUCAO								", "PR_REDUCAO"},
            {"CD_UNIDADE_CONVERSAO					", "CD_UNIDADE_CONVERSAO"},
            {"VL_UNITARIO_CONVERTIDO					", "VL_UNITARIO_CONVERTIDO"},
            {"NR_QUANTIDADE_CONVERTIDA				", "NR_QUANTIDADE_CONVERTIDA"},
            {"PR_DEVOLUCAO 							", $"{FormatarMoedaBrlToUsd(percentualDevolucao.ToString)}"},
            {"CD_CST_IBS_CBS                          ", FormatarTexto(classificacaoTributaria?.CodigoCstIbsCbs)},
            {"CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS     ", FormatarTexto(classificacaoTributaria?.CodigoClassificacaoTributaria)}
         }

        'Retorna o SQL gerado
        Return GerarScriptSqlInsertPorSelect(campos, tabelaOrigemSelect, tabelaDestinoInsert, $"CD_ENTRADA = {codigoLancamentoDevolucao} AND CD_ID = {idNotaFiscalEntradaItens}")
    End Function

    ''' <summary>
    ''' Keys, trimmed of trailing tabs and spaces, form the INSERT column list. Values, joined
    ''' unchanged, form the SELECT list. Both come from the same dictionary, so they enumerate in
    ''' the same order and column n receives expression n. Example:
    ''' {"CD_NOTA\t","12"},{"CD_MATERIAL\t","CD_MATERIAL"} gives INSERT INTO dest (CD_NOTA,
    ''' CD_MATERIAL) SELECT 12, CD_MATERIAL FROM src WHERE cond.
    ''' </summary>
    Private Function GerarScriptSqlInsertPorSelect(campos As Dictionary(Of String, Object),
                                                   tabelaOrigemSelect As String,
                                                   tabelaDestinoInsert As String,
                                                   condicionalWhere As String) As String

        ' Placeholders are not in argument order: {2} is the source table and {3} the SELECT list,
        ' matching the String.Format call below.
        Const SqlBase = "INSERT INTO {0} ({1}) SELECT {3} FROM {2} WHERE {4}"
        Return String.Format(SqlBase, tabelaDestinoInsert, String.Join(", ", campos.Keys.Select(Function(key) key.TrimEnd())), tabelaOrigemSelect, String.Join(", ", campos.Values), condicionalWhere)

    End Function

    ''' <summary>
    ''' Filtered by return entry, current user and entry-item id, so each user's pending automatic
    ''' returns are kept apart in TMP_DEVOLUCOES_AUTOMATICAS.
    ''' </summary>
    Private Function ObterPercentualDevolucaoItem(codigoLancamentoDevolucao As String, idNotaFiscalEntradaItens As String) As Decimal

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"Select PR_DEVOLUCAO FROM TMP_DEVOLUCOES_AUTOMATICAS " &
                                                                    $"WHERE CD_LANCAMENTO = {codigoLancamentoDevolucao} And CD_USUARIO = {Codigo_Usuario} AND CD_ID_ITEM = {idNotaFiscalEntradaItens}")

    End Function

    ''' <summary>
    ''' Returns (CFOP text, short nature). The entity counts as non-contributor only when its NR_IE
    ''' is exactly "ISENTO", which selects the non-contributor CFOP column of the nature. A
    ''' non-numeric CFOP yields ("",""), which FormatarTexto turns into NULL. Otherwise the
    ''' within-state or out-of-state CFOP text is chosen by comparing the branch's and entity's
    ''' states.
    ''' </summary>
    Private Function ObterCFOPNaturezaDescricao(codigoNaturezaCmeDevolucao As String) As Tuple(Of String, String)

        Dim isento = BuscarCampoTabela("NR_IE", "TBL_ENTIDADES", $"CD_ENTIDADE = {txt_Entidade.Text.ToInt()}") = "ISENTO"

        Dim cfop = BuscarCampoTabela(If(isento, "CD_CFOP_NAO_CONTRIBUINTE", "CD_CFOP_CONTRIBUINTE"), "TBL_CME", $"CD_CME = {codigoNaturezaCmeDevolucao}")
        If Not IsNumeric(cfop) Then
            Return Tuple.Create(Of String, String)("", "")
        End If

        Dim estadoDestinoOrigemIguais = Verifica_UF_Filial_Entidade(Codigo_Filial, txt_Entidade.Text)
        Dim cfopNaturezaDescricao = BuscarCampoTabela("DS_NATUREZA_RESUMIDA", "TBL_CFOP", $"CD_CFOP = {cfop}")
        Return Tuple.Create(Of String, String)(BuscarCampoTabela(If(estadoDestinoOrigemIguais = True, "DS_CFOP_DENTRO", "DS_CFOP_FORA"), "TBL_CFOP", $"CD_CFOP = {cfop}"), cfopNaturezaDescricao)

    End Function

    Private Function ObterClassificacaoTributaria(codigoNaturezaCme As String) As ClassificacaoTributaria

        ' Zero, negative or unconvertible-to-positive codes skip the service and return no
        ' classification.
        If codigoNaturezaCme.ToInt() <= 0 Then

            Return Nothing

        End If

        Return _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNaturezaCme.ToInt())

    End Function

    Private Function BuscarCampoTabela(campo As String, tabela As String, condicionalWhere As String) As String
        ' GetCurrentMethod here always reports "BuscarCampoTabela", not the caller, along with the
        ' form's Name.
        Return Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Name, campo, tabela, condicionalWhere, "", "")
    End Function

    Private Function FormatarMoedaBrlToUsd(valor As String) As String
        ' Turns a culture-formatted number into a SQL literal: with a comma decimal separator,
        ' "12,5" parses to 12.5, formats as "12,5000" and becomes "12.5000".
        Return Replace(Format(CDbl(valor), "0.0000"), ",", ".")
    End Function

    ''' <summary>
    ''' Produces a SQL literal: text is wrapped in single quotes with embedded quotes doubled, e.g.
    ''' D'Ávila becomes 'D''Ávila'. Null or whitespace input gives NULL unless a default is
    ''' supplied. VB's = treats Nothing as "", so an empty default also falls through to NULL.
    ''' </summary>
    Private Function FormatarTexto(valorEntrada As String, Optional valorPadrao As String = Nothing) As String

        If String.IsNullOrWhiteSpace(valorEntrada) Then

            If Not valorPadrao = Nothing Then

                Return $"'{valorPadrao.Replace("'", "''")}'"

            End If

            Return "NULL"

        End If

        Return $"'{valorEntrada.Replace("'", "''")}'"

    End Function


    ''' <summary>
    ''' Renumbers the note's items to 1..n in their current CD_ITEM order, closing gaps: items 3, 7,
    ''' 9 become 1, 2, 3.
    ''' </summary>
    Private Sub AtualizarCodigoItensNota(codigoNota As Integer)

        Dim sql As StringBuilder = New StringBuilder

        ' Updating through the CTE writes RN back into TBL_NOTAS_EMITIDAS_ITENS; ROW_NUMBER is
        ' computed before any row changes, so existing numbers do not interfere.
        sql.AppendLine("With SomeName As (")
        sql.AppendLine("    SELECT CD_ITEM,")
        sql.AppendLine("        CD_NOTA,")
        sql.AppendLine("        ROW_NUMBER() OVER (ORDER BY CD_ITEM) AS RN")
        sql.AppendLine("    FROM TBL_NOTAS_EMITIDAS_ITENS")
        sql.AppendLine($"    WHERE CD_NOTA = {codigoNota}")
        sql.AppendLine(") UPDATE SomeName SET CD_ITEM=RN")
        sql.AppendLine($"WHERE CD_NOTA = {codigoNota}")

        RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(sql.ToString)

    End Sub

#End Region

#Region "Procedimentos e Atualização de Dados Tributários"

    Private Sub txt_DtSaida_GotFocus(sender As Object, e As EventArgs) Handles txt_DtSaida.GotFocus
        Call ComFocus(Me, txt_DtSaida, "Data de Saída.", 0)
    End Sub

    Private Sub txt_DtSaida_LostFocus(sender As Object, e As EventArgs) Handles txt_DtSaida.LostFocus
        Call SemFocus(Me, txt_DtSaida, 1)
    End Sub

    Private Sub txt_DtSaida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSaida.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Returns SQL yielding ValorIcms and ValorBaseIcms for one item of the current note. The first
    ''' query reads the origin's retained ICMS-ST value; if it is zero the SQL just returns two
    ''' zeros. Otherwise each origin value is divided by the item quantity and multiplied by the
    ''' converted quantity, or by the quantity when the converted one is 0. Example: retained 30,
    ''' quantity 10, converted 20 gives 30 / 10 * 20 = 60; with converted 0 it stays 30.
    ''' </summary>
    Private Function RetornaSqlPesquisaValoresIcmsRetido(ByVal item As Integer, codigoLancamento As Integer, tabela As String, campo As String) As String
        Dim quantidadeitensNotaOrigem = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT VL_ICMS_SUBST_RETIDO FROM {tabela} WHERE {campo} = {codigoLancamento}")
        Dim sql As String

        If quantidadeitensNotaOrigem = 0 Then
            sql = "SELECT 0 as ValorIcms, 0 As ValorBaseIcms"
        Else
            Dim sb As StringBuilder = New StringBuilder()
            sb.AppendLine($"SELECT ({tabela}.VL_ICMS_SUBST_RETIDO / ")
            sb.AppendLine("        TBL_NOTAS_EMITIDAS_itens.NR_QUANTIDADE * ")
            sb.AppendLine("       IIF(TBL_NOTAS_EMITIDAS_itens.NR_QUANTIDADE_CONVERTIDA = 0,TBL_NOTAS_EMITIDAS_itens.NR_QUANTIDADE,TBL_NOTAS_EMITIDAS_itens.NR_QUANTIDADE_CONVERTIDA)) as ValorIcms,")
            sb.AppendLine($"       ({tabela}.VL_BASE_ICMS_SUBST_RETIDO / ")
            sb.AppendLine("        TBL_NOTAS_EMITIDAS_itens.NR_QUANTIDADE * ")
            sb.AppendLine("       IIF(TBL_NOTAS_EMITIDAS_itens.NR_QUANTIDADE_CONVERTIDA = 0,TBL_NOTAS_EMITIDAS_itens.NR_QUANTIDADE,TBL_NOTAS_EMITIDAS_itens.NR_QUANTIDADE_CONVERTIDA)) As ValorBaseIcms")
            sb.AppendLine("FROM TBL_NOTAS_EMITIDAS_itens")

            ' VB string comparison is case-sensitive here, so only the exact upper-case name skips
            ' the join and reads the values from the note's own item row.
            If Not tabela = "TBL_NOTAS_EMITIDAS_ITENS" Then
                sb.AppendLine($"LEFT JOIN {tabela} ON {tabela}.{campo} = {codigoLancamento} and {tabela}.CD_ITEM = TBL_NOTAS_EMITIDAS_itens.CD_ITEM")
            End If

            ' The current note code comes from txt_Codigo; CInt throws if it is empty or
            ' non-numeric.
            sb.AppendLine($"WHERE TBL_NOTAS_EMITIDAS_itens.CD_NOTA =  {CInt(txt_Codigo.Text)} AND ")
            sb.AppendLine($"      TBL_NOTAS_EMITIDAS_itens.CD_ITEM = {item}")

            sql = sb.ToString()
        End If

        Return sql
    End Function
    ''' <summary>
    ''' Runs the query from RetornaSqlPesquisaValoresIcmsRetido and writes both values onto the
    ''' item, defaulting each to 0 when empty. Commas are replaced by dots so culture-formatted
    ''' decimals are valid SQL literals. GravarMD5 runs after the update and is scoped to every item
    ''' row of the note, not just this item.
    ''' </summary>
    Private Sub AtualizaValorIcms(ByVal item As Integer, codigoLancamento As Integer, tabela As String, campo As String)
        Dim valor As Object
        valor = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornaSqlPesquisaValoresIcmsRetido(item, codigoLancamento, tabela, campo))

        Dim sb As StringBuilder = New StringBuilder(131)
        Dim ValorIcms As String = "0"
        Dim ValorBaseIcms As String = "0"
        If Not String.IsNullOrEmpty(valor.ValorIcms) Then
            ValorIcms = valor.ValorIcms.ToString.Replace(",", ".")
        End If

        If Not String.IsNullOrEmpty(valor.ValorBaseIcms) Then
            ValorBaseIcms = valor.ValorBaseIcms.ToString.Replace(",", ".")
        End If

        sb.AppendLine("UPDATE TBL_NOTAS_EMITIDAS_ITENS ")
        sb.AppendLine($"SET VL_ICMS_SUBST_RETIDO = {ValorIcms}, VL_BASE_ICMS_SUBST_RETIDO = {ValorBaseIcms} ")
        Dim codigoNota As Integer = CInt(txt_Codigo.Text)
        sb.AppendLine($"WHERE CD_NOTA = {codigoNota} AND CD_ITEM = {item}")

        RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(sb.ToString())

        GravarMD5($"CD_NOTA = {codigoNota}", "TBL_NOTAS_EMITIDAS_ITENS", "")
    End Sub

    ''' <summary>
    ''' An empty exit date is accepted. A date rejected by Format_Data cancels leaving focus. An
    ''' exit date earlier than the emission date shows an error and cancels. Any exception, such as
    ''' an unparseable emission date, is sent to Trata_Erros without changing e.Cancel.
    ''' </summary>
    Private Sub txt_DtSaida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida.Validating

        Try
            If Trim(txt_DtSaida.Text) <> "" Then
                If Not Format_Data(txt_DtSaida, txt_DtSaida.Text) Then
                    e.Cancel = True
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida, "", ErrorIconAlignment.MiddleLeft)
                End If

                If CDate(txt_DtSaida.Text) < CDate(txt_DtEmissao.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida, "A Data de Saída não pode ser Inferior à Data de Emissão.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                End If
            End If

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, erro)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Passes the note, entity, document type and emission date to ArmamentoServico; all four
    ''' fields must hold valid values or the conversions throw before the service is called.
    ''' </summary>
    Public Sub AtualizarCamposRegistroArmamento()

        Dim camposArmamento As New ArmamentoServico(_contexto)

        camposArmamento.VerificarAtualizarCamposReferenteOutrasNotas(
            CInt(txt_Codigo.Text),
            CInt(txt_Entidade.Text),
            CInt(txt_TipoDoc.Text),
            CDate(txt_DtEmissao.Text))


    End Sub

    ''' <summary>
    ''' When the TalroLix integration is enabled, builds it with company, branch, user and
    ''' certificate and requests the sale return for the code in lbl_Cod; otherwise nothing happens.
    ''' The function returns no value on either path.
    ''' </summary>
    Private Function DevolverVendaTalroLix() As Date?
        If VerificarIntegracaoTalroLix() Then

            Call (New Mivorio.Empresarial.IntegracaoTalroLix.IntegracaoTalroLix(CInt(Codigo_Empresa), CInt(Codigo_Filial), CInt(Codigo_Usuario), ObterCertificado())).DevolucaoVenda(CInt(lbl_Cod.Text))

        End If
    End Function

    ''' <summary>
    ''' True only when a settings row exists and the first row has both DS_URL and
    ''' DS_CHAVE_ACESSO_WS non-null. With no rows the loading indicator is ended before returning
    ''' False. The Finally closes the recordset on every return path.
    ''' </summary>
    Private Function verificaConfiguracoesQDrive() As Boolean
        Dim database As New ADODB.Recordset
        Dim sql As String = String.Empty
        Try
        With database
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            sql = "SELECT * FROM DBO.SEL_CONFIGURACOES_EDOC WHERE (CD_ID > 0)"

            Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, "", 0, database, sql)
            sql = String.Empty

            If .RecordCount <= 0 Then
                Call Loading_Fim(False)
                Return False
            End If

            If Not IsDBNull(.Fields!DS_URL.Value) And Not IsDBNull(.Fields!DS_CHAVE_ACESSO_WS.Value) Then
                Return True
            Else
                Return False
            End If

        End With
        Finally
            Fechar_Recordset(database)
        End Try
    End Function

    ''' <summary>
    ''' Copies the issued note's NFe key and document number onto purchase entries linked by
    ''' CD_NOTA_EMITIDA. Nothing is updated when the note is missing or its key is null. Errors,
    ''' including a non-numeric code rejected by CLng, go to Trata_Erros.
    ''' </summary>
    Private Sub Atualiza_ChaveNFe_Entrada(ByVal Cod_Lancamento_OutrasNF As String)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do Lançamento."
            Application.DoEvents()

            Dim dba_Busca_ChaveNFE As New ADODB.Recordset
            Dim Sql As String = ""

            Dim codigoNota As Long = CLng(Cod_Lancamento_OutrasNF)

            With dba_Busca_ChaveNFE
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT NR_CHAVE_NFE, NR_DOCUMENTO" & _
                      " FROM DBO.SEL_NOTAS_EMITIDAS" & _
                      " WHERE (CD_NOTA = " & codigoNota & ")"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Try
                ' Resets the shared Codigo_Pesquisado value before the lookup result is used.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                If .RecordCount > 0 Then
                    If Not IsDBNull(dba_Busca_ChaveNFE.Fields!NR_CHAVE_NFE.Value) Then
                        Dim chaveNfe As String = dba_Busca_ChaveNFE.Fields!NR_CHAVE_NFE.Value & ""
                        Dim numeroDocumento As String = dba_Busca_ChaveNFE.Fields!NR_DOCUMENTO.Value & ""
                        Dim cmd As New ADODB.Command
                        cmd.ActiveConnection = ConexaoBd.CnBanco
                        cmd.CommandText = " UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA" & _
                                          " SET NR_CHAVE_NFE = ?, NR_DOCUMENTO = ? " & _
                                          " WHERE CD_NOTA_EMITIDA = " & codigoNota
                        ' Both values are passed as parameters. Size is kept at least 1 so an
                        ' empty string still gets the positive size that ADO needs for
                        ' variable-length parameters.
                        cmd.Parameters.Append(cmd.CreateParameter("NR_CHAVE_NFE", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, chaveNfe.Length), chaveNfe))
                        cmd.Parameters.Append(cmd.CreateParameter("NR_DOCUMENTO", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, numeroDocumento.Length), numeroDocumento))
                        cmd.Execute()
                    End If
                End If
                Finally
                ' Closing in Finally releases the recordset even if the UPDATE fails; the outer
                ' Catch then reports the error.
                .Close()
                End Try
            End With

            dba_Busca_ChaveNFE = Nothing
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, erro)
        End Try
    End Sub

End Class
