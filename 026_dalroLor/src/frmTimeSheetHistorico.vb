' Wraps a WPF view in a Windows Forms window. Unlike the other windows here, its search
' configuration names only the Historico entity type, and the view model gets just that
' configuration and the permissions.
Imports System.Windows.Forms
Imports Mivorio.Empresarial

Public Class frmTimeSheetHistorico

    Private _vm As UI.ViewModels.TimeSheet.HistoricoViewModel

    Sub New()
        ' Esta chamada é exigida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização depois da chamada InitializeComponent().

        Me.ConfigurarUserControl()
    End Sub

    Sub ConfigurarUserControl()

        Dim configuracao = New Dominio.ObjetosDeValor.ConfiguracaoPesquisa(GetType(Dominio.Entidades.TimeSheet.Historico))

        Call Funcoes.ObterPermissoesUsuario(Me.Name)
        ' DirectCast throws InvalidCastException if the hosted child or its DataContext is not the
        ' expected type, so a mismatch fails at construction rather than on the first keystroke.
        Me._vm = DirectCast(DirectCast(Me.ElementHost1.Child, UI.Views.TimeSheet.ucHistorico).DataContext, UI.ViewModels.TimeSheet.HistoricoViewModel)
        Me._vm.ConfigurarUserControl(configuracao, Variaveis.PermissoesUsuario)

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
