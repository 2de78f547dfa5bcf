' Holds the declarations for an installments form: its constructor, its disposal, the controls it
' declares as fields and the recordsets, services and per-instance state that its methods share.
' The constructor runs InitializeComponent before anything else. Dispose releases the component
' container and then the base form.
Option Strict Off

Imports dalroLor_DDA.Utilidades
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Compras
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_NotaFiscal_Entrada_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because each WithEvents control field stays Nothing
    ''' until it is assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the component
        ' container throws.
        Try
            ' A disposing value of False means finalization, where other managed objects must not
            ' be touched; components is Nothing when the form holds no container-owned components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents lab_VlParcela_Moeda As System.Windows.Forms.Label
    Friend WithEvents txt_VlParcela_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtAceite_Boleto As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Holding the grid columns as fields lets code refer to each column directly rather than by
    ''' index or name string.
    ''' </summary>
    Friend WithEvents NR_PARCELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ACEITE_BOLETO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Excluir_Multiplo As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_LinhaDigitavel As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_CodBarrasBoleto As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCarteira As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents lblCarteira As Label
    Friend WithEvents btn_Carteira As Button
    Friend WithEvents btnCarteira As Button

    Dim util As New clsUtils
    ''' <summary>
    ''' Each form instance creates its own recordsets when it is built, so these are never shared
    ''' between open forms.
    ''' </summary>
    Dim TbNFEntradaParcelas As New ADODB.Recordset
    Dim TbNFEntrada_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    Dim Linha_Atual As Integer
    Dim iTopRow As Integer
    Dim Vl_Parcela_Localizada As String
    Dim X_Descontar_Retidos As Boolean = False

    ''' <summary>
    ''' codigoCarteira starts at 0 and descricaoCarteira starts as Nothing until they are assigned.
    ''' </summary>
    Dim codigoCarteira As Long
    Dim descricaoCarteira As String

    ''' <summary>
    ''' Both service fields start as Nothing and must be assigned before any call through them.
    ''' </summary>
    Private _buscaEntidadeServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico
    Private _buscarComprasServico As BuscarComprasServico

    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element, and holding more needs a ReDim.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' This repository field is Nothing until assigned.
    ''' </summary>
    Private faturamentoRepositorio As FaturamentoRepositorio
End Class
