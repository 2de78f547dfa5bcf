' Declares fields for a Windows Forms form marked as designer-generated: twenty-four grid text
' columns and one text box, all reachable by handlers through WithEvents, plus a private integer
' and a public string. The class is Partial, so these fields join the rest of the same class.
Imports ADODB

Imports Mivorio.Empresarial.Repositorio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Eventos_Reforma_Tributaria
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means any handler declared with Handles on one of these columns is attached
    ''' automatically whenever the field is assigned. Friend exposes each column to other code in
    ''' the same assembly.
    ''' </summary>
    Friend WithEvents DS_CME As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_IMPOSTO_SELETIVO As DataGridViewTextBoxColumn
    Friend WithEvents VL_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_CBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_PRODUTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_CREDITO_PRESUMIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_CREDITO_PRESUMIDO_IBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_CREDITO_PRESUMIDO_IBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_CREDITO_PRESUMIDO_CBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_CREDITO_PRESUMIDO_CBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_CREDITO_IBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_CREDITO_CBS As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents VL_CBS_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents VL_IBS_ESTADUAL_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents VL_IBS_MUNICIPAL_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents VL_IMPOSTO_SELETIVO_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_CREDITO_PRESUMIDO_NOTA As DataGridViewTextBoxColumn
    Friend WithEvents txtCodigoCreditoPresumido As TextBox

#Region "Declaração de variaveis"

#End Region

#Region "Variáveis do SQL"

#End Region
#Region "Definição dos Vetores de Log"
#End Region

    ''' <summary>
    ''' As an Integer field, this starts at 0, so code that reads it before it is assigned sees 0.
    ''' </summary>
    Private tipoLancamento As Integer
    ''' <summary>
    ''' This public string is not initialised, so it is Nothing until some code assigns it, and
    ''' readers must allow for Nothing.
    ''' </summary>
    Public tabelaRetorno As String

End Class
