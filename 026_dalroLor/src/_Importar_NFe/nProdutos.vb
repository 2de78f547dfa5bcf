' Carries one item twice: the upper block holds the text the product grid shows, and the lower
' block holds the raw item fields and tax groups. Nothing here copies one block into the other.
' Every property is an unguarded auto-property, so unlike the figures inside nIcms or nCbsIbs
' these start as Nothing, numeric columns included.
Namespace _Importar_NFe
    ''' <summary>
    ''' One item of the document chosen in the NF-e import list (frm_Importar_NFe.dgv_Produtos): the
    ''' first properties are the grid's DataPropertyNames, the rest the item as Importar_NFe reads it.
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
        ' Item as read from the invoice (det/prod and det/imposto).
        Public Property nItem As String
        Public Property nChave As String
        Public Property infAdProd As String
        Public Property cProd As String
        Public Property cEAN As String
        Public Property xProd As String
        Public Property NCM As String
        Public Property CFOP As String
        Public Property uCom As String
        Public Property qCom As String
        Public Property vUnCom As String
        Public Property vProd As String
        Public Property cEANTrib As String
        Public Property uTrib As String
        Public Property qTrib As String
        Public Property vUnTrib As String
        Public Property indTot As String
        Public Property vDesc As String
        Public Property nFCI As String
        ''' <summary>
        ''' The tax groups and the tracking, medicine and export objects have no initializer, so
        ''' each stays Nothing until a caller creates it. Code reading icms.vBC or nRastro.nLote
        ''' must test the reference first.
        ''' </summary>
        Public Property icms As nIcms
        Public Property cbsIbs As nCbsIbs
        Public Property pis As nPis
        Public Property cofins As nCofins
        Public Property ipi As nIpi
        Public Property II As nII
        Public Property issqn As nIssqn
        Public Property IcmsUfDest As nIcmsUfDest
        Public Property nRastro As nRastro
        Public Property nMed As nMed
        Public Property Monofasico As nMonofasico
        Public Property DetExport As detExport
        ''' <summary>
        ''' No empty list is created here. Arma_Lista stays Nothing unless the filler assigns a
        ''' list, so loops over it need a Nothing check.
        ''' </summary>
        Public Property Arma_Lista As List(Of nArma)
    End Class
End Namespace
