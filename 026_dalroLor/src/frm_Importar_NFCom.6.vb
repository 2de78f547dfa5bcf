' Turns an imported NFCom into an inbound purchase note and then into financial records.
' InserirNotaCompra builds a literal SQL INSERT for the inbound note table from the parsed XML and
' form fields, and returns the repository's insert result. GerarFinanceiroParaNotasOutras takes a
' launch code and makes sure installment rows exist. It then sends the code to payable or
' receivable title generation, chosen by the document type, and optionally runs the cost
' breakdown. The two title methods follow the same steps: skip if a title already points to the
' code, insert a header, read back its key, then copy each installment row. The form text boxes
' for payment form, document type and wallet are read with CInt, so they must hold integer text
' before these methods run.
Imports System.Drawing.Color
Imports Mivorio.Empresarial.Utilitarios.Extensions
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.NFCom
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.Enumeradores
Imports Mivorio.Empresarial.Design.Pesquisas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Compras
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.Modelos
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Fiscal
Imports Mivorio.Empresarial.Entities.Pessoas
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form

#Region "Métodos com base na L.NF Entrada"

    ''' <summary>
    ''' Codes below 1 are ignored entirely, so nothing is generated or asked for them.
    ''' </summary>
    Private Sub GerarFinanceiroParaNotasOutras(ByVal codigoLancamento As Integer)

        If codigoLancamento >= 1 Then

            AtualizarStatusProcessamento($"Aguarde... Gerando financeiro para a nota {codigoLancamento}.")
            Dim formaPagto = _contexto.BuscarTodosRegistros(Of FormaPagamento)(Function(x) x.Codigo = CInt(txt_FrPagto.Text)).FirstOrDefault()
            ' True only when the note has no installment rows yet, so running again for the same
            ' note reuses its installments instead of generating more.
            Dim gerarParcelas = Busca_Count("TBL_NOTAS_EMITIDAS_PARCELAS", $"CD_NOTA = {codigoLancamento}") <= 0

            ' For a term (Prazo) payment that still needs installments, a payment form with no
            ' day-configuration rows prompts the user. Answering No leaves before anything is
            ' written. There is no prompt when installments already exist or the payment is not
            ' term.
            If (formaPagto.TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Prazo AndAlso gerarParcelas) AndAlso Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", $"CD_FORMA_PAGAMENTO = {CInt(txt_FrPagto.Text)}") <= 0 AndAlso MsgBox("Atenção! A Forma de Pagamento não tem configuração de parcelas. Confirma continuar?", vbExclamation + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            If gerarParcelas Then
                ' The payment is created first and its installments after, since the installments
                ' belong to that payment.
                Dim servico = New PagamentoLancamentoServico(OrigemPagamento.NFEntrada, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, codigoLancamento)
                servico.GerarPagamento()
                servico.GerarParcelasAutomaticamente()
            End If

            ' Counts again after generation. A term payment that still has zero installments stops
            ' here, before any title, because titles are built from the installment rows.
            If formaPagto.TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Prazo AndAlso Busca_Count("TBL_NOTAS_EMITIDAS_PARCELAS", $"CD_NOTA = {codigoLancamento}") <= 0 Then
                MsgBox("As parcelas financeiras não foram geradas. O processo não pode continuar para esta nota.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim tipoDocto = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.TipoDocumento)(Function(x) x.Codigo = CInt(txt_TipoDoc.Text)).FirstOrDefault()

            ' Operation code 1 goes to payables; every other value goes to receivables.
            If tipoDocto.CodigoOperacao = 1 Then
                GerarContasAPagarOutras(codigoLancamento)
            Else
                GerarContasAReceberOutras(codigoLancamento)
            End If

            ' Runs only when the panel is visible and the cost center is numeric. A non-numeric
            ' managerial account is passed as 0.
            If pnlDesdobramentoCusto.Visible AndAlso IsNumeric(txtCentroCusto.Text) Then
                Gera_Desdobramento_Custos_Automatico(1, codigoLancamento,
                                                     If(IsNumeric(txtContaGerencial.Text), CInt(txtContaGerencial.Text), 0),
                                                     If(IsNumeric(txtCentroCusto.Text), CInt(txtCentroCusto.Text), 0), 0)
            End If

        End If

    End Sub

    Public Sub GerarContasAPagarOutras(ByVal codigoLancamento As Integer)

        Try

            ' If a payable title already points to this note, nothing is generated, so a repeat
            ' call adds no second title.
            If Busca_Count("TBL_FINANCEIRO_TITULOS_APAGAR", $"CD_NOTA_EMITIDA = {codigoLancamento}") > 0 Then Exit Sub

            AtualizarStatusProcessamento("Aguarde... Gerando Cabeçalho Títulos a Pagar.")
            InserirCabecalhoTituloAPagarOutras(codigoLancamento)

            ' The header key is read back by note code, not taken from the insert. A result of 0
            ' is raised as an exception so the catch below reports it.
            Dim codigoTitulo = retornarValorConsulta(Of Long)($"SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_NOTA_EMITIDA = {codigoLancamento}")
            If codigoTitulo = 0 Then Throw New Exception("Falha ao gerar o cabeçalho do título a pagar.")

            AtualizarStatusProcessamento("Aguarde... Gerando Parcelas do Título a Pagar.")

            ' One title parcel is inserted per installment row whose Codigo equals the launch
            ' code, copying its number, value and due date. With no rows, the header stays without
            ' parcels.
            Dim parcelas = _contexto.BuscarTodosRegistros(Of PagamentoParcelaOutrasNotas)(Function(x) x.Codigo = codigoLancamento)
            For Each pagamento In parcelas
                InserirParcelaTitulo("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS",
                                     codigoTitulo, pagamento.NumeroParcela, pagamento.Valor, pagamento.DataVencimento)
            Next

            AtualizarStatusProcessamento("Pronto. Títulos Gerados com Sucesso.")

        Catch ex As Exception
            ' The error is shown with the method name and not rethrown, so
            ' GerarFinanceiroParaNotasOutras continues to the cost breakdown after a failure here.
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}",
                        Me.Name)
        End Try

    End Sub

    Public Sub GerarContasAReceberOutras(ByVal codigoLancamento As Integer)

        Try

            ' If a receivable title already points to this note, nothing is generated.
            If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER", $"CD_NOTA_EMITIDA = {codigoLancamento}") > 0 Then Exit Sub

            AtualizarStatusProcessamento("Aguarde... Gerando Cabeçalho Títulos a Receber.")
            InserirCabecalhoTituloAReceberOutras(codigoLancamento)

            ' Same read-back as the payable side; a 0 key means the header insert produced no row
            ' for this note.
            Dim codigoTitulo = retornarValorConsulta(Of Long)($"SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_NOTA_EMITIDA = {codigoLancamento}")
            If codigoTitulo = 0 Then Throw New Exception("Falha ao gerar o cabeçalho do título a receber.")

            AtualizarStatusProcessamento("Aguarde... Gerando Parcelas do Título a Receber.")

            Dim parcelas = _contexto.BuscarTodosRegistros(Of PagamentoParcelaOutrasNotas)(Function(x) x.Codigo = codigoLancamento)
            For Each pagamento In parcelas
                InserirParcelaTitulo("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS",
                                     codigoTitulo, pagamento.NumeroParcela, pagamento.Valor, pagamento.DataVencimento)
            Next

            AtualizarStatusProcessamento("Pronto. Títulos Gerados com Sucesso.")

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}",
                        Me.Name)
        End Try

    End Sub


    Private Function InserirNotaCompra(ByVal cdEmpresaXml As Integer, ByVal cdFilialXml As Integer, ByVal dataEntrada As String, ByVal nfcomModel As NFComImportarModel) As Integer
        ' Non-numeric text becomes the SQL literal NULL. By position, this value fills CD_MENSAGEM
        ' and the next one fills CD_ORDEM_COMPRA.
        Dim ordemCompra As String = If(IsNumeric(txt_OBSSped.Text), txt_OBSSped.Text, "NULL")
        Dim framentoCRT As String = If(IsNumeric(txt_Ordem_Compra.Text), txt_Ordem_Compra.Text, "NULL")
        Dim tabelaContabil As String = If(IsNumeric(txtTabelaContabil.Text), txtTabelaContabil.Text, "NULL")
        ' The multi-line literal keeps its line breaks and leading spaces in DS_OBS. Its quotes
        ' are doubled when the value is appended.
        Dim observacao As String = $"IMPORTADO XML NFCOM {nfcomModel.Xml.Observacao} {vbNewLine} 
            Número do Documento: {nfcomModel.Xml.NumeroDocumento} {vbNewLine} 
            Chave NFCom: {nfcomModel.Xml.ChaveAcesso}"

        Dim sqlInsert As New StringBuilder()

        sqlInsert.AppendLine("INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA ( ")
        sqlInsert.AppendLine("    CD_FILIAL, CD_EMPRESA, CD_STATUS, ")
        sqlInsert.AppendLine("    CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, ")
        sqlInsert.AppendLine("    CD_MENSAGEM, CD_ORDEM_COMPRA, CD_SINTEGRA, ")
        sqlInsert.AppendLine("    CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, ")
        sqlInsert.AppendLine("    DT_HORA_LCTO, DT_ENTRADA, DT_CADASTRO, DT_ATUALIZACAO, ")
        sqlInsert.AppendLine("    DS_ESPECIE, DS_SERIE, DS_OBS, ")
        sqlInsert.AppendLine("    NR_DOCUMENTO, NR_CHAVE_NFE, CD_FRETE, CD_ORIGEM_DADOS, ")
        sqlInsert.AppendLine("    CD_TABELA_CONTABIL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, ")
        sqlInsert.AppendLine("    VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, VL_CBS, ")
        sqlInsert.AppendLine("    VL_FUST, VL_FUNTTEL ")
        sqlInsert.AppendLine(") VALUES ( ")
        ' Each VALUES line lines up with the column line of the same position, so adding a column
        ' means editing both lists in step. Status is 2 and the Sintegra code is 62.
        sqlInsert.AppendLine($"    {cdFilialXml}, {cdEmpresaXml}, 2, ")
        sqlInsert.AppendLine($"    {nfcomModel.CodigoFornecedor}, {CInt(txt_Carteira.Text)}, {CInt(txt_FrPagto.Text)}, ")
        sqlInsert.AppendLine($"    {ordemCompra}, {framentoCRT}, 62, ")
        ' The entry date fills both DT_HORA_LCTO and DT_ENTRADA. Creation and update times come
        ' from the server's GETDATE().
        sqlInsert.AppendLine($"    {Variaveis.Codigo_Usuario}, {Variaveis.Codigo_Usuario}, {FormatStandardDateTime(nfcomModel.Xml.DataEmissao)}, ")
        sqlInsert.AppendLine($"    {FormatStandardDateTime(dataEntrada)}, {FormatStandardDateTime(dataEntrada)}, GETDATE(), GETDATE(), ")
        ' Text values are wrapped in single quotes with inner quotes doubled, so a series A'1 is
        ' written as 'A''1'.
        sqlInsert.AppendLine($"    'NFCOM', '{CStr(nfcomModel.Xml.Serie).Replace("'", "''")}', '{observacao.Replace("'", "''")}', ")
        ' After the key come the freight code 9 and the data origin 2 as fixed values.
        sqlInsert.AppendLine($"    '{CStr(nfcomModel.Xml.NumeroDocumento).Replace("'", "''")}', '{CStr(nfcomModel.Xml.ChaveAcesso).Replace("'", "''")}', 9, {2}, ")
        ' The same IBS/CBS base total is written to the municipal, state and CBS base columns.
        ' Only the tax amounts differ between them.
        sqlInsert.AppendLine($"    {tabelaContabil}, {nfcomModel.Xml.Total.ValorBaseCalculoIBSCBS.FormatarValorBanco()}, {nfcomModel.Xml.Total.ValorIBSMunicipal.FormatarValorBanco()}, ")
        sqlInsert.AppendLine($"    {nfcomModel.Xml.Total.ValorBaseCalculoIBSCBS.FormatarValorBanco()}, {nfcomModel.Xml.Total.ValorIBSEstadual.FormatarValorBanco()}, {nfcomModel.Xml.Total.ValorBaseCalculoIBSCBS.FormatarValorBanco()}, {nfcomModel.Xml.Total.ValorCBS.FormatarValorBanco()}, ")
        sqlInsert.AppendLine($"    {nfcomModel.Xml.Total.ValorFUST.FormatarValorBanco()}, {nfcomModel.Xml.Total.ValorFUNTTEL.FormatarValorBanco()} ")
        sqlInsert.AppendLine(")")

        ' The repository's insert result is returned to the caller.
        Return _repositorioBase.Inserir(sqlInsert.ToString())

    End Function

#End Region

End Class
