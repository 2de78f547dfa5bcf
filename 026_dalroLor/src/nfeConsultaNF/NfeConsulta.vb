Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace nfeConsultaNF

    ''' <summary>
    ''' Client of the NF-e protocol query web service of the first layout (SOAP 1.1, header and data
    ''' passed as XML text). nfeConsultaNF sends the cabecMsg and consSitNFe documents and returns the
    ''' service's reply as text. The address comes from My.Settings unless the caller sets Url.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="NfeConsultaSoap", [Namespace]:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta")>
    Partial Public Class NfeConsulta
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New
            Me.Url = Global.dalroLor.My.MySettings.Default.dalroLor_nfeConsultaNF_NfeConsulta
        End Sub

        <SoapDocumentMethodAttribute("http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta/nfeConsultaNF", RequestNamespace:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta", ResponseNamespace:="http://www.portalfiscal.inf.br/nfe/wsdl/NfeConsulta", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function nfeConsultaNF(ByVal nfeCabecMsg As String, ByVal nfeDadosMsg As String) As <XmlElementAttribute("nfeConsultaNFResult")> String
            Return CType(Me.Invoke("nfeConsultaNF", New Object() {nfeCabecMsg, nfeDadosMsg})(0), String)
        End Function
    End Class

End Namespace
