Partial Public Class frm_PesqMateriais_Gravar_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>System setting X_IDENTIFICACAO_MATERIAL_OBS, read on load as the other item searches do.</summary>
    Dim X_Cod_Identificacao_OBS As Boolean = False

End Class
