' Runs read-only lookups for the tax grid, a branch's tax-substitution registration, product and
' lot stock, and company and tax settings. Most of them build a SQL string and hand it to
' Set_Data_Pesquisa, which fills a DataSet table under a fixed name. Numeric codes are checked
' before any query runs, and a failed check returns an empty DataSet (or DBNull for the
' registration), so callers must treat an empty result as "not found or invalid input". The
' functions share the current company and branch in Variaveis and the ADODB connection CnBanco,
' and they write progress to frm_Principal's status bar, pumping Application.DoEvents so the text
' repaints.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor_DDA
Imports System.Data.Linq.SqlClient
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.Entities.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports AutoMapper
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Enumeracoes
Imports System.Net.Mail
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports calviFen.IntegracaoContabil
Imports Mivorio.Empresarial.IntegracaoDUIMP

Partial Public Module Funcoes


    ''' <summary>
    ''' Resolves the tax grid rows in three steps. It reads the product's grade from SEL_MATERIAIS,
    ''' then the entity's classification from SEL_ENTIDADES. It then queries
    ''' SEL_GRADE_TRIBUTARIA_ITENS filtered by company, branch, UF, grade, classification, operation
    ''' direction and document type. Any early exit returns the empty DataSet declared here.
    ''' </summary>
    Public Function Get_Grade_Tributaria(ByVal Formulario As Form, ByVal Cod_Filial_Destino As String, ByVal Cod_Entidade As String, ByVal Cod_Produto As String, ByVal Ds_UF_Entidade As String, ByVal X_Entrada As Boolean, ByVal Nr_Tipo_Documento As Long, Optional ByVal Nr_Outras_Transacoes As Long = 0) As DataSet
        Dim Ds_Grade_Tributaria As New DataSet

        Try
            Dim Ds_Tabela As String = ""
            Dim Ds_Classificacao_Entidade As String
            Dim Cd_Grade_Tributaria_Entidade As String = ""
            Dim Cd_Grade_Tributaria_Classificacao As String


            ' Both codes are concatenated straight into SQL below, so anything non-numeric ends
            ' the lookup before a query is built.
            If Not IsNumeric(Cod_Entidade) Then Return Ds_Grade_Tributaria
            If Not IsNumeric(Cod_Produto) Then Return Ds_Grade_Tributaria

            Dim Rs_Grade_Tributaria_Entidade As New Recordset
            Dim Sql_Grade_Tributaria_Entidade As String = ""

            With Rs_Grade_Tributaria_Entidade
                .ActiveConnection = CnBanco
                ' The client-side cursor makes RecordCount report the real row count, which the If
                ' below relies on.
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql_Grade_Tributaria_Entidade = "SELECT AL_ICMS_DENTRO_UF, CD_GRADE_TRIBUTARIA, CD_GRADE_TRIBUTARIA_SUBGRUPO FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & Cod_Produto
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, Rs_Grade_Tributaria_Entidade, Sql_Grade_Tributaria_Entidade)

                Sql_Grade_Tributaria_Entidade = String.Empty
                If .RecordCount > 0 Then
                    Dim Al_Percentual As String = ""

                    Al_Percentual = Convert.ToString(.Fields("AL_ICMS_DENTRO_UF").Value)

                    ' A product with neither a grade nor a subgroup grade has no tax grid, and the
                    ' result is empty.
                    If Not IsNumeric(.Fields("CD_GRADE_TRIBUTARIA").Value) And Not IsNumeric(.Fields("CD_GRADE_TRIBUTARIA_SUBGRUPO").Value) Then
                        .Close()
                        Rs_Grade_Tributaria_Entidade = Nothing
                        Return Ds_Grade_Tributaria
                    Else
                        ' The product's own grade wins over the subgroup grade. For example,
                        ' CD_GRADE_TRIBUTARIA NULL with CD_GRADE_TRIBUTARIA_SUBGRUPO 7 gives "7".
                        If IsNumeric(.Fields("CD_GRADE_TRIBUTARIA").Value) Then
                            Cd_Grade_Tributaria_Entidade = .Fields("CD_GRADE_TRIBUTARIA").Value
                        ElseIf IsNumeric(.Fields("CD_GRADE_TRIBUTARIA_SUBGRUPO").Value) Then
                            Cd_Grade_Tributaria_Entidade = .Fields("CD_GRADE_TRIBUTARIA_SUBGRUPO").Value
                        End If
                    End If
                Else
                    .Close()
                    Rs_Grade_Tributaria_Entidade = Nothing
                    Return Ds_Grade_Tributaria
                End If
                .Close()
            End With
            ' This guards the later concatenation of the grade code into the WHERE clause.
            If Not IsNumeric(Cd_Grade_Tributaria_Entidade) Then Return Ds_Grade_Tributaria

            Dim Rs_Grade_Tributaria_Classificacao As New Recordset
            Dim Sql_Grade_Tributaria_Classificacao As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados da Entidade."
            Application.DoEvents()

            With Rs_Grade_Tributaria_Classificacao
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The two flag columns are aliased and decide whether the customer or supplier
                ' classification takes part in the grid match.
                Sql_Grade_Tributaria_Classificacao = "SELECT AL_ICMS_DENTRO, CD_CLASSIFICACAO, CD_CLASSIFICACAO_FORNECEDOR, DS_UF, NR_IE, X_GRADE_TRIBUTARIA AS X_GRADE_TRIBUTARIA_CLASSIFICACAO, X_GRADE_TRIBUTARIA_FORNECEDOR AS X_GRADE_TRIBUTARIA_CLASSIFICACAO_FORNECEDOR FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & Cod_Entidade
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Formulario.Name, 0, Rs_Grade_Tributaria_Classificacao, Sql_Grade_Tributaria_Classificacao)

                Sql_Grade_Tributaria_Classificacao = String.Empty
                If .RecordCount > 0 Then
                    Dim Nr_IE_ST As String = ""
                    Dim Al_Percentual_Entidade As String = ""

                    If Convert.ToString(.Fields("NR_IE").Value) = "ISENTO" Then
                    End If

                    Al_Percentual_Entidade = Convert.ToString(.Fields("AL_ICMS_DENTRO").Value)

                    ' On an outgoing operation the customer classification is used, and on an
                    ' incoming one the supplier classification is used. Either is used only when
                    ' its flag is True and its code is not null. Otherwise
                    ' Ds_Classificacao_Entidade stays Nothing, which fails IsNumeric below and
                    ' selects the rows with CD_CLASSIFICACAO IS NULL.
                    If Not X_Entrada Then
                        If (Not IsDBNull(.Fields("X_GRADE_TRIBUTARIA_CLASSIFICACAO").Value)) AndAlso
                           (.Fields("X_GRADE_TRIBUTARIA_CLASSIFICACAO").Value = True) AndAlso
                           (Not IsDBNull(.Fields("CD_CLASSIFICACAO").Value)) Then
                            Ds_Classificacao_Entidade = .Fields("CD_CLASSIFICACAO").Value
                        End If
                    Else
                        If (Not IsDBNull(.Fields("X_GRADE_TRIBUTARIA_CLASSIFICACAO_FORNECEDOR").Value)) AndAlso
                           (.Fields("X_GRADE_TRIBUTARIA_CLASSIFICACAO_FORNECEDOR").Value = True) AndAlso
                           (Not IsDBNull(.Fields("CD_CLASSIFICACAO_FORNECEDOR").Value)) Then
                            Ds_Classificacao_Entidade = .Fields("CD_CLASSIFICACAO_FORNECEDOR").Value
                        End If
                    End If
                End If
                .Close()
            End With
            Rs_Grade_Tributaria_Classificacao = Nothing

            ' A blank UF from the caller is looked up from the entity, so the UF filter below
            ' always gets the entity's state when one exists.
            If Trim(Ds_UF_Entidade) = "" Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF Entidade."
                Application.DoEvents()

                Ds_UF_Entidade = Busca_UF_Entidades(Formulario, CLng(Cod_Entidade))
            End If

            ' This reads AL_ICMS_DENTRO only when the entity's UF differs from the UF shown on the
            ' main form. It reads the destination branch when one is given as a number, and the
            ' current branch otherwise.
            If frm_Principal.st_UF.Text <> Ds_UF_Entidade Then
                If Not IsNumeric(Cod_Filial_Destino) Then
                    Call Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "AL_ICMS_DENTRO", "SEL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")
                Else
                    Call Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "AL_ICMS_DENTRO", "SEL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Cod_Filial_Destino, "", "")
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
            Application.DoEvents()
            Dim Ds_Where_Grade_Trib_Itens As String

            ' The WHERE clause is built piece by piece, and the SELECT text is appended in front
            ' of it at the end.
            Ds_Where_Grade_Trib_Itens = "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"

            ' This uses the same branch rule as above: a numeric destination branch overrides
            ' Variaveis.Codigo_Filial.
            If Not IsNumeric(Cod_Filial_Destino) Then
                Ds_Where_Grade_Trib_Itens = Ds_Where_Grade_Trib_Itens & " AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")"
            Else
                Ds_Where_Grade_Trib_Itens = Ds_Where_Grade_Trib_Itens & " AND (CD_FILIAL = " & Cod_Filial_Destino & ")"
            End If

            ' Example: UF "SP", grade 12, classification 3 appends " AND DS_UF = 'SP' AND CD_GRADE
            ' = 12 AND CD_CLASSIFICACAO = 3". Single quotes in the UF are doubled so they stay
            ' inside the literal.
            If Not IsNumeric(Ds_Classificacao_Entidade) Then
                Ds_Where_Grade_Trib_Itens = Ds_Where_Grade_Trib_Itens & " AND DS_UF  = '" & Replace(Ds_UF_Entidade, "'", "''") & "' AND CD_GRADE = " & Cd_Grade_Tributaria_Entidade & " AND CD_CLASSIFICACAO IS NULL"
            Else
                Ds_Where_Grade_Trib_Itens = Ds_Where_Grade_Trib_Itens & " AND DS_UF  = '" & Replace(Ds_UF_Entidade, "'", "''") & "' AND CD_GRADE = " & Cd_Grade_Tributaria_Entidade & " AND CD_CLASSIFICACAO = " & Ds_Classificacao_Entidade
            End If

            ' Only value 1 adds a filter, and it keeps rows that have a simple-shipment CFOP code.
            ' Every other value leaves the filter unchanged.
            Select Case Nr_Outras_Transacoes

                Case 1 ' Se Operação Remessa e Devolução de Amostras
                    Ds_Where_Grade_Trib_Itens &= " AND CD_CME_SIMPLES_REMESSA > 0"

            End Select

            ' Incoming operations always require an entry code. Outgoing operations require an
            ' exit code only when the company setting asks for it.
            If X_Entrada Then
                Ds_Where_Grade_Trib_Itens &= " AND CD_CME_ENTRADA > 0"
            Else
                If Variaveis.X_Validar_Natureza_Saida_Grade_Tributaria Then Ds_Where_Grade_Trib_Itens &= " AND CD_CME_SAIDA > 0"
            End If

            ' This runs after the WHERE clause is built, so the IS NULL filter above is kept. Only
            ' the SELECT list gets the literal 0 AS CD_CLASSIFICACAO_ENTIDADE.
            If Not IsNumeric(Ds_Classificacao_Entidade) Then Ds_Classificacao_Entidade = "0"

            ' With document type 55, rows for type 55 or rows with no type are returned. ORDER BY
            ' ... DESC puts the type-specific rows first, because SQL Server sorts NULL lowest.
            ' The ORDER BY is the tail of the statement, so nothing may be appended to the WHERE
            ' clause after this.
            If Nr_Tipo_Documento > 0 Then
                Ds_Where_Grade_Trib_Itens = Ds_Where_Grade_Trib_Itens & " AND (CD_TIPODOCUMENTO = " & Nr_Tipo_Documento & " OR CD_TIPODOCUMENTO IS NULL) ORDER BY CD_TIPODOCUMENTO DESC"
            Else
                Ds_Where_Grade_Trib_Itens = Ds_Where_Grade_Trib_Itens & " AND (CD_TIPODOCUMENTO IS NULL)"
            End If

            ' The classification chosen above is returned as a constant column, so callers can see
            ' which classification matched.
            Ds_Tabela = "SELECT CD_GRADE, CD_ESTADO, " & Ds_Classificacao_Entidade & " AS CD_CLASSIFICACAO_ENTIDADE, DS_UF, DS_OBSERVACOES, CD_CME_SIMPLES_REMESSA, DS_CME_SIMPLES_REMESSA, CD_CME_SAIDA, DS_CME_SAIDA, CD_CME_ENTRADA, DS_CME_ENTRADA, AL_ICMS, AL_ICMS_SUBST, AL_ICMS_MARGEM_LUCRO, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_RED_ICMSST, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_MARGEM_SITUACAO_TRIBUTARIA_AJUSTAVEL, NR_MARGEM_LUCRO, VL_PAUTA, AL_PIS, AL_COFINS FROM DBO.SEL_GRADE_TRIBUTARIA_ITENS WHERE " & Ds_Where_Grade_Trib_Itens

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
            Application.DoEvents()

            ' The rows land in a table named SEL_GRADE_TRIBUTARIA_ITENS inside the returned
            ' DataSet.
            Set_Data_Pesquisa(Ds_Tabela, Ds_Grade_Tributaria, "SEL_GRADE_TRIBUTARIA_ITENS", 0)

            Return Ds_Grade_Tributaria

        Catch Ex As Exception
            ' The error is reported with the method name, and the DataSet is still returned empty
            ' or partly filled.
            Call Trata_Erros((Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name), Formulario.Name, Nothing)
            Return Ds_Grade_Tributaria
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is Object: the matching Nr_IE, or DBNull.Value
    ''' when nothing matches.
    ''' </summary>
    Public Function Get_IE_ST_Entidade(ByVal Cd_Entidade As Integer, ByVal Cd_Empresa As Integer, ByVal Cd_Filial As Integer, ByVal Formulario As Form)

        Dim Str_IE_ST As Object = DBNull.Value

        ' If the per-state list of the branch's registrations was never loaded, there is nothing
        ' to search, and DBNull is returned.
        If IsNothing(Variaveis.Lista_Inscricao_Substituto_Tributario_Filial) Then Return Str_IE_ST

        ' The branch's ST registrations are kept per state; the one used is the registration in
        ' the entity's state (SEL_ENTIDADES.CD_ESTADO).
        Dim Estado_Entidade As Object = Busca_Valor_Parametros("SELECT CD_ESTADO FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = ?", Cd_Entidade)
        ' An entity without a numeric state can match no registration.
        If Not IsNumeric(Estado_Entidade) Then Return Str_IE_ST
        Dim Cd_Estado_Entidade As Integer = CInt(Estado_Entidade)

        Dim Linq_Inscricao_ST_Filial = (From Incricao_ST In Variaveis.Lista_Inscricao_Substituto_Tributario_Filial
                                        Where Incricao_ST.Cd_Estado = Cd_Estado_Entidade _
                                        And Incricao_ST.Cd_Empresa = Cd_Empresa _
                                        And Incricao_ST.Cd_Filial = Cd_Filial).ToList()

        ' A match must agree on the entity's state, company and branch. Only the first match is
        ' used if there are several.
        If Linq_Inscricao_ST_Filial.Count > 0 Then
            Str_IE_ST = Linq_Inscricao_ST_Filial(0).Nr_IE
        End If

        Return Str_IE_ST

    End Function

    ''' <summary>
    ''' This returns one stock row for a product in a branch from the kardex view. A positive
    ''' warehouse code under warehouse control replaces that query with a per-warehouse balance.
    ''' </summary>
    Public Function Get_Estoque_Produto(ByVal Cod_Produto As String, ByVal Cod_Filial As String, ByVal Cod_Almoxarifado As String) As DataSet

        Dim Ds_Estoque_Produto As New DataSet
        Dim Ds_Tabela As String = ""

        Try
            ' Product and branch are both concatenated into SQL. The warehouse code is optional
            ' and is checked separately below.
            If Not IsNumeric(Cod_Produto) Then Return Ds_Estoque_Produto
            If Not IsNumeric(Cod_Filial) Then Return Ds_Estoque_Produto

            frm_Principal.st_Status.Text = "Aguarde... Buscando Estoque do Produto."
            Application.DoEvents()

            Ds_Tabela = "SELECT TOP 1 CD_MATERIAL, CD_FILIAL, NR_ESTOQUE_RESERVADO, NR_ESTOQUE_MINIMO, VL_CUSTO_MEDIO, VL_ULTIMA_COMPRA, DS_FILIAL, DS_MATERIAL, VL_VENDA, VL_MINIMO_VENDA, CD_CODBARRA, CD_IDENTIFICACAO, NR_QUANTIDADE_ORDEM_COMPRA, NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO, NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO, NR_QUANTIDADE_PEDIDOS, NR_QUANTIDADE_ORCAMENTO, DS_UNIDADE, NR_ESTOQUE, NR_ESTOQUE_DISPONIVEL, X_ESTOQUE, CD_MARCA, CD_SUBGRUPO, CD_GRUPO, CD_EMPRESA, " & _
                          " NR_QUANTIDADE_ORDEM_SERVICO, NR_QUANTIDADE_REQUISICAO, CD_INTELIGENTE, DS_OBS, DS_MARCA, DS_SUBGRUPO, DS_MATERIAL_NF, X_ATIVO, DS_GRUPO, DT_ULTIMA_COMPRA, VL_CUSTO_FINAL, VL_CUSTO_REPOSICAO, " & _
                          " VL_VENDA_COM_IPI " & _
                          " FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Cod_Filial & ")"

            ' All three conditions must hold to switch queries. For example, warehouse "0", or a
            ' control setting other than 1, keeps the kardex query.
            If IsNumeric(Cod_Almoxarifado) Then
                If Variaveis.X_Controle_por_Almoxarifado = 1 Then

                    If CDbl(Cod_Almoxarifado) > 0 Then

                        ' The balance is entries minus exits: entries 10 and 5 with an exit of 4
                        ' give NR_ESTOQUE 11. This result has only five columns, but it still goes
                        ' into the table named SEL_CONSULTA_ESTOQUE_KARDEX, so callers must not
                        ' expect the kardex columns.
                        Ds_Tabela = "SELECT CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_MATERIAL, DS_MATERIAL, SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_ALMOXARIFADO = " & Cod_Almoxarifado & ") AND (CD_FILIAL = " & Cod_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") GROUP BY CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_MATERIAL, DS_MATERIAL"

                    End If
                End If
            End If

            Set_Data_Pesquisa(Ds_Tabela, Ds_Estoque_Produto, "SEL_CONSULTA_ESTOQUE_KARDEX", 0)

            frm_Principal.st_Status.Text = "Pronto."

            Return Ds_Estoque_Produto

        Catch Ex As Exception
            Call Trata_Erros((Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name), "", Nothing)
            Return Ds_Estoque_Produto
        End Try

    End Function

    ''' <summary>
    ''' This returns the lot stock of a product in the current company and branch, with last
    ''' purchase date, value and average cost taken as MAX over the grouped rows.
    ''' </summary>
    Public Function Get_Estoque_Produto_Lotes(ByVal Cod_Produto As String, ByVal Cod_Lote As String, Optional ByVal UsaControleLote As Boolean = False) As DataSet

        Dim Ds_Estoque_Produto_Lotes As New DataSet
        Dim Ds_Tabela As String = ""

        Try
            If Not IsNumeric(Cod_Produto) Then Return Ds_Estoque_Produto_Lotes
            ' Cod_Lote must be numeric even on the path below that ignores it.
            If Not IsNumeric(Cod_Lote) Then Return Ds_Estoque_Produto_Lotes

            frm_Principal.st_Status.Text = "Aguarde... Buscando Estoque do Produto."
            Application.DoEvents()

            If UsaControleLote Then

                ' When automatic lot search is configured, the query sums every lot except lot 0
                ' and groups only by material, giving one total row. Otherwise only the requested
                ' lot is summed.
                If BuscarConfiguracaoFaturamentoBuscaLotesAutomaticamente() <> 0 Then
                    Ds_Tabela = "SELECT CD_MATERIAL, SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE, MAX(DT_ULTIMA_COMPRA) AS DT_ULTIMA_COMPRA, MAX(VL_ULTIMA_COMPRA) AS VL_ULTIMA_COMPRA, MAX(VL_CUSTO_MEDIO) AS VL_CUSTO_MEDIO, DS_MATERIAL FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_LOTE <> 0) AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") GROUP BY CD_MATERIAL, DS_MATERIAL"
                Else
                    Ds_Tabela = "SELECT CD_MATERIAL, SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE, MAX(DT_ULTIMA_COMPRA) AS DT_ULTIMA_COMPRA, MAX(VL_ULTIMA_COMPRA) AS VL_ULTIMA_COMPRA, MAX(VL_CUSTO_MEDIO) AS VL_CUSTO_MEDIO, DS_MATERIAL FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_LOTE = " & Cod_Lote & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") GROUP BY CD_LOTE, DS_LOTE, CD_MATERIAL, DS_MATERIAL"
                End If

            Else
                ' Without lot control, the query is the same single-lot query as the
                ' configured-off branch above.
                Ds_Tabela = "SELECT CD_MATERIAL, SUM(NR_ENTRADA) - SUM(NR_SAIDA) AS NR_ESTOQUE, MAX(DT_ULTIMA_COMPRA) AS DT_ULTIMA_COMPRA, MAX(VL_ULTIMA_COMPRA) AS VL_ULTIMA_COMPRA, MAX(VL_CUSTO_MEDIO) AS VL_CUSTO_MEDIO, DS_MATERIAL FROM DBO.SEL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_LOTE = " & Cod_Lote & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") GROUP BY CD_LOTE, DS_LOTE, CD_MATERIAL, DS_MATERIAL"

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Lote do Produto."
            Application.DoEvents()

            Call Set_Data_Pesquisa(Ds_Tabela, Ds_Estoque_Produto_Lotes, "SEL_MATERIAIS_ESTOQUE_LOTES", 0)

            frm_Principal.st_Status.Text = "Pronto."

            Return Ds_Estoque_Produto_Lotes

        Catch Ex As Exception
            Call Trata_Erros((Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name), "", Nothing)
            Return Ds_Estoque_Produto_Lotes
        End Try

    End Function

    ''' <summary>
    ''' This counts one lot's balance from the kardex table for an explicit branch. An optional date
    ''' limits it to entries posted up to that date.
    ''' </summary>
    Public Function Get_Estoque_Produto_Lotes_Contagem(ByVal Cod_Produto As String, ByVal Cod_Lote As String, ByVal Cod_Filial As String, ByVal Data_Filtro_Lote As String) As DataSet

        Dim Ds_Estoque_Produto_Lotes As New DataSet

        Try
            If Not IsNumeric(Cod_Produto) Then Return Ds_Estoque_Produto_Lotes
            If Not IsNumeric(Cod_Lote) Then Return Ds_Estoque_Produto_Lotes
            ' The branch comes from the caller here, not from Variaveis, so it is validated like
            ' the other codes.
            If Not IsNumeric(Cod_Filial) Then Return Ds_Estoque_Produto_Lotes

            frm_Principal.st_Status.Text = "Aguarde... Buscando Estoque do Produto Lote Kardex."
            Application.DoEvents()

            Dim Where_Lotes_Kardex As String = ""

            ' A valid date is formatted as two-digit year, month and day and compared against
            ' DT_LANCAMENTO with <=. A non-date string counts the whole history.
            If IsDate(Data_Filtro_Lote) Then
                Where_Lotes_Kardex = "SELECT (SUM(NR_ENTRADA) - SUM(NR_SAIDA)) AS NR_ESTOQUE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_LOTE = " & Cod_Lote & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Cod_Filial & ") AND (DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(Data_Filtro_Lote), "yyMMdd") & "', 102))"
            Else
                ' With no matching rows, the SUM yields a single row whose NR_ESTOQUE is NULL
                ' rather than zero rows.
                Where_Lotes_Kardex = "SELECT (SUM(NR_ENTRADA) - SUM(NR_SAIDA)) AS NR_ESTOQUE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_LOTE = " & Cod_Lote & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Cod_Filial & ")"
            End If
            frm_Principal.st_Status.Text = "Aguarde... Buscando Estoque do Produto Lote Kardex."
            Application.DoEvents()

            Call Set_Data_Pesquisa(Where_Lotes_Kardex, Ds_Estoque_Produto_Lotes, "TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES", 0)

            frm_Principal.st_Status.Text = "Pronto."

            Return Ds_Estoque_Produto_Lotes

        Catch Ex As Exception
            Call Trata_Erros((Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name), "", Nothing)
            Return Ds_Estoque_Produto_Lotes
        End Try

    End Function

    ''' <summary>
    ''' The result is held in the function-name variable, so the DataSet created here is returned on
    ''' success and on error alike.
    ''' </summary>
    Public Function Get_Configuracoes_Impostos() As DataSet

        Get_Configuracoes_Impostos = New DataSet
        Dim Rs_Imposto As New Recordset
        Dim Sql_String As String = ""

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            ' This loads the tax settings of the current company into table SEL_IMPOSTOS. It is
            ' normally one row, or none when the company has no entry.
            Set_Data_Pesquisa("SELECT CD_TRIBUTACAO, X_REGRA_PIS_COFINS_CSLL_CUMULATIVA, PR_CREDITO_SIMPLES_NACIONAL, NR_BASE_CREDITO_SIMPLES_NACIONAL FROM DBO.SEL_IMPOSTOS WHERE CD_EMPRESA = " & Variaveis.Codigo_Empresa, Get_Configuracoes_Impostos, "SEL_IMPOSTOS", 0)

            Sql_String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' After an error the function still returns the DataSet, possibly empty, because no
            ' Return is needed with the function-name variable.
            Call Trata_Erros((Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name), "", Nothing)
        End Try

    End Function


    ''' <summary>
    ''' The result is held in the function-name variable, like the tax settings above, and it is
    ''' returned even when the query fails.
    ''' </summary>
    Public Function Get_Configuracoes_Empresa() As DataSet

        Get_Configuracoes_Empresa = New DataSet
        Dim Rs_Empresa As New Recordset
        Dim Sql_String As String = ""

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            ' This reads the current company's flags and expense percentages from TBL_EMPRESAS
            ' into a table of the same name.
            Set_Data_Pesquisa("SELECT NR_TIPO_EMPRESA, X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO, X_NATUREZA_ESTOQUE_USUARIO, NR_PREFIXO_EAN, PR_DESPESAS_ADMINISTRATIVAS, PR_DESPESAS_VENDA, PR_DESPESAS_FINANCEIRAS, PR_PROVISAO_CSLL, PR_DESPESAS_GERAIS FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Variaveis.Codigo_Empresa, Get_Configuracoes_Empresa, "TBL_EMPRESAS", 0)

            Sql_String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros((Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name), "", Nothing)
        End Try

    End Function

End Module
