' Declares the Windows Forms designer side of a form that shows a grid of employee rows with
' credit, debit, advance and balance values, a per-row check box and per-row buttons. It also
' holds the data objects behind that grid. The constructor builds the controls, and Dispose
' releases the designer's component container before the base form.
Imports System.Data.OleDb
Imports Mivorio.IntegracaoBigData
Imports Mivorio.Empresarial.Entidades

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btn_Conta_Debito As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents txt_Conta_Debito As TextBox
    Friend WithEvents gb_Desdobramentos As GroupBox
    Friend WithEvents X_Gerar_Desdobramentos As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txt_Referente As TextBox
    Friend WithEvents rb_Contas_APagar As RadioButton
    Friend WithEvents rb_Lancamento_Diario As RadioButton
    Friend WithEvents Label6 As Label
    Friend WithEvents txt_DtCompetencia As TextBox
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_RESUMO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FUNCIONARIO As DataGridViewTextBoxColumn
    Friend WithEvents DS_FUNCIONARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_CREDITO As DataGridViewTextBoxColumn
    Friend WithEvents VL_DEBITO As DataGridViewTextBoxColumn
    Friend WithEvents VL_ADIANTAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID_CONTA As DataGridViewTextBoxColumn
    Friend WithEvents BTN_CONTA As DataGridViewButtonColumn
    Friend WithEvents X_IMPORTAR As DataGridViewCheckBoxColumn
    Friend WithEvents BTN_EXCLUIR_FUNCIONARIO As DataGridViewButtonColumn

    'DATASET E BINDING SOURCE USADOS PARA PEQUISAR OS DADOS A SEREM IMPORTADOS, EXIBIR NA TELA E CONSULTAR A TABELA "GRADE"
    Private Ds_Pesquisa As DataSet = New DataSet
    Private Bs_Pesquisa As BindingSource = New BindingSource
    ''' <summary>
    ''' Not created here, so it stays Nothing until other code in the class assigns it.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter 'PREENCHIMENTO DO DATASET
    Private X_Desdobrar_Custo_Parcela_CP As Boolean = False
    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Private Usa_Controle_Conta_Corrente As Byte
    ''' <summary>
    ''' Created empty when the form is built, so it is never Nothing.
    ''' </summary>
    Private Centro_Folha As New List(Of Centro_Custo_Folha)
    Private xGeraDDA As Boolean

    ''' <summary>
    ''' Field initializers such as the DataSet and list above run before this body, and
    ''' InitializeComponent must run before any control field is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, the call comes from the finalizer, so managed components
            ' are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is always disposed, even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
