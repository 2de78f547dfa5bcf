''' <summary>
''' Recipient manifestations (SEL_NFE_MANIFESTO_DESTINATARIO) over the shared search screen:
''' frm_NFE_Manifesto_Destinatario reads the chosen CD_ITEM from Codigo_Pesquisado and loads it.
''' </summary>
Public Class frm_PesqNFE_Manifestacao
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de Manifestações do Destinatário", "SEL_NFE_MANIFESTO_DESTINATARIO", "CD_ITEM", "NR_CHAVE_NFE", "Manifestacao")
    End Sub
End Class
