' Designer-side part of a Windows Forms settings form that declares its controls, two ADODB
' recordsets, two string arrays, constants and a flag, and releases its component container when
' disposed.
Imports ADODB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PDV_Configuracoes
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_FrPagtoAdiantamento As System.Windows.Forms.TextBox
    Friend WithEvents btn_FrPagtoAdiantamento As System.Windows.Forms.Button
    Friend WithEvents lbl_FrPagtoAdiantamento As System.Windows.Forms.Label

    Dim TbConfiguracao_Compra As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' A VB bound of 0 gives each of these arrays one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Const EMISSAO_NFCE_NORMAL As Integer = 1
    Const NAO_CONFIGURADO As Integer = 0

    ''' <summary>
    ''' Starts False for every new form instance.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
