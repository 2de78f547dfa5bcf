' Declares a Windows form's designer-side members: the text boxes, combo boxes, labels, buttons
' and panel it holds, plus private ADODB recordsets and string state. The constructor only calls
' InitializeComponent. Dispose releases the designer component container and then the base form.
Imports ADODB
Imports Mivorio.Mivorio_Functions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Transportador_Veiculos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers, including the two new recordsets below, run before this body, so they
    ''' already exist when InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on an explicit dispose (disposing True) and only if
            ' it was created; during finalization it is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally means the base form is still disposed even if releasing the
            ' container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets procedures with Handles clauses attach to these controls' events; assigning
    ''' a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents txt_Proprietario As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrPeso_Bruto As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents txt_Vl_Aquisicao As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmb_TipoHorimetro As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_Gerencial As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Gerencial As System.Windows.Forms.Button
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Gerencial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Centro_Custo As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo As System.Windows.Forms.Button
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cidade As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txt_Cidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cidade_Emplacamento As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade_Emplacamento As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txt_Cidade_Emplacamento As System.Windows.Forms.TextBox
    Friend WithEvents txt_TaraVeiculo As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cmb_SugerirTara As System.Windows.Forms.ComboBox
    Friend WithEvents txtRG As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtCPF As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Both recordsets are created with the form but are not opened here, so they hold no
    ''' connection or rows until they are opened.
    ''' </summary>
    Private TbVeiculos As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    Private frm_Detalhamento As String
    ''' <summary>
    ''' As String applies to both names, so each is a String array with a single element at index 0
    ''' until it is resized.
    ''' </summary>
    Private Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

End Class
