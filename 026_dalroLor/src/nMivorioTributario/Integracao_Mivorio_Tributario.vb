' Acts as a typed SOAP client: each public function forwards its single XmlNode argument through
' SoapHttpClientProtocol.Invoke under its operation name and returns the reply as text. A
' ValidationSoapHeader assigned to ValidationSoapHeaderValue before a call goes out in the SOAP
' header of every operation marked with SoapHeaderAttribute. Callers construct the client,
' optionally change Url, set the header, then call operations; the instance keeps both header and
' URL between calls.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace nMivorioTributario

    ''' <summary>
    ''' Client of the tax-integration web service (ASMX, SOAP 1.1, namespace http://tempuri.org/) that
    ''' the Mivorio_Tributario exports call. Each operation sends one XML node under the
    ''' ValidationSoapHeader and returns the service's text reply (starting with "OK" on success).
    ''' The address comes from My.Settings unless the caller sets Url.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="Integracao_Mivorio_TributarioSoap", [Namespace]:="http://tempuri.org/")>
    Partial Public Class Integracao_Mivorio_Tributario
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Backing store for the header; it stays Nothing until a caller assigns it, and the same
        ''' value is reused for every later call on this instance.
        ''' </summary>
        Private validationSoapHeaderValueField As ValidationSoapHeader

        ''' <summary>
        ''' Each new instance reads the setting again, so a changed setting only affects clients
        ''' created afterwards.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.dalroLor.My.MySettings.Default.dalroLor_nMivorioTributario_Integracao_Mivorio_Tributario
        End Sub

        ''' <summary>
        ''' The SoapHeaderAttribute on each operation names this property by string, so renaming it
        ''' without updating those attributes stops the header from being attached.
        ''' </summary>
        Public Property ValidationSoapHeaderValue() As ValidationSoapHeader
            Get
                Return Me.validationSoapHeaderValueField
            End Get
            Set
                Me.validationSoapHeaderValueField = Value
            End Set
        End Property

        <SoapHeaderAttribute("ValidationSoapHeaderValue"),
         SoapDocumentMethodAttribute("http://tempuri.org/Lancamentos_Contabeis", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Lancamentos_Contabeis(ByVal Xml As System.Xml.XmlNode) As String
            ' Invoke serializes the node as the wrapped request element, blocks until the reply
            ' arrives, and returns the results as an array whose element 0 is the return value,
            ' cast here to String.
            Return CType(Me.Invoke("Lancamentos_Contabeis", New Object() {Xml})(0), String)
        End Function

        <SoapHeaderAttribute("ValidationSoapHeaderValue"),
         SoapDocumentMethodAttribute("http://tempuri.org/Lancamentos_Fiscal_Entradas", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Lancamentos_Fiscal_Entradas(ByVal Xml As System.Xml.XmlNode) As String
            ' Invoke finds this method's SOAP attribute by the name string, so the string must
            ' match the function name exactly.
            Return CType(Me.Invoke("Lancamentos_Fiscal_Entradas", New Object() {Xml})(0), String)
        End Function

        <SoapHeaderAttribute("ValidationSoapHeaderValue"),
         SoapDocumentMethodAttribute("http://tempuri.org/Lancamentos_Fiscal_Saidas", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Lancamentos_Fiscal_Saidas(ByVal Xml As System.Xml.XmlNode) As String
            Return CType(Me.Invoke("Lancamentos_Fiscal_Saidas", New Object() {Xml})(0), String)
        End Function

        <SoapHeaderAttribute("ValidationSoapHeaderValue"),
         SoapDocumentMethodAttribute("http://tempuri.org/Lancamentos_Reducao_Z", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Lancamentos_Reducao_Z(ByVal Xml As System.Xml.XmlNode) As String
            Return CType(Me.Invoke("Lancamentos_Reducao_Z", New Object() {Xml})(0), String)
        End Function

        <SoapHeaderAttribute("ValidationSoapHeaderValue"),
         SoapDocumentMethodAttribute("http://tempuri.org/Lancamento_Inventario", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Lancamento_Inventario(ByVal Xml As System.Xml.XmlNode) As String
            ' The singular name Lancamento_Inventario must stay as it is, since both the SOAP
            ' action and the Invoke lookup use it verbatim.
            Return CType(Me.Invoke("Lancamento_Inventario", New Object() {Xml})(0), String)
        End Function

        <SoapHeaderAttribute("ValidationSoapHeaderValue"),
         SoapDocumentMethodAttribute("http://tempuri.org/Pessoa_Conta_Ctb", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Pessoa_Conta_Ctb(ByVal Xml As System.Xml.XmlNode) As String
            ' Like every operation here, this call blocks until the service replies or the base
            ' class Timeout expires, and a SOAP fault from the server surfaces as a SoapException.
            Return CType(Me.Invoke("Pessoa_Conta_Ctb", New Object() {Xml})(0), String)
        End Function
    End Class

End Namespace
