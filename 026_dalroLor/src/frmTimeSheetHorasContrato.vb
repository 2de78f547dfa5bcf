' Hosts a WPF view in a Windows Forms window. At construction it configures the view model with a
' HorasContrato search, the permissions and the branch's decimal-place setting for unit values.
Imports System.Windows.Forms
Imports Mivorio.Empresarial

Public Class frmTimeSheetHorasContrato

    Private _vm As UI.ViewModels.TimeSheet.HorasContratoViewModel

    Sub New()

        InitializeComponent()

        ConfigurarUserControl()

    End Sub

    Public Sub ConfigurarUserControl()
        Dim configuracao = New Dominio.ObjetosDeValor.ConfiguracaoPesquisa(GetType(Dominio.Entidades.TimeSheet.HorasContrato))

        Call Funcoes.ObterPermissoesUsuario(Me.Name)
        Me._vm = DirectCast(DirectCast(Me.ElementHost1.Child, UI.Views.TimeSheet.ucHorasContrato).DataContext, UI.ViewModels.TimeSheet.HorasContratoViewModel)
        Me._vm.ConfigurarUserControl(configuracao, Variaveis.PermissoesUsuario, Variaveis.ConfiguracaoFilial.nrCasasDecimaisValorUnitario)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        _vm.OnKeyDown(keyData)

        ' A bare Alt press arrives as Keys.Menu with the Alt modifier, matching this value, and
        ' the main window then takes focus. Both branches still defer to the base handler.
        If keyData = (Keys.Alt Or Keys.Menu) Then
            frm_Principal.Focus()
            Return MyBase.ProcessCmdKey(msg, keyData)
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If


    End Function

End Class
