' Declares part of a designer-marked Windows Forms form class, adding labels, combo boxes and one
' private string field.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Negocios.Enumeradores
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Tipo_Documentos
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses, and Friend access
    ''' opens them to other code in the same assembly.
    ''' </summary>
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents cmbGerarNotaVendaProdutoIndustrializado As System.Windows.Forms.ComboBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents cmbExibirRelatorioFaturamento As System.Windows.Forms.ComboBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents LSituacaoArmamento As System.Windows.Forms.Label
    Friend WithEvents cmbSituacaoArmamento As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFinalidadeNFCom As System.Windows.Forms.ComboBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents labTipoNotaFinalidade As System.Windows.Forms.Label
    Friend WithEvents cmbTipoNotaFinalidade As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Private to this form instance, so unlike the controls it is hidden from other classes.
    ''' </summary>
    Private frm_Detalhamento As String

End Class
