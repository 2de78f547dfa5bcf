Partial Public Class frm_Impressao_Coletiva_Notas_Fiscais
    Inherits System.Windows.Forms.Form

    ''' <summary>Origin (DS_ORIGEM_NF, e.g. "NFV") of the last invoice queued for the collective DANFE print.</summary>
    Private _impressaoColetivaOrigemLancamentoProcessando As String = String.Empty

End Class
