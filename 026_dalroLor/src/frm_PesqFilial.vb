' Declares the controls and public fields of a branch search window and handles its disposal. The
' controls are a filter panel with a text box and two combo boxes, a BindingNavigator toolbar with
' its own action buttons, a status strip, and a grid with eight text columns. The constructor only
' calls InitializeComponent, and the public form fields and campoEmpresa stay open for other code
' to assign.
Imports dalroLor.Contratos
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_PesqFilial
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields have no initializer, so each stays Nothing until InitializeComponent
    ''' assigns it, and Handles clauses only fire once it has been set.
    ''' </summary>
    Friend WithEvents pnl_Filtros_Pesquisa As System.Windows.Forms.Panel
    Friend WithEvents txt_Texto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Metodo As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Campos As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Besides the standard move and position items, this toolbar also holds the help, search,
    ''' multi-select, information and exit buttons.
    ''' </summary>
    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_MultiSelecao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' The eight column fields below all belong to this grid.
    ''' </summary>
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CNPJ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_ATIVA_PESQUISA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_EMPRESA_MIVORIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL_MIVORIO As System.Windows.Forms.DataGridViewTextBoxColumn

    Private txt_Relatorio As String
    Private lbl_Relatorio As String


    ''' <summary>
    ''' Public and starting as an empty string, so reading it before any assignment never gives
    ''' Nothing.
    ''' </summary>
    Public campoEmpresa As String = ""
    ''' <summary>
    ''' These four references default to Nothing, so any code that reads them has to check which
    ''' one, if any, was assigned.
    ''' </summary>
    Public frmControleEntrega As frm_ControleEntrega
    Public frmControleEntregaMontagemCarga As frm_ControleEntregaMontagemCarga
    Public frmControleEntregaConferenciaCarga As frm_ControleEntregaConferencia
    Public frmVolumetria As frm_Volumetria

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, managed objects are skipped. The check on Nothing also
            ' covers a form that never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base Dispose still runs even if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
