' Holds one export detail of an invoice item: a linked key kept as text, and the exported
' quantity, which is parsed from text into a decimal when it is assigned.
Namespace _Importar_NFe
    Public Class detExport

        ''        <detExport>
        ''            <nDI>AN.1810111110</nDI>
        ''            <nAdicao>1</nAdicao>
        ''            <nSeqAdic>1</nSeqAdic>
        ''            <cFabricante/>
        ''            <vDescDI/>
        ''            <nDraw/>
        ''         </detExport>

        ''         <detExport>
        ''            <chNFe/>
        ''            <qExport>2</qExport>
        ''         </detExport>      

        Public chNFeItem As String
        ''' <summary>
        ''' This is a public field, so writing to it directly skips the parsing that qExport does.
        ''' </summary>
        Public _qExport As Decimal
        Public Property qExport() As String
            Get
                Return Me._qExport
            End Get
            Set(ByVal Value As String)
                ' A Nothing value leaves the stored quantity unchanged, so it stays 0 if never
                ' set. Dots become commas before TryParse, which uses the current culture, so
                ' under a comma-decimal culture "2.5" gives 2.5. Text that cannot be parsed stores
                ' 0.
                If Value IsNot Nothing Then
                    Dim i As Decimal
                    If Decimal.TryParse(Value.Replace(".", ","), i) Then
                        Me._qExport = i
                    Else
                        Me._qExport = 0
                    End If
                End If
            End Set
        End Property
    End Class
End Namespace
