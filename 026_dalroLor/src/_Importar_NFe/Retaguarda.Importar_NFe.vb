' Turns each item ("det") element of a loaded electronic-invoice XML into a product object with
' its tax groups, and appends it to the class-level Produtos_Lista. The method reads class members
' it does not create: the document (_Arquivo_XML), its namespace (_ns), the header object NFe and
' the product list. The working fields Produtos, Icms, Pis and the others are overwritten for each
' item, so after a run they hold the last item's objects. Tax groups are read by trying
' alternative tag names in a fixed order and keeping the first one that has children. IBS/CBS
' sub-groups are passed to helper functions, and each helper's return value replaces the current
' object.
Imports dalroLor.nMivorio.Biblioteca.XML_Documentos_Fiscais
Imports dalroLor.nMivorio.Biblioteca.XML_Documentos_Fiscais.RetornoXMLNF
Imports Mivorio.Empresarial.TalsaRo.TalsaRo
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.TalsaRo.Entities
Imports Mivorio.Empresarial.IntegracaoNps
Imports BLL = Mivorio.Empresarial.Negocios

Namespace _Importar_NFe
    Partial Public Class Importar_NFe

#Region "CST"

        ''' <summary>
        ''' Walks every det element in document order and builds exactly one product per item.
        ''' Before calling, _Arquivo_XML and _ns must hold the document and its namespace,
        ''' NFe.nChave must hold the invoice key, and Produtos_Lista must be an existing list. The
        ''' method only appends and never clears the list, so running it twice on the same document
        ''' adds every item twice.
        ''' </summary>
        Private Sub Get_Produtos()

            ' Every error becomes an Excessao, including a date that CDate cannot parse. One bad
            ' item therefore stops the whole import, and the items added before it stay in
            ' Produtos_Lista.
            Try
                ' Descendants searches at any depth, so every det in the document is collected, in
                ' document order.
                Dim xml_linq = From xml_book As XElement In _Arquivo_XML.Descendants(_ns + "det") _
                               Select xml_book

                ' A LINQ query object exists even when nothing matches. An invoice without det
                ' elements gives Count 0, and the loop body never runs.
                If xml_linq IsNot Nothing Then

                    ' xml_linq(i) picks the i-th det by position, which is why the index runs from
                    ' 0 to Count - 1. Each Count call and each index access enumerates the
                    ' deferred query again.
                    For i = 0 To xml_linq.Count - 1

                        ' Fresh objects are required for each item because the product keeps
                        ' references to them. Reusing the previous item's objects would make every
                        ' entry in Produtos_Lista share, and overwrite, the same tax data.
                        Produtos = New nProdutos
                        Icms = New nIcms
                        Pis = New nPis
                        Cofins = New nCofins
                        Ipi = New nIpi
                        II = New nII
                        Issqn = New nIssqn
                        Rastreio = New nRastro
                        Med = New nMed
                        Monofasico = New nMonofasico
                        DetExport = New detExport
                        CbsIbs = New nCbsIbs
                        IcmsUfDest = New nIcmsUfDest

                        ' Sub-objects are attached before they are filled, so later writes to
                        ' Icms, Monofasico, nRastro and nMed land directly in this product.
                        ' IcmsUfDest is not wired here; it is attached later, inside the tax
                        ' block.
                        Produtos.icms = Icms
                        Produtos.cbsIbs = CbsIbs
                        Produtos.pis = Pis
                        Produtos.cofins = Cofins
                        Produtos.ipi = Ipi
                        Produtos.II = II
                        Produtos.issqn = Issqn
                        Produtos.nRastro = Rastreio
                        Produtos.nMed = Med

                        Produtos.Monofasico = Monofasico
                        Produtos.DetExport = DetExport

                        ' Attribute returns Nothing when nItem is missing. The item number comes
                        ' from the XML, not from the loop index.
                        Produtos.nItem = xml_linq(i).Attribute("nItem")

                        ' Each item carries the invoice key so it can be linked back to the
                        ' header, so NFe must already be filled when this runs.
                        Produtos.nChave = NFe.nChave

                        ' VB's Value extension on a sequence returns the text of the first
                        ' matching element, or Nothing when there is none. The prod fields below
                        ' use the same pattern.
                        Produtos.infAdProd = xml_linq(i).Descendants(_ns + "infAdProd").Value

                        ' prod is searched at any depth under the current det only, so fields
                        ' never leak in from another item.
                        Dim xml_prod = From xml_book As XElement In xml_linq(i).Descendants(_ns + "prod") _
                                       Select xml_book

                        If xml_prod IsNot Nothing Then
                            ' Values are copied as the XML text. Nothing is parsed or validated at
                            ' this point.
                            Produtos.cProd = xml_prod.Descendants(_ns + "cProd").Value
                            Produtos.cEAN = xml_prod.Descendants(_ns + "cEAN").Value
                            Produtos.xProd = xml_prod.Descendants(_ns + "xProd").Value
                            Produtos.NCM = xml_prod.Descendants(_ns + "NCM").Value
                            Produtos.CFOP = xml_prod.Descendants(_ns + "CFOP").Value
                            Produtos.uCom = xml_prod.Descendants(_ns + "uCom").Value
                            Produtos.qCom = xml_prod.Descendants(_ns + "qCom").Value
                            Produtos.vUnCom = xml_prod.Descendants(_ns + "vUnCom").Value
                            Produtos.vProd = xml_prod.Descendants(_ns + "vProd").Value
                            Produtos.cEANTrib = xml_prod.Descendants(_ns + "cEANTrib").Value
                            Produtos.uTrib = xml_prod.Descendants(_ns + "uTrib").Value
                            Produtos.qTrib = xml_prod.Descendants(_ns + "qTrib").Value
                            Produtos.vUnTrib = xml_prod.Descendants(_ns + "vUnTrib").Value
                            Produtos.indTot = xml_prod.Descendants(_ns + "indTot").Value


                            ' detExport is looked up anywhere under the det, not only under prod.
                            Dim Export = From xml_book As XElement In xml_linq(i).Descendants(_ns + "detExport") _
                                         Select xml_book

                            ' Value is the combined text of the first detExport element and is
                            ' Nothing only when no such element exists. An item without export
                            ' data therefore skips this block.
                            If Export.Value IsNot Nothing Then

                                ' exportInd is searched from the det itself rather than from
                                ' inside detExport. chNFe and qExport are taken from the first
                                ' exportInd found.
                                Dim xnElement = From xmlexport As XElement In xml_linq(i).Descendants(_ns + "exportInd") _
                                                Select xmlexport

                                If xnElement.Value IsNot Nothing Then

                                    Produtos.DetExport.chNFeItem = xnElement.Descendants(_ns + "chNFe").Value
                                    Produtos.DetExport.qExport = xnElement.Descendants(_ns + "qExport").Value
                                End If

                            End If

                            ' vDesc stays Nothing when the item has no discount tag.
                            Produtos.vDesc = xml_prod.Descendants(_ns + "vDesc").Value
                            ' Any exception while reading nFCI is caught and dropped. The field
                            ' keeps whatever New nProdutos gave it, and this read alone never
                            ' aborts the item.
                            Try
                                Produtos.nFCI = xml_prod.Descendants(_ns + "nFCI").Value
                            Catch ex As Exception

                            End Try
                            ' Only the first batch counts: Value returns the first nLote, qLote,
                            ' dFab and dVal across all rastro groups of the item.
                            Dim rastro = From xml_book As XElement In xml_prod.Descendants(_ns + "rastro") _
                                         Select xml_book

                            ' FirstOrDefault tests whether any rastro element exists, so items
                            ' without batch data keep an empty nRastro.
                            If rastro.FirstOrDefault() IsNot Nothing Then
                                Produtos.nRastro.nLote = rastro.Descendants(_ns + "nLote").Value
                                Produtos.nRastro.qLote = rastro.Descendants(_ns + "qLote").Value
                                ' CDate reads the XML date under the current culture, and Format
                                ' rewrites it as year-month-day text. A date CDate cannot read
                                ' throws, which reaches the outer Catch and ends the whole import.
                                Produtos.nRastro.dFab = Format(CDate(rastro.Descendants(_ns + "dFab").Value), "yyyy-MM-dd")
                                Produtos.nRastro.dVal = Format(CDate(rastro.Descendants(_ns + "dVal").Value), "yyyy-MM-dd")

                            End If

                            Dim xmlMed = From xml_book As XElement In xml_prod.Descendants(_ns + "med") _
                                         Select xml_book

                            ' The ANVISA code and maximum price are read only when the item has a
                            ' med group.
                            If xmlMed.FirstOrDefault() IsNot Nothing Then
                                Produtos.nMed.cProdANVISA = xmlMed.Descendants(_ns + "cProdANVISA").Value
                                Produtos.nMed.vPMC = xmlMed.Descendants(_ns + "vPMC").Value
                            End If

                            ' The imposto query holds the item's tax block. Each tax kind below is
                            ' searched inside it with Descendants.
                            Dim xmlCst = From xml_book As XElement In xml_linq(i).Descendants(_ns + "imposto") _
                                         Select xml_book


                            If xmlCst IsNot Nothing Then

                                Dim xmlIcms = From xml_book As XElement In xmlCst.Descendants(_ns + "ICMS") _
                                              Select xml_book

                                ' xmlIcms covers every ICMS element under imposto, and the group
                                ' probes below search inside all of them.
                                If xmlIcms IsNot Nothing Then

                                    ' The ICMS group is chosen by probing each tag in this fixed
                                    ' order. cst.Elements counts the children of the matched
                                    ' groups, so the first tag that is present with at least one
                                    ' child wins, and every later probe is skipped. Example: an
                                    ' item carrying ICMS60 fails the probes for ICMS00 through
                                    ' ICMS53, stops at ICMS60, and never tries ICMS61 onward. If
                                    ' nothing matches, cst ends as the empty ICMSST query.
                                    Dim cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS00") _
                                              Select xml_book

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS02") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS10") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS15") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS20") _
                                              Select xml_book

                                    End If


                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS30") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS40") _
                                              Select xml_book

                                    End If


                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS41") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS50") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS51") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS53") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS60") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS61") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS70") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMS90") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMSSN101") _
                                              Select xml_book

                                    End If


                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMSSN102") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMSSN201") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMSSN202") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMSSN500") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMSSN900") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMSPart") _
                                              Select xml_book

                                    End If


                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIcms.Descendants(_ns + "ICMSST") _
                                              Select xml_book

                                    End If

                                    ' Whatever group was chosen, including none, every field below
                                    ' is assigned. Tags the chosen group lacks leave their field
                                    ' Nothing.
                                    If xmlIcms IsNot Nothing Then
                                        ' FirstOrDefault gives the first matching element under
                                        ' the chosen group, or Nothing when the tag is absent.
                                        Icms.orig = cst.Descendants(_ns + "orig").FirstOrDefault
                                        Icms.CST = cst.Descendants(_ns + "CST").FirstOrDefault
                                        Icms.modBC = cst.Descendants(_ns + "modBC").FirstOrDefault
                                        Icms.vBC = cst.Descendants(_ns + "vBC").FirstOrDefault
                                        Icms.pICMS = cst.Descendants(_ns + "pICMS").FirstOrDefault
                                        Icms.vICMS = cst.Descendants(_ns + "vICMS").FirstOrDefault
                                        Icms.modBCST = cst.Descendants(_ns + "modBCST").FirstOrDefault
                                        Icms.pMVAST = cst.Descendants(_ns + "pMVAST").FirstOrDefault
                                        Icms.pRedBCST = cst.Descendants(_ns + "pRedBCST").FirstOrDefault
                                        Icms.vBCST = cst.Descendants(_ns + "vBCST").FirstOrDefault
                                        Icms.vICMSST = cst.Descendants(_ns + "vICMSST").FirstOrDefault
                                        Icms.pRedBC = cst.Descendants(_ns + "pRedBC").FirstOrDefault
                                        Icms.vBCSTRet = cst.Descendants(_ns + "vBCSTRet").FirstOrDefault
                                        Icms.vICMSSTRet = cst.Descendants(_ns + "vICMSSTRet").FirstOrDefault
                                        Icms.vICMSSubstituto = cst.Descendants(_ns + "vICMSSubstituto").FirstOrDefault
                                        Icms.pICMSST = cst.Descendants(_ns + "pICMSST").FirstOrDefault
                                        Icms.pCredSN = cst.Descendants(_ns + "pCredSN").FirstOrDefault
                                        ' vCredSN is filled from the vCredICMSSN tag, not from a
                                        ' tag with the same name.
                                        Icms.vCredSN = cst.Descendants(_ns + "vCredICMSSN").FirstOrDefault
                                        Icms.vFCP = cst.Descendants(_ns + "vFCP").FirstOrDefault
                                        Icms.pFCP = cst.Descendants(_ns + "pFCP").FirstOrDefault
                                        Icms.vFCPST = cst.Descendants(_ns + "vFCPST").FirstOrDefault
                                        Icms.pFCPST = cst.Descendants(_ns + "pFCPST").FirstOrDefault
                                        Icms.pST = cst.Descendants(_ns + "pST").FirstOrDefault
                                        Icms.CSOSN = cst.Descendants(_ns + "CSOSN").FirstOrDefault
                                        Icms.pFCPSTRet = cst.Descendants(_ns + "pFCPSTRet").FirstOrDefault
                                        Icms.vFCPSTRet = cst.Descendants(_ns + "vFCPSTRet").FirstOrDefault
                                        Icms.vICMSDeson = cst.Descendants(_ns + "vICMSDeson").FirstOrDefault

                                        ' The monophasic values come from the same ICMS group as
                                        ' the fields above, and orig is also copied into
                                        ' codigoOrigemCombustivel. For groups without the mono
                                        ' tags these stay Nothing, while the comb block below adds
                                        ' the fuel data to the same object.
                                        Monofasico.codigoOrigemCombustivel = cst.Descendants(_ns + "orig").FirstOrDefault
                                        Monofasico.valorIcmsSujeitoRetencao = cst.Descendants(_ns + "vICMSMonoReten").FirstOrDefault
                                        Monofasico.percentualIcmsSujeitoRetencao = cst.Descendants(_ns + "adRemICMSReten").FirstOrDefault
                                        Monofasico.valorIcmsRetidoAnteriormente = cst.Descendants(_ns + "vICMSMonoRet").FirstOrDefault
                                        Monofasico.percentualIcmsRetidoAnteriormente = cst.Descendants(_ns + "adRemICMSRet").FirstOrDefault
                                        Monofasico.valorIcmsDiferido = cst.Descendants(_ns + "vICMSMonoDif").FirstOrDefault
                                        Monofasico.percentualIcmsDiferido = cst.Descendants(_ns + "adRemICMSDif").FirstOrDefault
                                        Monofasico.valorIcmsMono = cst.Descendants(_ns + "vICMSMono").FirstOrDefault
                                        Monofasico.percentualICMSMono = cst.Descendants(_ns + "adRemICMS").FirstOrDefault

                                        Produtos.icms = Icms

                                    End If
                                End If

                                Dim xmlPis = From xml_book As XElement In xmlCst.Descendants(_ns + "PIS") _
                                             Select xml_book


                                If xmlPis IsNot Nothing Then

                                    ' PIS uses the same first-match probing, in the order Aliq,
                                    ' Qtde, NT, Outr. Fields that are absent from the chosen group
                                    ' stay Nothing.
                                    Dim cst = From xml_book As XElement In xmlPis.Descendants(_ns + "PISAliq") _
                                              Select xml_book

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlPis.Descendants(_ns + "PISQtde") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlPis.Descendants(_ns + "PISNT") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlPis.Descendants(_ns + "PISOutr") _
                                              Select xml_book

                                    End If

                                    ' cst is always a query object here, so the PIS fields are
                                    ' always assigned, even when no group matched.
                                    If cst IsNot Nothing Then

                                        Pis.CST = cst.Descendants(_ns + "CST").FirstOrDefault
                                        Pis.pPIS = cst.Descendants(_ns + "pPIS").FirstOrDefault
                                        Pis.qBCProd = cst.Descendants(_ns + "qBCProd").FirstOrDefault
                                        Pis.vAliqProd = cst.Descendants(_ns + "vAliqProd").FirstOrDefault
                                        Pis.vBC = cst.Descendants(_ns + "vBC").FirstOrDefault
                                        Pis.vPIS = cst.Descendants(_ns + "vPIS").FirstOrDefault

                                        ' VB names are case-insensitive, so Produtos.Pis is the
                                        ' same member that was attached earlier as pis.
                                        Produtos.Pis = Pis
                                    End If
                                End If

                                Dim xmlCofins = From xml_book As XElement In xmlCst.Descendants(_ns + "COFINS") _
                                                Select xml_book


                                If xmlCofins IsNot Nothing Then

                                    ' COFINS mirrors the PIS probing exactly, with the same order
                                    ' and the same rule that the first group with children wins.
                                    Dim cst = From xml_book As XElement In xmlCofins.Descendants(_ns + "COFINSAliq") _
                                              Select xml_book

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlCofins.Descendants(_ns + "COFINSQtde") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlCofins.Descendants(_ns + "COFINSNT") _
                                              Select xml_book

                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlCofins.Descendants(_ns + "COFINSOutr") _
                                              Select xml_book

                                    End If

                                    If cst IsNot Nothing Then

                                        Cofins.CST = cst.Descendants(_ns + "CST").FirstOrDefault
                                        Cofins.pCOFINS = cst.Descendants(_ns + "pCOFINS").FirstOrDefault
                                        Cofins.qBCProd = cst.Descendants(_ns + "qBCProd").FirstOrDefault
                                        Cofins.vAliqProd = cst.Descendants(_ns + "vAliqProd").FirstOrDefault
                                        Cofins.vBC = cst.Descendants(_ns + "vBC").FirstOrDefault
                                        Cofins.vCOFINS = cst.Descendants(_ns + "vCOFINS").FirstOrDefault

                                        Produtos.Cofins = Cofins
                                    End If
                                End If

                                Dim xmlIpi = From xml_book As XElement In xmlCst.Descendants(_ns + "IPI") _
                                             Select xml_book


                                If xmlIpi IsNot Nothing Then

                                    ' TipoIPI becomes True only when IPITrib has children.
                                    ' Otherwise it keeps the value from New nIpi, and the fields
                                    ' are read from IPINT instead.
                                    Dim cst = From xml_book As XElement In xmlIpi.Descendants(_ns + "IPITrib") _
                                              Select xml_book

                                    If cst.Elements.Count <> 0 Then
                                        Ipi.TipoIPI = True
                                    End If

                                    If cst.Elements.Count <= 0 Then
                                        cst = From xml_book As XElement In xmlIpi.Descendants(_ns + "IPINT") _
                                              Select xml_book

                                    End If

                                    If cst IsNot Nothing Then

                                        ' Rate, base and value fields are filled only when the
                                        ' chosen IPI group contains them; they stay Nothing for
                                        ' IPINT.
                                        Ipi.CST = cst.Descendants(_ns + "CST").FirstOrDefault
                                        Ipi.pIPI = cst.Descendants(_ns + "pIPI").FirstOrDefault
                                        Ipi.qUnid = cst.Descendants(_ns + "qUnid").FirstOrDefault
                                        Ipi.vBC = cst.Descendants(_ns + "vBC").FirstOrDefault
                                        Ipi.vIPI = cst.Descendants(_ns + "vIPI").FirstOrDefault
                                        Ipi.vUnid = cst.Descendants(_ns + "vUnid").FirstOrDefault

                                        Produtos.Ipi = Ipi
                                    End If
                                End If

                                Dim xmlII = From xml_book As XElement In xmlCst.Descendants(_ns + "II") _
                                            Select xml_book


                                If xmlII IsNot Nothing Then

                                    ' Import-tax values come straight from the II group, with no
                                    ' alternative tags. An item without II leaves them Nothing.
                                    II.vBC = xmlII.Descendants(_ns + "vBC").FirstOrDefault
                                    II.vDespAdu = xmlII.Descendants(_ns + "vDespAdu").FirstOrDefault
                                    II.vII = xmlII.Descendants(_ns + "vII").FirstOrDefault
                                    II.vIOF = xmlII.Descendants(_ns + "vIOF").FirstOrDefault

                                    Produtos.II = II
                                End If

                                Dim xmlIssqn = From xml_book As XElement In xmlCst.Descendants(_ns + "ISSQN") _
                                               Select xml_book

                                If xmlIssqn IsNot Nothing Then

                                    ' ISSQN fields are read directly from the group, and each one
                                    ' stays Nothing when its tag is absent.
                                    Issqn.cListServ = xmlIssqn.Descendants(_ns + "cListServ").FirstOrDefault
                                    Issqn.cMunFG = xmlIssqn.Descendants(_ns + "cMunFG").FirstOrDefault
                                    Issqn.cSitTrib = xmlIssqn.Descendants(_ns + "cSitTrib").FirstOrDefault
                                    Issqn.vAliq = xmlIssqn.Descendants(_ns + "vAliq").FirstOrDefault
                                    Issqn.vBC = xmlIssqn.Descendants(_ns + "vBC").FirstOrDefault
                                    Issqn.vISSQN = xmlIssqn.Descendants(_ns + "vISSQN").FirstOrDefault

                                    Produtos.Issqn = Issqn
                                End If

                                Dim xmlIcmsUfDest = From xml_book As XElement In xmlCst.Descendants(_ns + "ICMSUFDest") _
                                                    Select xml_book

                                If xmlIcmsUfDest IsNot Nothing Then

                                    ' The destination-state ICMS values are read directly. The
                                    ' object is then attached because, unlike the other groups, it
                                    ' was not wired to the product at the start.
                                    IcmsUfDest.vBCUFDest = xmlIcmsUfDest.Descendants(_ns + "vBCUFDest").FirstOrDefault
                                    IcmsUfDest.vBCFCPUFDest = xmlIcmsUfDest.Descendants(_ns + "vBCFCPUFDest").FirstOrDefault
                                    IcmsUfDest.vFCPUFDest = xmlIcmsUfDest.Descendants(_ns + "vFCPUFDest").FirstOrDefault
                                    IcmsUfDest.vICMSUFDest = xmlIcmsUfDest.Descendants(_ns + "vICMSUFDest").FirstOrDefault
                                    IcmsUfDest.vICMSUFRemet = xmlIcmsUfDest.Descendants(_ns + "vICMSUFRemet").FirstOrDefault
                                    Produtos.IcmsUfDest = IcmsUfDest
                                End If

                                Dim xmlIbsCbs = From xml_book As XElement In xmlCst.Descendants(_ns + "IBSCBS") _
                                                Select xml_book

                                If xmlIbsCbs IsNot Nothing Then
                                    ' CST and cClassTrib are the first matches anywhere under
                                    ' IBSCBS, so a nested tag with the same name is picked if no
                                    ' shallower one exists.
                                    CbsIbs.CST = xmlIbsCbs.Descendants(_ns + "CST").FirstOrDefault
                                    CbsIbs.cClassTrib = xmlIbsCbs.Descendants(_ns + "cClassTrib").FirstOrDefault

                                    Dim xmlgIBSCBS = From xml_book As XElement In xmlIbsCbs.Descendants(_ns + "gIBSCBS") _
                                                     Select xml_book

                                    If xmlgIBSCBS IsNot Nothing Then

                                        ' vBC comes from the first vBC found anywhere under
                                        ' gIBSCBS.
                                        CbsIbs.vBC = xmlgIBSCBS.Descendants(_ns + "vBC").FirstOrDefault

                                        Dim xmlGIBSUF = From xml_book As XElement In xmlgIBSCBS.Descendants(_ns + "gIBSUF") _
                                                        Select xml_book

                                        If xmlGIBSUF IsNot Nothing Then
                                            ' Each helper receives the current CbsIbs and its
                                            ' sub-group query, and returns the object to keep.
                                            ' They run in the order state IBS, municipal IBS, CBS,
                                            ' regular taxation, and each one sees what the
                                            ' previous ones filled in.
                                            CbsIbs = LerIbsEstadual(CbsIbs, xmlGIBSUF)
                                        End If

                                        Dim xmlGIbsMun = From xml_book As XElement In xmlgIBSCBS.Descendants(_ns + "gIBSMun") _
                                                         Select xml_book

                                        If xmlGIbsMun IsNot Nothing Then
                                            CbsIbs = LerIbsMunicipal(CbsIbs, xmlGIbsMun)
                                        End If

                                        Dim xmlGcbs = From xml_book As XElement In xmlgIBSCBS.Descendants(_ns + "gCBS") _
                                                      Select xml_book

                                        If xmlGcbs IsNot Nothing Then
                                            CbsIbs = LerCbs(CbsIbs, xmlGcbs)
                                        End If

                                        Dim xmlGTribRegular = From xml_book As XElement In xmlgIBSCBS.Descendants(_ns + "gTribRegular") _
                                                              Select xml_book

                                        If xmlGTribRegular IsNot Nothing Then
                                            CbsIbs = LerGTribRegular(CbsIbs, xmlGTribRegular)
                                        End If
                                    End If

                                    ' The object is reattached because the helpers' return value
                                    ' may be a different object from the one wired to the product
                                    ' at the start.
                                    Produtos.cbsIbs = CbsIbs
                                End If

                            End If

                            Dim xmlImpostoDevol = From xml_book As XElement In xml_linq(i).Descendants(_ns + "impostoDevol") _
                                                  Select xml_book


                            If xmlImpostoDevol IsNot Nothing Then

                                ' Only the returned IPI value is read from impostoDevol. It is
                                ' written to the Ipi object already attached to this product,
                                ' alongside the IPI values read above.
                                Dim xmlIpi = From xml_book As XElement In xmlImpostoDevol.Descendants(_ns + "IPI") _
                                             Select xml_book

                                If xmlIpi IsNot Nothing Then
                                    Produtos.Ipi.vIPIDevol = xmlIpi.Descendants(_ns + "vIPIDevol").FirstOrDefault
                                End If

                            End If

                            Dim xmlProduto_Arma = From xml_book As XElement In xml_linq(i).Descendants(_ns + "arma") _
                                                  Select xml_book

                            If xmlProduto_Arma IsNot Nothing Then
                                ' Each arma element becomes one nArma in a fresh list. The
                                ' class-level Arma and Arma_Lista fields serve only as working
                                ' storage for this item.
                                Arma_Lista = New List(Of nArma)

                                For Each xml_arma_item As XElement In xmlProduto_Arma


                                    Arma = New nArma

                                    Arma.tpArma = xml_arma_item.Descendants(_ns + "tpArma").FirstOrDefault
                                    Arma._nSerie = xml_arma_item.Descendants(_ns + "nSerie").FirstOrDefault
                                    Arma._nCano = xml_arma_item.Descendants(_ns + "nCano").FirstOrDefault
                                    Arma._descr = xml_arma_item.Descendants(_ns + "descr").FirstOrDefault

                                    Arma_Lista.Add(Arma)

                                Next

                                ' The list is handed to the product only when at least one weapon
                                ' was read. Items without arma keep the product's default
                                ' Arma_Lista.
                                If Arma_Lista IsNot Nothing And Arma_Lista.Count > 0 Then
                                    Produtos.Arma_Lista = Arma_Lista
                                End If

                                ' Clearing the class-level field stops it from pointing at this
                                ' product's list once the item is done.
                                Arma_Lista = Nothing
                            End If

                            Dim xmlCombustivel = From xml_book As XElement In xml_linq(i).Descendants(_ns + "comb") _
                                                 Select xml_book

                            If xmlCombustivel IsNot Nothing Then
                                ' Fuel data is written into the same Monofasico object that
                                ' already holds the ICMS mono values, so both sources end up in
                                ' one object. Note that UFCons fills descricaoUFOrigem.
                                Monofasico.cdProdutoANP = xmlCombustivel.Descendants(_ns + "cProdANP").FirstOrDefault
                                Monofasico.descricaoMaterialANP = xmlCombustivel.Descendants(_ns + "descANP").FirstOrDefault
                                Monofasico.percentualBioCombustivel = xmlCombustivel.Descendants(_ns + "pBio").FirstOrDefault
                                Monofasico.descricaoUFOrigem = xmlCombustivel.Descendants(_ns + "UFCons").FirstOrDefault

                                Produtos.Monofasico = Monofasico
                            End If

                            ' The product is appended inside the prod branch. That branch is
                            ' entered for every det because the query object is never Nothing, so
                            ' each item yields one list entry.
                            Produtos_Lista.Add(Produtos)

                        End If

                    Next

                End If

            Catch ex As Exception
                ' The original exception is kept as the inner exception, and the message gains the
                ' current method's name from reflection, here Get_Produtos.
                Throw New Excessao(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, ex)
            End Try

        End Sub

#End Region

    End Class

End Namespace
