' Declares the designer half of a Windows Forms form: its WithEvents control fields, three ADODB
' recordsets, and some row, flag and array fields. Every control field stays Nothing until the
' constructor's InitializeComponent call assigns it. Dispose frees the designer component
' container before handing off to the base Form.
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports dalroLor.Classes.User

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Notas_Faturamento_Exportacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each recordset is created by its field initializer, which runs before the constructor body,
    ''' so all three exist even before InitializeComponent runs.
    ''' </summary>
    Dim TbSolicitacaoItens As New ADODB.Recordset
    Dim TbSolicitacao_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' These fields start at their defaults, 0 and False, until other code assigns them.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim X_Unidade_Inteira As Boolean

    ''' <summary>
    ''' In Visual Basic (0) is the upper bound, so each array starts with exactly one element at
    ''' index 0, and more slots require ReDim.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String, Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs if disposing the component container
        ' throws.
        Try
            ' Managed components are released only on explicit disposal; when disposing is False
            ' they are left alone.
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
    ''' WithEvents lets methods declared with Handles receive these controls' events once
    ''' InitializeComponent has assigned them.
    ''' </summary>
    Friend WithEvents txt_NrConhecimento_Embarque As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_DtRegistro_Exportacao As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_NrRegistro_Exportacao As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Pais As System.Windows.Forms.TextBox
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DECLARACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_DECLARACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_REGISTRO_EXPORTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_REGISTRO_EXPORTACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CONHECIMENTO_EMBARQUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_CONHECIMENTO_EMBARQUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grb_InformacoesExportacao As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_VlCotacaoDia As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_VlMercadorias As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlFrete_NF As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txt_VlSeguro As System.Windows.Forms.TextBox

End Class
