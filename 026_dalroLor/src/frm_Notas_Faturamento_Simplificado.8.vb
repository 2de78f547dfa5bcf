' Loads one billing note by the code in Codigo_Pesquisado and fills the form from it. The row
' comes from the SEL_NOTAS_FATURAMENTO view through the TbNotaFaturamento recordset and is spread
' over text boxes, labels, the Lancamento object, NF-e status helpers, the item grid and the
' totals. Codigo_Pesquisado works as a one-shot request: it is cleared once the query runs and set
' again only when a missing invoice series is written back to the database. When no series can be
' found, the user is told and the form is closed. Otherwise the method goes on to the buttons, the
' items and the totals.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.ComTypes
Imports ADODB
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Pessoas
Imports Mivorio.Empresarial.Repositorio.Faturamento
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.ViaCep
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.FormBase
Imports Mivorio.Versoes.ServerOne.Repositorio
Imports EstruturaTributaria = Mivorio.Empresarial.Entities.Faturamento.EstruturaTributaria
Imports nMivorio.Feed
Imports nMivorio.Tools
Imports Mivorio.Empresarial.Negocios.Impostos
Imports Mivorio.Empresarial.Utilitarios.EventArguments
Imports ReportaErros
Imports SettingsFlagNFe
Imports System.Reflection
Imports Mivorio.ContratoDesenvolvimento.Repositorio

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when a code is pending. Any exception is reported through Trata_Erros with this
    ''' method's name.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no search is pending, so the form is left untouched.
            If Codigo_Pesquisado = 0 Then Exit Sub
            ''''''''''''''''Typecasting desse Irritante''''''''''''''''''''''''''''''''
            Call Type_Cast(Me)
            '*************************************************************************
            If TbNotaFaturamento Is Nothing Then Exit Sub
            ' Inside this block every .Fields call reads the current row of TbNotaFaturamento.
            With TbNotaFaturamento

                Dim StSql As String = ""
                'Fecha Rs
                If .State = 1 Then .Close()
                ' The loading indicator is switched off again on the empty-result, missing-series
                ' and normal paths.
                Loading_Principal(True)
                StSql = "SELECT  * FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"

                ' The previous-code field is set before the query runs, so it is updated even when
                ' no row comes back.
                _codigoLancamentoAnterior = Codigo_Pesquisado

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 1, TbNotaFaturamento, StSql)
                'Aqui reseto a Codigo_Pesquisadoquisa A Busca já foi feita.
                Codigo_Pesquisado = 0
                StSql = String.Empty

                ' With no matching row, the indicator is hidden and the form keeps whatever it
                ' showed before.
                If .RecordCount = 0 Then
                    Loading_Principal(False)
                    Exit Sub
                End If
                ' Lancamento is rebuilt from the row's lancamento, company, filial and client
                ' codes.
                Lancamento = New NotaFiscal With {
                    .Codigo = TbNotaFaturamento.Fields("CD_LANCAMENTO").Value,
                    .CodigoEmpresa = TbNotaFaturamento.Fields("CD_EMPRESA").Value,
                    .CodigoFilial = TbNotaFaturamento.Fields("CD_FILIAL").Value,
                    .CodigoEntidade = TbNotaFaturamento.Fields("CD_CLIENTE").Value
                }

                ' These IsNumeric guards only assign. A NULL column leaves the control with its
                ' earlier text instead of clearing it.
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then txt_Codigo.Text = .Fields("CD_LANCAMENTO").Value ''move st para txt
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value ''move st para txt
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_CLIENTE").Value) Then txt_Cliente.Text = .Fields("CD_CLIENTE").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(TbNotaFaturamento.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = TbNotaFaturamento.Fields("CD_FORMA_PAGAMENTO").Value

                If IsNumeric(.Fields("CD_SERIE_NF").Value) Then txt_SerieNF.Text = .Fields("CD_SERIE_NF").Value

                If IsNumeric(.Fields("CD_FRETE").Value) Then txt_Frete.Text = .Fields("CD_FRETE").Value
                If IsNumeric(.Fields("CD_MOEDA").Value) Then txt_Moeda.Text = .Fields("CD_MOEDA").Value

                If IsNumeric(.Fields("CD_MENSAGEM").Value) Then txt_OBSSped.Text = .Fields("CD_MENSAGEM").Value
                ' The label is cleared when there is no budget code, but CD_ORCAMENTOS_IMPORTADOS
                ' can overwrite it further down.
                If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then
                    lbl_Orcamento.Text = "Nota Fiscal Referente ao Orçamento: " & .Fields("CD_ORCAMENTO").Value
                Else
                    lbl_Orcamento.Text = ""
                End If


                ' A non-numeric status code is passed as empty text before the ToInt conversion,
                ' and a NULL description becomes an empty string.
                AtualizarStatusNfe(Trim(CStr(If(IsNumeric(.Fields("CD_STATUS_NFE_RETORNO").Value), .Fields("CD_STATUS_NFE_RETORNO").Value, ""))).ToInt(),
                                   Trim(CStr(If(Not IsDBNull(.Fields("DS_STATUS_NFE_RETORNO").Value), .Fields("DS_STATUS_NFE_RETORNO").Value, ""))))


                ' The cancellation protocol date is passed as text, or as an empty string when the
                ' column is not a date.
                AtualizarDescricaoStatusNfeDataCancelamento(Trim(CStr(If(IsDate(.Fields("DT_PROTOCOLO_NFE_CANCELAMENTO").Value), .Fields("DT_PROTOCOLO_NFE_CANCELAMENTO").Value, ""))))

                AtualizarStatusLancamento(Trim(CStr(If(IsNumeric(.Fields("CD_STATUS").Value), .Fields("CD_STATUS").Value, ""))).ToInt())

                If IsNumeric(.Fields("VL_OUTRAS").Value) Then txt_VlOutras.Text = .Fields("VL_OUTRAS").Value
                If IsNumeric(.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                If IsNumeric(.Fields("VL_COTACAO").Value) Then txt_VlCotacao.Text = .Fields("VL_COTACAO").Value

                If IsNumeric(.Fields("VL_TOTAL").Value) Then ed_vlTotalNf.Text = .Fields("VL_TOTAL").Value

                ' Only a positive rate is reformatted with four decimals and triggers the currency
                ' total. For example, a rate of 5.2 is shown as 5.2000, using the culture's
                ' decimal separator.
                If IsNumeric(.Fields("VL_COTACAO").Value) AndAlso .Fields("VL_COTACAO").Value > 0 Then

                    txt_VlCotacao.Text = Format(.Fields("VL_COTACAO").Value, "N4")
                    CalcularTotalMoeda()
                End If

                If IsNumeric(.Fields("NR_TIPO_NFE").Value) Then txt_Tipo_NFe.Text = .Fields("NR_TIPO_NFE").Value


                'ORCAMENTO NFE
                If Not IsDBNull(.Fields("CD_ORCAMENTOS_IMPORTADOS").Value) Then
                    ' When imported budgets are present, this text replaces the single-budget
                    ' label set above.
                    lbl_Orcamento.Text = "Nota Fiscal Referente ao Orçamento: " & .Fields("CD_ORCAMENTOS_IMPORTADOS").Value
                End If


                ' Unlike the guards above, these Else branches clear the field, so a previous
                ' note's key, protocol or document number is not left behind.
                If Not IsDBNull(.Fields("NR_CHAVE_NFE").Value) Then ed_NFE.Text = .Fields("NR_CHAVE_NFE").Value Else ed_NFE.Text = ""
                If Not IsDBNull(.Fields("NR_PROTOCOLO_NFE").Value) Then ed_NrProtocoloNFE.Text = .Fields("NR_PROTOCOLO_NFE").Value Else ed_NrProtocoloNFE.Text = ""
                If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then ed_Documento.Text = .Fields("NR_DOCUMENTO").Value Else ed_Documento.Text = ""
                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = UtilitarioTexto.RemoverAcentos(.Fields("DS_OBS").Value, "-"c, ":"c)
                End If
                If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                ' The null check looks at CD_TABELA_PRECO, but the label reads DS_TABELA_PRECO.
                If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value

                If IsDate(.Fields("DT_EMISSAO").Value) Then txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                ' Only the delivery forecast is forced to dd/MM/yyyy. The other dates are assigned
                ' as the raw value.
                If IsDate(.Fields("DT_PREVISAO_ENTREGA").Value) Then txtDtPrevisaoEntrega.Text = Format(.Fields("DT_PREVISAO_ENTREGA").Value, "dd/MM/yyyy")


                Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                ' Depends on txt_Codigo having been filled from CD_LANCAMENTO above. The Integer
                ' conversion throws on non-numeric text, and the exception lands in the Catch.
                Dim _pagamentoLancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Nota, TipoPagamento.Receber, CType(txt_Codigo.Text, Integer))

                ' The label joins the payment form description with the descriptions of all
                ' payments found for this note.
                lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value & " " & _pagamentoLancamentoServico.ObterDescricoesTodosPagamentos()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                ' Only DS_CLIENTE is null-checked. The CNPJ, state registration, city and state
                ' columns are concatenated as they come.
                If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then lbl_Cliente.Text = .Fields("DS_CLIENTE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_CLIENTE").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE_CLIENTE").Value & "  -  " & .Fields("DS_CIDADE_CLIENTE").Value & "/" & .Fields("DS_UF_CLIENTE").Value

                If Not IsDBNull(.Fields("DS_SERIE_NF").Value) Then lbl_SerieNF.Text = .Fields("DS_SERIE_NF").Value
                If Not IsDBNull(.Fields("DS_MOEDA").Value) Then lbl_Moeda.Text = .Fields("DS_MOEDA").Value

                If Not IsDBNull(.Fields("DS_MENSAGEM").Value) Then lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value

                If Not IsDBNull(.Fields("DS_USUARIO_AUTORIZOU_CREDITO").Value) Then lbl_UsuarioAutorizou_Credito.Text = .Fields("DS_USUARIO_AUTORIZOU_CREDITO").Value
                ' Shows the discount-authorising user as "code - name", with the name read from
                ' TBL_USUARIOS by that code.
                If Not IsDBNull(.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value) Then _
                    lbl_UsuarioAutorizou_Desconto.Text =
                        $"{.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value} - {Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_USUARIO", "TBL_USUARIOS", $"CD_CODUSUARIO = {.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value}", "", "")}"


                ' A public-entity operation type is loaded only when the column holds a number.
                If IsNumeric(.Fields("NR_TIPO_OPERACAO_PUBLICO").Value) Then
                    Me.txtTipoOperacao.Text = .Fields("NR_TIPO_OPERACAO_PUBLICO").Value
                    CarregarTipoOperacaoEntePublico()
                End If

                ValidarCliente()

                lbl_Tipo_NFe.Text = Get_Tipo_NFe(txt_Tipo_NFe.Text)


                ' Integer.Parse needs txt_Codigo to hold digits. If it does not, it throws into
                ' the Catch.
                CarregaDadosConsultaCotaViajante(Integer.Parse(Me.txt_Codigo.Text))

                ' The calculate button is only ever enabled here, never disabled.
                If VerificarTipoFormaPagamento(.Fields("CD_FORMA_PAGAMENTO").Value) = 0 Then btnCalc.Enabled = True

                Dim Canc As New CancelEventArgs
                Dim StSerieNota As String = ""

                Dim Canc_Serie As New CancelEventArgs
                ' When the note has no numeric series, the default series is used if it is
                ' numeric. Otherwise the active series of this filial and company is queried.
                If Not (IsNumeric(txt_SerieNF.Text)) Then

                    If IsNumeric(Nr_Serie_Padrao_NF) Then
                        StSerieNota = Nr_Serie_Padrao_NF
                    Else
                        StSerieNota = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1", "", "")
                    End If

                    ' The chosen series is validated, saved to the note, and its MD5 is recorded.
                    ' Codigo_Pesquisado is then set back to this note's code and the rest of the
                    ' loading is skipped.
                    If IsNumeric(StSerieNota) Then
                        txt_SerieNF.Text = StSerieNota
                        txt_SerieNF_Validating(Me, Canc_Serie)
                        txt_DescCampo = ""
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_SERIE_NF = " & txt_SerieNF.Text & " WHERE CD_LANCAMENTO = " & lbl_Cod.Text)
                        GravarMD5($"CD_LANCAMENTO = {lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
                        Codigo_Pesquisado = lbl_Cod.Text
                        Exit Sub
                    End If

                    ' Reached only when neither the default nor the filial lookup gives a numeric
                    ' series.
                    MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    ' Me.Close does not leave this method, so it exits explicitly after closing.
                    Loading_Principal(False)
                    Me.Close()
                    Exit Sub

                End If
                'HABILITA BARRA DE BOTOES
                Controla_Botoes(4)
                ' Appends a denial marker to the status label when the stored NF-e status is
                ' either denied code.
                If {EStatusNfe.Denegada301, EStatusNfe.Denegada302}.Contains(_statusNfe) Then
                    lbl_Status.Text += " [ NF-e DENEGADA ]."
                End If

                ' The items are loaded only after the header fields and buttons are set.
                Carrega_Grid_Itens()

                Verifica_Serie_NF()
                ' The NF-e personalisation check runs after Verifica_Serie_NF and only while the
                ' NF-e button is enabled.
                If btn_NFE.Enabled Then Verifica_Personalizacao_NFE()


                Loading_Principal(False)

            End With

            ' Totals are computed after the With block, once the grid has been loaded.
            ValoresTotaisNota()

            ' The item code is reset so the newly loaded note starts with no item code.
            _codigoItem = 0


            ' The active control's text is captured here unless either caller marker says the
            ' registration screen opened this form.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            End If
            ' The invoice totals are loaded before the final capture of the active control text
            ' and the status bar update.
            Carrega_Totais_NF()
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
