' Defines three result shapes that are serialized to and from XML in the "SOAWebServices"
' namespace: a status result holding an array of Regiao, a statement holding an array of Produto
' plus a decimal balance, and a balance-only result. Every class pairs its payload with the same
' Mensagem, Status and Transacao members and inherits Serialization, so callers can check the
' outcome the same way whichever result came back. Each property only reads or writes its private
' backing field, with no validation or copying.
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace ConsultaSaldoAdm_Serasa
  <Serializable(), System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0"), DebuggerStepThrough(), DesignerCategory("code"), XmlType([Namespace]:="SOAWebServices")>
  Public Class StatusServicos
    Inherits Serialization
    ''' <summary>
    ''' Stays Nothing until an array is assigned, so readers must test it before looping over the
    ''' regions.
    ''' </summary>
    Private regioesField As Regiao()

    Private mensagemField As String

    ''' <summary>
    ''' A Boolean defaults to False, so a result whose status was never set reads as False.
    ''' </summary>
    Private statusField As Boolean

    Private transacaoField As Transacao

    Public Property Regioes() As Regiao()
      Get
        Return Me.regioesField
      End Get
      Set(value As Regiao())
        Me.regioesField = value
      End Set
    End Property

    Public Property Mensagem() As String
      Get
        Return Me.mensagemField
      End Get
      Set(value As String)
        Me.mensagemField = value
      End Set
    End Property

    Public Property Status() As Boolean
      Get
        Return Me.statusField
      End Get
      Set(value As Boolean)
        Me.statusField = value
      End Set
    End Property

    Public Property Transacao() As Transacao
      Get
        Return Me.transacaoField
      End Get
      Set(value As Transacao)
        Me.transacaoField = value
      End Set
    End Property
  End Class

  ''' <summary>
  ''' Statement result: the product list together with a single balance, under the same status
  ''' members as the other results.
  ''' </summary>
  <Serializable(), System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0"), DebuggerStepThrough(), DesignerCategory("code"), XmlType([Namespace]:="SOAWebServices")>
  Public Class Extrato
    Inherits Serialization
    Private produtosField As Produto()

    ''' <summary>
    ''' A Decimal defaults to 0, so an unset balance cannot be told apart from a zero balance by
    ''' this field alone.
    ''' </summary>
    Private saldoField As Decimal

    Private mensagemField As String

    Private statusField As Boolean

    Private transacaoField As Transacao

    Public Property Produtos() As Produto()
      Get
        Return Me.produtosField
      End Get
      Set(value As Produto())
        Me.produtosField = value
      End Set
    End Property

    Public Property Saldo() As Decimal
      Get
        Return Me.saldoField
      End Get
      Set(value As Decimal)
        Me.saldoField = value
      End Set
    End Property

    Public Property Mensagem() As String
      Get
        Return Me.mensagemField
      End Get
      Set(value As String)
        Me.mensagemField = value
      End Set
    End Property

    Public Property Status() As Boolean
      Get
        Return Me.statusField
      End Get
      Set(value As Boolean)
        Me.statusField = value
      End Set
    End Property

    Public Property Transacao() As Transacao
      Get
        Return Me.transacaoField
      End Get
      Set(value As Transacao)
        Me.transacaoField = value
      End Set
    End Property
  End Class

  ''' <summary>
  ''' Balance-only result, without the product list that Extrato carries.
  ''' </summary>
  <Serializable(), System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.8.3752.0"), DebuggerStepThrough(), DesignerCategory("code"), XmlType([Namespace]:="SOAWebServices")>
  Public Class Saldo
    Inherits Serialization
    Private saldo1Field As Decimal

    Private mensagemField As String

    Private statusField As Boolean

    Private transacaoField As Transacao

    ''' <summary>
    ''' The XmlElement name makes this property serialize as an element called "Saldo" rather than
    ''' "Saldo1", the same element name that Extrato's Saldo property produces.
    ''' </summary>
    <XmlElement("Saldo")>
    Public Property Saldo1() As Decimal
      Get
        Return Me.saldo1Field
      End Get
      Set(value As Decimal)
        Me.saldo1Field = value
      End Set
    End Property

    Public Property Mensagem() As String
      Get
        Return Me.mensagemField
      End Get
      Set(value As String)
        Me.mensagemField = value
      End Set
    End Property

    Public Property Status() As Boolean
      Get
        Return Me.statusField
      End Get
      Set(value As Boolean)
        Me.statusField = value
      End Set
    End Property

    Public Property Transacao() As Transacao
      Get
        Return Me.transacaoField
      End Get
      Set(value As Transacao)
        Me.transacaoField = value
      End Set
    End Property
  End Class
End Namespace
