' Declares the controls and private state of a Windows Forms dialog made of combo boxes, text
' boxes, labels, buttons, a group box and a toolbar button. When the form is constructed, the
' field initializers first create the two ADODB recordsets, the DataSet and the BindingSource. The
' constructor then calls InitializeComponent to build the controls. Dispose later releases the
' designer's component container before handing off to the base Form cleanup.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Filial_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally guarantees the base cleanup still runs if releasing the container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), not from
            ' finalization, and only if the designer created a container.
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
    ''' WithEvents lets methods in this partial class attach to these controls with Handles clauses,
    ''' and Friend exposes them to the rest of the assembly.
    ''' </summary>
    Friend WithEvents cmb_Grupo_III As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cmb_Grupo_IV As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmb_Grupo_II As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cmb_Grupo_I As System.Windows.Forms.ComboBox
    Friend WithEvents txt_RespMapas_PF As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btn_RespMapas_PF As System.Windows.Forms.Button
    Friend WithEvents lbl_RespMapas_PF As System.Windows.Forms.Label
    Friend WithEvents txt_NrCLF As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Endereco_Entrega_Embalagem As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_Nome_Arquivos As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_Endereco_Demais_Arquivos As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Pasta_FTP_NFE_CNPJ As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmb_Media_Meses_Estoque_Minimo As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmb_Indice_Calcular_Estoque_Maximo As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents gb_integracao_Externa As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_Porta_SKC As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_Endereco_Servidor_SKC As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_Usuario_SKC As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_Database_SKC As System.Windows.Forms.TextBox
    Friend WithEvents txt_Senha_SKC As System.Windows.Forms.TextBox
    Friend WithEvents btn_Testar As Button
    Friend WithEvents txt_DtInicialBasf As TextBox
    Friend WithEvents Label67 As Label
    Friend WithEvents cmbIntegracaoAgco As ComboBox
    Friend WithEvents Label21 As Label

    ''' <summary>
    ''' Both recordsets are created with the form but start closed, so they must be opened before
    ''' their fields are read.
    ''' </summary>
    Private Tb_DadosAdicionais As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset

    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    ''' <summary>
    ''' Unlike the DataSet and BindingSource above, this adapter has no New and stays Nothing until
    ''' it is assigned.
    ''' </summary>
    Private Dt_Adapter As System.Data.OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Both fields start as Nothing and need assigning before use.
    ''' </summary>
    Private myDA As SqlClient.SqlDataAdapter
    Private myDataSet As DataSet

    Private Nr_Umidade As String

    ''' <summary>
    ''' These start at 0 and Nothing until the form's other code sets them.
    ''' </summary>
    Private Cod_Filial As Int64
    Private Desc_Filial As String
    Private Cod_Tipo_Empresa As Int64

    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one slot, index 0, holding Nothing until it is
    ''' assigned or resized with ReDim.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Field initializers run before this body, so the recordsets and DataSet already exist when
    ''' InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
