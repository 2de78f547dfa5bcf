' Describes the shapes that XmlSerializer reads from and writes to XML. The suffixed classes live
' in the urn:PessoaJuridicaNFeEstendida namespace, and the rest live in SOAWebServices. Each class
' keeps its values in private fields behind pass-through properties, with no validation and no
' shared state, so data moves in one step: the serializer builds an instance, fills its properties
' from matching elements, and callers read them in any order. Larger reply classes hold smaller
' ones, such as addresses, codes and a Transacao status record, by reference or in arrays. The
' empty Serialization base class carries XmlInclude entries so its listed subclasses can travel
' through members typed as that base. Option Strict Off lets a Long or String be assigned to an
' Integer property here, with conversion checked only at run time.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace CDC_Serasa
    
    ''' <summary>
    ''' Address record in the urn namespace. TypeName "Endereco" gives it the same XML type name as
    ''' the SOAWebServices Endereco class further down, so the two differ only by namespace URI and
    ''' an element is matched to one or the other by that URI, not by the .NET name. Its members
    ''' mirror that class field for field, but Tipo and GeoLocalizacao use the suffixed types.
    ''' Moving an address between the two families therefore needs a member-by-member copy, not an
    ''' assignment.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Endereco", [Namespace]:="urn:PessoaJuridicaNFeEstendida")>  _
    Public Class Endereco1
        Inherits Serialization1
        
        ''' <summary>
        ''' Enum-typed, so XmlSerializer reads and writes the text mapped to a TiposEnderecos1
        ''' member, and incoming text that matches no member makes the whole deserialization throw.
        ''' </summary>
        Private tipoField As TiposEnderecos1
        
        ''' <summary>
        ''' The address parts are raw strings with no trimming or format checks. Numero stays text,
        ''' so a value such as "12A" or "0012" survives, where an Integer would reject the first and
        ''' drop the zeros of the second.
        ''' </summary>
        Private logradouroField As String
        
        Private numeroField As String
        
        Private complementoField As String
        
        Private bairroField As String
        
        Private cidadeField As String
        
        Private estadoField As String
        
        ''' <summary>
        ''' Kept as text so leading zeros are preserved, e.g. "01234567" keeps its first digit,
        ''' which an Integer would lose.
        ''' </summary>
        Private cEPField As String
        
        ''' <summary>
        ''' Nested object reference that stays Nothing when the element is absent. A Nothing value
        ''' is left out on writing, so check it before reading Latitude or Longitude.
        ''' </summary>
        Private geoLocalizacaoField As GeoLocalizacao1
        
        ''' <summary>
        ''' A Date, unlike most date members in this file, so it is parsed as xs:dateTime. Text that
        ''' isn't a valid dateTime fails the whole read, and an absent element leaves Date.MinValue.
        ''' </summary>
        Private dataAtualizacaoField As Date
        
        ''' <summary>
        ''' Value type with no Specified companion member, so it is always written. When the element
        ''' is missing it keeps 0, which means a reply with no code and a reply with code 0 look the
        ''' same to callers.
        ''' </summary>
        Private codigoIBGEField As Integer
        
        ''' <summary>
        ''' Each property here only gets or sets its backing field, with no checks, so Nothing or
        ''' any text is accepted and goes straight into the XML. DebuggerStepThrough on the class
        ''' makes the debugger step over these accessors.
        ''' </summary>
        Public Property Tipo() As TiposEnderecos1
            Get
                Return Me.tipoField
            End Get
            Set
                Me.tipoField = value
            End Set
        End Property
        
        Public Property Logradouro() As String
            Get
                Return Me.logradouroField
            End Get
            Set
                Me.logradouroField = value
            End Set
        End Property
        
        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
            End Set
        End Property
        
        Public Property Complemento() As String
            Get
                Return Me.complementoField
            End Get
            Set
                Me.complementoField = value
            End Set
        End Property
        
        Public Property Bairro() As String
            Get
                Return Me.bairroField
            End Get
            Set
                Me.bairroField = value
            End Set
        End Property
        
        Public Property Cidade() As String
            Get
                Return Me.cidadeField
            End Get
            Set
                Me.cidadeField = value
            End Set
        End Property
        
        Public Property Estado() As String
            Get
                Return Me.estadoField
            End Get
            Set
                Me.estadoField = value
            End Set
        End Property
        
        Public Property CEP() As String
            Get
                Return Me.cEPField
            End Get
            Set
                Me.cEPField = value
            End Set
        End Property
        
        Public Property GeoLocalizacao() As GeoLocalizacao1
            Get
                Return Me.geoLocalizacaoField
            End Get
            Set
                Me.geoLocalizacaoField = value
            End Set
        End Property
        
        Public Property DataAtualizacao() As Date
            Get
                Return Me.dataAtualizacaoField
            End Get
            Set
                Me.dataAtualizacaoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With Option Strict Off, a caller may assign a String or a Long here. The conversion runs
        ''' at run time and throws if the text isn't numeric or the number exceeds Integer range,
        ''' e.g. 3000000000.
        ''' </summary>
        Public Property CodigoIBGE() As Integer
            Get
                Return Me.codigoIBGEField
            End Get
            Set
                Me.codigoIBGEField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Code-and-description pair in the urn namespace, with TypeName "CNAE" matching the XML type
    ''' name of the SOAWebServices CNAE class. Because this class is named CNAE1, its code property
    ''' keeps the plain name CNAE and needs no element-name attribute. The SOAWebServices class
    ''' instead names its property CNAE1 and maps it back with XmlElement.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="CNAE", [Namespace]:="urn:PessoaJuridicaNFeEstendida")>  _
    Public Class CNAE1
        Inherits Serialization1
        
        ''' <summary>
        ''' Both values are free text, and nothing ties CNAEDescricao to the code beside it or
        ''' checks the code's format.
        ''' </summary>
        Private cNAEField As String
        
        Private cNAEDescricaoField As String
        
        Public Property CNAE() As String
            Get
                Return Me.cNAEField
            End Get
            Set
                Me.cNAEField = value
            End Set
        End Property
        
        Public Property CNAEDescricao() As String
            Get
                Return Me.cNAEDescricaoField
            End Get
            Set
                Me.cNAEDescricaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Top-level reply in the urn namespace; with no TypeName override, its XML type name equals
    ''' the class name. It combines scalar text fields, arrays of CNAE1 and Endereco1, an optional
    ''' PDF payload, and the Mensagem, Status and Transacao trio that the SOAWebServices replies
    ''' also carry. Here, though, Transacao is the suffixed Transacao1 type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:PessoaJuridicaNFeEstendida")>  _
    Public Class PessoaJuridicaNFeEstendida
        Inherits Serialization1
        
        Private documentoField As String
        
        Private razaoSocialField As String
        
        Private nomeFantasiaField As String
        
        ''' <summary>
        ''' Every date-like member of this class is a String. The serializer passes the text through
        ''' unparsed, so callers must parse it themselves and decide what a missing value means.
        ''' </summary>
        Private dataFundacaoField As String
        
        Private codigoAtividadeEconomicaField As String
        
        Private codigoAtividadeEconomicaDescricaoField As String
        
        ''' <summary>
        ''' Code and description arrive as two separate strings, and nothing here keeps them
        ''' consistent with each other.
        ''' </summary>
        Private codigoNaturezaJuridicaField As String
        
        Private codigoNaturezaJuridicaDescricaoField As String
        
        Private situacaoRFBField As String
        
        Private dataSituacaoRFBField As String
        
        Private dataConsultaRFBField As String
        
        Private motivoSituacaoRFBField As String
        
        Private motivoEspecialSituacaoRFBField As String
        
        Private dataMotivoEspecialSituacaoRFBField As String
        
        ''' <summary>
        ''' An array is written as a wrapper element named after its property. A Nothing array omits
        ''' the wrapper, while a zero-length array writes an empty one, and reading gives back the
        ''' same difference. Code that loops over CNAES or Enderecos should therefore test for
        ''' Nothing first.
        ''' </summary>
        Private cNAESField() As CNAE1
        
        Private enderecosField() As Endereco1
        
        Private cartaoField As String
        
        ''' <summary>
        ''' Holds decoded bytes, not base64 text. A reply without the element leaves it Nothing, so
        ''' check before writing it to a file or stream.
        ''' </summary>
        Private pDFField() As Byte
        
        Private mensagemField As String
        
        ''' <summary>
        ''' Boolean flag that is always written and left False when the element is absent, so a
        ''' missing flag reads the same as an explicit false.
        ''' </summary>
        Private statusField As Boolean
        
        ''' <summary>
        ''' Typed as Transacao1, not the SOAWebServices Transacao declared below. They are distinct
        ''' .NET types, so a value of one can't be assigned to a property of the other.
        ''' </summary>
        Private transacaoField As Transacao1
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property RazaoSocial() As String
            Get
                Return Me.razaoSocialField
            End Get
            Set
                Me.razaoSocialField = value
            End Set
        End Property
        
        Public Property NomeFantasia() As String
            Get
                Return Me.nomeFantasiaField
            End Get
            Set
                Me.nomeFantasiaField = value
            End Set
        End Property
        
        Public Property DataFundacao() As String
            Get
                Return Me.dataFundacaoField
            End Get
            Set
                Me.dataFundacaoField = value
            End Set
        End Property
        
        Public Property CodigoAtividadeEconomica() As String
            Get
                Return Me.codigoAtividadeEconomicaField
            End Get
            Set
                Me.codigoAtividadeEconomicaField = value
            End Set
        End Property
        
        Public Property CodigoAtividadeEconomicaDescricao() As String
            Get
                Return Me.codigoAtividadeEconomicaDescricaoField
            End Get
            Set
                Me.codigoAtividadeEconomicaDescricaoField = value
            End Set
        End Property
        
        Public Property CodigoNaturezaJuridica() As String
            Get
                Return Me.codigoNaturezaJuridicaField
            End Get
            Set
                Me.codigoNaturezaJuridicaField = value
            End Set
        End Property
        
        Public Property CodigoNaturezaJuridicaDescricao() As String
            Get
                Return Me.codigoNaturezaJuridicaDescricaoField
            End Get
            Set
                Me.codigoNaturezaJuridicaDescricaoField = value
            End Set
        End Property
        
        Public Property SituacaoRFB() As String
            Get
                Return Me.situacaoRFBField
            End Get
            Set
                Me.situacaoRFBField = value
            End Set
        End Property
        
        Public Property DataSituacaoRFB() As String
            Get
                Return Me.dataSituacaoRFBField
            End Get
            Set
                Me.dataSituacaoRFBField = value
            End Set
        End Property
        
        Public Property DataConsultaRFB() As String
            Get
                Return Me.dataConsultaRFBField
            End Get
            Set
                Me.dataConsultaRFBField = value
            End Set
        End Property
        
        Public Property MotivoSituacaoRFB() As String
            Get
                Return Me.motivoSituacaoRFBField
            End Get
            Set
                Me.motivoSituacaoRFBField = value
            End Set
        End Property
        
        Public Property MotivoEspecialSituacaoRFB() As String
            Get
                Return Me.motivoEspecialSituacaoRFBField
            End Get
            Set
                Me.motivoEspecialSituacaoRFBField = value
            End Set
        End Property
        
        Public Property DataMotivoEspecialSituacaoRFB() As String
            Get
                Return Me.dataMotivoEspecialSituacaoRFBField
            End Get
            Set
                Me.dataMotivoEspecialSituacaoRFBField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The getter hands back the stored array itself, so changing an element through it changes
        ''' this object. The setter stores the given reference without copying.
        ''' </summary>
        Public Property CNAES() As CNAE1()
            Get
                Return Me.cNAESField
            End Get
            Set
                Me.cNAESField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Items are Endereco1, the urn address type; a SOAWebServices Endereco can't be placed in
        ''' this array.
        ''' </summary>
        Public Property Enderecos() As Endereco1()
            Get
                Return Me.enderecosField
            End Get
            Set
                Me.enderecosField = value
            End Set
        End Property
        
        Public Property Cartao() As String
            Get
                Return Me.cartaoField
            End Get
            Set
                Me.cartaoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType base64Binary makes the serializer write the bytes as base64 text and decode
        ''' them on reading. The text grows by about a third, e.g. 3000 bytes become 4000
        ''' characters.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property PDF() As Byte()
            Get
                Return Me.pDFField
            End Get
            Set
                Me.pDFField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Free-text message that travels beside Status. No code here links the two, so callers
        ''' read both.
        ''' </summary>
        Public Property Mensagem() As String
            Get
                Return Me.mensagemField
            End Get
            Set
                Me.mensagemField = value
            End Set
        End Property
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing when the reply carries no Transacao element; test before reading its members.
        ''' </summary>
        Public Property Transacao() As Transacao1
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Document-and-name pair in the SOAWebServices namespace. It does not inherit Serialization
    ''' and is not in that base's XmlInclude list. It therefore appears only where it is declared by
    ''' its own type, as in the Participacoes array of PessoaFisicaEstendida.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Participacao
        
        Private documentoField As String
        
        Private nomeField As String
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Status record nested in each SOAWebServices reply class below. It has no base class, so it
    ''' is serialized only as a member declared as Transacao. Status is always written and defaults
    ''' to False, while CodigoStatus and CodigoStatusDescricao are free text that stay Nothing when
    ''' absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Transacao
        
        Private statusField As Boolean
        
        Private codigoStatusField As String
        
        Private codigoStatusDescricaoField As String
        
        ''' <summary>
        ''' Separate from the Status flag of the enclosing reply; the two are read from different
        ''' elements and nothing here makes them agree.
        ''' </summary>
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as text, so a code such as "007" keeps its leading zeros and is compared as a
        ''' string, not a number.
        ''' </summary>
        Public Property CodigoStatus() As String
            Get
                Return Me.codigoStatusField
            End Get
            Set
                Me.codigoStatusField = value
            End Set
        End Property
        
        Public Property CodigoStatusDescricao() As String
            Get
                Return Me.codigoStatusDescricaoField
            End Get
            Set
                Me.codigoStatusDescricaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Record in the SOAWebServices namespace with no base class, so the Serialization XmlInclude
    ''' list doesn't cover it. Its Participacao member is a String that shares its name with the
    ''' Participacao class but has no link to it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Socio
        
        ''' <summary>
        ''' Enum-typed, so the value is read and written as the text of a TipoSocio member, and
        ''' unmatched text makes deserialization throw.
        ''' </summary>
        Private pessoaField As TipoSocio
        
        Private documentoField As String
        
        Private nomeField As String
        
        ''' <summary>
        ''' Text exactly as sent, with whatever separators or symbols the source used; convert it
        ''' explicitly before any arithmetic.
        ''' </summary>
        Private participacaoField As String
        
        Private cargoField As String
        
        ''' <summary>
        ''' A String rather than a Date, so no dateTime parsing happens and any text is accepted.
        ''' </summary>
        Private dataEntradaField As String
        
        ''' <summary>
        ''' These two members are independent strings, and either may be Nothing whether or not the
        ''' other is set.
        ''' </summary>
        Private nomeRepresentanteLegalField As String
        
        Private cargoRepresentanteLegalField As String
        
        Private paisOrigemField As String
        
        Public Property Pessoa() As TipoSocio
            Get
                Return Me.pessoaField
            End Get
            Set
                Me.pessoaField = value
            End Set
        End Property
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
            End Set
        End Property
        
        Public Property Participacao() As String
            Get
                Return Me.participacaoField
            End Get
            Set
                Me.participacaoField = value
            End Set
        End Property
        
        Public Property Cargo() As String
            Get
                Return Me.cargoField
            End Get
            Set
                Me.cargoField = value
            End Set
        End Property
        
        Public Property DataEntrada() As String
            Get
                Return Me.dataEntradaField
            End Get
            Set
                Me.dataEntradaField = value
            End Set
        End Property
        
        Public Property NomeRepresentanteLegal() As String
            Get
                Return Me.nomeRepresentanteLegalField
            End Get
            Set
                Me.nomeRepresentanteLegalField = value
            End Set
        End Property
        
        Public Property CargoRepresentanteLegal() As String
            Get
                Return Me.cargoRepresentanteLegalField
            End Get
            Set
                Me.cargoRepresentanteLegalField = value
            End Set
        End Property
        
        Public Property PaisOrigem() As String
            Get
                Return Me.paisOrigemField
            End Get
            Set
                Me.paisOrigemField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Standalone SOAWebServices record with its own Status flag but no Mensagem or Transacao. It
    ''' doesn't inherit Serialization, so it is read and written only where declared by its own
    ''' type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class InformacoesSintegra
        
        ''' <summary>
        ''' Kept as text so leading zeros and punctuation in the value are preserved.
        ''' </summary>
        Private inscricaoEstadualField As String
        
        Private situacaoCadastralField As String
        
        Private regimeApuracaoField As String
        
        ''' <summary>
        ''' Both dates in this class are strings that pass through unparsed, so nothing checks their
        ''' format or order.
        ''' </summary>
        Private dataSituacaoCadastralField As String
        
        Private dataConsultaSintegraField As String
        
        ''' <summary>
        ''' Defaults to False when the element is absent, which reads the same as an explicit false.
        ''' </summary>
        Private statusField As Boolean
        
        Public Property InscricaoEstadual() As String
            Get
                Return Me.inscricaoEstadualField
            End Get
            Set
                Me.inscricaoEstadualField = value
            End Set
        End Property
        
        Public Property SituacaoCadastral() As String
            Get
                Return Me.situacaoCadastralField
            End Get
            Set
                Me.situacaoCadastralField = value
            End Set
        End Property
        
        Public Property RegimeApuracao() As String
            Get
                Return Me.regimeApuracaoField
            End Get
            Set
                Me.regimeApuracaoField = value
            End Set
        End Property
        
        Public Property DataSituacaoCadastral() As String
            Get
                Return Me.dataSituacaoCadastralField
            End Get
            Set
                Me.dataSituacaoCadastralField = value
            End Set
        End Property
        
        Public Property DataConsultaSintegra() As String
            Get
                Return Me.dataConsultaSintegraField
            End Get
            Set
                Me.dataConsultaSintegraField = value
            End Set
        End Property
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Empty base class whose only role is the XmlInclude list. When XmlSerializer meets a member,
    ''' array item or parameter declared as Serialization, it can read or write any listed subclass,
    ''' marking the real type with xsi:type. A subclass left off the list raises
    ''' InvalidOperationException at serialization time if it appears in such a slot, so any new
    ''' subclass that may travel that way has to be added here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaFisicaSimplificada)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaFisicaEstendida)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaFisicaEstendidaLocalizador)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoasFisicaEstendidaLocalizador)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaJuridicaSimplificada)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Email)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Telefone)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GeoLocalizacao)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Endereco)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CNAE)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Agendamento)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EventoFuturos)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PeriodoSINAC)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PeriodoSIMEI)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaJuridicaSimplesNacional)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaJuridicaEstendida)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Serialization
    End Class
    
    ''' <summary>
    ''' Short reply with a document, a name and the Mensagem, Status and Transacao trio. It has the
    ''' same members as PessoaJuridicaSimplificada, but the two are distinct XML types, so a
    ''' Serialization-typed slot writes a different xsi:type for each and neither class can stand in
    ''' for the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoaFisicaSimplificada
        Inherits Serialization
        
        Private documentoField As String
        
        Private nomeField As String
        
        Private mensagemField As String
        
        Private statusField As Boolean
        
        ''' <summary>
        ''' Nothing when the reply has no Transacao element; check before reading its Status or
        ''' codes.
        ''' </summary>
        Private transacaoField As Transacao
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
            End Set
        End Property
        
        Public Property Mensagem() As String
            Get
                Return Me.mensagemField
            End Get
            Set
                Me.mensagemField = value
            End Set
        End Property
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property Transacao() As Transacao
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The largest SOAWebServices reply: scalar text fields, four arrays of nested records and the
    ''' Mensagem, Status and Transacao trio. Endereco, Telefone and Email inherit Serialization
    ''' while Participacao does not. All four arrays are declared by exact item type, though, so
    ''' items are written without xsi:type and XmlInclude plays no part here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoaFisicaEstendida
        Inherits Serialization
        
        Private documentoField As String
        
        Private nomeField As String
        
        Private nomeMaeField As String
        
        ''' <summary>
        ''' DataNascimento stays a String and is never parsed, while DataConsultaRFB below is a Date
        ''' and is parsed as xs:dateTime, so only the latter is checked during deserialization.
        ''' </summary>
        Private dataNascimentoField As String
        
        Private escolaridadeField As String
        
        Private sexoField As String
        
        Private situacaoRFBField As String
        
        Private protocoloRFBField As String
        
        ''' <summary>
        ''' Stored exactly as received; nothing here recomputes it or checks it against Documento.
        ''' </summary>
        Private digitoVerificadorField As String
        
        ''' <summary>
        ''' Date-typed: parsed as xs:dateTime on reading, and left at Date.MinValue when the element
        ''' is missing, which is also what is written back out if nothing sets it.
        ''' </summary>
        Private dataConsultaRFBField As Date
        
        ''' <summary>
        ''' Each of the four arrays is independent. Nothing pairs Telefones with Enderecos by index,
        ''' and any of them may be Nothing when the reply omits it.
        ''' </summary>
        Private enderecosField() As Endereco
        
        Private telefonesField() As Telefone
        
        Private emailsField() As Email
        
        Private participacoesField() As Participacao
        
        Private atividadeProfissionalField As String
        
        ''' <summary>
        ''' Text as sent by the source, with no normalization of separators or currency marks; parse
        ''' it explicitly before comparing or adding values.
        ''' </summary>
        Private rendaPresumidaField As String
        
        Private cargoField As String
        
        Private mensagemField As String
        
        Private statusField As Boolean
        
        Private transacaoField As Transacao
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
            End Set
        End Property
        
        Public Property NomeMae() As String
            Get
                Return Me.nomeMaeField
            End Get
            Set
                Me.nomeMaeField = value
            End Set
        End Property
        
        Public Property DataNascimento() As String
            Get
                Return Me.dataNascimentoField
            End Get
            Set
                Me.dataNascimentoField = value
            End Set
        End Property
        
        Public Property Escolaridade() As String
            Get
                Return Me.escolaridadeField
            End Get
            Set
                Me.escolaridadeField = value
            End Set
        End Property
        
        Public Property Sexo() As String
            Get
                Return Me.sexoField
            End Get
            Set
                Me.sexoField = value
            End Set
        End Property
        
        Public Property SituacaoRFB() As String
            Get
                Return Me.situacaoRFBField
            End Get
            Set
                Me.situacaoRFBField = value
            End Set
        End Property
        
        Public Property ProtocoloRFB() As String
            Get
                Return Me.protocoloRFBField
            End Get
            Set
                Me.protocoloRFBField = value
            End Set
        End Property
        
        Public Property DigitoVerificador() As String
            Get
                Return Me.digitoVerificadorField
            End Get
            Set
                Me.digitoVerificadorField = value
            End Set
        End Property
        
        Public Property DataConsultaRFB() As Date
            Get
                Return Me.dataConsultaRFBField
            End Get
            Set
                Me.dataConsultaRFBField = value
            End Set
        End Property
        
        Public Property Enderecos() As Endereco()
            Get
                Return Me.enderecosField
            End Get
            Set
                Me.enderecosField = value
            End Set
        End Property
        
        Public Property Telefones() As Telefone()
            Get
                Return Me.telefonesField
            End Get
            Set
                Me.telefonesField = value
            End Set
        End Property
        
        Public Property Emails() As Email()
            Get
                Return Me.emailsField
            End Get
            Set
                Me.emailsField = value
            End Set
        End Property
        
        Public Property Participacoes() As Participacao()
            Get
                Return Me.participacoesField
            End Get
            Set
                Me.participacoesField = value
            End Set
        End Property
        
        Public Property AtividadeProfissional() As String
            Get
                Return Me.atividadeProfissionalField
            End Get
            Set
                Me.atividadeProfissionalField = value
            End Set
        End Property
        
        Public Property RendaPresumida() As String
            Get
                Return Me.rendaPresumidaField
            End Get
            Set
                Me.rendaPresumidaField = value
            End Set
        End Property
        
        Public Property Cargo() As String
            Get
                Return Me.cargoField
            End Get
            Set
                Me.cargoField = value
            End Set
        End Property
        
        Public Property Mensagem() As String
            Get
                Return Me.mensagemField
            End Get
            Set
                Me.mensagemField = value
            End Set
        End Property
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property Transacao() As Transacao
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' SOAWebServices address, field for field the same as Endereco1 but typed against
    ''' TiposEnderecos and GeoLocalizacao. It inherits Serialization and is in that base's
    ''' XmlInclude list, so it can travel through a Serialization-typed slot, while Endereco1
    ''' derives from Serialization1 and is not covered by that list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Endereco
        Inherits Serialization
        
        ''' <summary>
        ''' Read and written as the text of a TiposEnderecos member, and unmatched text makes
        ''' deserialization throw, just as in Endereco1.
        ''' </summary>
        Private tipoField As TiposEnderecos
        
        Private logradouroField As String
        
        Private numeroField As String
        
        Private complementoField As String
        
        Private bairroField As String
        
        Private cidadeField As String
        
        Private estadoField As String
        
        Private cEPField As String
        
        Private geoLocalizacaoField As GeoLocalizacao
        
        Private dataAtualizacaoField As Date
        
        ''' <summary>
        ''' Integer with no Specified member, so absent means 0. Under Option Strict Off, assigning
        ''' the string "42" stores 42, while "4x" throws InvalidCastException at run time.
        ''' </summary>
        Private codigoIBGEField As Integer
        
        Public Property Tipo() As TiposEnderecos
            Get
                Return Me.tipoField
            End Get
            Set
                Me.tipoField = value
            End Set
        End Property
        
        Public Property Logradouro() As String
            Get
                Return Me.logradouroField
            End Get
            Set
                Me.logradouroField = value
            End Set
        End Property
        
        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
            End Set
        End Property
        
        Public Property Complemento() As String
            Get
                Return Me.complementoField
            End Get
            Set
                Me.complementoField = value
            End Set
        End Property
        
        Public Property Bairro() As String
            Get
                Return Me.bairroField
            End Get
            Set
                Me.bairroField = value
            End Set
        End Property
        
        Public Property Cidade() As String
            Get
                Return Me.cidadeField
            End Get
            Set
                Me.cidadeField = value
            End Set
        End Property
        
        Public Property Estado() As String
            Get
                Return Me.estadoField
            End Get
            Set
                Me.estadoField = value
            End Set
        End Property
        
        Public Property CEP() As String
            Get
                Return Me.cEPField
            End Get
            Set
                Me.cEPField = value
            End Set
        End Property
        
        Public Property GeoLocalizacao() As GeoLocalizacao
            Get
                Return Me.geoLocalizacaoField
            End Get
            Set
                Me.geoLocalizacaoField = value
            End Set
        End Property
        
        Public Property DataAtualizacao() As Date
            Get
                Return Me.dataAtualizacaoField
            End Get
            Set
                Me.dataAtualizacaoField = value
            End Set
        End Property
        
        Public Property CodigoIBGE() As Integer
            Get
                Return Me.codigoIBGEField
            End Get
            Set
                Me.codigoIBGEField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Coordinate pair stored as Decimal, which maps to xs:decimal. Text like "-12.5" round-trips
    ''' exactly as -12.5 with no binary rounding, unlike Double. Both members default to 0 when
    ''' absent, so a missing point reads as 0,0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class GeoLocalizacao
        Inherits Serialization
        
        Private latitudeField As Decimal
        
        Private longitudeField As Decimal
        
        Public Property Latitude() As Decimal
            Get
                Return Me.latitudeField
            End Get
            Set
                Me.latitudeField = value
            End Set
        End Property
        
        Public Property Longitude() As Decimal
            Get
                Return Me.longitudeField
            End Get
            Set
                Me.longitudeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Entry with an enum kind, text number and extension, and a parsed update Date. Numero and
    ''' Ramal are strings, so leading zeros and separators survive, and DataAtualizacao falls back
    ''' to Date.MinValue when missing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Telefone
        Inherits Serialization
        
        ''' <summary>
        ''' Read by TiposTelefones member text; unmatched text makes the whole read throw.
        ''' </summary>
        Private tipoTelefoneField As TiposTelefones
        
        Private numeroField As String
        
        Private ramalField As String
        
        Private dataAtualizacaoField As Date
        
        Public Property TipoTelefone() As TiposTelefones
            Get
                Return Me.tipoTelefoneField
            End Get
            Set
                Me.tipoTelefoneField = value
            End Set
        End Property
        
        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set
                Me.numeroField = value
            End Set
        End Property
        
        Public Property Ramal() As String
            Get
                Return Me.ramalField
            End Get
            Set
                Me.ramalField = value
            End Set
        End Property
        
        Public Property DataAtualizacao() As Date
            Get
                Return Me.dataAtualizacaoField
            End Get
            Set
                Me.dataAtualizacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Single-value wrapper that inherits Serialization and so can appear through the base's
    ''' XmlInclude list.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Email
        Inherits Serialization
        
        Private email1Field As String
        
        ''' <summary>
        ''' The property is named Email1 in .NET, and this attribute maps it back so the child
        ''' element is written and read as Email. Without it, the element would become Email1 and
        ''' incoming Email elements would no longer fill the property.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Email")>  _
        Public Property Email1() As String
            Get
                Return Me.email1Field
            End Get
            Set
                Me.email1Field = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One match in a locator result. It flattens the address into plain strings and carries a
    ''' Transacao but no Mensagem or Status.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoaFisicaEstendidaLocalizador
        Inherits Serialization
        
        Private documentoField As String
        
        Private nomeField As String
        
        Private enderecoField As String
        
        Private complementoField As String
        
        Private cEPField As String
        
        Private bairroField As String
        
        Private cidadeField As String
        
        Private estadoField As String
        
        Private transacaoField As Transacao
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A single line of text here, not the structured Endereco class, so there is no separate
        ''' Numero, Tipo or GeoLocalizacao to read.
        ''' </summary>
        Public Property Endereco() As String
            Get
                Return Me.enderecoField
            End Get
            Set
                Me.enderecoField = value
            End Set
        End Property
        
        Public Property Complemento() As String
            Get
                Return Me.complementoField
            End Get
            Set
                Me.complementoField = value
            End Set
        End Property
        
        Public Property CEP() As String
            Get
                Return Me.cEPField
            End Get
            Set
                Me.cEPField = value
            End Set
        End Property
        
        Public Property Bairro() As String
            Get
                Return Me.bairroField
            End Get
            Set
                Me.bairroField = value
            End Set
        End Property
        
        Public Property Cidade() As String
            Get
                Return Me.cidadeField
            End Get
            Set
                Me.cidadeField = value
            End Set
        End Property
        
        Public Property Estado() As String
            Get
                Return Me.estadoField
            End Get
            Set
                Me.estadoField = value
            End Set
        End Property
        
        Public Property Transacao() As Transacao
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' List reply wrapping many PessoaFisicaEstendidaLocalizador items. TotalOcorrencias is a
    ''' separate Integer, not computed from the array, so it can differ from the array's Length,
    ''' e.g. a total of 50 with 10 items returned. It reads 0 when the element is absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoasFisicaEstendidaLocalizador
        Inherits Serialization
        
        ''' <summary>
        ''' Items are declared by their exact type, so each is written without xsi:type. A Nothing
        ''' array omits the wrapper element, and an empty one writes it with no children.
        ''' </summary>
        Private pessoasFisicaLocalizadorField() As PessoaFisicaEstendidaLocalizador
        
        Private totalOcorrenciasField As Integer
        
        Private mensagemField As String
        
        Private statusField As Boolean
        
        Private transacaoField As Transacao
        
        Public Property PessoasFisicaLocalizador() As PessoaFisicaEstendidaLocalizador()
            Get
                Return Me.pessoasFisicaLocalizadorField
            End Get
            Set
                Me.pessoasFisicaLocalizadorField = value
            End Set
        End Property
        
        Public Property TotalOcorrencias() As Integer
            Get
                Return Me.totalOcorrenciasField
            End Get
            Set
                Me.totalOcorrenciasField = value
            End Set
        End Property
        
        Public Property Mensagem() As String
            Get
                Return Me.mensagemField
            End Get
            Set
                Me.mensagemField = value
            End Set
        End Property
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property Transacao() As Transacao
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply with a document, a name and the Mensagem, Status and Transacao trio. Status reads
    ''' False both when the reply says so and when the element is missing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PessoaJuridicaSimplificada
        Inherits Serialization
        
        Private documentoField As String
        
        Private nomeField As String
        
        Private mensagemField As String
        
        Private statusField As Boolean
        
        Private transacaoField As Transacao
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property Nome() As String
            Get
                Return Me.nomeField
            End Get
            Set
                Me.nomeField = value
            End Set
        End Property
        
        Public Property Mensagem() As String
            Get
                Return Me.mensagemField
            End Get
            Set
                Me.mensagemField = value
            End Set
        End Property
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property Transacao() As Transacao
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' SOAWebServices counterpart of CNAE1. Apart from the namespace, the XML looks the same as the
    ''' urn version. The property name CNAE1 here coincides with the urn class name CNAE1 but has no
    ''' link to it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class CNAE
        Inherits Serialization
        
        Private cNAE1Field As String
        
        Private cNAEDescricaoField As String
        
        ''' <summary>
        ''' Maps the .NET property CNAE1 back to the element name CNAE; removing the attribute would
        ''' rename the element and stop incoming CNAE values from being read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("CNAE")>  _
        Public Property CNAE1() As String
            Get
                Return Me.cNAE1Field
            End Get
            Set
                Me.cNAE1Field = value
            End Set
        End Property
        
        Public Property CNAEDescricao() As String
            Get
                Return Me.cNAEDescricaoField
            End Get
            Set
                Me.cNAEDescricaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' DataHoraAgendamento is a Date parsed as xs:dateTime, so its time part is kept, and an absent
    ''' element leaves Date.MinValue. Situacao is free text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Agendamento
        Inherits Serialization
        
        Private dataHoraAgendamentoField As Date
        
        Private situacaoField As String
        
        Public Property DataHoraAgendamento() As Date
            Get
                Return Me.dataHoraAgendamentoField
            End Get
            Set
                Me.dataHoraAgendamentoField = value
            End Set
        End Property
        
        Public Property Situacao() As String
            Get
                Return Me.situacaoField
            End Get
            Set
                Me.situacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds one free-text description and nothing else, so any structure inside Descricao has to
    ''' be parsed by the caller.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class EventoFuturos
        Inherits Serialization
        
        Private descricaoField As String
        
        Public Property Descricao() As String
            Get
                Return Me.descricaoField
            End Get
            Set
                Me.descricaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Inicio and Fim are strings, so no ordering is checked: Fim may precede Inicio or be missing,
    ''' and callers must parse both before comparing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PeriodoSINAC
        Inherits Serialization
        
        Private inicioField As String
        
        Private fimField As String
        
        Public Property Inicio() As String
            Get
                Return Me.inicioField
            End Get
            Set
                Me.inicioField = value
            End Set
        End Property
        
        Public Property Fim() As String
            Get
                Return Me.fimField
            End Get
            Set
                Me.fimField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as PeriodoSINAC but a separate XML type. The serializer tells them apart by
    ''' xsi:type or by declared type, and a value of one can't be assigned where the other is
    ''' expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class PeriodoSIMEI
        Inherits Serialization
        
        Private inicioField As String
        
        Private fimField As String
        
        Public Property Inicio() As String
            Get
                Return Me.inicioField
            End Get
            Set
                Me.inicioField = value
            End Set
        End Property
        
        Public Property Fim() As String
            Get
                Return Me.fimField
            End Get
            Set
                Me.fimField = value
            End Set
        End Property
    End Class
    
End Namespace
