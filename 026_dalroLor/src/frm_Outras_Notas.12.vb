' Creates the import-information row for the note coded in lbl_Cod, using freight and insurance
' from its import declaration. A row is inserted only when the note has a nonzero declaration
' code, that declaration is found, and no row exists yet; an existing row or a missing declaration
' shows a warning instead.
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios.Cadastros.CFOP
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

	Private Sub ObterInformacoesImportacao()

		Dim numeroDeclaracao = _buscarOutrasNotasServico.
									BuscarOutrasNotas(lbl_Cod.Text)?.
									CodigoDeclaracaoImportacao

		' A missing note or declaration code becomes 0, so the declaration lookup still runs but
		' insertion is skipped.
		If numeroDeclaracao Is Nothing Then numeroDeclaracao = 0

		Dim informacaoImportacao As OutrasNotasInformacoesImportacao = _buscarOutrasNotasServico.BuscarInformacaoImportacao(lbl_Cod.Text)
		Dim declaracaoImportacao As DeclaracaoImportacao = _buscarOutrasNotasServico.ObterDeclaracaoImportacao(numeroDeclaracao, Codigo_Empresa, Codigo_Filial)

		If Not numeroDeclaracao.Equals(0) AndAlso informacaoImportacao Is Nothing AndAlso Not declaracaoImportacao Is Nothing Then

			Dim informacao As New OutrasNotasInformacoesImportacao

			informacao.CodigoNota = lbl_Cod.Text
			' Item number comes from Busca_MaxItem over this note's import rows; CInt throws if
			' lbl_Cod is not numeric.
			informacao.CodigoItem = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_INFORMACOES_IMPORTACAO", $"CD_NOTA = {CInt(lbl_Cod.Text)}")
			informacao.CodigoUsuario = Codigo_Usuario
			informacao.CodigoUsuarioAtualizou = Codigo_Usuario
			informacao.NumeroDeclaracao = declaracaoImportacao.NumeroDeclaracao
			informacao.ValorFrete = declaracaoImportacao.ValorFrete
			informacao.ValorSeguro = declaracaoImportacao.valorSeguro
			' Goods value comes from the form's products total, not the declaration.
			informacao.ValorMercadorias = ed_VlProdutos.Text
			informacao.DataCadastro = DateTime.Now
			informacao.DataAtualizacao = DateTime.Now

			_contexto.Inserir(informacao)

		ElseIf Not informacaoImportacao Is Nothing AndAlso
			Not declaracaoImportacao Is Nothing Then

			MsgBox("Registro de informações de importação já existe!",
				   MsgBoxStyle.Exclamation, My.Application.Info.Title)

		ElseIf declaracaoImportacao Is Nothing Then

			MsgBox($"Não foi possível criar informações de importação.{vbNewLine}Declaração de Importação não existe!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

		End If

	End Sub

End Class
