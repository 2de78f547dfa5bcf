' Partial Windows Forms class that holds this form's constructor, its disposal and its form-level
' state: controls declared WithEvents so that Handles clauses can bind to their events, two ADODB
' recordsets, two string arrays and a few flags.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Correcao_Apontamentos_Producao
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only a dispose call with disposing True releases the container, and the check also
            ' skips the case where no container was ever assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, base disposal still runs if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade_Positiva As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_NrQuantidade_Negativa As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmb_Origem As ComboBox
    Friend WithEvents lab_Empresa As Label
    Friend WithEvents btn_Empresa As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_Empresa As TextBox
    Friend WithEvents lab_Filial As Label
    Friend WithEvents btn_Filial As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents txt_Filial As TextBox
    Friend WithEvents txt_DtLancamento As TextBox
    Friend WithEvents LabeldtLanca As Label

    ''' <summary>
    ''' New here creates one recordset per form instance, before the constructor body runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    Dim X_Alterou_Valores As Boolean

    Dim TbCorrecao As New ADODB.Recordset

    ''' <summary>
    ''' VB's (0) is an upper bound, so each array starts with a single element at index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim X_Unidade_Inteira As Boolean

    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

End Class
