' Defines a Windows form class whose members are only fields: labels, text boxes, two combo boxes,
' group boxes and a button for fuel, tax and licence-limit data, plus an OleDb data adapter and
' private values for a material, an entity description and a RamoAtividade. It declares no
' methods, so it sets no order of calls and shares no state beyond these fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    'Necessário para o Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because each control is declared WithEvents, handlers can bind to it with Handles clauses,
    ''' and assigning a new control to the field moves those bindings to the new instance.
    ''' </summary>
    Friend WithEvents Label97 As Label
    ''' <summary>
    ''' Percentages and amounts are held as TextBox text, so any arithmetic on them first needs
    ''' parsing, and empty or non-numeric input must be handled there.
    ''' </summary>
    Friend WithEvents txtPercentualGasNaturalImportado As TextBox
    Friend WithEvents Label96 As Label
    Friend WithEvents txtPercentualGasNaturalNacional As TextBox
    Friend WithEvents Label94 As Label
    Friend WithEvents labelVlPartida As Label
    Friend WithEvents gbxANPProducao As GroupBox
    Friend WithEvents txtOperacaoProducao As TextBox
    Friend WithEvents Label104 As Label
    Friend WithEvents btnOperacaoProducao As Button
    Friend WithEvents txt_ValorICMSSujeitoRetencao As TextBox
    Friend WithEvents Label106 As Label
    Friend WithEvents txt_ValorIcmsRetidoAnteriormente As TextBox
    Friend WithEvents Label102 As Label
    Friend WithEvents Label105 As Label
    Friend WithEvents txt_PercentualOriginarioUF As TextBox
    Friend WithEvents Label101 As Label
    Friend WithEvents Label103 As Label
    Friend WithEvents txt_IndicadorOrigem As TextBox
    Friend WithEvents Label99 As Label
    Friend WithEvents txt_PercentualBiodiesel As TextBox
    Friend WithEvents Label98 As Label
    Friend WithEvents txt_ValorICMSProprio As TextBox
    Friend WithEvents Label107 As Label
    Friend WithEvents cmb_UfOrigem As ComboBox
    Friend WithEvents cmb_IndicadorImportacao As ComboBox
    Friend WithEvents txt_ValorICMSDiferido As TextBox
    Friend WithEvents Label100 As Label
    Friend WithEvents txt_PercentualDieselA As TextBox
    Friend WithEvents Label108 As Label
    Friend WithEvents txt_ValorTransferenciaMonoMult As TextBox
    Friend WithEvents Label109 As Label
    Friend WithEvents txt_ValorTransferenciaMonoDiv As TextBox
    Friend WithEvents Label110 As Label
    Friend WithEvents Label112 As Label
    Friend WithEvents Label111 As Label
    Friend WithEvents txt_PercentualDiferimento As TextBox
    Friend WithEvents Label113 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtIbsSujeitoRetencao As TextBox
    Friend WithEvents txtRemCbs As TextBox
    Friend WithEvents Label115 As Label
    Friend WithEvents Label117 As Label
    Friend WithEvents txtRemIbs As TextBox
    Friend WithEvents Label118 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtLimitePJSemLicencaExercito As TextBox
    Friend WithEvents Label114 As Label
    Friend WithEvents Label116 As Label
    Friend WithEvents txtLimitePFSemLicencaExercito As TextBox
    Friend WithEvents txtLimitePFExercito As TextBox
    Friend WithEvents Label119 As Label
    Friend WithEvents Label120 As Label
    Friend WithEvents txtLimitePJExercito As TextBox

    ''' <summary>
    ''' Unlike the controls, the adapter is Private and not WithEvents, so no Handles clause can
    ''' bind to its events.
    ''' </summary>
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Kept as a String rather than a number, so an unset value is Nothing, while the Long below
    ''' starts at 0.
    ''' </summary>
    Private Nr_Umidade As String
    Private Cod_Material As Long
    Private Desc_Entidade As String
    Private RamoAtividadeEmpresa As RamoAtividade

End Class
