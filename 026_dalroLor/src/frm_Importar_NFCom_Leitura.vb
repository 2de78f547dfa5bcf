' Builds the NFCom import models from an XML document. Ler_NFCom takes the first infNFCom found at
' any depth and fills a header with the emitter, address and totals. It then walks each det in
' document order and builds an NFComItem with its taxes plus an import row that wraps that same
' item. Texto and Valor accept a Nothing parent, so a missing group at any level cascades into
' empty text or zero rather than an exception. Every lookup is qualified by the one shared
' namespace, and an unreadable emission date becomes today.
Imports System.Globalization
Imports System.Xml.Linq
Imports Mivorio.Empresarial.Entities.Importacoes.NFCom

''' <summary>
''' Reads an NFCom XML (model 62, layout http://www.portalfiscal.inf.br/nfcom) into the import
''' models of the NFCom import screens: header, emitter, totals and one item per det with its
''' taxes. Values missing from the file are read as zero or empty.
''' </summary>
Friend Module Importar_NFCom_Leitura

    ''' <summary>
    ''' Every element lookup combines with this namespace, so elements with the same local name in
    ''' another namespace or in none are not matched; a file without it yields no infNFCom, and
    ''' Ler_NFCom returns Nothing.
    ''' </summary>
    Private ReadOnly _ns As XNamespace = "http://www.portalfiscal.inf.br/nfcom"

    ''' <summary>The note of the document, or Nothing when it holds no infNFCom.</summary>
    Friend Function Ler_NFCom(ByVal documento As XDocument) As NFComImportarModel
        ' Descendants rather than Element finds infNFCom whether it is the root or nested deeper;
        ' only the first occurrence is read and any later one is ignored.
        Dim inf As XElement = documento.Descendants(_ns + "infNFCom").FirstOrDefault()
        If inf Is Nothing Then Return Nothing

        Dim ide As XElement = inf.Element(_ns + "ide")
        Dim emit As XElement = inf.Element(_ns + "emit")
        ' When emit is absent the null-conditional leaves ender as Nothing too, so every emitter
        ' and address field comes back as an empty string.
        Dim ender As XElement = emit?.Element(_ns + "enderEmit")
        Dim total As XElement = inf.Element(_ns + "total")

        ' ChaveAcesso removes every occurrence of the text NFCom from the Id attribute, so an Id
        ' "NFCom123" gives "123". The IBS/CBS totals take the first gIBSUF, gIBSMun and gCBS found
        ' anywhere under total, however deeply they are nested.
        Dim cabecalho As New NFComCabecalho With {
            .NumeroDocumento = Texto(ide, "nNF"),
            .Serie = Texto(ide, "serie"),
            .DataEmissao = Data(Texto(ide, "dhEmi")),
            .ChaveAcesso = Replace(Convert.ToString(inf.Attribute("Id")?.Value), "NFCom", ""),
            .Observacao = Texto(inf.Element(_ns + "infAdic"), "infCpl"),
            .Emitente = New NFComEmitente With {
                .CNPJ = Texto(emit, "CNPJ"),
                .Nome = Texto(emit, "xNome"),
                .Fantasia = Texto(emit, "xFant"),
                .InscricaoEstadual = Texto(emit, "IE"),
                .Logradouro = Texto(ender, "xLgr"),
                .Numero = Texto(ender, "nro"),
                .Bairro = Texto(ender, "xBairro"),
                .CodigoMunicipio = Texto(ender, "cMun"),
                .UF = Texto(ender, "UF"),
                .CEP = Texto(ender, "CEP")
            },
            .Total = New NFComTotal With {
                .ValorTotalNota = Valor(total, "vNF"),
                .ValorFUST = Valor(total, "vFUST"),
                .ValorFUNTTEL = Valor(total, "vFUNTTEL"),
                .ValorBaseCalculoIBSCBS = Valor(total, "vBCIBSCBS"),
                .ValorIBSEstadual = Valor(total?.Descendants(_ns + "gIBSUF").FirstOrDefault(), "vIBSUF"),
                .ValorIBSMunicipal = Valor(total?.Descendants(_ns + "gIBSMun").FirstOrDefault(), "vIBSMun"),
                .ValorCBS = Valor(total?.Descendants(_ns + "gCBS").FirstOrDefault(), "vCBS")
            }
        }

        ' The header and the import model share items: each NFComItem goes into cabecalho.Itens
        ' and is also wrapped by a row in modelo.Itens, so both lists keep det order.
        Dim modelo As New NFComImportarModel(cabecalho) With {.Itens = New List(Of NFComItensImportarModel)}

        For Each det As XElement In inf.Elements(_ns + "det")
            Dim prod As XElement = det.Element(_ns + "prod")
            Dim imposto As XElement = det.Element(_ns + "imposto")
            ' The ICMS group is the first child whose local name starts with ICMS, excluding
            ' ICMSUFDest. Whichever ICMS variant an item carries is therefore read through the
            ' same field names. The match checks the local name only, not the namespace.
            Dim icms As XElement = imposto?.Elements().FirstOrDefault(Function(x) x.Name.LocalName.StartsWith("ICMS") AndAlso x.Name.LocalName <> "ICMSUFDest")
            Dim icmsUfDestino As XElement = imposto?.Element(_ns + "ICMSUFDest")
            Dim pis As XElement = imposto?.Element(_ns + "PIS")
            Dim cofins As XElement = imposto?.Element(_ns + "COFINS")
            Dim fust As XElement = imposto?.Element(_ns + "FUST")
            Dim funttel As XElement = imposto?.Element(_ns + "FUNTTEL")
            Dim ibsCbs As XElement = imposto?.Element(_ns + "IBSCBS")
            ' IBS/CBS values are nested as IBSCBS, then gIBSCBS, then gIBSUF, gIBSMun and gCBS.
            ' Each of these may hold a gRed with the reduction and effective rates, and any
            ' missing level reads as zero.
            Dim gIbsCbs As XElement = ibsCbs?.Element(_ns + "gIBSCBS")
            Dim gIbsUf As XElement = gIbsCbs?.Element(_ns + "gIBSUF")
            Dim gIbsMun As XElement = gIbsCbs?.Element(_ns + "gIBSMun")
            Dim gCbs As XElement = gIbsCbs?.Element(_ns + "gCBS")

            ' vItem is taken as the unit value and vProd as the item total; a det without prod
            ' gives an empty CFOP and zero for every amount.
            Dim item As New NFComItem With {
                .CFOP = Texto(prod, "CFOP"),
                .QuantidadeFaturada = Valor(prod, "qFaturada"),
                .ValorUnitario = Valor(prod, "vItem"),
                .ValorDesconto = Valor(prod, "vDesc"),
                .ValorTotal = Valor(prod, "vProd")
            }

            ' The same tag names, such as vBC, are read separately for each tax because every
            ' lookup is scoped to its own parent group.
            With item.Impostos
                .ValorBaseCalculoICMS = Valor(icms, "vBC")
                .AliquotaICMS = Valor(icms, "pICMS")
                .ValorICMS = Valor(icms, "vICMS")
                .AliquotaReducaoICMS = Valor(icms, "pRedBC")
                .AliquotaFCP = Valor(icms, "pFCP")
                .ValorFCP = Valor(icms, "vFCP")
                .ValorBaseCalculoICMSUfDestino = Valor(icmsUfDestino, "vBCUFDest")
                .ValorICMSUfDestino = Valor(icmsUfDestino, "vICMSUFDest")
                .ValorICMSUfEmissao = Valor(icmsUfDestino, "vICMSUFEmi")
                .ValorFCPUfDestino = Valor(icmsUfDestino, "vFCPUFDest")
                .ValorBaseCalculoPIS = Valor(pis, "vBC")
                .AliquotaPIS = Valor(pis, "pPIS")
                .ValorPIS = Valor(pis, "vPIS")
                .ValorBaseCalculoCOFINS = Valor(cofins, "vBC")
                .AliquotaCOFINS = Valor(cofins, "pCOFINS")
                .ValorCOFINS = Valor(cofins, "vCOFINS")
                .ValorBaseCalculoFUST = Valor(fust, "vBC")
                .AliquotaFUST = Valor(fust, "pFUST")
                .ValorFUST = Valor(fust, "vFUST")
                .ValorBaseCalculoFUNTTEL = Valor(funttel, "vBC")
                .AliquotaFUNTTEL = Valor(funttel, "pFUNTTEL")
                .ValorFUNTTEL = Valor(funttel, "vFUNTTEL")
                .CodigoSituacaoTributariaIBSCBS = Texto(ibsCbs, "CST")
                .ClassificacaoTributariaIBSCBS = Texto(ibsCbs, "cClassTrib")
                .ValorBaseCalculoIBSCBS = Valor(gIbsCbs, "vBC")
                .AliquotaIBSEstadual = Valor(gIbsUf, "pIBSUF")
                .AliquotaReducaoIBSEstadual = Valor(gIbsUf?.Element(_ns + "gRed"), "pRedAliq")
                .AliquotaEfetivaIBSEstadual = Valor(gIbsUf?.Element(_ns + "gRed"), "pAliqEfet")
                .ValorIBSEstadual = Valor(gIbsUf, "vIBSUF")
                .AliquotaIBSMunicipal = Valor(gIbsMun, "pIBSMun")
                .AliquotaReducaoIBSMunicipal = Valor(gIbsMun?.Element(_ns + "gRed"), "pRedAliq")
                .AliquotaEfetivaIBSMunicipal = Valor(gIbsMun?.Element(_ns + "gRed"), "pAliqEfet")
                .ValorIBSMunicipal = Valor(gIbsMun, "vIBSMun")
                .AliquotaCBS = Valor(gCbs, "pCBS")
                .AliquotaReducaoCBS = Valor(gCbs?.Element(_ns + "gRed"), "pRedAliq")
                .AliquotaEfetivaCBS = Valor(gCbs?.Element(_ns + "gRed"), "pAliqEfet")
                .ValorCBS = Valor(gCbs, "vCBS")
            End With

            ' The item is added to the header before its import row is created, so the row's
            ' XmlItem and the header entry are the same object.
            cabecalho.Itens.Add(item)

            Dim numeroItem As Integer
            ' A missing or non-numeric nItem leaves numeroItem at 0, and that becomes the row's
            ' ContadorItem.
            Integer.TryParse(Convert.ToString(det.Attribute("nItem")?.Value), numeroItem)

            ' The rates are copied onto the row as separate fields. InserirItemNotaCompra writes
            ' these row rates, while it takes quantities, values and ICMS amounts from XmlItem.
            modelo.Itens.Add(New NFComItensImportarModel(item) With {
                .ContadorItem = numeroItem,
                .CodigoItem = Texto(prod, "cProd"),
                .DescricaoItem = Texto(prod, "xProd"),
                .AliquotaICMS = item.Impostos.AliquotaICMS,
                .AliquotaReducaoICMS = item.Impostos.AliquotaReducaoICMS,
                .AliquotaPIS = item.Impostos.AliquotaPIS,
                .AliquotaCOFINS = item.Impostos.AliquotaCOFINS
            })
        Next

        Return modelo
    End Function

    Private Function Texto(ByVal elemento As XElement, ByVal nome As String) As String
        ' The result is "" when the parent is Nothing or the child is absent; otherwise it is the
        ' element's full text content.
        Return If(elemento?.Element(_ns + nome)?.Value, "")
    End Function

    Private Function Valor(ByVal elemento As XElement, ByVal nome As String) As Decimal
        Dim numero As Decimal
        ' The invariant culture makes "." the decimal separator, and NumberStyles.Any admits
        ' thousands separators, so "1,234.50" gives 1234.50. When parsing fails, TryParse leaves
        ' numero at 0.
        Decimal.TryParse(Texto(elemento, nome), NumberStyles.Any, CultureInfo.InvariantCulture, numero)
        Return numero
    End Function

    Private Function Data(ByVal texto As String) As DateTime
        Dim momento As DateTimeOffset
        ' DateTime drops the offset, keeping the clock time as written: a value ending
        ' T10:15:00-03:00 gives 10:15 without conversion to the machine's zone. Empty or
        ' unparseable text yields today at midnight.
        If DateTimeOffset.TryParse(texto, CultureInfo.InvariantCulture, DateTimeStyles.None, momento) Then Return momento.DateTime
        Return DateTime.Today
    End Function

End Module
