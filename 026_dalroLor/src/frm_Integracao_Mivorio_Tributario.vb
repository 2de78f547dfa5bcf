' Designer-side half of a Windows Forms form that declares its controls as Friend WithEvents
' fields: a toolbar with buttons and a progress bar, a folder dialog, text boxes, labels, buttons,
' a tree view, a checked list and a combo box, plus two Long counters. The constructor delegates
' all setup to InitializeComponent, and Dispose releases the components container before handing
' off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Integracao_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marked DebuggerNonUserCode so the debugger steps over it, and all setup is delegated to
    ''' InitializeComponent.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if releasing the components container
        ' throws, so the base form's own handles are still freed.
        Try
            ' The container is released only on an explicit Dispose (disposing True), not during
            ' finalization, and the Nothing check skips it when no container was ever assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These fields are declared WithEvents so Handles clauses elsewhere in the class can attach to
    ''' the controls, and assigning a new instance to one of these fields moves its handlers to that
    ''' instance.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents fdb_DestinoArquivo As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TreeView As System.Windows.Forms.TreeView
    Friend WithEvents txt_NrDocumento_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDocumento_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Processados As System.Windows.Forms.TextBox
    Friend WithEvents ckd_Opcoes As System.Windows.Forms.CheckedListBox
    Friend WithEvents txt_SerieNF As System.Windows.Forms.TextBox
    Friend WithEvents btn_SerieNF As System.Windows.Forms.Button
    Friend WithEvents lbl_SerieNF As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lab_Cupom_Agrupado As System.Windows.Forms.Label
    Friend WithEvents cmb_Agrupar_Saidas_Cupom_Fiscal As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents lab_Entidade As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox

#Region " Declarações "

    ''' <summary>
    ''' Both counters are Long and start at zero in each new instance of the form.
    ''' </summary>
    Dim Nr_Registro_Atual As Long
    Dim Nr_Registro As Long

#End Region

End Class
