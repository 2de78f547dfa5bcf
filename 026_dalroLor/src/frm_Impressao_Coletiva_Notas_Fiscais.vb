' Declares the state and data-grid columns of a Windows Forms form: a dataset, binding source and
' OleDb adapter for grid data, boolean option flags, and a list shared by every instance. The
' constructor runs InitializeComponent first, and Dispose releases the designer component
' container before handing off to the base form.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports AutoMapper
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Impressao_Coletiva_Notas_Fiscais
    Inherits System.Windows.Forms.Form

#Region "Variaveis"
    Private TbPermissoes As New ADODB.Recordset
    Public Ds_Nota As New DataSet
    Private Bs_Nota As New BindingSource
    ''' <summary>
    ''' Unlike the dataset and binding source, the adapter is not created here and stays Nothing
    ''' until assigned.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter
    Private X_Recepcao_NFE_Eventos As Boolean = False
    Private X_Usa_Restricao As Boolean
    Private X_OBS_Carteira_NF As Boolean
    Private X_OBS_FrPagto_NF As Boolean
    Private X_OBS_Vendedor_NF As Boolean
    Private X_Agrupar As Boolean
    Private X_Serie_NFSE As Boolean = False
    Private X_Serie_NFE As Boolean = True
    Private Ds_Software_NFSE As String = ""
    ''' <summary>
    ''' Shared, so one list serves every instance of the form and keeps its items after any one form
    ''' closes.
    ''' </summary>
    Public Shared listaLancamentos As List(Of Integer) = New List(Of Integer)
    Private Nr_CNPJ_Filial As String = ""
    Private Ds_Codigo_RPS As String = ""
    Private Nr_Documento_RPS As String = ""
    ''' <summary>
    ''' Upper bound 0 gives a one-element array whose slot holds Nothing until assigned or resized.
    ''' </summary>
    Private Vetor_Falha_NFe(0) As String
    Private validarFiliaisCarteiraPagamento As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, so the managed component
            ' container is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In the Finally block so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these columns through Handles clauses; each stays Nothing
    ''' until assigned.
    ''' </summary>
    Friend WithEvents DS_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE_NF As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_NFE_RETORNO As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_NFE_RETORNO As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFE As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM_NF As DataGridViewTextBoxColumn
    Friend WithEvents BTN_VISUALIZAR_FALHA_VALIDACAO As DataGridViewButtonColumn
    Friend WithEvents CD_SERIE_NF As DataGridViewTextBoxColumn
    Friend WithEvents DS_ERRO_VALIDACAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_NFSE As DataGridViewTextBoxColumn
    Friend WithEvents NR_LOTE_NFSE As DataGridViewTextBoxColumn
End Class
