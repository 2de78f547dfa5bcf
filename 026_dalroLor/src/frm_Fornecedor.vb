' Declares the fields of a Windows Forms window class: a toolbar with buttons and a drop-down
' menu, labels, text boxes, combo boxes, lookup buttons, status-strip labels, many layout panels
' and four plain state fields. The declarations hold no logic. Each control field is WithEvents,
' so any method whose Handles clause names that field receives the control's events. Assigning a
' different control to the field moves those handlers over to the new control.
Imports LinqToDB.Common
Imports dalroLor.My.Resources
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.IntegracaoBigData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Fornecedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts as Nothing. Code that disposes anything through this container must check for Nothing
    ''' first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The ToolStrip and its items are separate fields. Where each button appears on the strip is
    ''' set by the order in which items are added to it, not by this declaration order.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Labels and text boxes are declared as neighbours, but no declaration links one to another.
    ''' Any pairing comes only from where they are placed on the form.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_IE As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_NrCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Fantasia As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_CEP As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_Bairro As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Complemento As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_CxPostal As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_Letra As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_Numero As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_Endereco As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_Email As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txt_Site As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txt_Celular As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    ''' <summary>
    ''' Type names from here on are unqualified, so they depend on the project's imports. A
    ''' same-named type in an imported namespace such as Mivorio.Empresarial would make them
    ''' ambiguous.
    ''' </summary>
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    ''' <summary>
    ''' A Panel field only holds a reference. Which controls it hosts depends on what is added to
    ''' its Controls collection.
    ''' </summary>
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents cmb_Grade_Tributaria As ComboBox
    ''' <summary>
    ''' The drop-down's entries are ToolStripMenuItem fields, and each item raises its own Click. A
    ''' handler for an entry must therefore name the item field, not this button.
    ''' </summary>
    Friend WithEvents btn_SRF As ToolStripDropDownButton
    Friend WithEvents btn_Importar_Cadastro_Receita_Federal As ToolStripMenuItem
    Friend WithEvents btn_Importar_Cadastro_Sefaz_RS As ToolStripMenuItem
    Friend WithEvents txt_NrRegistro_Internacional As TextBox
    Friend WithEvents Label144 As Label
    ''' <summary>
    ''' The numbered panels are declared mostly in descending order, with Panel33 placed between
    ''' Panel19 and Panel18. Declaration order has no effect on stacking or docking, which follow
    ''' the order in which controls are added to their parent.
    ''' </summary>
    Friend WithEvents Panel39 As Panel
    Friend WithEvents Panel38 As Panel
    Friend WithEvents Panel37 As Panel
    Friend WithEvents Panel36 As Panel
    Friend WithEvents Panel35 As Panel
    Friend WithEvents Panel34 As Panel
    Friend WithEvents Panel32 As Panel
    Friend WithEvents Panel31 As Panel
    Friend WithEvents Panel30 As Panel
    Friend WithEvents Panel29 As Panel
    Friend WithEvents Panel28 As Panel
    Friend WithEvents Panel27 As Panel
    Friend WithEvents Panel26 As Panel
    Friend WithEvents Panel25 As Panel
    Friend WithEvents Panel24 As Panel
    Friend WithEvents Panel23 As Panel
    Friend WithEvents Panel22 As Panel
    Friend WithEvents Panel21 As Panel
    Friend WithEvents Panel20 As Panel
    Friend WithEvents Panel19 As Panel
    Friend WithEvents Panel33 As Panel
    Friend WithEvents Panel18 As Panel
    Friend WithEvents Panel17 As Panel
    Friend WithEvents Panel16 As Panel
    Friend WithEvents Panel15 As Panel
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Panel13 As Panel
    Friend WithEvents Panel12 As Panel
    Friend WithEvents Panel11 As Panel
    Friend WithEvents Panel10 As Panel
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lay_Produto As Panel
    Friend WithEvents Panel53 As Panel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label74 As Label
    Friend WithEvents cmb_Enviar_Boleto_PDF As ComboBox
    Friend WithEvents cmb_Enviar_Danfe_PDF As ComboBox
    Friend WithEvents Label73 As Label
    Friend WithEvents btn_Configuracao_Impostos As ToolStripMenuItem
    Friend WithEvents Label43 As Label
    Friend WithEvents cmb_ExibirMovimentacao As ComboBox
    ''' <summary>
    ''' Buttons here sit beside a TextBox and a Label of matching name, such as
    ''' txtContaGerencialCompras, lblContabilContaGerencialCompras and btnContaGerencialCompras.
    ''' These fields are independent, so any code that changes one must keep the other two in step
    ''' itself.
    ''' </summary>
    Friend WithEvents btn_Operadora_Celular As Button
    Friend WithEvents lbl_Operadora_Celular As Label
    Friend WithEvents txt_Operadora_Celular As TextBox
    Friend WithEvents Label156 As Label
    Friend WithEvents Label134 As Label
    Friend WithEvents txt_ContaCtb_Depesas As TextBox
    Friend WithEvents ChavesPToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel40 As Panel
    ''' <summary>
    ''' The combo boxes declared here have no items or selection of their own. SelectedIndex stays
    ''' -1 until items are added and one is chosen.
    ''' </summary>
    Friend WithEvents cmbDescontaRetencao As ComboBox
    Friend WithEvents Label48 As Label
    Friend WithEvents txtContabilCentroCustoCompra As TextBox
    Friend WithEvents Label50 As Label
    Friend WithEvents lblContabilCentroCustoCompra As Label
    Friend WithEvents btnContabilCentroCustoCompra As Button
    Friend WithEvents txtContaGerencialCompras As TextBox
    Friend WithEvents Label56 As Label
    Friend WithEvents lblContabilContaGerencialCompras As Label
    Friend WithEvents btnContaGerencialCompras As Button
    Friend WithEvents txtHistoricoVariacao As TextBox
    Friend WithEvents Label52 As Label
    Friend WithEvents lblHistoricoVariacao As Label
    Friend WithEvents btnHistoricoVariacao As Button
    Friend WithEvents txtContaContabilVariacao As TextBox
    Friend WithEvents Label65 As Label
    Friend WithEvents lblContaContabilVariacao As Label
    Friend WithEvents btnContaContabilVariacao As Button

    ''' <summary>
    ''' Dim at class level makes these Private instance fields, and they start as Nothing. VB's =
    ''' operator treats Nothing as equal to an empty string. Calling a String method on them before
    ''' assignment throws NullReferenceException.
    ''' </summary>
    Dim CEP As String
    Dim Ds_UF As String
    ''' <summary>
    ''' Public, so any code holding a reference to the form can read or set it. It starts as False.
    ''' </summary>
    Public X_ESTRANGEIRA As Boolean

    ''' <summary>
    ''' Private and False until code in this class sets it.
    ''' </summary>
    Private habilitarCamposCidasc As Boolean

End Class
