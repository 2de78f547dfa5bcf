' Declares the fields of a Windows Forms form and the code that builds and releases it. The fields
' cover a toolbar of command buttons, labelled text boxes (several paired with a Button), a combo
' box, a six-column grid and two status strips. Alongside them sit ADODB recordsets, two
' one-element string arrays and two numeric fields that hold form state. The constructor builds
' every control through InitializeComponent. Dispose releases the component container before
' handing off to the base Form.
Imports ADODB

Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.TalsaRo
Imports IntegradorTerceiroDocFiscal
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports nMivorio.Feed.Negocios
Imports nMivorio.Feed.Entities
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.UI


Imports Mivorio.Empresarial.Utilitarios

Imports nMivorioEmpresarial.Mivorio_Empresarial_Mensageria_Book
Imports nMivorioEmpresarial.Mivorio_Empresarial_Mensageria
Imports nMivorioEmpresarial.Mivorio_Empresarial_Mensageria_Background
Imports MRG.Controls.UI
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Cheques_Emitidos_Movimentacao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These fields are Friend, so any code in the same assembly can reach the controls directly.
    ''' Because they are WithEvents, assigning a new control to one moves its Handles-bound event
    ''' handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_Produtos As System.Windows.Forms.TextBox
    Friend WithEvents ed_Lancamento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' These are ToolStripStatusLabel items, so they only display text in the status strip and
    ''' accept no typing.
    ''' </summary>
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_DtLancamento As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ed_NrDocumento As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_Linha As System.Windows.Forms.Label
    Friend WithEvents btn_Linha As System.Windows.Forms.Button
    Friend WithEvents txt_Linha As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_Corrente_Saida As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente_Saida As System.Windows.Forms.Button
    Friend WithEvents txt_Conta_Corrente_Saida As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Historico As System.Windows.Forms.Label
    Friend WithEvents btn_Historico As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Baixado As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' All six columns declared below are DataGridViewTextBoxColumn, so every cell is shown and
    ''' edited as text whatever type of value it carries.
    ''' </summary>
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CORRENTE_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CORRENTE_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CORRENTE_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CORRENTE_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents Label10 As Label

#Region "Declaração de variáveis"
    ''' <summary>
    ''' With As New in a multi-name Dim, VB.NET creates a separate Recordset for each of the three
    ''' names. They share no cursor or data, and each exists as soon as the form object is
    ''' constructed.
    ''' </summary>
    Dim TbSolicitacaoItens,
       TbSolicitacao_Total,
       TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element, index 0, which starts as Nothing.
    ''' Storing more values requires a ReDim first; otherwise any index above 0 raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Dim Vetor_Dados_Atual(0),
        Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Starts at 0 when the form is created, like any Integer field without an initializer.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' A Byte holds only 0 to 255 and starts at 0. Assigning a value outside that range, for
    ''' example 256 or -1, raises OverflowException.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte
#End Region

    ''' <summary>
    ''' InitializeComponent must run before any control field is touched, because until then every
    ''' WithEvents field is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form is still disposed even if disposing the
        ' container throws.
        Try
            ' disposing is False when the call comes from the finalizer, and managed components
            ' are then left alone because they may already have been finalized. components stays
            ' Nothing when no component needed a container, hence the Nothing check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
