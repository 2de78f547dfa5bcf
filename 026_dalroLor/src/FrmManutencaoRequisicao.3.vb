' Searches the open requisitions of the current company and branch, lets the user pick some of
' them, and edits the quantity returned and the discount of their items. A search checks the
' filters, fills the requisition grid, then loads the items of every listed requisition into
' DsPesquisaProdutos; the item grid shows only the rows of the requisitions that
' ObterRequisicoesSelecionadas returns. Before an item cell is edited, its values are copied into
' RequisicaoItem. RecalcularItem then combines that copy with the edited row to update
' TBL_REQUISICAO_ITENS and write a log row of the old and new values. RequisicaoItem must
' therefore hold the current row before RecalcularItem or GravarLogAlteracao runs.
Imports System.Data.SqlClient
Imports System.Runtime.Remoting.Messaging
Imports System.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab
Imports nMivorio.TabOrder
Imports jalneMex
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Entidades.Requisicoes
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio

Partial Public Class FrmManutencaoRequisicao
	Inherits Form

#Region "Métodos Privados"

	''' <summary>
	''' Recomputes the current item row after its returned quantity changes, saves the row and logs
	''' the change. It reads RequisicaoItem, so ObterDadosRequisicaoItem must have run for this same
	''' row first.
	''' </summary>
	Private Sub RecalcularItem()

		' First throws InvalidOperationException when no requisition row has the item's
		' requisition code.
		Dim linhaRequisicao As DataGridViewRow = dgvRequisicoes.Rows.OfType(Of DataGridViewRow).Where(Function(x) x.Cells("RequisicaoCodigo").Value = dgvProdutos.CurrentRow.Cells("CD_REQUISICAO").Value).First

		Dim porcentagemDesconto As Integer = 0
		Dim valorDesconto As Double = 0.0
		Dim valorTotal As Double = 0.0

		' The new returned total is the quantity already returned, taken from the RequisicaoItem
		' copy, plus the quantity now in the cell. For example, 2 already returned and 3 typed
		' gives 5.
		dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE_DEVOLVIDA").Value = Convert.ToDouble(RequisicaoItem.QuantidadeDevolvida) + CDbl(dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE").Value)

		' The remaining quantity is the original minus the returned quantity, for example 10 - 5 =
		' 5. The cells are Objects, so the subtraction is late-bound.
		Dim quantidadeFinal = dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE_ORIGINAL").Value - dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE_DEVOLVIDA").Value
		' Gross value of the remaining quantity before any discount, for example 12.50 * 5 =
		' 62.50.
		Dim valorNovoItem As Double = dgvProdutos.CurrentRow.Cells("VL_UNITARIO").Value * quantidadeFinal

		' A discount typed as a value is kept, and the percentage is derived from it. Assigning to
		' an Integer rounds, so 15 on 40 (37.5%) becomes 38. When the remaining quantity is zero,
		' the percentage is taken as zero.
		If dgvProdutos.CurrentRow.Cells("X_VALOR_DESCONTO_DIGITADO").Value Then
			porcentagemDesconto = If(valorNovoItem = 0, 0, dgvProdutos.CurrentRow.Cells("VL_DESCONTO").Value / valorNovoItem * 100)
			valorDesconto = dgvProdutos.CurrentRow.Cells("VL_DESCONTO").Value
		Else
			' Without a typed value, the stored percentage drives the discount, rounded to two
			' places. For example, 10% of 62.50 gives 10 / 100 * 62.50 = 6.25.
			porcentagemDesconto = dgvProdutos.CurrentRow.Cells("PR_DESCONTO").Value
			valorDesconto = Math.Round(valorNovoItem * (porcentagemDesconto / 100), 2)
		End If

		' Net value after discount, for example 62.50 - 6.25 = 56.25.
		valorTotal = valorNovoItem - valorDesconto

		Dim sql As New StringBuilder

		sql.AppendLine("UPDATE TBL_REQUISICAO_ITENS SET")
		' Numbers are turned into text with the current culture, and any comma is replaced by a
		' dot so that the SQL literal uses a decimal point.
		sql.AppendLine(String.Format("   NR_QUANTIDADE = {0},", quantidadeFinal.ToString.Replace(",", ".")))
		sql.AppendLine(String.Format("   NR_QUANTIDADE_DEVOLVIDA = {0},", dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE_DEVOLVIDA").Value.ToString.Replace(",", ".")))
		sql.AppendLine(String.Format("   PR_DESCONTO = {0},", porcentagemDesconto.ToString.Replace(",", ".")))
		sql.AppendLine(String.Format("   VL_DESCONTO = {0},", valorDesconto.ToString.Replace(",", ".")))
		' VL_TOTAL is written from valorNovoItem formatted as N2. Group dots are removed and the
		' decimal comma becomes a dot, so "1.234,50" becomes 1234.50.
		sql.AppendLine(String.Format("   VL_TOTAL = {0}", valorNovoItem.ToString("N2").Replace(".", "").Replace(",", ".")))
		' The row is located by its requisition code and item code, both taken from the current
		' grid row.
		sql.AppendLine(String.Format("WHERE CD_REQUISICAO = {0}", dgvProdutos.CurrentRow.Cells("CD_REQUISICAO").Value))
		sql.AppendLine(String.Format("   AND CD_ITEM = {0}", dgvProdutos.CurrentRow.Cells("CD_ITEM").Value))

		repositorio.ExecutarComando(sql.ToString)

		' The grid cells are updated before GravarLogAlteracao runs, because the log reads the new
		' total and percentage from these cells.
		dgvProdutos.CurrentRow.Cells("PR_DESCONTO").Value = porcentagemDesconto
		dgvProdutos.CurrentRow.Cells("NR_SALDO_FATURAR").Value = quantidadeFinal
		dgvProdutos.CurrentRow.Cells("VL_DESCONTO").Value = valorDesconto
		dgvProdutos.CurrentRow.Cells("VL_TOTAL").Value = valorTotal

		GravarLogAlteracao()

	End Sub

	''' <summary>
	''' Inserts a log row that pairs the values held in RequisicaoItem (unit price, previous total,
	''' previous percentage and quantity) with the new total and percentage now in the current grid
	''' row. GETDATE() stamps the change with the database server's clock. Call it only after the
	''' grid cells hold the new values.
	''' </summary>
	Private Sub GravarLogAlteracao()
		Dim sql As New StringBuilder
		sql.AppendLine("INSERT INTO TBL_LOG_REQUISICAO_ITENS(CD_REQUISICAO,                     CD_ITEM,               CD_USUARIO,       DT_ALTERACAO, CD_EMPRESA,       CD_FILIAL,       VL_UNITARIO,                                               VL_TOTAL_ANTERIOR,                                      PR_DESCONTO_ANTERIOR,                                            VL_TOTAL,                                                                    PR_DESCONTO,                                                                                     NR_QUANTIDADE")
		sql.AppendLine($") VALUES                            ({RequisicaoItem.CodigoRequisicao}, {RequisicaoItem.Item}, {Codigo_Usuario}, GETDATE(),    {Codigo_Empresa}, {Codigo_Filial}, {RequisicaoItem.ValorUnitario.ToString().Replace(",", ".")}, {RequisicaoItem.ValorTotal.ToString().Replace(",", ".")}, {RequisicaoItem.PorcentagemDesconto.ToString().Replace(",", ".")}, {dgvProdutos.CurrentRow.Cells("VL_TOTAL").Value.ToString().Replace(",", ".")}, {dgvProdutos.CurrentRow.Cells("PR_DESCONTO").Value.ToString().Replace(",", ".").Replace(",", ".")}, {RequisicaoItem.Quantidade.ToString().Replace(",", ".").Replace(",", ".")})")
		repositorio.ExecutarComando(sql.ToString())
	End Sub

#End Region

#Region "Eventos"

	''' <summary>
	''' Sets up the grids and labels, loads the user and the requisition settings for the current
	''' company and branch, and applies formatting. Any exception goes to Trata_Erros with the
	''' method name instead of propagating.
	''' </summary>
	Private Sub FrmManutencaoRequisicao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Dim myTab As New TabOrderManager(Me)
		Try
			dgvProdutos.AllowUserToAddRows = False
			dgvRequisicoes.AllowUserToAddRows = False
			dgvRequisicoes.AutoGenerateColumns = False
			dgvProdutos.AutoGenerateColumns = False
			lblRequisicao.Text = String.Empty
			lblCarteira.Text = String.Empty
			lblEntidade.Text = String.Empty
			lblVendedor.Text = String.Empty
			lblFormaPagamento.Text = String.Empty
			myTab.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)
			Usuario = repositorio.Buscar(Of Mivorio.Empresarial.Entities.Usuarios.Usuario)($"WHERE CD_CODUSUARIO = {Codigo_Usuario}")
			RequisicaoConfiguracao = repositorio.BuscarPorQuery(Of Mivorio.Empresarial.Dominio.Entidades.Requisicoes.RequisicaoConfiguracao)($"{Mivorio.Empresarial.Dominio.Entidades.Requisicoes.RequisicaoConfiguracao.ObterSql} WHERE CD_FILIAL = {Codigo_Filial} AND CD_EMPRESA = {Codigo_Empresa}")
			' SomenteNumerosDecimal_KeyPress uses this repository on each keystroke.
			_repositorioFilial = New FilialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
			' Index 2 means no operation filter: ObterFiltroPesquisa adds no CD_OPERACAO condition
			' when it is selected.
			cmbOperacao.SelectedIndex = 2
			Dicas_BarraMenu(Me, nav_Bar)
			CarregarIconeBotoes()
			Configura_Campos(Me)
			MudarTextColunaProdutoParaNegrito()
			DefinirQuantidadeCasasDecimaisColunasGridProdutos()

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' The decimal places for the quantity columns come from the branch configuration, and default
	''' to 2 when there is none; a value of 3 gives the format "N3". The columns are addressed by
	''' index 5 to 8, so reordering the designer columns changes which ones get this format.
	''' </summary>
	Private Sub DefinirQuantidadeCasasDecimaisColunasGridProdutos()
		Call Funcoes.ObterConfiguracoesFilial()
		Me.NumeroCasasDecimais = If(ConfiguracaoFilial IsNot Nothing, ConfiguracaoFilial.nrCasasDecimaisQuantidades, 2)

		dgvProdutos.Columns(5).DefaultCellStyle.Format = $"N{NumeroCasasDecimais}"
		dgvProdutos.Columns(6).DefaultCellStyle.Format = $"N{NumeroCasasDecimais}"
		dgvProdutos.Columns(7).DefaultCellStyle.Format = $"N{NumeroCasasDecimais}"
		dgvProdutos.Columns(8).DefaultCellStyle.Format = $"N{NumeroCasasDecimais}"
	End Sub

	''' <summary>
	''' Passes the key pressed on the form, with the Shift state, to the shortcut handler.
	''' </summary>
	Private Sub FrmManutencaoRequisicao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
	End Sub

	Private Sub FrmManutencaoRequisicao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
		Enter_Tab(Me, e)
	End Sub

	Private Sub FrmManutencaoRequisicao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
		LiberarRecursos()
	End Sub

	''' <summary>
	''' The loading indicator is closed in Finally even when loading fails. The exception is then
	''' reported by the outer Catch.
	''' </summary>
	Private Sub Pesquisar()
		Try
			If FiltrosValidos() Then
				Loading_Inicia(False)
				Try
					PopularGridRequisicao()
				Finally
					Loading_Fim(False)
				End Try
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Returns False and moves focus to the flagged control when Verifica_ErrorProvider reports
	''' pending errors for this form. Otherwise it returns True.
	''' </summary>
	Private Function FiltrosValidos() As Boolean
		Dim valido As Boolean
		If Funcoes.Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) Then
			MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
			Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)
			valido = False
		Else
			valido = True
		End If
		Return valido
	End Function

	''' <summary>
	''' Builds extra conditions that are appended after the fixed WHERE in PopularGridRequisicao.
	''' Each condition starts with AND, so an empty result leaves the query unchanged.
	''' </summary>
	Private Function ObterFiltroPesquisa() As String
		Dim filtro As New StringBuilder

		If cmbOperacao.SelectedIndex <> 2 Then
			' Index 0 filters on operation code 2 and index 1 on operation code 1.
			filtro.AppendLine($"AND TBL_REQUISICAO.CD_OPERACAO = {If(cmbOperacao.SelectedIndex = 0, 2, 1)}")
		End If

		If txtRequisicao.Text <> String.Empty Then
			' CLng throws on non-numeric text; the Catch in Pesquisar reports the error.
			filtro.AppendLine($" AND TBL_REQUISICAO.CD_REQUISICAO = {CLng(txtRequisicao.Text)}")
		End If

		If txtCarteira.Text <> String.Empty Then
			filtro.AppendLine($"  AND TBL_REQUISICAO.CD_CARTEIRA = {CLng(txtCarteira.Text)}")
		End If

		If txtEntidade.Text <> String.Empty Then
			' The entity filter also requires X_CLIENTE = 1, just as the vendor filter below
			' requires X_VENDEDOR = 1.
			filtro.AppendLine($"  AND TBL_REQUISICAO.CD_ENTIDADE = {CLng(txtEntidade.Text)} AND X_CLIENTE = 1")
		End If

		If txtVendedor.Text <> String.Empty Then
			filtro.AppendLine($"  AND TBL_REQUISICAO.CD_VENDEDOR = {CLng(txtVendedor.Text)} AND X_VENDEDOR = 1")
		End If

		If txtFormaPagamento.Text <> String.Empty Then
			filtro.AppendLine($"    AND TBL_REQUISICAO.CD_FORMA_PAGAMENTO = {CLng(txtFormaPagamento.Text)}")
		End If

		If txtDataInicial.Text <> String.Empty Then
			' Applied only when the start date is filled. The end date is then required too, since
			' CDate throws on empty text. Both dates are sent as yyyy-MM-dd to CONVERT.
			filtro.AppendLine(String.Format("   AND TBL_REQUISICAO.DT_EMISSAO  BETWEEN CONVERT(DateTime, '{0}', 102) AND CONVERT(DateTime, '{1}', 102)", Format(CDate(txtDataInicial.Text), "yyyy-MM-dd"), Format(CDate(txtDataFinal.Text), "yyyy-MM-dd")))
		End If

		Return filtro.ToString
	End Function

	''' <summary>
	''' Each keystroke in the code and date boxes is replaced with the character that Numeros
	''' returns for its key code.
	''' </summary>
	Private Sub SomenteNumeros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFormaPagamento.KeyPress, txtCarteira.KeyPress, txtVendedor.KeyPress, txtEntidade.KeyPress, txtDataInicial.KeyPress, txtDataFinal.KeyPress, txtRequisicao.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' Looks up the branch on every keystroke. It uses Numeros when PlanoPadraoIntegracaoContabil
	''' is set, and otherwise NumerosD, which also receives the active control's text.
	''' </summary>
	Private Sub SomenteNumerosDecimal_KeyPress(sender As Object, e As KeyPressEventArgs)
		Dim filialAtual = _repositorioFilial.ObterFilial(Codigo_Filial, Codigo_Empresa)
		If filialAtual.PlanoPadraoIntegracaoContabil Then
			e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
		Else
			e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
		End If
	End Sub

	''' <summary>
	''' Marks every requisition, then refilters the item grid so that it shows their items.
	''' </summary>
	Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btnSelecionarTodos.Click
		Try
			SelecionarTodos(True)
			FiltrarGridProdutosRelacionados()

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Clears every requisition mark. With nothing selected, the item filter matches CD_REQUISICAO
	''' = 0.
	''' </summary>
	Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btnDeselecionarTodos.Click
		Try
			SelecionarTodos(False)
			FiltrarGridProdutosRelacionados()

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Runs FinalizarRequisicoes between the loading indicator calls.
	''' </summary>
	Private Sub btnExecutar_Click(sender As Object, e As EventArgs) Handles btnExecutar.Click
		Loading_Inicia(False)
		FinalizarRequisicoes()
		Loading_Fim(False)
	End Sub

	''' <summary>
	''' Loads the requisitions with status 1 that have at least one item with quantity above 0.
	''' DISTINCT reduces the join with the items to one row per requisition, and VL_TOTAL is shown
	''' net of the item discount. If no rows come back, it clears the item grid and stops. Otherwise
	''' it marks the printed requisitions, selects the first row, loads the items and filters them.
	''' </summary>
	Private Sub PopularGridRequisicao()
		Dim sql As New StringBuilder
		Dim bd As New DataSet
		Dim Bs As New BindingSource

		sql.AppendLine("SELECT DISTINCT TBL_REQUISICAO.CD_REQUISICAO, TBL_REQUISICAO.CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DS_FANTASIA, TBL_REQUISICAO.CD_STATUS")
		sql.AppendLine("	  ,DS_CIDADE, TBL_ENDERECO_ESTADOS.DS_UF, TBL_STATUS.DS_STATUS, TBL_REQUISICAO.CD_ORDEM_SERVICO, X_REQUISICAO_IMPRESSA")
		sql.AppendLine("	  ,TBL_REQUISICAO.CD_OPERACAO, (TBL_REQUISICAO.VL_TOTAL - TBL_REQUISICAO.VL_DESCONTO_ITEM) AS VL_TOTAL")
		sql.AppendLine("FROM TBL_REQUISICAO")
		sql.AppendLine("JOIN TBL_REQUISICAO_ITENS")
		sql.AppendLine("	ON TBL_REQUISICAO.CD_REQUISICAO = TBL_REQUISICAO_ITENS.CD_REQUISICAO")
		sql.AppendLine("JOIN TBL_ENTIDADES")
		sql.AppendLine("	ON TBL_ENTIDADES.CD_ENTIDADE = TBL_REQUISICAO.CD_ENTIDADE")
		sql.AppendLine("JOIN TBL_ENDERECO_CIDADES")
		sql.AppendLine("	ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE")
		sql.AppendLine("JOIN TBL_ENDERECO_ESTADOS")
		sql.AppendLine("	ON TBL_ENDERECO_ESTADOS.CD_ESTADO = TBL_ENDERECO_CIDADES.CD_ESTADO")
		sql.AppendLine("JOIN TBL_STATUS")
		sql.AppendLine("	ON TBL_STATUS.CD_STATUS = TBL_REQUISICAO.CD_STATUS")
		sql.AppendLine($"WHERE TBL_REQUISICAO.CD_EMPRESA = {Codigo_Empresa}")
		sql.AppendLine($"   AND TBL_REQUISICAO.CD_FILIAL = {Codigo_Filial}")
		' The interpolation inserts the constant 1.
		sql.AppendLine($"   AND TBL_REQUISICAO.CD_STATUS = {1}")
		sql.AppendLine("   AND TBL_REQUISICAO_ITENS.NR_QUANTIDADE > 0")
		sql.AppendLine($"   {ObterFiltroPesquisa()}")
		sql.AppendLine("   ORDER BY CD_REQUISICAO DESC")

		Set_Data_Pesquisa(sql.ToString(), bd, "TBL_REQUISICAO", 0)

		Bs = New BindingSource With {
			.DataSource = bd,
			.DataMember = "TBL_REQUISICAO"
		}

		Ordenar_Dados_Configuracao_Usuario(Bs)

		dgvRequisicoes.DataSource = Bs
		dgvRequisicoes.AllowUserToAddRows = False
		dgvRequisicoes.AutoGenerateColumns = False

		If dgvRequisicoes.Rows.Count = 0 Then
			dgvProdutos.DataSource = Nothing
			Exit Sub
		End If

		MarcarRequisicoesImpressas()

		dgvRequisicoes.ClearSelection()
		dgvRequisicoes.Rows(0).Selected = True

		PopularGridProdutosRelacionados()
		FiltrarGridProdutosRelacionados()
	End Sub

	''' <summary>
	''' Sets the report's record selection formula to this requisition's code, then opens the
	''' report.
	''' </summary>
	Private Sub ChamarRelatorio(requisicao As Requisicao)
		Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
		Ds_Formula_Relatorio = $"{{SEL_REQUISICAO.CD_REQUISICAO}} = {requisicao.CodigoRequisicao}"
		Call Centra_Relatorio("rel_Manutencao_Requisicao.lay", "REQUISIÇÃO", "Relatório das Requisições.", Nothing, "", 0)
	End Sub

	''' <summary>
	''' Loads the layout from rpt\grafico under the application folder and sets its "codigo"
	''' parameter. The caller receives the ReportDocument.
	''' </summary>
	Private Function CriarRelatorio(codigoRelatorio As Integer) As CrystalDecisions.CrystalReports.Engine.ReportDocument
		Dim relatorio As New CrystalDecisions.CrystalReports.Engine.ReportDocument
		relatorio.Load($"{My.Application.Info.DirectoryPath}\rpt\grafico\rel_Manutencao_Requisicao.lay")
		relatorio.SetParameterValue("codigo", codigoRelatorio)
		Return relatorio
	End Function

	' Filtra por requisições selecionadas
	Private Sub FiltrarGridProdutosRelacionados()
		' Filters DsPesquisaProdutos, so PopularGridProdutosRelacionados must have filled it
		' first. With no selection the filter is "CD_REQUISICAO = 0"; with requisitions 15 and 18
		' selected it is "CD_REQUISICAO IN (15,18)". Rows are sorted by CD_ITEM descending.
		Dim dv As DataView = New DataView(DsPesquisaProdutos.Tables("TBL_REQUISICAO_ITENS"), $"CD_REQUISICAO {If(ObterRequisicoesSelecionadas.Count = 0, " = 0", $"IN ({String.Join(",", ObterRequisicoesSelecionadas())})")}", "CD_ITEM DESC", DataViewRowState.CurrentRows)
		Dim bs As New BindingSource With {
			.DataSource = dv
		}

		' Clearing the source first makes the grid rebind to the new view.
		dgvProdutos.DataSource = Nothing
		dgvProdutos.DataSource = dv
	End Sub

	''' <summary>
	''' Subtracts the discount from the displayed total only when the current requisition is marked
	''' and the discount is positive. Each call subtracts it again.
	''' </summary>
	Private Sub ConsiderarDescontoNoTotal()

		If dgvRequisicoes.CurrentRow.Cells("RequisicaoSelecionar").Value = True AndAlso CDbl(dgvProdutos.CurrentRow.Cells("VL_DESCONTO").Value) > 0 Then
			dgvProdutos.CurrentRow.Cells("VL_TOTAL").Value = CDbl(dgvProdutos.CurrentRow.Cells("VL_TOTAL").Value) - CDbl(dgvProdutos.CurrentRow.Cells("VL_DESCONTO").Value)
		End If

	End Sub

	''' <summary>
	''' For every item row, sets the typed quantity and the returned quantity in RequisicaoItem to
	''' zero, then calls AlterarItemRequisicao. The copy is rebuilt from the current row only when
	''' RequisicaoItem is Nothing; otherwise the existing copy is used for each row.
	''' </summary>
	Private Sub AlterarQuantidadeDevolvida()
		dgvProdutos.Rows.OfType(Of DataGridViewRow).ToList.ForEach(Sub(x)
																	   x.Cells("NR_QUANTIDADE").Value = 0
																	   If IsNothing(RequisicaoItem) Then
																		   ObterDadosRequisicaoItem()
																		   RequisicaoItem.QuantidadeDevolvida = 0
																	   Else
																		   RequisicaoItem.QuantidadeDevolvida = 0
																	   End If
																	   AlterarItemRequisicao()
																   End Sub)
	End Sub

	Private Sub PopularGridProdutosRelacionados()

		' Takes the codes of all listed requisitions, not only the selected ones.
		' FiltrarGridProdutosRelacionados narrows the view later.
		Dim listaCodigos As IEnumerable(Of String) = dgvRequisicoes.Rows.OfType(Of DataGridViewRow).Select(Function(x) CStr(x.Cells("RequisicaoCodigo").Value))
		dgvProdutos.DataSource = Nothing
		Dim sql As New StringBuilder

		sql.AppendLine("SELECT TBL_REQUISICAO_ITENS.CD_MATERIAL,")
		sql.AppendLine("       TBL_REQUISICAO_ITENS.CD_ITEM,")
		sql.AppendLine("       TBL_REQUISICAO_ITENS.DS_MATERIAL,")
		sql.AppendLine("       TBL_MATERIAIS.CD_IDENTIFICACAO ,")
		' The quantity shows 0 while it still equals the original quantity, and the current
		' quantity otherwise. NR_SALDO_FATURAR is the original quantity minus the returned
		' quantity.
		sql.AppendLine("       iif(TBL_REQUISICAO_ITENS.NR_QUANTIDADE = TBL_REQUISICAO_ITENS.NR_QUANTIDADE_ORIGINAL,0,TBL_REQUISICAO_ITENS.NR_QUANTIDADE) As NR_QUANTIDADE,")
		sql.AppendLine("       TBL_REQUISICAO_ITENS.VL_UNITARIO,")
		sql.AppendLine("       TBL_REQUISICAO_ITENS.PR_DESCONTO,")
		sql.AppendLine("       TBL_REQUISICAO_ITENS.CD_REQUISICAO ,")
		sql.AppendLine("       TBL_REQUISICAO_ITENS.VL_DESCONTO,")
		sql.AppendLine("       TBL_REQUISICAO_ITENS.VL_TOTAL,")
		sql.AppendLine("       X_VALOR_DESCONTO_DIGITADO,")
		sql.AppendLine("       TBL_REQUISICAO_ITENS.NR_QUANTIDADE_DEVOLVIDA ,")
		sql.AppendLine("       TBL_REQUISICAO_ITENS.NR_QUANTIDADE_ORIGINAL,")
		sql.AppendLine("       TBL_REQUISICAO_ITENS.NR_QUANTIDADE_ORIGINAL - TBL_REQUISICAO_ITENS.NR_QUANTIDADE_DEVOLVIDA AS NR_SALDO_FATURAR")
		sql.AppendLine("FROM TBL_REQUISICAO_ITENS")
		sql.AppendLine("JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_REQUISICAO_ITENS.CD_MATERIAL")
		sql.AppendLine($"WHERE CD_REQUISICAO In({String.Join(",", listaCodigos.ToList)})")
		sql.AppendLine("ORDER BY TBL_REQUISICAO_ITENS.CD_REQUISICAO,")
		sql.AppendLine("         TBL_REQUISICAO_ITENS.CD_ITEM")

		' A new DataSet replaces the previous items on each search;
		' FiltrarGridProdutosRelacionados reads it.
		DsPesquisaProdutos = New DataSet()
		Set_Data_Pesquisa(sql.ToString(), DsPesquisaProdutos, "TBL_REQUISICAO_ITENS", 0)

		Dim bs As New BindingSource With {
			.DataSource = DsPesquisaProdutos,
			.DataMember = "TBL_REQUISICAO_ITENS"
		}

		Ordenar_Dados_Configuracao_Usuario(bs)

		dgvProdutos.DataSource = bs
		dgvProdutos.AllowUserToAddRows = False

	End Sub

	''' <summary>
	''' Copies the row before the edit, so that RecalcularItem and the log work from the values as
	''' they were before it.
	''' </summary>
	Private Sub dgvProdutos_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvProdutos.CellBeginEdit
		Try
			ObterDadosRequisicaoItem()
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Copies the current row's cells into a new RequisicaoItem. Each Object cell is converted
	''' late-bound to the property's type.
	''' </summary>
	Private Sub ObterDadosRequisicaoItem()
		RequisicaoItem = New RequisicaoItem With {
			.CodigoRequisicao = dgvProdutos.CurrentRow.Cells("CD_REQUISICAO").Value,
		.Item = dgvProdutos.CurrentRow.Cells("CD_ITEM").Value,
		.ValorUnitario = dgvProdutos.CurrentRow.Cells("VL_UNITARIO").Value,
		.Quantidade = dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE").Value,
		.ValorDesconto = dgvProdutos.CurrentRow.Cells("VL_DESCONTO").Value,
		.ValorTotal = dgvProdutos.CurrentRow.Cells("VL_TOTAL").Value,
		.PorcentagemDesconto = dgvProdutos.CurrentRow.Cells("PR_DESCONTO").Value,
		.QuantidadeDevolvida = dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE_DEVOLVIDA").Value
		}
	End Sub

	Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
		Pesquisar()
	End Sub

	Private Sub btnAjuda_Click(sender As Object, e As EventArgs) Handles btnAjuda.Click

	End Sub

	Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
		Informacao_Tabelas(Me, "", "")
	End Sub

	''' <summary>
	''' Clears the filter boxes and their labels, then resets the returned quantity of every listed
	''' item through AlterarQuantidadeDevolvida.
	''' </summary>
	Private Sub btnLimpar_Click(sender As Object, e As EventArgs) Handles btnLimpar.Click
		txtCarteira.Text = String.Empty
		lblCarteira.Text = String.Empty
		txtEntidade.Text = String.Empty
		lblEntidade.Text = String.Empty
		txtFormaPagamento.Text = String.Empty
		lblFormaPagamento.Text = String.Empty
		txtVendedor.Text = String.Empty
		lblVendedor.Text = String.Empty
		txtDataInicial.Text = String.Empty
		txtDataFinal.Text = String.Empty
		lblRequisicao.Text = String.Empty
		txtRequisicao.Text = String.Empty
		AlterarQuantidadeDevolvida()
	End Sub

#End Region

End Class
