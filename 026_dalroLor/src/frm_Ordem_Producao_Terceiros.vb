' Partial Windows Forms class that declares the toolbar buttons, text boxes and label for
' production orders, plus ADODB recordsets, a change flag and two string arrays kept as form
' state. The constructor builds the controls, and Dispose releases the component container before
' the base form.
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Producao_Terceiros
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btn_GerarOrdemDeServico As ToolStripMenuItem
    Friend WithEvents btn_Copiar As ToolStripButton
    Friend WithEvents txt_Codigo As TextBox
    Friend WithEvents btn_Imprimir As ToolStripDropDownButton
    Friend WithEvents btn_Imprimir_OP As ToolStripMenuItem
    Friend WithEvents btn_Imprimir_OP_Modelo2 As ToolStripMenuItem
    Friend WithEvents txt_Nr_Documento As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btn_Finalizar As ToolStripButton

    ''' <summary>
    ''' Each recordset is created along with the form, so none is Nothing when first used.
    ''' </summary>
    Dim TbOrdem_Producao As New ADODB.Recordset
    Dim TbOrdem_Producao_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim X_Alterou_Valores As Boolean

    Dim Ds_Regra As String = ""
    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, and only when the container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
