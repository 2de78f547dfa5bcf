''' <summary>
''' One item of the purchase request that frm_Importar_Lancamentos generates for the remaining
''' quantities (Gera_Solicitacao_Compra_Remanecente): the request header values and the item.
''' </summary>
Public Class Solicitacao_Compra
    Public Property CD_LANCAMENTO As Long
    Public Property CD_STATUS As Integer
    Public Property CD_ORIGEM_DADOS As Integer
    Public Property CD_USUARIO As Integer
    Public Property DS_NOME As String = ""
    Public Property DS_OBS As String = ""
    Public Property SOLICITAR As Boolean
    Public Property CD_MATERIAL As Long
    Public Property DS_MATERIAL As String = ""
    Public Property DS_UNIDADE As String = ""
    Public Property NR_REMANESCENTE As Double
End Class
