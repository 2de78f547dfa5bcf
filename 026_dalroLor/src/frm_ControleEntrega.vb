' Declares the controls and data fields of a Windows Forms delivery-control form, as one part of a
' partial class that other parts share. The toolstrip buttons, the pick-up point text box, button
' and labels, the origin combo box and two sets of grid columns are WithEvents fields, so handlers
' elsewhere in the class can attach to them with Handles clauses. Three ADODB recordsets, a
' BancoContexto reference and two status fields hold state for the life of the form. The
' constructor only calls InitializeComponent, and Dispose releases the designer's component
' container before the base form.
Imports ADODB
Imports Mivorio.Empresarial.BD

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_ControleEntrega
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method in the partial class handle these buttons' Click events through a
    ''' Handles clause, without calling AddHandler.
    ''' </summary>
    Friend WithEvents btnCarga As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnConferencia As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_PontoRetirada As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_PontoRetirada As System.Windows.Forms.Button
    Friend WithEvents lbl_PontoRetirada As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ImprimirRelatorioCargaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelarEntregaDoItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEstornarEntrega As System.Windows.Forms.ToolStripButton
    Friend WithEvents RelatóriosGerenciaisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnColunasGrid As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' These order-level grid columns run through colCD_EMPRESA; the item-level columns begin at
    ''' colCD_ITEM.
    ''' </summary>
    Friend WithEvents colCD_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colORIGEM_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDT_ATUALIZACAO_ENTREGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVENDEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_ENDERECO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOBS_ORCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSTATUS_ENTREGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_VENDEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_SERIE_NF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_EMPRESA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbOrigem As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents colCD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_CODBARRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOBS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_PONTO_RETIRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPONTO_RETIRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_LOCALIZACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE_ENTREGAR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE_ENTREGUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_TRANSITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE_RESTANTE As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' This is the only checkbox column, so its cells hold a checked value while every other column
    ''' holds text.
    ''' </summary>
    Friend WithEvents colENTREGUE As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colSTATUS_ENTREGA_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Class-level Dim fields are Private. Each New recordset is created by a field initializer,
    ''' which runs before the constructor body, so each form instance gets its own three recordsets.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim statusEntrega As String = ""
    Dim TbEntrega As New ADODB.Recordset
    Dim TbEntregaItens As New ADODB.Recordset
    ''' <summary>
    ''' _contexto has no initializer, so it stays Nothing until some code assigns it; reading its
    ''' members before then raises a NullReferenceException.
    ''' </summary>
    Dim _contexto As BancoContexto
    ''' <summary>
    ''' devolucaoTotal starts as False, the Boolean default, until code sets it.
    ''' </summary>
    Dim devolucaoTotal As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the component container
        ' throws.
        Try
            ' components stays Nothing when no component was added to the container. When
            ' disposing is False, the call comes from finalization, and the managed container is
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing disposing through lets the base Form release its own handle and child
            ' controls in the same mode.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
