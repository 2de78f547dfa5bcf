' Shows a maximized Windows Forms window hosting a WPF view for an employee number given by the
' caller. That number reaches the view model together with the permissions, the company and branch
' codes and the frmTimeSheet default instance, and keystrokes are then forwarded to that view
' model.
Imports System.Windows.Forms
Imports Mivorio.Empresarial

Public Class frmTimeSheetLancamentosFuncionarioNegado
    Private _vm As UI.ViewModels.TimeSheet.LancamentoHoraFuncionarioNegadoViewModel

    Sub New(funcionario As Integer)

        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização depois da chamada InitializeComponent().

        Me.ConfigurarUserControl(funcionario)


        Me.WindowState = FormWindowState.Maximized

    End Sub

    Public Sub ConfigurarUserControl(funcionario As Integer)

        Call Funcoes.ObterPermissoesUsuario(Me.Name)
        Dim configuracao = New Dominio.ObjetosDeValor.ConfiguracaoPesquisa(GetType(Dominio.ObjetosDeValor.TimeSheet.TimeSheet),
                                                                           GetType(Servico.TimeSheet.Timesheet))

        ' This form's view lives in ElementHost2, not ElementHost1 as in the other time-sheet
        ' windows.
        Me._vm = DirectCast(DirectCast(Me.ElementHost2.Child, UI.Views.TimeSheet.ucLancamentosHoraFuncionarioNegado).DataContext, UI.ViewModels.TimeSheet.LancamentoHoraFuncionarioNegadoViewModel)
        ' frmTimeSheet is the VB default instance, so the view model works with that shared form
        ' object rather than a new one.
        Me._vm.ConfigurarUserControl(configuracao, Variaveis.PermissoesUsuario, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, funcionario, frmTimeSheet)

    End Sub


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        _vm.OnKeyDown(keyData)

        If keyData = (Keys.Alt Or Keys.Menu) Then
            frm_Principal.Focus()
            Return MyBase.ProcessCmdKey(msg, keyData)
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function
End Class
