''' <summary>
''' Maps the NF-e "ide" element in the portalfiscal namespace to a serializable class that carries
''' cUF and serie as strings.
''' </summary>
<Serializable>
<System.Xml.Serialization.XmlRoot("ide", DataType:="String", IsNullable:=False, Namespace:="http://www.portalfiscal.inf.br/nfe")>
Public Class IdentificacaoProdutor

    ''' <summary>
    ''' While left Nothing, XmlSerializer omits this element from the output.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("cUF")>
    Public cUF As String = Nothing

    <System.Xml.Serialization.XmlElement("serie")>
    Public serie As String = Nothing

End Class
