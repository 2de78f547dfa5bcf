Imports System.Xml.Linq

Namespace _Importar_NFe
    ''' <summary>
    ''' State of one NF-e import: the loaded document, its portal namespace, the invoice header and
    ''' the objects Get_Produtos fills for each item before adding it to Produtos_Lista.
    ''' </summary>
    Partial Public Class Importar_NFe

        ''' <summary> Namespace of the NF-e layout; every element name is qualified with it. </summary>
        Private ReadOnly _ns As XNamespace = "http://www.portalfiscal.inf.br/nfe"
        Private _Arquivo_XML As XDocument

        Public NFe As nNFe
        Public Produtos_Lista As New List(Of nProdutos)

        Private Produtos As nProdutos
        Private Icms As nIcms
        Private Pis As nPis
        Private Cofins As nCofins
        Private Ipi As nIpi
        Private II As nII
        Private Issqn As nIssqn
        Private Rastreio As nRastro
        Private Med As nMed
        Private Monofasico As nMonofasico
        Private DetExport As detExport
        Private CbsIbs As nCbsIbs
        ''' <summary> Renewed for every item by Get_Produtos. </summary>
        Private IcmsUfDest As New nIcmsUfDest
        Private Arma As nArma
        Private Arma_Lista As List(Of nArma)

        ''' <summary> Reads the first value of the tag under the given elements, or Nothing. </summary>
        Private Function Valor(xml As IEnumerable(Of XElement), tag As String) As String
            Return xml.Descendants(_ns + tag).FirstOrDefault?.Value
        End Function

        ''' <summary> State IBS (gIBSUF): rate, reduction, effective rate and value. </summary>
        Private Function LerIbsEstadual(cbsIbs As nCbsIbs, xml As IEnumerable(Of XElement)) As nCbsIbs
            cbsIbs.pIbsEstadual = Valor(xml, "pIBSUF")
            cbsIbs.pReducaoAliquotaIbsEstadual = Valor(xml, "pRedAliq")
            cbsIbs.pAliquotaEfetivaIbsEstadual = Valor(xml, "pAliqEfet")
            cbsIbs.vIbsEstadual = Valor(xml, "vIBSUF")
            Return cbsIbs
        End Function

        ''' <summary> Municipal IBS (gIBSMun): rate, reduction, effective rate and value. </summary>
        Private Function LerIbsMunicipal(cbsIbs As nCbsIbs, xml As IEnumerable(Of XElement)) As nCbsIbs
            cbsIbs.pIbsMunicipal = Valor(xml, "pIBSMun")
            cbsIbs.pReducaoAliquotaIbsMunicipal = Valor(xml, "pRedAliq")
            cbsIbs.pAliquotaEfetivaIbsMunicipal = Valor(xml, "pAliqEfet")
            cbsIbs.vIbsMunicipal = Valor(xml, "vIBSMun")
            Return cbsIbs
        End Function

        ''' <summary> CBS (gCBS): rate, reduction, effective rate and value. </summary>
        Private Function LerCbs(cbsIbs As nCbsIbs, xml As IEnumerable(Of XElement)) As nCbsIbs
            cbsIbs.pCbs = Valor(xml, "pCBS")
            cbsIbs.pReducaoAliquotaCbs = Valor(xml, "pRedAliq")
            cbsIbs.pAliquotaEfetivaCbs = Valor(xml, "pAliqEfet")
            cbsIbs.vCbs = Valor(xml, "vCBS")
            Return cbsIbs
        End Function

        ''' <summary> Regular taxation (gTribRegular): CST, class and the effective rates and values. </summary>
        Private Function LerGTribRegular(cbsIbs As nCbsIbs, xml As IEnumerable(Of XElement)) As nCbsIbs
            cbsIbs.CSTRegular = Valor(xml, "CSTReg")
            cbsIbs.cClassTribRegular = Valor(xml, "cClassTribReg")
            cbsIbs.pAliquotaEfetivaRegularIbsEstadual = Valor(xml, "pAliqEfetRegIBSUF")
            cbsIbs.vTributoRegularIbsEstadual = Valor(xml, "vTribRegIBSUF")
            cbsIbs.pAliquotaEfetivaRegularIbsMunicipal = Valor(xml, "pAliqEfetRegIBSMun")
            cbsIbs.vTributoRegularIbsMunicipal = Valor(xml, "vTribRegIBSMun")
            cbsIbs.pAliquotaEfetivaRegularCbs = Valor(xml, "pAliqEfetRegCBS")
            cbsIbs.vTributoRegularCbs = Valor(xml, "vTribRegCBS")
            Return cbsIbs
        End Function

    End Class
End Namespace
