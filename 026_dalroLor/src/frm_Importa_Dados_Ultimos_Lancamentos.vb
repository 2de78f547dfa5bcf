' Declares the form class for importing recent entries, with its item grid columns, search and
' default-value state, a constructor that builds the designer controls, and disposal of the
' designer component container.
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Importa_Dados_Ultimos_Lancamentos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets these grid columns be used by handlers declared with Handles; they stay
    ''' Nothing until the designer code assigns them.
    ''' </summary>
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PR_REDUCAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Al_ICMS_SUBST As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_MARGEM_SUBST As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_IPI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PR_REDUCAO_ST As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_PROMOCAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ALMOXARIFADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_ATIVO_EXTENSO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Boolean, numeric and Byte fields without initialisers start as False or 0, and the string
    ''' fields start empty rather than Nothing.
    ''' </summary>
    Dim X_Nome_Venda_Produto As Boolean
    Dim X_Pesquisa_Nome_Digitado As Boolean = False
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim X_Cod_Identificacao_OBS As Boolean = False
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Usa_Controle_por_Almoxarifado As Byte
    Dim Ds_Tabela_Pesquisa As String = ""
    Dim Ds_Tabela_Pesquisa_Servico As String = ""
    Dim frm_Detalhamento As String = ""
    Dim Cod_Frete_Padrao As String = ""
    Dim Cod_Frete_Padrao_Cliente As String = ""
    ''' <summary>
    ''' Stays Nothing until assigned, so any use of it must come after the adapter is created.
    ''' </summary>
    Dim Dt_Adapter As OleDbDataAdapter
    ''' <summary>
    ''' The search DataSet and BindingSource are created together with the form instance, before the
    ''' constructor body runs.
    ''' </summary>
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    Private validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist before any other code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is disposed even if disposing the components throws.
        Try
            ' Components are only released on explicit disposal, not from the finalizer; the
            ' container may be Nothing if the designer added none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
