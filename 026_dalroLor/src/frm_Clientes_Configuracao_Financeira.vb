' Partial half of a Windows Forms form: the constructor builds the controls through
' InitializeComponent, Dispose releases the component container before the base form, and the
' class holds the recordsets, address fields, flags and WithEvents controls that the form's
' methods share.
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Clientes_Configuracao_Financeira
    Inherits System.Windows.Forms.Form

    Public X_ESTRANGEIRA As Boolean

    ''' <summary>
    ''' Both ADODB recordsets exist as soon as the form is constructed, and each form instance has
    ''' its own pair.
    ''' </summary>
    Dim TbClientes As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Each address kind keeps a separate CEP and UF pair, so filling one address does not
    ''' overwrite another.
    ''' </summary>
    Dim CEP As String
    Dim Ds_UF As String

    Dim CEP_Cobranca As String
    Dim Ds_UF_Cobranca As String

    Dim CEP_Entrega As String
    Dim Ds_UF_Entrega As String

    Dim CEP_Trabalho_Conjuge As String
    Dim Ds_UF_Trabalho_Conjuge As String

    Dim CEP_Trabalho As String
    Dim Ds_UF_Trabalho As String

    Dim frm_Detalhamento As String

    Dim X_Localizou As Boolean = False

    ''' <summary>
    ''' The flag starts False and the account code starts empty.
    ''' </summary>
    Dim X_Gera_Conta_Adto As Boolean = False
    Dim Cod_Conta_CTB_Adto As String = ""

    ''' <summary>
    ''' An upper bound of 0 gives each array one element, which holds Nothing until it is assigned
    ''' or resized.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Controls are Nothing until InitializeComponent runs, so it must come first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs MyBase.Dispose even if disposing the components throws.
        Try
            ' The container is disposed only on an explicit Dispose call, and only if it was
            ' created.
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
    ''' Declaring the controls WithEvents lets Handles clauses attach event handlers to them.
    ''' </summary>
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents lbl_Transportador As System.Windows.Forms.Label
    Friend WithEvents btn_Transportador As System.Windows.Forms.Button
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txt_Transportador As System.Windows.Forms.TextBox
    Friend WithEvents cmb_ContruinteICMSRegimeEspecial As System.Windows.Forms.ComboBox
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents txt_NrDias_Validade_Orcamento As System.Windows.Forms.TextBox
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents txt_NrDiasLibera_Venda As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrMelhor_Dia As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Detalhamento_Comentarios As System.Windows.Forms.ToolStripMenuItem
End Class
