' Enumerations and the request item of the SOAWebServices (Serasa) proxies in this folder, which the
' generated data classes use and the generated files leave out. The service description is not in
' the files: the members follow the type names (kind of person, of address, of telephone, of search).
' XmlType carries the service namespace, as on the generated classes beside them.

Namespace CDC_Serasa

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TipoPesquisa
        Exata
        Aproximada
    End Enum

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TipoSocio
        Fisica
        Juridica
    End Enum

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TipoSocio1
        Fisica
        Juridica
    End Enum

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TipoAdministrador
        Fisica
        Juridica
    End Enum

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TiposEnderecos
        Residencial
        Comercial
    End Enum

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TiposEnderecos1
        Residencial
        Comercial
    End Enum

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TiposEnderecos2
        Residencial
        Comercial
    End Enum

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TiposTelefones
        Residencial
        Comercial
        Celular
    End Enum

End Namespace

Namespace ConsultaPEFIN_SERASA

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Class ItemAdicional
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TipoParticipado
        Fisica
        Juridica
    End Enum

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TipoParticipante
        Fisica
        Juridica
    End Enum

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TipoSocio
        Fisica
        Juridica
    End Enum

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TipoAdministrador
        Fisica
        Juridica
    End Enum

End Namespace

Namespace ConsultaSaldoAdm_Serasa

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="SOAWebServices")>
    Public Enum TipoStatus
        Ativo
        Inativo
    End Enum

End Namespace
