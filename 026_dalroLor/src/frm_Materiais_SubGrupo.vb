' Declares part of a Windows form: its designer component container, two text boxes, two labels
' and one button wired for events, and two private string arrays.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtCentroCustoCompraDevolucao As TextBox
    Friend WithEvents lblCentroCustoVendaDevolucao As Label
    Friend WithEvents btnCentroCustoCompraDevolucao As Button
    Friend WithEvents Label22 As Label
    Friend WithEvents txtCentroCustoVendaDevolucao As TextBox

    ''' <summary>
    ''' Declared without a size, both arrays stay Nothing until assigned, so indexing them before
    ''' allocation throws.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String
    Dim Vetor_Dados_Anterior() As String
End Class
