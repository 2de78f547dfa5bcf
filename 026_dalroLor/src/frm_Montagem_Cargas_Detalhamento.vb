' Declares the fields of a designer-generated Windows Forms form: a text box, a set of grid
' columns, labels, text boxes and a button, plus two OleDb data adapters. Each control field is
' WithEvents, so any method with a Handles clause naming it is attached to that control's events
' automatically.
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ed_NFE As TextBox
    ''' <summary>
    ''' Grid column fields; the column names keep their upper-case codes as they stand, and
    ''' X_INCLUIR is the only check-box column among them.
    ''' </summary>
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents X_INCLUIR As DataGridViewCheckBoxColumn
    Friend WithEvents NR_SEQUENCIA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_INADIMPLENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CIDADE_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_BRUTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_LIQUIDO As DataGridViewTextBoxColumn
    Friend WithEvents NR_ITENS_NF As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_VOLUMES_NF As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFE As DataGridViewTextBoxColumn
    Friend WithEvents X_FATURAMENTO_BLOQUEADO_APRAZO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_USUARIO_AUTORIZOU_CREDITO As DataGridViewTextBoxColumn
    Friend WithEvents Label12 As Label
    Friend WithEvents Label28 As Label
    ''' <summary>
    ''' Text boxes for observations, situation and loading date, each paired with a label field.
    ''' </summary>
    Friend WithEvents txtObservacoes As TextBox
    Friend WithEvents lbl_Situacao As Label
    Friend WithEvents btnSituacao As Button
    Friend WithEvents Label29 As Label
    Friend WithEvents txtSituacao As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents txtDtCarregamento As TextBox

#Region " Variaveis "

    ''' <summary>
    ''' Held as a field rather than a local, so the adapter and its commands outlive any single
    ''' method call.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter

    ''' <summary>
    ''' A second adapter, separate from Dt_Adapter, so the two keep independent commands.
    ''' </summary>
    Private Dt_Adapter_Carga As OleDbDataAdapter

#End Region

End Class
