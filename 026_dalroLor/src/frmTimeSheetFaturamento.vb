' Embeds a WPF view in a Windows Forms window. At construction it configures the view model with
' just the company and branch codes, then passes every keystroke to it.
Imports Mivorio.Empresarial

Partial Public Class frmTimeSheetFaturamento

    Private _vm As UI.ViewModels.TimeSheet.FaturamentoViewModel

    Sub New()

        InitializeComponent()

        ConfigurarUserControl()

    End Sub

    Public Sub ConfigurarUserControl()
        Me._vm = DirectCast(DirectCast(Me.ElementHost1.Child, UI.Views.TimeSheet.ucFaturamento).DataContext, UI.ViewModels.TimeSheet.FaturamentoViewModel)
        Me._vm.ConfigurarUserControl(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean


        ' The view model is told of each key first, but only the base class's return value decides
        ' whether the key counts as handled.
        _vm.OnKeyDown(keyData)

        If keyData = (Keys.Alt Or Keys.Menu) Then
            frm_Principal.Focus()
            Return MyBase.ProcessCmdKey(msg, keyData)
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If


    End Function

End Class
