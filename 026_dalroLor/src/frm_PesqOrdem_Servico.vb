' Declares a Windows Forms form, split across partial class files, that holds a set of text
' columns for a data grid along with three private string fields. Construction and disposal both
' go through the designer pattern: the constructor calls InitializeComponent, and Dispose frees
' the component container before handing off to the base Form. The text columns are declared
' WithEvents, so their events can be handled with Handles clauses.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PesqOrdem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent runs first, so any setup code added after this call sees whatever it has
    ''' already set.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form cleanup run even when disposing the component
        ' container throws.
        Try
            ' When disposing is False, the call comes from the finalizer and managed objects must
            ' be left alone. When components is Nothing, there is no container to free.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The same flag is passed on, so Form does its own cleanup for both the explicit and
            ' the finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DS_STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO_ATENDIMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CIDADE_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ENDERECO_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UF_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO_ENTRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PLACA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cd_Obra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Obra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nr_Bloco_Os As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nr_Atracacao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_INTERNA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_SITUACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_SITUACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ORCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ORCAMENTO_VINCULADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_EQUIPAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_EQUIPAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_SERIE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_RENAVAM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_LIQUIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_TRANSPORTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MARCA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MODELO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_VENDEDOR As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Dim at class level makes these fields Private, and they hold Nothing until some code assigns
    ''' them.
    ''' </summary>
    Dim Filtro_Importacao As String
    Dim txt_Relatorio As String
    Dim lbl_Relatorio As String

End Class
