' Holds sales-document helpers that share the global connection CnBanco and the current
' Codigo_Empresa, Codigo_Filial and Codigo_Usuario. GeraParcelaPedido copies a quote's
' installments onto an order. RemoverVinculosNotaVenda deletes the rows tied to a billing note,
' children before the rows their subqueries read. CarregaPesquisa zeroes Codigo_Pesquisado, then
' shows a modal search; AtualizaMultiplasClassificacoes reads that value after the dialog closes.
' The NFSe helpers read the branch's software name and version, and have no Try block, so their
' errors reach the caller.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports System.Data
Imports System.Security.Cryptography
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Extensoes
Imports Microsoft.VisualBasic.FileIO
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Banrisul
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio.Arquivo
Imports Mivorio.Empresarial.Repositorio.Arquivo.Tratadores
Partial Public Module Funcoes

    ''' <summary>
    ''' Copies each installment of quote codigo into the order installments under codigoLancamento.
    ''' Each copy keeps NR_PARCELA, due date and amount, and is stamped with the current user as
    ''' creator and updater and with server time. It does this only when the branch's
    ''' NR_FORMA_FATURAMENTO_ORCAMENTO is 0.
    ''' </summary>
    Public Sub GeraParcelaPedido(codigoLancamento As Long, formulario As String, codigo As String)
        Dim Sql As String = ""
        Dim Rst As Recordset = Nothing

        Try
            ' CLng raises an exception on an empty or non-numeric lookup result, so generation
            ' stops in the Catch block without inserting anything.
            If CLng(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, formulario, "NR_FORMA_FATURAMENTO_ORCAMENTO", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")) = 0 Then
                ' The code is concatenated unquoted into the WHERE clause, so a non-numeric code
                ' skips the whole generation.
                If IsNumeric(codigo) Then
                    Rst = New ADODB.Recordset

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
                    ' Lets the status bar repaint before the query and inserts block the UI
                    ' thread.
                    System.Windows.Forms.Application.DoEvents()

                    With Rst
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes ADO fill RecordCount with the real row count;
                        ' a server forward-only cursor can report -1, which would skip the loop.
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Sql = "SELECT * FROM DBO.TBL_ORCAMENTOS_PARCELAS WHERE (CD_ORCAMENTO = " & codigo & ")"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, formulario, 0, Rst, Sql)

                    Sql = String.Empty
                    If Rst.RecordCount > 0 Then
                        Rst.MoveFirst()
                        While Not Rst.EOF
                            ' The due date is sent as yyyy-MM-dd text so the server does not parse
                            ' it by locale. The amount's decimal comma is turned into a point,
                            ' e.g. 1234,56 becomes 1234.56, which SQL reads as a number.
                            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_PARCELAS " & _
                                            "(    CD_PEDIDO,          CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, NR_PARCELA,                     DT_VENCIMENTO,                                                                                     VL_PARCELA)VALUES                                         (" & codigoLancamento & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), " & Rst.Fields("NR_PARCELA").Value & ", CONVERT(DATETIME, '" & Format(CType(Rst.Fields("DT_VENCIMENTO").Value, Date), "yyyy-MM-dd") & "', 102), " & Replace(Rst.Fields("VL_PARCELA").Value, ",", ".") & ")")

                            ' Yields to the message loop per inserted row, so long installment
                            ' lists keep the window responsive.
                            System.Windows.Forms.Application.DoEvents()
                            Rst.MoveNext()
                        End While
                    End If
                    ' This close runs only on success; on failure the Catch block hands Rst to
                    ' Fechar_Recordset instead.
                    Rst.Close()
                    Rst = Nothing
                End If
            End If
        Catch ex As Exception
            Fechar_Recordset(Rst)
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, formulario, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows that reference billing note codigoLancamento, then restores linked records.
    ''' The steps are: the grain movement status goes back to 1, the GNRE record is removed, and
    ''' retention rows are deleted when regraPisCofinsCsll is set. The note row in
    ''' TBL_NOTAS_FATURAMENTO itself is not deleted here.
    ''' </summary>
    Public Function RemoverVinculosNotaVenda(codigoLancamento As Integer, nomeFormulario As String, regraPisCofinsCsll As Boolean)
        Try
            Deleta_RegTabela("TBL_PEDIDOS_ITENS_FATURAMENTO", "CD_LANCAMENTO_FATURAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_PEDIDOS_SERVICOS_FATURAMENTO", "CD_LANCAMENTO_FATURAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_ORCAMENTOS_ITENS_FATURAMENTO", "CD_LANCAMENTO_FATURAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_ORCAMENTOS_SERVICOS_FATURAMENTO", "CD_LANCAMENTO_FATURAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", "CD_LANCAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_MENSAGENS", "CD_LANCAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES", "CD_LANCAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_SERVICOS", "CD_LANCAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO_CARTAO", "CD_PAGAMENTO", "( SELECT CD_PAGAMENTO FROM TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO WHERE CD_LANCAMENTO = " & codigoLancamento & ")")
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO", "CD_LANCAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_CONTRATOS_GESTAO_NOTAS", "CD_LANCAMENTO_FATURAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS", "CD_LANCAMENTO", codigoLancamento)
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_RETENCAO_IMPOSTOS_CUMULATIVO", "CD_LANCAMENTO", codigoLancamento)
            ' The products are found through the quota's CD_COTA, so this must run before the
            ' quota row is deleted on the next step.
            RepositorioBaseEmpresarial.ObterInstancia.Query($"delete from TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE_PRODUTOS " &
                                                            $" where CD_COTA = (SELECT CD_COTA FROM TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE WHERE CD_LANCAMENTO ={codigoLancamento} )")
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_COTA_VIAJANTE", "CD_LANCAMENTO", codigoLancamento)
            ' Same ordering as the quota: DARF rows are reached through the parent's key, so they
            ' are deleted before that parent row.
            RepositorioBaseEmpresarial.ObterInstancia.Query($"delete from TBL_NOTAS_FATURAMENTO_TALROLIX_DARF " &
                                                            $" where CD_LANCAMENTO_TALROLIX = (SELECT CD_LANCAMENTO_TALROLIX FROM TBL_NOTAS_FATURAMENTO_TALROLIX WHERE CD_LANCAMENTO = {codigoLancamento} )")
            Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_TALROLIX", "CD_LANCAMENTO", codigoLancamento)
            ' Apostrophes in the form name are doubled so it stays a valid SQL string literal;
            ' only documents filed under this form and note are removed.
            Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" & Replace(nomeFormulario, "'", "''") & "' AND CD_REFERENCIA = " & codigoLancamento & ")")
            ' Only rows with CD_ORIGEM 2 are removed, so cost breakdowns of other origins that
            ' share the same lancamento number stay.
            Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & codigoLancamento & ") AND (CD_ORIGEM = 2)")

            ' If the note points to a grain entry/exit movement, that movement is set back to
            ' status 1. The IsNumeric check skips notes with no link.
            Dim CodigoMovimentoEntradaSaida = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, nomeFormulario, "CD_CEREAIS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & codigoLancamento, "", "")
            If (IsNumeric(CodigoMovimentoEntradaSaida)) Then
                CnBanco.Execute("UPDATE DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA SET CD_STATUS = 1 WHERE (CD_LANCAMENTO = " & CodigoMovimentoEntradaSaida & ")")
            End If

            ' The GNRE key is looked up first and the row deleted by that key; no GNRE row means
            ' nothing is executed.
            Dim cdGnre As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, nomeFormulario, "CD_GNRE", "TBL_NOTAS_FATURAMENTO_GNRE", "CD_LANCAMENTO = " & codigoLancamento, "", "")
            If IsNumeric(cdGnre) Then
                CnBanco.Execute($"DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_GNRE WHERE (CD_GNRE = {cdGnre})")
            End If

            ' With the flag set, the status bar reports the step before the retention rows for
            ' this note are deleted.
            If regraPisCofinsCsll Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Retenção Pis/Cofins/Csll."
                System.Windows.Forms.Application.DoEvents()
                CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_RETENCAO_IMPOSTOS_CUMULATIVO WHERE CD_LANCAMENTO = " & codigoLancamento)
            End If
        Catch ex As Exception
            ' Errors are reported with an empty form name, since this method only receives the
            ' form name for the document-library filter.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Runs only when the client has at least one multiple-classification entry. It opens the
    ''' classification search, saves the chosen code as the entity's classification and returns it
    ''' as text, e.g. picking 37 returns "37". It returns "" when nothing applies or the selection
    ''' stays 0.
    ''' </summary>
    Public Function AtualizaMultiplasClassificacoes(codigoCliente As String, codigoLancamento As String, nomeTabela As String, nomeCampo As String) As String
        Try
            ' ObterMultiplasClassificacoes loads the list and the client filter is applied in
            ' memory.
            If Not String.IsNullOrEmpty(codigoCliente) AndAlso _entidadeRepositorio.ObterMultiplasClassificacoes().Where(Function(mult) mult.CodigoEntidade = codigoCliente).Count() > 0 Then
                CarregaPesquisa(codigoCliente)
                If (Codigo_Pesquisado > 0) Then
                    _entidadeRepositorio.AtualizaClassificacaoEntidade(Codigo_Pesquisado, codigoCliente)
                    Return Codigo_Pesquisado.ToString
                End If
            End If
            Return ""
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Updates the client's header classification to the last item's when they differ. E.g. header
    ''' 5 and item "7" writes 7, while item "5" writes nothing. An empty or "0" code skips the
    ''' check.
    ''' </summary>
    Public Sub ValidaAlteraçãoClassificacaoCabecalho(codigoCliente As String, codigoUltimaClassificacao As String)
        Try
            Dim classificacaoEntidadeCabecalho As Double?
            Dim classificacaoUltimoItem As Double
            ' The string is compared with 0 by late conversion, so a non-numeric code raises an
            ' exception that goes to Trata_Erros.
            If Not String.IsNullOrEmpty(codigoUltimaClassificacao) AndAlso codigoUltimaClassificacao > 0 Then
                classificacaoEntidadeCabecalho = _entidadeRepositorio.ObterEntidade(codigoCliente).CodigoClassificacao
                classificacaoUltimoItem = codigoUltimaClassificacao
                ' If the entity has no classification, the nullable comparison yields Nothing,
                ' which If treats as False, so no update is made.
                If (classificacaoEntidadeCabecalho <> classificacaoUltimoItem) Then
                    _entidadeRepositorio.AtualizaClassificacaoEntidade(codigoUltimaClassificacao, codigoCliente)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets Codigo_Pesquisado to 0 so a selection from an earlier search is never reused, then
    ''' builds the grid, query and client filter for the modal search.
    ''' </summary>
    Public Sub CarregaPesquisa(codigoCliente As String)
        Try
            Codigo_Pesquisado = 0
            Dim parametrosPesquisa As New ParametrosPesquisa With {.tituloFormulario = "Pesquisa de Classificação Multipla"}

            parametrosPesquisa.AdicionarColunaGrid("Código", "CD_CLASSIFICACAO", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Classificação", "DS_CLASSIFICACAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.tabelaPesquisa =
                "TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA"
            parametrosPesquisa.sqlPesquisa =
                "SELECT TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA.CD_CLASSIFICACAO, " & _
                "TBL_ENTIDADES_CLASSIFICACAO.DS_CLASSIFICACAO " & _
                "FROM TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA JOIN TBL_ENTIDADES_CLASSIFICACAO " & _
                "ON TBL_ENTIDADES_CLASSIFICACAO.CD_CLASSIFICACAO = TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA.CD_CLASSIFICACAO"
            ' Val reads only leading digits, so "12abc" filters on entity 12 and a non-numeric
            ' code filters on entity 0.
            parametrosPesquisa.filtroSqlPesquisa = String.Format("CD_ENTIDADE = {0}", CLng(Val(codigoCliente)))
            Dim frmPesquisaPraticagem As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
            ' Modal call: execution resumes only after the search form closes, which is when
            ' callers read Codigo_Pesquisado.
            frmPesquisaPraticagem.ShowDialog()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the three ByRef outputs from the branch configuration. integracaoPE is true when the
    ''' RAIS municipality code is a key below, or when the software name alone or "name version" is
    ''' listed. E.g. name X with version 2.03 is tested as "X" and then "X 2.03". ambiente comes
    ''' from the NFSe service.
    ''' </summary>
    Public Sub CarregarConfiguracoesIntegracao(ByRef cdRaisMunicipio As Integer, ByRef integracaoPE As Boolean, ByRef ambiente As Integer)
        ' CInt throws on an empty lookup result and there is no handler here, so the exception
        ' reaches the caller.
        cdRaisMunicipio = CInt(Busca_Campo_Tabela(NameOf(CarregarConfiguracoesIntegracao), "", "CD_RAIS_FILIAL", "SEL_EMPRESAS_FILIAIS", String.Format("CD_EMPRESA  = {0} AND CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial), "", ""))
        Dim dsSoftwareNFSe As String = Busca_Campo_Tabela(NameOf(CarregarConfiguracoesIntegracao), "", "DS_SOFTWARE_NFSE", "TBL_EMPRESAS_FILIAIS", String.Format("CD_EMPRESA  = {0} AND CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial), "", "")
        Dim nrVersaoSoftwareNFSe As String = Busca_Campo_Tabela(NameOf(CarregarConfiguracoesIntegracao), "", "NR_VERSAO_SOFTWARE_NFSE", "TBL_NFSE_CONFIGURACOES", String.Format("CD_EMPRESA  = {0} AND CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial), "", "")

        Dim raisMunicipiosIntegrado As New Dictionary(Of Integer, String) From {
            {4202404, "Blumenal/SC"},
            {5107909, "Sinop/MT"},
            {3304557, "Rio de Janeiro/RJ"},
            {4125506, "São José dos Pinhais/PR"},
            {2507507, "João Pessoa/PB"},
            {2408102, "Natal/RN"},
            {4101804, "Araucaria/PR"},
            {2910800, "FeiraDeSantana/BA"},
            {4200804, "Anchieta/SC"},
            {4318002, "São Borja/RS"},
            {2307304, "Juazeiro Do Norte/CE"},
            {1100205, "Porto Velho/RO"},
            {4307203, "Erval Grande/RS"},
            {2927408, "Salvador/BA"},
            {3205309, "Vitória/ES"},
            {4209102, "Joinvile/SC"},
            {3549904, "São Jose dos Campos/SP"},
            {2105302, "Imperatriz/MA"},
            {4114807, "Marialva/PR"},
            {4108320, "Francisco Alves/PR"},
            {1503606, "Itaituba/PA"},
            {4115200, "Maringa/PR"}
        }

        Dim softwaresParaIntegracao As New List(Of String) From {
            "COPLAN",
            "DEISS",
            "GIAP",
            "GOVBR 2.02",
            "GOVBR 2.03",
            "ISS ONLINE",
            "PRODATA",
            "WEBISS",
            "SOFTPLAN",
            "SISNFE",
            "GIAP",
            "GEFISCO",
            "SINSOFT",
            "SMARAPD",
            "ISSWEB"
        }
        integracaoPE =
            raisMunicipiosIntegrado.Keys.Contains(cdRaisMunicipio) OrElse
            softwaresParaIntegracao.Contains(dsSoftwareNFSe) OrElse
            softwaresParaIntegracao.Contains($"{dsSoftwareNFSe} {nrVersaoSoftwareNFSe}")

        ambiente =
            Servico.NFSe.NFSe.ObterAmbiente(CInt(Codigo_Empresa), CInt(Codigo_Filial))

    End Sub

    ''' <summary>
    ''' Returns a provider code for the configured software. The plain name is tried first, so a
    ''' name key wins over a name-plus-version key. If neither is in the map, the given RAIS
    ''' municipality code is returned, converted to Integer.
    ''' </summary>
    Public Function ObterCodigoMunicipio(codigoRaisMunicipio) As Integer
        Dim dsSoftwareNFSe As String = Busca_Campo_Tabela(NameOf(CarregarConfiguracoesIntegracao), "", "DS_SOFTWARE_NFSE", "TBL_EMPRESAS_FILIAIS", String.Format("CD_EMPRESA  = {0} AND CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial), "", "")
        Dim nrVersaoSoftwareNFSe As String = Busca_Campo_Tabela(NameOf(CarregarConfiguracoesIntegracao), "", "NR_VERSAO_SOFTWARE_NFSE", "TBL_NFSE_CONFIGURACOES", String.Format("CD_EMPRESA  = {0} AND CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial), "", "")

        Dim codigosParaNFSe As New Dictionary(Of String, Integer) From {
            {"ISS ONLINE", 5},
            {"COPLAN", 4},
            {"DEISS", 8},
            {"GOVBR 2.02", 3},
            {"GOVBR 2.03", 27},
            {"WEBISS", 6},
            {"SOFTPLAN", 7},
            {"SISNFE", 11},
            {"GIAP", 12},
            {"PRODATA", 13},
            {"GEFISCO", 15},
            {"SMARAPD", 25}
            }

        If codigosParaNFSe.Keys.Contains(dsSoftwareNFSe) Then
            Return codigosParaNFSe(dsSoftwareNFSe)
        End If
        ' Builds the same "name version" form that CarregarConfiguracoesIntegracao tests,
        ' separated by one space.
        Dim softwareComVersao = $"{dsSoftwareNFSe} {nrVersaoSoftwareNFSe}"
        If codigosParaNFSe.Keys.Contains(softwareComVersao) Then
            Return codigosParaNFSe(softwareComVersao)
        End If

        Return codigoRaisMunicipio
    End Function

    ''' <summary>
    ''' Builds the NFSe configuration for the current branch. The WSDL address depends on
    ''' municipality, service type and software, and the access key comes from the company and
    ''' branch.
    ''' </summary>
    Public Function ObterNotaConfiguracao(codigoRaisMunicipio As Integer, tipoServico As Enumerador.TipoServicoNfseEnum, dsSoftwareNFSe As String) As Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NFSEConfiguracao
        Return New Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NFSEConfiguracao With {.EnderecoWsdl = Mivorio.Empresarial.Servico.NFSe.NFSe.ObterEnderecoWsdl(codigoRaisMunicipio, Codigo_Filial, tipoServico, dsSoftwareNFSe), .ChaveAcesso = Mivorio.Empresarial.Servico.NFSe.NFSe.ObterChaveOuLoginAcesso(Codigo_Empresa, Codigo_Filial)}
    End Function

End Module
