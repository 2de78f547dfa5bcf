' Loads one "outras notas" record, picked by Codigo_Pesquisado, from the SEL_NOTAS_EMITIDAS view
' into the ADO recordset TbNotaEmitida. It copies the columns into the form's text boxes, labels,
' combo boxes and flag properties, and enables or disables controls to match those flags. Several
' validating handlers and lookup helpers are called along the way so that description labels match
' the loaded codes. When the record has no numeric series, one is resolved, written back to
' TBL_NOTAS_EMITIDAS, and the routine calls itself again for the same code, so the rest of the
' load happens in that nested call. After the recordset block it recalculates totals, the discount
' percentage and button state, and any exception goes to TrataErroDevolucaoRapida and then
' Trata_Erros.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Mivorio.Empresarial
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Runtime.InteropServices.Marshal
Imports nMivorio.Tools.SimpleEncryptor
Imports System.Text
Imports Mivorio.Empresarial.BD.DbEmpresarialContext
Imports Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial
Imports Mivorio.Empresarial.Repositorio.RepositorioEtapa
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Repositorio.RepositorioServicos
Imports System.Reflection
Imports System.Linq.Expressions
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
Imports Mivorio.Empresarial.Utilitarios.UtilitarioTexto
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports Mivorio.Empresarial.Bibliotecas.Caixa


Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Codigo_Pesquisado is a one-shot input: the caller sets it and the routine sets it back to
    ''' zero once the query is open, so each call loads one record at most.
    ''' </summary>
    Public Sub Localizar()
        ' Holds the discount as a percentage of the note total. It stays 0 when the total is zero,
        ' and that 0 is what reaches Get_Verifica_Percentual_Desconto_FrPagto.
        Dim db_Quantidade As Double

        Try
            ' Zero means nothing was selected, so the form is left untouched and no status text or
            ' loading indicator is shown.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Type_Cast runs before the recordset check. If TbNotaEmitida is still Nothing
            ' afterwards, the load ends quietly without touching the form.
            Call Type_Cast(Me)

            If TbNotaEmitida Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Call Loading_Inicia(False)
            With TbNotaEmitida
                ' State 1 is adStateOpen. ADO raises an error when Open is called on an open
                ' recordset, so a recordset left open by an earlier load or by the recursive call
                ' is closed first.
                If .State = 1 Then .Close()

                Call Loading_Principal(True)
                Dim st_Query As String = ""
                st_Query = st_Query & "SELECT * FROM SEL_NOTAS_EMITIDAS "
                ' The code is appended as a bare number, so it must be numeric for the WHERE
                ' clause to parse.
                st_Query = st_Query & "WHERE CD_NOTA = " & Codigo_Pesquisado

                ' No connection argument is passed, so the recordset relies on an ActiveConnection
                ' already being set on it. The dynamic cursor with pessimistic locking keeps the
                ' row open for the rest of the routine.
                .Open(st_Query, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                st_Query = String.Empty

                ' With no matching row, only Loading_Fim runs, and controls keep whatever they
                ' showed before the call.
                If .RecordCount = 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Lancamento is built from the four key columns with CType. A DBNull in any of
                ' them throws InvalidCastException and sends control to the Catch block before any
                ' control is filled.
                Lancamento = New OutrasNotas() With {
                    .Codigo = CType(TbNotaEmitida.Fields("CD_NOTA").Value, Integer),
                    .CodigoEmpresa = CType(TbNotaEmitida.Fields("CD_EMPRESA").Value, Integer),
                    .CodigoFilial = CType(TbNotaEmitida.Fields("CD_FILIAL").Value, Integer),
                    .CodigoEntidade = CType(TbNotaEmitida.Fields("CD_ENTIDADE").Value, Integer)
                }

                ' The IsNumeric guards skip DBNull and non-numeric values, and a skipped control
                ' keeps its previous text instead of being cleared. txt_Codigo filled here is read
                ' later by the observation query and by the payment service.
                If IsNumeric(.Fields("CD_NOTA").Value) Then txt_Codigo.Text = .Fields("CD_NOTA").Value
                If IsNumeric(.Fields("CD_NOTA").Value) Then Me.lbl_Cod.Text = .Fields("CD_NOTA").Value
                If IsNumeric(.Fields("CD_SINTEGRA").Value) Then Me.txtSintegra.Text = .Fields("CD_SINTEGRA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then Me.txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then Me.txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                If IsNumeric(.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then txt_Transportador_Redespacho.Text = .Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                If IsNumeric(.Fields("CD_VEICULO").Value) Then Me.txt_Veiculo.Text = .Fields("CD_VEICULO").Value
                If IsNumeric(.Fields("CD_TIPODOCUMENTO").Value) Then Me.txt_TipoDoc.Text = .Fields("CD_TIPODOCUMENTO").Value
                If IsNumeric(.Fields("CD_SERIE_NF").Value) Then Me.txt_SerieNF.Text = .Fields("CD_SERIE_NF").Value
                If IsNumeric(.Fields("CD_MENSAGEM").Value) Then Me.txt_OBSSped.Text = .Fields("CD_MENSAGEM").Value
                If IsNumeric(.Fields("CD_UNIDADE_PRODUTIVA").Value) Then Me.txt_Unidade_Produtiva.Text = .Fields("CD_UNIDADE_PRODUTIVA").Value
                If IsNumeric(.Fields("CD_TOMADOR_FRETE").Value) Then Me.txt_tomador_Frete.Text = .Fields("CD_TOMADOR_FRETE").Value

                ' Unlike its neighbours, the request label is cleared explicitly when there is no
                ' request code, so a previous note's text does not remain.
                If IsNumeric(.Fields("CD_SOLICITACAO").Value) Then
                    Me.lbl_Solicitacao.Text = "Nota Fiscal Referente à Solicitação de Transferência: " & .Fields("CD_SOLICITACAO").Value
                Else
                    Me.lbl_Solicitacao.Text = ""
                End If

                ' A non-numeric value, including DBNull, is replaced by an empty string before
                ' ToInt, so the status conversion never receives DBNull.
                Dim statusNfe = nMivorio.Tools.MetodosExtensao.ToInt(Trim(If(Not IsNumeric(.Fields("CD_STATUS_NFE_RETORNO").Value), "", .Fields("CD_STATUS_NFE_RETORNO").Value)))

                ' The return description is trimmed, and DBNull becomes an empty string.
                AtualizarStatusNfe(statusNfe, Trim(If(IsDBNull(.Fields("DS_STATUS_NFE_RETORNO").Value), "", .Fields("DS_STATUS_NFE_RETORNO").Value)))

                ' Only a value that passes IsDate is forwarded as the cancellation date; anything
                ' else is sent as an empty string.
                AtualizarDescricaoStatusNfeDataCancelamento(Trim(If(Not IsDate(.Fields("DT_PROTOCOLO_NFE_CANCELAMENTO").Value), "", .Fields("DT_PROTOCOLO_NFE_CANCELAMENTO").Value)))

                ' The record status uses the same empty-string fallback as the NF-e return status.
                AtualizarStatusLancamento(nMivorio.Tools.MetodosExtensao.ToInt(Trim(If(Not IsNumeric(.Fields("CD_STATUS").Value), "", .Fields("CD_STATUS").Value))))

                lblSintegra.Text = carregarDescricaoSintegra()

                ' The public-operation description is loaded only after the code is in the text
                ' box, and only when the column is numeric.
                If IsNumeric(.Fields("NR_TIPO_OPERACAO_PUBLICO").Value) Then
                    txtTipoOperacao.Text = .Fields("NR_TIPO_OPERACAO_PUBLICO").Value
                    CarregarTipoOperacaoEntePublico()
                End If

                Me.FormaEmissaoTerceiros = IsFormaEmissaoTerceiros()

                ' These flag columns are cast with CType and no DBNull check, so the view must
                ' return a value for each of them.
                Me.X_Conferencia_Produto_Tipo_Documento = CType(.Fields("X_CONFERENCIA_PRODUTO").Value, Boolean)
                Me.X_Nota_Importacao = CType(.Fields("X_NOTA_IMPORTACAO").Value, Boolean)
                Me.X_Estoque_Futuro = CType(.Fields("X_ESTOQUE_FUTURO").Value, Boolean)
                Me.X_Credito_IPI = CType(.Fields("X_CREDITO_IPI").Value, Boolean)
                Me.X_Bloquear_Edicao_Dados = CType(.Fields("X_BLOQUEAR_EDICAO_DADOS").Value, Boolean)
                Me.X_Valor_Unitario_Rateio = CType(.Fields("X_VALOR_UNITARIO_RATEIO").Value, Boolean)
                Me.X_Atualiza_Data_Ultima_Compra = CType(.Fields("X_ATUALIZA_DATA_ULTIMA_COMPRA").Value, Boolean)
                txtUltimaClassificacao.Text = If(Not IsDBNull(.Fields("CD_ULTIMA_CLASSIFICACAO").Value), .Fields("CD_ULTIMA_CLASSIFICACAO").Value, "")

                ' The unit-value apportionment flag alone decides whether the additional unit
                ' value box can be edited.
                If Me.X_Valor_Unitario_Rateio = True Then
                    txt_VlAdicionalUnitario.Enabled = True
                Else
                    txt_VlAdicionalUnitario.Enabled = False
                End If

                ' Three outcomes for the two stock buttons. A future-stock note enables "inform
                ' arrival" only. Otherwise "inform arrival" is disabled, and "reverse arrival" is
                ' enabled only when the document type's future-stock flag is set.
                If .Fields("X_ESTOQUE_FUTURO").Value = True Then
                    Me.btn_Informar_Chegada_Mercadoria.Enabled = True
                    Me.btn_Estornar_Chegada_Mercadoria.Enabled = False
                Else
                    Me.btn_Informar_Chegada_Mercadoria.Enabled = False
                    If .Fields("X_ESTOQUE_FUTURO_TIPO_DOCUMENTO").Value = True Then
                        Me.btn_Estornar_Chegada_Mercadoria.Enabled = True
                    Else
                        Me.btn_Estornar_Chegada_Mercadoria.Enabled = False
                    End If
                End If

                ' The export flag enables or disables the boarding place and boarding UF fields
                ' and their labels together.
                If .Fields("X_NOTA_EXPORTACAO").Value = True Then
                    Me.txt_Local_Embarque.Enabled = True
                    Me.txt_UF_Embarque.Enabled = True
                    Me.lab_Local_Embarque.Enabled = True
                    Me.lab_UF_Embarque.Enabled = True
                Else
                    Me.txt_Local_Embarque.Enabled = False
                    Me.txt_UF_Embarque.Enabled = False
                    Me.lab_Local_Embarque.Enabled = False
                    Me.lab_UF_Embarque.Enabled = False
                End If

                'TIPO DOCUMENTO DEVOLUÇÃO
                Select Case Me.BuscarTipoDocumentoDevolucao()
                    ' Return types 1 and 2 take the imported billing note code, and 3 and 4 take
                    ' the referenced note. Any other value leaves ed_Lancamento_Faturamento as it
                    ' was.
                    Case 1, 2 'VENDAS (AUTOMOVEIS E COMUNS)
                        If IsNumeric(.Fields("CD_NOTA_FATURAMENTO_IMPORTADA").Value) Then Me.ed_Lancamento_Faturamento.Text = .Fields("CD_NOTA_FATURAMENTO_IMPORTADA").Value
                    Case 3, 4 'OUTRAS NOTAS DE SAÍDA
                        If Not IsDBNull(.Fields("CD_NOTA_REFERENCIADA").Value) Then Me.ed_Lancamento_Faturamento.Text = .Fields("CD_NOTA_REFERENCIADA").Value
                End Select

                If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then
                    ed_Documento.Text = .Fields("NR_DOCUMENTO").Value
                Else
                    ed_Documento.Text = ""
                End If

                If Not IsDBNull(.Fields("DS_ESPECIE").Value) Then Me.txt_Especie.Text = .Fields("DS_ESPECIE").Value
                If Not IsDBNull(.Fields("DS_MARCA").Value) Then Me.txt_Marca.Text = .Fields("DS_MARCA").Value

                ' The observation text is rebuilt only when the note has one. It joins the note's
                ' own observation with the observation of the grain movement linked through
                ' CD_CEREAIS. For example, "ABC" and "XYZ" give "ABC - XYZ"; with no linked
                ' movement the result is just "ABC".
                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    Dim stQuery As New StringBuilder

                    stQuery.AppendLine("SELECT C.DS_OBS AS DS_OBS FROM DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA AS C ")
                    stQuery.AppendLine("INNER JOIN SEL_NOTAS_EMITIDAS AS N ON N.CD_CEREAIS = C.CD_LANCAMENTO ")
                    ' The filter uses txt_Codigo.Text, which was filled from CD_NOTA above, so
                    ' this query depends on that assignment having run first.
                    stQuery.AppendLine($"WHERE N.CD_NOTA = {txt_Codigo.Text}")

                    ' A result of Nothing means no linked grain movement; in that case no " - "
                    ' separator is added.
                    Dim result = DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(stQuery.ToString)

                    ' The note's observation goes through RemoverAcentos with '-' and ':' as its
                    ' character list. The linked observation uses the overload without that list.
                    Dim obsLancamento = RemoverAcentos(.Fields("DS_OBS").Value, New Char() {"-"c, ":"c})
                    Dim obsSenar = If(result Is Nothing, "", $" - {RemoverAcentos(result.DS_OBS)}")

                    txt_OBS.Text = $"{obsLancamento}{obsSenar}"
                End If

                If Not IsDBNull(.Fields("DS_LOCAL_EMBARQUE_EXPORTACAO").Value) Then Me.txt_Local_Embarque.Text = .Fields("DS_LOCAL_EMBARQUE_EXPORTACAO").Value
                If Not IsDBNull(.Fields("DS_UF_EMBARQUE_EXPORTACAO").Value) Then Me.txt_UF_Embarque.Text = .Fields("DS_UF_EMBARQUE_EXPORTACAO").Value

                If Not IsDBNull(.Fields("NR_CHAVE_NFE").Value) Then
                    ed_NFE.Text = .Fields("NR_CHAVE_NFE").Value
                Else
                    ed_NFE.Text = ""
                End If

                If Not IsDBNull(.Fields("NR_PROTOCOLO_NFE").Value) Then
                    ed_NrProtocoloNFE.Text = .Fields("NR_PROTOCOLO_NFE").Value
                Else
                    ed_NrProtocoloNFE.Text = ""
                End If

                If Not IsDBNull(.Fields("NR_ORDEM_COMPRA").Value) Then Me.txt_NrOrdemCompra.Text = .Fields("NR_ORDEM_COMPRA").Value
                If IsNumeric(.Fields("CD_FRETE").Value) Then Me.txt_Frete.Text = .Fields("CD_FRETE").Value
                If IsDate(.Fields("DT_EMISSAO").Value) Then Me.txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then Me.txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
                If IsDate(.Fields("DT_SAIDA").Value) Then Me.txt_DtSaida.Text = .Fields("DT_SAIDA").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                ' The departure time is shown as HH:mm:ss and the delivery forecast as dd/MM/yyyy,
                ' whatever the column's own format.
                If IsDate(.Fields("HR_SAIDA").Value) Then Me.txt_Hora_Saida.Text = Format((.Fields("HR_SAIDA").Value), "HH:mm:ss")
                If IsDate(.Fields("DT_PREVISAO_ENTREGA").Value) Then Me.txtDtPrevisaoEntrega.Text = Format((.Fields("DT_PREVISAO_ENTREGA").Value), "dd/MM/yyyy")

                ' The data-origin code feeds Set_Informacoes_Extras and is also kept in
                ' CD_ORIGEM_DADOS for later use on the form.
                If Not IsDBNull(.Fields("CD_ORIGEM_DADOS").Value) Then
                    Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))
                    CD_ORIGEM_DADOS = .Fields("CD_ORIGEM_DADOS").Value
                End If

                If IsNumeric(.Fields("NR_PESO_LIQUIDO").Value) Then txt_NrPeso_Liquido.Text = .Fields("NR_PESO_LIQUIDO").Value
                If IsNumeric(.Fields("NR_PESO_BRUTO").Value) Then txt_NrPeso_Bruto.Text = .Fields("NR_PESO_BRUTO").Value
                If IsNumeric(.Fields("NR_PESO_DESTINO").Value) Then ed_NrPeso_Destino.Text = .Fields("NR_PESO_DESTINO").Value
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_QtdeVolumes.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("VL_FRETEAP").Value) Then txt_VlFrete_Conhecimento.Text = .Fields("VL_FRETEAP").Value
                If IsNumeric(.Fields("VL_FRETE").Value) Then txt_VlFrete_NF.Text = .Fields("VL_FRETE").Value
                If IsNumeric(.Fields("VL_SEGURO").Value) Then txt_VlSeguro.Text = .Fields("VL_SEGURO").Value
                If IsNumeric(.Fields("VL_TOTAL_ADICIONAL_RATEAR").Value) Then txt_VlAdicionalUnitario.Text = .Fields("VL_TOTAL_ADICIONAL_RATEAR").Value
                If IsNumeric(.Fields("VL_OUTRAS").Value) Then txt_VlOutras.Text = .Fields("VL_OUTRAS").Value
                If IsNumeric(.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                If IsNumeric(.Fields("VL_FRETE_FOB").Value) Then txt_VlFrete_FOB.Text = .Fields("VL_FRETE_FOB").Value
                If IsNumeric(.Fields("PR_COTA_CAPITAL_FUNRURAL").Value) Then Me.Pr_Cota_Capital = .Fields("PR_COTA_CAPITAL_FUNRURAL").Value
                If Not IsDBNull(.Fields("DS_ESPECIE").Value) Then Me.txt_Especie.Text = .Fields("DS_ESPECIE").Value
                If Not IsDBNull(.Fields("DS_MARCA").Value) Then Me.txt_Marca.Text = .Fields("DS_MARCA").Value
                If Not IsDBNull(.Fields("DS_LACRES").Value) Then Me.txt_Lacres.Text = .Fields("DS_LACRES").Value
                If Not IsDBNull(.Fields("DS_NUMERACAO_VOLUMES").Value) Then Me.txt_NrVolumes.Text = .Fields("DS_NUMERACAO_VOLUMES").Value
                If Not IsDBNull(.Fields("NR_ORDEM_CARREGAMENTO").Value) Then Me.txt_NrOrdemCarregamento.Text = .Fields("NR_ORDEM_CARREGAMENTO").Value
                If Not IsDBNull(.Fields("CD_TABELA_CONTABIL").Value) Then Me.txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                If Not IsDBNull(.Fields("CD_NOTA_COMPLEMENTAR").Value) Then Me.txtNotaComplementada.Text = .Fields("CD_NOTA_COMPLEMENTAR").Value
                If Not IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) Then Me.lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                If Not IsDBNull(.Fields("NR_DOCUMENTO_NOTA_COMPLEMENTAR").Value) Then Me.lblNotaComplementada.Text = $"Número do Documento: {.Fields("NR_DOCUMENTO_NOTA_COMPLEMENTAR").Value}"

                ' A null future-delivery column counts as False instead of failing the cast.
                If Not IsDBNull(.Fields("X_ENTREGA_FUTURA").Value) Then
                    X_Entrega_Futura = CType(.Fields("X_ENTREGA_FUTURA").Value, Boolean)
                Else
                    X_Entrega_Futura = False
                End If

                ' The stored consumption purpose maps onto the combo index, with 5 shifted down by
                ' one. So 0 to 3 select indexes 0 to 3, and 5 selects index 4.
                Me.cmbFinalidadeConsumo.SelectedIndex = If(
                Convert.ToInt32(TbNotaEmitida.Fields("NR_FINALIDADE_CONSUMO").Value) <> 5,
                Convert.ToInt32(TbNotaEmitida.Fields("NR_FINALIDADE_CONSUMO").Value),
                Convert.ToInt32(TbNotaEmitida.Fields("NR_FINALIDADE_CONSUMO").Value) - 1)

                If Not IsDBNull(.Fields("CD_OBRA").Value) Then
                    Me.txtObra.Text = .Fields("CD_OBRA").Value
                End If

                ' Runs even when txtObra is empty, so the work description follows the current
                ' text box value.
                ObterDescricaoObra(txtObra.Text)

                ' NrTipoEntrega is read from the document type row only for future-delivery notes.
                ' Otherwise it keeps its previous value.
                If X_Entrega_Futura = True Then
                    NrTipoEntrega = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_TIPO_ENTREGA_FUTURA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & .Fields("CD_TIPODOCUMENTO").Value)
                End If

                ' One CancelEventArgs is shared by every validating handler called below. Its
                ' Cancel result is never checked, so a handler's rejection does not stop the load.
                Dim CancelEvent As New System.ComponentModel.CancelEventArgs

                If IsNumeric(.Fields("NR_FINALIDADE_NFE").Value) Then
                    txt_Finalidade_NFe.Text = .Fields("NR_FINALIDADE_NFE").Value

                    ' The complemented-note panel is shown only when the NF-e purpose equals
                    ' EFinalidadeNFe.Complementar.
                    pnlNotaComplementada.Visible = (.Fields("NR_FINALIDADE_NFE").Value = EFinalidadeNFe.Complementar)

                    ' The Validating handler is called directly, so its logic runs on the loaded
                    ' value just as it would when the user leaves the box.
                    txt_Finalidade_NFe_Validating(Me, CancelEvent)
                End If

                If IsNumeric(.Fields("NR_TIPO_FINALIDADE_NFE").Value) Then
                    cmbTipoNotaFinalidade.SelectedIndex = .Fields("NR_TIPO_FINALIDADE_NFE").Value
                End If

                If IsNumeric(.Fields("NR_TIPO_NFE").Value) Then
                    txt_Tipo_NFe.Text = .Fields("NR_TIPO_NFE").Value
                    txt_Tipo_NFe_Validating(Me, CancelEvent)
                End If

                ' An operation code of 1 is shown as ENTRADA with origin "31". Any other code,
                ' including 0, is shown as SAÍDA with origin "32". txt_Origem is replaced by a new
                ' TextBox that only holds this value and is not placed on the form.
                If .Fields("CD_OPERACAO").Value = 1 Then
                    lbl_Operacao.Text = "ENTRADA"
                    Me.txt_Origem = New System.Windows.Forms.TextBox With {
                        .Text = "31"
                    }
                Else
                    lbl_Operacao.Text = "SAÍDA"
                    Me.txt_Origem = New System.Windows.Forms.TextBox With {
                        .Text = "32"
                    }
                End If

                X_Contra_Nota = CType(.Fields("X_CONTRA_NOTA_PRODUTOR").Value, Boolean)

                ' Runs after the export fields were enabled or disabled above, so the UF handler
                ' sees the loaded boarding UF.
                txt_UF_Embarque_Validating(Me, CancelEvent)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' The payment service is scoped to this note as a payable from the OutrasNotas
                ' origin. Its descriptions are appended after the payment-form description in the
                ' label.
                Dim pagamentos As New Negocios.Faturamento.PagamentoLancamentoServico(
                    Entities.Faturamento.OrigemPagamento.OutrasNotas,
                    Entities.Faturamento.Enumeradores.TipoPagamento.Pagar, CInt(txt_Codigo.Text))

                Me.lbl_FrPagto.Text = TbNotaEmitida.Fields("DS_FORMA_PAGAMENTO").Value & " " & pagamentos.ObterDescricoesTodosPagamentos()

                If Not IsDBNull(TbNotaEmitida.Fields("DS_LOGIN").Value) Then Me.lbl_Usuario.Text = TbNotaEmitida.Fields("DS_LOGIN").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_LOGINAT").Value) Then Me.lbl_UsuarioAt.Text = TbNotaEmitida.Fields("DS_LOGINAT").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_FILIAL").Value) Then Me.lbl_Filial.Text = TbNotaEmitida.Fields("DS_FILIAL").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_CARTEIRA").Value) Then Me.lbl_Carteira.Text = TbNotaEmitida.Fields("DS_CARTEIRA").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_TRANSPORTADOR").Value) Then Me.lbl_Transportador.Text = TbNotaEmitida.Fields("DS_TRANSPORTADOR").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_TRANSPORTADOR_REDESPACHO").Value) Then Me.lbl_Transportador_Redespacho.Text = TbNotaEmitida.Fields("DS_TRANSPORTADOR_REDESPACHO").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_TIPODOCUMENTO").Value) Then Me.lbl_TipoDoc.Text = TbNotaEmitida.Fields("DS_TIPODOCUMENTO").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_VEICULO").Value) Then Me.lbl_Veiculo.Text = TbNotaEmitida.Fields("DS_VEICULO").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_FRETE").Value) Then Me.lbl_Frete.Text = TbNotaEmitida.Fields("DS_FRETE").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_SERIE_NF").Value) Then Me.lbl_SerieNF.Text = TbNotaEmitida.Fields("DS_SERIE_NF").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_MENSAGEM").Value) Then Me.lbl_OBSSped.Text = TbNotaEmitida.Fields("DS_MENSAGEM").Value
                If Not IsDBNull(TbNotaEmitida.Fields("DS_TOMADOR_FRETE").Value) Then Me.lbl_tomador_Frete.Text = TbNotaEmitida.Fields("DS_TOMADOR_FRETE").Value

                If Not IsDBNull(.Fields("X_INTERMEDIADOR_MARKETPLACE").Value) Then
                    Me.cmbIntermediadorMarketplace.SelectedIndex = Convert.ToInt32(TbNotaEmitida.Fields("X_INTERMEDIADOR_MARKETPLACE").Value)
                End If

                If IsNumeric(TbNotaEmitida.Fields("CD_ENTIDADE_INTERMEDIADOR").Value) Then Me.txtEntidadeIntermediador.Text = TbNotaEmitida.Fields("CD_ENTIDADE_INTERMEDIADOR").Value
                If IsNumeric(TbNotaEmitida.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value) Then Me.txtIntermediadorPagador.Text = TbNotaEmitida.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value


                ' Both intermediary codes go through the same description lookup, the payment
                ' intermediary first and then the entity intermediary, and only when each box
                ' holds a number.
                If IsNumeric(txtIntermediadorPagador.Text) Then ObterDescricaoEntidadeIntermediador(txtIntermediadorPagador.Text)

                If IsNumeric(txtEntidadeIntermediador.Text) Then ObterDescricaoEntidadeIntermediador(txtEntidadeIntermediador.Text)

                ' The label reads "{name} CNPJ: {document} {suffix}". The suffix is "- " plus the
                ' client description only when the note has no productive unit; with a unit it is
                ' empty, and the unit's description goes to its own label instead.
                If Not IsDBNull(TbNotaEmitida.Fields("DS_ENTIDADE").Value) Then _
                                     Me.lbl_Entidade.Text = _
                                        String.Format("{0} CNPJ: {1} {2}",
                                            TbNotaEmitida.Fields("DS_ENTIDADE").Value,
                                            TbNotaEmitida.Fields("NR_CPFCNPJ_ENTIDADE").Value,
                                         If(Not IsDBNull(TbNotaEmitida.Fields("CD_UNIDADE_PRODUTIVA").Value), $"", $"- {Me.CarregarDescricaoCliente(Me.txt_Entidade.Text)}"))

                If Not IsDBNull(TbNotaEmitida.Fields("CD_UNIDADE_PRODUTIVA").Value) Then Me.lbl_Unidade_Produtiva.Text = $"{CarregarDescricaoUnidadeProdutiva(TbNotaEmitida.Fields("CD_UNIDADE_PRODUTIVA").Value.ToString, txt_Entidade.Text)}"

                ' The presence indicator goes through Get_Index_Colecao_Nr_Ind_Pres, while the
                ' destination operation value is used directly as the combo index.
                Me.cmb_Nr_Ind_Pres.SelectedIndex = Get_Index_Colecao_Nr_Ind_Pres(TbNotaEmitida.Fields("NR_IND_PRES").Value)
                Me.cmb_Nr_Destino_Operacao.SelectedIndex = Convert.ToInt32(TbNotaEmitida.Fields("NR_DESTINO_OPERACAO").Value)
                ' Any e-doc integration text other than "Não" selects index 1.
                Me.cmbEnviadoEdoc.SelectedIndex = If(TbNotaEmitida.Fields.Item("X_INTEGRADO_EDOC").Value <> "Não", 1, 0)

                ' An address item of zero or less counts as no delivery address. The code and then
                ' its description are set only for a positive item.
                If (IsNumeric(TbNotaEmitida.Fields.Item("NR_ITEM_ENDERECO_ENTREGA_NF").Value) AndAlso Convert.ToInt32(TbNotaEmitida.Fields.Item("NR_ITEM_ENDERECO_ENTREGA_NF").Value) > 0) Then
                    Me.txtEnderecoEntrega.Text = TbNotaEmitida.Fields.Item("NR_ITEM_ENDERECO_ENTREGA_NF").Value
                End If

                If (IsNumeric(TbNotaEmitida.Fields.Item("NR_ITEM_ENDERECO_ENTREGA_NF").Value) AndAlso Convert.ToInt32(TbNotaEmitida.Fields.Item("NR_ITEM_ENDERECO_ENTREGA_NF").Value) > 0) Then
                    Me.lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(Me.txtEnderecoEntrega.Text, Me.txt_Entidade.Text)
                End If

                If IsNumeric(TbNotaEmitida.Fields.Item("NR_MOTIVOSUBSTITUICAO_NFCOM").Value) Then
                    Me.cmbMotivoSubstituicao.SelectedIndex = Convert.ToInt32(TbNotaEmitida.Fields.Item("NR_MOTIVOSUBSTITUICAO_NFCOM").Value)
                End If

                ' The NFCom purpose is mapped only while its panel is visible: 0 selects index 0,
                ' 3 selects index 1 and 4 selects index 2. Other values keep the current
                ' selection.
                If pnlFinalidadeNFCom.Visible Then
                    Select Case Convert.ToInt32(TbNotaEmitida.Fields.Item("NR_FINALIDADE_NFCOM").Value)
                        Case 0
                            Me.cmbFinalidadeNFCom.SelectedIndex = 0
                        Case 3
                            Me.cmbFinalidadeNFCom.SelectedIndex = 1
                        Case 4
                            Me.cmbFinalidadeNFCom.SelectedIndex = 2
                    End Select
                End If

                Me.cmbDispensadoLicicacao.SelectedIndex = Convert.ToInt32(TbNotaEmitida.Fields.Item("X_DISPENSADO_LICITACAO").Value)

                Dim st_Serie As String = ""

                Dim serieNota As Nullable(Of Integer)

                ' A missing series is resolved in priority order. First the active document type's
                ' series if it is above zero, then the default Nr_Serie_Padrao_NF, then the
                ' branch's active row in TBL_EMPRESAS_FILIAIS_SERIE_NOTAS.
                If Not IsNumeric(Me.txt_SerieNF.Text) Then
                    serieNota = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.TipoDocumento).FirstOrDefault(Function(t) t.Codigo = CType(Me.txt_TipoDoc.Text, Integer) AndAlso t.Ativo)?.CodigoSeriaNota

                    If serieNota IsNot Nothing AndAlso IsNumeric(serieNota) AndAlso serieNota.Value > 0 Then
                        st_Serie = serieNota.Value
                    Else
                        If IsNumeric(Nr_Serie_Padrao_NF) Then
                            st_Serie = Nr_Serie_Padrao_NF
                        Else
                            frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
                            Application.DoEvents()
                            st_Serie = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & ed_Filial.Text & " And CD_EMPRESA = " & Codigo_Empresa & " And X_ATIVO = 1")
                        End If
                    End If

                    ' Once a series is found, it is validated, saved on the note header and
                    ' hashed, and then the same note is loaded again. Exit Try hands the rest of
                    ' the work (totals, buttons, status) to that nested call, whose record now has
                    ' a numeric series and skips this block. For example, note 120 with document
                    ' series 0 and default series 1 gets CD_SERIE_NF = 1 and is reloaded.
                    If IsNumeric(st_Serie) Then
                        frm_Principal.st_Status.Text = "Buscando dados da Série."
                        Application.DoEvents()
                        Me.txt_SerieNF.Text = st_Serie
                        txt_SerieNF_Validating(Me, CancelEvent)
                        txt_DescCampo = ""
                        ' Pipoca da Série no cabeçalho da nota
                        frm_Principal.st_Status.Text = "Atualizando Número de Série."
                        Application.DoEvents()
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_SERIE_NF = " & Me.txt_SerieNF.Text & " WHERE CD_NOTA = " & Me.lbl_Cod.Text)
                        ' GravarMD5 is called right after the UPDATE, using the same CD_NOTA
                        ' filter and table.
                        GravarMD5($"CD_NOTA = {Me.lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS")

                        Codigo_Pesquisado = Me.lbl_Cod.Text
                        Call Localizar()
                        Exit Try
                    Else
                        ' Without any series, the user is warned, the loading indicator is turned
                        ' off and the form closes, so no note is shown without a series.
                        MsgBox("Nenhuma Série de Nota Fiscal está vinculada para a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Call Loading_Principal(False)
                        Me.Close()
                        Exit Try
                    End If
                End If

                ' Only the two denied statuses, 301 and 302, add the suffix, which is appended to
                ' whatever lbl_Status already holds.
                If New EStatusNfe() {
                    EStatusNfe.Denegada302,
                    EStatusNfe.Denegada301
                    }.Contains(Me._statusNfe) Then
                    Me.lbl_Status.Text &= " [ NF-e DENEGADA ]."
                End If

                ' Called only after a series has been confirmed or resolved, so it works on a
                ' filled txt_SerieNF.
                Call Verifica_Serie_NF()

                Call Loading_Principal(False)
            End With

            ' These run after the recordset block because they depend on the loaded company type,
            ' document type and entity.
            HabilitaCamposFinalidadeConsumo(Cod_Tipo_Empresa, BuscarUsoConsumo(txt_TipoDoc.Text))

            HabilitarCampoProdutoIndustrializado()

            ' The classification description is appended to the entity label. When no
            ' classification matches, FirstOrDefault returns Nothing, which interpolates as empty
            ' text, so the label ends in " - ".
            If Not String.IsNullOrEmpty(txtUltimaClassificacao.Text) Then
                lbl_Entidade.Text &= $" - {_entidadeRepositorio.ObterMultiplasClassificacoes.Where(Function(t) t.CodigoClassificacao = Convert.ToInt32(txtUltimaClassificacao.Text)).Select(Function(t) $"{t.DescricaoClassificacao}").FirstOrDefault}"
            End If

            ' The active control's text is saved as txt_DescCampo only when the form was not
            ' opened from a registration call. Both frm_Chamou and frm_Nome are checked.
            If Variaveis.frm_Chamou <> "CHAMOU_CADASTRO" And Variaveis.frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            ' Totals must be recalculated before the percentage, which divides the discount by
            ' ed_VlTotalNF. For example, a discount of 50 on a total of 1000 gives 5; a zero total
            ' leaves 0 and avoids the division.
            Call Carrega_Totais_NF()
            If CDbl(Me.ed_VlTotalNF.Text) <> 0 Then
                db_Quantidade = ((Me.txt_VlDesconto.Text / Me.ed_VlTotalNF.Text) * 100)
            End If
            Call Get_Verifica_Percentual_Desconto_FrPagto(db_Quantidade, True, 1)

            ' Button states are set only after the whole record and its totals have loaded.
            Controla_Botoes(4)
            ' The delivery address area is refreshed only when an entity code is present.
            If Me.txt_Entidade.Text <> "" Then
                _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, Me.txt_Entidade.Text)
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' TrataErroDevolucaoRapida sees the exception first. Then Trata_Erros logs the message
            ' together with this method's name.
            TrataErroDevolucaoRapida(ex)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

End Class
