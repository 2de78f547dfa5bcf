' Hosts a WPF conciliation view in ElementHost1. The view model is read from the view's
' DataContext after InitializeComponent and is given the company, branch and user codes.
Imports Mivorio.Empresarial.UI.ViewModels.Financeiro

Public Class frmConciliacaoFinanceira

    Dim _vm As ConciliacaoFinanceiraViewModel

    Sub New()
        InitializeComponent()
        Call ConfigurarUserControl()
    End Sub


    Public Sub ConfigurarUserControl()
        _vm = CType(CType(ElementHost1.Child, Mivorio.Empresarial.UI.Views.Financeiro.ucConciliacaoFinanceira).DataContext, Mivorio.Empresarial.UI.ViewModels.Financeiro.ConciliacaoFinanceiraViewModel)

        _vm.ConfigurarUserControl({Codigo_Empresa, Codigo_Filial, Codigo_Usuario})
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Every command key reaches the view model first; Alt plus Menu also focuses the main
        ' form, and both branches still call the base handler.
        _vm.OnKeyDown(keyData)

        If keyData = (Keys.Alt Or Keys.Menu) Then
            Call frm_Principal.Focus()
            Return MyBase.ProcessCmdKey(msg, keyData)
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function

End Class
