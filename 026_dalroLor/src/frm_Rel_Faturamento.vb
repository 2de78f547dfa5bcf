' Declares, within a designer-generated partial form class, the WithEvents fields for the form's
' text boxes, combo boxes, lookup buttons, labels and panels, plus three private fields holding a
' tab scheme, a database context and a price-table service.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, reassigning any of these control fields moves Handles-clause event wiring
    ''' from the old control to the new one.
    ''' </summary>
    Friend WithEvents txt_Estado As TextBox
    Friend WithEvents lbl_Estado As Label
    Friend WithEvents btn_Estado As Button
    Friend WithEvents label_Estado As Label
    ''' <summary>
    ''' Each option here pairs a Panel with a ComboBox and a Label, while lookups such as Serie_NF,
    ''' Entidade and Pedido pair a TextBox with a Button and two labels.
    ''' </summary>
    Friend WithEvents pnl_Agrupar_Estoque_Filiais As Panel
    Friend WithEvents cmb_Agrupar_Estoque_Filiais As ComboBox
    Friend WithEvents lab_Agrupar_Estoque_Filiais As Label
    Friend WithEvents pnl_Exibir_Detalhamento_Contratos As Panel
    Friend WithEvents cmb_Exibir_Detalhamento_Contratos As ComboBox
    Friend WithEvents lab_Exibir_Detalhamento_Contrato As Label
    Friend WithEvents pnl_Exibir_Outras_Notas As Panel
    Friend WithEvents lab_Exibir_Outras_Notas As Label
    Friend WithEvents cmb_Exibir_Outras_Notas As ComboBox
    Friend WithEvents pnl_Serie_NF As Panel
    Friend WithEvents txt_Serie_NF As TextBox
    Friend WithEvents lab_Serie_NF As Label
    Friend WithEvents lbl_Serie_NF As Label
    Friend WithEvents btn_Serie_NF As Button
    Friend WithEvents pnl_Gerar_Dados_Gerenciais_Compra As Panel
    Friend WithEvents lab_Gerar_Dados_Gerenciais_Compra As Label
    Friend WithEvents cmb_Gerar_Dados_Gerenciais_Compra As ComboBox
    Friend WithEvents cmb_Exibir_NCM_Controle_Selo_IPI As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents pnl_SubGrupo As Panel
    Friend WithEvents pnl_Entidade As System.Windows.Forms.Panel
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lab_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents txt_Pedido As System.Windows.Forms.TextBox
    Friend WithEvents lab_Pedido As System.Windows.Forms.Label
    Friend WithEvents btn_Pedido As System.Windows.Forms.Button
    Friend WithEvents lbl_Pedido As System.Windows.Forms.Label
    Friend WithEvents pnl_Pedido As System.Windows.Forms.Panel
    Friend WithEvents pnlTabelaPromocao As System.Windows.Forms.Panel
    Friend WithEvents btnTabelaPreco As System.Windows.Forms.Button
    Friend WithEvents txtTabelaPreco As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblDescricaoTabelaPreco As System.Windows.Forms.Label

    ''' <summary>
    ''' Private fields start as Nothing, so any use before assignment raises NullReferenceException.
    ''' </summary>
    Private Schema As nMivorio.TabOrder.TabOrderManager.TabScheme

    ''' <summary>
    ''' The context and the price-table service are private, so only this class's code can set or
    ''' replace them.
    ''' </summary>
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto
    Private _tabelaPrecoServico As Mivorio.Empresarial.Negocios.Estoque.TabelaPrecoServico
End Class
