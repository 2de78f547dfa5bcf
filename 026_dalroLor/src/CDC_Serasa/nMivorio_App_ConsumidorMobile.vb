' Defines data classes that XmlSerializer maps to and from the XML replies of several lookups,
' with one XML namespace per lookup: urn:SinteseCadastral, urn:PessoaFisicaNFe,
' urn:PessoaJuridicaSimplesNacional, urn:PessoaJuridicaNFe and urn:PessoaJuridicaNFeEstendida.
' Each namespace has an empty base class whose XmlInclude entries name its derived types, plus its
' own Transacao-typed status class. The numeric suffixes on CLR names such as Transacao1 to
' Transacao5 let several classes share one XML type name across namespaces. Reply classes carry
' the looked-up fields plus Mensagem, Status and a Transacao object, and they nest arrays and
' child objects as XML elements. Every accessor just reads or writes a backing field, so all
' parsing and formatting is left to the serializer.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace CDC_Serasa
    
    ''' <summary>
    ''' Status block for urn:SinteseCadastral. TypeName keeps the XML name "Transacao" while the CLR
    ''' name carries a suffix, because five classes here map to an XML type called Transacao, each
    ''' in its own namespace, and they cannot share one VB name. It does not inherit Serialization5,
    ''' so it is reached only through the typed SinteseCadastral.Transacao property.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Transacao", [Namespace]:="urn:SinteseCadastral")>  _
    Public Class Transacao5
        
        ''' <summary>
        ''' XmlSerializer always writes a Boolean, even one that was never set, and leaves it False
        ''' when the element is missing on read. So False here covers both an explicit false reply
        ''' and an absent Status element.
        ''' </summary>
        Private statusField As Boolean
        
        ''' <summary>
        ''' Held as text, so a code such as "007" keeps its leading zeros and non-numeric codes
        ''' deserialize without error; compare it as a string, not as a number.
        ''' </summary>
        Private codigoStatusField As String
        
        Private codigoStatusDescricaoField As String
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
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
    ''' Empty base that exists for its XmlInclude: a serializer created for Serialization5 can then
    ''' write a SinteseCadastral instance with an xsi:type marker and read it back as that subclass.
    ''' A new subclass of this base needs its own XmlInclude here, or serializing it through the
    ''' base type throws InvalidOperationException. SerializableAttribute matters only to runtime
    ''' serializers such as BinaryFormatter. XmlSerializer ignores it and relies on the public
    ''' parameterless constructor and the public read/write properties.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SinteseCadastral)),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Serialization", [Namespace]:="urn:SinteseCadastral")>  _
    Public Class Serialization5
    End Class
    
    ''' <summary>
    ''' Reply of the urn:SinteseCadastral lookup. The inherited Serialization5 adds no members, so
    ''' the XML carries exactly the seven elements declared below, each named after its property.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:SinteseCadastral")>  _
    Public Class SinteseCadastral
        Inherits Serialization5
        
        Private documentoField As String
        
        Private nomeField As String
        
        Private nomeMaeField As String
        
        ''' <summary>
        ''' Kept as a String, so the serializer accepts any text, including an empty element or a
        ''' non-ISO date. Any date arithmetic needs an explicit parse with the format the service
        ''' uses.
        ''' </summary>
        Private dataNascimentoField As String
        
        Private mensagemField As String
        
        ''' <summary>
        ''' Result-level flag, separate from Transacao.Status. Nothing in this class keeps the two
        ''' in step, so code that checks success must choose which one it reads.
        ''' </summary>
        Private statusField As Boolean
        
        ''' <summary>
        ''' Nothing until it is assigned or a Transacao element is read, and a Nothing value writes
        ''' no element. Reading Transacao.Status without a null check throws NullReferenceException
        ''' when the reply omitted the block.
        ''' </summary>
        Private transacaoField As Transacao5
        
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
        
        Public Property Transacao() As Transacao5
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same three members as Transacao5 but bound to urn:PessoaFisicaNFe. The two are unrelated CLR
    ''' types, so a value cannot be assigned across reply classes, and any shared handling needs a
    ''' copy of the three fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Transacao", [Namespace]:="urn:PessoaFisicaNFe")>  _
    Public Class Transacao4
        
        ''' <summary>
        ''' As in every Transacao variant, a reply without this element reads as False, and an unset
        ''' value is still written as false.
        ''' </summary>
        Private statusField As Boolean
        
        Private codigoStatusField As String
        
        Private codigoStatusDescricaoField As String
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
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
    ''' Marker base for urn:PessoaFisicaNFe. Its only XmlInclude names PessoaFisicaNFe, which lets a
    ''' serializer built on this base recognise that reply type by its xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaFisicaNFe)),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Serialization", [Namespace]:="urn:PessoaFisicaNFe")>  _
    Public Class Serialization4
    End Class
    
    ''' <summary>
    ''' Reply of the urn:PessoaFisicaNFe lookup. It mixes a typed Date (DataConsultaRFB) with dates
    ''' held as text (DataNascimento, DataInscricao), so the Date member, unlike the text dates, can
    ''' fail deserialization on badly formatted input.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:PessoaFisicaNFe")>  _
    Public Class PessoaFisicaNFe
        Inherits Serialization4
        
        Private documentoField As String
        
        Private nomeField As String
        
        Private dataNascimentoField As String
        
        Private dataInscricaoField As String
        
        ''' <summary>
        ''' Year kept as text, so a missing element leaves Nothing and an empty element gives ""
        ''' rather than a zero year. No link to MensagemObito is enforced.
        ''' </summary>
        Private anoObitoField As String
        
        Private mensagemObitoField As String
        
        Private codigoSituacaoCadastralField As String
        
        Private situacaoRFBField As String
        
        ''' <summary>
        ''' Unlike the String dates beside it, this is a Date. When never set it holds Date.MinValue
        ''' and is still written, because a value type always serializes. On read, text that is not
        ''' a valid xs:dateTime aborts the whole deserialization with InvalidOperationException.
        ''' </summary>
        Private dataConsultaRFBField As Date
        
        Private protocoloRFBField As String
        
        ''' <summary>
        ''' Stored as received; nothing here computes it from Documento or checks that the two
        ''' agree.
        ''' </summary>
        Private digitoVerificadorField As String
        
        Private mensagemField As String
        
        Private statusField As Boolean
        
        Private transacaoField As Transacao4
        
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
        
        Public Property DataNascimento() As String
            Get
                Return Me.dataNascimentoField
            End Get
            Set
                Me.dataNascimentoField = value
            End Set
        End Property
        
        Public Property DataInscricao() As String
            Get
                Return Me.dataInscricaoField
            End Get
            Set
                Me.dataInscricaoField = value
            End Set
        End Property
        
        Public Property AnoObito() As String
            Get
                Return Me.anoObitoField
            End Get
            Set
                Me.anoObitoField = value
            End Set
        End Property
        
        Public Property MensagemObito() As String
            Get
                Return Me.mensagemObitoField
            End Get
            Set
                Me.mensagemObitoField = value
            End Set
        End Property
        
        Public Property CodigoSituacaoCadastral() As String
            Get
                Return Me.codigoSituacaoCadastralField
            End Get
            Set
                Me.codigoSituacaoCadastralField = value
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
        
        ''' <summary>
        ''' XmlSerializer formats this as xs:dateTime, and the Kind of the assigned Date decides
        ''' whether an offset or a Z suffix is emitted. A Local value and a Utc value for the same
        ''' instant therefore produce different text.
        ''' </summary>
        Public Property DataConsultaRFB() As Date
            Get
                Return Me.dataConsultaRFBField
            End Get
            Set
                Me.dataConsultaRFBField = value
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
        ''' Typed Transacao4, the urn:PessoaFisicaNFe variant, so assigning the Transacao5 taken
        ''' from a SinteseCadastral does not compile.
        ''' </summary>
        Public Property Transacao() As Transacao4
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' urn:PessoaJuridicaSimplesNacional variant of the status block, used in this file only by
    ''' PessoaJuridicaSimplesNacional1.Transacao.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Transacao", [Namespace]:="urn:PessoaJuridicaSimplesNacional")>  _
    Public Class Transacao3
        
        Private statusField As Boolean
        
        Private codigoStatusField As String
        
        Private codigoStatusDescricaoField As String
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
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
    ''' Marker base listing five XmlInclude entries. Each of the five classes named inherits from
    ''' it, so a serializer built on Serialization3 can resolve any of them by xsi:type. Transacao3
    ''' is not in the list because it does not derive from this base.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Agendamento1)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EventoFuturos1)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PeriodoSINAC1)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PeriodoSIMEI1)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaJuridicaSimplesNacional1)),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Serialization", [Namespace]:="urn:PessoaJuridicaSimplesNacional")>  _
    Public Class Serialization3
    End Class
    
    ''' <summary>
    ''' One scheduling entry. TypeName drops the numeric suffix so the XML type stays Agendamento,
    ''' and instances appear as repeated Agendamentos elements under PessoaJuridicaSimplesNacional1.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Agendamento", [Namespace]:="urn:PessoaJuridicaSimplesNacional")>  _
    Public Class Agendamento1
        Inherits Serialization3
        
        ''' <summary>
        ''' Typed Date, so the serializer parses the xs:dateTime text and a malformed value fails
        ''' the whole read. An unset field writes Date.MinValue instead of being left out.
        ''' </summary>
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
    ''' Single future-event entry holding only a description. The XML type name is EventoFuturos,
    ''' while the array property that carries these items is EventosFuturos, so element name and
    ''' type name differ.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="EventoFuturos", [Namespace]:="urn:PessoaJuridicaSimplesNacional")>  _
    Public Class EventoFuturos1
        Inherits Serialization3
        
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
    ''' One SINAC period, with Inicio and Fim as plain text. No date parsing or ordering check
    ''' happens, so a period whose Fim precedes Inicio, or whose Fim is empty, deserializes
    ''' unchanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="PeriodoSINAC", [Namespace]:="urn:PessoaJuridicaSimplesNacional")>  _
    Public Class PeriodoSINAC1
        Inherits Serialization3
        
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
    ''' Same two members as PeriodoSINAC1 but a distinct XML type. Items under PeriodosSIMEI and
    ''' PeriodosSINAC cannot be swapped between the two arrays without copying.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="PeriodoSIMEI", [Namespace]:="urn:PessoaJuridicaSimplesNacional")>  _
    Public Class PeriodoSIMEI1
        Inherits Serialization3
        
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
    ''' Reply of the urn:PessoaJuridicaSimplesNacional lookup, combining scalar text flags and
    ''' option dates with four item arrays. TypeName keeps the XML name without the CLR suffix, and
    ''' DebuggerStepThrough makes the debugger step over its accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="PessoaJuridicaSimplesNacional", [Namespace]:="urn:PessoaJuridicaSimplesNacional")>  _
    Public Class PessoaJuridicaSimplesNacional1
        Inherits Serialization3
        
        Private documentoField As String
        
        ''' <summary>
        ''' String rather than Boolean, so whatever text the service sends for SIMEI is kept
        ''' verbatim and no value is rejected. Tests on it are string comparisons.
        ''' </summary>
        Private sIMEIField As String
        
        Private sINACField As String
        
        ''' <summary>
        ''' Option dates are text like the period bounds, and no relation to the PeriodosSIMEI
        ''' entries is enforced.
        ''' </summary>
        Private dataOpcaoSIMEIField As String
        
        Private dataOpcaoSINACField As String
        
        ''' <summary>
        ''' Arrays are Nothing until assigned or filled by the serializer, and no empty array is
        ''' created here. Code that loops over them should check for Nothing first.
        ''' </summary>
        Private periodosSIMEIField() As PeriodoSIMEI1
        
        Private periodosSINACField() As PeriodoSINAC1
        
        Private eventosFuturosField() As EventoFuturos1
        
        Private agendamentosField() As Agendamento1
        
        Private mensagemField As String
        
        Private statusField As Boolean
        
        Private transacaoField As Transacao3
        
        Public Property Documento() As String
            Get
                Return Me.documentoField
            End Get
            Set
                Me.documentoField = value
            End Set
        End Property
        
        Public Property SIMEI() As String
            Get
                Return Me.sIMEIField
            End Get
            Set
                Me.sIMEIField = value
            End Set
        End Property
        
        Public Property SINAC() As String
            Get
                Return Me.sINACField
            End Get
            Set
                Me.sINACField = value
            End Set
        End Property
        
        Public Property DataOpcaoSIMEI() As String
            Get
                Return Me.dataOpcaoSIMEIField
            End Get
            Set
                Me.dataOpcaoSIMEIField = value
            End Set
        End Property
        
        Public Property DataOpcaoSINAC() As String
            Get
                Return Me.dataOpcaoSINACField
            End Get
            Set
                Me.dataOpcaoSINACField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlElementAttribute makes the array flat. With two periods, the XML holds two sibling
        ''' PeriodosSIMEI elements directly inside the parent, with no wrapper element, and each is
        ''' read into one PeriodoSIMEI1. A Nothing array writes no elements at all.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("PeriodosSIMEI")>  _
        Public Property PeriodosSIMEI() As PeriodoSIMEI1()
            Get
                Return Me.periodosSIMEIField
            End Get
            Set
                Me.periodosSIMEIField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flat like PeriodosSIMEI: each PeriodosSINAC element becomes one PeriodoSINAC1, kept in
        ''' order of appearance.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("PeriodosSINAC")>  _
        Public Property PeriodosSINAC() As PeriodoSINAC1()
            Get
                Return Me.periodosSINACField
            End Get
            Set
                Me.periodosSINACField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The attribute fixes the element name EventosFuturos, so renaming the property alone
        ''' would not change the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("EventosFuturos")>  _
        Public Property EventosFuturos() As EventoFuturos1()
            Get
                Return Me.eventosFuturosField
            End Get
            Set
                Me.eventosFuturosField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Each Agendamentos element carries a Date, so one bad DataHoraAgendamento value fails the
        ''' read of the whole reply, not just that entry.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Agendamentos")>  _
        Public Property Agendamentos() As Agendamento1()
            Get
                Return Me.agendamentosField
            End Get
            Set
                Me.agendamentosField = value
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
        
        ''' <summary>
        ''' Status block for this reply; Nothing when no Transacao element was present.
        ''' </summary>
        Public Property Transacao() As Transacao3
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' urn:PessoaJuridicaNFe status block, used by PessoaJuridicaNFe.Transacao.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Transacao", [Namespace]:="urn:PessoaJuridicaNFe")>  _
    Public Class Transacao2
        
        Private statusField As Boolean
        
        Private codigoStatusField As String
        
        Private codigoStatusDescricaoField As String
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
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
    ''' Administrator entry inside QSA. It does not inherit Serialization2 and has no XmlInclude.
    ''' That works because it is only reached through the exactly typed QSA.Administradores array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:PessoaJuridicaNFe")>  _
    Public Class Administrador
        
        Private pessoaField As TipoAdministrador
        
        Private documentoField As String
        
        Private nomeField As String
        
        Private cargoField As String
        
        Public Property Pessoa() As TipoAdministrador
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
        
        Public Property Cargo() As String
            Get
                Return Me.cargoField
            End Get
            Set
                Me.cargoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Partner entry inside QSA, with TypeName "Socio" in urn:PessoaJuridicaNFe. Like
    ''' Administrador, it stands outside the Serialization2 hierarchy. It holds the partner's own
    ''' identity plus a legal-representative name and role in one flat record.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Socio", [Namespace]:="urn:PessoaJuridicaNFe")>  _
    Public Class Socio1
        
        Private pessoaField As TipoSocio1
        
        Private documentoField As String
        
        Private nomeField As String
        
        ''' <summary>
        ''' Share held as text, so no culture-dependent decimal parsing happens here. Summing shares
        ''' across Socios needs an explicit conversion that copes with the service's number format.
        ''' </summary>
        Private participacaoField As String
        
        Private cargoField As String
        
        Private dataEntradaField As String
        
        Private nomeRepresentanteLegalField As String
        
        Private cargoRepresentanteLegalField As String
        
        Private paisOrigemField As String
        
        Public Property Pessoa() As TipoSocio1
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
    ''' Shareholder and management block of PessoaJuridicaNFe: two flat arrays of records and a
    ''' wrapped array of free-text messages.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:PessoaJuridicaNFe")>  _
    Public Class QSA
        
        Private sociosField() As Socio1
        
        Private administradoresField() As Administrador
        
        ''' <summary>
        ''' Unlike the two arrays above, this one has no XmlElementAttribute, so XmlSerializer wraps
        ''' it in one Mensagens element with a child element per item, named string by default. For
        ''' two messages that gives
        ''' &lt;Mensagens&gt;&lt;string&gt;a&lt;/string&gt;&lt;string&gt;b&lt;/string&gt;&lt;/Mensagens&gt;.
        ''' </summary>
        Private mensagensField() As String
        
        ''' <summary>
        ''' Flat: each Socios element maps to one Socio1, with no enclosing list element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Socios")>  _
        Public Property Socios() As Socio1()
            Get
                Return Me.sociosField
            End Get
            Set
                Me.sociosField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Administradores")>  _
        Public Property Administradores() As Administrador()
            Get
                Return Me.administradoresField
            End Get
            Set
                Me.administradoresField = value
            End Set
        End Property
        
        Public Property Mensagens() As String()
            Get
                Return Me.mensagensField
            End Get
            Set
                Me.mensagensField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Marker base for urn:PessoaJuridicaNFe with four XmlInclude entries, one per class that
    ''' derives from it. QSA, Administrador, Socio1 and Transacao2 are outside this hierarchy.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GeoLocalizacao2)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Endereco2)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CNAE2)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaJuridicaNFe)),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Serialization", [Namespace]:="urn:PessoaJuridicaNFe")>  _
    Public Class Serialization2
    End Class
    
    ''' <summary>
    ''' Coordinate pair attached to an Endereco2 in urn:PessoaJuridicaNFe.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="GeoLocalizacao", [Namespace]:="urn:PessoaJuridicaNFe")>  _
    Public Class GeoLocalizacao2
        Inherits Serialization2
        
        ''' <summary>
        ''' Decimal keeps the text digits exactly, unlike Double. But an unset field is 0 and is
        ''' still written, so a missing position and a real point at 0, 0 look the same after a
        ''' round trip.
        ''' </summary>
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Endereco", [Namespace]:="urn:PessoaJuridicaNFe")>  _
    Public Class Endereco2
        Inherits Serialization2
        
        Private tipoField As TiposEnderecos2
        
        Private logradouroField As String
        
        Private numeroField As String
        
        Private complementoField As String
        
        Private bairroField As String
        
        Private cidadeField As String
        
        Private estadoField As String
        
        ''' <summary>
        ''' Postal code as text, so leading zeros survive and any hyphen the service includes is
        ''' kept as sent.
        ''' </summary>
        Private cEPField As String
        
        ''' <summary>
        ''' Nothing when the reply has no GeoLocalizacao element, and then no element is written
        ''' back; check it before reading Latitude.
        ''' </summary>
        Private geoLocalizacaoField As GeoLocalizacao2
        
        ''' <summary>
        ''' Typed Date and always written, so an unset value serializes as Date.MinValue and
        ''' malformed text fails the read.
        ''' </summary>
        Private dataAtualizacaoField As Date
        
        ''' <summary>
        ''' Integer, so text such as "1234567" parses to a number, but a non-numeric or empty value
        ''' fails deserialization, and an unset code writes 0.
        ''' </summary>
        Private codigoIBGEField As Integer
        
        Public Property Tipo() As TiposEnderecos2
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
        
        Public Property GeoLocalizacao() As GeoLocalizacao2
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
    ''' One activity code with its description. The CLR class is CNAE2, its property is CNAE, and
    ''' the XML type name is also CNAE through TypeName.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="CNAE", [Namespace]:="urn:PessoaJuridicaNFe")>  _
    Public Class CNAE2
        Inherits Serialization2
        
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
    ''' Reply of the urn:PessoaJuridicaNFe lookup: company registration fields as text, flat arrays
    ''' of activity codes and addresses, a nested QSA block, and the Mensagem, Status and Transacao
    ''' trio shared with the other replies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:PessoaJuridicaNFe")>  _
    Public Class PessoaJuridicaNFe
        Inherits Serialization2
        
        ''' <summary>
        ''' Document kept as text, so formatting characters and leading zeros are preserved exactly
        ''' as the service returns them.
        ''' </summary>
        Private documentoField As String
        
        Private razaoSocialField As String
        
        Private nomeFantasiaField As String
        
        Private dataFundacaoField As String
        
        Private matrizFilialField As String
        
        ''' <summary>
        ''' Capital as text, so no decimal parsing or culture issue arises on read; arithmetic needs
        ''' an explicit conversion first.
        ''' </summary>
        Private capitalField As String
        
        Private codigoAtividadeEconomicaField As String
        
        Private codigoAtividadeEconomicaDescricaoField As String
        
        Private codigoNaturezaJuridicaField As String
        
        Private codigoNaturezaJuridicaDescricaoField As String
        
        Private situacaoRFBField As String
        
        Private dataSituacaoRFBField As String
        
        ''' <summary>
        ''' String here, while PessoaFisicaNFe types the same-named member as Date. Code moving
        ''' values between the two replies must parse or format explicitly.
        ''' </summary>
        Private dataConsultaRFBField As String
        
        Private motivoSituacaoRFBField As String
        
        Private motivoEspecialSituacaoRFBField As String
        
        Private dataMotivoEspecialSituacaoRFBField As String
        
        Private cNAESField() As CNAE2
        
        Private enderecosField() As Endereco2
        
        Private emailField As String
        
        Private telefoneField As String
        
        ''' <summary>
        ''' Nothing when the reply has no QSA element, so reaching QSA.Socios needs two null checks:
        ''' one for the block and one for the array.
        ''' </summary>
        Private qSAField As QSA
        
        Private mensagemField As String
        
        Private statusField As Boolean
        
        Private transacaoField As Transacao2
        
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
        
        Public Property MatrizFilial() As String
            Get
                Return Me.matrizFilialField
            End Get
            Set
                Me.matrizFilialField = value
            End Set
        End Property
        
        Public Property Capital() As String
            Get
                Return Me.capitalField
            End Get
            Set
                Me.capitalField = value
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
        ''' Flat: each CNAES element becomes one CNAE2. The element name CNAES is fixed by the
        ''' attribute and differs from the item type name CNAE.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("CNAES")>  _
        Public Property CNAES() As CNAE2()
            Get
                Return Me.cNAESField
            End Get
            Set
                Me.cNAESField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flat list of Endereco2 items, one per Enderecos element, and each may carry its own
        ''' GeoLocalizacao.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Enderecos")>  _
        Public Property Enderecos() As Endereco2()
            Get
                Return Me.enderecosField
            End Get
            Set
                Me.enderecosField = value
            End Set
        End Property
        
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property Telefone() As String
            Get
                Return Me.telefoneField
            End Get
            Set
                Me.telefoneField = value
            End Set
        End Property
        
        Public Property QSA() As QSA
            Get
                Return Me.qSAField
            End Get
            Set
                Me.qSAField = value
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
        
        Public Property Transacao() As Transacao2
            Get
                Return Me.transacaoField
            End Get
            Set
                Me.transacaoField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' urn:PessoaJuridicaNFeEstendida status block. It has the same members as the other four
    ''' Transacao classes and is kept distinct by its XML namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Transacao", [Namespace]:="urn:PessoaJuridicaNFeEstendida")>  _
    Public Class Transacao1
        
        Private statusField As Boolean
        
        Private codigoStatusField As String
        
        Private codigoStatusDescricaoField As String
        
        Public Property Status() As Boolean
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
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
    ''' Marker base for urn:PessoaJuridicaNFeEstendida with four XmlInclude entries, mirroring
    ''' Serialization2 for the extended namespace. Classes with equal XML names stay apart by
    ''' namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GeoLocalizacao1)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Endereco1)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CNAE1)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PessoaJuridicaNFeEstendida)),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Serialization", [Namespace]:="urn:PessoaJuridicaNFeEstendida")>  _
    Public Class Serialization1
    End Class
    
    ''' <summary>
    ''' Same shape as GeoLocalizacao2 but bound to urn:PessoaJuridicaNFeEstendida. A value read
    ''' under one namespace cannot be used as the other type without copying both coordinates.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="GeoLocalizacao", [Namespace]:="urn:PessoaJuridicaNFeEstendida")>  _
    Public Class GeoLocalizacao1
        Inherits Serialization1
        
        ''' <summary>
        ''' As in GeoLocalizacao2, an unset Decimal serializes as 0 rather than being left out.
        ''' </summary>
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
        
        ''' <summary>
        ''' Read and written in the invariant xs:decimal format, so a comma decimal separator in the
        ''' XML fails deserialization regardless of the machine culture.
        ''' </summary>
        Public Property Longitude() As Decimal
            Get
                Return Me.longitudeField
            End Get
            Set
                Me.longitudeField = value
            End Set
        End Property
    End Class
    
End Namespace
