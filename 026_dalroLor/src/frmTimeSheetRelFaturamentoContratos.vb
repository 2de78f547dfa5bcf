' Runs the contract-billing time-sheet report from a hosted WPF filter control. The view model is
' read from the control's DataContext and seeded with company, branch, 0 and the main form's
' period. Its ExecutaRelatorio is re-raised as a parameterless event, then the filter is copied
' into shared globals before Centra_Relatorio opens the billing layout.
Imports System.Windows.Media.Animation
Imports Mivorio.Empresarial.UI.ViewModels.TimeSheet

Public Class frmTimeSheetRelFaturamentoContratos

    Private WithEvents _vm As RelFaturamentoContratosViewModel

    Event executaRelatorio()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ConfigurarUserControl()

    End Sub


    Private Sub OnExecutaRelatorio(item As Object) Handles _vm.ExecutaRelatorio


        RaiseEvent executaRelatorio()


        frm_Principal.Dt_Inicial_Relatorios = CStr(_vm.objeto.dtInicial.Value)
        frm_Principal.Dt_Final_Relatorios = CStr(_vm.objeto.dtFinal.Value)
        frm_Principal.X_Sintetico_Relatorios = _vm.indiceModelo
        Imp_Estilo = 1
        Ds_Formula_Relatorio = _vm.sql
        frm_Chamou = "frmFaturamentoContratoTimeSheet"

        Call Centra_Relatorio("rel_Faturamento_Contrato_Relacao_TimeSheet.lay", "Time Sheet - Faturamento Contratos", "Faturamento Contratos", Nothing, "", 0)

    End Sub

    Public Sub ConfigurarUserControl()

        ' The period text must contain "à"; otherwise indexing element 1 of the split throws.
        Dim vngDatas() As String = Split(frm_Principal.st_Periodo.Text, "à")
        Dim vngData_de As String = vngDatas(0)
        Dim vngData_ate As String = vngDatas(1)

        _vm = DirectCast(DirectCast(Me.ElementHost1.Child, Mivorio.Empresarial.UI.Views.TimeSheet.ucRelFaturamentoContratos).DataContext, RelFaturamentoContratosViewModel)

        _vm.ConfigurarUserControl(New Object() {Codigo_Empresa, Codigo_Filial, 0, vngData_de, vngData_ate, Codigo_Usuario})

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Every key reaches the view model first; the combination tested below also moves focus to
        ' the main form before base processing.
        _vm.OnKeyDown(keyData)
        If keyData = (CType(Keys.RButton + Keys.ShiftKey + Keys.Alt, Keys)) Then
            frm_Principal.Focus()
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
