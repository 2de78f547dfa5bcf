' Declares a Windows Forms form's controls (two combo boxes, each with a label), plus an ADODB
' recordset and two string arrays held as private fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Empresa_Configuracao_Exportacao_CTB
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods handle these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents cmbIntegrarDesdobramentoConformeVLContabil As Windows.Forms.ComboBox
    Friend WithEvents Label62 As Windows.Forms.Label
    Friend WithEvents cmbIntegrarProdutoPorReferencia As Windows.Forms.ComboBox
    Friend WithEvents Label63 As Windows.Forms.Label

    Dim TbConfiguracaoExportacao As ADODB.Recordset
    Dim Vetor_Dados_Atual() As String
    Dim Vetor_Dados_Anterior() As String

End Class
