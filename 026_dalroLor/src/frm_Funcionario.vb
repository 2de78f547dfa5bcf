' Declares the fields of a Windows Forms window: the toolbar buttons and separators, the labels
' and text boxes for name, registration number, address and contact data, several panels, a WPF
' element host, two fields of the ucPesquisaDepartamento control, and two private strings. Every
' field marked WithEvents can be named in a Handles clause, so event handlers bind to whatever
' instance the field holds. The strings and the second ucPesquisaDepartamento field are form state
' rather than designer controls, and they start as Nothing until something assigns them.
Imports System.Drawing.Printing
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Funcionario
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because this and the other toolbar fields are WithEvents, assigning a new ToolStrip or
    ''' button detaches the Handles-bound handlers from the old instance and attaches them to the
    ''' new one.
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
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
    Friend WithEvents txt_Fax As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txt_DDD_Celular As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents btn_Operadora_Celular As System.Windows.Forms.Button
    Friend WithEvents lbl_Operadora_Celular As System.Windows.Forms.Label
    Friend WithEvents txt_Operadora_Celular As System.Windows.Forms.TextBox
    Friend WithEvents Label156 As System.Windows.Forms.Label
    Friend WithEvents pnl_Filial As Panel
    Friend WithEvents txt_Filiais As TextBox
    Friend WithEvents Label148 As Label
    Friend WithEvents Label149 As Label
    ''' <summary>
    ''' ElementHost comes from System.Windows.Forms.Integration and embeds WPF content inside this
    ''' WinForms form, so anything it hosts follows WPF layout and input rules, not WinForms ones.
    ''' </summary>
    Friend WithEvents ehtDepartamento As Integration.ElementHost
    Friend WithEvents pnl_HoraExpediente As Panel
    Friend WithEvents Label40 As Label
    Friend WithEvents cmbBloquearNFVenda As ComboBox
    Friend WithEvents Label159 As Label
    Friend WithEvents txthoraExpediente As TextBox
    Friend WithEvents pnl_Gerente As Panel
    Friend WithEvents txtGerente As TextBox
    Friend WithEvents lbl_Gerente As Label
    Friend WithEvents btnGerente As Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents pnl_Departamento As System.Windows.Forms.Panel
    ''' <summary>
    ''' This field has no WithEvents, so no Handles clause can name it. Its events need AddHandler,
    ''' or must reach code through the WithEvents field of the same type declared at the end of the
    ''' class.
    ''' </summary>
    Friend UcPesquisaDepartamento1 As ucPesquisaDepartamento
    Friend WithEvents pnl_Expediente As System.Windows.Forms.Panel
    Friend WithEvents txt_Expediente As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents pnl_BloquearNfVenda As System.Windows.Forms.Panel
    Friend WithEvents btn_Expediente As System.Windows.Forms.Button
    Friend WithEvents lbl_descricao As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike the buttons above it, this is a ToolStripMenuItem, so it appears as a menu entry
    ''' rather than a flat button. It still raises Click for a Handles clause.
    ''' </summary>
    Friend WithEvents btn_Feriados_Folgas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents txtCadastroProfissionalCidasc As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    ''' <summary>
    ''' A WithEvents Button whose Click can be bound by Handles, in the same way as the other
    ''' buttons on the form.
    ''' </summary>
    Friend WithEvents btnBuscarCep As Button

    ''' <summary>
    ''' This string and Ds_UF are private to the form and shared by all of its methods. They stay
    ''' Nothing until assigned, so any code that reads them must allow for Nothing.
    ''' </summary>
    Private CEP As String
    Private Ds_UF As String
    ''' <summary>
    ''' This field has the same type as UcPesquisaDepartamento1 but is declared WithEvents, so
    ''' Handles clauses bind to whichever instance is stored here. Until it is assigned, no handler
    ''' fires, even if a control of this type exists on the form.
    ''' </summary>
    Private WithEvents ucPesqDepartamentoEvent As ucPesquisaDepartamento
End Class
