Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Impostos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtSenar As TextBox
    Friend WithEvents LabelSenar As Label
    Friend WithEvents Panel33 As Panel
    Friend WithEvents cbxPeriodoComulativoRetencoes As ComboBox
    Friend WithEvents Label34 As Label
    Friend WithEvents Panel34 As Panel
    Friend WithEvents txtIRRFProduto As TextBox
    Friend WithEvents Label35 As Label

#Region "[INICIO] Propriedades"


    ''' <summary>
    ''' Both recordsets are visible only inside this form. The taxes table is created with the
    ''' form, and its connection is set at load; the permissions are read at load.
    ''' </summary>
    Private TbImpostos As New Recordset
    Private TbPermissoes As Recordset

    ''' <summary>
    ''' Dim at class level makes both arrays private to this form. Neither is given a size here, so
    ''' each stays Nothing until it is assigned or resized. Reading Length or any element before
    ''' that throws a NullReferenceException, so any code that compares them must run only after
    ''' both have been filled.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String, Vetor_Dados_Anterior() As String
#End Region


End Class
