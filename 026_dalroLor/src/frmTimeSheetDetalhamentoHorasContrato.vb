' Hosts a WPF view inside a Windows Forms window and hands its view model the session context. The
' constructor builds the controls, then takes the view model from the hosted control's
' DataContext, and ProcessCmdKey then forwards every keystroke to it.
Imports System.Windows.Forms
Imports Mivorio.Empresarial

Partial Public Class frmTimeSheetDetalhamentoHorasContrato

    Private _vm As UI.ViewModels.TimeSheet.DetalhamentoHorasContratoViewModel

    Sub New()

        InitializeComponent()

        ' Must follow InitializeComponent, since ElementHost1 and its child exist only after that
        ' call.
        ConfigurarUserControl()
    End Sub

    Sub ConfigurarUserControl()
        Dim configuracao = New Dominio.ObjetosDeValor.ConfiguracaoPesquisa(GetType(Dominio.ObjetosDeValor.TimeSheet.ContratoDetalhamentoHoras),
                                                                           GetType(Servico.TimeSheet.DetalhamentoHorasContrato))

        Call Funcoes.ObterPermissoesUsuario(Me.Name)
        Me._vm = DirectCast(DirectCast(Me.ElementHost1.Child, UI.Views.TimeSheet.ucDetalhamentoHorasContrato).DataContext, UI.ViewModels.TimeSheet.DetalhamentoHorasContratoViewModel)
        ' The txt_Codigo and txt_Entidade texts of frm_Contratos_Gestao are read only once, here,
        ' so later edits there do not reach this view model.
        Me._vm.ConfigurarUserControl(configuracao, Variaveis.PermissoesUsuario, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, frm_Contratos_Gestao.txt_Codigo.Text, frm_Contratos_Gestao.txt_Entidade.Text)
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
