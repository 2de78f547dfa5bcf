' Declares the state of a Windows Forms form: grid columns, a brand text box, button and labels,
' ADO recordsets, flags and cached strings. The constructor builds the designer controls, and
' Dispose releases the component container before the base form. All of these fields belong to one
' form instance.
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Materiais

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Promocao
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are declared WithEvents so that methods in the class can attach to their events with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents DT_INICIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_FIM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PR_MAXIMO_DESCONTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_PROMOCIONAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents btn_Marca As System.Windows.Forms.Button
    Friend WithEvents lbl_Marca As System.Windows.Forms.Label

#Region "Declarações de variáveis"

    ''' <summary>
    ''' Each recordset is created with New when the form is constructed, so every form instance has
    ''' its own.
    ''' </summary>
    Dim TbMateriais_Promocao_Itens As New Recordset
    Dim TbMateriais_Promocao_Total As New Recordset
    Dim TbPermissoes As New Recordset
    Dim Linha_Atual As Integer
    Dim X_Mostrar_Todos_Produtos_Promocao As Boolean = True
    Dim Cd_Promocao As String = ""
    Dim Ds_Promocao As String = ""
    Dim Dt_Inicial_Promocao_Nome As String = ""
    Dim Dt_Final_Promocao_Nome As String = ""
    Dim Pr_Desconto As String = ""
    Dim X_Validar_Filial_Promocao As Boolean = False
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' An upper bound of 0 gives each array one empty slot, so it must be ReDim'd to hold more.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Private validarFiliaisCarteiraPagamento As Boolean = False
    ''' <summary>
    ''' Field initializers run before the constructor body, so the repository already exists when
    ''' InitializeComponent runs.
    ''' </summary>
    Private _materialRepositorio As New MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private _numeroCasasDecimaisValorUnitario As Integer
    Private _contexto As BancoContexto

#End Region

    ''' <summary>
    ''' Until InitializeComponent runs, the WithEvents control fields stay Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block lets the base Dispose run even if disposing the components throws.
        Try
            ' Components are disposed only on an explicit Dispose call, not from finalization, and
            ' only when a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
