' Builds the transmission object for one service invoice (NFSe) from the billing data of a single
' launch code. ObterNotaTransmitir loads that billing record once, then copies it into the header,
' a summary service block, one service entry per billed item, the provider, the taker, the
' intermediary and the construction block. Along the way it changes values depending on the
' municipal software name and on municipality codes. Some settings are read from the configuration
' tables for the current company and branch, using the shared Codigo_Empresa and Codigo_Filial
' values. These supply the municipality's tax regime and the credentials the chosen software
' needs.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports System.Net.Http
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.Destinatario
Imports Mivorio.Empresarial.Entities.DeclaracaoImportacao
Imports Mivorio.Empresarial.Entities.Enums.DeclaracaoImportacao
Imports Mivorio.Empresarial.Entities.AcumuladosNotasFiscais
Imports System.Globalization.CultureInfo
Imports nMivorio.TabOrder

Partial Public Module Funcoes
#Region "Notas Fiscais de Serviço (NFSe)"

    ''' <summary>
    ''' Returns a fully populated NFSETransmitir; dsSoftwareNFSe must match the exact uppercase
    ''' software names tested below, because Equals and = compare case-sensitively, so any other
    ''' spelling falls through to the default branches.
    ''' </summary>
    Public Function ObterNotaTransmitir(ByVal codigoLancamento As Integer, ByVal dsSoftwareNFSe As String, ByVal codigoMunicipio As Integer) As Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NFSETransmitir

        ' Matches every run of non-digit characters, so Replace with an empty string keeps only
        ' digits, e.g. "12.345.678/0001-00" becomes "12345678000100".
        Dim rgx As New Regex("[^0-9]+")

        Dim nota As New Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.NFSETransmitir
        ' The billing record is read once here and then mutated by the municipality overrides
        ' below, so later reads of regimeespecialtributacao and incentivadorcultural see the
        ' overridden values.
        Dim faturamento As Mivorio.Empresarial.Dominio.ObjetosDeValor.NFSe.NFSeFaturamento = Mivorio.Empresarial.Servico.NFSe.NFSe.ObterNotaFaturamento(codigoLancamento, Nothing)
        Dim isSofplan = dsSoftwareNFSe.Equals("SOFTPLAN")
        Dim isIssOnline = dsSoftwareNFSe.Equals("ISS ONLINE")
        Dim isWebISS = dsSoftwareNFSe.Equals("WEBISS")
        Dim isConiam = dsSoftwareNFSe.Equals("COPLAN")

        ' A non-empty tributação code configured for the branch's service wins over every computed
        ' code, both in the summary service block and in each item.
        Dim codigoTributacaoMunicipioServicoConfigNf = BuscarTributacaoServicoFilial(faturamento.cdServico)
        Dim isIsiss = dsSoftwareNFSe.Equals("ISISS")

        ' For municipality 1100205 the special tax regime comes from the NFSe configuration of the
        ' current company and branch; the 0 passed in is the value used when nothing is found.
        If codigoMunicipio = 1100205 Then

            faturamento.regimeespecialtributacao = retornarValorConsulta(Of Integer)($"SELECT NR_REGIME_TRIBUTACAO FROM TBL_NFSE_CONFIGURACOES WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", 0, False)
        End If

        If codigoMunicipio = 4115200 Then

            ' FirstOrDefault yields 0 when the query returns no row, so a missing record is
            ' treated like a non-incentive one.
            faturamento.incentivadorcultural = (RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of Integer)($"SELECT CASE WHEN X_INDICADOR_INCENTIVO_ISS = 1 THEN 1 ELSE 0 END FROM TBL_CME WHERE CD_CME = (SELECT TOP(1) CD_CME FROM TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = {codigoLancamento})")).FirstOrDefault
            ' Maps the flag to 1 for yes and 2 for no, e.g. query result 1 stays 1 while 0 becomes
            ' 2.
            faturamento.incentivadorcultural = If(faturamento.incentivadorcultural = 1, 1, 2)
        End If

        nota.CodigoLancamento = faturamento.cdLancamento
        ' Combines the date part of dataemissao with the hour, minute and second of
        ' horaDataemissao, since the emission date and time are stored separately.
        nota.DataEmissao = New Date(faturamento.dataemissao.Year, faturamento.dataemissao.Month, faturamento.dataemissao.Day, faturamento.horaDataemissao.Hour _
                              , faturamento.horaDataemissao.Minute, faturamento.horaDataemissao.Second)
        ' IIf evaluates both arms before choosing, and a missing competence date falls back to the
        ' emission date.
        nota.DataCompetencia = CDate(IIf(IsNothing(faturamento.dtCompetencia), faturamento.dataemissao, faturamento.dtCompetencia))
        nota.IncentivadorCultural = faturamento.incentivadorcultural
        ' ISS ONLINE expects the operation nature one lower than the stored value, e.g. stored 2
        ' is sent as 1.
        nota.NaturezaOperacao = If(isIssOnline, faturamento.naturezaoperacao - 1, faturamento.naturezaoperacao)
        nota.OptanteSimplesNacional = faturamento.optantesimplesnacional
        nota.Serie = faturamento.serie

        nota.Status = 1

        ' A document without a number is sent as "1".
        nota.Numero = IIf(faturamento.nrDocumento Is Nothing, "1", faturamento.nrDocumento.ToString())

        ' The lot number is copied only for the five listed provider municipalities; for every
        ' other one NumeroLote keeps whatever the new object already held.
        nota.NumeroLote = If(faturamento.codigomunicipio = "5107602" OrElse faturamento.codigomunicipio = "5107909" OrElse faturamento.codigomunicipio = "4114807" OrElse faturamento.codigomunicipio = "4108320" OrElse faturamento.codigomunicipio = "4115200", faturamento.nrNumeroLote, nota.NumeroLote)
        nota.Observacao = If(dsSoftwareNFSe = "GEFISCO", Mid(faturamento.observacoescabecalho, 1, 100), _
            If(isSofplan Or isIssOnline, faturamento.observacoes, Nothing))
        nota.Token = faturamento.token
        If faturamento.regimeespecialtributacao IsNot Nothing Then nota.RegimeEspecialTributacao = faturamento.regimeespecialtributacao
        nota.Servico = New Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Servico()
        ' Chooses between the rate as stored and the rate divided by 100 and rounded to 4
        ' decimals: ISISS, SIMPLISS in 4202404 and the municipality-owned system outside three
        ' codes keep e.g. 3.5, every other case sends 0.035.
        nota.Servico.Aliquota = CType(If(dsSoftwareNFSe = "ISISS" OrElse
                                          (dsSoftwareNFSe = "SIMPLISS" AndAlso faturamento.codigomunicipio = "4202404") OrElse
                                          (dsSoftwareNFSe = "PRÓPRIO DO MUNICÍPIO" AndAlso
                                          faturamento.codigomunicipio <> "3304557" AndAlso faturamento.codigomunicipio <> "2408102" AndAlso
                                          faturamento.codigomunicipio <> "2927408"), faturamento.aliquota, Math.Round(faturamento.aliquota / 100.0, 4)), Double)
        nota.Servico.AliquotaIr = CType(Math.Round(faturamento.alirrf / 100.0, 4), Double)
        ' The summary base is the sum of every item's calculation base, rounded to 2 decimals.
        nota.Servico.BaseCalculo = Math.Round(CType(faturamento.listaNfse.Select(Function(valor) valor.basecalculo).Sum(), Decimal), 2)
        nota.Servico.CodigoTributacaoMunicipio = If(codigoTributacaoMunicipioServicoConfigNf <> "",
                                                    codigoTributacaoMunicipioServicoConfigNf,
                                                    GetCodigoTributacaoMunicipio(faturamento, dsSoftwareNFSe))
        nota.Servico.DescontoIncondicionado = IIf(faturamento.descontoincondicionado Is Nothing, 0, Math.Round(Decimal.Parse(CType(faturamento.descontoincondicionado.Value, String)), 2))
        nota.Servico.DescontoCondicionado = IIf(faturamento.descontocondicionado Is Nothing, 0, Math.Round(Decimal.Parse(CType(faturamento.descontocondicionado.Value, String)), 2))
        nota.Servico.Discriminacao = Encoding.UTF8.GetString(Encoding.GetEncoding("ISO-8859-8").GetBytes(faturamento.discriminacaoAgrupada))

        ' Only natures 1 to 7 pass through as the ISS exigibility; 0, negatives and 8 or more
        ' become 1, e.g. 9 is sent as 1.
        nota.Servico.ExigibilidadeIss = IIf(faturamento.naturezaoperacao > 0 AndAlso faturamento.naturezaoperacao < 8, faturamento.naturezaoperacao, 1)
        ' Any value other than 1 means not withheld and is sent as 2.
        nota.Servico.IssRetido = IIf(faturamento.issretido = 1, 1, 2)
        ' Truncation drops the fraction, so a quantity of 2.9 is sent as 2.
        nota.Servico.Quantidade = Convert.ToInt32(Math.Truncate(faturamento.quantidade))
        nota.Servico.TipoTributacao = faturamento.tipo
        nota.Servico.Unidade = faturamento.unidade
        nota.Servico.ValorCofins = Math.Round(faturamento.valorcofinsretido, 2)
        nota.Servico.ValorCsll = Math.Round(faturamento.valorcsllretido, 2)
        nota.Servico.ValorDeducoes = IIf(faturamento.valordeducoes Is Nothing, 0, Math.Round(Decimal.Parse(CType(faturamento.valordeducoes.Value, String)), 2))
        nota.Servico.ValorInss = Math.Round(faturamento.valorinssretido, 2)
        nota.Servico.ValorIr = Math.Round(faturamento.valorirrfretido, 2)
        nota.Servico.ValorLiquidoNfse = Math.Round(faturamento.valorTotal, 2)
        nota.Servico.ValorPis = Math.Round(faturamento.valorpisretido, 2)

        nota.Servico.AliquotaPis = Math.Round(faturamento.alpis, 2)
        nota.Servico.AliquotaCofins = Math.Round(faturamento.alcofins, 2)
        nota.Servico.AliquotaInss = Math.Round(faturamento.alinss, 2)
        nota.Servico.AliquotaCsll = Math.Round(faturamento.alcsll, 2)
        nota.Servico.AliquotaIr = Math.Round(faturamento.alirrf, 2)
        ' For SIMPLISS in 4202404 the ISS is recomputed from base and rate without rounding, e.g.
        ' base 1000 at rate 2 gives 20; otherwise the stored ISS is rounded and formatted with two
        ' decimals.
        nota.Servico.ValorIss = If(dsSoftwareNFSe = "SIMPLISS" AndAlso faturamento.codigomunicipio = "4202404", (faturamento.basecalculo * faturamento.aliquota / 100), Math.Round(faturamento.valoriss, 2).ToString("N2"))

        nota.Servico.ValorServico = Math.Round(faturamento.valorservicos, 2)
        nota.Servico.OutrasRetencoes = Math.Round(faturamento.outrasretencoes, 2)
        nota.Servico.CodigoMunicipio = RetornarCodigoMunicipioServico(faturamento, dsSoftwareNFSe)
        nota.Servico.ItemServico = faturamento.cdItem
        ' Decides the place where the service was rendered. A service municipality set on the
        ' invoice is used unless the provider municipality is one of these three codes. Otherwise
        ' operation nature 2 tries the service municipality, then the invoice's, then the taker's,
        ' and any other nature uses the provider municipality.
        Dim cods = New Integer() {3502804, 2307304, 4209102}
        If faturamento.codigomunicipioServicoNf > 0 AndAlso Not (cods.Contains(faturamento.codigomunicipio)) Then
            nota.Servico.CodigoMunicipioPrestacaoServico = faturamento.codigomunicipioServicoNf
        Else
            If faturamento.naturezaoperacao = 2 Then '' Para Natureza de Operaçao Tributado no municipio
                If faturamento.codigomunicipioServico > 0 Then
                    nota.Servico.CodigoMunicipioPrestacaoServico = faturamento.codigomunicipioServico
                ElseIf faturamento.codigomunicipioServicoNf > 0 Then
                    nota.Servico.CodigoMunicipioPrestacaoServico = faturamento.codigomunicipioServicoNf
                Else
                    nota.Servico.CodigoMunicipioPrestacaoServico = faturamento.codigoMunicipioTomador
                End If
            Else
                nota.Servico.CodigoMunicipioPrestacaoServico = faturamento.codigomunicipio
            End If

        End If
        ' The withheld ISS amount is filled only when IssRetido resolved to 1 above.
        If nota.Servico.IssRetido = 1 Then nota.Servico.ValorIssRetido = Math.Round(faturamento.valorissretido, 2)
        Dim cods2 = New Integer() {4101804, 1100205, 4307005}
        ' Dots are removed from the service list item except for the three listed municipalities,
        ' e.g. "14.01" becomes "1401".
        If (faturamento.itemlistaservico IsNot Nothing) Then nota.Servico.ItemListaServico = If(Not cods2.Contains(codigoMunicipio), faturamento.itemlistaservico.Replace(".", ""), faturamento.itemlistaservico)
        ' ISISS always sends the service list item unchanged, undoing the dot removal done just
        ' above.
        If isIsiss Then nota.Servico.ItemListaServico = faturamento.itemlistaservico

        ' CNAE selection. Some software names, and a rendered place of 3502804, send the formatted
        ' invoice CNAE. Two municipalities prefer the invoice CNAE and fall back to the service
        ' one. All other cases prefer the formatted service CNAE and fall back to the invoice
        ' CNAE.
        If isWebISS = True Or nota.Servico.CodigoMunicipioPrestacaoServico = "3502804" Or isIssOnline = True Or isConiam = True OrElse isIsiss Then
            nota.Servico.CodigoCnae = CInt(ObterCodigoCnaeFormatado(faturamento.codigocnae))
        ElseIf codigoMunicipio = "3549904" OrElse codigoMunicipio = "2105302" Then
            nota.Servico.CodigoCnae = CInt(If(IsNothing(faturamento.codigocnae), faturamento.codigocnaeServico, faturamento.codigocnae))
        Else
            nota.Servico.CodigoCnae = CInt(If(IsNothing(faturamento.codigocnaeServico), faturamento.codigocnae, ObterCodigoCnaeFormatado(faturamento.codigocnaeServico)))
        End If

        nota.Servicos = New List(Of Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Servico)()
        ' Builds one service entry per billed item; these carry per-item values, while
        ' nota.Servico above holds the invoice-level totals.
        For Each valor In faturamento.listaNfse
            Dim servico As New Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Servico

            ' GEFISCO keeps the item rate as stored and picks the CNAE by provider municipality;
            ' every other software divides the rate by 100 as in the summary block.
            If dsSoftwareNFSe = "GEFISCO" Then
                servico.Aliquota = Math.Round(valor.aliquota, 4)
                servico.CodigoCnae = CInt(ObterCodigoCnaeFormatado(If(faturamento.codigomunicipio = 4203204, valor.codigocnaeServico, faturamento.codigocnae)))
            Else
                servico.Aliquota = CType(Math.Round(valor.aliquota / 100.0, 4), Double)
                servico.CodigoCnae = CInt(IIf(isSofplan AndAlso Not String.IsNullOrEmpty(faturamento.codigocnaePmf), faturamento.codigocnaePmf, ObterCodigoCnaeFormatado(valor.codigocnae)))
                ' When the CNAE resolved to 0 and the item has its own service CNAE, that one is
                ' used instead.
                servico.CodigoCnae = CInt(IIf(servico.CodigoCnae = 0 And Not String.IsNullOrEmpty(valor.codigocnaeServico), ObterCodigoCnaeFormatado(valor.codigocnaeServico), servico.CodigoCnae))
            End If

            ' Convert.ToInt32 rounds to the nearest integer with halves going to even, e.g. 2.5
            ' becomes 2 and 2.6 becomes 3, unlike the truncation used for the summary quantity.
            servico.Quantidade = Convert.ToInt32(valor.quantidade)

            If isSofplan Then servico.BaseCalculo = valor.basecalculo

            servico.ValorServico = Math.Round(valor.valorUnitario, 2)
            ' Joins the description and additional info with a space and strips carriage returns
            ' and line feeds, so a blank part leaves only a leading or trailing space.
            servico.Discriminacao = String.Format("{0} {1}", IIf(String.IsNullOrWhiteSpace(valor.discriminacao), String.Empty, valor.discriminacao), IIf(String.IsNullOrWhiteSpace(valor.dsInfoAdicionalNfe), String.Empty, valor.dsInfoAdicionalNfe)).Replace(vbCr, "").Replace(vbLf, "")
            servico.DescontoIncondicionado = IIf(valor.descontoincondicionado Is Nothing, 0, Math.Round(Decimal.Parse(CType(valor.descontoincondicionado.Value, String)), 2))
            servico.ItemListaServico = valor.itemlistaservico
            servico.ValorIss = Math.Round(valor.valoriss, 2)
            ' Item tributação code priority: branch configuration, then a per-item lookup for
            ' SOFTPLAN and SISNFE, then the invoice's service code, and finally the literal
            ' "0,00".
            servico.CodigoTributacaoMunicipio = CType(If(codigoTributacaoMunicipioServicoConfigNf <> "",
                                                          codigoTributacaoMunicipioServicoConfigNf,
                                                          IIf(isSofplan OrElse dsSoftwareNFSe.Equals("SISNFE"), GetTributacaoIssqn(faturamento.cdLancamento, valor.cdItem), If(faturamento.codigotributacaoServico Is Nothing, "0,00", faturamento.codigotributacaoServico))), String)

            ' Mid keeps at most the first 150 characters of the joined text.
            servico.DescricaoServico = Mid(String.Concat(valor.discriminacao, " ", valor.dsInfoAdicionalNfe), 1, 150)
            servico.ValorIssRetido = Math.Round(valor.valorissretido, 2)
            nota.Servicos.Add(servico)
        Next

        nota.Prestador = New Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Prestador()
        nota.Prestador.CPFCNPJ = rgx.Replace(faturamento.cnpjEmpresa, String.Empty)
        nota.Prestador.CodigoMunicipio = faturamento.codigomunicipioPrestador
        nota.Prestador.RazaoSocial = faturamento.razaosocialPrestador
        ' The municipal registration is sent only when present, with formatting characters
        ' removed.
        If faturamento.inscricaomunicipalEmpresa <> String.Empty Then nota.Prestador.IM = rgx.Replace(faturamento.inscricaomunicipalEmpresa, String.Empty)
        If faturamento.nrInscricaoMobiliariaPrestador IsNot Nothing Then nota.Prestador.InscricaoMobiliaria = faturamento.nrInscricaoMobiliariaPrestador.Value
        nota.Prestador.Endereco.Logradouro = faturamento.enderecoPrestador
        nota.Prestador.Endereco.Numero = CStr(faturamento.numeroPrestador)
        nota.Prestador.Endereco.Bairro = faturamento.bairroPrestador
        nota.Prestador.Endereco.CEP = faturamento.cepPrestador.Replace("-", "")
        nota.Prestador.Endereco.CodigoMunicipio = faturamento.codigomunicipioPrestador
        nota.Prestador.Endereco.Cidade = faturamento.cidadeempresa
        nota.Prestador.Endereco.UF = faturamento.ufPrestador
        nota.Prestador.Endereco.CodigoSiafi = CInt(faturamento.codigoSiafiMunicipio)
        nota.Prestador.Endereco.DescricaoMunicipio = faturamento.descricaoMunicipioPrestador

        nota.Prestador.CodigoSiafi = CInt(faturamento.codigoSiafiMunicipio)
        nota.PrestadorServico.UF = ObterUFPrestadorServicoNota(codigoLancamento)
        nota.PrestadorServico.CodigoMunicipio = CInt(ObterCodigoRaisPrestadorServicoNota(codigoLancamento))

        ' The provider country is sent when the provider city is flagged as foreign or the
        ' municipality is one of three codes; codigopais must then have a value, or .Value throws.
        If retornarValorConsulta(Of Boolean)($"SELECT X_ESTRANGEIRA FROM TBL_ENDERECO_CIDADES WHERE CD_RAIS = {faturamento.codigomunicipioPrestador}", False, False) OrElse codigoMunicipio = 4307203 OrElse codigoMunicipio = 4312708 OrElse codigoMunicipio = 2105302 Then nota.Prestador.CodigoPais = faturamento.codigopais.Value

        nota.Tomador = New Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Tomador()
        nota.Tomador.IE = faturamento.inscricaoestadualTomador
        nota.Tomador.CPFCNPJ = rgx.Replace(faturamento.cnpjTomador, String.Empty)
        nota.Tomador.Email = ConcatenarEmailTomador(faturamento.emailTomador)
        nota.Tomador.Endereco = New Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Endereco()
        nota.Tomador.Endereco.Bairro = faturamento.bairroTomador
        ' codigopaisTomador and numeroTomador must have values here, since .Value on an empty
        ' nullable throws InvalidOperationException.
        nota.Tomador.Endereco.CodigoPais = faturamento.codigopaisTomador.Value
        nota.Tomador.Endereco.CodigoSiafi = CInt(faturamento.codigoSiafiMunicipioTomador)
        nota.Tomador.Endereco.Complemento = If(String.IsNullOrWhiteSpace(faturamento.complementoTomador), Nothing, faturamento.complementoTomador)
        nota.Tomador.Endereco.Logradouro = faturamento.enderecoTomador
        nota.Tomador.Endereco.Numero = CStr(faturamento.numeroTomador.Value)
        nota.Tomador.Endereco.DescricaoMunicipio = faturamento.cidadetomador

        nota.Tomador.RazaoSocial = faturamento.razaosocialTomador
        nota.Tomador.Telefone = rgx.Replace($"{faturamento.Nr_DDD_Telefone_Tomador}{faturamento.Telefone_Tomador}", String.Empty)
        nota.Tomador.IM = Nothing
        ' Municipality 2105302 receives the taker's SIAFI code in place of the municipal code.
        nota.Tomador.CodigoMunicipio = CInt(If(codigoMunicipio = "2105302", faturamento.codigoSiafiMunicipioTomador, faturamento.codigoMunicipioTomador))

        nota.Tomador.DescontaRetencaoTotalNF = faturamento.DescontaRetencaoTotalNF

        If faturamento.inscricaomunicipalTomador IsNot Nothing Then nota.Tomador.IM = rgx.Replace(faturamento.inscricaomunicipalTomador, String.Empty)
        ' A taker with country 1058 gets its real postal code, municipality and state. Any other
        ' country gets placeholder values and "EX" as the state. For provider 3205309 the
        ' placeholders differ, and the district and number are also cleared.
        If nota.Tomador.Endereco.CodigoPais = 1058 Then
            nota.Tomador.Endereco.CEP = rgx.Replace(faturamento.cepTomador.ToString(), String.Empty)
            nota.Tomador.Endereco.CodigoMunicipio = faturamento.codigoMunicipioTomador
            nota.Tomador.Endereco.UF = faturamento.ufTomador
        Else
            nota.Tomador.Endereco.CEP = If(faturamento.codigomunicipioPrestador = 3205309, "00000000", "0")
            nota.Tomador.Endereco.CodigoMunicipio = If(faturamento.codigomunicipioPrestador = 3205309, "9999999", "99999")
            nota.Tomador.Endereco.UF = "EX"
            nota.Tomador.Endereco.Bairro = If(faturamento.codigomunicipioPrestador = 3205309, Nothing, nota.Tomador.Endereco.Bairro)
            nota.Tomador.Endereco.Numero = If(faturamento.codigomunicipioPrestador = 3205309, Nothing, nota.Tomador.Endereco.Numero)
        End If

        ' Credentials for the listed software names come from the NFSe configuration of the
        ' current company and branch. The ElseIf chain runs first and the later Ifs can overwrite
        ' its result. For example, GEFISCO with a CPF/CNPJ first gets a hashed key in the last
        ' branch, then has both values replaced at the GEFISCO step.
        If dsSoftwareNFSe = "ISS ONLINE" Or isSofplan Or dsSoftwareNFSe = "SISNFE" Or dsSoftwareNFSe = "GEFISCO" Or dsSoftwareNFSe = "SMARAPD" Or faturamento.codigomunicipioPrestador = "4114807" Or dsSoftwareNFSe = "ELOTECH" Then
            Dim dadosNfse = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery($"SELECT NR_CPFCNPJ, DS_CHAVE_NFSE, DS_SENHA, NR_INSCRICAO_MOBILIARIA FROM DBO.SEL_NFSE_CONFIGURACOES WHERE CD_FILIAL = {Codigo_Filial} AND CD_EMPRESA = {Codigo_Empresa}")

            If faturamento.codigomunicipioPrestador = "4114807" Then
                nota.Senha = dadosNfse.DS_SENHA
            ElseIf isSofplan Then '' Municipio que Utiliza SOFTPLAN
                nota.Usuario = rgx.Replace(dadosNfse.DS_CHAVE_NFSE, String.Empty)
                nota.Senha = dadosNfse.DS_SENHA
                nota.CodigoAutorizacaoEmissaoDocumentosFiscais = rgx.Replace(dadosNfse.NR_INSCRICAO_MOBILIARIA, String.Empty)
                ' SOFTPLAN also needs the CFOP of the launch's item, and a configured PMF CNAE
                ' overrides the CNAE chosen earlier.
                nota.Servico.CodigoFiscalPrestacaoServico = GetCodigoCfop(faturamento.cdLancamento, faturamento.cdItem)
                If Not String.IsNullOrEmpty(faturamento.codigocnaePmf) Then
                    nota.Servico.CodigoCnae = CInt(faturamento.codigocnaePmf)
                End If
            ElseIf dsSoftwareNFSe = "ISS ONLINE" Then
                nota.Usuario = rgx.Replace(dadosNfse.NR_CPFCNPJ, String.Empty)
                ' ISS ONLINE sends the lowercase Get_MD5 result of the stored password, not the
                ' password itself.
                nota.Senha = Get_MD5(dadosNfse.DS_SENHA).ToLower
            ElseIf IsNothing(dadosNfse.NR_CPFCNPJ) = False Then
                nota.Usuario = rgx.Replace(dadosNfse.NR_CPFCNPJ, String.Empty)
                nota.Senha = Get_MD5(dadosNfse.DS_CHAVE_NFSE).ToLower
            End If

            If dsSoftwareNFSe = "SMARAPD" Then
                nota.Usuario = rgx.Replace(dadosNfse.DS_CHAVE_NFSE, String.Empty)
                nota.Senha = dadosNfse.DS_SENHA
            End If

            If dsSoftwareNFSe = "SISNFE" Then
                nota.Senha = dadosNfse.DS_SENHA
                nota.Tomador.NomeFantasia = faturamento.fantasiaTomador
            End If

            If dsSoftwareNFSe = "GEFISCO" Or dsSoftwareNFSe = "ELOTECH" Then
                nota.Usuario = rgx.Replace(dadosNfse.DS_CHAVE_NFSE, String.Empty)
                nota.Senha = dadosNfse.DS_SENHA
            End If
        End If

        ' ISS ONLINE also receives the installment due dates of the launch as payment conditions.
        If dsSoftwareNFSe = "ISS ONLINE" Then nota.Servico.CondicaoPagamentoList = GerarPropriedadeParcelaDataVencimento(nota.CodigoLancamento)

        If dsSoftwareNFSe = "SINSOFT" Then
            Dim dadosNfse = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery($"SELECT NR_CPFCNPJ, DS_SENHA FROM DBO.SEL_NFSE_CONFIGURACOES WHERE CD_FILIAL = {Codigo_Filial} AND CD_EMPRESA = {Codigo_Empresa}")

            ' Only dots and hyphens are removed here, so a slash in a CNPJ would remain, unlike
            ' the digit-only regex used elsewhere.
            Dim dsCpf = dadosNfse.NR_CPFCNPJ.Replace(".", "").Replace("-", "")

            nota.Senha = dadosNfse.DS_SENHA
            nota.Usuario = dsCpf
        End If

        If Not IsNothing(faturamento.CNPJIntermediarioServico) Then
            nota.IntermediarioServico.CNPJ = UtilitarioTexto.RemoverFormatacaoCnpjCpf(faturamento.CNPJIntermediarioServico)
            nota.IntermediarioServico.InscricaoMunicipal = faturamento.InscricaoMunicipalIntermediarioServico
            nota.IntermediarioServico.RazaoSocial = faturamento.RazaoSocialIntermediarioServico
        End If

        ' GIAP re-copies the provider address fields and the raw CNAE, and sends the lot number as
        ' the invoice number.
        If dsSoftwareNFSe = "GIAP" AndAlso faturamento.codigomunicipioPrestador > 0 Then
            nota.Servico.CodigoCnae = CInt(faturamento.codigocnae)
            nota.Prestador.Endereco.CodigoMunicipio = faturamento.codigomunicipioPrestador
            nota.Prestador.Endereco.DescricaoMunicipio = faturamento.descricaoMunicipioPrestador
            nota.Prestador.Endereco.UF = faturamento.ufPrestador
            nota.Numero = faturamento.nrNumeroLote.ToString
        End If

        If dsSoftwareNFSe = "PRODATA" Then
            nota.Servico.ItemListaServico = faturamento.itemlistaservico.ToString
        End If

        If dsSoftwareNFSe = "ISSWEB" Then
            Dim dadosNfse = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery($"SELECT NR_CPFCNPJ, DS_SENHA FROM DBO.SEL_NFSE_CONFIGURACOES WHERE CD_FILIAL = {Codigo_Filial} AND CD_EMPRESA = {Codigo_Empresa}")
            nota.Usuario = dadosNfse.NR_CPFCNPJ.Replace(".", "").Replace("-", "")
            nota.Senha = dadosNfse.DS_SENHA
            ' ISSWEB falls back to the company's municipal registration when the taker has none.
            nota.Tomador.IM = If(String.IsNullOrWhiteSpace(faturamento.inscricaomunicipalTomador), faturamento.inscricaomunicipalEmpresa, faturamento.inscricaomunicipalTomador)
        End If

        nota.Obra = New Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Obra()
        ' cdObra must have a value, and a non-numeric construction code is sent as 0.
        nota.Obra.Codigo = faturamento.cdObra.Value
        nota.Obra.CodigoART = faturamento.nrCdArt
        nota.Obra.CodigoObra = If(IsNumeric(faturamento.nrCdObra), faturamento.nrCdObra, 0)
        nota.Obra.Descricao = faturamento.dsObra

        Return nota

    End Function

#End Region

End Module
