' Loads an NF-e file into _Arquivo_XML and rebuilds NFe from the first infNFe element, found
' whether the root is nfeProc or a bare NFe. The header is read from the ide, emit, dest, transp,
' total and cobr groups. Get_Produtos is then called last, once _Arquivo_XML and NFe hold the new
' file. Each call replaces NFe and empties Produtos_Lista.
Imports System.Xml.Linq

Namespace _Importar_NFe
    Partial Public Class Importar_NFe

        ''' <summary>
        ''' Loads an NF-e XML file (nfeProc or bare NFe): fills NFe with the header (identification,
        ''' emitter, recipient, carrier, totals, instalments) and Produtos_Lista with its items.
        ''' </summary>
        Public Sub Carregar_XML(ByVal Arquivo As String)
            _Arquivo_XML = XDocument.Load(Arquivo)
            ' Cleared first so a second load does not keep the items of the previous file.
            Produtos_Lista.Clear()

            ' First() throws when the file has no infNFe, so a non-NF-e XML stops the load here.
            Dim Inf = _Arquivo_XML.Descendants(_ns + "infNFe").First()
            ' The groups are kept as sequences, so a group missing from the file gives an empty
            ' sequence rather than Nothing.
            Dim Ide = Inf.Elements(_ns + "ide")
            Dim Emit = Inf.Elements(_ns + "emit")
            Dim Dest = Inf.Elements(_ns + "dest")
            Dim Transp = Inf.Elements(_ns + "transp")
            Dim Tot = Inf.Elements(_ns + "total").Elements(_ns + "ICMSTot")

            ' The key is the Id attribute without "NFe": "NFe3519…" becomes "3519…". If(a, b)
            ' falls back to b only when a is Nothing, so dhEmi wins over dEmi, and indPag from ide
            ' wins over indPag from pag.
            NFe = New nNFe With {
                .nChave = Replace(CStr(Inf.Attribute("Id")), "NFe", ""),
                .xmlNFe = Inf,
                .cNF = Valor(Ide, "cNF"),
                .nNF = Valor(Ide, "nNF"),
                .serie = Valor(Ide, "serie"),
                .dEmi = If(Valor(Ide, "dhEmi"), Valor(Ide, "dEmi")),
                .dSaiEnt = If(Valor(Ide, "dhSaiEnt"), Valor(Ide, "dSaiEnt")),
                .tpNF = Valor(Ide, "tpNF"),
                .indPag = If(Valor(Ide, "indPag"), Valor(Inf.Elements(_ns + "pag"), "indPag")),
                .modFrete = Valor(Transp, "modFrete"),
                .infAdic = Valor(Inf.Elements(_ns + "infAdic"), "infCpl"),
                .Emitente = Ler_Entidade(Emit, "enderEmit"),
                .Destinatario = Ler_Entidade(Dest, "enderDest")}
            NFe.xNomeEmitente = NFe.Emitente.xNome
            NFe.xNomeDestinatario = NFe.Destinatario.xNome
            NFe.xUFDestinatario = NFe.Destinatario.UF

            Dim Transporta = Transp.Elements(_ns + "transporta")
            NFe.Transportador = New nTransportador With {
                .CNPJ = Valor(Transporta, "CNPJ"), .CPF = Valor(Transporta, "CPF"), .xNome = Valor(Transporta, "xNome"),
                .IE = Valor(Transporta, "IE"), .xEnder = Valor(Transporta, "xEnder"), .xMun = Valor(Transporta, "xMun"), .UF = Valor(Transporta, "UF")}
            Dim Veiculo = Transp.Elements(_ns + "veicTransp")
            ' The vehicle is set only when veicTransp exists; otherwise the carrier keeps whatever
            ' VeicTransp nTransportador starts with.
            If Veiculo.Any() Then
                NFe.Transportador.VeicTransp = New nVeicTransp With {.Placa = Valor(Veiculo, "placa"), .UF = Valor(Veiculo, "UF"), .RNTC = Valor(Veiculo, "RNTC")}
            End If

            ' vServ comes from ISSQNtot, while the other totals come from ICMSTot.
            NFe.Total = New nTotal With {
                .vTotal = Valor(Tot, "vNF"), .vFrete = Valor(Tot, "vFrete"), .vSeg = Valor(Tot, "vSeg"), .vOutro = Valor(Tot, "vOutro"),
                .vDesc = Valor(Tot, "vDesc"), .vProd = Valor(Tot, "vProd"), .vServ = Valor(Inf.Elements(_ns + "total").Elements(_ns + "ISSQNtot"), "vServ"),
                .vFcpSt = Valor(Tot, "vFCPST"), .vICMSDeson = Valor(Tot, "vICMSDeson")}
            NFe.vTotal = NFe.Total.vTotal

            ' Each instalment points back to its note through NotaPai and carries the note key.
            For Each Dup In Inf.Elements(_ns + "cobr").Elements(_ns + "dup")
                NFe.Duplicata_Lista.Add(New nDuplicata With {
                    .NotaPai = NFe, .nChave = NFe.nChave,
                    .nDup = Dup.Element(_ns + "nDup")?.Value, .dVenc = Dup.Element(_ns + "dVenc")?.Value, .vDup = Dup.Element(_ns + "vDup")?.Value})
            Next

            Get_Produtos()
        End Sub

        ''' <summary> Emitter or recipient with its address group (enderEmit / enderDest). </summary>
        Private Function Ler_Entidade(ByVal xml As IEnumerable(Of XElement), ByVal Endereco As String) As nEmitente
            Dim Ender = xml.Elements(_ns + Endereco)
            ' Only direct children are read, so tags inside the address group are not mixed into
            ' the party fields; an absent tag gives Nothing.
            Return New nEmitente With {
                .CNPJ = xml.Elements(_ns + "CNPJ").FirstOrDefault?.Value, .CPF = xml.Elements(_ns + "CPF").FirstOrDefault?.Value,
                .IE = xml.Elements(_ns + "IE").FirstOrDefault?.Value, .xNome = xml.Elements(_ns + "xNome").FirstOrDefault?.Value,
                .xFant = xml.Elements(_ns + "xFant").FirstOrDefault?.Value, .email = xml.Elements(_ns + "email").FirstOrDefault?.Value,
                .xLgr = Valor(Ender, "xLgr"), .nro = Valor(Ender, "nro"), .xCpl = Valor(Ender, "xCpl"), .xBairro = Valor(Ender, "xBairro"),
                .cMun = Valor(Ender, "cMun"), .xMun = Valor(Ender, "xMun"), .UF = Valor(Ender, "UF"), .CEP = Valor(Ender, "CEP"), .fone = Valor(Ender, "fone")}
        End Function

    End Class
End Namespace
