' Hosts a WPF view in a Windows Forms window and configures its view model once, from the
' constructor. It passes a search configuration pairing FechamentoPeriodoPesquisa with the
' FechamentoPeriodo service, the user's permissions, and the company and branch codes.
Imports System.Windows.Forms
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor

Public Class frmTimeSheetFechamentoPeriodo

    Private _vm As UI.ViewModels.TimeSheet.FechamentoPeriodoViewModel

    Sub New()

        InitializeComponent()

        ConfigurarUserControl()

    End Sub

    Sub ConfigurarUserControl()

        Dim configuracao = New ConfiguracaoPesquisa(GetType(TimeSheet.FechamentoPeriodoPesquisa), GetType(Servico.TimeSheet.FechamentoPeriodo))

        ' Runs before Variaveis.PermissoesUsuario is read two lines below, so the view model
        ' receives whatever this call, keyed by this form's Name, leaves there.
        Call Funcoes.ObterPermissoesUsuario(Me.Name)
        Me._vm = DirectCast(DirectCast(Me.ElementHost1.Child, UI.Views.TimeSheet.ucFechamentoPeriodo).DataContext, UI.ViewModels.TimeSheet.FechamentoPeriodoViewModel)
        Me._vm.ConfigurarUserControl(configuracao, Variaveis.PermissoesUsuario, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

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
