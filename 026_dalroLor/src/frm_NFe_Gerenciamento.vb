' Partial, designer-style declaration of a Windows Forms window: it declares the data grid
' columns, a few labels, a text box, a button and a combo box, plus fields for a recordset, a data
' set with its binding source, an OLE DB adapter, a list of integers and three service or
' data-access references. The constructor only builds the designer controls, and Dispose releases
' the component container before the base form's own cleanup.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.NFCom
Imports Mivorio.Empresarial.DBO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_NFe_Gerenciamento
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' The container is released only on an explicit Dispose (disposing True) and only when
            ' it was created; the finalizer path skips managed objects.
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
    ''' WithEvents lets handler methods attach to these columns through Handles clauses.
    ''' </summary>
    Friend WithEvents CD_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_NFE_RETORNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_NFE_RETORNO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IM_XML As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_RECIBO_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txt_Transportador As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Transportador As System.Windows.Forms.Label
    Friend WithEvents btn_Transportador As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbGeracaoArquivo As System.Windows.Forms.ComboBox

#Region "Declaração de Variaveis"
    Dim TbPermissoes As New Recordset
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Created empty with the form, so code can add or read entries without first checking for
    ''' Nothing.
    ''' </summary>
    Public listaLancamentos As New List(Of Integer)

    Public clienteIdEmail As String
    Public nomePastaCliente As String

    ''' <summary>
    ''' These three start as Nothing, so any member that uses them needs them assigned first.
    ''' </summary>
    Private _contexto As BancoContexto
    Private _nfComunicacaoServico As NFComunicacaoServico
    Private _repositorio As IRepositorioBase
#End Region

    ''' <summary>
    ''' InitializeComponent must run first so the designer controls exist before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
