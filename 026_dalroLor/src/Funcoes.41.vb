' Shared helper routines that read and update the business database through the global `CnBanco`
' connection and the empresarial repository singleton, scoped by the globals `Codigo_Filial`,
' `Codigo_Empresa` and `Codigo_Usuario`. Some routines hand their output to others: both CPF/CNPJ
' lookups pass their lists to one punctuation-stripping routine.
' `RetornarSqlPesquisaImpostosCumulativos` builds the totals query that
' `GerarObservacaoImpostosCumulativosTotalNota` turns into a bracketed note observation.
' `ValidarEdicaoInclusaoPermissoes` combines the situation check and the per-user check. Most
' routines catch exceptions and pass the message and the current method name to `Trata_Erros`.
' Several then fall out of the function without a `Return`, so the caller gets the type's default
' value.
Imports System.Text
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.TalsaRo.Enum
Imports Mivorio.PequenasEmpresas
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Enum
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Module Funcoes


    ''' <summary>
    ''' Renumbers `CD_ITEM` to 1..n for the rows matching `filtro`, keeping their ascending order.
    ''' For example, items 3, 7, 9 become 1, 2, 3.
    ''' </summary>
    Public Function ReordenarCodigoItens(tabela As String, filtro As String)

        Dim x_item As Integer
        Dim rs As ADODB.Recordset

        x_item = 1

        rs = New ADODB.Recordset

        Try
            rs.ActiveConnection = CnBanco
            ' Value 3 is ADO's client-side cursor, which gives a usable `RecordCount` for the
            ' check below.
            rs.CursorLocation = 3

            ' Rows are read in ascending code order, so each row receives the next sequential
            ' number in the order it already had.
            rs.Open($"SELECT CD_ITEM FROM {tabela} WHERE {filtro} ORDER BY CD_ITEM ASC", , 2, 2)
            If rs.RecordCount > 0 Then
                Do While Not rs.EOF
                    ' Each update finds its row by its old code inside the same filter, then the
                    ' counter advances for the next row.
                    CnBanco.Execute($"UPDATE {tabela} SET CD_ITEM = {x_item} WHERE {filtro} AND CD_ITEM = {rs.Fields("CD_ITEM").Value}")
                    x_item = x_item + 1
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
            rs = Nothing
            ' Called once, after the loop, with the same filter and table that were renumbered.
            Procedures.GravarMD5(filtro, tabela, "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Returns the CPF/CNPJ of every entity authorized for the branch of the billing note with
    ''' launch code `codLancamento`, with punctuation removed. The join is on `CD_FILIAL`, so all
    ''' authorizations of that branch are returned, not per-note ones.
    ''' </summary>
    Public Function BuscarCpfCnpjPessoasAutorizadas(codLancamento As String) As List(Of String)
        Try
            Dim sql As New StringBuilder
            sql.AppendLine("SELECT NR_CPFCNPJ FROM TBL_NOTAS_FATURAMENTO ")
            sql.AppendLine("INNER JOIN TBL_ENTIDADES_AUTORIZA_XML ON TBL_NOTAS_FATURAMENTO.CD_FILIAL = TBL_ENTIDADES_AUTORIZA_XML.CD_FILIAL")
            sql.AppendLine($"WHERE CD_LANCAMENTO = {codLancamento}")

            Return RemoverCaracteresPessoasAutorizadas(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of String)(sql.ToString()))

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as `BuscarCpfCnpjPessoasAutorizadas`, but starts from an issued note
    ''' (`TBL_NOTAS_EMITIDAS`) located by `CD_NOTA`.
    ''' </summary>
    Public Function BuscarCpfCnpjPessoasAutorizadasOutrasNotas(codigoNota As String) As List(Of String)
        Try
            Dim sql As New StringBuilder
            sql.AppendLine("SELECT NR_CPFCNPJ FROM TBL_NOTAS_EMITIDAS ")
            sql.AppendLine("INNER JOIN TBL_ENTIDADES_AUTORIZA_XML ON TBL_NOTAS_EMITIDAS.CD_FILIAL = TBL_ENTIDADES_AUTORIZA_XML.CD_FILIAL")
            sql.AppendLine($"WHERE CD_NOTA = {codigoNota}")

            Return RemoverCaracteresPessoasAutorizadas(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of String)(sql.ToString()))

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Strips '.', '/' and '-' from each document number, e.g. "123.456.789-09" becomes
    ''' "12345678909". A null entry throws, and the function then returns Nothing.
    ''' </summary>
    Private Function RemoverCaracteresPessoasAutorizadas(cpfCnpj As List(Of String)) As List(Of String)
        Try
            Dim listaSemCaracteres As New List(Of String)
            For Each cpOuCnpj In cpfCnpj
                listaSemCaracteres.Add(cpOuCnpj.Replace(".", "").Replace("/", "").Replace("-", ""))
            Next
            Return listaSemCaracteres
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The caller's `status` variable ends as "Pronto."; `DoEvents` lets pending UI messages run
    ''' while the intermediate text is set.
    ''' </summary>
    Public Sub Formata_Campos(Optional ByRef status As String = "")
        Try
            status = "Aguarde... Formatando Campos."
            Application.DoEvents()
            status = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads how many records the recent sales/quotes history search should bring for the current
    ''' branch and company. A zero or negative configured value falls back to 500, so 0 gives 500
    ''' and 200 gives 200.
    ''' </summary>
    Public Function RetornarConfiguracaoRegistrosPesquisar() As Integer
        Dim sql As New StringBuilder()
        Dim nrRegistros As Integer = 0

        sql.AppendLine("select NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_ORCAMENTOS ")
        sql.AppendLine("from TBL_CONFIGURACOES_ORCAMENTOS ")
        sql.AppendLine($"WHERE CD_FILIAL = {Codigo_Filial} AND ")
        sql.AppendLine($"      CD_EMPRESA = {Codigo_Empresa}")

        nrRegistros = retornarValorConsulta(Of Integer)(sql.ToString(), 0, False)
        If nrRegistros <= 0 Then
            Return 500
        End If

        Return nrRegistros
    End Function

    ''' <summary>
    ''' Finds the special condition (discount percentage and sale value) for a client, payment
    ''' method and product. The query takes the most recently registered matching row (`TOP 1`,
    ''' ordered by `DT_CADASTRO` descending). On error it shows a message box and returns Nothing.
    ''' </summary>
    Public Function BuscarCondicaoEspecial(codigoCliente As Integer, codigoFormaPagamento As Integer, codigoProduto As Integer)
        Try
            ' A product with no subgroup yields 0 through `ISNULL`, which skips the subgroup
            ' filter below.
            Dim codigoSubGrupoProduto = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT ISNULL(CD_SUBGRUPO, 0) FROM TBL_MATERIAIS WHERE CD_MATERIAL = {codigoProduto}")
            Dim sql As New StringBuilder(178)
            sql.AppendLine("SELECT TOP 1 PR_DESCONTO, VL_VENDA FROM TBL_ENTIDADES_CONDICOES_ESPECIAIS ")
            sql.AppendLine($"WHERE CD_ENTIDADE = {codigoCliente} AND CD_FORMA_PAGAMENTO = {codigoFormaPagamento} AND CD_MATERIAL = {codigoProduto}")

            If codigoSubGrupoProduto > 0 Then
                ' When the product has a subgroup, conditions tied to that subgroup and conditions
                ' with no subgroup both qualify.
                sql.AppendLine($"AND (CD_SUBGRUPO = {codigoSubGrupoProduto} OR CD_SUBGRUPO IS NULL)")
            End If

            sql.AppendLine("ORDER BY DT_CADASTRO DESC")

            Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Object)(sql.ToString())

        Catch ex As Exception
            MsgBox("Ocorreu um erro ao buscar a condição especial do cliente e forma de pagamento", vbCritical, "Atenção")
        End Try
    End Function

    ''' <summary>
    ''' Returns the supplier's own code for a material, taking the newest registration. `ISNULL`
    ''' turns a null code into an empty string.
    ''' </summary>
    Public Function BuscarMaterialFornecedor(codigoFornecedor As Integer, codigoMaterial As Integer, Optional utilizaCodigoProduto As Boolean? = Nothing) As String
        Dim sql As New StringBuilder()
        sql.AppendLine("SELECT TOP 1 ISNULL(CD_MATERIAL_FORNECEDOR, '') ")
        sql.AppendLine("FROM TBL_MATERIAIS_FORNECEDOR ")
        sql.AppendLine($"WHERE CD_MATERIAL = {codigoMaterial} AND CD_FORNECEDOR = {codigoFornecedor} ")
        ' The extra filter is added only when the flag is True. For Nothing, `?.Equals` yields
        ' Nothing, which `If` treats like False, so no filter is added.
        sql.AppendLine(If(utilizaCodigoProduto?.Equals(True), "AND X_UTILIZA_CODIGO_PRODUTO = 1 ", ""))
        sql.AppendLine("ORDER BY DT_CADASTRO DESC")

        Return retornarValorConsulta(Of String)(sql.ToString(), "", False)
    End Function

    ''' <summary>
    ''' Recalculates FCP and FCP-ST for every item of a billing note through `FcpServico`, with the
    ''' billing-note origin. An empty launch code returns immediately.
    ''' </summary>
    Public Sub RecalcularFcpItensNota(lancamento As String, codigoCliente As String, Optional cabecalho As Boolean = False)
        If lancamento = "" Then Exit Sub

        Try
            Dim fcpServico As New FcpServico(_contexto, Codigo_Filial, Codigo_Empresa)
            Dim listaItens = _repositorioBase.BuscarTodosPorQuery(Of NotasFaturamentoItens)($"SELECT CD_MATERIAL, CD_CME, CD_ITEM, CD_LANCAMENTO FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = {lancamento}")

            ' A note with no items would skip the loop entirely, so the header's `VL_FCP_ST` is
            ' zeroed here directly.
            If listaItens.Count = 0 Then
                _repositorioBase.Query($"UPDATE TBL_NOTAS_FATURAMENTO SET VL_FCP_ST = 0 WHERE CD_LANCAMENTO = {lancamento}")
            End If

            For Each item In listaItens
                fcpServico.CalcularImpostosFcpFcpSt(item.cdLancamento, item.cdItem, item.cdMaterial, item.cdCme, codigoCliente, Mivorio.Empresarial.Negocios.Fcp.Enum.OrigemLancamento.NotaFaturamento, cabecalho)
            Next

            ' Runs after all items are recalculated, for the note header row.
            GravarMD5($"CD_LANCAMENTO = {lancamento}", "TBL_NOTAS_FATURAMENTO", "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps taxation codes 1–10 to one-letter tags. Codes 1 and 9 both give "T", 5 and 6 both give
    ''' "K", and any other value gives an empty string.
    ''' </summary>
    Public Function ObterTagTributacao(tributacao As Integer) As String

        Select Case tributacao
            Case 1
                Return "T"
            Case 2
                Return "E"
            Case 3
                Return "C"
            Case 4
                Return "F"
            Case 5
                Return "K"
            Case 6
                Return "K"
            Case 7
                Return "H"
            Case 8
                Return "M"
            Case 9
                Return "T"
            Case 10
                Return "G"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Builds a query that rounds each service line's withheld PIS, COFINS, CSLL, INSS, IRRF and
    ''' ISS to two decimals, treating nulls as 0. It then sums each tax over the launch and adds all
    ''' six into `valorTotalRetencao`.
    ''' </summary>
    Public Function RetornarSqlPesquisaImpostosCumulativos(codigoLancamento As Integer) As String
        Dim sql As New StringBuilder()

        sql.AppendLine("WITH RETENCOES AS (")
        sql.AppendLine("    SELECT")
        sql.AppendLine("        dbo.ARREDONDAMENTOABNT(ISNULL(VL_PIS_RETIDO,    0), 2) AS valorPisRetido,")
        sql.AppendLine("        dbo.ARREDONDAMENTOABNT(ISNULL(VL_COFINS_RETIDO, 0), 2) AS valorCofinsRetido,")
        sql.AppendLine("        dbo.ARREDONDAMENTOABNT(ISNULL(VL_CSLL_RETIDO,   0), 2) AS valorCsllRetido,")
        sql.AppendLine("        dbo.ARREDONDAMENTOABNT(ISNULL(VL_INSS_RETIDO,   0), 2) AS valorInssRetido,")
        sql.AppendLine("        dbo.ARREDONDAMENTOABNT(ISNULL(VL_IRRF_RETIDO,   0), 2) AS valorIrrfRetido,")
        sql.AppendLine("        dbo.ARREDONDAMENTOABNT(ISNULL(VL_ISS_RETIDO,    0), 2) AS valorIssRetido")
        sql.AppendLine("    FROM TBL_NOTAS_FATURAMENTO_SERVICOS")
        sql.AppendLine($"    WHERE CD_LANCAMENTO = {codigoLancamento}")
        sql.AppendLine(")")
        ' An aggregate without GROUP BY always returns one row, and `ISNULL` around each SUM turns
        ' an empty launch into zeros. The caller therefore always sees one row.
        sql.AppendLine("SELECT")
        sql.AppendLine("    ISNULL(SUM(valorPisRetido), 0)    AS valorPisRetido,")
        sql.AppendLine("    ISNULL(SUM(valorCofinsRetido), 0) AS valorCofinsRetido,")
        sql.AppendLine("    ISNULL(SUM(valorCsllRetido), 0)   AS valorCsllRetido,")
        sql.AppendLine("    ISNULL(SUM(valorInssRetido), 0)   AS valorInssRetido,")
        sql.AppendLine("    ISNULL(SUM(valorIrrfRetido), 0)   AS valorIrrfRetido,")
        sql.AppendLine("    ISNULL(SUM(valorIssRetido), 0)    AS valorIssRetido,")
        ' Example: PIS 6.50 and COFINS 30.00 with the rest zero give a total of 36.50.
        sql.AppendLine("    ISNULL(SUM(valorPisRetido), 0) + ISNULL(SUM(valorCofinsRetido), 0)")
        sql.AppendLine("    + ISNULL(SUM(valorCsllRetido), 0) + ISNULL(SUM(valorInssRetido), 0)")
        sql.AppendLine("    + ISNULL(SUM(valorIrrfRetido), 0) + ISNULL(SUM(valorIssRetido), 0) AS valorTotalRetencao")
        sql.AppendLine("FROM RETENCOES")

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Writes a "&lt;Retenções de Impostos: ... &gt;" block into the billing note's `DS_OBS` when
    ''' the launch has any withholding. It shows the status text first and records the update with
    ''' `GravarMD5` afterwards.
    ''' </summary>
    Public Sub GerarObservacaoImpostosCumulativosTotalNota(X_Serie_NFSE As Boolean, X_Serie_NFS As Boolean,
                                                           codigoLancamento As Integer, observacao As String)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Gerando Observação dos Impostos Retidos."
            Application.DoEvents()

            Dim rsObterImpostosRetidos As New ADODB.Recordset
            rsObterImpostosRetidos.ActiveConnection = CnBanco
            rsObterImpostosRetidos.CursorLocation = 3

            ' Runs the totals query from `RetornarSqlPesquisaImpostosCumulativos` for this launch.
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rsObterImpostosRetidos, RetornarSqlPesquisaImpostosCumulativos(codigoLancamento))

            If rsObterImpostosRetidos.RecordCount > 0 Then
                Dim valorObservacao = "<Retenções de Impostos:"

                ' Nothing is written when the total retention is zero, so an existing observation
                ' stays untouched.
                If CDbl(rsObterImpostosRetidos.Fields("valorTotalRetencao").Value) > 0 Then
                    ' ISS appears only when one of the NFSE/NFS series flags is set. The other
                    ' taxes appear whenever their own value is positive.
                    If X_Serie_NFSE OrElse X_Serie_NFS Then
                        If CDbl(rsObterImpostosRetidos.Fields("valorIssRetido").Value) > 0 Then
                            ' Values are rounded to two decimals and formatted with the "Standard"
                            ' numeric format of the current culture.
                            valorObservacao &= $" ISS: R$ {Format(Decimal.Round(rsObterImpostosRetidos.Fields("valorIssRetido").Value, 2), "Standard")}"
                        End If
                    End If

                    If CDbl(rsObterImpostosRetidos.Fields("valorPisRetido").Value) > 0 Then
                        valorObservacao &= $" PIS: R$ {Format(Decimal.Round(rsObterImpostosRetidos.Fields("valorPisRetido").Value, 2), "Standard")}"
                    End If
                    If CDbl(rsObterImpostosRetidos.Fields("valorCofinsRetido").Value) > 0 Then
                        valorObservacao &= $" COFINS: R$ {Format(Decimal.Round(rsObterImpostosRetidos.Fields("valorCofinsRetido").Value, 2), "Standard")}"
                    End If
                    If CDbl(rsObterImpostosRetidos.Fields("valorCsllRetido").Value) > 0 Then
                        valorObservacao &= $" CSLL: R$ {Format(Decimal.Round(rsObterImpostosRetidos.Fields("valorCsllRetido").Value, 2), "Standard")}"
                    End If
                    If CDbl(rsObterImpostosRetidos.Fields("valorIrrfRetido").Value) > 0 Then
                        valorObservacao &= $" IRRF: R$ {Format(Decimal.Round(rsObterImpostosRetidos.Fields("valorIrrfRetido").Value, 2), "Standard")}"
                    End If
                    If CDbl(rsObterImpostosRetidos.Fields("valorInssRetido").Value) > 0 Then
                        valorObservacao &= $" INSS: R$ {Format(Decimal.Round(rsObterImpostosRetidos.Fields("valorInssRetido").Value, 2), "Standard")}"
                    End If
                    valorObservacao &= $" Valor Total Retenção do Serviço: {Format(Decimal.Round(rsObterImpostosRetidos.Fields("valorTotalRetencao").Value, 2), "Standard")}"

                    ' The closing '>' lets a later run find and replace this block, because the
                    ' UPDATE locates it between '<' and '>'.
                    valorObservacao &= ">"

                    ' If `DS_OBS` is null or empty, it becomes the block. If it has no '<', the
                    ' block is appended. Otherwise the span from the first '<' to the first '>' is
                    ' replaced, so "Entrega <old>" becomes "Entrega <new>" rather than gaining a
                    ' second block.
                    CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS =
	                                    CASE WHEN LEN(DS_OBS) IS NULL OR LEN(DS_OBS) <= 0 
	                                    THEN '{valorObservacao}'
	                                    ELSE
		                                    CASE WHEN PATINDEX('%<%',DS_OBS) = 0
			                                    THEN DS_OBS + '{valorObservacao}'
			                                    ELSE STUFF(DS_OBS,PATINDEX('%<%',DS_OBS),(PATINDEX('%>%',DS_OBS) - PATINDEX('%<%',DS_OBS))+1,'{valorObservacao}')
		                                    END
	                                    END
                                      WHERE 
	                                    CD_LANCAMENTO = {codigoLancamento}    
                    ")

                    GravarMD5($"CD_LANCAMENTO = {codigoLancamento}", "TBL_NOTAS_FATURAMENTO", "")
                End If
            End If

            ' Only reached on the success path; an exception skips the close and goes to the
            ' handler.
            rsObterImpostosRetidos.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when either check finds a restriction, meaning the situation blocks editing or
    ''' the user lacks permission for it. An empty or "0" situation returns False without checking.
    ''' The string is converted to the Integer parameters, so a non-numeric value throws, and the
    ''' function returns False after `Trata_Erros`.
    ''' </summary>
    Public Function ValidarEdicaoInclusaoPermissoes(situacao As String, acao As String) As Boolean
        Try
            If situacao = "" OrElse situacao = "0" Then
                Return False
            End If

            If ValidarSituacaoPermiteEdicao(situacao, acao) OrElse ValidarUsuarioPermiteAlterarOrcamento(situacao, acao) Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Reads `X_PERMITE_ALTERAR_DADOS` for the status. When it is false, the function returns True,
    ''' meaning editing is blocked. The message appears only for the "ALTERAR" and "GRAVAR" actions,
    ''' so other actions are blocked silently.
    ''' </summary>
    Public Function ValidarSituacaoPermiteEdicao(situacao As Integer, acao As String) As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permite Editar Dados."
            Application.DoEvents()

            Dim x_permite_alterar As Boolean = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "X_PERMITE_ALTERAR_DADOS", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & situacao, "", "")

            If x_permite_alterar = False Then
                If acao = "ALTERAR" OrElse acao = "GRAVAR" Then
                    MsgBox("Situação do Lançamento não Permite Editar/Alterar Dados!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
                Return True
            End If

            Return False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Returns the status code of a service order. The inner join means an order whose status is
    ''' missing from the status table produces no row.
    ''' </summary>
    Public Function BuscarCodigoSituacaoOrdemServico(codigoOrdemServico As Integer) As Integer
        Dim sql As New StringBuilder(202)

        sql.AppendLine("SELECT TBL_STATUS_ORDEM_SERVICO.CD_STATUS FROM TBL_ORDEM_SERVICO")
        sql.AppendLine("INNER JOIN TBL_STATUS_ORDEM_SERVICO ON TBL_ORDEM_SERVICO.CD_STATUS_SITUACAO  = TBL_STATUS_ORDEM_SERVICO.CD_STATUS")
        sql.AppendLine($"WHERE CD_ORDEM = {codigoOrdemServico}")

        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(sql.ToString())
    End Function

    ''' <summary>
    ''' Same as `BuscarCodigoSituacaoOrdemServico` for quotes, which share
    ''' `TBL_STATUS_ORDEM_SERVICO` as their status table.
    ''' </summary>
    Public Function BuscarCodigoSituacaoOrcamento(codigoOrcamento As Integer) As Integer
        Dim sql As New StringBuilder(185)

        sql.AppendLine("SELECT CD_STATUS_SITUACAO FROM TBL_ORCAMENTOS")
        sql.AppendLine("INNER JOIN TBL_STATUS_ORDEM_SERVICO ON TBL_ORCAMENTOS.CD_STATUS_SITUACAO = TBL_STATUS_ORDEM_SERVICO.CD_STATUS")
        sql.AppendLine($"WHERE CD_ORCAMENTO = {codigoOrcamento}")

        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(sql.ToString())
    End Function

    ''' <summary>
    ''' True when at least one row of `tabela` has `campo` equal to the given code.
    ''' </summary>
    Public Function VerificarExisteItemLancado(codigoLancamento As String, campo As String, tabela As String) As Boolean
        Dim existeItem As Integer = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT COUNT(*) FROM {tabela} WHERE {campo} = {codigoLancamento}")

        If existeItem <= 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' A user with no rows in `TBL_USUARIOS_STATUS_SITUACOES` is unrestricted. A user with rows may
    ''' change only quotes in a listed status. Example: a user with statuses 2 and 5 is blocked at
    ''' status 3 (returns True) and allowed at 5 (returns False).
    ''' </summary>
    Public Function ValidarUsuarioPermiteAlterarOrcamento(situacao As Integer, acao As String) As Boolean
        Try
            Dim existeConfiguracao As Integer = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT COUNT(*) FROM TBL_USUARIOS_STATUS_SITUACOES WHERE CD_CODUSUARIO = {Codigo_Usuario}")

            ' `AndAlso` skips the second count for unrestricted users.
            If (existeConfiguracao > 0 AndAlso Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT COUNT(*) FROM TBL_USUARIOS_STATUS_SITUACOES WHERE CD_STATUS = {situacao} AND CD_CODUSUARIO = {Codigo_Usuario}") = 0) Then
                ' Only the "ALTERAR" action shows the message; other actions are blocked without
                ' one.
                If acao = "ALTERAR" Then
                    MsgBox("Usuário sem Permissão Alterar Orçamento de Acordo com a Situação Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
                Return True
            End If

            Return False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

End Module
