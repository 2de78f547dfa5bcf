Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The species (DS_ESPECIE_NF) of goods invoices, the only rows printed with their slips; service
    ''' invoices (NFS, NFSE) are left out.
    ''' </summary>
    Private Function ObterEspeciesNf() As List(Of String)
        Return New List(Of String) From {"NF", "NFE", "NF/NFE"}
    End Function

End Class
