' Declares the fields of a Windows Forms form: a toolbar of command buttons, labeled text boxes
' for registration, address and contact data, lookup buttons paired with caption labels, a combo
' box, a menu item, many plain panels, and four private state fields. Every control field from the
' toolbar down is declared WithEvents. Any method of the class with a Handles clause naming one of
' them is therefore hooked to whatever control object the field currently holds. The fields only
' hold references; nothing here creates, sizes or places a control. The imported namespaces are
' just brought into scope for the class's code.
Imports Microsoft.Web.WebView2.Core
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.FormBase
Imports Mivorio.ViaCep

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Vendedor
    Inherits System.Windows.Forms.Form

    'Usado pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new ToolStrip makes Visual Basic detach
    ''' Handles-bound handlers from the old object and attach them to the new one. Until the field
    ''' is assigned, such handlers receive no events.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The labels share numbered designer names; the numbers do not match the text boxes they sit
    ''' beside, so match labels to inputs by layout, not by name.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_IE As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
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
    ''' <summary>
    ''' The panel fields are not in numeric order (Panel28 sits between Panel14 and Panel13).
    ''' Declaration order has no effect on z-order or docking; those come from the order controls
    ''' are added to a container.
    ''' </summary>
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lay_Produto As Panel
    Friend WithEvents Panel27 As Panel
    Friend WithEvents Panel26 As Panel
    Friend WithEvents Panel25 As Panel
    Friend WithEvents Panel24 As Panel
    Friend WithEvents Panel23 As Panel
    Friend WithEvents Panel22 As Panel
    Friend WithEvents Panel21 As Panel
    Friend WithEvents Panel20 As Panel
    Friend WithEvents Panel19 As Panel
    Friend WithEvents Panel18 As Panel
    Friend WithEvents Panel17 As Panel
    Friend WithEvents Panel16 As Panel
    Friend WithEvents Panel15 As Panel
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Panel28 As Panel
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
    ''' <summary>
    ''' A ToolStripMenuItem is not a Control, so it can only be shown inside a ToolStrip or menu,
    ''' not inside a panel.
    ''' </summary>
    Friend WithEvents btn_Centro_Custos_Pedidos As ToolStripMenuItem
    Friend WithEvents lay_Almoxarifado As Panel
    Friend WithEvents txt_Almoxarifado As TextBox
    Friend WithEvents lab_Almoxarifado As Label
    Friend WithEvents btn_Almoxarifado As Button
    Friend WithEvents lbl_Almoxarifado As Label
    Friend WithEvents btn_Operadora_Celular As Button
    Friend WithEvents lbl_Operadora_Celular As Label
    Friend WithEvents txt_Operadora_Celular As TextBox
    Friend WithEvents Label156 As Label
    Friend WithEvents pnl_Filial As Panel
    Friend WithEvents txt_Filiais As TextBox
    Friend WithEvents Label148 As Label
    Friend WithEvents Label149 As Label
    ''' <summary>
    ''' The combo's selected value is read from SelectedIndex or SelectedItem; an empty combo gives
    ''' SelectedIndex -1 and SelectedItem Nothing.
    ''' </summary>
    Friend WithEvents cmbBloquearNFVenda As ComboBox
    Friend WithEvents Label159 As Label
    Friend WithEvents btnBuscarCep As Button

    ''' <summary>
    ''' A Dim at class level is Private to the class. This String stays Nothing until some code
    ''' assigns it.
    ''' </summary>
    Dim CEP As String
    Dim Ds_UF As String
    Dim frm_Detalhamento As String
    ''' <summary>
    ''' Byte holds only 0 to 255 and starts at 0. Assigning a larger or negative value raises an
    ''' OverflowException.
    ''' </summary>
    Dim Usa_Controle_por_Almoxarifado As Byte

End Class
