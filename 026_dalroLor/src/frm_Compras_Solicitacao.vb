' Partial Windows Forms class holding the form's constructor, disposal of its designer components,
' and fields for lookup controls, ADODB recordsets, a change flag, two string arrays and a
' purchase-note repository. The WithEvents controls stay Nothing until the constructor's
' InitializeComponent call creates them.
Imports ADODB

Imports dalroLor.VB6
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
Imports Mivorio.Empresarial.Negocios.Configuracoes.EmpresaConta
Imports Mivorio.Empresarial.Entities.Configuracoes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Compras_Solicitacao
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if releasing the container throws.
        Try
            ' The container is released only on explicit disposal, and it can be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_Obra As System.Windows.Forms.Label
    Friend WithEvents txt_Obra As System.Windows.Forms.TextBox
    Friend WithEvents btn_Obra As System.Windows.Forms.Button
    Friend WithEvents btn_Departamento As System.Windows.Forms.Button
    Friend WithEvents lbl_Departamento As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Departamento As System.Windows.Forms.TextBox
    Friend WithEvents btn_Importar_Doc As ToolStripButton

    ''' <summary>
    ''' Each form instance creates its own recordsets here, in the closed state.
    ''' </summary>
    Dim TbSolicitacao As New ADODB.Recordset
    Dim TbSolicitacao_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Starts as False.
    ''' </summary>
    Dim X_Alterou_Valores As Boolean

    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element, at index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Private _notaCompraRepositorio As NotaCompraRepositorio

End Class
