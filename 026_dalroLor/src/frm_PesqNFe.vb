' A Windows Forms dialog whose designer half declares the controls: text boxes, check boxes,
' panels, grids with their text columns, and three context menus. It also holds the state that its
' event handlers share: a data service, a database context, a flag, two integer codes and an
' integer type value. Because every control is declared WithEvents, any method with a Handles
' clause on these fields is wired up automatically once the field is assigned.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PesqNFe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent assigns them, so any
    ''' setup that touches a control must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base Dispose still runs if disposing the container throws, so the
        ' form's own resources are released either way.
        Try
            ' Skipped when disposing is False, as in finalizer cleanup, and when no component was
            ' ever placed in the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_UF As TextBox
    Friend WithEvents ed_Documento_Mod1 As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents X_Informar_NF_Mod1 As CheckBox
    Friend WithEvents X_informar_NF As CheckBox
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFE As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO_NFE As DataGridViewTextBoxColumn
    Friend WithEvents DS_UF As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents NR_CNPJ As DataGridViewTextBoxColumn
    Friend WithEvents DS_MODALIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_SERIE As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFE_NFE As DataGridViewTextBoxColumn
    Friend WithEvents pnlNotasReferenciadasItens As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Label12 As Label
    ''' <summary>
    ''' Each grid row action is reached through one of these context menus, each holding a single
    ''' menu item.
    ''' </summary>
    Friend WithEvents mnu_Popup_Item As ContextMenuStrip
    Friend WithEvents mnu_ExcluirNFeReferenciadaItem As ToolStripMenuItem
    Friend WithEvents pnlItemReferenciado As Panel
    Friend WithEvents dgvNotaItemReferenciado As DataGridView
    Friend WithEvents pnlItensNota As Panel
    Friend WithEvents dgvItensNota As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents dgvItemReferenciado As DataGridView
    Friend WithEvents mnu_Popup_Adicionar_Item As ContextMenuStrip
    Friend WithEvents mnu_ReferenciarItem As ToolStripMenuItem
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ITENS_REFERENCIADOS As DataGridViewTextBoxColumn
    Friend WithEvents mnu_Popup_Nfitem As ContextMenuStrip
    Friend WithEvents btnExcluirNotaReferenciada As ToolStripMenuItem
    Friend WithEvents NR_CHAVE_NFE_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO_ITENS As DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM_NOTA As DataGridViewTextBoxColumn

    ''' <summary>
    ''' No value is assigned here, so both fields are Nothing until some method sets them.
    ''' </summary>
    Private _buscarOutrasNotasServico As Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas.BuscarOutrasNotasServico
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto

    ''' <summary>
    ''' The flag starts False and both codes start at 0, so a handler reading them before they are
    ''' set sees those values.
    ''' </summary>
    Private VinculoPorItem As Boolean = False
    Private CodigoNotaVinculo As Integer = 0
    Private CodigoItemVinculo As Integer = 0
    ''' <summary>
    ''' Integer fields default to zero, so this one also starts at 0.
    ''' </summary>
    Private TipoFinalidade As Integer
End Class
