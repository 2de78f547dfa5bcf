' Helpers for NFS-e processing and a few order-entry checks, sharing the ADO connection
' ConexaoBd.CnBanco and the session values in Variaveis. Batch or RPS numbers are cut out of
' webservice XML by string position, with a LINQ to XML fallback. Returned XML, protocols and
' cancellations are written to TBL_NOTAS_FATURAMENTO, and GravarMD5 is called after each UPDATE.
' Other methods build SQL filter fragments for the current branch, check packaging multiples, and
' pass SIGA integration calls to _integracaoSigaServico, whose answers go through
' ValidarRetornoIntegracaoSiga. Several methods catch exceptions and report them through
' Procedures.Trata_Erros or a message box instead of rethrowing.
Imports System.Text
Imports nMivorio.Tools
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Dtos
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Integracoes

Partial Public Module Funcoes


#Region "Métodos Públicos"

    ''' <summary>
    ''' Checks the known tags in a fixed order, and the first one found decides the result. For
    ''' "&lt;a&gt;&lt;LOTE&gt;12&lt;/LOTE&gt;&lt;/a&gt;", Remove(0, ...) leaves
    ''' "&lt;LOTE&gt;12&lt;/LOTE&gt;&lt;/a&gt;", cutting at "&lt;/LOTE&gt;" leaves "&lt;LOTE&gt;12",
    ''' and the Replace gives "12".
    ''' </summary>
    Public Function ObterNumeroLote(ByVal xml As String) As String

        Try

            ' Stays empty for blank input, for XML with none of the tags, and when
            ' IdentificacaoRps or Numero is not found.
            Dim lote As String = String.Empty

            If Not (String.IsNullOrWhiteSpace(xml)) Then
                ' If an opening tag has no closing tag, IndexOf returns -1 and Remove throws, so
                ' the Catch handles it.
                If xml.Contains("<NumeroLote>") Then
                    lote = xml.Remove(0, xml.IndexOf("<NumeroLote>"))
                    lote = lote.Remove(lote.IndexOf("</NumeroLote>")).Replace("<NumeroLote>", "")
                ElseIf xml.Contains("<LOTE>") Then
                    lote = xml.Remove(0, xml.IndexOf("<LOTE>"))
                    lote = lote.Remove(lote.IndexOf("</LOTE>")).Replace("<LOTE>", "")
                ElseIf xml.Contains("<numeroSerie>") Then
                    lote = xml.Remove(0, xml.IndexOf("<numeroSerie>"))
                    lote = lote.Remove(lote.IndexOf("</numeroSerie>")).Replace("<numeroSerie>", "")
                ElseIf xml.Contains("<NumeroRps>") Then
                    lote = xml.Remove(0, xml.IndexOf("<NumeroRps>"))
                    lote = lote.Remove(lote.IndexOf("</NumeroRps>")).Replace("<NumeroRps>", "")
                ElseIf xml.Contains("<m:iRecibo>") Then
                    lote = xml.Remove(0, xml.IndexOf("<m:iRecibo>"))
                    lote = lote.Remove(lote.IndexOf("</m:iRecibo>")).Replace("<m:iRecibo>", "")
                ElseIf xml.Contains("<ii:IdentificacaoRps>") Then
                    ' Takes the first ii:Numero that follows the first ii:IdentificacaoRps, so a
                    ' Numero earlier in the text is skipped.
                    If xml.Contains("<ii:Numero>") Then
                        lote = xml.Remove(0, xml.IndexOf("<ii:IdentificacaoRps>"))
                        lote = lote.Remove(0, lote.IndexOf("<ii:Numero>"))
                        lote = lote.Remove(lote.IndexOf("</ii:Numero>")).Replace("<ii:Numero>", "")
                    End If
                Else
                    ' Strips the namespace prefixes so that the plain tag names below can match.
                    xml = xml.Replace("ns1:", "").Replace("ns2:", "").Replace("nfse:", "")
                    If xml.Contains("<IdentificacaoRps>") Then
                        If xml.Contains("<ConsultarLoteRpsResposta") Then
                            ' Drops everything before the response element so the remaining text
                            ' can be parsed as one root.
                            xml = xml.Substring(xml.IndexOf("<ConsultarLoteRpsResposta"))
                        End If

                        ' Closing tags of the outer wrappers are still present after the cut.
                        ' Removing them keeps XElement.Parse from failing on unmatched end tags.
                        If xml.Contains("/ConsultarLoteRpsResponse") Then
                            xml = xml.Replace("</ConsultarLoteRpsResponse>", "")
                        End If

                        If xml.Contains("</outputXML>") Then
                            xml = xml.Replace("</outputXML>", "")
                        End If

                        If xml.Contains("<outputXML>") Then
                            xml = xml.Replace("<outputXML>", "")
                        End If

                        ' An opening outputXML that has an empty xmlns survives the exact-text
                        ' removals above. Making it self-closing leaves no open element whose
                        ' closing tag was removed.
                        If xml.Contains("<outputXML xmlns="""">") Then
                            xml = xml.Replace("<outputXML xmlns="""">", "<outputXML xmlns=""""/>")
                        End If

                        ' Quotes are unescaped and XML declarations are removed, so a declaration
                        ' left inside the fragment cannot stop the parse.
                        xml = xml.Replace("&quot;", """")
                        xml = xml.Replace("<?xml version=""1.0"" encoding=""utf-8""?>", "")
                        xml = xml.Replace("<?xml version=""1.0"" encoding=""utf-16""?>", "")

                        Dim xmd = System.Xml.Linq.XElement.Parse(xml)

                        Dim identificacaoRps As System.Xml.Linq.XElement
                        Dim numero As System.Xml.Linq.XElement

                        ' Matches on LocalName, so any namespace still on the elements is ignored.
                        ' Only the first IdentificacaoRps in document order and its first Numero
                        ' are used.
                        identificacaoRps = xmd.Descendants.Where(Function(e) e.Name.LocalName = "IdentificacaoRps").FirstOrDefault

                        If identificacaoRps IsNot Nothing Then

                            numero = identificacaoRps.Descendants.Where(Function(e) e.Name.LocalName = "Numero").FirstOrDefault

                            If numero IsNot Nothing Then
                                lote = numero.Value

                            End If

                        End If

                    End If

                End If

            End If

            Return lote

        Catch ex As Exception
            ' After the error is reported, the function returns Nothing rather than an empty
            ' string, so callers may get either one.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try


    End Function

    ''' <summary>
    ''' Writes the XML into the existing row for codigoLancamento and never inserts. If no row
    ''' matches, assigning the field fails and the error goes to Trata_Erros.
    ''' </summary>
    Public Sub GravarXML(ByVal codigoLancamento As Long, ByVal xml As String)
        Dim rsAdoGravar As New ADODB.Recordset()
        Try

            rsAdoGravar.ActiveConnection = ConexaoBd.CnBanco
            rsAdoGravar.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim sql = String.Format("SELECT IM_XML_NFSE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = {0})", codigoLancamento)

            rsAdoGravar.Open(sql, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockPessimistic)
            ' Stored as UTF-8 bytes, so the column must be read back with UTF-8 decoding to get
            ' the text.
            rsAdoGravar.Fields("IM_XML_NFSE").Value = System.Text.Encoding.UTF8.GetBytes(xml)
            rsAdoGravar.Update()
            rsAdoGravar.Close()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            ' Runs only if a failure left an edit pending on an open recordset. The edit is
            ' discarded before Fechar_Recordset, and after a normal Close this check is skipped.
            If rsAdoGravar.State <> ADODB.ObjectStateEnum.adStateClosed AndAlso rsAdoGravar.EditMode <> ADODB.EditModeEnum.adEditNone Then rsAdoGravar.CancelUpdate()
            Fechar_Recordset(rsAdoGravar)
        End Try

    End Sub

    Public Sub GravarProtocoloNfse(ByVal codigoMunicipio As Integer, ByVal codigoLancamento As Long, ByVal protocolo As String, ByVal mensagens As Dictionary(Of String, String))
        Try

            ' Only the keys are read. The names serve as labels, and a municipality code that is
            ' not listed is ignored without any error.
            Dim prefeiturasConfiguradasSalvarProtocolo = New Dictionary(Of Integer, String) From {
                {4, "COPLAN"},
                {5, "ISS ONLINE"},
                {25, "SMARAPD"},
                {2408102, "Natal/RN"},      ' Natal/RN
                {1100205, "Porto Velho/RO"},      ' Porto Velho/RO
                {3549904, "Nota Jossense/SP"} ' São José dos Campos,SP
            }

            ' Maps a municipality to a message code. For 2408102, a "E180" key in mensagens adds
            ' ", CD_STATUS_NFSE = 2" to the UPDATE.
            Dim prefeiturasConfiguradasMensagens = New Dictionary(Of Integer, String) From {
                {2408102, "E180"}         ' Natal/RN
            }

            If (Not String.IsNullOrEmpty(protocolo)) AndAlso prefeiturasConfiguradasSalvarProtocolo.Keys.Contains(codigoMunicipio) Then
                ' Because of AndAlso, mensagens is only read for a municipality in the second
                ' dictionary, so it may be Nothing for the others.
                Dim verificaMensagem As String = IIf(prefeiturasConfiguradasMensagens.ContainsKey(codigoMunicipio) AndAlso mensagens.ContainsKey(prefeiturasConfiguradasMensagens(codigoMunicipio)),
                                                     ", CD_STATUS_NFSE = 2",
                                                     "")
                ' Doubles single quotes so the protocol stays inside the SQL string literal.
                Dim protocoloSeguro As String = protocolo.Replace("'", "''")
                ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFSE = '{protocoloSeguro}' {verificaMensagem} WHERE CD_LANCAMENTO = {codigoLancamento}")
                GravarMD5(String.Format("CD_LANCAMENTO = {0}", codigoLancamento), "TBL_NOTAS_FATURAMENTO")
            End If

        Catch ex As Exception
            Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}")
        End Try

    End Sub

    ''' <summary>
    ''' Returns SQL text and does not run it. The result is typed Object, and it is Nothing after an
    ''' error. A wallet passes if it is active and is either linked to Variaveis.Codigo_Filial or
    ''' has no branch link at all; the LEFT JOIN gives NULL for unlinked wallets. If both flags are
    ''' set, both columns must be 1.
    ''' </summary>
    Public Function ValidarFiliaisCarteira(ByVal cdCarteira As Integer, ByVal somenteCompra As Boolean, ByVal somenteVenda As Boolean)
        Try
            Dim cmd As New StringBuilder
            cmd.Append("SELECT DS_CARTEIRA, X_BAIXAR_PARCELA_DEVOLUCAO ")
            cmd.Append("FROM DBO.TBL_FINANCEIRO_CARTEIRA ")
            cmd.Append("LEFT JOIN TBL_CARTEIRA_FILIAIS ON TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = TBL_CARTEIRA_FILIAIS.CD_CARTEIRA ")
            cmd.Append($"WHERE TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = {cdCarteira} AND X_ATIVO = 1 ")

            If somenteCompra Then
                cmd.Append("AND X_SOMENTE_COMPRA = 1 ")
            End If

            If somenteVenda Then
                cmd.Append("AND X_SOMENTE_VENDA = 1 ")
            End If

            cmd.Append($"AND (TBL_CARTEIRA_FILIAIS.CD_FILIAL = {Variaveis.Codigo_Filial} OR TBL_CARTEIRA_FILIAIS.CD_FILIAL IS NULL) ")

            Return cmd.ToString
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as ValidarFiliaisCarteira, but note that the flag parameters come in the
    ''' opposite order here. CD_ID lets the caller tell a branch-linked payment method from an
    ''' unlinked one, which returns NULL.
    ''' </summary>
    Public Function ValidarFiliaisFormaPagamento(ByVal cdFormaPagamento As Integer, ByVal somenteVenda As Boolean, ByVal somenteCompra As Boolean)
        Try
            Dim cmd As New StringBuilder
            cmd.Append("SELECT DS_FORMA_PAGAMENTO, CD_TIPO_PAGAMENTO, TBL_FORMA_PAGAMENTO_FILIAIS.CD_ID ")
            cmd.Append("FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO ")
            cmd.Append("LEFT JOIN TBL_FORMA_PAGAMENTO_FILIAIS ON TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO = TBL_FORMA_PAGAMENTO_FILIAIS.CD_FORMA_PAGAMENTO ")
            cmd.Append($"WHERE TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO = {cdFormaPagamento} AND X_ATIVO = 1 ")

            If somenteVenda Then
                cmd.Append("AND X_SOMENTE_VENDA = 1 ")
            End If

            If somenteCompra Then
                cmd.Append("AND X_SOMENTE_COMPRA = 1 ")
            End If

            cmd.Append($"AND (TBL_FORMA_PAGAMENTO_FILIAIS.CD_FILIAL = {Variaveis.Codigo_Filial} OR TBL_FORMA_PAGAMENTO_FILIAIS.CD_FILIAL IS NULL) ")

            Return cmd.ToString
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function

    ''' <summary>
    ''' Reads the day, month and year by position from a dd/MM/yyyy-style string, whatever the
    ''' separators are. The "s" format gives yyyy-MM-ddTHH:mm:ss with the time at zero. Shorter or
    ''' non-numeric input throws, and nothing here catches it.
    ''' </summary>
    Public Function FormartarDataUniversal(ByVal data As String) As String
        Dim dia As String = data.Substring(0, 2)
        Dim mes As String = data.Substring(3, 2)
        Dim ano As String = data.Substring(6, 4)
        Return New DateTime(CInt(ano), CInt(mes), CInt(dia)).ToString("s")
    End Function

    ''' <summary>
    ''' Cancelar NFS-e Juazeiro do Norte - CE
    ''' </summary>
    Private Function CancelarNotaFiscalServicoJuazeirodoNorte(ByVal xml As String, ByVal codigoLancamento As String)
        ' 29 is the length of "</InfConfirmacaoCancelamento>", so tagInicio covers the whole
        ' element including its closing tag. If either tag is missing, Substring throws and
        ' nothing here catches it.
        Dim ini As Integer = xml.IndexOf("<InfConfirmacaoCancelamento>")
        Dim tagInicio As String = xml.Substring(ini, xml.IndexOf("</InfConfirmacaoCancelamento>") + 29 - ini)
        Dim sucesso = ObterConteudoTagXml(tagInicio, "<Sucesso>")
        Dim dataCancelamento = ObterConteudoTagXml(tagInicio, "<DataHora>")

        ' The comparison is case-sensitive, so only the exact text "true" leads to the update.
        ' This function returns Nothing on every path.
        If sucesso = "true" Then
            Dim codigo As Long
            ' A non-numeric lancamento code ends the method without touching the database.
            If Not Long.TryParse(codigoLancamento, codigo) Then Return Nothing

            Dim query As New StringBuilder
            query.AppendLine("UPDATE DBO.TBL_NOTAS_FATURAMENTO")
            query.AppendLine("SET X_CANCELAMENTO_NFSE = 1,")
            query.AppendLine("CD_STATUS = 4,")
            query.AppendLine("CD_STATUS_NFE_RETORNO = 101,")
            query.AppendLine($"DT_CANCELAMENTO_NFSE = '{dataCancelamento.FormatarDataUniversal}'")
            query.AppendLine($"WHERE CD_LANCAMENTO = {codigo}")

            RepositorioBaseEmpresarial.ObterInstancia.Query(query.ToString)
            GravarMD5(String.Format("CD_LANCAMENTO = {0}", codigo), "TBL_NOTAS_FATURAMENTO")
        End If
    End Function
    ''' <summary>
    ''' nomeTag must include the brackets, such as "&lt;Sucesso&gt;", and the closing tag is built
    ''' by inserting "/". For "&lt;a&gt;&lt;Sucesso&gt;ok&lt;/Sucesso&gt;&lt;/a&gt;", ini is 3 and
    ''' fin is 14, so Substring(3, 11) gives "&lt;Sucesso&gt;ok" and the Replace leaves "ok". A tag
    ''' with attributes does not match, and a missing closing tag makes the length negative and
    ''' throws.
    ''' </summary>
    Public Function ObterConteudoTagXml(ByVal xml As String, ByVal nomeTag As String) As String
        If (xml.Contains(nomeTag)) Then

            Dim ini As Integer = xml.IndexOf(nomeTag)
            Dim fin As Integer = xml.IndexOf(nomeTag.Replace("<", "</"))

            Return xml.Substring(ini, fin - ini).Replace(nomeTag, "")

        Else

            Return ""

        End If
    End Function
    ''' <summary>
    ''' Formata a mensagem de erro certificado digital.
    ''' </summary>
    ''' <param name="mensagem">Mensagem de erro a tratar.</param>
    ''' <returns>String</returns>
    Public Function TratarErroRetornoCertificadoDigital(ByVal mensagem As String) As String
        ' Exact text match on the certificate error. Any other message is returned unchanged.
        If (mensagem.Contains("m_safeCertContext é um identificador inválido.")) Then
            Return "Certificado Digital não configurado."
        Else
            Return mensagem
        End If
    End Function
    ''' <summary>
    ''' Normalizes commas to semicolons and keeps only the first address. For example, "a@x,b@y"
    ''' becomes "a@x;b@y" and then "a@x". Empty input or a single address is returned as is.
    ''' </summary>
    Public Function ConcatenarEmailTomador(ByVal email As String)
        Try
            If Not String.IsNullOrEmpty(email) AndAlso email.Contains(",") Then
                email = email.Replace(",", ";")
            End If

            If String.IsNullOrEmpty(email) OrElse Not email.Contains(";") Then
                Return email
            End If

            Dim emails = email.Split(";")
            email = String.Empty

            If Not emails Is Nothing Then
                email = emails(0)
            End If

            Return email

        Catch ex As Exception
            ' After the message box, the function returns Nothing.
            MsgBox("Falha ao concatenar o email do tomador, verifique o mesmo no cadastro do tomador", MsgBoxStyle.Information, "Atenção")
        End Try

    End Function

    Public Function ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios() As String

        ' Integer.Parse throws if Codigo_Usuario is not numeric. The returned fragment starts with
        ' " AND" so it can be appended to an existing WHERE clause.
        If Not (_usuarioRepositorio.ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario)).VisualizarLancamentosOutrosUsuarios()) Then
            Return $" AND (CD_USUARIO = {Variaveis.Codigo_Usuario})"
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Decimal Mod, so 72 with boxes of 24 gives True. A box size of zero throws
    ''' DivideByZeroException.
    ''' </summary>
    Public Function QuantidadeEhMultiploDaEmbalagem(quantidadePorCaixa As Decimal, quantidadeSolicitada As Decimal) As Boolean
        Return (quantidadeSolicitada Mod quantidadePorCaixa = 0)
    End Function

    ''' <summary>
    ''' Only shows a warning and returns Nothing. Below one box, it suggests one and two boxes; for
    ''' example, 10 with boxes of 24 suggests 24 or 48.
    ''' </summary>
    Public Function SugerirQuantidadeMultiplas(quantidadePorCaixa As Decimal, quantidadeSolicitada As Decimal)
        Dim quantidadeSugestao1 As Decimal = 0
        Dim quantidadeSugestao2 As Decimal = 0

        If quantidadeSolicitada < quantidadePorCaixa Then
            quantidadeSugestao1 = quantidadePorCaixa
            quantidadeSugestao2 = quantidadePorCaixa * 2
        Else
            ' Por exemplo, considerando que quantidadeSolicitada = 70 e quantidadePorCaixa = 24
            ' Esta sugestão será apresentada ao usuário: 48 ou 72
            ' quantidadeSugestao1 = (2 * 24) = 48
            ' quantidadeSugestao2 = (2 * 24) + 24 = 72

            Dim multiplo As Integer = Math.Floor(quantidadeSolicitada / quantidadePorCaixa)
            quantidadeSugestao1 = quantidadePorCaixa * multiplo

            If quantidadeSugestao1 < quantidadePorCaixa Then quantidadeSugestao1 = quantidadePorCaixa

            ' When the requested amount is already an exact multiple, both suggestions are equal.
            ' For example, 48 with boxes of 24 shows 48 or 48.
            quantidadeSugestao2 = quantidadeSugestao1

            If quantidadeSugestao1 < quantidadeSolicitada Then
                quantidadeSugestao2 = quantidadeSugestao1 + quantidadePorCaixa
            End If
        End If

        MessageBox.Show("Quantidade informada está fora da embalagem de venda." & vbNewLine & String.Format("Sugestões de quantidades válidas mais próximas: {0} ou {1}", quantidadeSugestao1, quantidadeSugestao2), "Mivorio Empresarial", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Function

    Public Function ObterClassificacaoTributaria(codigoNaturezaCme As String) As Mivorio.Empresarial.Entities.Contabilidade.ClassificacaoTributaria
        ' The lookup runs only when the code converts to a positive number. Otherwise the result
        ' is Nothing.
        Return If(codigoNaturezaCme.ToInt() > 0, _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNaturezaCme.ToInt()), Nothing)
    End Function

    Public Function CalcularTotaisCabecalho(tabelaCabecalho As String, codigoRegistro As String, codigoCliente As String)
        Return _reformaTributariaServico.CalcularTotaisCabecalho(tabelaCabecalho, codigoRegistro, codigoCliente)
    End Function

    ''' <summary>
    ''' Awaits the service and then hands the response to ValidarRetornoIntegracaoSiga. Only the
    ''' text of the failure message differs between these four methods.
    ''' </summary>
    Public Async Function IntegrarReceituariosSiga(codigoLancamento As Integer, origemNotaFiscal As EOrigemNotaFiscalIntegracaoReceituario) As Task
        Dim resposta = Await _integracaoSigaServico.IntegrarReceituarioAsync(codigoLancamento, origemNotaFiscal)

        ValidarRetornoIntegracaoSiga(resposta, $"integrar o(s) receituário(s) do(s) item(ns) da Nota Fiscal")
    End Function

    Public Async Function CancelarReceituariosSiga(codigoLancamento As Integer, origemNotaFiscal As EOrigemNotaFiscalIntegracaoReceituario) As Task
        Dim resposta = Await _integracaoSigaServico.CancelarReceituarioAsync(codigoLancamento, origemNotaFiscal)

        ValidarRetornoIntegracaoSiga(resposta, $"cancelar o(s) receituário(s) do(s) item(ns) da Nota Fiscal")
    End Function

    ''' <summary>
    ''' Same flow as the receituario calls, but for a list of movement origins.
    ''' </summary>
    Public Async Function IntegrarMovimentacoesSiga(codigoLancamento As Integer, listaOrigemMovimentacao As List(Of EOrigemMovimentacaoAgrotoxicoIntegracao)) As Task
        Dim resposta = Await _integracaoSigaServico.IntegrarMovimentacoesAsync(codigoLancamento, listaOrigemMovimentacao)

        ValidarRetornoIntegracaoSiga(resposta, $"integrar o(s) receituário(s)")
    End Function

    Public Async Function CancelarMovimentacoesSiga(codigoLancamento As Integer, listaOrigemMovimentacao As List(Of EOrigemMovimentacaoAgrotoxicoIntegracao)) As Task
        Dim resposta = Await _integracaoSigaServico.CancelarMovimentacoesAsync(codigoLancamento, listaOrigemMovimentacao)

        ValidarRetornoIntegracaoSiga(resposta, $"cancelar o(s) receituário(s)")
    End Function

    Public Function IsIntegrarSiga() As Boolean
        ' Reads Dados directly, without checking IsSucesso on the response.
        Return _integracaoSigaServico.IsIntegracaoConfigurada(Variaveis.Codigo_Filial).Dados
    End Function

#End Region

#Region "Métodos Privados"

    Private Sub ValidarRetornoIntegracaoSiga(resposta As ServicoResposta(Of List(Of IntegracaoSigaRetornoDto)), complementoMensagem As String)
        ' Returns silently only when the call succeeded and no item failed. Dados must not be
        ' Nothing, because Any is called on it.
        If resposta.IsSucesso AndAlso Not resposta.Dados.Any(Function(x) Not x.IsSucesso) Then Return

        Dim erros As List(Of String)

        ' If no item failed, the call-level errors are shown. Otherwise the MensagemErro of every
        ' item in Dados is shown.
        If Not resposta.Dados.Any(Function(x) Not x.IsSucesso) Then
            erros = resposta.Erros.ConvertAll(Function(x) x.MensagemErro)
        Else
            erros = resposta.Dados.ConvertAll(Function(x) x.MensagemErro)
        End If

        erros = erros.ToList()

        ' Each message is prefixed with " - " and put on its own line under one heading.
        MsgBoxExclamation($"Ocorreu uma falha ao {complementoMensagem}:" & vbNewLine & String.Join("", erros.ConvertAll(Function(x) " - " & x & vbNewLine)))
    End Sub

#End Region

End Module
