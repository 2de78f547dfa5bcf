Imports Mivorio.Empresarial.Design
Imports MRG.Controls.UI

Partial Public Class frm_Financeiro_Cheques_Emitidos_Movimentacao
    Inherits System.Windows.Forms.Form

#Region "Frame - Ferramentas do formulário"
#End Region
End Class
