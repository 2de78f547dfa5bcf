' Hosts a WPF time sheet control inside a WinForms form and configures its view model during
' construction. ConfigurarUserControl loads the permissions, restricts the search to the logged
' user's employee when one is linked, and hands the search configuration and session codes to the
' view model. ProcessCmdKey forwards every key to that view model before the normal key handling.
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet
Imports Mivorio.Empresarial.UI.ViewModels.TimeSheet


Public Class frmTimeSheet

    Sub New()

        ' Esta chamada é requerida pelo designer.
        InitializeComponent()

        ' Adicione quaisquer inicializações após a chamada InitializeComponent().
        ConfigurarUserControl()
    End Sub

    ''' <summary>
    ''' Configura o UserControl
    ''' </summary>
    Public Sub ConfigurarUserControl()

        Funcoes.ObterPermissoesUsuario(Name)

        '' 39352/39383
        '' Motivo: Filtra o Funcionario logado
        Dim Filter As String = ""
        ' A positive employee code limits the search to that employee; otherwise the filter stays
        ' empty and nothing is restricted.
        If Variaveis.Codigo_Usuario_Funcionario > 0 Then
            Filter = " CD_FUNCIONARIO = " & Variaveis.Codigo_Usuario_Funcionario
        End If

        Dim configuracaoPesquisa As New ConfiguracaoPesquisa(GetType(Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet.TimeSheet), GetType(Mivorio.Empresarial.Servico.TimeSheet.Timesheet), Filter, False)
        ' The hosted control's DataContext must already be a TimeSheetViewModel, or DirectCast
        ' throws; _vm must be set here before ProcessCmdKey uses it.
        _vm = DirectCast(CType(ElementHost1.Child, Mivorio.Empresarial.UI.Views.TimeSheet.ucTimeSheet).DataContext, TimeSheetViewModel)
        _vm.ConfigurarUserControl(configuracaoPesquisa, Variaveis.PermissoesUsuario, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario_Funcionario)
    End Sub

    Dim _vm As TimeSheetViewModel


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        _vm.OnKeyDown(keyData)
        ' With this exact key combination, the main form gets focus before the base key handling
        ' runs.
        If (keyData = (System.Windows.Forms.Keys.RButton Or System.Windows.Forms.Keys.ShiftKey Or System.Windows.Forms.Keys.Alt)) Then
            frm_Principal.Focus()
            Return MyBase.ProcessCmdKey(msg, keyData)
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function
End Class
