' Declares the designer-managed half of a Windows Forms window: it holds the form's controls as
' WithEvents fields and four private values that persist for the life of the form. The constructor
' runs InitializeComponent before anything else, and Dispose releases the component container
' before handing cleanup to the base form.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports iTextSharp.text.pdf

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Integracao_Pedido_Web
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method of the class attach to these controls' events through a Handles
    ''' clause, and Friend makes the controls reachable from the rest of the assembly.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents fdb_DestinoArquivo As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TreeView As System.Windows.Forms.TreeView
    Friend WithEvents ckd_Opcoes As System.Windows.Forms.CheckedListBox
    Friend WithEvents txt_Processados As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents cmb_ProdutoEstoque As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_Valida_Data_Cliente As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' With no initializer, these two Int64 fields start at zero, the same value
    ''' Cod_Empresa_Pedido_Web is given explicitly.
    ''' </summary>
    Private Nr_Registro_Atual As Int64
    Private Nr_Registro As Int64
    Private Ds_Usuario_QE As String = ""
    Private Cod_Empresa_Pedido_Web As Int64 = 0

    ''' <summary>
    ''' InitializeComponent is the first call, so the control fields are set before any later
    ''' constructor code could use them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing is True) and
            ' only when the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
