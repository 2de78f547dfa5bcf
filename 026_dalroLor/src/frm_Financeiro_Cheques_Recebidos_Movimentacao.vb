' Holds part of a Windows Forms form: the designer's component container and its dispose logic,
' fields for the form's text boxes, labels, buttons, combo box and grid columns, and private ADODB
' recordsets plus row and state fields. The constructor builds the controls before anything else
' can use them.
Imports ADODB

Imports System.Data.SqlClient

Imports Microsoft.VisualBasic.FileIO

Imports Mivorio.Empresarial.Repositorio.Repositorio_Generico
Imports Mivorio.Empresarial.Utilitarios.Utilitarios_Miscelanea
Imports Mivorio.Modulos.JSon.Funcoes
Imports Mivorio.Modulos.JSon.modExportArquivos
Imports Mivorio.Modulos.JSon.Estruturas.SP

Imports calviFen.IntegracaoContabil
Imports Mivorio.Empresarial.Design
Imports Newtonsoft.Json

Imports nMivorio.Arquivos.modArquivos_Acesso

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Cheques_Recebidos_Movimentacao
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True), and
            ' only if it was ever created; it stays Nothing when no component needed it.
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
    ''' WithEvents lets Handles clauses attach event handlers to each of these controls.
    ''' </summary>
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
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CORRENTE_SAIDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CORRENTE_SAIDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CORRENTE_ENTRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CORRENTE_ENTRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Variaveis do Formulário"

    ''' <summary>
    ''' The New here means each recordset exists from construction and is never Nothing, but it
    ''' holds no rows until it is opened.
    ''' </summary>
    Private TbSolicitacaoItens As New Recordset
    Private TbSolicitacao_Total As New Recordset
    Private TbPermissoes As New Recordset

    Private Linha_Atual As Integer

    Private Usa_Controle_Conta_Corrente As Byte
    ''' <summary>
    ''' A bound of 0 gives a one-element array at index 0, so holding more values needs a ReDim
    ''' first.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

#End Region

    ''' <summary>
    ''' InitializeComponent must run first so that all WithEvents control fields are assigned before
    ''' any handler or other code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
