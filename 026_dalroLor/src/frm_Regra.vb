Imports ADODB.Recordset
Imports Mivorio.Empresarial.BD.Repositorio
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_Regra
    Inherits System.Windows.Forms.Form

End Class
