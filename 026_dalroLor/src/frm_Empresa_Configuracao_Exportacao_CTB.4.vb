' Responds to the integration-configuration menu click by handing a new
' FrmEmpresaIntegracaoConfiguracao form, together with 0, to Procedures.Centra_Detalhamento.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports dalroLor.SponteAPI
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoTalroLix.Api

Partial Public Class frm_Empresa_Configuracao_Exportacao_CTB
    Inherits Form

    Private Sub ConfiguraçãoIntegraçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguraçãoIntegraçãoToolStripMenuItem.Click

        ' Each click builds a new form instance rather than reusing an earlier one.
        Procedures.Centra_Detalhamento(New FrmEmpresaIntegracaoConfiguracao, 0)

    End Sub

End Class
