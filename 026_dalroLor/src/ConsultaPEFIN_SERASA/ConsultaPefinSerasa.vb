' Defines the object graph that XmlSerializer fills from, or writes to, the XML exchanged with a
' web service, plus the event arguments that hand such a result to an asynchronous caller. Pefin
' is the root: it holds one SinteseCadastral, one AlertaDeDocumentos, three pending-item summaries
' that each own an array of detail rows, the QSA and Participacoes groups, further typed blocks, a
' message, a status flag and a transaction object. Each property of the data classes only reads or
' writes its private backing field, so nothing here validates, converts or computes; text from the
' XML lands unchanged in string fields, and only the Integer, Decimal and Boolean members are
' parsed. PefinCompletedEventArgs stores the raw results array of the asynchronous call and
' exposes its first slot as a Pefin.
Imports System.ComponentModel
Imports System.Xml.Serialization
Namespace ConsultaPEFIN_SERASA
''' <summary>
''' One row of Participacoes.Participacao. XmlType places the type in the SOAWebServices namespace,
''' and each XML element name is the property name, so renaming a property changes which element it
''' binds to. DebuggerStepThrough makes the debugger skip these accessors, so breakpoints belong in
''' calling code. Every member except Pessoa is a String, so documents and Capital keep whatever
''' formatting the XML carries, and an element missing from the XML leaves its property Nothing.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class Participante

    Public Property DocumentoEmpresa() As String
        Get
            Return Me.documentoEmpresaField
        End Get
        Set
            Me.documentoEmpresaField = Value
        End Set
    End Property

    Public Property Empresa() As String
        Get
            Return Me.empresaField
        End Get
        Set
            Me.empresaField = Value
        End Set
    End Property

    Public Property Cidade() As String
        Get
            Return Me.cidadeField
        End Get
        Set
            Me.cidadeField = Value
        End Set
    End Property

    Public Property Estado() As String
        Get
            Return Me.estadoField
        End Get
        Set
            Me.estadoField = Value
        End Set
    End Property

    ''' <summary>
    ''' The only member not typed as String; its XML content is read through the mapping of
    ''' TipoParticipante rather than kept as raw text.
    ''' </summary>
    Public Property Pessoa() As TipoParticipante
        Get
            Return Me.pessoaField
        End Get
        Set
            Me.pessoaField = Value
        End Set
    End Property

    Public Property Documento() As String
        Get
            Return Me.documentoField
        End Get
        Set
            Me.documentoField = Value
        End Set
    End Property

    Public Property Nome() As String
        Get
            Return Me.nomeField
        End Get
        Set
            Me.nomeField = Value
        End Set
    End Property

    Public Property Vinculo() As String
        Get
            Return Me.vinculoField
        End Get
        Set
            Me.vinculoField = Value
        End Set
    End Property

    Public Property VinculoDescricao() As String
        Get
            Return Me.vinculoDescricaoField
        End Get
        Set
            Me.vinculoDescricaoField = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text, so any arithmetic on Capital needs the caller to parse it first.
    ''' </summary>
    Public Property Capital() As String
        Get
            Return Me.capitalField
        End Get
        Set
            Me.capitalField = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer reaches these private fields only through the public properties above; the
    ''' Serializable attribute lets runtime formatters copy the fields directly instead.
    ''' </summary>
    Private documentoEmpresaField As String

    Private empresaField As String

    Private cidadeField As String

    Private estadoField As String

    Private pessoaField As TipoParticipante

    Private documentoField As String

    Private nomeField As String

    Private vinculoField As String

    Private vinculoDescricaoField As String

    Private capitalField As String
End Class

''' <summary>
''' Groups two independent lists and a single message: Participacao holds Participante rows and
''' ParticipacaoSocietaria holds Participado rows. Nothing in the class links the two arrays or the
''' message to each other.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class Participacoes

    ''' <summary>
    ''' XmlElement on an array makes XmlSerializer read each repeated Participacao sibling element
    ''' into one array slot, with no enclosing list element; slots follow document order, and when
    ''' no such element arrives the array can remain Nothing, so test it before looping.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Participacao")> _
    Public Property Participacao() As Participante()
        Get
            Return Me.participacaoField
        End Get
        Set
            Me.participacaoField = Value
        End Set
    End Property

    ''' <summary>
    ''' Same flattened-array rule, bound to repeated ParticipacaoSocietaria elements.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("ParticipacaoSocietaria")> _
    Public Property ParticipacaoSocietaria() As Participado()
        Get
            Return Me.participacaoSocietariaField
        End Get
        Set
            Me.participacaoSocietariaField = Value
        End Set
    End Property

    Public Property Mensagem() As String
        Get
            Return Me.mensagemField
        End Get
        Set
            Me.mensagemField = Value
        End Set
    End Property

    Private participacaoField() As Participante

    Private participacaoSocietariaField() As Participado

    Private mensagemField As String
End Class

''' <summary>
''' One row of QSA.Administradores: Documento, Nome and Cargo stay raw strings, and Pessoa is read
''' through the TipoAdministrador mapping.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class Administrador

    Public Property Pessoa() As TipoAdministrador
        Get
            Return Me.pessoaField
        End Get
        Set
            Me.pessoaField = Value
        End Set
    End Property

    Public Property Documento() As String
        Get
            Return Me.documentoField
        End Get
        Set
            Me.documentoField = Value
        End Set
    End Property

    Public Property Nome() As String
        Get
            Return Me.nomeField
        End Get
        Set
            Me.nomeField = Value
        End Set
    End Property

    Public Property Cargo() As String
        Get
            Return Me.cargoField
        End Get
        Set
            Me.cargoField = Value
        End Set
    End Property

    Private pessoaField As TipoAdministrador

    Private documentoField As String

    Private nomeField As String

    Private cargoField As String
End Class

''' <summary>
''' One row of QSA.Socios; as in Participante, Capital is text and Pessoa is the only non-string
''' member, here typed TipoSocio.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class Socio

    Public Property Pessoa() As TipoSocio
        Get
            Return Me.pessoaField
        End Get
        Set
            Me.pessoaField = Value
        End Set
    End Property

    Public Property Documento() As String
        Get
            Return Me.documentoField
        End Get
        Set
            Me.documentoField = Value
        End Set
    End Property

    Public Property Nome() As String
        Get
            Return Me.nomeField
        End Get
        Set
            Me.nomeField = Value
        End Set
    End Property

    Public Property Capital() As String
        Get
            Return Me.capitalField
        End Get
        Set
            Me.capitalField = Value
        End Set
    End Property

    Private pessoaField As TipoSocio

    Private documentoField As String

    Private nomeField As String

    Private capitalField As String
End Class

''' <summary>
''' Holds the Socios and Administradores row arrays plus a string array of messages, all three
''' flattened, so each appears in the XML as repeated elements with the property name and no
''' wrapper.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class QSA

    <System.Xml.Serialization.XmlElementAttribute("Socios")> _
    Public Property Socios() As Socio()
        Get
            Return Me.sociosField
        End Get
        Set
            Me.sociosField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute("Administradores")> _
    Public Property Administradores() As Administrador()
        Get
            Return Me.administradoresField
        End Get
        Set
            Me.administradoresField = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the single Mensagem on the other blocks, each repeated Mensagens element becomes one
    ''' string here, so one QSA block can carry several messages, in document order.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Mensagens")> _
    Public Property Mensagens() As String()
        Get
            Return Me.mensagensField
        End Get
        Set
            Me.mensagensField = Value
        End Set
    End Property

    Private sociosField() As Socio

    Private administradoresField() As Administrador

    Private mensagensField() As String
End Class

''' <summary>
''' One detail row of PendenciasBacen. All ten members are strings, including DataOcorrencia,
''' QuantidadeCCFBanco and Valor, so dates, counts and amounts are neither checked nor converted,
''' and malformed text in them never stops deserialization.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class PendenciasBacenDetalhe

    Public Property DataOcorrencia() As String
        Get
            Return Me.dataOcorrenciaField
        End Get
        Set
            Me.dataOcorrenciaField = Value
        End Set
    End Property

    Public Property NumeroCheque() As String
        Get
            Return Me.numeroChequeField
        End Get
        Set
            Me.numeroChequeField = Value
        End Set
    End Property

    Public Property AlineaCheque() As String
        Get
            Return Me.alineaChequeField
        End Get
        Set
            Me.alineaChequeField = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as text, unlike the Integer TotalOcorrencias of the parent block, so it needs parsing
    ''' before any comparison or sum.
    ''' </summary>
    Public Property QuantidadeCCFBanco() As String
        Get
            Return Me.quantidadeCCFBancoField
        End Get
        Set
            Me.quantidadeCCFBancoField = Value
        End Set
    End Property

    Public Property Valor() As String
        Get
            Return Me.valorField
        End Get
        Set
            Me.valorField = Value
        End Set
    End Property

    Public Property Banco() As String
        Get
            Return Me.bancoField
        End Get
        Set
            Me.bancoField = Value
        End Set
    End Property

    Public Property NomeBanco() As String
        Get
            Return Me.nomeBancoField
        End Get
        Set
            Me.nomeBancoField = Value
        End Set
    End Property

    Public Property Agencia() As String
        Get
            Return Me.agenciaField
        End Get
        Set
            Me.agenciaField = Value
        End Set
    End Property

    Public Property Cidade() As String
        Get
            Return Me.cidadeField
        End Get
        Set
            Me.cidadeField = Value
        End Set
    End Property

    Public Property UF() As String
        Get
            Return Me.ufField
        End Get
        Set
            Me.ufField = Value
        End Set
    End Property

    Private dataOcorrenciaField As String

    Private numeroChequeField As String

    Private alineaChequeField As String

    Private quantidadeCCFBancoField As String

    Private valorField As String

    Private bancoField As String

    Private nomeBancoField As String

    Private agenciaField As String

    Private cidadeField As String

    Private ufField As String
End Class

''' <summary>
''' Summary-plus-detail block: an Integer count, the oldest and newest occurrence, bank fields, a
''' flattened array of PendenciasBacenDetalhe rows and a message. Nothing here ties TotalOcorrencias
''' to the array length; both come from the XML as sent.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class PendenciasBacen

    ''' <summary>
    ''' Integer, so XmlSerializer parses the element text as an xsd:int: an absent element leaves 0,
    ''' and text such as "abc" or a value beyond the Integer range makes the whole Deserialize call
    ''' throw instead of storing the text.
    ''' </summary>
    Public Property TotalOcorrencias() As Integer
        Get
            Return Me.totalOcorrenciasField
        End Get
        Set
            Me.totalOcorrenciasField = Value
        End Set
    End Property

    ''' <summary>
    ''' Both occurrence dates are plain text; no ordering between OcorrenciaMaisAntiga and
    ''' OcorrenciaMaisRecente is enforced on read.
    ''' </summary>
    Public Property OcorrenciaMaisAntiga() As String
        Get
            Return Me.ocorrenciaMaisAntigaField
        End Get
        Set
            Me.ocorrenciaMaisAntigaField = Value
        End Set
    End Property

    Public Property OcorrenciaMaisRecente() As String
        Get
            Return Me.ocorrenciaMaisRecenteField
        End Get
        Set
            Me.ocorrenciaMaisRecenteField = Value
        End Set
    End Property

    Public Property Banco() As String
        Get
            Return Me.bancoField
        End Get
        Set
            Me.bancoField = Value
        End Set
    End Property

    Public Property Agencia() As String
        Get
            Return Me.agenciaField
        End Get
        Set
            Me.agenciaField = Value
        End Set
    End Property

    Public Property NomeFantasiaBanco() As String
        Get
            Return Me.nomeFantasiaBancoField
        End Get
        Set
            Me.nomeFantasiaBancoField = Value
        End Set
    End Property

    ''' <summary>
    ''' Each repeated PendenciasBacenDetalhe element becomes one slot of this array, in document
    ''' order, with no wrapper element around the rows.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("PendenciasBacenDetalhe")> _
    Public Property PendenciasBacenDetalhe() As PendenciasBacenDetalhe()
        Get
            Return Me.pendenciasBacenDetalheField
        End Get
        Set
            Me.pendenciasBacenDetalheField = Value
        End Set
    End Property

    Public Property Mensagem() As String
        Get
            Return Me.mensagemField
        End Get
        Set
            Me.mensagemField = Value
        End Set
    End Property

    Private totalOcorrenciasField As Integer

    Private ocorrenciaMaisAntigaField As String

    Private ocorrenciaMaisRecenteField As String

    Private bancoField As String

    Private agenciaField As String

    Private nomeFantasiaBancoField As String

    Private pendenciasBacenDetalheField() As PendenciasBacenDetalhe

    Private mensagemField As String
End Class

''' <summary>
''' Detail row of PendenciasFinanceiras with twelve string members. Code and description pairs such
''' as SubJudice with SubJudiceDescricao, and TipoAnotacao with TipoAnotacaoDescricao, arrive as
''' separate elements, and nothing here checks that a description matches its code.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class PendenciasFinanceirasDetalhe

    Public Property DataOcorrencia() As String
        Get
            Return Me.dataOcorrenciaField
        End Get
        Set
            Me.dataOcorrenciaField = Value
        End Set
    End Property

    Public Property Modalidade() As String
        Get
            Return Me.modalidadeField
        End Get
        Set
            Me.modalidadeField = Value
        End Set
    End Property

    Public Property Avalista() As String
        Get
            Return Me.avalistaField
        End Get
        Set
            Me.avalistaField = Value
        End Set
    End Property

    Public Property TipoMoeda() As String
        Get
            Return Me.tipoMoedaField
        End Get
        Set
            Me.tipoMoedaField = Value
        End Set
    End Property

    ''' <summary>
    ''' Valor is a String here but a Decimal in PendenciasInternasDetalhe, so an amount from this
    ''' block stays raw text and code that totals values across blocks must convert this one itself.
    ''' </summary>
    Public Property Valor() As String
        Get
            Return Me.valorField
        End Get
        Set
            Me.valorField = Value
        End Set
    End Property

    Public Property Contrato() As String
        Get
            Return Me.contratoField
        End Get
        Set
            Me.contratoField = Value
        End Set
    End Property

    Public Property Origem() As String
        Get
            Return Me.origemField
        End Get
        Set
            Me.origemField = Value
        End Set
    End Property

    Public Property Sigla() As String
        Get
            Return Me.siglaField
        End Get
        Set
            Me.siglaField = Value
        End Set
    End Property

    Public Property SubJudice() As String
        Get
            Return Me.subJudiceField
        End Get
        Set
            Me.subJudiceField = Value
        End Set
    End Property

    Public Property SubJudiceDescricao() As String
        Get
            Return Me.subJudiceDescricaoField
        End Get
        Set
            Me.subJudiceDescricaoField = Value
        End Set
    End Property

    Public Property TipoAnotacao() As String
        Get
            Return Me.tipoAnotacaoField
        End Get
        Set
            Me.tipoAnotacaoField = Value
        End Set
    End Property

    Public Property TipoAnotacaoDescricao() As String
        Get
            Return Me.tipoAnotacaoDescricaoField
        End Get
        Set
            Me.tipoAnotacaoDescricaoField = Value
        End Set
    End Property

    Private dataOcorrenciaField As String

    Private modalidadeField As String

    Private avalistaField As String

    Private tipoMoedaField As String

    Private valorField As String

    Private contratoField As String

    Private origemField As String

    Private siglaField As String

    Private subJudiceField As String

    Private subJudiceDescricaoField As String

    Private tipoAnotacaoField As String

    Private tipoAnotacaoDescricaoField As String
End Class

''' <summary>
''' Summary for the financial block: an Integer count parsed as in PendenciasBacen, oldest and
''' newest dates, ValorTotalOcorrencias as text, the flattened detail rows and a message.
''' ValorTotalOcorrencias is read from the XML, not computed from the detail Valor entries.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class PendenciasFinanceiras

    Public Property TotalOcorrencias() As Integer
        Get
            Return Me.totalOcorrenciasField
        End Get
        Set
            Me.totalOcorrenciasField = Value
        End Set
    End Property

    Public Property OcorrenciaMaisAntiga() As String
        Get
            Return Me.ocorrenciaMaisAntigaField
        End Get
        Set
            Me.ocorrenciaMaisAntigaField = Value
        End Set
    End Property

    Public Property OcorrenciaMaisRecente() As String
        Get
            Return Me.ocorrenciaMaisRecenteField
        End Get
        Set
            Me.ocorrenciaMaisRecenteField = Value
        End Set
    End Property

    Public Property ValorTotalOcorrencias() As String
        Get
            Return Me.valorTotalOcorrenciasField
        End Get
        Set
            Me.valorTotalOcorrenciasField = Value
        End Set
    End Property

    ''' <summary>
    ''' Flattened array: every PendenciasFinanceirasDetalhe element fills one slot, and the array
    ''' can stay Nothing when none arrive.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("PendenciasFinanceirasDetalhe")> _
    Public Property PendenciasFinanceirasDetalhe() As PendenciasFinanceirasDetalhe()
        Get
            Return Me.pendenciasFinanceirasDetalheField
        End Get
        Set
            Me.pendenciasFinanceirasDetalheField = Value
        End Set
    End Property

    Public Property Mensagem() As String
        Get
            Return Me.mensagemField
        End Get
        Set
            Me.mensagemField = Value
        End Set
    End Property

    Private totalOcorrenciasField As Integer

    Private ocorrenciaMaisAntigaField As String

    Private ocorrenciaMaisRecenteField As String

    Private valorTotalOcorrenciasField As String

    Private pendenciasFinanceirasDetalheField() As PendenciasFinanceirasDetalhe

    Private mensagemField As String
End Class

''' <summary>
''' Detail row of PendenciasInternas with seven members; unlike the other detail rows, Valor is
''' typed Decimal, so it is the one amount parsed during deserialization.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class PendenciasInternasDetalhe

    Public Property DataOcorrencia() As String
        Get
            Return Me.dataOcorrenciaField
        End Get
        Set
            Me.dataOcorrenciaField = Value
        End Set
    End Property

    Public Property Modalidade() As String
        Get
            Return Me.modalidadeField
        End Get
        Set
            Me.modalidadeField = Value
        End Set
    End Property

    Public Property Avalista() As String
        Get
            Return Me.avalistaField
        End Get
        Set
            Me.avalistaField = Value
        End Set
    End Property

    Public Property TipoMoeda() As String
        Get
            Return Me.tipoMoedaField
        End Get
        Set
            Me.tipoMoedaField = Value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer reads this with XML number rules, independent of the thread culture: text
    ''' 1234.56 becomes 1234.56D, while 1234,56 or any non-numeric text makes deserialization throw,
    ''' and a missing element leaves 0D, which looks the same as a real zero.
    ''' </summary>
    Public Property Valor() As Decimal
        Get
            Return Me.valorField
        End Get
        Set
            Me.valorField = Value
        End Set
    End Property

    Public Property Contrato() As String
        Get
            Return Me.contratoField
        End Get
        Set
            Me.contratoField = Value
        End Set
    End Property

    Public Property Origem() As String
        Get
            Return Me.origemField
        End Get
        Set
            Me.origemField = Value
        End Set
    End Property

    Private dataOcorrenciaField As String

    Private modalidadeField As String

    Private avalistaField As String

    Private tipoMoedaField As String

    Private valorField As Decimal

    Private contratoField As String

    Private origemField As String
End Class

''' <summary>
''' Summary for the internal block, shaped like PendenciasFinanceiras; ValorTotalOcorrencias stays a
''' String even though each detail Valor is Decimal, so the two cannot be compared without parsing.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class PendenciasInternas

    Public Property TotalOcorrencias() As Integer
        Get
            Return Me.totalOcorrenciasField
        End Get
        Set
            Me.totalOcorrenciasField = Value
        End Set
    End Property

    Public Property OcorrenciaMaisAntiga() As String
        Get
            Return Me.ocorrenciaMaisAntigaField
        End Get
        Set
            Me.ocorrenciaMaisAntigaField = Value
        End Set
    End Property

    Public Property OcorrenciaMaisRecente() As String
        Get
            Return Me.ocorrenciaMaisRecenteField
        End Get
        Set
            Me.ocorrenciaMaisRecenteField = Value
        End Set
    End Property

    Public Property ValorTotalOcorrencias() As String
        Get
            Return Me.valorTotalOcorrenciasField
        End Get
        Set
            Me.valorTotalOcorrenciasField = Value
        End Set
    End Property

    ''' <summary>
    ''' The bound element name is PendenciasIternasDetalhe exactly as written here, not the type
    ''' name PendenciasInternasDetalhe, so the XML must use this spelling for rows to be read;
    ''' changing either the attribute text or the name on one side alone stops the rows from
    ''' binding.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("PendenciasIternasDetalhe")> _
    Public Property PendenciasIternasDetalhe() As PendenciasInternasDetalhe()
        Get
            Return Me.pendenciasIternasDetalheField
        End Get
        Set
            Me.pendenciasIternasDetalheField = Value
        End Set
    End Property

    Public Property Mensagem() As String
        Get
            Return Me.mensagemField
        End Get
        Set
            Me.mensagemField = Value
        End Set
    End Property

    Private totalOcorrenciasField As Integer

    Private ocorrenciaMaisAntigaField As String

    Private ocorrenciaMaisRecenteField As String

    Private valorTotalOcorrenciasField As String

    Private pendenciasIternasDetalheField() As PendenciasInternasDetalhe

    Private mensagemField As String
End Class

''' <summary>
''' Wraps a single Telefone string; AlertaDeDocumentos holds an array of these, so several numbers
''' arrive as repeated TelefonesContato elements, each with its own Telefone child.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class TelefonesContato

    Public Property Telefone() As String
        Get
            Return Me.telefoneField
        End Get
        Set
            Me.telefoneField = Value
        End Set
    End Property

    Private telefoneField As String
End Class

''' <summary>
''' One document alert. NumeroMensagem and TotalMensagens are strings, so a position such as message
''' 1 of 3 is neither parsed nor checked, and Pefin.AlertaDocumentos is a single object rather than
''' an array, so only one alert fits in one response.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class AlertaDeDocumentos

    Public Property NumeroMensagem() As String
        Get
            Return Me.numeroMensagemField
        End Get
        Set
            Me.numeroMensagemField = Value
        End Set
    End Property

    Public Property TotalMensagens() As String
        Get
            Return Me.totalMensagensField
        End Get
        Set
            Me.totalMensagensField = Value
        End Set
    End Property

    Public Property TipoDocumento() As String
        Get
            Return Me.tipoDocumentoField
        End Get
        Set
            Me.tipoDocumentoField = Value
        End Set
    End Property

    Public Property NumeroDocumento() As String
        Get
            Return Me.numeroDocumentoField
        End Get
        Set
            Me.numeroDocumentoField = Value
        End Set
    End Property

    Public Property MotivoOcorrencia() As String
        Get
            Return Me.motivoOcorrenciaField
        End Get
        Set
            Me.motivoOcorrenciaField = Value
        End Set
    End Property

    Public Property DataOcorrencia() As String
        Get
            Return Me.dataOcorrenciaField
        End Get
        Set
            Me.dataOcorrenciaField = Value
        End Set
    End Property

    ''' <summary>
    ''' Repeated TelefonesContato elements fill this array in document order; no wrapper element is
    ''' expected around them.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("TelefonesContato")> _
    Public Property TelefonesContato() As TelefonesContato()
        Get
            Return Me.telefonesContatoField
        End Get
        Set
            Me.telefonesContatoField = Value
        End Set
    End Property

    Public Property Mensagem() As String
        Get
            Return Me.mensagemField
        End Get
        Set
            Me.mensagemField = Value
        End Set
    End Property

    Private numeroMensagemField As String

    Private totalMensagensField As String

    Private tipoDocumentoField As String

    Private numeroDocumentoField As String

    Private motivoOcorrenciaField As String

    Private dataOcorrenciaField As String

    Private telefonesContatoField() As TelefonesContato

    Private mensagemField As String
End Class

''' <summary>
''' Identity summary with nine string members, including the three date fields DataNascimento,
''' DataFundacao and DataSituacaoRFB, so none is parsed; elements the XML omits stay Nothing and
''' callers should check before use.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class SinteseCadastral

    Public Property Documento() As String
        Get
            Return Me.documentoField
        End Get
        Set
            Me.documentoField = Value
        End Set
    End Property

    Public Property Nome() As String
        Get
            Return Me.nomeField
        End Get
        Set
            Me.nomeField = Value
        End Set
    End Property

    Public Property NomeMae() As String
        Get
            Return Me.nomeMaeField
        End Get
        Set
            Me.nomeMaeField = Value
        End Set
    End Property

    Public Property NomeFantasia() As String
        Get
            Return Me.nomeFantasiaField
        End Get
        Set
            Me.nomeFantasiaField = Value
        End Set
    End Property

    Public Property DataNascimento() As String
        Get
            Return Me.dataNascimentoField
        End Get
        Set
            Me.dataNascimentoField = Value
        End Set
    End Property

    Public Property DataFundacao() As String
        Get
            Return Me.dataFundacaoField
        End Get
        Set
            Me.dataFundacaoField = Value
        End Set
    End Property

    ''' <summary>
    ''' SituacaoRFB and SituacaoDescricaoRFB arrive as separate elements and are not cross-checked
    ''' against each other.
    ''' </summary>
    Public Property SituacaoRFB() As String
        Get
            Return Me.situacaoRFBField
        End Get
        Set
            Me.situacaoRFBField = Value
        End Set
    End Property

    Public Property SituacaoDescricaoRFB() As String
        Get
            Return Me.situacaoDescricaoRFBField
        End Get
        Set
            Me.situacaoDescricaoRFBField = Value
        End Set
    End Property

    Public Property DataSituacaoRFB() As String
        Get
            Return Me.dataSituacaoRFBField
        End Get
        Set
            Me.dataSituacaoRFBField = Value
        End Set
    End Property

    Private documentoField As String

    Private nomeField As String

    Private nomeMaeField As String

    Private nomeFantasiaField As String

    Private dataNascimentoField As String

    Private dataFundacaoField As String

    Private situacaoRFBField As String

    Private situacaoDescricaoRFBField As String

    Private dataSituacaoRFBField As String
End Class

''' <summary>
''' Empty base whose XmlInclude names Pefin, so an XmlSerializer built for Serialization also knows
''' the derived Pefin type and can read an element marked with xsi:type Pefin; without the include,
''' serializing a Pefin through a Serialization-typed reference throws an InvalidOperationException
''' about an unexpected type.
''' </summary>
<System.SerializableAttribute(), _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(Pefin)), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class Serialization

End Class

''' <summary>
''' Root of the response, inheriting the empty Serialization base so the XmlInclude above covers it.
''' Each nested block of a class shown here is a single reference that stays Nothing when its
''' element is missing, while TotalOcorrencias and Status are value types that default to 0 and
''' False, so a missing element and a genuine zero or false look the same.
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")> _
Public Class Pefin
    Inherits Serialization

    Public Property SinteseCadastral() As SinteseCadastral
        Get
            Return Me.sinteseCadastralField
        End Get
        Set
            Me.sinteseCadastralField = Value
        End Set
    End Property

    ''' <summary>
    ''' A count of its own, separate from the TotalOcorrencias inside each Pendencias block; nothing
    ''' here sums or compares them.
    ''' </summary>
    Public Property TotalOcorrencias() As Integer
        Get
            Return Me.totalOcorrenciasField
        End Get
        Set
            Me.totalOcorrenciasField = Value
        End Set
    End Property

    Public Property ValorTotalOcorrencias() As String
        Get
            Return Me.valorTotalOcorrenciasField
        End Get
        Set
            Me.valorTotalOcorrenciasField = Value
        End Set
    End Property

    ''' <summary>
    ''' The element name comes from the property, AlertaDocumentos, while the type is
    ''' AlertaDeDocumentos; the XML must use the property name.
    ''' </summary>
    Public Property AlertaDocumentos() As AlertaDeDocumentos
        Get
            Return Me.alertaDocumentosField
        End Get
        Set
            Me.alertaDocumentosField = Value
        End Set
    End Property

    Public Property PendenciasInternas() As PendenciasInternas
        Get
            Return Me.pendenciasInternasField
        End Get
        Set
            Me.pendenciasInternasField = Value
        End Set
    End Property

    Public Property PendenciasFinanceiras() As PendenciasFinanceiras
        Get
            Return Me.pendenciasFinanceirasField
        End Get
        Set
            Me.pendenciasFinanceirasField = Value
        End Set
    End Property

    Public Property PendenciasBacen() As PendenciasBacen
        Get
            Return Me.pendenciasBacenField
        End Get
        Set
            Me.pendenciasBacenField = Value
        End Set
    End Property

    Public Property QSA() As QSA
        Get
            Return Me.qSAField
        End Get
        Set
            Me.qSAField = Value
        End Set
    End Property

    Public Property Participacoes() As Participacoes
        Get
            Return Me.participacoesField
        End Get
        Set
            Me.participacoesField = Value
        End Set
    End Property

    Public Property RiskScore() As RiskScore
        Get
            Return Me.riskScoreField
        End Get
        Set
            Me.riskScoreField = Value
        End Set
    End Property

    Public Property LimiteCredito() As LimiteCredito
        Get
            Return Me.limiteCreditoField
        End Get
        Set
            Me.limiteCreditoField = Value
        End Set
    End Property

    ''' <summary>
    ''' Root message, independent of the Mensagem fields held by the nested blocks.
    ''' </summary>
    Public Property Mensagem() As String
        Get
            Return Me.mensagemField
        End Get
        Set
            Me.mensagemField = Value
        End Set
    End Property

    ''' <summary>
    ''' Parsed as xsd:boolean: trimmed text true or 1 gives True, false or 0 gives False, and other
    ''' text, including True with a capital T, makes deserialization throw.
    ''' </summary>
    Public Property Status() As Boolean
        Get
            Return Me.statusField
        End Get
        Set
            Me.statusField = Value
        End Set
    End Property

    Public Property Transacao() As Transacao
        Get
            Return Me.transacaoField
        End Get
        Set
            Me.transacaoField = Value
        End Set
    End Property

    Private sinteseCadastralField As SinteseCadastral

    Private totalOcorrenciasField As Integer

    Private valorTotalOcorrenciasField As String

    Private alertaDocumentosField As AlertaDeDocumentos

    Private pendenciasInternasField As PendenciasInternas

    Private pendenciasFinanceirasField As PendenciasFinanceiras

    Private pendenciasBacenField As PendenciasBacen

    Private qSAField As QSA

    Private participacoesField As Participacoes

    Private riskScoreField As RiskScore

    Private limiteCreditoField As LimiteCredito

    Private mensagemField As String

    Private statusField As Boolean

    Private transacaoField As Transacao
End Class

''' <summary>
''' Carries the outcome of an asynchronous Pefin call to its completed handler. The
''' AsyncCompletedEventArgs base stores the error, the cancelled flag and the user state, while this
''' class keeps only the raw results array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class PefinCompletedEventArgs
    Inherits AsyncCompletedEventArgs

    ''' <summary>
    ''' Raw object array from the asynchronous invocation; only slot 0 is ever read, and it is
    ''' expected to hold the Pefin response.
    ''' </summary>
    Private results As Object()

    ''' <summary>
    ''' Friend, so only code in the same assembly can create these arguments; the error, cancel flag
    ''' and state go straight to the base.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        ' Stores the caller's array reference itself, so later changes to that array show up
        ' through Result.
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As Pefin
        Get
            ' Throws before any cast when the call failed, wrapping Error in a
            ' TargetInvocationException, or when it was cancelled, raising an
            ' InvalidOperationException; handlers should check Error and Cancelled before reading
            ' Result.
            Me.RaiseExceptionIfNecessary()
            ' CType on the first slot: a Nothing slot yields Nothing, an object of another type
            ' throws InvalidCastException, and an empty array throws IndexOutOfRangeException.
            Return CType(Me.results(0), Pefin)
        End Get
    End Property
End Class
End Namespace
