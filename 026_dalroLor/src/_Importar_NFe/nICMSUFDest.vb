Namespace _Importar_NFe
''' <summary>
''' ICMS split for sales to the destination state. Of the layout in the table, only the values are
''' held here; the percentages pFCPUFDest, pICMSUFDest, pICMSInter and pICMSInterPart have no field.
''' </summary>
Public Class nIcmsUfDest

    ''        Tag  Campo	             Enviar na Tag  Tipo   Tam   Dec  Descrição
    ''        B01   vBCUFDest	                        N     13   2-2   Valor da BC ICMS na UF do destinatário.
    ''        B02   pFCPUFDest                          N      1   2-2   Percentual do ICMS relativo ao Fundo de Combate à Pobreza (FCP) na UF de destino.
    ''        B03   pICMSUFDest                         N      1   2-2   Alíquota interna da UF de destino
    ''        B04   pICMSInter                          N      1   2-2   Alíquota interestadual das UF envolvidas
    ''        B05   pICMSInterPart                      N      1   2-2   Percentual provisório de partilha do ICMS Interestadual.
    ''        B06   vFCPUFDest                          N     13   2-2   Valor do ICMS relativo ao Fundo de Combate à Pobreza (FCP)
    ''        B07   vICMSUFDest                         N     13   2-2   Valor do ICMS de partilha para a UF do destinatário. Obs: A partir de 2019, este valor será zero.  
    ''        B08   vICMSUFRemet.           	        N     13   2-2   Valor do ICMS de partilha para a UF do remetente. Obs: A partir de 2019, este valor será zero.


    Public vBCUFDest As String = 0
    ''' <summary>
    ''' vBCFCPUFDest is not listed in the table above.
    ''' </summary>
    Public vBCFCPUFDest As String = 0
    Public vFCPUFDest As String = 0
    Public vICMSUFDest As String = 0
    Public vICMSUFRemet As String = 0


    ''' <summary>
    ''' Each property drops the leading v of the field it wraps; for example, ICMSUFRemet reads
    ''' vICMSUFRemet. All default to "0" and ignore Nothing, though the public fields can still be
    ''' set to Nothing directly.
    ''' </summary>
    Public Property ICMSUFRemet() As String
        Get
            Return Me.vICMSUFRemet
        End Get
        Set(ByVal Value As String)
            If Value IsNot Nothing Then Me.vICMSUFRemet = Value
        End Set
    End Property

    Public Property ICMSUFDest() As String
        Get
            Return Me.vICMSUFDest
        End Get
        Set(ByVal Value As String)
            If Value IsNot Nothing Then Me.vICMSUFDest = Value
        End Set
    End Property

    Public Property FCPUFDest() As String
        Get
            Return Me.vFCPUFDest
        End Get
        Set(ByVal Value As String)
            If Value IsNot Nothing Then Me.vFCPUFDest = Value
        End Set
    End Property

    Public Property BCFCPUFDest() As String
        Get
            Return Me.vBCFCPUFDest
        End Get
        Set(ByVal Value As String)
            If Value IsNot Nothing Then Me.vBCFCPUFDest = Value
        End Set
    End Property

    Public Property BCUFDest() As String
        Get
            Return Me.vBCUFDest
        End Get
        Set(ByVal Value As String)
            If Value IsNot Nothing Then Me.vBCUFDest = Value
        End Set
    End Property

End Class
End Namespace
