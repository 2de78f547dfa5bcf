' Declares part of a Windows Forms form: the designer's component container, the grid column
' fields, a Boolean flag that starts False, a constructor that builds the layout, and a Dispose
' override that releases the container.
Imports System.ComponentModel
Imports dalroLor.Funcoes
Imports Mivorio.Empresarial.BD.Dados
Imports Mivorio.Empresarial.BD.Estruturas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Montagem_Cargas
    Inherits System.Windows.Forms.Form

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so handlers in the class can attach with Handles clauses; each field
    ''' stays Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents CD_VEICULO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_VEICULO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_RESPONSAVEL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_RESPONSAVEL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_AJUDANTE_UM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_AJUDANTE_UM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_AJUDANTE_DOIS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_AJUDANTE_DOIS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_AJUDANTE_TRES As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_AJUDANTE_TRES As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONFERENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONFERENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_CARREGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_ORDEM_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As System.Windows.Forms.DataGridViewTextBoxColumn

    Dim X_Pesquisou As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so the column fields and the components container exist
    ''' before other code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose call; when disposing is
            ' False, as from a finalizer, they are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still cleans up even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
