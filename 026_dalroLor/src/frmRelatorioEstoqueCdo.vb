' Windows form that gathers a year, a month, optional product and subgroup code lists and opening
' balances, and turns them into a Crystal Reports stock report for that period. On load it creates
' the repository, sets defaults and fills the balance boxes. Changing the month or year reloads
' the balances stored for the month before the chosen one. Executing passes year, month and code
' lists to RelatorioEstoqueCdoServico, whose Calcular receives the on-screen balances.
' CriarRelatorio then copies each computed total into a named report parameter before the report
' is shown.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Relatorios
Imports Mivorio.Empresarial.Negocios.Relatorios
Imports Mivorio.Empresarial.Repositorio.Relatorios

Public Class frmRelatorioEstoqueCdo

    ''' <summary>
    ''' Created once in Load and used only by BuscarDadosSaldoAnterior to look up stored
    ''' previous-month balances.
    ''' </summary>
    Private _repositorioRelatorio As RelatorioEstoqueCdoRepositorio

    Private Sub frmRelatorioEstoqueCdo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Variaveis.Cd_Sair Then
            Me.Close()
        ElseIf e.KeyCode = Variaveis.Cd_Imprimir Then
            ChamarRelatorio()
        ElseIf e.KeyCode = Keys.F9 Then
            Informacao_Tabelas(Me, "", "")
        End If
    End Sub

    Private Sub frmRelatorioEstoqueCdo_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' This must run before CarregarInformacoesBasicas. Setting cbxMes.SelectedIndex there
        ' raises SelectedIndexChanged when the index changes, and that handler reads through this
        ' repository.
        _repositorioRelatorio = New RelatorioEstoqueCdoRepositorio(RepositorioBaseEmpresarial.ObterInstancia, 0, 0, Nothing, Nothing)

        Dim tabOrderManager = New Global.nMivorio.TabOrder.TabOrderManager(Me)
        tabOrderManager.SetTabOrder(Global.nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

        Dicas_BarraMenu(Me, bar_Menu)

        CarregarInformacoesBasicas()
        CarregarIconesBotoes()

        DesabilitarControles(Controls, True)
        txtRelatorio.Enabled = False
        txtLayout.Enabled = False
    End Sub

    Private Sub frmRelatorioEstoqueCdo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        ChamarRelatorio()
    End Sub

    Private Sub txtProduto_Validating(sender As Object, e As CancelEventArgs) Handles txtProduto.Validating
        BuscarNome(txtProduto, lblProduto, "TBL_MATERIAIS", "CD_MATERIAL", "DS_MATERIAL")
    End Sub

    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtProduto.KeyPress, txtSubGrupo.KeyPress,
                                                                                         txtSaldoAnteriorCascaProprio.KeyPress

        ' Replaces the typed character with the character code that Numeros returns for it, so
        ' these boxes filter their input through one shared rule.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btnProduto_Click(sender As Object, e As EventArgs) Handles btnProduto.Click
        ' The search form is told which form opened it. The flag is set to True beforehand, and
        ' only a search that leaves it True makes the selected codes be copied back.
        frm_Nome = Me.Name
        SelecionouRegistroPesquisa = True
        Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        If SelecionouRegistroPesquisa Then
            ' codigos_Pesquisados may hold several codes joined by ";", which BuscarNome and
            ' RetornarListaCodigos both handle.
            txtProduto.Text = codigos_Pesquisados
            BuscarNome(txtProduto, lblProduto, "TBL_MATERIAIS", "CD_MATERIAL", "DS_MATERIAL")
        End If
    End Sub

    Private Sub BtnSubGrupo_Click(sender As Object, e As EventArgs) Handles BtnSubGrupo.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        If SelecionouRegistroPesquisa Then
            txtSubGrupo.Text = codigos_Pesquisados
            BuscarNome(txtSubGrupo, lblSubGrupo, "TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO", "DS_SUBGRUPO")
        End If
    End Sub

    Private Sub txtSubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txtSubGrupo.Validating
        BuscarNome(txtSubGrupo, lblSubGrupo, "TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO", "DS_SUBGRUPO")
    End Sub

    Private Sub cbxMes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxMes.SelectedIndexChanged
        BuscarDadosSaldoAnterior()
    End Sub

    Private Sub txtAno_Validating(sender As Object, e As CancelEventArgs) Handles txtAno.Validating
        ' OrElse short-circuits, so the numeric comparison with 3000 is reached only for non-empty
        ' numeric text. Anything else falls back to the current year.
        If String.IsNullOrEmpty(txtAno.Text) OrElse
           Not IsNumeric(txtAno.Text) OrElse
           txtAno.Text > 3000 Then
            txtAno.Text = DateTime.Now.Year
        End If
        ' Runs even when the year was valid, because the previous month's balance depends on the
        ' year.
        BuscarDadosSaldoAnterior()
    End Sub

    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIndiceGrao.KeyPress
        ' Unlike the integer boxes, NumerosD also gets the active control's current text, so the
        ' result can depend on what was already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub CarregarIconesBotoes()
        bar_Menu.ImageList = frm_Principal.img_Menus
        ' Icons are picked by fixed index from the main form's shared image list, so reordering
        ' that list changes these buttons.
        btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
        btn_Executar.Image = frm_Principal.img_Menus.Images(20)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
    End Sub

    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String, campoPesquisa As String, campoPesquisaNome As String)
        ' A ";" means several codes were entered. No single name applies, so a fixed label
        ' replaces the lookup.
        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "Seleção Multipla"
        Else
            BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisaNome, campoPesquisa, "", False, False)
        End If
    End Sub

    Private Sub CarregarInformacoesBasicas()
        txtAno.Text = DateTime.Now.Year

        txtSaldoAnteriorCascaProprio.Text = 0
        txtSaldoAnteriorCascaTerceiro.Text = 0
        txtArrozBeneficiado.Text = 0

        ' Months are indexed from zero in the combo, so month 5 becomes index 4. See the note on
        ' the repository creation in Load for the event this raises.
        cbxMes.SelectedIndex = DateTime.Now.Month - 1

        LimparLabels(pnlFiltros)
        LimparLabels(pnlCabecalho)
    End Sub

    Private Sub ChamarRelatorio()
        ' The service gets the selected month as 1–12 and the year as typed. Empty code boxes
        ' become Nothing. The balances passed to Calcular are those currently on screen, whether
        ' loaded or edited by hand.
        Dim dadosEstoqueCdo = New RelatorioEstoqueCdoServico(RepositorioBaseEmpresarial.ObterInstancia, txtAno.Text, cbxMes.SelectedIndex + 1, RetornarListaCodigos(txtProduto), RetornarListaCodigos(txtSubGrupo)).Calcular(RetornarSaldoAnterior())
        Dim relatorio = CriarRelatorio(dadosEstoqueCdo)

        UtilitariosRelatorio.ExibirRelatorio(relatorio, "Relatório Estoques do Período - CDO")
    End Sub

    Private Function CalcularAno() As Integer
        ' Returns the year of the month before the selection. Index 0 is the first month, so it
        ' rolls back to the previous year; for example, index 0 with year Y gives Y−1. The
        ' subtraction relies on implicit string-to-number conversion.
        Return If(cbxMes.SelectedIndex = 0, txtAno.Text - 1, txtAno.Text)
    End Function

    Private Function CalcularMes() As Integer
        ' Since the index is the month minus one, any index above 0 already equals the previous
        ' month's number. Index 4, the fifth month, yields 4. Index 0 wraps to 12.
        Return If(cbxMes.SelectedIndex = 0, 12, cbxMes.SelectedIndex)
    End Function

    Private Function RetornarSaldoAnterior() As SaldoAnteriorCdo
        Return New SaldoAnteriorCdo() With {
            .Data = New DateTime(CalcularAno, CalcularMes, 1),
            .ValorSaldoArrozBeneficiado = txtArrozBeneficiado.Text,
            .ValorSaldoArrozCascaProprio = txtSaldoAnteriorCascaProprio.Text,
            .ValorSaldoArrozCascaTerceiro = txtSaldoAnteriorCascaTerceiro.Text,
            .ValorIndiceGrao = txtIndiceGrao.Text
        }
    End Function

    Private Function RetornarListaCodigos(campo As TextBox) As List(Of Integer)
        ' Splits on ";" and converts each piece through ToInteger with 0 as its second argument.
        ' "3;7" gives {3, 7}. Empty text gives Nothing rather than an empty list.
        Return If(String.IsNullOrEmpty(campo.Text), Nothing, campo.Text.Split(";").Select(Function(x) ToInteger(x, 0)).ToList())
    End Function

    Private Function ConverterValorRelatorio(valor As Decimal) As Integer
        ' Convert.ToInt32 on a Decimal rounds to the nearest integer, with ties going to the even
        ' number: 2.5 becomes 2 and 3.5 becomes 4. Values outside the Int32 range raise
        ' OverflowException.
        Return Convert.ToInt32(valor)
    End Function

    Private Function CriarRelatorio(dadosEstoque As DadosEstoqueCdo) As ReportDocument
        Dim oRep = New ReportDocument()

        'Criando Relatorio
        oRep.Load(String.Format("{0}\rpt\grafico\rel_estoque_cdo.lay", My.Application.Info.DirectoryPath))
        ' The layout file is read relative to the executable's folder. Logon uses the report
        ' server and database settings rather than the form's data access.
        oRep.SetDatabaseLogon(ConexaoBd.User_DB, ConexaoBd.Senha_DB, Ds_ServerName_Relatorio, Ds_DatabaseName_Relatorio)

        ' Each parameter name must match one defined in the layout file. The month is sent as the
        ' combo's display text, not its number.
        oRep.SetParameterValue("NomeMes", cbxMes.Text)
        oRep.SetParameterValue("SaldoAnteriorBloco1", ConverterValorRelatorio(dadosEstoque.DadosBloco1.SaldoAnterior))
        oRep.SetParameterValue("SaldoEntradasMes", ConverterValorRelatorio(dadosEstoque.DadosBloco1.SaldoEntradasMes))
        oRep.SetParameterValue("SaldoEntradasImportados", ConverterValorRelatorio(dadosEstoque.DadosBloco1.SaldoEntradasImportados))
        oRep.SetParameterValue("SaldoSaidasBeneficiado", ConverterValorRelatorio(dadosEstoque.DadosBloco1.SaldoSaidasBeneficiado))
        oRep.SetParameterValue("SaldoVendaCascaEstado", ConverterValorRelatorio(dadosEstoque.DadosBloco1.SaldoVendaCascaEstado))
        oRep.SetParameterValue("SaldoVendaCascaInterestadual", ConverterValorRelatorio(dadosEstoque.DadosBloco1.SaldoVendaCascaInterestadual))
        oRep.SetParameterValue("SaldoDevolucoesVendas", ConverterValorRelatorio(dadosEstoque.DadosBloco1.SaldoDevolucoesVendas))
        oRep.SetParameterValue("SaldoEstoqueBloco1", ConverterValorRelatorio(dadosEstoque.DadosBloco1.SaldoEstoque))

        oRep.SetParameterValue("SaldoEntradasMesBloco2", ConverterValorRelatorio(dadosEstoque.DadosBloco2.SaldoEntradasMes))
        oRep.SetParameterValue("SaldoAnteriorBloco2", ConverterValorRelatorio(dadosEstoque.DadosBloco2.SaldoAnterior))
        oRep.SetParameterValue("SaldoTransferidoProprio", ConverterValorRelatorio(dadosEstoque.DadosBloco2.SaldoTransferidoProprio))
        oRep.SetParameterValue("SaldoDevolvido", ConverterValorRelatorio(dadosEstoque.DadosBloco2.SaldoDevolvido))
        oRep.SetParameterValue("SaldoDiversosTransferencia", ConverterValorRelatorio(dadosEstoque.DadosBloco2.SaldoDiversosTransferencia))
        oRep.SetParameterValue("SaldoEstoqueBloco2", ConverterValorRelatorio(dadosEstoque.DadosBloco2.SaldoEstoque))

        ' This adjusted stock total sits on the result itself, not inside one of the three blocks.
        oRep.SetParameterValue("SaldoEstoqueAjustado", ConverterValorRelatorio(dadosEstoque.SaldoEstoqueAjustado))

        oRep.SetParameterValue("SaldoAnteriorBloco3", ConverterValorRelatorio(dadosEstoque.DadosBloco3.SaldoAnterior))
        oRep.SetParameterValue("SaldoProducao", ConverterValorRelatorio(dadosEstoque.DadosBloco3.SaldoProducao))
        oRep.SetParameterValue("SaldoComprasEstado", ConverterValorRelatorio(dadosEstoque.DadosBloco3.SaldoComprasEstado))
        oRep.SetParameterValue("SaldoImportacoes", ConverterValorRelatorio(dadosEstoque.DadosBloco3.SaldoImportacoes))
        oRep.SetParameterValue("SaldoDevolucaoVenda", ConverterValorRelatorio(dadosEstoque.DadosBloco3.SaldoDevolucaoVenda))
        oRep.SetParameterValue("SaldoVendasEstaduais", ConverterValorRelatorio(dadosEstoque.DadosBloco3.SaldoVendasEstaduais))
        oRep.SetParameterValue("SaldoVendasInterestaduais", ConverterValorRelatorio(dadosEstoque.DadosBloco3.SaldoVendasInterestaduais))
        oRep.SetParameterValue("SaldoEstoqueBloco3", ConverterValorRelatorio(dadosEstoque.DadosBloco3.SaldoEstoque))

        Return oRep
    End Function

    Private Sub BuscarDadosSaldoAnterior()
        ' Arguments are month first, then year, both for the month before the selection.
        Dim saldoAnterior As SaldoAnteriorCdo = _repositorioRelatorio.BuscarSaldo(CalcularMes(), CalcularAno())

        ' When nothing is stored for that month, the four boxes keep their current values instead
        ' of being cleared.
        If saldoAnterior IsNot Nothing Then
            txtArrozBeneficiado.Text = saldoAnterior.ValorSaldoArrozBeneficiado
            txtSaldoAnteriorCascaProprio.Text = saldoAnterior.ValorSaldoArrozCascaProprio
            txtSaldoAnteriorCascaTerceiro.Text = saldoAnterior.ValorSaldoArrozCascaTerceiro
            txtIndiceGrao.Text = saldoAnterior.ValorIndiceGrao
        End If
    End Sub
End Class
