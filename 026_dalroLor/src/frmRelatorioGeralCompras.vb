' Filter screen for a general purchases Crystal Reports report: it gathers a date range and
' optional code filters, then builds and shows the report. On load it sets the tab order, blanks
' the description labels, and fills in the default company, branch and period. Lookup buttons open
' search forms and read the chosen codes back through shared fields of Variaveis (frm_Nome,
' SelecionouRegistroPesquisa, codigos_Pesquisados); the Validating events resolve typed codes the
' same way. The print key and the execute button both reach CriarRelatorio, which loads the
' layout, sets the logon and passes dates and panel filters as parameters.
Imports System.IO
Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Public Class frmRelatorioGeralCompras

    ''' <summary>
    ''' The order matters: LimparLabels runs before CarregarInformacoesBasicas, so the company and
    ''' branch descriptions filled in by the latter are not wiped by the clearing.
    ''' </summary>
    Private Sub frmRelatorioGeralCompras_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call New nMivorio.TabOrder.TabOrderManager(Me).SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
        Call Procedures.Dicas_BarraMenu(Me, barMenu)
        Call LimparLabels(pnlFiltros)
        Call CarregarInformacoesBasicas()
        Call CarregarIconesBotoes()

    End Sub

    ''' <summary>
    ''' The exit and print keys come from configurable codes in Variaveis, while F5 and F9 are
    ''' fixed. F5 opens the lookup that belongs to the focused text box.
    ''' </summary>
    Private Sub frmRelatorioGeralCompras_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Variaveis.Cd_Sair Then
            Me.Close()
        ElseIf e.KeyCode = Variaveis.Cd_Imprimir Then
            ChamarRelatorio()
        ElseIf e.KeyCode = Keys.F5 Then
            ChamarPesquisasSecundariosDigitacao()
        ElseIf e.KeyCode = Keys.F9 Then
            Call Procedures.Informacao_Tabelas(Me, "", "")
        End If

    End Sub

    Private Sub frmRelatorioGeralCompras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress

        Call Procedures.Enter_Tab(Me, e)

    End Sub

    Private Sub ChamarRelatorio()

        ' If CriarRelatorio fails, it has already reported the error and returns Nothing, and that
        ' value is passed on to ExibirRelatorio as is.
        Dim rel As ReportDocument = CriarRelatorio()
        Call UtilitariosRelatorio.ExibirRelatorio(rel, "Relatório de Lotes Suspensão de Tributos")

    End Sub

    ''' <summary>
    ''' Loads the report layout, sets the database logon and fills every parameter from the form's
    ''' fields. Any failure, including a missing layout, is reported through Trata_Erros and the
    ''' function returns Nothing.
    ''' </summary>
    Private Function CriarRelatorio() As ReportDocument
        Try
            Dim rel As New ReportDocument

            Dim diretorioGrafico As String = String.Format("{0}\rpt\Grafico\", My.Application.Info.DirectoryPath)
            Dim diretorioPersonalizado As String = String.Format("{0}\rpt\Personalizado\", My.Application.Info.DirectoryPath)
            Dim nomeRelatorio As String = "rel_Compras_Geral.lay"

            ' The Personalizado folder is checked before Grafico, so a custom layout saved under
            ' the same file name replaces the standard one without code changes. If neither file
            ' exists, a bare Exception is thrown so the Catch block reports it.
            If File.Exists(diretorioPersonalizado & nomeRelatorio) Then
                rel.Load(diretorioPersonalizado & nomeRelatorio)
            ElseIf File.Exists(diretorioGrafico & nomeRelatorio) Then
                rel.Load(diretorioGrafico & nomeRelatorio)
            Else
                Throw New Exception
            End If

            ' Define o logon do banco de dados
            rel.SetDatabaseLogon(ConexaoBd.User_DB, ConexaoBd.Senha_DB, Variaveis.Ds_ServerName_Relatorio, Variaveis.Ds_DatabaseName_Relatorio)

            ' Parametros Datas
            rel.SetParameterValue("dataInicial", txtDataInicial.Text)
            ' The dates are passed as the raw text of the boxes; CamposData_Validating is what
            ' keeps that text a valid date.
            rel.SetParameterValue("dataFinal", txtDataFinal.Text)

            ' Filtros do painel de outras opcoes
            rel.SetParameterValue("filtrosOutras", UtilitariosRelatorio.RetornarFiltros(pnlFiltros))
            ' This is the same filter string as filtrosOutras, with the issued-notes table names
            ' rewritten to the purchase-entry tables, so each part of the report gets a clause
            ' naming its own tables. For example, "TBL_NOTAS_EMITIDAS_ITENS.CD_CME" becomes
            ' "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_CME". Only these two exact, case-sensitive
            ' column references change. RetornarFiltros is called a second time here.
            rel.SetParameterValue("filtrosEntrada", UtilitariosRelatorio.RetornarFiltros(pnlFiltros).Replace("TBL_NOTAS_EMITIDAS_ITENS.CD_CME", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_CME").Replace("TBL_NOTAS_EMITIDAS.CD_TRANSPORTADOR", "TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_TRANSPORTADOR"))


            Return rel
        Catch ex As Exception
            ' The message appends the name of the current method, found by reflection, so the
            ' report shows where the error arose.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Shared lookup for simple code tables. A ";" in the code box means the search form returned
    ''' several codes, so the label just shows "Seleção Multipla" and no lookup runs. Otherwise the
    ''' single code is resolved in nomeTabela by the key field campoPesquisa, and the name field
    ''' campoPesquisaNome is shown in campoNome.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String,
                           campoPesquisa As String, campoPesquisaNome As String)
        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "Seleção Multipla"
            Exit Sub
        End If
        Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(campoCodigo.Text), nomeTabela, campoNome, campoCodigo, campoPesquisaNome, campoPesquisa, "", False, False)
    End Sub

    Private Sub BuscarNomeEmpresa()
        If txtEmpresa.Text.Contains(";") Then
            lblEmpresa.Text = "Seleção Multipla"
            Exit Sub
        End If
        Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(txtEmpresa.Text), "TBL_EMPRESAS", lblEmpresa, txtEmpresa, "DS_EMPRESA", "CD_EMPRESA", "", False, False)
    End Sub

    Private Sub BuscarNomeFilial()
        If txtFilial.Text.Contains(";") Then
            lblFilial.Text = "Seleção Multipla"
            Exit Sub
        End If
        Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(txtFilial.Text), "TBL_EMPRESAS_FILIAIS", lblFilial, txtFilial, "DS_FILIAL", "CD_FILIAL", "", False, False)
    End Sub

    ''' <summary>
    ''' Same as BuscarNome, but fixed to TBL_ENTIDADES with an extra filter. Callers pass "" from
    ''' the entity button, "X_ATIVO = 1" when the entity box is validated, and "X_TRANSPORTADOR = 1"
    ''' for the transporter.
    ''' </summary>
    Private Sub BuscarNomeEntidade(ByRef campoCodigo As TextBox, ByRef campoNome As Label, filtro As String)
        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "Seleção Multipla"
            Exit Sub
        End If
        Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(campoCodigo.Text), "TBL_ENTIDADES", campoNome, campoCodigo, "DS_ENTIDADE", "CD_ENTIDADE", filtro, False, False)
    End Sub

    ''' <summary>
    ''' Descends only into Panel children, nested panels first. It then blanks the labels whose name
    ''' starts with "lbl", so labels named any other way keep their text.
    ''' </summary>
    Private Sub LimparLabels(ByRef controle As Control)

        ' Chamada recursiva para os paineis dentro de paineis
        For Each painel As Panel In controle.Controls.OfType(Of Panel)
            Call LimparLabels(painel)
        Next

        ' Limpa os labels dos controles dos paineis
        For Each label As Label In controle.Controls.OfType(Of Label).Where(Function(x) x.Name.Substring(0, 3) = "lbl")
            label.Text = ""
        Next

    End Sub

    ''' <summary>
    ''' The menu and its buttons share the main form's image list, picking images by index.
    ''' </summary>
    Private Sub CarregarIconesBotoes()
        ' Carrega as imagens para dos botoes do menu
        barMenu.ImageList = frm_Principal.img_Menus
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnExecutar.Image = frm_Principal.img_Menus.Images(20)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
    End Sub

    Private Sub CarregarInformacoesBasicas()
        ' Preenche o codigo e nome para empresa e filial padrao
        Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(Variaveis.Codigo_Empresa), "TBL_EMPRESAS", lblEmpresa, txtEmpresa, "DS_EMPRESA", "CD_EMPRESA", "", False, False)
        Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(Variaveis.Codigo_Filial), "TBL_EMPRESAS_FILIAIS", lblFilial, txtFilial, "DS_FILIAL", "CD_FILIAL", "", False, False)

        ' Preenche as datas iniciais
        txtDataInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
        txtDataFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)
    End Sub

    ''' <summary>
    ''' Finds the lookup button by renaming the focused box, for example txtProduto to btnProduto.
    ''' The search covers nested containers, and the first match is clicked. If the focused control
    ''' is not a TextBox, or no button matches, nothing happens.
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()
        If TypeOf Me.ActiveControl Is TextBox Then
            ' Procura o botão de pesquisaSecundaria através do nome do textbox
            Dim buttons As Control() = Me.Controls.Find(Me.ActiveControl.Name.Replace("txt", "btn"), True)
            ' Se o botão foi encontrado, efetua o click
            If buttons.Count > 0 Then
                DirectCast(buttons.First, Button).PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' frm_Nome tells the search form which screen called it. SelecionouRegistroPesquisa is reset
    ''' before the form opens, so a True left over from an earlier search is not read as a new
    ''' choice. The name lookup runs even when nothing was chosen, refreshing the label for whatever
    ''' the box holds.
    ''' </summary>
    Private Sub btnFilial_Click(sender As Object, e As EventArgs) Handles btnFilial.Click
        Variaveis.frm_Nome = Me.Name
        Variaveis.SelecionouRegistroPesquisa = False
        Call Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        If Variaveis.SelecionouRegistroPesquisa Then txtFilial.Text = Variaveis.codigos_Pesquisados
        Call BuscarNomeFilial()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Call Procedures.Informacao_Tabelas(Me, "", "")
    End Sub

    Private Sub btnEmpresa_Click(sender As Object, e As EventArgs) Handles btnEmpresa.Click
        ' Here the search form returns the code directly instead of going through the shared
        ' Variaveis fields.
        txtEmpresa.Text = frm_Empresa.ChamarFormularioPesquisa
        Call BuscarNomeEmpresa()
    End Sub

    Private Sub btnEntidade_Click(sender As Object, e As EventArgs) Handles btnEntidade.Click
        Variaveis.frm_Nome = Me.Name
        Variaveis.SelecionouRegistroPesquisa = False
        ' The entity search opens with an empty second argument, while the transporter button
        ' below opens the same form with "TRANSPORTADOR".
        Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "", False, False)
        If Variaveis.SelecionouRegistroPesquisa Then
            txtEntidade.Text = Variaveis.codigos_Pesquisados
        End If
        Call BuscarNomeEntidade(txtEntidade, lblEntidade, "")
    End Sub

    Private Sub btnCarteira_Click(sender As Object, e As EventArgs) Handles btnCarteira.Click
        txtCarteira.Text = frm_Carteira.ChamarFormularioPesquisa
        Call BuscarNome(txtCarteira, lblCarteira, "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA", "DS_CARTEIRA")
    End Sub

    Private Sub btnFormaPagamento_Click(sender As Object, e As EventArgs) Handles btnFormaPagamento.Click
        txtFormaPagamento.Text = frm_Forma_Pagamento.ChamarFormularioPesquisa
        Call BuscarNome(txtFormaPagamento, lblFormaPagamento, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO", "DS_FORMA_PAGAMENTO")
    End Sub

    Private Sub btnTransportador_Click(sender As Object, e As EventArgs) Handles btnTransportador.Click
        Variaveis.frm_Nome = Me.Name
        Variaveis.SelecionouRegistroPesquisa = False
        Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "TRANSPORTADOR", False, False)
        If Variaveis.SelecionouRegistroPesquisa Then
            txtTransportador.Text = Variaveis.codigos_Pesquisados
            ' Unlike the entity and branch buttons, the description is refreshed only when a
            ' record was actually chosen.
            Call BuscarNomeEntidade(txtTransportador, lblTransportador, "X_TRANSPORTADOR = 1")
        End If
    End Sub

    Private Sub btnNatureza_Click(sender As Object, e As EventArgs) Handles btnNatureza.Click
        Variaveis.frm_Nome = Me.Name
        Variaveis.SelecionouRegistroPesquisa = False
        Call Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        If Variaveis.SelecionouRegistroPesquisa Then
            txtNatureza.Text = Variaveis.codigos_Pesquisados
            Call BuscarNome(txtNatureza, lblNatureza, "TBL_CME", "CD_CME", "DS_CME")
        End If
    End Sub

    Private Sub btnProduto_Click(sender As Object, e As EventArgs) Handles btnProduto.Click
        Variaveis.frm_Nome = Me.Name
        Variaveis.SelecionouRegistroPesquisa = False
        Call Procedures.Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        If Variaveis.SelecionouRegistroPesquisa Then
            txtProduto.Text = Variaveis.codigos_Pesquisados
            Call BuscarNome(txtProduto, lblProduto, "TBL_MATERIAIS", "CD_MATERIAL", "DS_MATERIAL")
        End If
    End Sub

    Private Sub btnSubGrupo_Click(sender As Object, e As EventArgs) Handles btnSubGrupo.Click
        Variaveis.frm_Nome = Me.Name
        Variaveis.SelecionouRegistroPesquisa = False
        Call Procedures.Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        If Variaveis.SelecionouRegistroPesquisa Then
            txtSubGrupo.Text = Variaveis.codigos_Pesquisados
            Call BuscarNome(txtSubGrupo, lblSubGrupo, "TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO", "DS_SUBGRUPO")
        End If
    End Sub

    Private Sub btnTipoDocumento_Click(sender As Object, e As EventArgs) Handles btnTipoDocumento.Click
        Variaveis.frm_Nome = Me.Name
        Variaveis.SelecionouRegistroPesquisa = False
        Call Procedures.Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        If Variaveis.SelecionouRegistroPesquisa Then
            txtTipoDocumento.Text = Variaveis.codigos_Pesquisados
            Call BuscarNome(txtTipoDocumento, lblTipoDocumento, "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO", "DS_TIPODOCUMENTO")
        End If
    End Sub

    Private Sub txtEntidade_Validating(sender As Object, e As CancelEventArgs) Handles txtEntidade.Validating
        ' Typing a code checks it against active entities only, whereas the entity button looks up
        ' its description with no filter.
        Call BuscarNomeEntidade(txtEntidade, lblEntidade, "X_ATIVO = 1")
    End Sub

    Private Sub txtCarteira_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteira.Validating
        Call BuscarNome(txtCarteira, lblCarteira, "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA", "DS_CARTEIRA")
    End Sub

    Private Sub txtFormaPagamento_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamento.Validating
        Call BuscarNome(txtFormaPagamento, lblFormaPagamento, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO", "DS_FORMA_PAGAMENTO")
    End Sub

    Private Sub txtTransportador_Validating(sender As Object, e As CancelEventArgs) Handles txtTransportador.Validating
        Call BuscarNomeEntidade(txtTransportador, lblTransportador, "X_TRANSPORTADOR = 1")
    End Sub

    Private Sub txtTipoDocumento_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoDocumento.Validating
        Call BuscarNome(txtTipoDocumento, lblTipoDocumento, "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO", "DS_TIPODOCUMENTO")
    End Sub

    Private Sub txtNatureza_Validating(sender As Object, e As CancelEventArgs) Handles txtNatureza.Validating
        Call BuscarNome(txtNatureza, lblNatureza, "TBL_CME", "CD_CME", "DS_CME")
    End Sub

    Private Sub txtProduto_Validating(sender As Object, e As CancelEventArgs) Handles txtProduto.Validating
        Call BuscarNome(txtProduto, lblProduto, "TBL_MATERIAIS", "CD_MATERIAL", "DS_MATERIAL")
    End Sub

    Private Sub txtSubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txtSubGrupo.Validating
        Call BuscarNome(txtSubGrupo, lblSubGrupo, "TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO", "DS_SUBGRUPO")
    End Sub

    ''' <summary>
    ''' Pressing Tab after a mouse click moves focus off the lookup button. The handler is tied to
    ''' MouseClick only, so a click started with F5 through PerformClick sends no Tab.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnFormaPagamento.MouseClick, btnEmpresa.MouseClick, btnFilial.MouseClick, btnEntidade.MouseClick,
        btnTipoDocumento.MouseClick, btnNatureza.MouseClick, btnProduto.MouseClick,
        btnSubGrupo.MouseClick, btnTransportador.MouseClick, btnCarteira.MouseClick

        System.Windows.Forms.SendKeys.Send("{TAB}")

    End Sub

    Private Sub CamposData_Validating(sender As Object, e As CancelEventArgs) Handles txtDataFinal.Validating, txtDataInicial.Validating
        ' Setting Cancel keeps focus in the date box until ValidarDataTextBox accepts its text.
        e.Cancel = Not FuncoesPraticagem.ValidarDataTextBox(sender, False)
    End Sub

    Private Sub txtEmpresa_Validating(sender As Object, e As CancelEventArgs) Handles txtEmpresa.Validating
        Call BuscarNomeEmpresa()
    End Sub

    Private Sub txtFilial_Validating(sender As Object, e As CancelEventArgs) Handles txtFilial.Validating
        Call BuscarNomeFilial()
    End Sub

    Private Sub btnExecutar_Click(sender As Object, e As EventArgs) Handles btnExecutar.Click
        ' This follows the same path as the print key in KeyDown.
        Call ChamarRelatorio()
    End Sub

End Class
