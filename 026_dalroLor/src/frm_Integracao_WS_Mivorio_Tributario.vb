' Declares the designer-generated half of a Windows Forms window: a toolbar with buttons and a
' progress bar, a folder picker, filter text boxes paired with lookup buttons and labels, a tree
' view, a checked option list, a grouping combo box, and two 64-bit counters. The constructor
' calls InitializeComponent, so every control field is populated once New returns. Dispose
' releases the designer's component container before handing off to the base form.
Imports System.ComponentModel

Imports iTextSharp.text
Imports System.Math
Imports iTextSharp.text.pdf

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Threading.Thread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any code that touches the WithEvents control fields must run after InitializeComponent,
    ''' because until then those fields are Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container can be Nothing when no component needed one, so the guard avoids a
            ' NullReferenceException; the check runs only on an explicit Dispose, not during
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this is in Finally, the base form still releases its window resources even
            ' if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves those handlers to it.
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
    Friend WithEvents lab_Cupom_Agrupado As Label
    Friend WithEvents cmb_Agrupar_Saidas_Cupom_Fiscal As ComboBox
    Friend WithEvents lbl_Entidade As Label
    Friend WithEvents btn_Entidade As Button
    Friend WithEvents lab_Entidade As Label
    Friend WithEvents txt_Entidade As TextBox

    '---------------------------------------------------------------------------------------------
    ' Declara as variáveis
    '---------------------------------------------------------------------------------------------
    Dim Nr_Registro_Atual As Int64
    ''' <summary>
    ''' Like Nr_Registro_Atual, this class-level Dim is private to the form and starts at zero for
    ''' each new instance.
    ''' </summary>
    Dim Nr_Registro As Int64

End Class
