' Builds database queries for tax-rate lookups and turns stored observation rules into the
' observation text of a service invoice. BuscarAliquotasFCP picks one of five query shapes from
' origem and hands the SQL to the shared repository. Get_Regra_OBS_NF_Servico opens a recordset
' with the query from ObterSQLRegraOBSNFServico and replaces @FIELD tokens in the rule text with
' values from the row. Lines marked with # are evaluated through Get_Calculo_SQL, and the result
' is merged into the caller's observation text. Every code placed into SQL first passes through
' ValorCodigoSQL, so text that is not an integer fails before any query runs.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports System.Math
Imports System.Management
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Properties
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Enumeracoes
Imports Mivorio.Empresarial.Bibliotecas
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Module Funcoes

    ''' <summary>
    ''' Each origem value selects a source: 0 entry invoice items, 1 billing notes, 2 emitted notes,
    ''' 3 orders, 4 quotes. Any other value leaves the builder empty, and an empty string goes to
    ''' the repository. On an exception the error is reported through Trata_Erros and the function
    ''' returns Nothing.
    ''' </summary>
    Private Function BuscarAliquotasFCP(lancamento As String, origem As Long, Optional cd_item As String = "") As Object

        Try

            Dim cmp As String = ""
            Dim sql As New StringBuilder()

            ' cmp is used only by origem 1 and 2. With an item code it returns one row per
            ' matching rate. Without one it sums the material and state percentages over every
            ' item of the document.
            If cd_item <> "" Then

                cmp = "SELECT PR_FCP_MATERIAL, TBL_ENDERECO_ESTADOS.PR_FCP AS PR_FCP"

            Else
                cmp = "SELECT SUM(PR_FCP_MATERIAL) AS PR_FCP_MATERIAL, SUM(TBL_ENDERECO_ESTADOS.PR_FCP) AS PR_FCP"

            End If

            ' Entry items already store their own rates. The aliases rename PR_FCP to
            ' PR_FCP_MATERIAL and PR_FCP_ST to PR_FCP, so callers read the same column names as in
            ' the other origins.
            If origem = 0 Then

                sql.AppendLine("SELECT PR_FCP AS PR_FCP_MATERIAL, PR_FCP_ST AS PR_FCP FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS")
                sql.AppendLine(String.Format("WHERE CD_ENTRADA = {0}", ValorCodigoSQL(lancamento)))

                If cd_item <> "" Then

                    sql.AppendLine(String.Format("AND CD_ITEM = {0}", ValorCodigoSQL(cd_item)))

                End If

            ElseIf origem = 1 Then

                sql.AppendLine(cmp)
                sql.AppendLine("FROM TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP")
                sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS ON TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL")
                sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO")
                sql.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_NOTAS_FATURAMENTO.CD_CLIENTE = TBL_ENTIDADES.CD_ENTIDADE")
                sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENTIDADES.CD_CIDADE = TBL_ENDERECO_CIDADES.CD_CIDADE")
                sql.AppendLine("INNER JOIN TBL_ENDERECO_ESTADOS ON TBL_ENDERECO_CIDADES.CD_ESTADO = TBL_ENDERECO_ESTADOS.CD_ESTADO")
                ' This extra condition keeps only the material's rate row for the customer's
                ' state, so a material with rates for several states still yields one row per
                ' item.
                sql.AppendLine("AND TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP.CD_UF = TBL_ENDERECO_ESTADOS.CD_ESTADO")
                sql.AppendLine(String.Format("WHERE TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {0}", ValorCodigoSQL(lancamento)))

                If cd_item <> "" Then

                    sql.AppendLine(String.Format("AND TBL_NOTAS_FATURAMENTO_ITENS.CD_ITEM = {0}", ValorCodigoSQL(cd_item)))

                End If

            ElseIf origem = 2 Then

                sql.AppendLine(cmp)
                sql.AppendLine("FROM TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP")
                sql.AppendLine("INNER JOIN TBL_NOTAS_EMITIDAS_ITENS ON TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP.CD_MATERIAL = TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL")
                sql.AppendLine("INNER JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA = TBL_NOTAS_EMITIDAS.CD_NOTA")
                sql.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_NOTAS_EMITIDAS.CD_ENTIDADE = TBL_ENTIDADES.CD_ENTIDADE")
                sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENTIDADES.CD_CIDADE = TBL_ENDERECO_CIDADES.CD_CIDADE")
                sql.AppendLine("INNER JOIN TBL_ENDERECO_ESTADOS ON TBL_ENDERECO_CIDADES.CD_ESTADO = TBL_ENDERECO_ESTADOS.CD_ESTADO")
                sql.AppendLine("AND TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP.CD_UF = TBL_ENDERECO_ESTADOS.CD_ESTADO")
                sql.AppendLine(String.Format("WHERE TBL_NOTAS_EMITIDAS.CD_NOTA = {0}", ValorCodigoSQL(lancamento)))

                If cd_item <> "" Then

                    sql.AppendLine(String.Format("AND TBL_NOTAS_EMITIDAS_ITENS.CD_ITEM = {0}", ValorCodigoSQL(cd_item)))

                End If

            ElseIf origem = 3 Then

                ' Orders and quotes select without SUM, even when cd_item is empty, so these
                ' origins return one row per item rather than a document total.
                sql.AppendLine("SELECT PR_FCP_MATERIAL, ESTADOS.PR_FCP AS PR_FCP")
                sql.AppendLine("FROM TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP FCP")
                sql.AppendLine("JOIN TBL_PEDIDOS_ITENS PEDIDOS_ITENS ON FCP.CD_MATERIAL = PEDIDOS_ITENS .CD_MATERIAL")
                sql.AppendLine("JOIN TBL_PEDIDOS PEDIDOS ON PEDIDOS_ITENS.CD_PEDIDO = PEDIDOS.CD_PEDIDO")
                sql.AppendLine("JOIN TBL_ENTIDADES CLIENTE ON PEDIDOS.CD_CLIENTE = CLIENTE.CD_ENTIDADE")
                sql.AppendLine("JOIN TBL_ENDERECO_CIDADES CIDADES ON CLIENTE.CD_CIDADE = CIDADES.CD_CIDADE")
                sql.AppendLine("JOIN TBL_ENDERECO_ESTADOS ESTADOS ON CIDADES.CD_ESTADO = ESTADOS.CD_ESTADO")
                sql.AppendLine("AND FCP.CD_UF = ESTADOS.CD_ESTADO")
                sql.AppendLine(String.Format("WHERE PEDIDOS.CD_PEDIDO = {0}", ValorCodigoSQL(lancamento)))

                If cd_item <> "" Then

                    sql.AppendLine(String.Format("AND PEDIDOS_ITENS.CD_ITEM = {0}", ValorCodigoSQL(cd_item)))

                End If

            ElseIf origem = 4 Then

                sql.AppendLine("SELECT PR_FCP_MATERIAL, ESTADOS.PR_FCP AS PR_FCP")
                sql.AppendLine("FROM TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP FCP")
                sql.AppendLine("JOIN TBL_ORCAMENTOS_ITENS ORCAMENTOS_ITENS ON ORCAMENTOS_ITENS.CD_MATERIAL = FCP.CD_MATERIAL")
                sql.AppendLine("JOIN TBL_ORCAMENTOS ORCAMENTOS ON ORCAMENTOS.CD_ORCAMENTO = ORCAMENTOS_ITENS.CD_ORCAMENTO")
                ' The client and city are left-joined, but the inner join on ESTADOS needs
                ' CIDADES.CD_ESTADO to match. A quote with no client or city therefore returns no
                ' rows.
                sql.AppendLine("LEFT JOIN TBL_ENTIDADES CLIENTE ON CLIENTE.CD_ENTIDADE = ORCAMENTOS.CD_ENTIDADE")
                sql.AppendLine("LEFT JOIN TBL_ENDERECO_CIDADES CIDADES ON CLIENTE.CD_CIDADE = CIDADES.CD_CIDADE")
                sql.AppendLine("JOIN TBL_ENDERECO_ESTADOS ESTADOS ON CIDADES.CD_ESTADO = ESTADOS.CD_ESTADO AND FCP.CD_UF = ESTADOS.CD_ESTADO")
                sql.AppendLine(String.Format("WHERE ORCAMENTOS.CD_ORCAMENTO = {0}", ValorCodigoSQL(lancamento)))

                If cd_item <> "" Then

                    sql.AppendLine(String.Format("AND ORCAMENTOS_ITENS.CD_ITEM = {0}", ValorCodigoSQL(cd_item)))

                End If

            End If

            ' The raw result of BuscarPorQuery is returned as Object, so callers must know which
            ' column shape their origem produces.
            Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(sql.ToString())

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Returns the observation text built from the first row of the service item. The rule comes
    ''' from DS_REGRA_OBS_IMPOSTOS_SERVICOS, or from DS_REGRA_OBS_ITEM when that one is blank.
    ''' Ds_Observacao is the caller's current text; the result is empty when no row or no rule text
    ''' is found.
    ''' </summary>
    Function Get_Regra_OBS_NF_Servico(ByVal Cod_Lancamento As String,
                                      ByVal Cod_Item As String,
                                      ByVal Ds_Observacao As String) As String

        Dim Rst_Tabela As ADODB.Recordset

        Dim SQL_Regra_OBS_NF_Servico As String

        Dim Ds_Regra_OBS_NF_Servico As String = ""    'Obs
        Dim DsObservacao As String = ""               'Obs
        Dim Ds_Lista_Obs As String = ""               'Obs
        Dim DsValor As String = ""               'Valor
        Dim Ds_Item As String = ""               'Valor

        Dim Vetor_Item() As String

        ' Sized to one element only so it can be declared here; each substitution pass
        ' redimensions it to the recordset's field count.
        Dim Vetor_Campos(0) As String

        Dim Conta_Vetor As Long = 0

        Try

            Rst_Tabela = New ADODB.Recordset()

            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Observações Serviços."

            Application.DoEvents()

            With Rst_Tabela

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives ADO an accurate RecordCount, which the check below
                ' relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            Dim Sql As New StringBuilder()

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst_Tabela, ObterSQLRegraOBSNFServico(Cod_Lancamento, Cod_Item))

            ' Only the current, first record is read; any later rows are ignored.
            If Rst_Tabela.RecordCount > 0 Then

                Dim POSICAO_DS_OBSERVACAO As Integer = 0
                Dim POSICAO_DS_ITEM_OBSERVACAO_SERVICO As Integer = 0
                Dim POSICAO_DS_ITEM_OBSERVACAO_ITEM As Integer = 0
                Dim POSICAO_DS_ITEM_BASE_ISS As Integer = 0
                Dim POSICAO_DS_VALOR_ISS As Integer = 0
                Dim POSICAO_VL_REDUCAO_ALIMENTACAO As Integer = 0
                Dim DSS() As String

                ' The query wraps both rule columns in ISNULL, so these values arrive as empty
                ' strings rather than DBNull in normal use.
                If Not IsDBNull(Rst_Tabela.Fields("DS_REGRA_OBS_IMPOSTOS_SERVICOS").Value) Then

                    If Not IsDBNull(Rst_Tabela.Fields("DS_REGRA_OBS_IMPOSTOS_SERVICOS").Value) Then

                        DsObservacao = Rst_Tabela.Fields("DS_REGRA_OBS_IMPOSTOS_SERVICOS").Value

                    End If

                    If Trim(DsObservacao) = "" Then

                        If Not IsDBNull(Rst_Tabela.Fields("DS_REGRA_OBS_ITEM").Value) Then

                            DsObservacao = Rst_Tabela.Fields("DS_REGRA_OBS_ITEM").Value

                        End If

                    End If

                    ' A multi-line rule is processed line by line so that each #-marked line can
                    ' be computed on its own. Splitting on vbCr leaves any vbLf inside the pieces;
                    ' those are stripped at the end.
                    DSS = Split(DsObservacao, vbCr)

                    If DSS.Length > 1 Then

                        DsObservacao = ""

                        For J As Integer = 0 To DSS.Length - 1

                            ' A # anywhere in the line marks it as an arithmetic expression. The
                            ' marker is removed, tokens are filled in, and the line is evaluated.
                            If DSS(J).IndexOf("#") >= 0 Then

                                'BASE COM CALCULO
                                Ds_Item = Replace(DSS(J), "#", "")

                                'Vetor Campos
                                ReDim Vetor_Campos(Rst_Tabela.Fields.Count - 1)

                                'Zera Contador Itens Vetor de Itens
                                Conta_Vetor = 0

                                For Z As Integer = 0 To Rst_Tabela.Fields.Count - 1

                                    'Adiciona Campo ao Vetor de Campos
                                    Vetor_Campos(Z) = Rst_Tabela.Fields(Z).Name

                                Next Z

                                ' The replacement order matters because one field name can be a
                                ' prefix of another. For example, @VL_ISS is a prefix of
                                ' @VL_ISS_RETIDO, so replacing the shorter token first would
                                ' corrupt the longer one. The sorted names are copied back over
                                ' the same array.
                                For Each Campo In Ordena_Vetor_String_Por_Tamanho(Vetor_Campos)

                                    Vetor_Campos(Conta_Vetor) = Campo

                                    Conta_Vetor = Conta_Vetor + 1

                                Next

                                For Y As Integer = 0 To Vetor_Campos.Length - 1

                                    Dim Tipo_Campo As String = Rst_Tabela.Fields(Vetor_Campos(Y)).Type.ToString

                                    ' Decimal and numeric fields are formatted with "Standard":
                                    ' two decimals and group separators from the current culture.
                                    ' Under a culture using "." for groups and "," for decimals,
                                    ' 1234.5 becomes "1.234,50".
                                    If Tipo_Campo = "adDecimal" Or Tipo_Campo = "adNumeric" Then

                                        Ds_Item = Replace(Ds_Item, "@" & Vetor_Campos(Y), Format(Rst_Tabela.Fields(Vetor_Campos(Y)).Value, "Standard"))

                                    Else

                                        Ds_Item = Replace(Ds_Item, "@" & Vetor_Campos(Y), Rst_Tabela.Fields(Vetor_Campos(Y)).Value)

                                    End If

                                Next

                                ' This reverses the culture formatting for the evaluator.
                                ' "1.234,50" becomes "1234,50" and then "1234.50". Any literal
                                ' periods or commas in the rule line are changed the same way.
                                Ds_Item = Replace(Ds_Item, ".", "")
                                Ds_Item = Replace(Ds_Item, ",", ".")

                                Ds_Item = Get_Calculo_SQL(Ds_Item)

                                ' Computed results are appended with a leading space. Extra spaces
                                ' are collapsed after the recordset is closed.
                                DsObservacao = DsObservacao & " " & Ds_Item

                            Else

                                'Vetor Campos
                                ReDim Vetor_Campos(Rst_Tabela.Fields.Count - 1)

                                'Zera Contador Itens Vetor de Itens
                                Conta_Vetor = 0

                                For Z As Integer = 0 To Rst_Tabela.Fields.Count - 1

                                    'Adiciona Campo ao Vetor de Campos
                                    Vetor_Campos(Z) = Rst_Tabela.Fields(Z).Name

                                Next Z

                                For Each Campo In Ordena_Vetor_String_Por_Tamanho(Vetor_Campos)

                                    Vetor_Campos(Conta_Vetor) = Campo

                                    Conta_Vetor = Conta_Vetor + 1

                                Next

                                ' Plain lines are appended first, and the substitution then runs
                                ' over the whole accumulated text, so any token not yet replaced
                                ' in earlier text is also resolved.
                                If Trim(DsObservacao) = "" Then
                                    DsObservacao = DSS(J)
                                Else
                                    DsObservacao = DsObservacao & " " & DSS(J)
                                End If

                                For Y As Integer = 0 To Vetor_Campos.Length - 1

                                    Dim Tipo_Campo As String = Rst_Tabela.Fields(Vetor_Campos(Y)).Type.ToString

                                    If Tipo_Campo = "adDecimal" Or Tipo_Campo = "adNumeric" Then

                                        DsObservacao = Replace(DsObservacao, "@" & Vetor_Campos(Y), Format(Rst_Tabela.Fields(Vetor_Campos(Y)).Value, "Standard"))

                                    Else

                                        DsObservacao = Replace(DsObservacao, "@" & Vetor_Campos(Y), Rst_Tabela.Fields(Vetor_Campos(Y)).Value)

                                    End If

                                Next

                            End If

                        Next

                    Else

                        'Vetor Campos
                        ReDim Vetor_Campos(Rst_Tabela.Fields.Count - 1)

                        'Zera Contador Itens Vetor de Itens
                        Conta_Vetor = 0

                        ' A single-line rule is substituted as a whole. If it contains #, the
                        ' entire text is evaluated after this block.
                        For Z As Integer = 0 To Rst_Tabela.Fields.Count - 1

                            'Adiciona Campo ao Vetor de Campos
                            Vetor_Campos(Z) = Rst_Tabela.Fields(Z).Name

                        Next Z

                        For Each Campo In Ordena_Vetor_String_Por_Tamanho(Vetor_Campos)

                            Vetor_Campos(Conta_Vetor) = Campo

                            Conta_Vetor = Conta_Vetor + 1

                        Next

                        For Y As Integer = 0 To Vetor_Campos.Length - 1

                            Dim Tipo_Campo As String = Rst_Tabela.Fields(Vetor_Campos(Y)).Type.ToString

                            If Tipo_Campo = "adDecimal" Or Tipo_Campo = "adNumeric" Then

                                DsObservacao = Replace(DsObservacao, "@" & Vetor_Campos(Y), Format(Rst_Tabela.Fields(Vetor_Campos(Y)).Value, "Standard"))

                            Else

                                DsObservacao = Replace(DsObservacao, "@" & Vetor_Campos(Y), Rst_Tabela.Fields(Vetor_Campos(Y)).Value)

                            End If

                        Next

                    End If

                End If

                If Trim(DsObservacao) <> "" Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Observações Impostos."

                    Application.DoEvents()

                    ' Only single-line rules can still hold a # here, because the multi-line path
                    ' removes it from every marked line. The same separator conversion as above is
                    ' applied before evaluation.
                    If DsObservacao.IndexOf("#") >= 0 Then

                        DsObservacao = Replace(DsObservacao, "#", "")
                        DsObservacao = Replace(DsObservacao, ".", "")
                        DsObservacao = Replace(DsObservacao, ",", ".")

                        DsObservacao = Get_Calculo_SQL(DsObservacao)

                    End If

                    Ds_Lista_Obs = Ds_Observacao

                    ' Any earlier copy of this rule's text is removed from the caller's
                    ' observation before it is appended again, so repeated calls do not duplicate
                    ' it.
                    Ds_Lista_Obs = Replace(Ds_Lista_Obs, " " & DsObservacao, "")

                    ' String.Replace is literal, so only the exact sequence "[TEXTO:]+" is
                    ' stripped, not a regex pattern.
                    Ds_Lista_Obs = Ds_Lista_Obs & " " & DsObservacao.Replace("[TEXTO:]+", "")

                    ' Ds_Regra_OBS_NF_Servico is still empty at this point in every path, so it
                    ' simply takes Ds_Lista_Obs.
                    If Trim(Ds_Regra_OBS_NF_Servico) = "" Then

                        Ds_Regra_OBS_NF_Servico = Ds_Lista_Obs

                    Else

                        Ds_Regra_OBS_NF_Servico = Ds_Regra_OBS_NF_Servico & " " & Ds_Lista_Obs

                    End If

                End If

            End If

            ' State 1 is adStateOpen; closing only an open recordset avoids an error from closing
            ' one that never opened.
            If Rst_Tabela.State = 1 Then

                Rst_Tabela.Close()

            End If

            Rst_Tabela = Nothing

            Rst_Tabela = Nothing

            If Trim(Ds_Regra_OBS_NF_Servico) <> "" Then

                ' Line feeds left from the vbCr split are dropped, and runs of spaces shrink to
                ' one. For example, "A \n  B" becomes "A B".
                Ds_Lista_Obs = Replace(Ds_Regra_OBS_NF_Servico, Chr(10), "")
                Ds_Lista_Obs = Trim(Regex.Replace(Ds_Lista_Obs, " +", " "))

            End If

            frm_Principal.st_Status.Text = "Pronto."

            Get_Regra_OBS_NF_Servico = Ds_Lista_Obs

        Catch ex As Exception

            ' On failure the error is reported and the recordset is released. Whatever text was
            ' accumulated so far is returned, and the status bar is not reset to "Pronto.".
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

            Fechar_Recordset(Rst_Tabela)

            Get_Regra_OBS_NF_Servico = Ds_Lista_Obs

        End Try

    End Function

    ''' <summary>
    ''' Trims the value and parses it as a signed 64-bit integer with invariant rules, then writes
    ''' it back as plain digits. For example, " 0042 " becomes "42". Empty, non-numeric or
    ''' out-of-range input throws, and the caller's Catch block handles it.
    ''' </summary>
    Private Function ValorCodigoSQL(valor As String) As String

        Return Long.Parse(valor.Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)

    End Function

    Public Function ObterSQLRegraOBSNFServico(codigoLancamento As String, codigoItem As String) As String

        ' The initial capacity only reserves buffer space; the builder grows if the text is
        ' longer.
        Dim sql As New StringBuilder(1454)

        sql.AppendLine("SELECT CD_CME,")
        sql.AppendLine("       CD_SERVICO,")
        sql.AppendLine("       NR_QUANTIDADE,")
        sql.AppendLine("       VL_UNITARIO,")
        sql.AppendLine("       VL_TOTAL,")
        sql.AppendLine("       VL_BASE_ISS,")
        sql.AppendLine("       AL_ISS,")
        sql.AppendLine("       VL_ISS,")
        sql.AppendLine("       VL_PIS,")
        sql.AppendLine("       VL_COFINS,")
        sql.AppendLine("       VL_COMISSAO,")
        sql.AppendLine("       PR_COMISSAO,")
        sql.AppendLine("       VL_INSS,")
        sql.AppendLine("       VL_ISS_RETIDO,")
        sql.AppendLine("       VL_IRRF,")
        sql.AppendLine("       AL_IRRF,")
        sql.AppendLine("       AL_INSS,")
        sql.AppendLine("       AL_CSLL,")
        sql.AppendLine("       DT_EMISSAO,")
        sql.AppendLine("       NR_PERCENTUAL_RED_ISS,")
        sql.AppendLine("       VL_CSLL,")
        sql.AppendLine("       VL_INSS_RETIDO,")
        sql.AppendLine("       VL_CSLL_RETIDO,")
        sql.AppendLine("       VL_PIS_RETIDO,")
        sql.AppendLine("       VL_COFINS_RETIDO,")
        sql.AppendLine("       VL_IRRF_RETIDO,")
        sql.AppendLine("       VL_BASE_PIS,")
        sql.AppendLine("       VL_BASE_COFINS,")
        sql.AppendLine("       VL_BASE_IRRF,")
        sql.AppendLine("       VL_BASE_CSLL,")
        sql.AppendLine("       VL_BASE_INSS,")
        sql.AppendLine("       VL_REDUCAO_ALIMENTACAO,")
        sql.AppendLine("       VL_REDUCAO_TRANSPORTE,")
        sql.AppendLine("       VL_REDUCAO_SUBCONTRATADO,")
        sql.AppendLine("       VL_PRODUTOS,")
        sql.AppendLine("       VL_SERVICOS,")
        sql.AppendLine("       VL_TOTAL,")
        sql.AppendLine("       YEAR(DT_EMISSAO) AS ANO,")
        sql.AppendLine("       MONTH(DT_EMISSAO) AS MES,")
        sql.AppendLine("       DAY(DT_EMISSAO) AS DIA,")
        ' ISNULL turns missing rule texts into empty strings, so the caller's blank checks treat a
        ' null rule like an empty one.
        sql.AppendLine("       ISNULL(DS_REGRA_OBS_ITEM, '') AS DS_REGRA_OBS_ITEM,")
        sql.AppendLine("       ISNULL(DS_REGRA_OBS_IMPOSTOS_SERVICOS, '') AS DS_REGRA_OBS_IMPOSTOS_SERVICOS,")
        sql.AppendLine("       ISNULL(DS_REGRA_BASE_ISS, '') AS DS_REGRA_BASE_ISS,")
        sql.AppendLine("       ISNULL(DS_REGRA_BASE_INSS, '') AS DS_REGRA_BASE_INSS,")
        sql.AppendLine("       ISNULL(DS_REGRA_VALOR_ISS, '') AS DS_REGRA_VALOR_ISS,")
        sql.AppendLine("       ISNULL(DS_REGRA_VALOR_INSS, '') AS DS_REGRA_VALOR_INSS,")
        sql.AppendLine("       ISNULL(VL_REDUCAO_ALIMENTACAO, '') AS VL_REDUCAO_ALIMENTACAO,")
        sql.AppendLine("       ISNULL(VL_REDUCAO_TRANSPORTE, '') AS VL_REDUCAO_TRANSPORTE,")
        sql.AppendLine("       ISNULL(VL_REDUCAO_SUBCONTRATADO, '') AS VL_REDUCAO_SUBCONTRATA,")
        sql.AppendLine("       ISNULL(VL_REDUCAO_ASSISTENCIAMEDICA, '') AS VL_REDUCAO_ASSISTENCIAMEDICA,")
        sql.AppendLine("       ISNULL(VL_REDUCAO_MATERIAIS, '') AS VL_REDUCAO_MATERIAIS,")
        sql.AppendLine("       ISNULL(DS_UNIDADE, '') AS DS_UNIDADE")
        sql.AppendLine("FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS")
        ' Filtering on both the launch and the item code narrows the result to one service item of
        ' the invoice.
        sql.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0}", ValorCodigoSQL(codigoLancamento)))
        sql.AppendLine(String.Format("  AND CD_ITEM = {0}", ValorCodigoSQL(codigoItem)))

        Return sql.ToString

    End Function

End Module
