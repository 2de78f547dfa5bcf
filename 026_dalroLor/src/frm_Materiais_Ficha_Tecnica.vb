' Declares the fields of a Windows Forms form: labels, text boxes, buttons, combo boxes, toolbar
' items and grid columns, plus ADODB recordsets and a few counters and string arrays that act as
' per-instance state. The constructor builds the controls by calling InitializeComponent. Dispose
' then releases the component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Materiais_Ficha_Tecnica
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these as WithEvents lets Handles clauses elsewhere in the class bind to the
    ''' controls' events. Each field is Nothing until something assigns it, so code that touches a
    ''' control must run after construction.
    ''' </summary>
    Friend WithEvents lbl_Tabela_Consumo As System.Windows.Forms.Label
    Friend WithEvents btn_Tabela_Consumo As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Tabela_Consumo As System.Windows.Forms.TextBox
    Friend WithEvents txt_Regra_Tabela_Consumo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Regra_Tabela_Consumo As System.Windows.Forms.Button
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Detalhamento_Informacao_Adicional As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Setor As System.Windows.Forms.Label
    Friend WithEvents btn_Setor As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_Setor As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents btn_Almoxarifado As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Almoxarifado As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ed_VlCusto_Total As System.Windows.Forms.TextBox
    Friend WithEvents btn_Historico_Atualizacao_Ficha_Tecnica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmb_Gerar_NF_Faturamento As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Excluir_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label14 As Label
    Friend WithEvents txt_PrPerda As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Cmb_ValorCusto_Como_ValorFaturamento As ComboBox
    ''' <summary>
    ''' These grid column fields follow the same WithEvents pattern as the controls above.
    ''' </summary>
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_FICHA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_FICHA_TECNICA_NOME As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents lbl_ID_Item_Ficha_Tecnica As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents cmbOrdemCascata As ComboBox

    ''' <summary>
    ''' Field initializers give each form instance its own recordset objects, and they run before
    ''' the constructor body.
    ''' </summary>
    Dim TbFicha_Tecnica_Itens As ADODB.Recordset = New ADODB.Recordset
    Dim TbFicha_Tecnica_Total As ADODB.Recordset = New ADODB.Recordset
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Integer fields start at 0 unless something sets them.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Linha_Atual As Integer
    Dim Cd_Item_Ficha As Integer = 0

    ''' <summary>
    ''' Bound 0 gives each array a single element, initially Nothing; it must be resized with ReDim
    ''' before it can hold more values.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even when disposing the container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, where disposing is True,
            ' and only when a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
