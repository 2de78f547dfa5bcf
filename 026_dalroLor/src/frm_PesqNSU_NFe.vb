''' <summary>
''' The last NSU of the NF-e documents consulted, per branch (DS_NSU of TBL_NFE_CONFIGURACOES); the
''' chosen one goes into the opener's txt_NrUltimo_NSU.
''' </summary>
Public Class frm_PesqNSU_NFe
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de NSU NF-e", "DS_NSU", "CD_FILIAL")
    End Sub

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "NrUltimo_NSU"
        End Get
    End Property

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT CD_FILIAL, DS_NSU FROM DBO.TBL_NFE_CONFIGURACOES ORDER BY CD_FILIAL"
    End Function
End Class
