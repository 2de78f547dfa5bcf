' Declares the designer half of a Windows Forms form: ten text-box grid columns, three ADODB
' recordsets created with each form instance, and integer and string-array fields for the form's
' other code. The constructor runs InitializeComponent, and Dispose frees the designer's component
' container before handing off to the base form.
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Entidades_Funcionario_Salarios
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FUNCAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FUNCAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_DEPARTAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_DEPARTAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ADMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_DEMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ALTERACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_SALARIO As System.Windows.Forms.DataGridViewTextBoxColumn

    Private TbEntidades_Dependentes As New ADODB.Recordset
    Private TbEntidades As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset

    Dim Linha_Atual As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Both arrays hold one element, index 0 only, because a VB array bound is the upper index.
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
            ' On a finalizer call (disposing False) managed objects are left alone, and components
            ' may be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
