Imports Mivorio.Empresarial.Design.Difal
Imports Mivorio.Empresarial.Design.Difal.Controles
Imports Mivorio.Empresarial.Design.SpedFiscalIcms.Ajustes

Partial Public Class frm_Regra
    Inherits System.Windows.Forms.Form

End Class
