Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace nMivorioTributario
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
    Partial Public Class Classe_Lancamentos_Contabeis
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Backing fields for Classe_Lancamentos_Contabeis hold raw text. XmlSerializer emits the
        ''' public properties as elements in the order they are declared, so reordering the
        ''' properties below changes the element order inside the header.
        ''' </summary>
        Private ds_ChaveOrigemField As String
        
        Private cd_CodigoEmpresaField As String
        
        Private cd_CodigoFilialField As String
        
        ''' <summary>
        ''' Kept as String rather than Date, so no parsing can fail here and any date layout the
        ''' caller picks is sent unchanged; only the receiver decides whether the text is
        ''' acceptable.
        ''' </summary>
        Private dt_LancamentoField As String
        
        Private nr_DocumentoField As String
        
        ''' <summary>
        ''' Debit and credit codes are stored independently; nothing in this class compares them or
        ''' requires them to differ.
        ''' </summary>
        Private cd_ContaDebitoField As String
        
        Private cd_ContaCreditoField As String
        
        Private cd_HistoricoField As String
        
        Private ds_ComplementoHistoricoField As String
        
        ''' <summary>
        ''' The amount is text too: a value set as "1500.75" goes out as exactly those characters,
        ''' so the decimal separator is whatever the caller wrote, because no culture-aware
        ''' conversion runs in this class.
        ''' </summary>
        Private vl_LancamentoField As String
        
        ''' <summary>
        ''' Receives attributes on the root element that no property maps to; nothing in this class
        ''' fills or inspects it.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        Public Property Ds_ChaveOrigem() As String
            Get
                ' Returns the stored reference with no default, so an unset property yields
                ' Nothing, and XmlSerializer leaves a Nothing string out of the output instead of
                ' writing an empty element.
                Return Me.ds_ChaveOrigemField
            End Get
            Set
                ' No check on the assigned value: an empty string is written as an empty element,
                ' while Nothing causes the element to be omitted.
                Me.ds_ChaveOrigemField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cd_CodigoEmpresa() As String
            Get
                Return Me.cd_CodigoEmpresaField
            End Get
            Set
                Me.cd_CodigoEmpresaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cd_CodigoFilial() As String
            Get
                Return Me.cd_CodigoFilialField
            End Get
            Set
                Me.cd_CodigoFilialField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Dt_Lancamento() As String
            Get
                Return Me.dt_LancamentoField
            End Get
            Set
                Me.dt_LancamentoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Nr_Documento() As String
            Get
                Return Me.nr_DocumentoField
            End Get
            Set
                Me.nr_DocumentoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cd_ContaDebito() As String
            Get
                Return Me.cd_ContaDebitoField
            End Get
            Set
                Me.cd_ContaDebitoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cd_ContaCredito() As String
            Get
                Return Me.cd_ContaCreditoField
            End Get
            Set
                Me.cd_ContaCreditoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Cd_Historico() As String
            Get
                ' Shares its property name with Classe_Historico_Contabil.Cd_Historico, but the
                ' two are separate fields in separate classes and nothing copies one to the other.
                Return Me.cd_HistoricoField
            End Get
            Set
                Me.cd_HistoricoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_ComplementoHistorico() As String
            Get
                Return Me.ds_ComplementoHistoricoField
            End Get
            Set
                Me.ds_ComplementoHistoricoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Vl_Lancamento() As String
            Get
                Return Me.vl_LancamentoField
            End Get
            Set
                Me.vl_LancamentoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                ' Returns the array itself rather than a copy, so changing its elements through
                ' the returned reference changes what this header will serialize.
                Return Me.anyAttrField
            End Get
            Set
                ' Assigning Nothing drops all extra attributes from the next serialization of this
                ' header.
                Me.anyAttrField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
    Partial Public Class Classe_Historico_Contabil
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Classe_Historico_Contabil carries only these two strings plus AnyAttr; both follow the
        ''' same pass-through and omit-when-Nothing behaviour as the other headers.
        ''' </summary>
        Private cd_HistoricoField As String
        
        Private ds_HistoricoField As String
        
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        Public Property Cd_Historico() As String
            Get
                ' Plain pass-through; an unset value stays Nothing and is left out of the element.
                Return Me.cd_HistoricoField
            End Get
            Set
                Me.cd_HistoricoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_Historico() As String
            Get
                Return Me.ds_HistoricoField
            End Get
            Set
                Me.ds_HistoricoField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
    Partial Public Class Classe_Pessoa
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Classe_Pessoa holds eighteen string fields plus AnyAttr, each serialized as its own
        ''' element in declaration order.
        ''' </summary>
        Private ds_NomeField As String
        
        ''' <summary>
        ''' Because the value is text, leading zeros survive: "00123" stays "00123", where a numeric
        ''' type would have sent 123.
        ''' </summary>
        Private ds_CnpjField As String
        
        Private ds_SuframaField As String
        
        Private nr_SequencialField As String
        
        Private ds_EnderecoField As String
        
        ''' <summary>
        ''' Stored as String despite the nr prefix, so a value such as "12A" is accepted and sent
        ''' unchanged.
        ''' </summary>
        Private nr_NumeroField As String
        
        Private ds_ComplementoField As String
        
        Private ds_BairroField As String
        
        Private ds_UFEstadoField As String
        
        ''' <summary>
        ''' Same leading-zero rule as Ds_Cnpj: a value beginning with "0" is preserved character for
        ''' character.
        ''' </summary>
        Private ds_CepField As String
        
        Private ds_DDDField As String
        
        Private ds_TelefoneField As String
        
        Private ds_IEField As String
        
        Private ds_IEProdutorField As String
        
        Private ds_IMField As String
        
        ''' <summary>
        ''' No format check on the stored text; whatever string is assigned becomes the element
        ''' content.
        ''' </summary>
        Private ds_EmailField As String
        
        Private ds_SiteField As String
        
        Private nr_CodRaisField As String
        
        ''' <summary>
        ''' Separate from the other classes' AnyAttr arrays; unmatched attributes are kept per
        ''' header instance.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        Public Property Ds_Nome() As String
            Get
                Return Me.ds_NomeField
            End Get
            Set
                Me.ds_NomeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_Cnpj() As String
            Get
                Return Me.ds_CnpjField
            End Get
            Set
                Me.ds_CnpjField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_Suframa() As String
            Get
                Return Me.ds_SuframaField
            End Get
            Set
                Me.ds_SuframaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Nr_Sequencial() As String
            Get
                Return Me.nr_SequencialField
            End Get
            Set
                Me.nr_SequencialField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_Endereco() As String
            Get
                Return Me.ds_EnderecoField
            End Get
            Set
                Me.ds_EnderecoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Nr_Numero() As String
            Get
                Return Me.nr_NumeroField
            End Get
            Set
                Me.nr_NumeroField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_Complemento() As String
            Get
                Return Me.ds_ComplementoField
            End Get
            Set
                Me.ds_ComplementoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_Bairro() As String
            Get
                Return Me.ds_BairroField
            End Get
            Set
                Me.ds_BairroField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_UFEstado() As String
            Get
                Return Me.ds_UFEstadoField
            End Get
            Set
                Me.ds_UFEstadoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_Cep() As String
            Get
                Return Me.ds_CepField
            End Get
            Set
                Me.ds_CepField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_DDD() As String
            Get
                Return Me.ds_DDDField
            End Get
            Set
                Me.ds_DDDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_Telefone() As String
            Get
                Return Me.ds_TelefoneField
            End Get
            Set
                Me.ds_TelefoneField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_IE() As String
            Get
                Return Me.ds_IEField
            End Get
            Set
                Me.ds_IEField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_IEProdutor() As String
            Get
                Return Me.ds_IEProdutorField
            End Get
            Set
                Me.ds_IEProdutorField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_IM() As String
            Get
                Return Me.ds_IMField
            End Get
            Set
                Me.ds_IMField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_Email() As String
            Get
                Return Me.ds_EmailField
            End Get
            Set
                Me.ds_EmailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Ds_Site() As String
            Get
                Return Me.ds_SiteField
            End Get
            Set
                Me.ds_SiteField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Nr_CodRais() As String
            Get
                ' Last data property, so when set it is the last child element written for this
                ' header.
                Return Me.nr_CodRaisField
            End Get
            Set
                Me.nr_CodRaisField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set
                ' Setting a new array replaces any attributes captured from an earlier read.
                Me.anyAttrField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
    Partial Public Class ValidationSoapHeader
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' The only data this header carries; the class neither validates nor alters it, so the
        ''' value set here is written verbatim as the DevToken element.
        ''' </summary>
        Private devTokenField As String
        
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        Public Property DevToken() As String
            Get
                ' Returns Nothing until a value is assigned, in which case the DevToken element is
                ' omitted from the header.
                Return Me.devTokenField
            End Get
            Set
                ' An empty string is still written, as an empty DevToken element, which differs
                ' from leaving the property unset.
                Me.devTokenField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                ' Same contract as the other classes' AnyAttr: the live array is returned, not a
                ' copy.
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
            End Set
        End Property
    End Class
End Namespace
