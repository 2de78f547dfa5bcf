''' <summary>
''' Holds one Boolean flag per calendar month, January to December, as plain public fields with no
''' logic; each starts False.
''' </summary>
Public Class MesesPeriocidade
    Public Janeiro As Boolean
    Public Fevereiro As Boolean
    Public Marco As Boolean
    Public Abril As Boolean
    Public Maio As Boolean
    Public Junho As Boolean
    Public Julho As Boolean
    Public Agosto As Boolean
    Public Setembro As Boolean
    Public Outubro As Boolean
    Public Novembro As Boolean
    Public Dezembro As Boolean
End Class
