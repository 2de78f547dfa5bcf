' Declares a Windows Forms form whose state is only control references (buttons, labels, text
' boxes and combo boxes), with no behavior defined in these lines.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Orcamentos_Configuracoes
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Each control field is WithEvents, so any method with a Handles clause on it is attached to
    ''' whichever control the field holds, and reassigning the field moves those handlers to the new
    ''' control.
    ''' </summary>
    Friend WithEvents btn_filialOrigemTransferencia As Button
    Friend WithEvents lbl_filialOrigemTransferencia As Label
    Friend WithEvents btn_Regra_Margem As Button
    Friend WithEvents txt_Regra_Margem As TextBox
    Friend WithEvents btn_Regra_Lucro As Button
    Friend WithEvents txt_Regra_Lucro As TextBox
    Friend WithEvents Label103 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents cmb_MetodoCalculoMargem As ComboBox
    Friend WithEvents cmb_Finalizar_Orcamento_Gerar_Ordem_Servico As ComboBox
    Friend WithEvents Label53 As Label
    Friend WithEvents Label55 As Label
    Friend WithEvents cmb_PontoRetirada As ComboBox
    Friend WithEvents cmbMetodoFaturamentoValorUnitario As ComboBox
    Friend WithEvents Label57 As Label
    Friend WithEvents Label58 As Label
    Friend WithEvents cmbImportarObservacaoOrcamento As ComboBox
    Friend WithEvents Label59 As Label
    Friend WithEvents cmbMetodoDescontoRateado As ComboBox
    Friend WithEvents Label60 As Label

End Class
