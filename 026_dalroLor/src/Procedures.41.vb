' Generates automatic complementary ICMS substitution records for outgoing invoices, incoming
' purchase invoices and emitted invoices, and asks for confirmation before a product with branch
' stock is deactivated. Each generator first asks GeracaoInformacoesComplementaresServico whether
' complements are produced by the operation nature. The SQL path below runs only when that call
' returns False, or, for outgoing invoices, when the branch CNAE equals the literal code tested in
' the sub. The SQL path opens an ADODB client recordset of grouped items and inserts one
' complement row per group, numbering CD_ITEM from 1. All work shares ConexaoBd.CnBanco,
' Codigo_Usuario and the status bar of frm_Principal, and exceptions are routed to Trata_Erros
' instead of being rethrown.
Imports System.Text
Imports ADODB
Imports Microsoft.VisualBasic.CompilerServices
Imports Ninject

Imports System.Data.SqlClient

Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities

Partial Public Module Procedures

#Region "Procedimentos Diversos"

    '' ***************************************************************************************************
    '' Rotina que gera as complementares da nota de saida. ( Automatico )
    '' -----------------------------------------------------
    Sub Gera_Complementar_Notas_Saidas_Automatico(ByVal Formulario As Form, ByVal Cod_Saida As Integer, ByVal Origem As String, Optional codigoLancamento As Integer = 0)

        Try
            ' The status text is set and DoEvents is called so the label repaints before the
            ' blocking queries below run on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Geração das Complementares."
            System.Windows.Forms.Application.DoEvents()

            Dim CodigoCnaePrincipal As String = ""

            ' Finds the CNAE of the entity tied to the current branch (Codigo_Filial) by joining
            ' entities, branches and federal activity. The result drives both the branch test
            ' below and which base the NFV path uses.
            CodigoCnaePrincipal = Funcoes.retornarValorConsulta(Of String)($"SELECT NR_CNAE FROM TBL_ENTIDADES JOIN TBL_EMPRESAS_FILIAIS ON TBL_ENTIDADES .CD_ENTIDADE = TBL_EMPRESAS_FILIAIS.CD_ENTIDADE JOIN TBL_ATIVIDADE_FEDERAL ON TBL_ATIVIDADE_FEDERAL.CD_ATIVIDADE_FEDERAL = TBL_ENTIDADES.CD_ATIVIDADE_FEDERAL AND TBL_EMPRESAS_FILIAIS.CD_FILIAL =  {Codigo_Filial}", "", False)

            ' OrElse short-circuits here: when the CNAE equals the literal code, the nature
            ' service is never called and the SQL path always runs. Otherwise the service, built
            ' with the same Origem, is called, and the SQL path runs only if it returns False.
            If CodigoCnaePrincipal = "1011-2/01" OrElse Not New GeracaoInformacoesComplementaresServico(Mivorio.Empresarial.Negocios.IoC.Kernel.[Get](Of Mivorio.Empresarial.BD.BancoContexto)(), Origem).GerarComplementarPelaNaturezaAutomatico(Cod_Saida) Then
                Select Case Origem

                    ' Outgoing billing entries: the rows come from
                    ' RetornaSqlValoresComplementares, and the loop reads CD_OPERACAO_FISCAL,
                    ' CD_MATERIAL, AL_ICMS_SUBST, VALORTOTAL and VL_BASE_ICMS_SUBST from them.
                    Case "NFV"
                        Dim Sql_Complementar As String
                        Dim SqlCodigoOperacao As String
                        Dim Cursor As New Recordset
                        ' Sequential item number written to CD_ITEM. It starts at 1 and follows
                        ' the recordset's row order.
                        Dim I As Integer = 1
                        Dim ValorIcmsComplementar As Decimal
                        Dim DescricaoCalculoComplementar As String
                        Dim aliquotaIcmsSt As Decimal
                        Dim aliquotaCalculada As Double
                        With Cursor
                            .ActiveConnection = ConexaoBd.CnBanco
                            ' A client-side cursor makes RecordCount hold the real row count,
                            ' which the If below depends on. A server-side forward-only cursor
                            ' would report -1.
                            .CursorLocation = CursorLocationEnum.adUseClient

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Cursor, RetornaSqlValoresComplementares(Cod_Saida))

                            SqlCodigoOperacao = String.Empty
                            If .RecordCount > 0 Then
                                Do While .EOF = False
                                    ' Fetches the fiscal operation description once per row. It is
                                    ' stored as DS_DESCRICAO_COMPLEMENTAR.
                                    DescricaoCalculoComplementar = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_OPERACAO_FISCAL FROM TBL_OPERACAO_FISCAL WHERE CD_OPERACAO_FISCAL = {.Fields("CD_OPERACAO_FISCAL").Value}", "", False)

                                    ' Looks up a percentage specific to the material, based on the
                                    ' client's classification and state for codigoLancamento. It
                                    ' returns 0 when the entry lacks those data.
                                    aliquotaIcmsSt = BuscarPorcentagemIcmsComplementar(.Fields("CD_MATERIAL").Value, codigoLancamento)

                                    ' Uses the specific percentage only when it is positive, and
                                    ' otherwise falls back to the row's AL_ICMS_SUBST. Example: a
                                    ' lookup of 0 with AL_ICMS_SUBST 18 gives 18, while a lookup
                                    ' of 12 gives 12 whatever the row holds.
                                    aliquotaCalculada = If(aliquotaIcmsSt > 0, Convert.ToDouble(aliquotaIcmsSt), CDbl(Cursor.Fields("AL_ICMS_SUBST").Value))

                                    ' The chosen rate is stored back as Decimal, so the value
                                    ' inserted as AL_COMPLEMENTAR is exactly the one used in the
                                    ' calculation.
                                    aliquotaIcmsSt = CDec(aliquotaCalculada)

                                    ' The special CNAE computes on the item total, and every other
                                    ' branch computes on the ST base. Example: base 1000 at rate
                                    ' 12 gives 1000 * 12 / 100 = 120.
                                    If CodigoCnaePrincipal = "1011-2/01" Then
                                        ValorIcmsComplementar = ((CDbl(Cursor.Fields("VALORTOTAL").Value) * Convert.ToDouble(aliquotaIcmsSt)) / 100)
                                    Else
                                        ValorIcmsComplementar = ((CDbl(Cursor.Fields("VL_BASE_ICMS_SUBST").Value) * Convert.ToDouble(aliquotaIcmsSt)) / 100)
                                    End If

                                    ' The two INSERTs differ only in the column written to
                                    ' VL_BASE_COMPLEMENTAR. Each matches the base used just above,
                                    ' so the stored base times the rate divided by 100 equals the
                                    ' stored value.
                                    If CodigoCnaePrincipal = "1011-2/01" Then
                                        ' Numbers pass through ToString and commas become dots, so
                                        ' a comma-decimal locale still yields SQL literals such as
                                        ' 12.5 instead of 12,5. Apostrophes in the description are
                                        ' doubled so the text stays inside its quoted literal.
                                        ConexaoBd.CnBanco.Execute(" INSERT INTO dbo.TBL_NOTAS_FATURAMENTO_COMPLEMENTARES (CD_LANCAMENTO, " &
                                       "CD_ITEM,   " &
                                       "CD_OPERACAO,                                " &
                                       "CD_USUARIO,       " &
                                       "CD_USUARIOAT,     " &
                                       "DT_CADASTRO, " &
                                       "DT_ATUALIZACAO, " &
                                       "AL_COMPLEMENTAR,               " &
                                       "VL_BASE_COMPLEMENTAR,                                                " &
                                       "VL_COMPLEMENTAR,     " &
                                       "CD_MATERIAL,                          " &
                                       "DS_DESCRICAO_COMPLEMENTAR) " &
                                       String.Format("                                                  VALUES ({0},   {1}, {2}, {3}, {4}, GETDATE(),   GETDATE(),      {5}, {6}, {7}, {8}, '{9}') ",
                                                     Cod_Saida,
                                                     I,
                                                     Cursor.Fields("CD_OPERACAO_FISCAL").Value,
                                                     Codigo_Usuario,
                                                     Codigo_Usuario,
                                                     aliquotaIcmsSt.ToString().Replace(",", "."),
                                                     CDbl(Cursor.Fields("VALORTOTAL").Value).ToString().Replace(",", "."),
                                                     ValorIcmsComplementar.ToString().Replace(",", "."),
                                                     Cursor.Fields("CD_MATERIAL").Value,
                                                     Replace(DescricaoCalculoComplementar, "'", "''")))
                                    Else
                                        ConexaoBd.CnBanco.Execute(" INSERT INTO dbo.TBL_NOTAS_FATURAMENTO_COMPLEMENTARES (CD_LANCAMENTO, " &
                                        "CD_ITEM,   " &
                                        "CD_OPERACAO,                                " &
                                        "CD_USUARIO,       " &
                                        "CD_USUARIOAT,     " &
                                        "DT_CADASTRO, " &
                                        "DT_ATUALIZACAO, " &
                                        "AL_COMPLEMENTAR,               " &
                                        "VL_BASE_COMPLEMENTAR,                                                " &
                                        "VL_COMPLEMENTAR,     " &
                                        "CD_MATERIAL,                          " &
                                        "DS_DESCRICAO_COMPLEMENTAR) " &
                                        String.Format("                                                  VALUES ({0},   {1}, {2}, {3}, {4}, GETDATE(),   GETDATE(),      {5}, {6}, {7}, {8}, '{9}') ",
                                                      Cod_Saida,
                                                      I,
                                                      Cursor.Fields("CD_OPERACAO_FISCAL").Value,
                                                      Codigo_Usuario,
                                                      Codigo_Usuario,
                                                      aliquotaIcmsSt.ToString().Replace(",", "."),
                                                      CDbl(Cursor.Fields("VL_BASE_ICMS_SUBST").Value).ToString().Replace(",", "."),
                                                      ValorIcmsComplementar.ToString().Replace(",", "."),
                                                      Cursor.Fields("CD_MATERIAL").Value,
                                                      Replace(DescricaoCalculoComplementar, "'", "''")))
                                    End If
                                    ' The counter advances only after the insert, so the next row
                                    ' gets the next CD_ITEM.
                                    I = I + 1
                                    .MoveNext()
                                Loop
                            End If
                        End With
                        ' The recordset is closed and released once every row has been inserted.
                        Cursor.Close()
                        Cursor = Nothing

                    ' Emitted invoices: the items are grouped by ST rate and fiscal operation,
                    ' counting only CME entries flagged X_GERA_C197_AUTOMATICO = 1. The summed
                    ' values are inserted as-is, with no recalculation. Example: two items at 18%
                    ' with bases 100 and 200 become one row with base 300.
                    Case "NFO"
                        Dim Sql_Complementar As String = ""
                        Dim Cursor As New Recordset
                        Dim I As Integer = 1


                        With Cursor
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            Sql_Complementar = "SELECT SUM(A.VL_ICMS_SUBST) AS VL_ICMS_SUBST, " &
                                                " SUM(A.VL_BASE_ICMS_SUBST) AS VL_BASE_ICMS_SUBST, " &
                                                "A.AL_ICMS_SUBST AS AL_ICMS_SUBST, " &
                                                "B.X_GERA_C197_AUTOMATICO AS X_GERA_C197_AUTOMATICO, " &
                                                "B.CD_OPERACAO_FISCAL AS CD_OPERACAO_FISCAL " &
                                                "FROM [dbo].[TBL_NOTAS_EMITIDAS_ITENS] A " &
                                                "INNER JOIN [dbo].[TBL_CME] B ON A.CD_CME = B.CD_CME " &
                                                "WHERE CD_NOTA = " & Cod_Saida & " AND  B.X_GERA_C197_AUTOMATICO = 1 GROUP BY A.AL_ICMS_SUBST, " &
                                                "B.X_GERA_C197_AUTOMATICO, B.CD_OPERACAO_FISCAL "

                            ' Opens the grouped query into Cursor. If no CME is flagged,
                            ' RecordCount is 0 and nothing is inserted.
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Cursor, Sql_Complementar)

                            Sql_Complementar = String.Empty
                            If .RecordCount > 0 Then
                                Do While .EOF = False

                                    ' This table has no material or description columns. Each CDbl
                                    ' result is implicitly turned into a string before the
                                    ' comma-to-dot Replace, so decimals reach SQL Server with a
                                    ' dot.
                                    ConexaoBd.CnBanco.Execute(" INSERT INTO dbo.TBL_NOTAS_EMITIDAS_COMPLEMENTARES (CD_NOTA,         " &
                                                            "CD_ITEM,         " &
                                                            "CD_OPERACAO,                              " &
                                                            "CD_USUARIO,             " &
                                                            "CD_USUARIOAT,       " &
                                                            "DT_CADASTRO, DT_ATUALIZACAO,  " &
                                                            "AL_COMPLEMENTAR,                                                  " &
                                                            "VL_BASE_COMPLEMENTAR,                                                 " &
                                                            "VL_COMPLEMENTAR)                                                         " &
                                                            "VALUES (" & Cod_Saida & "," & I & "," _
                                                            & .Fields("CD_OPERACAO_FISCAL").Value & "," _
                                                            & Codigo_Usuario & "," _
                                                            & Codigo_Usuario & ", GETDATE(),   GETDATE(),  " _
                                                            & Replace(CDbl(.Fields("AL_ICMS_SUBST").Value), ",", ".") & "," _
                                                            & Replace(CDbl(.Fields("VL_BASE_ICMS_SUBST").Value), ",", ".") & "," _
                                                            & Replace(CDbl(.Fields("VL_ICMS_SUBST").Value), ",", ".") & ") ")

                                    ' Item numbering here follows the grouped rows, not the
                                    ' original invoice items.
                                    I = I + 1
                                    .MoveNext()
                                Loop
                            End If
                        End With
                        Cursor.Close()
                        Cursor = Nothing

                End Select
            End If
        Catch ex As Exception
            ' Captura de erros ...
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two steps. It reads the client classification and the client city's state for the
    ''' billing entry, then the complement percentage of the material's tax grade item for that
    ''' pair. dadosLancamentos is an Object, so CD_CLASSIFICACAO and CD_ESTADO are resolved by late
    ''' binding at run time.
    ''' </summary>
    Private Function BuscarPorcentagemIcmsComplementar(codigoMaterial As Integer, codigoLancamento As Integer) As Decimal
        Dim dadosLancamentos As Object = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(GerarSqlLancamentoPesquisa(codigoLancamento))
        ' OrElse stops at the first Nothing, so no property is read from a missing result, and a
        ' missing classification or state yields 0. With the caller's default codigoLancamento of
        ' 0, the lookup runs with CD_LANCAMENTO = 0.
        If IsNothing(dadosLancamentos) OrElse IsNothing(dadosLancamentos.CD_CLASSIFICACAO) OrElse IsNothing(dadosLancamentos.CD_ESTADO) Then
            Return 0
        End If

        ' The classification and state found above become filters of the percentage query.
        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(GerarSqlIcmsPesquisa(codigoMaterial, dadosLancamentos.CD_CLASSIFICACAO, dadosLancamentos.CD_ESTADO))
    End Function

    ''' <summary>
    ''' Builds the percentage query by joining each material to the items of its tax grade through
    ''' CD_GRADE_TRIBUTARIA. It filters by material, classification and state, with the two Object
    ''' arguments interpolated as their string form.
    ''' </summary>
    Private Function GerarSqlIcmsPesquisa(codigoMaterial As Integer, codigoClassificacao As Object, codigoEstado As Object) As String
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT NR_PERCENTUAL_ICMS_COMPLEMENTAR FROM TBL_MATERIAIS")
        sql.AppendLine("INNER JOIN TBL_GRADE_TRIBUTARIA_ITENS ON TBL_GRADE_TRIBUTARIA_ITENS.CD_GRADE = TBL_MATERIAIS.CD_GRADE_TRIBUTARIA")
        sql.AppendLine($"WHERE TBL_MATERIAIS.CD_MATERIAL = {codigoMaterial}")
        sql.AppendLine($"AND TBL_GRADE_TRIBUTARIA_ITENS.CD_CLASSIFICACAO = {codigoClassificacao}")
        sql.AppendLine($"AND TBL_GRADE_TRIBUTARIA_ITENS.CD_ESTADO = {codigoEstado}")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Builds the query that goes from the billing entry to its client entity and then to the
    ''' client's city, which supplies CD_ESTADO.
    ''' </summary>
    Private Function GerarSqlLancamentoPesquisa(codigoLancamento As Integer) As String
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT CD_CLASSIFICACAO, CD_ESTADO FROM TBL_NOTAS_FATURAMENTO")
        sql.AppendLine("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_NOTAS_FATURAMENTO.CD_CLIENTE")
        sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE")
        sql.AppendLine($"WHERE CD_LANCAMENTO = {codigoLancamento}")

        Return sql.ToString
    End Function

    ' Rotina que gera as complementares da nota de entrada. ( Automatico )
    '' ---------------------------------------------------------------------
    Public Sub Gera_Complementar_Entrada_Automatico(ByVal Formulario As Form, ByVal Cod_Entrada As Integer)
        ' Declared outside the Try so the Catch can still reach it and close it. It is Nothing if
        ' the failure happens before the recordset is created.
        Dim Cursor As Recordset = Nothing
        Try
            ' Here the nature service alone decides, with origin NFE. When it returns True the sub
            ' exits before touching the status bar or the database.
            Dim gerarSomenteAutomatico = New GeracaoInformacoesComplementaresServico(Mivorio.Empresarial.Negocios.IoC.Kernel.[Get](Of Mivorio.Empresarial.BD.BancoContexto)(), "NFE").GerarComplementarPelaNaturezaAutomatico(Cod_Entrada)
            If gerarSomenteAutomatico Then Return
            frm_Principal.st_Status.Text = "Aguarde... Verificando Geração das Complementares."
            System.Windows.Forms.Application.DoEvents()
            '
            Dim Sql_Complementar As String = String.Empty
            Cursor = New Recordset
            Dim I As Integer = 1
            Cursor.ActiveConnection = ConexaoBd.CnBanco
            Cursor.CursorLocation = CursorLocationEnum.adUseClient

            ' Groups the purchase items by GNRE rate, fiscal operation and material, keeping only
            ' CME entries flagged for automatic generation. CD_MATERIAL is selected so each
            ' inserted row can record it.
            Sql_Complementar = "SELECT SUM(A.VL_ICMS_ST_GNRE) AS VL_ICMS_ST_GNRE, " &
                               " SUM(A.VL_BASE_ICMS_ST_GNRE) AS VL_BASE_ICMS_ST_GNRE, SUM(A.VL_ST_GUIA) AS VL_ST_GUIA, " &
                               "A.AL_ICMS_ST_GNRE AS AL_ICMS_ST_GNRE, " &
                               "B.X_GERA_C197_AUTOMATICO AS X_GERA_C197_AUTOMATICO, " &
                               "B.CD_OPERACAO_FISCAL AS CD_OPERACAO_FISCAL, " &
                               "A.CD_MATERIAL " &
                               "FROM [dbo].[TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS] A " &
                               "INNER JOIN [dbo].[TBL_CME] B ON A.CD_CME = B.CD_CME " &
                               "WHERE CD_ENTRADA = " & Cod_Entrada &
                               " And  B.X_GERA_C197_AUTOMATICO = 1 GROUP BY A.AL_ICMS_ST_GNRE, B.X_GERA_C197_AUTOMATICO, " &
                               "B.CD_OPERACAO_FISCAL, A.CD_MATERIAL "

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Cursor, Sql_Complementar)

            If Cursor.RecordCount > 0 Then
                Do While Cursor.EOF = False
                    Dim aliquotaStGuia As Double = 0
                    Dim baseStGuia As Double = 0
                    Dim valorStGuia As Double = 0

                    ' GNRE values are used only when both the summed base and the summed value are
                    ' positive. Example: a group with GNRE base 500 and value 0 falls to the
                    ' invoice-level figures instead.
                    If Funcoes.DoubleValue(Cursor.Fields("VL_BASE_ICMS_ST_GNRE"), 0) > 0 AndAlso Funcoes.DoubleValue(Cursor.Fields("VL_ICMS_ST_GNRE"), 0) > 0 Then
                        aliquotaStGuia = Funcoes.DoubleValue(Cursor.Fields("AL_ICMS_ST_GNRE"), 0)
                        baseStGuia = Funcoes.DoubleValue(Cursor.Fields("VL_BASE_ICMS_ST_GNRE"), 0)
                        valorStGuia = Funcoes.DoubleValue(Cursor.Fields("VL_ICMS_ST_GNRE"), 0)
                    Else
                        ' The fallback rate is the AL_ICMS_SUBST of one item of the entry with a
                        ' positive rate. The fallback base and value are totals from the entry
                        ' header, so every group that falls back gets the same three figures.
                        aliquotaStGuia = Funcoes.retornarValorConsulta(Of Double)($"SELECT TOP 1 AL_ICMS_SUBST FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = {Cod_Entrada} And AL_ICMS_SUBST > 0", 0, False)
                        baseStGuia = Funcoes.retornarValorConsulta(Of Double)($"SELECT SUM(VL_BASE_ICMS_SUBST) FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = {Cod_Entrada}", 0, False)
                        valorStGuia = Funcoes.retornarValorConsulta(Of Double)($"SELECT SUM(Vl_ICMS_SUBST) FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = {Cod_Entrada}", 0, False)
                    End If

                    ' Looks up the operation description per group, as the NFV path does.
                    Dim DescricaoCalculoComplementar As String = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_OPERACAO_FISCAL FROM TBL_OPERACAO_FISCAL WHERE CD_OPERACAO_FISCAL = {Cursor.Fields("CD_OPERACAO_FISCAL").Value}", "", False)

                    ' Inserts one complement per group with the material code and description. The
                    ' rate, base and value use the comma-to-dot conversion so decimals parse in
                    ' SQL.
                    ConexaoBd.CnBanco.Execute(" INSERT INTO dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES (CD_ENTRADA,         " &
                                              "CD_ITEM,           " &
                                              "CD_OPERACAO,                              " &
                                              "CD_USUARIO,             " &
                                              "CD_USUARIOAT,       " &
                                              "DT_CADASTRO, DT_ATUALIZACAO,        " &
                                              "AL_COMPLEMENTAR,                                                        " &
                                              "VL_BASE_COMPLEMENTAR,                                       " &
                                              "VL_COMPLEMENTAR,                                 " &
                                              "CD_MATERIAL,                                 " &
                                              "DS_DESCRICAO_COMPLEMENTAR)                                                         " &
                                              "VALUES (" & Cod_Entrada & "," & I & "," _
                                              & Cursor.Fields("CD_OPERACAO_FISCAL").Value & "," _
                                              & Codigo_Usuario & "," _
                                              & Codigo_Usuario & ", GETDATE(),   GETDATE(),  " _
                                              & Replace(aliquotaStGuia.ToString(), ",", ".") & "," _
                                              & Replace(baseStGuia.ToString(), ",", ".") & "," _
                                              & Replace(valorStGuia.ToString(), ",", ".") & "," _
                                              & Cursor.Fields("CD_MATERIAL").Value & ", '" _
                                              & Replace(DescricaoCalculoComplementar, "'", "''") & "') ")
                    ' The counter advances per inserted row, keeping CD_ITEM unique within the
                    ' entry.
                    I = I + 1
                    Cursor.MoveNext()
                Loop
            End If
            Cursor.Close()
            Cursor = Nothing
        Catch ex As Exception
            ' Captura de erros ...
            Fechar_Recordset(Cursor)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ' ************************************************************************
    ' Rotina verifica se existe estoque por filial para inativar o produto.
    Public Function Verifica_Se_Inativa_Produto_Com_Estoque_Por_Filial(ByVal Cod_Produto As Integer) As Boolean
        '
        Try
            ' Inicializa Variaveis
            Dim Pode_Remover As Boolean = True
            ' Cursor, message text and query are local, so each call starts with no earlier branch
            ' list.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque do Material Filial."
            System.Windows.Forms.Application.DoEvents()
            '
            Dim Sql As String = ""
            Dim mensagem As String = ""
            Dim Cursor As New Recordset

            With Cursor
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Reads availability per branch from SEL_MATERIAIS_ESTOQUE for the product,
                ' limited to rows where X_ATIVA and X_ATIVO are 1. The ordering lists branches in
                ' ascending CD_FILIAL within the material.
                Sql = "SELECT " &
                      "CD_EMPRESA, " &
                      "CD_FILIAL, " &
                      "DS_FILIAL, " &
                      "CD_MATERIAL, " &
                      "DS_MATERIAL, " &
                      "NR_ESTOQUE_DISPONIVEL AS NR_ESTOQUE " &
                      "FROM DBO.SEL_MATERIAIS_ESTOQUE " &
                      "WHERE " &
                      "(CD_MATERIAL = " & Cod_Produto & ") " &
                      "AND (X_ATIVA = 1) AND (X_ATIVO = 1) " &
                      "ORDER BY DS_MATERIAL, CD_FILIAL"

                ' Opens the query into Cursor. If no row matches, the loop is skipped and the
                ' function returns True without asking.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Cursor, Sql)

                Sql = String.Empty
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Registro de Estoque em Filiais."
                System.Windows.Forms.Application.DoEvents()

                If .RecordCount > 0 Then
                    Do While .EOF = False
                        ' Only positive stock adds a branch, so zero or negative availability
                        ' never blocks. Example: branches 1 with 5, 2 with 0 and 3 with 2 give
                        ' "Este Produto Possui Estoque na Filial: 1, 3".
                        If CDbl(.Fields("NR_ESTOQUE").Value) > 0 Then
                            If mensagem = "" Then
                                mensagem = "Este Produto Possui Estoque na Filial: " & .Fields("CD_FILIAL").Value
                            Else
                                mensagem = mensagem & ", " & .Fields("CD_FILIAL").Value
                            End If
                        End If
                        .MoveNext()
                    Loop
                End If
            End With
            Cursor.Close()
            Cursor = Nothing
            ' The status bar is reset and repainted before the confirmation dialog can appear.
            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Application.DoEvents()

            ' The user is asked only when at least one branch was listed, and answering No makes
            ' the function return False.
            If mensagem <> "" Then
                If MsgBox(mensagem & "." & vbCrLf & vbCrLf & "Deseja Realmente Inativar Este Produto?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Pode_Remover = True
                Else
                    Pode_Remover = False
                End If
            End If
            ' True means the caller may deactivate the product, either because no stock was found
            ' or because the user confirmed.
            Return Pode_Remover
        Catch EX As Exception
            ' Captura de erros ...
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

#End Region

End Module
