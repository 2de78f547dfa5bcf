' Connects the NFSe import form's window, keyboard and button events to the form's own routines,
' with each handler making a single call. On load it reads the initial settings, then clears the
' temporary tables while the main form's status bar reports the work and finally shows "Pronto.".
' The execute button runs the search and then clears the same tables, so both startup and each
' completed search leave them empty. KeyDown forwards the key code and Shift flag to the shortcut
' dispatcher, and KeyPress is handed to Enter_Tab. Closing the window disposes the form.
Partial Public Class frm_Importar_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses in this class can bind to its events.
    ''' </summary>
    Private WithEvents timerPesquisaZen As Timer

    Private Sub frm_Importar_NFSe_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Once disposed, this form object and its controls can't be shown again, so reopening the
        ' screen needs a new instance.
        Dispose()
    End Sub

    Private Sub frm_Importar_NFSe_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyCode holds no modifier bits and only Shift is passed along, so the dispatcher can't
        ' tell Ctrl or Alt combinations from plain keys.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frm_Importar_NFSe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frm_Importar_NFSe_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        CarregarConfiguracoesIniciais()
        '
        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
        ' DoEvents lets the status text repaint before the clearing runs on the UI thread;
        ' otherwise the message might appear only after the work has finished.
        Application.DoEvents()
        LimparTabelasTemporarias()
        '
        frm_Principal.st_Status.Text = "Pronto."
    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As System.EventArgs) Handles btn_Executar.Click
        ExecutarPesquisaPrincipal()

        ' The tables are cleared only after the search returns normally; if the search throws,
        ' this line is skipped and the tables keep their contents.
        Call LimparTabelasTemporarias()
    End Sub


    Private Sub btn_Importar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Importar.Click
        ImportarDados()
    End Sub

    Private Sub btn_Importar_Produtos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Importar_Produtos.Click
        ExecutarCadastroESincronizacaoServico()
    End Sub


    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Informacao()
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        FecharFormulario()
    End Sub

    Private Sub btn_SubGrupo_Click(sender As System.Object, e As System.EventArgs) Handles btn_SubGrupo.Click
        PesquisarSubGrupoServico()
    End Sub

    Private Sub btn_TipoServico_Click(sender As System.Object, e As System.EventArgs) Handles btn_TipoServico.Click
        PesquisarTipoServico()
    End Sub

    Private Sub btn_Unidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Unidade.Click
        PesquisarUnidadeServico()
    End Sub


    Private Sub btn_Vincular_Produtos_Semelhantes_Click(sender As Object, e As EventArgs) Handles btn_Vincular_Produtos_Semelhantes.Click
        VincularServicosSemelhantes()
    End Sub

    Private Sub btnArquivo_Click(sender As System.Object, e As System.EventArgs) Handles btnArquivo.Click
        PesquisarArquivoXml()
    End Sub


    Private Sub btnCarteira_Click(sender As System.Object, e As System.EventArgs) Handles btnCarteira.Click
        PesquisarCarteira()
    End Sub

    Private Sub btnCidade_Click(sender As System.Object, e As System.EventArgs) Handles btnCidade.Click
        PesquisarCidade()
    End Sub

    Private Sub btnConsultaNfeZen_Click(sender As Object, e As EventArgs) Handles btnConsultaNfeZen.Click
        ExecutarConsultaFendaNor()
    End Sub


    Private Sub btnDiretorio_Click(sender As System.Object, e As System.EventArgs) Handles btnDiretorio.Click
        PesquisarDiretorioXml()
    End Sub

    Private Sub btnFormaPagamento_Click(sender As System.Object, e As System.EventArgs) Handles btnFormaPagamento.Click
        PesquisarFormaPagamento()
    End Sub


    Private Sub btnNaturezaEstoque_Click(sender As System.Object, e As System.EventArgs) Handles btnNaturezaEstoque.Click
        PesquisarNaturezaEstoque()
    End Sub

    Private Sub btnServico_Click(sender As System.Object, e As System.EventArgs) Handles btnServico.Click
        PesquisarServico()
    End Sub

    Private Sub btnContaGerencial_Click(sender As Object, e As EventArgs) Handles btnContaGerencial.Click
        PesquisarContaGerencial()
    End Sub

    Private Sub btnCentroCusto_Click(sender As Object, e As EventArgs) Handles btnCentroCusto.Click
        PesquisarCentroCusto()
    End Sub


End Class
