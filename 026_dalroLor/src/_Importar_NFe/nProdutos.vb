Namespace _Importar_NFe
    ''' <summary>
    ''' One item of the document chosen in the NF-e import list (frm_Importar_NFe.dgv_Produtos): the
    ''' properties are the grid's DataPropertyNames.
    ''' </summary>
    Public Class nProdutos
        Public Property CD_MATERIAL As String
        Public Property CD_MATERIAL_VINCULADO As String
        Public Property CD_CODBARRA As String
        Public Property CD_CME As String
        Public Property DS_CME As String
        Public Property DS_MATERIAL As String
        Public Property DS_UNIDADE As String
        Public Property DS_CFOP As String
        Public Property NR_QUANTIDADE As String
        Public Property VL_UNITARIO As String
        Public Property VL_TOTAL As String
        Public Property CD_NCM_ITEM As String
        Public Property NR_MARGEM_SITUACAO_TRIBUTARIA As String
        Public Property CD_ORIGEM As String
        Public Property NR_CHAVE_NFE_ITEM As String
        Public Property CD_ID As String
    End Class
End Namespace
