Partial Class frm_CME
    Inherits System.Windows.Forms.Form
#Region " [ Windows Form Designer generated code ] "
    Friend WithEvents btn_CadastroComplementar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label171 As System.Windows.Forms.Label
    Friend WithEvents cmbSomarAFRMMTotalNF As System.Windows.Forms.ComboBox
    Friend WithEvents cmbGerarDadosCreditoPresumido As System.Windows.Forms.ComboBox
    Friend WithEvents Label172 As System.Windows.Forms.Label
    Friend WithEvents txtPercentualCreditoPresumido As System.Windows.Forms.TextBox
    Friend WithEvents Label173 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents gbReformaTributaria As System.Windows.Forms.GroupBox
    Friend WithEvents Label177 As System.Windows.Forms.Label
    Friend WithEvents Label176 As System.Windows.Forms.Label
    Friend WithEvents Label178 As System.Windows.Forms.Label
    Friend WithEvents cmbCalcularImpostoSeletivo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCalcularCBS As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCalcularIBSMunicipal As System.Windows.Forms.ComboBox
    Friend WithEvents btnClassificacaoTributariaIBSCBS As System.Windows.Forms.Button
    Friend WithEvents Label180 As System.Windows.Forms.Label
    Friend WithEvents Label181 As System.Windows.Forms.Label
    Friend WithEvents cmbCalcularIBSUf As System.Windows.Forms.ComboBox
    Friend WithEvents lblClassificacaoTributariaIBSCBS As System.Windows.Forms.Label
    Friend WithEvents txtClassificacaoTributariaIBSCBS As System.Windows.Forms.TextBox
    Friend WithEvents txtRegraBaseIBSCBS As System.Windows.Forms.TextBox
    Friend WithEvents txtRegraBaseImpostoSeletivo As System.Windows.Forms.TextBox
    Friend WithEvents btnRegraBaseImpostoSeletivo As System.Windows.Forms.Button
    Friend WithEvents btnRegraBaseIBSCBS As System.Windows.Forms.Button
    Friend WithEvents Label182 As System.Windows.Forms.Label
    Friend WithEvents Label179 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoBeneficioPresumido As System.Windows.Forms.TextBox
    Friend WithEvents btnBeneficioPresumido As System.Windows.Forms.Button
    Friend WithEvents lblBeneficioPresumido As System.Windows.Forms.Label
    Friend WithEvents Label183 As System.Windows.Forms.Label
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRegraBaseFunttel As System.Windows.Forms.TextBox
    Friend WithEvents btnRegraBaseFunttel As System.Windows.Forms.Button
    Friend WithEvents Label184 As System.Windows.Forms.Label
    Friend WithEvents txtRegraValorFunttel As System.Windows.Forms.TextBox
    Friend WithEvents btnRegraValorFunttel As System.Windows.Forms.Button
    Friend WithEvents Label185 As System.Windows.Forms.Label
    Friend WithEvents Label186 As System.Windows.Forms.Label
    Friend WithEvents txtPercentualFuntel As System.Windows.Forms.TextBox
    Friend WithEvents txtRegraBaseFUST As System.Windows.Forms.TextBox
    Friend WithEvents btnRegraBaseFUST As System.Windows.Forms.Button
    Friend WithEvents Label187 As System.Windows.Forms.Label
    Friend WithEvents txtRegraValorFUST As System.Windows.Forms.TextBox
    Friend WithEvents btnRegraValorFUST As System.Windows.Forms.Button
    Friend WithEvents Label188 As System.Windows.Forms.Label
    Friend WithEvents Label189 As System.Windows.Forms.Label

#End Region
End Class
