''' <summary>
''' NFS-e web services (TBL_NFSE_WEBSERVICE) over the shared search screen: frm_NFSe_WebServices
''' reads the chosen CD_WEBSERVICE from Codigo_Pesquisado and loads it.
''' </summary>
Public Class frm_PesqNFSe_WebServices
    Inherits Pesquisa_Tabela
    Public Sub New()
        MyBase.New("Pesquisa de WebServices NFS-e", "TBL_NFSE_WEBSERVICE", "CD_WEBSERVICE", "DS_SERVICO", "WebService")
    End Sub
End Class
