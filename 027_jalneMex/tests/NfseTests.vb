' Builds an NFS-e RPS lot from invoice rows seeded in a schema of its own, and checks how such a
' lot is signed. The first class fills the invoice, service, branch and NFS-e configuration
' tables, has nfse.XML_RPS write the lot for invoice 7, then reloads the file at the path
' nfse.Arquivo_Rps gives and reads fields by local name. The second class signs an in-memory lot
' with a certificate taken from an embedded PFX and checks each signature with SignedXml. xUnit
' builds a new instance for each test, so the constructor and Dispose set up and remove the schema
' around every test.
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Xml
Imports jalneMex

''' <summary>
''' NFS-e: the RPS lot built from the invoice the host names, and its signature.
''' </summary>
Public Class NfseTests
    Implements IDisposable

    ''' <summary>
    ''' The same name goes to BancoTeste.Abrir and BancoTeste.Fechar, so the two must stay in step.
    ''' </summary>
    Private Const Esquema As String = "teste_nfse"
    Private ReadOnly Cn As ADODB.Connection

    Public Sub New()
        Cn = BancoTeste.Abrir(Esquema)
        ' The customer document is stored with its punctuation, and the test expects it stripped:
        ' 123.456.789-09 becomes Cpf 12345678909.
        Cn.Execute("CREATE TABLE SEL_NOTAS_FATURAMENTO (CD_LANCAMENTO BIGINT, NR_LOTE_NFSE INTEGER, DT_EMISSAO TIMESTAMP, DS_SERIE_NF VARCHAR(5), " &
                   "NR_CPFCNPJ_CLIENTE VARCHAR(20), DS_CLIENTE VARCHAR(60), VL_TOTAL NUMERIC(12,2), VL_DESCONTO NUMERIC(12,2), DS_OBS VARCHAR(100))")
        Cn.Execute("CREATE TABLE SEL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO BIGINT, DS_SERVICO VARCHAR(60), NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2))")
        Cn.Execute("CREATE TABLE SEL_EMPRESAS_FILIAIS (CD_EMPRESA BIGINT, CD_FILIAL BIGINT, CD_RAIS_FILIAL VARCHAR(7), NR_CPFCNPJ VARCHAR(20))")
        Cn.Execute("CREATE TABLE SEL_NFSE_CONFIGURACOES (CD_EMPRESA BIGINT, CD_FILIAL BIGINT, NR_INSCRICAO_MOBILIARIA VARCHAR(20))")
        ' Invoice 8 has another lot, another customer and other values, so the assertions show
        ' that XML_RPS picks invoice 7 by the key it is given and not the first row.
        Cn.Execute("INSERT INTO SEL_NOTAS_FATURAMENTO VALUES (7, 31, '2024-03-05 14:30:00', 'A1', '123.456.789-09', 'JOAO DA SILVA', 250.00, 10.00, NULL), " &
                   "(8, 99, '2024-03-06 09:00:00', 'A1', '00.000.000/0001-91', 'OUTRA NOTA', 1.00, 0, NULL)")
        Cn.Execute("INSERT INTO SEL_NOTAS_FATURAMENTO_SERVICOS VALUES (7, 'MANUTENCAO', 2, 125.00), (8, 'OUTRO', 1, 1.00)")
        ' Company 1 has two branches with different municipality codes; the connection names
        ' branch 2, so CodigoMunicipio must be 4115200.
        Cn.Execute("INSERT INTO SEL_EMPRESAS_FILIAIS VALUES (1, 2, '4115200', '12.345.678/0001-90'), (1, 3, '4106902', '99.999.999/0001-99')")
        ' Only branch 2 has a configuration row; its municipal registration 123.45-6 is expected
        ' in the XML as 123456, with the dots and dash removed.
        Cn.Execute("INSERT INTO SEL_NFSE_CONFIGURACOES VALUES (1, 2, '123.45-6')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BancoTeste.Fechar(Cn, Esquema)
    End Sub

    <Fact>
    Public Sub XML_RPS_writes_the_lot_of_the_named_invoice_for_the_branch()
        ' The connection is the test one, and company 1 with branch 2 selects the rows of
        ' SEL_EMPRESAS_FILIAIS and SEL_NFSE_CONFIGURACOES.
        Dim Nota As New nfse(New Conexao With {.CnBanco_Principal = Cn, .Codigo_Empresa_Principal = 1, .Codigo_Filial_Principal = 2})

        ' Invoice key 7 and RPS number 15 are separate inputs: 15 shows in Numero and in the Id
        ' R15, while NumeroLote 31 comes from the invoice row.
        Nota.XML_RPS("7", "15", "GINFES", "12345678000190", , Nota.Cod_Rais_Municipio)

        ' The path is built from the folder name, the CNPJ and the RPS number, so these must match
        ' the ones passed to XML_RPS.
        Dim Xml As XDocument = XDocument.Load(nfse.Arquivo_Rps("Geradas", "12345678000190", "15"))
        ' Matching on LocalName ignores any namespace the lot uses; First throws when a field is
        ' absent, which fails the test.
        Dim Campo = Function(Nome As String) Xml.Descendants().First(Function(e) e.Name.LocalName = Nome).Value
        Assert.Equal("31", Campo("NumeroLote"))
        Assert.Equal("15", Campo("Numero"))
        Assert.Equal("A1", Campo("Serie"))
        Assert.Equal("2024-03-05T14:30:00", Campo("DataEmissao"))
        Assert.Equal("250.00", Campo("ValorServicos"))
        Assert.Equal("10.00", Campo("DescontoIncondicionado"))
        Assert.Equal("4115200", Campo("CodigoMunicipio"))
        Assert.Equal("123456", Campo("InscricaoMunicipal"))
        Assert.Equal("12345678909", Campo("Cpf"))
        Assert.Equal("JOAO DA SILVA", Campo("RazaoSocial"))
        Assert.Equal("MANUTENCAO - 2.00 x 125.00", Campo("Discriminacao"))
        Assert.Equal("R15", Xml.Descendants().First(Function(e) e.Name.LocalName = "InfRps").Attribute("Id").Value)
    End Sub

End Class

''' <summary>
''' NFS-e signing: every element carrying the Id attribute gets its enveloped signature.
''' </summary>
Public Class NfseAssinaturaTests

    ' Self-signed test certificate (CN=Teste NFSe, RSA 512) with its key, password "1".
    Private Const Pfx As String =
        "MIIEWQIBAzCCBB8GCSqGSIb3DQEHAaCCBBAEggQMMIIECDCCAicGCSqGSIb3DQEHBqCCAhgwggIUAgEAMIICDQYJKoZIhvcNAQcB" &
        "MBwGCiqGSIb3DQEMAQMwDgQImR7e2eP2Bi4CAggAgIIB4HSGFNUtetEYYtaxXLqOy30lc3rI2JSE9eQzPvdiccgo8SUNJXhv4K+f" &
        "nHq6WW+uVupvlftwqNzu/g41FOdOiI6ba19XG4a7OtdrnBXM2tpmU9z5lYMvWhAGEq28rQXqBMzUbkYNpEYavRxuR34jmqnZaFdb" &
        "S66IOGwfOIPQk9UWjOVbSHReOXgBWc7aEPOji7PQQo2bJgUpMS6R0XEGQm0Jo5HW9Gpbb4ffbfK4nitF44f/E/IdUL3zD+D9BxSI" &
        "li3ollSbK41jT8p6BhYmciVwDKZqBP/DFxCIDFW7k901zv8rfIK4m4kppedt1crpXTnfWm7k6R+OsWZS3ccYGT1kNDtNXrIqGUww" &
        "9rQwgVzWp9b15GO/QYZH89QsXxpHlLCOGAM1w+N5Uj6NsqJSuzHlZ5yzGhWqGp9rFLoi0HcPvlhRF5i9RlBwCFAHdJQGC1JRo9gQ" &
        "jVOf4WdD9ONodYdMIMZk6c+yH4pdoKIbsZwMceAe3I9WDRBZFmS7HPmvCXRVo5QdYKfz2XbW/V+YbxEDev/708pJvIzrOysSIkSG" &
        "ffmeTf5uZANTBRvtNJ8kpEb8QyRTWvw3/j9JM+NkMdsVFtagcut4EnzUZRcxAJ4KTVdx2mD38gbkX0mRe4RsBTCCAdkGCSqGSIb3" &
        "DQEHAaCCAcoEggHGMIIBwjCCAb4GCyqGSIb3DQEMCgECoIIBhjCCAYIwHAYKKoZIhvcNAQwBAzAOBAgAhtcN+Xgz3gICCAAEggFg" &
        "LuoLBV+u2ARqUa4WkFEmYho7YPC3+uleGiSjx28q4yY2BALE7FxjAvT/NzRm+S1/eZZCLA0/TMsX7/FCRq4YKkmKiPM5zYF+5drO" &
        "nGD5rWWorN9QXI2bU+0qW0/cvdkaB5n+Dc7A4p9IbvCuGKtsFvwEu1LfkBJKmFMeFobW+Wio8Nkumai3jSrUsqm/iT957sN65HO1" &
        "d3ecVVJD9NavC10hVIUoMLUjtbH9171iDLBFO6H/eEyRtxIyq5SNQEfMlgmImiUzTA8xwhf1NQGYN3dBbH76/DE/XGr/5CjvCVaj" &
        "ZDuKIoFDxay5dZ3zkklIYF/3HNhN1InP1gefo5HHtpXFoYZLOs/eMFCm0pGJuheIBm27bsnpuoBo7giRd/R1K7P3rR4V9m+/4Wc8" &
        "IRPKFUatLSWX4LBGALpIhAylev0l0h1b1GbbFpR8LcS5Eg8jrPU4uu8ZojDRThwL4OgzejElMCMGCSqGSIb3DQEJFTEWBBSHC9EM" &
        "tkSdZtoxXrr5GLBBGKQrzTAxMCEwCQYFKw4DAhoFAAQUMFDrUSlwsRmIfA2hsaNmIa4rvyEECBSo+O0/xP6mAgIIAA=="

    <Fact>
    Public Sub Assinar_signs_each_element_with_the_id_attribute_and_the_signatures_check()
        ' The PFX carries the private key, which signing needs; the password is the one the
        ' constant's comment gives.
        Dim Certificado As New X509Certificate2(Convert.FromBase64String(Pfx), "1")
        ' Keeping whitespace keeps the document exactly as signed, so verification works on the
        ' same content.
        Dim Documento As New XmlDocument With {.PreserveWhitespace = True}
        ' Two elements carry Id: LoteRps L31, which encloses InfRps R15.
        Documento.LoadXml("<EnviarLoteRpsEnvio><LoteRps Id=""L31""><NumeroLote>31</NumeroLote><ListaRps><Rps><InfRps Id=""R15""><Numero>15</Numero></InfRps></Rps></ListaRps></LoteRps></EnviarLoteRpsEnvio>")

        ' Id is the name of the attribute that marks each element to be signed.
        nfse.Assinar_Documento(Documento, "Id", Certificado)

        ' Results come in document order; two Id elements give two signatures.
        Dim Assinaturas = Documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl).Cast(Of XmlElement)().ToList()
        Assert.Equal(2, Assinaturas.Count)
        ' Each signature follows the element it signs, inside the same parent.
        Assert.Equal("R15", CType(Assinaturas(0).PreviousSibling, XmlElement).GetAttribute("Id"))
        ' The R15 signature is found first because it lies inside LoteRps, ahead of the L31
        ' signature that follows LoteRps.
        Assert.Equal("L31", CType(Assinaturas(1).PreviousSibling, XmlElement).GetAttribute("Id"))
        For Each Assinatura As XmlElement In Assinaturas
            ' Each signature gets its own SignedXml, loaded from that Signature element.
            Dim Verificador As New SignedXml(Documento)
            Verificador.LoadXml(Assinatura)
            ' With True as the second argument, CheckSignature checks only the signature value and
            ' skips chain validation, which a self-signed certificate would not pass.
            Assert.True(Verificador.CheckSignature(Certificado, True))
        Next
        ' A change in the signed content breaks the signature.
        Documento.GetElementsByTagName("Numero")(0).InnerText = "16"
        ' Numero lies under InfRps R15, so changing it to 16 stops that element from matching the
        ' digest in the first signature.
        Dim Alterado As New SignedXml(Documento)
        Alterado.LoadXml(Assinaturas(0))
        Assert.False(Alterado.CheckSignature(Certificado, True))
    End Sub

End Class
