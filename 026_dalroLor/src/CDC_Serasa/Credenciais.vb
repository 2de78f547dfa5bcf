' Holds an e-mail and a password string as a plain data object that XmlSerializer maps to a type
' in the "SOAWebServices" XML namespace. Each property only reads or writes its backing field,
' with no validation, so null or empty values pass through unchanged.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace CDC_Serasa
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>  _
    Public Class Credenciais
        
        Private emailField As String
        
        Private senhaField As String
        
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property Senha() As String
            Get
                Return Me.senhaField
            End Get
            Set
                Me.senhaField = value
            End Set
        End Property
    End Class
End Namespace
