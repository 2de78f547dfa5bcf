' Backs the NFSe import form: database helpers for payment forms, installments, receivable titles,
' withholdings and duplicate checks, plus upkeep of the per-user temporary import tables and the
' import grids. Every query runs on the shared connection CnBanco with SQL text assembled inline,
' and numeric keys pass through FormatarCodigoNumerico so a bad code becomes a NULL literal. The
' temporary header and item tables are keyed by Codigo_Usuario, so LimparTabelasTemporarias only
' removes the current user's rows and PopularTabelaTemporariaItens writes each new row's identity
' back into its import item. The grids read from the in-memory lists _listaNfseImportacao and
' _listaNfseImportacaoItens, which AtualizarDadosClienteGrid changes before redrawing the main
' grid.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Configuracoes
Imports Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseFaturamento
Imports Mivorio.Empresarial.Entities.Compras
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Financeiro.Cadastro
Imports Mivorio.Empresarial.Utilitarios.Enums.Financeiro.Cadastro.FormaPagamento
Imports ConfiguracaoFaturamento = Mivorio.Empresarial.Entities.Faturamento.FaturamentoConfiguracao

Partial Public Class frm_Importar_NFSe
    Inherits System.Windows.Forms.Form

#Region "Metodos Sobrescritos De NotaFaturamento"

    ''' <summary>
    ''' Copies the current row of rsParcelaOrigem into a receivable-title parcel, so the caller must
    ''' position the recordset before each call. The due date is sent as yyyy-MM-dd with CONVERT
    ''' style 102, and any decimal comma in the value becomes a dot, e.g. "150,75" is written as
    ''' 150.75. Both user columns get Codigo_Usuario and the commission is fixed at 0.
    ''' </summary>
    Private Sub InserirParcelaTituloAReceber(idTitulo As Long, codigoCarteira As Integer, rsParcelaOrigem As Recordset)
        Dim parcelasSql As String = $"INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS" &
                                    $"(CD_LANCAMENTO, CD_CARTEIRA, NR_PARCELA, CD_USUARIO, CD_USUARIOAT, DT_VENCIMENTO, VL_PARCELA, VL_COMISSAO_PARCELA) " &
                                    $"VALUES ({idTitulo}, {codigoCarteira}, {rsParcelaOrigem.Fields("NR_PARCELA").Value}, {Codigo_Usuario}, {Codigo_Usuario}, CONVERT(DATETIME, '{CDate(rsParcelaOrigem.Fields("DT_VENCIMENTO").Value):yyyy-MM-dd}', 102), {Replace(rsParcelaOrigem.Fields("VL_PARCELA").Value.ToString(), ",", ".")}, 0)"
        CnBanco.Execute(parcelasSql)
    End Sub

    ''' <summary>
    ''' Returns False without querying when Documento is not numeric. Otherwise it looks for a note
    ''' of the same client whose NR_DOCUMENTO is the document followed by ESPECIE_DOCUMENTO_NFSE,
    ''' e.g. 123 plus that suffix.
    ''' </summary>
    Private Function IsNotaDuplicadaNoBanco(ByVal colunas As DataGridViewCellCollection) As Boolean
        If Not IsNumeric(colunas("Documento").Value) Then
            Return False
        End If
        Dim consulta As New System.Text.StringBuilder
        consulta.Append($"SELECT CD_LANCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_CLIENTE = {FormatarCodigoNumerico(colunas("CodigoCliente").Value)} AND NR_DOCUMENTO = '{colunas("Documento").Value}{ESPECIE_DOCUMENTO_NFSE}'")
        Dim serieNota As String = If(colunas("Serie").Value IsNot Nothing, colunas("Serie").Value.ToString().Trim(), "")
        If String.IsNullOrEmpty(serieNota) Then
            ' With no series on the row, falls back to the default contract series from the
            ' billing configuration of the current company and branch, or an empty string when
            ' none exists.
            serieNota = If(_contexto.BuscarTodosRegistros(Of ConfiguracaoFaturamento)(Function(x) x.CodigoEmpresa = Codigo_Empresa AndAlso x.CodigoFilial = Codigo_Filial)?.FirstOrDefault()?.CodigoSeriePadraoContrato, "")
        End If
        If String.IsNullOrEmpty(serieNota) Then
            ' An empty series matches stored series that are NULL or empty, so notes saved either
            ' way are treated as the same.
            consulta.Append($" AND ISNULL(DS_SERIE, '') = ''")
        Else
            consulta.Append($" AND DS_SERIE = '{Replace(serieNota, "'", "''")}'")
        End If
        ' The default of 0 covers the no-row case, so any found CD_LANCAMENTO counts as a
        ' duplicate.
        Return retornarValorConsulta(Of Long)(consulta.ToString(), 0L, False) > 0
    End Function

    ''' <summary>
    ''' Deletes only the current user's rows, leaving other users' import data in the shared
    ''' temporary tables untouched.
    ''' </summary>
    Private Sub LimparTabelasTemporarias()
        CnBanco.Execute($"DELETE FROM {NOME_TABELA_TMP_HEADER} WHERE CD_USUARIO = {Codigo_Usuario}")
        CnBanco.Execute($"DELETE FROM {NOME_TABELA_TMP_ITENS} WHERE CD_USUARIO = {Codigo_Usuario}")
    End Sub

    ''' <summary>
    ''' Reads the import module configured on the city row, and a non-numeric city code turns the
    ''' condition into CD_CIDADE = NULL.
    ''' </summary>
    Private Function ObterCodigoModuloNfse(codigoCidade As String) As Integer
        Dim condicao As String = $"CD_CIDADE = {FormatarCodigoNumerico(codigoCidade)}"
        Return Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MODULO_NFSE_IMPORTACAO", "TBL_ENDERECO_CIDADES", condicao, "", "")
    End Function

    ''' <summary>
    ''' Opens with a client-side cursor (3) so RecordCount is available. The caller must close the
    ''' returned recordset.
    ''' </summary>
    Private Function ObterConfiguracaoCaixa(codigoLancamento As Integer) As ADODB.Recordset
        Dim selectSql As String = $"SELECT * FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = {codigoLancamento}"
        Dim rsCaixa As New ADODB.Recordset With {
                .ActiveConnection = ConexaoBd.CnBanco,
                .CursorLocation = 3
            }
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsCaixa, selectSql)
        Return rsCaixa
    End Function

    ''' <summary>
    ''' Returns an open recordset with the down-payment percent and withholding-discount flags. The
    ''' caller closes it, as ObterValorRetencaoParaParcela does.
    ''' </summary>
    Private Function ObterConfiguracaoFormaPagamento(ByVal codigoFormaPagamento As String) As Recordset
        Dim selectSql As String = $"SELECT X_ENTRADA_PERCENTUAL, X_DESCONTA_RETENCAO_PARCELAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {FormatarCodigoNumerico(codigoFormaPagamento)}"
        Dim rs As New Recordset With {
                .ActiveConnection = CnBanco,
                .CursorLocation = 3
            }
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, selectSql)
        Return rs
    End Function

    Private Function ObterContaCorrenteUsuario(codigoUsuario As Integer) As String
        Dim condicao As String = $"CD_CODUSUARIO = {codigoUsuario}"
        Return Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONTA_CORRENTE", "TBL_USUARIOS", condicao, "", "")
    End Function

    ''' <summary>
    ''' Rows come in CD_ITEM order, so installment day offsets are read in their configured
    ''' sequence.
    ''' </summary>
    Private Function ObterDiasFormaPagamento(ByVal codigoFormaPagamento As String) As Recordset
        Dim selectSql As String = $"SELECT CD_ITEM, NR_DIAS, NR_DIAS_LIMITE FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE CD_FORMA_PAGAMENTO = {FormatarCodigoNumerico(codigoFormaPagamento)} ORDER BY CD_ITEM"
        Dim rs As New Recordset With {
                .ActiveConnection = CnBanco,
                .CursorLocation = 3
            }
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, selectSql)
        Return rs
    End Function

    ''' <summary>
    ''' Strips dots, slash and hyphen from the stored document before comparing, so the caller must
    ''' pass digits only, as AtualizarDadosClienteGrid does through LimparCnpj.
    ''' </summary>
    Private Function ObterEntidadePorCnpj(cnpj As String) As Recordset
        Dim selectSql As String = $"SELECT CD_ENTIDADE, DS_ENTIDADE FROM TBL_ENTIDADES WHERE REPLACE(REPLACE(REPLACE(NR_CPFCNPJ, '.', ''), '/', ''), '-', '') = '{Replace(cnpj, "'", "''")}'"
        Dim rs As New RecordsetClass
        rs.ActiveConnection = CnBanco
        rs.CursorLocation = 3
        rs.Open(selectSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
        Return rs
    End Function

    ''' <summary>
    ''' Returns the first receivable title linked to the note, or 0 when there is none.
    ''' </summary>
    Private Function ObterIdTituloAReceberGerado(codigoLancamento As Integer) As Long
        Dim rsTitulo As New Recordset
        Try
            rsTitulo.ActiveConnection = CnBanco
            rsTitulo.CursorLocation = 3
            Dim titulosSql As String = $"SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_NOTA_FATURAMENTO = {codigoLancamento}"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsTitulo, titulosSql)

            If rsTitulo.RecordCount = 0 Then
                Return 0L
            End If

            Return rsTitulo.Fields("CD_LANCAMENTO").Value
        Finally
            ' The Finally block closes the recordset on both return paths, even after the early
            ' return of 0.
            If rsTitulo IsNot Nothing AndAlso rsTitulo.State = 1 Then
                rsTitulo.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the note's items with their ledger account and history codes, open for the caller to
    ''' read and close.
    ''' </summary>
    Private Function ObterItensParaLancamentoCaixa(codigoLancamento As Integer) As Recordset
        Dim itensSql As String = $"SELECT CD_ITEM, CD_CONTA_CTB, CD_HISTORICO FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = {codigoLancamento}"
        Dim rs As New Recordset With {
                .ActiveConnection = CnBanco,
                .CursorLocation = 3
            }
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, itensSql)
        Return rs
    End Function

    ''' <summary>
    ''' A NULL, empty or non-numeric setting is returned as "0", so callers always get a numeric
    ''' string.
    ''' </summary>
    Private Function ObterMetodoVencimentoFimSemana(ByVal codigoFormaPagamento As String) As String
        Dim condicao As String = $"CD_FORMA_PAGAMENTO = {FormatarCodigoNumerico(codigoFormaPagamento)}"
        Dim metodo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", condicao, "", "")
        If Not IsNumeric(metodo) Then
            Return "0"
        End If
        Return metodo
    End Function

    Private Function ObterGerarDiferencaPrimeiraParcela(ByVal codigoFormaPagamento As String) As Boolean
        ' ISNULL turns an unset flag into 0, and when no payment form matches, the default False
        ' is returned.
        Dim consulta As String = $"SELECT ISNULL(X_GERAR_DIFERENCA_PRIMEIRA_PARCELA, 0) FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {FormatarCodigoNumerico(codigoFormaPagamento)}"
        Return retornarValorConsulta(Of Boolean)(consulta, False, False)
    End Function

    ''' <summary>
    ''' Parcels come ordered by NR_PARCELA so they can be copied one by one in sequence, e.g.
    ''' through InserirParcelaTituloAReceber.
    ''' </summary>
    Private Function ObterParcelasNotaFaturamento(codigoLancamento As Integer) As Recordset
        Dim parcelasSql As String = $"SELECT NR_PARCELA, DT_VENCIMENTO, VL_PARCELA FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS WHERE CD_LANCAMENTO = {codigoLancamento} ORDER BY NR_PARCELA"
        Dim rs As New Recordset With {
                .ActiveConnection = CnBanco,
                .CursorLocation = 3
            }
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, parcelasSql)
        Return rs
    End Function

    Private Function ObterTipoPagamento(ByVal codigoFormaPagamento As String) As ETipoPagamento
        Dim condicao As String = $"CD_FORMA_PAGAMENTO = {FormatarCodigoNumerico(codigoFormaPagamento)}"
        ' The integer is cast to the enum without checking that a matching member exists.
        Dim tipo As Integer = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", condicao, "", "")
        Return CType(tipo, ETipoPagamento)
    End Function

    ''' <summary>
    ''' Turns a value into a SQL numeric literal: " 42 " gives "42", while Nothing, DBNull or "abc"
    ''' give "NULL". InvariantCulture keeps the digits free of culture-specific formatting.
    ''' </summary>
    Private Shared Function FormatarCodigoNumerico(valor As Object) As String
        Dim numero As Long
        If valor IsNot Nothing AndAlso Not IsDBNull(valor) AndAlso Long.TryParse(valor.ToString().Trim(), numero) Then
            Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    Private Function ObterValorRetencaoParaParcela(codigoLancamento As Integer, ByVal codigoFormaPagamento As String, configCompras As ConfiguracoesCompras) As Double
        Dim rsConfigFormas As Recordset = ObterConfiguracaoFormaPagamento(codigoFormaPagamento)
        Dim descontaRetencao As Boolean = False
        ' The discount flag stays False when the payment form is not found, and the recordset is
        ' closed before the withholding query runs.
        If rsConfigFormas.RecordCount > 0 Then
            descontaRetencao = rsConfigFormas.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value
        End If
        rsConfigFormas.Close()
        Dim valorRetencao As Double
        ' Withholdings reduce the parcel only when both the purchase setting and the payment-form
        ' flag are on, and a missing configuration object counts as off.
        If configCompras IsNot Nothing AndAlso configCompras.DescontarRetidoConformeConfiguracaoFormaPagamento AndAlso descontaRetencao Then
            ' A NULL retention column counts as 0, and a launch with no retention rows gives a
            ' total of 0.
            Dim selectRetencoesSql As String = $"SELECT ISNULL(SUM(ISNULL(VL_INSS,0) + ISNULL(VL_ISSQN,0) + ISNULL(VL_IRRF,0) + ISNULL(VL_PIS,0) + ISNULL(VL_COFINS,0) + ISNULL(VL_CSLL,0)),0) FROM DBO.TBL_NOTAS_FATURAMENTO_RETIDO WHERE CD_LANCAMENTO = {codigoLancamento}"
            valorRetencao = retornarValorConsulta(Of Double)(selectRetencoesSql, 0, False)
        Else
            valorRetencao = 0
        End If
        Return valorRetencao
    End Function

#End Region

    ''' <summary>
    ''' Inserts one temporary item row per import item for the current user. Every item gets the
    ''' same supplier code CodigoCliente, quantity 1, unit UN and a 1-based CD_ITEM sequence, e.g.
    ''' the third item gets 3.
    ''' </summary>
    Private Sub PopularTabelaTemporariaItens(CodigoCliente As Integer)
        Dim contador As Integer = 0
        For Each nota In _listaNfseImportacaoItens
            Dim valores As New Dictionary(Of String, Object) From {
                {"CD_USUARIO", Codigo_Usuario},
                {"CD_MATERIAL", String.Format("'{0}'", Replace(nota.CodigoServicoArquivo, "'", "''"))},
                {"DS_MATERIAL", String.Format("'{0}'", Replace(Mid(nota.Observacao, 1, 200), "'", "''"))},
                {"DS_UNIDADE", String.Format("'{0}'", "UN")},
                {"NR_QUANTIDADE", "1"},
                {"VL_UNITARIO", String.Format("{0}", nota.ValorUnitario.ToString().Replace(",", "."))},
                {"CD_MATERIAL_VINCULADO", String.Format("'{0}'", Replace(nota.CodigoServicoSistema, "'", "''"))},
                {"DS_MATERIAL_VINCULADO", "''"},
                {"CD_ITEM", String.Format("{0}", contador + 1)},
                {"CD_FORNECEDOR", String.Format("{0}", CodigoCliente)},
                {"NR_CHAVE_NFE", String.Format("{0}", If(String.IsNullOrWhiteSpace(nota.ChaveNfse), "''", $"'{Replace(nota.ChaveNfse, "'", "''")}'"))},
                {"CD_ORIGEM", "0"}
            }
            ' Keys and Values of the same Dictionary enumerate in matching order, so each column
            ' lines up with its value.
            Dim colunas = String.Join(",", valores.Keys)
            Dim dados = String.Join(",", valores.Values)
            Dim insertSql As New System.Text.StringBuilder
            insertSql.AppendLine($"INSERT INTO {NOME_TABELA_TMP_ITENS} ({colunas})")
            insertSql.AppendLine($"VALUES ({dados})")
            CnBanco.Execute(insertSql.ToString())
            ' Stores the new row's identity on the item so later steps can find its temporary row.
            nota.Codigo = Busca_Identity(NOME_TABELA_TMP_ITENS)
            contador += 1
        Next
    End Sub

    ''' <summary>
    ''' Only checks whether at least one receivable title references the note.
    ''' </summary>
    Private Function TituloAReceberJaGerado(codigoLancamento As Integer) As Boolean
        Return Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER", $"CD_NOTA_FATURAMENTO = {codigoLancamento}") > 0
    End Function

    Private Function ValidarCamposCadastroServico() As Boolean
        ' Clears the three error markers first, so errors left from an earlier validation cannot
        ' block this one.
        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoServico, "", ErrorIconAlignment.MiddleLeft)

        If Not IsNumeric(txt_SubGrupo.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "SubGrupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Unidade.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Unidade é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_TipoServico.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_TipoServico, "Tipo do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Any field still marked stops the registration: the user is warned, focus moves to the
        ' first marked field and False is returned.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem campos obrigatórios para o cadastro do serviço que não foram validados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Focusing the service box and running ValidarCampoServico with a fresh CancelEventArgs
    ''' re-validates the service before the registration fields are reset. The combo then returns to
    ''' index 0 and the registration group is disabled.
    ''' </summary>
    Private Sub ajustarCampos()
        txtServico.Focus()
        Dim e As New CancelEventArgs()
        ValidarCampoServico(e)
        txt_SubGrupo.Text = String.Empty
        txt_TipoServico.Text = String.Empty
        txt_Unidade.Text = String.Empty
        lbl_SubGrupo.Text = String.Empty
        lbl_TipoServico.Text = String.Empty
        lbl_Unidade.Text = String.Empty
        cmb_ImportarServicos.SelectedIndex = 0
        gb_Importar_Produtos.Enabled = False
    End Sub

    Private Sub AlternarVisibilidadeCadastroServico()
        ' Index 1 enables service registration. Any other index disables it.
        If cmb_ImportarServicos.SelectedIndex = 1 Then
            gb_Importar_Produtos.Enabled = True
            txt_SubGrupo.Focus()
        Else
            gb_Importar_Produtos.Enabled = False
            If Not cmb_ImportarServicos.SelectedIndex = 0 Then
                ' The handler is detached while the index is reset to 0, so the reset does not run
                ' this method again.
                RemoveHandler cmb_ImportarServicos.SelectedIndexChanged, AddressOf cmb_ImportarServicos_SelectedIndexChanged
                cmb_ImportarServicos.SelectedIndex = 0
                AddHandler cmb_ImportarServicos.SelectedIndexChanged, AddressOf cmb_ImportarServicos_SelectedIndexChanged
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the entity by the digits-only CNPJ, and with no match the list is left unchanged.
    ''' </summary>
    Private Sub AtualizarDadosClienteGrid(cnpjRegistrado As String)
        Try
            Dim rs As Recordset = ObterEntidadePorCnpj(LimparCnpj(cnpjRegistrado))
            If rs.RecordCount = 0 Then
                rs.Close()
                Exit Sub
            End If
            Dim codigoEntidade As Integer = rs.Fields("CD_ENTIDADE").Value
            Dim nomeEntidade As String = rs.Fields("DS_ENTIDADE").Value.ToString()
            rs.Close()

            Dim cnpjSomenteNumeros As String = LimparCnpj(cnpjRegistrado)

            ' Every import record whose tomador CNPJ is equal after cleaning gets the found code
            ' and name, and its pending client-registration data is cleared so it no longer needs
            ' registering.
            Dim urlRegistros = _listaNfseImportacao.Where(Function(p) LimparCnpj(p.CnpjTomador) = cnpjSomenteNumeros)
            For Each itemRegistro In urlRegistros
                itemRegistro.CodigoCliente = codigoEntidade
                itemRegistro.NomeCliente = nomeEntidade
                itemRegistro.DadosCadastrarCliente = Nothing
            Next

            AtualizarGridNfse()
        Catch ex As Exception
            ' Any failure, including a database error, is passed to TratarErro with this method's
            ' name instead of being thrown.
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

#Region "Grid Dados Itens"

    ''' <summary>
    ''' Binds the item grid to the Itens of the import record whose Id matches the selected row.
    ''' With no selected row or no matching record, the item grid is cleared.
    ''' </summary>
    Private Sub AtualizarGridItens()
        If Me.dgvNfse.CurrentRow Is Nothing Then
            Me.dgvNfseItens.DataSource = Nothing
            Exit Sub
        End If
        Dim idRegistroNota = CLng(dgvNfse.CurrentRow.Cells("Id").Value)

        Dim registro = _listaNfseImportacao.FirstOrDefault(Function(p) p.Id = idRegistroNota)
        If registro IsNot Nothing Then
            Me.dgvNfseItens.DataSource = New BindingSource With {
                    .DataSource = registro.Itens
                }
        Else
            Me.dgvNfseItens.DataSource = Nothing
        End If
        Me.dgvNfseItens.Refresh()
    End Sub

#End Region

End Class
