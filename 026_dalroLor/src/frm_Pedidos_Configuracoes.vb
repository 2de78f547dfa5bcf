' Declares, as the designer-generated part of a Windows Forms form, the labels, text boxes, combo
' boxes, check boxes, panels and group box of a settings screen, plus one private service field.
' Each control is a Friend WithEvents field, so Handles-clause handlers in the class can bind to
' it and code in the same assembly can reach it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Pedidos_Configuracoes
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every WithEvents field holds Nothing until assigned, and reassigning one moves its
    ''' Handles-clause handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents Label73 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Panel6 As Panel
    Friend WithEvents cmbIntervalo As ComboBox
    Friend WithEvents Label83 As Label
    Friend WithEvents cmbTipoIntegracao As ComboBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Label82 As Label
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label79 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label81 As Label
    Friend WithEvents labIntervalo As Label
    Friend WithEvents lb_ProcessarImpostosApiEmpresarialServerAppDescritivo As Label
    Friend WithEvents lb_ProcessarImpostosApiEmpresarialServerApp As Label
    Friend WithEvents cmb_ProcessarImpostosApiEmpresarialServerApp As ComboBox
    Friend WithEvents cmb_Metodo_DescontoRateado As ComboBox
    Friend WithEvents Label85 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Panel8 As Panel
    Friend WithEvents cmbEnviaBloqueio As ComboBox
    Friend WithEvents Label78 As Label
    Friend WithEvents cmbIntegrarProdutoPorCodigoInteligente As ComboBox
    Friend WithEvents Label86 As Label
    Friend WithEvents pnlRotinasIntegracaoAutomatizadaMercos As Panel
    Friend WithEvents Label77 As Label
    ''' <summary>
    ''' The eight check boxes from here on are independent fields, so any combination of them can be
    ''' checked at once.
    ''' </summary>
    Friend WithEvents cbIntegrarEstoqueMercos As CheckBox
    Friend WithEvents cbIntegrarNotasFiscaisMercos As CheckBox
    Friend WithEvents cbIntegrarPedidosMercos As CheckBox
    Friend WithEvents cbIntegrarFinanceiroMercos As CheckBox
    Friend WithEvents cbExportarClientesMercos As CheckBox
    Friend WithEvents cbIntegrarPromocoesMercos As CheckBox
    Friend WithEvents cbImportarClientesMercos As CheckBox
    Friend WithEvents cbIntegrarProdutosMercos As CheckBox
    Friend WithEvents Panel7 As Panel
    Friend WithEvents cmbIntegracaoAutomatizada As ComboBox
    Friend WithEvents Label72 As Label
    Friend WithEvents txtMobileChaveAplicacao As TextBox
    Friend WithEvents Label71 As Label
    Friend WithEvents txtMobileChaveEmpresa As TextBox
    Friend WithEvents Label80 As Label
    Friend WithEvents cmbAmbienteIntegracaoMobile As ComboBox
    Friend WithEvents Label2 As Label
    ''' <summary>
    ''' Unlike the other cmb-prefixed fields, this one is typed TextBox, so it takes free text
    ''' rather than a list choice.
    ''' </summary>
    Friend WithEvents cmbIntegracaoAutomatizadaTempo As TextBox
    Friend WithEvents Label84 As Label
    Friend WithEvents cmbIntegrarGradeTributaria As ComboBox

    ''' <summary>
    ''' Private and not WithEvents, so only this class's own members can use it and no Handles
    ''' clause can bind to it.
    ''' </summary>
    Private _pedidoServico As Mivorio.Empresarial.Negocios.Faturamento.PedidoServico
End Class
