' Shows the TalroLix-related buttons of the invoice form according to VerificarIntegracaoTalroLix.
' It also reads the company and branch setting that decides whether the test-send button appears,
' and loads the TalroLix currency for an invoice that has no code yet.
Imports System.ComponentModel
Imports System.Linq
Imports ADODB
Imports AutoMapper
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.ViewModels.Estoque
Imports Mivorio.Empresarial.Design.Views
Imports Mivorio.Empresarial.Dominio
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Persistencias
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoApiPE.Utilitarios
Imports Mivorio.Empresarial.IntegracaoTalroLix.Utilitarios
Imports Mivorio.Empresarial.IntegracaoApiPE.Factories
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Factories
Imports Mivorio.Empresarial.Negocios.IBPT
Imports Mivorio.Empresarial.Negocios.Vendas
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Design.Views.Administrativo.Empresa
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento.NotaFiscal.Documento
Imports Mivorio.Empresarial.Utilitarios.Enums.Globais
Imports Mivorio.Empresarial.Utilitarios.ExtensoesCore.TipoNumerico
Imports Mivorio.Empresarial.Utilitarios.Enums.Globais.ControleAlmoxarifado
Imports Mivorio.Empresarial.Entities.Globais
Imports Mivorio.Empresarial.Negocios.Globais
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento.Documento
Imports Mivorio.Empresarial.Negocios.Administrativo
Imports Mivorio.Empresarial.Utilitarios.Enums.Financeiro
Imports Mivorio.Empresarial.Utilitarios.Enums.Globais.EmpresaConfig
Imports Mivorio.Empresarial.Utilitarios.ExtensoesCore
Imports Series = Mivorio.Empresarial.Entities.Faturamento.Series
Imports Emitente = Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.Emitente
Imports Mivorio.Empresarial.Entities.Faturamento.Documento
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento.Documento.NotaFiscal
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Design.Views.Relatorios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaFiscal

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub HabilitarCamposTalroLix()
        ' _utilizaTalroLix is set here and later gates automatic transmission after payment.
        _utilizaTalroLix = VerificarIntegracaoTalroLix()
        ' These four buttons follow the flag both ways. The cancel, test-send and delivery buttons
        ' below are set only when the flag is True; otherwise they keep whatever visibility they
        ' already had.
        btnConsultaCotacaoDolar.Visible = _utilizaTalroLix
        btnCotaViajante.Visible = _utilizaTalroLix
        btnDetalhamentoTalroLix.Visible = _utilizaTalroLix
        btnReprocessarVendaTalroLix.Visible = _utilizaTalroLix

        If _utilizaTalroLix Then
            ' The test-send button shows only when X_AMBIENTE_TALROLIX is false for this
            ' company and branch.
            Dim ambienteHomologacao =
                Not retornarValorConsulta(Of Boolean)($"select X_AMBIENTE_TALROLIX from TBL_NOTAS_FATURAMENTO_CONFIGURACOES where CD_EMPRESA = {Codigo_Empresa} and CD_FILIAL = {Codigo_Filial}", False, False)

            ' With the integration on, the cancel and delivery buttons always show, whatever the
            ' environment setting.
            btnCancelarNotaTalroLix.Visible = True
            btnEnviarNotaTalroLixHomologacao.Visible = ambienteHomologacao
            btnEntregaVenda.Visible = True

            ' A blank lbl_Cod means the invoice has no code yet, and only then is
            ' CarregarMoedaTalroLix called.
            If lbl_Cod.Text.Trim() = "" Then
                CarregarMoedaTalroLix()
            End If
        End If
    End Sub
End Class
