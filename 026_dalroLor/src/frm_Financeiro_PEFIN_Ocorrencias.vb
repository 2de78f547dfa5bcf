' Holds the designer-side declarations for a Windows form: a status strip of label pairs, text
' boxes and combo boxes inside a panel, and toolbar buttons. Three ADODB recordsets, a Boolean
' flag and two string arrays are kept as form-level state. The constructor builds the controls,
' and Dispose releases the designer's component container.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Financeiro_PEFIN_Ocorrencias
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents txt_Codigo As TextBox
    Friend WithEvents lbl_Cod As Label
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents lab_VlTitulo_Moeda As Label
    Friend WithEvents txt_Vl_Ocorrencia As TextBox
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents btn_Copiar As ToolStripButton
    Friend WithEvents Label4 As Label
    Friend WithEvents cmb_Operacao As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmb_TipoComunicado As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txt_DtTerminoContrato As TextBox
    Friend WithEvents txt_RemessaPEFIN As TextBox
    Friend WithEvents Label11 As Label

    ''' <summary>
    ''' Each recordset is created empty with the form.
    ''' </summary>
    Dim TbTitulos_AReceber As New ADODB.Recordset
    Dim TbTitulos_AReceber_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' A Boolean field starts as False until code sets it.
    ''' </summary>
    Dim X_Alterou_Valores As Boolean

    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with exactly one element, at index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents control fields stay Nothing until
    ''' it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' The container is released only on an explicit Dispose and only if one was created,
            ' not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
