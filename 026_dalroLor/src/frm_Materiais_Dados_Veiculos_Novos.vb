' Declares the shared state and the designer-built controls of a Windows Forms form. The controls
' are text boxes, combo boxes, panels and a status strip of labels. Data access objects are fields
' rather than locals, so every method of the partial class shares them: two ADODB recordsets, an
' OLE DB adapter with a DataSet exposed through a BindingSource, and a generic repository over the
' aliased table type. The constructor has to run InitializeComponent before any control field is
' used, because each one is Nothing until then.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Negocios
Imports nMivorio.Feed
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.DBO
Imports SysMaterial_Dados_Veiculos_Novos = Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialDadosVeiculosNovos


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Dados_Veiculos_Novos
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variáveis"

  Private Tb_DadosAdicionais As New ADODB.Recordset
  Private TbPermissoes As New ADODB.Recordset


  ''' <summary>
  ''' The DataSet and BindingSource are created with the form. Dt_Adapter stays Nothing until some
  ''' method assigns it, so it has to be set before any Fill or Update call.
  ''' </summary>
  Private Ds_Pesquisa As New System.Data.DataSet
  Private Bs_Pesquisa As New System.Windows.Forms.BindingSource
  Private Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
  Private Nr_Umidade As String
  Private Cod_Material As Long
  Private Desc_Entidade As String
  Private Nr_Tipo_Empresa As String

  ''' <summary>
  ''' Each array starts with length one (upper bound 0) holding a single Nothing element. This way,
  ''' Length and UBound work before the first ReDim instead of failing on a null array.
  ''' </summary>
  Private Vetor_Dados_Atual() As String = New String(0) {}
  Private Vetor_Dados_Anterior() As String = New String(0) {}

  'SysMaterial_Dados_Veiculos_Novos
  Private repositorio As RepositorioBase(Of SysMaterial_Dados_Veiculos_Novos)
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            ' disposing is False on the finalizer path, where other managed objects must not be
            ' touched. components stays Nothing when the designer created nothing that needs it.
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
    ''' WithEvents lets methods attach to these controls' events with Handles clauses. Each field is
    ''' Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_NrChassi As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmb_Tipo_Operacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmb_Tipo_Combustivel As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Tipo_Pintura As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_Distancia_Eixos As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmb_Condicao_Veiculo As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmb_Condicao_Chassi As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmb_Especie_Veiculo As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmb_Tipo_Veiculo As System.Windows.Forms.ComboBox
    Friend WithEvents txt_NrCor As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Cabecalho As System.Windows.Forms.Panel
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_Codigo_Marca As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label

End Class
