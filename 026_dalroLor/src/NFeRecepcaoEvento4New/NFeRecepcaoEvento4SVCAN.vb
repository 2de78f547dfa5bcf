Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace NFeRecepcaoEvento4New

    ''' <summary>
    ''' Client of the NF-e 4.00 event reception of the national environment (SVCAN,
    ''' nfe.fazenda.gov.br), SOAP 1.2: nfeRecepcaoEventoNF sends the envEvento document as
    ''' nfeDadosMsg and returns the nfeResultMsg node. The caller sets Url.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="NFeRecepcaoEvento4Soap12", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")>
    Public Class NFeRecepcaoEvento4
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New
            Me.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12
        End Sub

        <SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4/nfeRecepcaoEventoNF", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Bare)>
        Public Function nfeRecepcaoEventoNF(<XmlElementAttribute([Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")> ByVal nfeDadosMsg As System.Xml.XmlNode) As <XmlElementAttribute("nfeResultMsg", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NFeRecepcaoEvento4")> System.Xml.XmlNode
            Return CType(Me.Invoke("nfeRecepcaoEventoNF", New Object() {nfeDadosMsg})(0), System.Xml.XmlNode)
        End Function
    End Class

End Namespace
