' Carries imported service invoices into the database: it checks the cash-account settings,
' registers a missing client or service from invoice data, links invoice items to existing
' services, and writes a billing note's receivable title, payment row and installments. Grid rows
' and the in-memory _listaNfseImportacao feed the client and item helpers, while temporary tables
' are filled before the similar-services dialog opens and are read back into item codes
' afterwards. The payment helpers hand on a CD_PAGAMENTO, which installments need. Every statement
' runs on the shared CnBanco connection, and generated keys come back through INSERT ... OUTPUT
' into a table variable followed by a SELECT.
Imports ADODB
Imports Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseFaturamento
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports System.Globalization

Partial Public Class frm_Importar_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads three filial fields in a fixed order and stops at the first null one with a warning.
    ''' The object is returned partly filled, so if CD_HISTORICO is null, ContaCorrente is set but
    ''' Historico and ContaEntrada keep their defaults. No failure flag is returned, so a caller can
    ''' tell only from the properties that were left unset.
    ''' </summary>
    Private Function ValidarEObterConfiguracoesCaixa(rsConfigCaixa As Recordset) As ConfiguracaoCaixa
        Dim configuracao As New ConfiguracaoCaixa

        If IsDBNull(rsConfigCaixa.Fields("CD_CONTA_CORRENTE").Value) Then
            MsgBox("Código da Conta Caixa não configurado. Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return configuracao
        End If
        configuracao.ContaCorrente = rsConfigCaixa.Fields("CD_CONTA_CORRENTE").Value.ToString

        If IsDBNull(rsConfigCaixa.Fields("CD_HISTORICO").Value) Then
            MsgBox("Código do Histórico Contábil de Pagamentos não configurado. Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return configuracao
        End If
        configuracao.Historico = rsConfigCaixa.Fields("CD_HISTORICO").Value.ToString

        If IsDBNull(rsConfigCaixa.Fields("CD_CONTA_ENTRADA").Value) Then
            MsgBox("Código da Conta Contábil de Pagamento à Vista não configurado. Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return configuracao
        End If
        configuracao.ContaEntrada = rsConfigCaixa.Fields("CD_CONTA_ENTRADA").Value.ToString

        Return configuracao
    End Function

    Private Sub AtualizarCodigoServicoVinculadoItens()
        ' Keyed by item code so each invoice item is matched in one lookup; ToDictionary throws if
        ' the temporary table holds the same code twice.
        Dim ItensTabelaTemp = _materialRepositorio.ObterItensTabelaTemporaria(CInt(Codigo_Usuario)).ToDictionary(Function(item) item.Codigo)

        ' The Integer count is used as a Boolean, so an empty temporary table skips both the loop
        ' and the grid refresh.
        If ItensTabelaTemp.Count Then
            For Each noteFaturamento In _listaNfseImportacao
                For Each item In noteFaturamento.Itens
                    ' Items with code 0 or below are never matched, and items without a temporary
                    ' row keep their previous CodigoServicoSistema.
                    If item.Codigo > 0 AndAlso ItensTabelaTemp.ContainsKey(item.Codigo) Then
                        item.CodigoServicoSistema = ItensTabelaTemp(item.Codigo).CodigoServicoSistema
                    End If
                Next
            Next

            ' The grid is redrawn once, after every note has been updated.
            AtualizarGridItens()
        End If
    End Sub
    ''' <summary>
    ''' Acts only when the chosen grid row has no client code yet (0). It looks up the note by the
    ''' row's Id and returns silently if the note or its client data is missing.
    ''' </summary>
    Private Sub CadastrarCliente(linhaAlvo As DataGridViewRow)
        Try
            Dim idNotaAtual As Long

            If CInt(linhaAlvo.Cells("CodigoCliente").Value) <> 0 Then Return

            idNotaAtual = CLng(linhaAlvo.Cells("Id").Value)

            Dim nfseSelecionada = _listaNfseImportacao.FirstOrDefault(Function(nota) nota.Id = idNotaAtual)

            If nfseSelecionada Is Nothing OrElse nfseSelecionada.DadosCadastrarCliente Is Nothing Then
                Return
            End If

            ' Kept in a form field so CarregarDadosCliente can pass it to the simplified client
            ' form when that form raises ObterDadosCliente.
            _dadosCliente = MapearNfseParaDadosCliente(nfseSelecionada)

            Variaveis.frm_Chamou = Me.Name
            ' The handler and frm_Chamou are set only around the call that shows the client form
            ' and are undone right after, so repeated registrations don't pile up handlers or
            ' leave a stale caller name.
            AddHandler frm_Clientes_Simplificado.ObterDadosCliente, AddressOf CarregarDadosCliente
            Centra_Pesquisa_Sem_Maximizar(frm_Clientes_Simplificado)
            RemoveHandler frm_Clientes_Simplificado.ObterDadosCliente, AddressOf CarregarDadosCliente
            Variaveis.frm_Chamou = ""

            If nfseSelecionada.DadosCadastrarCliente IsNot Nothing Then
                ' The grid row is refreshed by CPF/CNPJ, so it can pick up the client the form has
                ' just saved.
                AtualizarDadosClienteGrid(nfseSelecionada.DadosCadastrarCliente.CpfCnpj)
            End If
        Catch ex As Exception
            TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the invoice's address and contact data into the structure the client form reads; the
    ''' name comes from the note, not from DadosCadastrarCliente.
    ''' </summary>
    Private Function MapearNfseParaDadosCliente(nfse As NfseImportacao) As DadosClienteSimplificado
        Dim dadosCliente As New DadosClienteSimplificado() With {
            .Bairro = nfse.DadosCadastrarCliente.Bairro,
            .Cep = nfse.DadosCadastrarCliente.Cep,
            .Complemento = nfse.DadosCadastrarCliente.Complemento,
            .Email = nfse.DadosCadastrarCliente.Email,
            .Endereco = nfse.DadosCadastrarCliente.Endereco,
            .EnderecoNumero = nfse.DadosCadastrarCliente.EnderecoNumero,
            .InscricaoMunicipal = nfse.DadosCadastrarCliente.InscricaoMunicipal,
            .Nome = nfse.NomeCliente
        }

        If nfse.BoolCnpj Then
            dadosCliente.CnpjCpf = nfse.DadosCadastrarCliente.CpfCnpj
        Else
            ' For a non-CNPJ value longer than 11 characters, the 11 characters from index 3 are
            ' kept, so "00012345678901" becomes "12345678901"; this needs at least 14 characters.
            If nfse.DadosCadastrarCliente.CpfCnpj.ToString.Length > 11 Then
                dadosCliente.CnpjCpf = nfse.DadosCadastrarCliente.CpfCnpj.Substring(3, 11)
            Else
                dadosCliente.CnpjCpf = nfse.DadosCadastrarCliente.CpfCnpj
            End If
        End If

        Return dadosCliente
    End Function
    ''' <summary>
    ''' ByRef lets the form that raises the event receive the data stored by CadastrarCliente.
    ''' </summary>
    Private Sub CarregarDadosCliente(ByRef DadosCliente As DadosClienteSimplificado)
        DadosCliente = _dadosCliente
    End Sub
    ''' <summary>
    ''' Asks for confirmation, validates the form fields, inserts the material, then calls
    ''' GravarMD5. That call filters by the new CD_MATERIAL, so it must run after the insert.
    ''' </summary>
    Private Sub cadastrarServico()
        Try
            If MsgBox("Confirma o Cadastro do Serviço?", vbYesNo + vbQuestion + vbDefaultButton1, My.Application.Info.Title) = vbNo Then Exit Sub

            If Not ValidarCamposCadastroServico() Then Exit Sub

            ' The value from Busca_MaxItem is used both in the insert and in the GravarMD5 filter,
            ' so both address the same row.
            Dim novoCodigoServico As Integer = CInt(Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", ""))
            InserirNovoMaterial(novoCodigoServico)
            GravarMD5("CD_MATERIAL = " & novoCodigoServico, "TBL_MATERIAIS", "")
            MsgBox("Serviço Cadastrado com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)
        Catch ex As Exception
            TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' The item reload and field adjustment run even when the user declines, because
    ''' cadastrarServico just exits quietly in that case.
    ''' </summary>
    Private Sub ExecutarCadastroESincronizacaoServico()
        Try
            cadastrarServico()
            PesquisarDadosItensImportar("")
            ajustarCampos()
        Catch ex As Exception
            TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    ''' <summary>
    ''' Needs at least one item and a current note row. The temporary tables are cleared, then
    ''' filled with a header and items for that note, before the similar-services dialog is opened
    ''' in service mode.
    ''' </summary>
    Private Sub VincularServicosSemelhantes()
        Try
            If dgvNfseItens.RowCount <= 0 Then Exit Sub
            Dim codigoClienteNota = dgvNfse.Rows(dgvNfse.CurrentRow.Index).Cells("CodigoCliente").Value
            Dim chaveNota = dgvNfse.Rows(dgvNfse.CurrentRow.Index).Cells("ChaveNfse").Value

            LimparTabelasTemporarias()

            'Executar e Popular a TMP_NFE_IMPORTAR
            InserirHeaderTabelaTemporaria(codigoClienteNota, chaveNota)
            PesquisarDadosItensImportar(chaveNota)
            'Executar e Popular a TMP_NFE_IMPORTAR_ITENS
            PopularTabelaTemporariaItens(codigoClienteNota)

            frm_Importar_NFe_Produtos_Semelhantes.ativaServico = True
            Centra_Pesquisa(frm_Importar_NFe_Produtos_Semelhantes, "Importar Serviços Semelhantes", False, False)
            ' Reads the links chosen in the dialog back from the temporary item table into the
            ' in-memory items.
            AtualizarCodigoServicoVinculadoItens()
        Catch ex As Exception
            TratarErro(ex, Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing for a blank key or when no positive CD_LANCAMENTO is found; the query's
    ''' default of 0 stands for "no note".
    ''' </summary>
    Private Function ObterCodigoLancamentoNotaFaturamento(chaveNota As String) As Integer?
        If String.IsNullOrWhiteSpace(chaveNota) Then Return Nothing

        ' Single quotes in the key are doubled so the key stays inside the SQL string literal.
        Dim codigoLancamento As Integer = retornarValorConsulta(Of Integer)($"SELECT CD_LANCAMENTO FROM TBL_NOTAS_FATURAMENTO WHERE NR_CHAVE_NFE = '{Replace(chaveNota, "'", "''")}'", 0, False)

        If Not ObjectExtensions.IsNullOrEmpty(codigoLancamento, True) AndAlso codigoLancamento > 0 Then
            Return codigoLancamento
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' A blank key counts as not imported.
    ''' </summary>
    Private Function ChaveNfseJaImportada(chaveNota As String) As Boolean
        If String.IsNullOrWhiteSpace(chaveNota) Then Return False

        Return Busca_Count("TBL_NOTAS_FATURAMENTO", $"NR_CHAVE_NFE = '{Replace(chaveNota, "'", "''")}'") > 0
    End Function

    ''' <summary>
    ''' Reduces the title's value by the retention. Double.ToString follows the current culture, so
    ''' the comma is swapped for a dot: in pt-BR, 12,5 becomes 12.5 in the SQL.
    ''' </summary>
    Private Sub AjustarValorTituloAReceberComRetencao(idTitulo As Long, valorRetencao As Double)
        CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET VL_TITULO = VL_TITULO - {Replace(valorRetencao.ToString, ",", ".")} WHERE CD_LANCAMENTO = {idTitulo}")
    End Sub

    ''' <summary>
    ''' The caixa counts as generated if any daily current-account entry carries this note's code in
    ''' CD_ENTRADA_COMPRA.
    ''' </summary>
    Private Function CaixaJaGerado(codigoLancamento As Integer) As Boolean
        Return Busca_Count("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", $"CD_ENTRADA_COMPRA = {codigoLancamento}") > 0
    End Function

    ''' <summary>
    ''' Builds the receivable title from the note's row in
    ''' SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO and returns the new CD_LANCAMENTO. DT_EMISSAO
    ''' fills both the emission and the launch date. The NFS-e number is copied only when
    ''' X_EXIBIR_NUMERO_NFSE is 1, and credit-limit movement is always set to 1.
    ''' </summary>
    Private Function InserirCabecalhoTituloAReceber(codigoLancamento As Integer) As Long
        Dim comando As New Command
        Dim rsComando As Recordset = Nothing

        Try
            comando.ActiveConnection = CnBanco
            comando.CommandType = CommandTypeEnum.adCmdText
            ' SET NOCOUNT ON stops the INSERT's row-count message from coming back as a closed
            ' recordset ahead of the final SELECT, which is the one that carries the generated
            ' key.
            comando.CommandText = "SET NOCOUNT ON; " &
                                  "DECLARE @TITULO_GERADO TABLE (CD_LANCAMENTO INT); " &
                                  "INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                                  "(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_HISTORICO, CD_CONVENIO, CD_FUNCIONARIO, CD_VENDEDOR, CD_CARTEIRA, " &
                                  "CD_FORMA_PAGAMENTO, CD_NOTA_FATURAMENTO, CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, " &
                                  "NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, CD_MOEDA, NR_NUMERO_NFSE, DS_ESPECIE, X_MOVIMENTA_LIMITE_CREDITO) " &
                                  "OUTPUT INSERTED.CD_LANCAMENTO INTO @TITULO_GERADO (CD_LANCAMENTO) " &
                                  "SELECT CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_HISTORICO_CR_AUTOMATICO, CD_CONVENIO_LANCAMENTO, CD_FUNCIONARIO, " &
                                  $"CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO, {ORIGEM_DADOS_NOTA_FATURAMENTO}, " &
                                  "CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL, CD_MOEDA, " &
                                  "CASE WHEN X_EXIBIR_NUMERO_NFSE = 1 THEN NR_NUMERO_NFSE ELSE NULL END, DS_ESPECIE, 1 " &
                                  "FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO " &
                                  $"WHERE CD_LANCAMENTO = {codigoLancamento}; " &
                                  "SELECT CD_LANCAMENTO FROM @TITULO_GERADO;"

            rsComando = comando.Execute

            ' No row back means the view gave nothing to insert. The view is counted again on the
            ' same connection, and that count goes into the exception message to help diagnosis.
            If rsComando Is Nothing OrElse rsComando.State = 0 OrElse rsComando.EOF Then
                Dim quantidadeView As Integer = 0
                Dim rsDiagnostico As New Recordset

                Try
                    rsDiagnostico.ActiveConnection = CnBanco
                    rsDiagnostico.CursorLocation = CursorLocationEnum.adUseClient
                    rsDiagnostico.Open($"SELECT COUNT(*) AS QUANTIDADE FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {codigoLancamento}",
                                       CnBanco, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

                    If Not rsDiagnostico.EOF Then
                        quantidadeView = CInt(rsDiagnostico.Fields("QUANTIDADE").Value)
                    End If
                Finally
                    ' The diagnostic recordset is closed even when its query fails, before the
                    ' main exception is thrown.
                    If rsDiagnostico.State = 1 Then rsDiagnostico.Close()
                End Try

                Throw New Exception($"O INSERT do título a receber não gerou registro para a nota {codigoLancamento}. Na mesma conexão, a view retornou {quantidadeView} registro(s).")
            End If

            Return CLng(rsComando.Fields("CD_LANCAMENTO").Value)
        Finally
            ' Runs on success and on error, so an open recordset is not left on the shared
            ' connection.
            If rsComando IsNot Nothing AndAlso rsComando.State = 1 Then
                rsComando.Close()
            End If

            comando = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes a single header row with CD_ID 0 for the current user and the note key, using blanks
    ''' and zeros for the other columns. IDENTITY_INSERT is switched on and off in the same batch,
    ''' because only one table per session may have it on.
    ''' </summary>
    Private Sub InserirHeaderTabelaTemporaria(CodigoCliente As Integer, chaveNota As String)
        Dim SqlTabTemp As New System.Text.StringBuilder

        SqlTabTemp.AppendLine($"SET IDENTITY_INSERT {NOME_TABELA_TMP_HEADER} ON")

        SqlTabTemp.AppendLine($"INSERT INTO {NOME_TABELA_TMP_HEADER} (CD_ID, CD_CLIENTE, DS_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_USUARIO, DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, NR_CHAVE_NFE, NR_CPFCNPJ_FORNECEDOR)")

        SqlTabTemp.AppendLine($"VALUES (0, {CodigoCliente}, '', 0, 0, {Codigo_Usuario}, GETDATE(), GETDATE(), '', '{Replace(chaveNota, "'", "''")}', '')")

        SqlTabTemp.AppendLine($"SET IDENTITY_INSERT {NOME_TABELA_TMP_HEADER} OFF")

        CnBanco.Execute(SqlTabTemp.ToString)
    End Sub

    ''' <summary>
    ''' Uses the first selected item row's Observacao, cut to 200 characters with quotes doubled, as
    ''' both descriptions. It needs a selected row and numeric subgroup, unit and service-type
    ''' boxes, or CInt throws.
    ''' </summary>
    Private Sub InserirNovoMaterial(codigoServico As Integer)
        Dim Descricao As String = Replace(Mid(dgvNfseItens.SelectedRows(0).Cells("Observacao").Value.ToString, 1, 200), "'", "''")
        Dim CodigoSubGrupo As Integer = CInt(txt_SubGrupo.Text)
        Dim CodigoUnidade As Integer = CInt(txt_Unidade.Text)
        Dim CodigoTipoServico As Integer = CInt(txt_TipoServico.Text)

        ' Fixed values for the new service: origin 0, the standard service item type and genre
        ' constants, tax situation "I", and X_SERVICO 1.
        Dim sql As String = "INSERT INTO DBO.TBL_MATERIAIS(CD_ORIGEM, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_MATERIAL_NF, CD_SUBGRUPO, " &
                              "CD_TIPO_ITEM, CD_LISTA_SERVICO, CD_GENERO, DT_ATUALIZACAO, CD_UNIDADE, NR_SITTRIBUTARIA_ECF, X_SERVICO) " &
                              $"VALUES ({0}, {codigoServico}, {Codigo_Usuario}, {Codigo_Usuario}, '{Descricao}', '{Descricao}', {CodigoSubGrupo}, " &
                              $"'{CODIGO_TIPO_SERVICO_PADRAO}', {CodigoTipoServico}, {CODIGO_GENERO_SERVICO}, " &
                              $"GETDATE(), {CodigoUnidade}, '{"I"}', 1)"
        CnBanco.Execute(sql)
    End Sub
    ''' <summary>
    ''' Reuses the note's first payment row (lowest CD_PAGAMENTO) by overwriting its carteira,
    ''' payment form and value; if there is none, it inserts a new one. Either way the returned code
    ''' is the one installments must use.
    ''' </summary>
    Private Function GarantirPagamentoNotaFaturamento(codigoLancamento As Integer,
                                                      dadosImportacao As DadosImportacaoNfse,
                                                      valorPagamento As Double) As Long
        Dim codigoPagamento As Long

        codigoPagamento = ObterCodigoPagamentoNotaFaturamento(codigoLancamento)

        ' Invariant culture always gives a dot as decimal separator, e.g. 1234.5 becomes "1234.5"
        ' whatever the machine's locale.
        Dim valorSql = valorPagamento.ToString(CultureInfo.InvariantCulture)

        If codigoPagamento > 0 Then
            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO SET " &
                            $"CD_CARTEIRA = {dadosImportacao.CodigoCarteira}, " &
                            $"CD_FORMA_PAGAMENTO = {dadosImportacao.CodigoFormaPagamento}, " &
                            $"CD_USUARIOAT = {Codigo_Usuario}, " &
                            $"VL_VALOR = {valorSql}, " &
                            $"VL_VALOR_MOEDA = 0, " &
                            $"NR_TIPO_PAGAMENTO = {1}, " &
                            "DT_ATUALIZACAO = GETDATE() " &
                            $"WHERE CD_PAGAMENTO = {codigoPagamento}")
            Return codigoPagamento
        End If

        Return InserirPagamentoNotaFaturamento(codigoLancamento,
                                               dadosImportacao.CodigoCarteira,
                                               dadosImportacao.CodigoFormaPagamento,
                                               valorPagamento)
    End Function
    ''' <summary>
    ''' Uses the same OUTPUT-into-table-variable pattern as the title insert and returns the
    ''' generated CD_PAGAMENTO, or throws if none comes back. VL_VALOR_MOEDA is always 0 and the
    ''' payment type is 1.
    ''' </summary>
    Private Function InserirPagamentoNotaFaturamento(codigoLancamento As Integer,
                                                     codigoCarteira As Integer,
                                                     codigoFormaPagamento As Integer,
                                                     valorPagamento As Double) As Long
        Dim comando As New Command
        Dim rsComando As Recordset = Nothing
        Dim valorSql = valorPagamento.ToString(CultureInfo.InvariantCulture)

        Try
            comando.ActiveConnection = CnBanco
            comando.CommandType = CommandTypeEnum.adCmdText
            comando.CommandText = "SET NOCOUNT ON; " &
                                  "DECLARE @PAGAMENTO_GERADO TABLE (CD_PAGAMENTO INT); " &
                                  "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO " &
                                  "(CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_LANCAMENTO, CD_USUARIO, CD_USUARIOAT, VL_VALOR, " &
                                  "VL_VALOR_MOEDA, DT_ATUALIZACAO, DT_CADASTRO, NR_TIPO_PAGAMENTO) " &
                                  "OUTPUT INSERTED.CD_PAGAMENTO INTO @PAGAMENTO_GERADO (CD_PAGAMENTO) " &
                                  $"VALUES ({codigoCarteira}, {codigoFormaPagamento}, " &
                                  $"{codigoLancamento}, {Codigo_Usuario}, {Codigo_Usuario}, " &
                                  $"{valorSql}, 0, GETDATE(), GETDATE(), " &
                                  $"{1}); " &
                                  "SELECT CD_PAGAMENTO FROM @PAGAMENTO_GERADO;"

            rsComando = comando.Execute

            If rsComando Is Nothing OrElse rsComando.State = 0 OrElse rsComando.EOF Then
                Throw New Exception($"O INSERT do pagamento não retornou o código gerado para a nota {codigoLancamento}.")
            End If

            Return CLng(rsComando.Fields("CD_PAGAMENTO").Value)
        Finally
            If rsComando IsNot Nothing AndAlso rsComando.State = 1 Then
                rsComando.Close()
            End If

            comando = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns the lowest CD_PAGAMENTO for the note, or 0 when it has none.
    ''' </summary>
    Private Function ObterCodigoPagamentoNotaFaturamento(codigoLancamento As Integer) As Long
        Dim rsPagamento As New Recordset

        Try
            rsPagamento.ActiveConnection = CnBanco
            ' A client-side cursor makes RecordCount the real row count; a server-side
            ' forward-only cursor can report -1.
            rsPagamento.CursorLocation = CursorLocationEnum.adUseClient
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0,
                            rsPagamento, "SELECT TOP 1 CD_PAGAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO " &
                                         $"WHERE CD_LANCAMENTO = {codigoLancamento} " &
                                         "ORDER BY CD_PAGAMENTO")

            If rsPagamento.RecordCount = 0 Then Return 0
            Return CLng(rsPagamento.Fields("CD_PAGAMENTO").Value)
        Finally
            If rsPagamento.State = 1 Then rsPagamento.Close()
        End Try
    End Function
    ''' <summary>
    ''' Records the installment count on the note and stamps DT_ATUALIZACAO.
    ''' </summary>
    Private Sub AtualizarQuantidadeParcelasNotaFaturamento(codigoLancamento As Integer, quantidadeParcelas As Integer)
        CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PARCELAS = {quantidadeParcelas}, DT_ATUALIZACAO = GETDATE() " &
                        $"WHERE CD_LANCAMENTO = {codigoLancamento}")
    End Sub
    ''' <summary>
    ''' Adds one installment linked to both the note and the payment row.
    ''' </summary>
    Private Sub InserirParcelaNotaFaturamento(codigoLancamento As Integer,
                                              codigoPagamento As Long,
                                              codigoCarteira As Integer,
                                              numeroParcela As Integer,
                                              dataVencimento As Date,
                                              valorParcela As Double)
        ' A single timestamp from Busca_DataHora_Servidor fills both DT_CADASTRO and
        ' DT_ATUALIZACAO, so the two always match.
        Dim agora As Date = Busca_DataHora_Servidor(4)
        Dim valorSql = valorParcela.ToString(CultureInfo.InvariantCulture)
        ' Dates are sent year first and converted with style 102, so day and month can't be
        ' swapped; the due date keeps only its date part.
        Dim sql As String = "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_PARCELAS " &
                                        "(CD_PAGAMENTO, CD_LANCAMENTO, CD_USUARIO, CD_USUARIOAT, " &
                                        "CD_CARTEIRA, NR_PARCELA, DT_CADASTRO, DT_ATUALIZACAO, " &
                                        "DT_VENCIMENTO, VL_PARCELA) " &
                                        $"VALUES ({codigoPagamento}, {codigoLancamento}, " &
                                        $"{Codigo_Usuario}, {Codigo_Usuario}, {codigoCarteira}, " &
                                        $"{numeroParcela}, " &
                                        $"CONVERT(DATETIME, '{agora:yyyy/MM/dd HH:mm:ss}', 102), " &
                                        $"CONVERT(DATETIME, '{agora:yyyy/MM/dd HH:mm:ss}', 102), " &
                                        $"CONVERT(DATETIME, '{dataVencimento:yyyy/MM/dd}', 102), " &
                                        $"{valorSql})"

        CnBanco.Execute(sql)
    End Sub

End Class
