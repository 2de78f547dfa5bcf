' Declares part of a Windows Forms form for a current-account record. It holds the `Dispose`
' override and the form's controls, exposed as `WithEvents` fields. It also keeps two ADODB
' recordsets, two one-element string arrays, a flag and a database context. The constructor only
' calls `InitializeComponent`.
Imports System.Configuration.AppSettingsReader
Imports System.Data.SqlClient
Imports ADODB
Imports System.Xml.Serialization
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The `Finally` block makes the base `Dispose` run even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit dispose (`disposing` is `True`) and when
            ' the container was created.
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
    ''' `WithEvents` lets handlers in the class attach to these controls with `Handles` clauses.
    ''' </summary>
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents btn_Nome_Relatorio As Button
    Friend WithEvents Label27 As Label
    Friend WithEvents txt_nrConvenioDDA As TextBox
    Friend WithEvents label66 As Label
    Friend WithEvents cmb_Gera_DDA As ComboBox
    Friend WithEvents lbLayoutDDA As Label
    Friend WithEvents cmbLayoutDDA As ComboBox
    Friend WithEvents Label28 As Label
    Friend WithEvents txt_param_movimento As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents txtCodigoVinculado As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents txtNumeroUltimaRemessa As TextBox
    Friend WithEvents btnEntidadeFinanceira As Button
    Friend WithEvents txtEntidadeFinanceira As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents lblEntidadeFinanceira As Label

    ''' <summary>
    ''' `Dim` at class level makes these `Private`; each recordset is created along with the form
    ''' instance.
    ''' </summary>
    Dim TbUnidade As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' The upper bound is 0, so each array holds a single string until it is resized.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Starts as `False` for every new form instance.
    ''' </summary>
    Private campoFornecedorDestinoPrincipal As Boolean = False
    ''' <summary>
    ''' Holds `Nothing` until assigned, because the constructor does not set it.
    ''' </summary>
    Private _contexto As BancoContexto

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
