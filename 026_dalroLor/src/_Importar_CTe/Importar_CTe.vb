Imports System.Xml.Linq

Namespace _Importar_CTe
    ''' <summary>
    ''' Reads CT-e documents (layout 4.00, cteProc or CTe) for the CT-e import screen. Each Ler_Xml
    ''' replaces CTe with the document read and adds its linked documents (infDoc) to
    ''' Documentos_Lista, which keeps growing over the calls on the same instance.
    ''' </summary>
    Public Class Importar_CTe

        Private ReadOnly _ns As XNamespace = "http://www.portalfiscal.inf.br/cte"

        ''' <summary> The last CT-e read, or Nothing when the document holds no infCte. </summary>
        Public Property CTe As nCTe
        Public Property Documentos_Lista As New List(Of nDocumentos)

        Public Sub Ler_Xml(ByVal documento As XDocument)
            CTe = Nothing
            Dim infCte = documento.Descendants(_ns + "infCte").FirstOrDefault
            If infCte Is Nothing Then Exit Sub

            Dim ide = infCte.Element(_ns + "ide")
            Dim emit = infCte.Element(_ns + "emit")
            Dim ender = emit?.Element(_ns + "enderEmit")
            Dim chave = documento.Descendants(_ns + "chCTe").FirstOrDefault?.Value
            If String.IsNullOrEmpty(chave) Then chave = Mid(CStr(infCte.Attribute("Id")), 4)

            Dim nota As New nCTe With {
                .nItem = 1,
                .nChave = chave,
                .nNF = Valor(ide, "nCT"),
                .serie = Valor(ide, "serie"),
                .cMod = Valor(ide, "mod"),
                .tpNF = Valor(ide, "tpCTe"),
                .dEmi = Valor(ide, "dhEmi"),
                .cMunIni = Valor(ide, "cMunIni"),
                .cMunFim = Valor(ide, "cMunFim"),
                .tomador = If(Valor(ide?.Element(_ns + "toma3"), "toma"), Valor(ide?.Element(_ns + "toma4"), "toma")),
                .xmlCTe = documento.Root
            }
            With nota.Emitente
                .CNPJ = Valor(emit, "CNPJ")
                .CPF = Valor(emit, "CPF")
                .IE = Valor(emit, "IE")
                .xNome = Valor(emit, "xNome")
                .xFant = Valor(emit, "xFant")
                .xLgr = Valor(ender, "xLgr")
                .nro = Valor(ender, "nro")
                .xCpl = Valor(ender, "xCpl")
                .xBairro = Valor(ender, "xBairro")
                .cMun = Valor(ender, "cMun")
                .xMun = Valor(ender, "xMun")
                .UF = Valor(ender, "UF")
                .CEP = Valor(ender, "CEP")
                .fone = Valor(ender, "fone")
            End With
            nota.xNomeEmitente = nota.Emitente.xNome

            Dim vPrest = infCte.Element(_ns + "vPrest")
            nota.Total.vTPrest = If(Valor(vPrest, "vTPrest"), "0")
            nota.Total.vRec = If(Valor(vPrest, "vRec"), "0")
            nota.vTotal = nota.Total.vTPrest

            ' ICMS of the service: the first group under imp/ICMS (ICMS00, ICMS20, ICMS90,
            ' ICMSOutraUF...); ICMSOutraUF names its values with the OutraUF suffix.
            Dim imp = infCte.Element(_ns + "imp")
            Dim icms = imp?.Element(_ns + "ICMS")?.Elements.FirstOrDefault
            If icms IsNot Nothing Then
                Dim sufixo = If(icms.Name.LocalName = "ICMSOutraUF", "OutraUF", "")
                nota.CST = Valor(icms, "CST")
                nota.vBC = If(Valor(icms, "vBC" & sufixo), "0")
                nota.pICMS = If(Valor(icms, "pICMS" & sufixo), "0")
                nota.vICMS = If(Valor(icms, "vICMS" & sufixo), "0")
            End If
            nota.Impostos.IBSCBS = LerIbsCbs(imp?.Element(_ns + "IBSCBS"))

            ' Linked documents: NF-e by key, paper invoices (infNF) and other documents.
            Dim infDoc = infCte.Descendants(_ns + "infDoc").FirstOrDefault
            If infDoc IsNot Nothing Then
                For Each doc In infDoc.Elements
                    Dim item As New nDocumentos With {.nChave = chave, .nTpDoc = doc.Name.LocalName}
                    Select Case doc.Name.LocalName
                        Case "infNFe"
                            item.nChaveNFE = Valor(doc, "chave")
                            item.nDoc = Mid(item.nChaveNFE, 26, 9)
                        Case "infNF"
                            item.nDoc = Valor(doc, "nDoc")
                            item.ndEmi = Valor(doc, "dEmi")
                            item.nDocFisc = If(Valor(doc, "vNF"), "0")
                        Case Else
                            item.nTpDoc = Valor(doc, "tpDoc")
                            item.nDoc = Valor(doc, "nDoc")
                            item.ndEmi = Valor(doc, "dEmi")
                            item.nDocFisc = If(Valor(doc, "vDocFisc"), "0")
                    End Select
                    Documentos_Lista.Add(item)
                Next
            End If

            CTe = nota
        End Sub

        Private Function Valor(elemento As XElement, tag As String) As String
            Return elemento?.Element(_ns + tag)?.Value
        End Function

        Private Function Decimal_Xml(elemento As XElement, tag As String) As Decimal?
            Dim texto = elemento?.Descendants(_ns + tag).FirstOrDefault?.Value
            If texto Is Nothing Then Return Nothing
            Return Decimal.Parse(texto, Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary> The IBSCBS group (tax reform), or Nothing when the CT-e has none. </summary>
        Private Function LerIbsCbs(ibsCbs As XElement) As Mivorio.Empresarial.Entities.Cte.CTeImpostos.IBSCBSInfo
            If ibsCbs Is Nothing Then Return Nothing
            Dim info As New Mivorio.Empresarial.Entities.Cte.CTeImpostos.IBSCBSInfo With {
                .CST = Valor(ibsCbs, "CST"),
                .cClassTrib = Valor(ibsCbs, "cClassTrib")
            }
            Dim g = ibsCbs.Element(_ns + "gIBSCBS")
            If g Is Nothing Then Return info
            info.gIBSCBS = New Mivorio.Empresarial.Entities.Cte.CTeImpostos.GIBSCBSInfo With {.vBC = Decimal_Xml(g, "vBC")}
            Dim uf = g.Element(_ns + "gIBSUF")
            If uf IsNot Nothing Then
                info.gIBSCBS.gIBSUF = New Mivorio.Empresarial.Entities.Cte.CTeImpostos.GIBSUFInfo With {
                    .pIBSUF = Decimal_Xml(uf, "pIBSUF"), .vIBSUF = Decimal_Xml(uf, "vIBSUF"), .gRed = LerReducao(uf)}
            End If
            Dim mun = g.Element(_ns + "gIBSMun")
            If mun IsNot Nothing Then
                info.gIBSCBS.gIBSMun = New Mivorio.Empresarial.Entities.Cte.CTeImpostos.GIBSMunInfo With {
                    .pIBSMun = Decimal_Xml(mun, "pIBSMun"), .vIBSMun = Decimal_Xml(mun, "vIBSMun"), .gRed = LerReducao(mun)}
            End If
            Dim cbs = g.Element(_ns + "gCBS")
            If cbs IsNot Nothing Then
                info.gIBSCBS.gCBS = New Mivorio.Empresarial.Entities.Cte.CTeImpostos.GCBSInfo With {
                    .pCBS = Decimal_Xml(cbs, "pCBS"), .vCBS = Decimal_Xml(cbs, "vCBS"), .gRed = LerReducao(cbs)}
            End If
            Return info
        End Function

        Private Function LerReducao(grupo As XElement) As Mivorio.Empresarial.Entities.Cte.CTeImpostos.GRedInfo
            Dim red = grupo.Element(_ns + "gRed")
            If red Is Nothing Then Return Nothing
            Return New Mivorio.Empresarial.Entities.Cte.CTeImpostos.GRedInfo With {
                .pRedAliq = Decimal_Xml(red, "pRedAliq"), .pAliqEfet = Decimal_Xml(red, "pAliqEfet")}
        End Function

    End Class

    ''' <summary> One CT-e read by Importar_CTe; the grid binds nNF, dEmi, xNomeEmitente, nChave, tpNF, vTotal, xmlCTe. </summary>
    Public Class nCTe
        Public Property nItem As Integer
        Public Property nChave As String
        Public Property nNF As String
        Public Property serie As String
        Public Property cMod As String
        Public Property tpNF As String
        Public Property dEmi As String
        ''' <summary> The CT-e has no entry date; Nothing makes the import take dEmi. </summary>
        Public Property dSaiEnt As String
        Public Property cMunIni As String
        Public Property cMunFim As String
        ''' <summary> Who takes the service (ide/toma3 or toma4): 0 sender, 1 dispatcher, 2 receiver, 3 recipient, 4 other. </summary>
        Public Property tomador As String
        Public Property xNomeEmitente As String
        Public Property vTotal As String = "0"
        Public Property CST As String
        Public Property vBC As String = "0"
        Public Property pICMS As String = "0"
        Public Property vICMS As String = "0"
        Public Property Emitente As New nEmitente
        Public Property Total As New nTotalCTe
        Public Property Impostos As New nImpostosCTe
        Public Property xmlCTe As XElement
    End Class

    ''' <summary> vPrest: total of the service and the amount to receive. </summary>
    Public Class nTotalCTe
        Public Property vTPrest As String = "0"
        Public Property vRec As String = "0"
    End Class

    Public Class nImpostosCTe
        Public Property IBSCBS As Mivorio.Empresarial.Entities.Cte.CTeImpostos.IBSCBSInfo
    End Class

    ''' <summary> A document linked to a CT-e (infDoc); nChave is the CT-e key. </summary>
    Public Class nDocumentos
        Public Property nChave As String
        Public Property nDoc As String
        Public Property nTpDoc As String
        Public Property ndEmi As String
        Public Property nDocFisc As String = "0"
        Public Property nChaveNFE As String
    End Class

    ''' <summary> The CT-e emitter, with the same fields as an NF-e party. </summary>
    Public Class nEmitente
        Inherits _Importar_NFe.nEmitente
    End Class
End Namespace
