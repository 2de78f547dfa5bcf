' Loads one service invoice, chosen by the key in Codigo_Pesquisado, from the
' SEL_NOTAS_FATURAMENTO view into the form's controls through the shared ADODB recordset
' TbNotaFaturamento. Localizar opens the row, copies codes, values, dates and descriptions into
' text boxes and labels, and builds the NFS-e status line when the note has no NF-e key. It also
' fills the class-level fields Cod_Lancamento_RPS, Nr_Documento_RPS and Ds_Codigo_RPS. If the note
' has no series, it looks up the branch's active series, saves it to TBL_NOTAS_FATURAMENTO and
' calls itself again. Otherwise it ends by checking the series, loading totals and setting the
' buttons.
Imports ADODB
Imports MRG.Controls.UI
Imports nMivorio.ProntoEntrega.Impressao
Imports nMivorio.Tools
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Impressao
Imports Mivorio.Empresarial.IntegracaoTalroLix.Pedidos
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Empresas
Imports Mivorio.Empresarial.Negocios.Negocios
Imports Mivorio.Empresarial.Negocios.Negocios.Filial
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.WinForms
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.MercosMobile.Entidades
Imports calviFen.DeclaracaoImportacao.BancoDados
Imports calviFen.DeclaracaoImportacao.Entidades
Imports Mivorio.Empresarial.Negocios.Negocios.PreFatura
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports System.ComponentModel
Imports Mivorio.Empresarial.Negocios.SqlBuilder
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Enumeradores.Cabecalho
Imports Mivorio.Empresarial.TalsaRo.Negocios.Faturamento

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Callers must set Codigo_Pesquisado before calling; a value of zero makes the method return
    ''' without touching the form.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Runs before the Nothing check below, so the recordset reference is examined only
            ' after this call has been made.
            Type_Cast(Me)

            If TbNotaFaturamento Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            ' A state of 1 is ADO's open state; an open recordset must be closed before Open is
            ' called on it again.
            If TbNotaFaturamento.State = 1 Then TbNotaFaturamento.Close()

            Loading_Principal(True)

            Dim sSql As String

            ' The key is formatted straight into the query text, so the view is filtered to the
            ' single launch with that code.
            sSql = String.Format("SELECT * FROM SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {0}", Codigo_Pesquisado)

            ' The recordset is not closed before the method ends, so the loaded row stays current
            ' in TbNotaFaturamento for the rest of the class.
            TbNotaFaturamento.Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' The key is cleared at once, so a later call without a new key stops at the first
            ' guard; the series branch further down sets it again before calling itself.
            Codigo_Pesquisado = 0

            ' When no row matches, only the loading indicator is ended and every control keeps
            ' whatever it showed before.
            If TbNotaFaturamento.RecordCount = 0 Then
                Loading_Fim(False)
                Exit Sub
            End If

            ' Each IsNumeric guard skips Null or non-numeric columns without clearing the control.
            ' For example, a Null CD_CARTEIRA leaves txt_Carteira with its previous text.
            If IsNumeric(TbNotaFaturamento("CD_LANCAMENTO").Value) Then txt_Codigo.Text = CStr(TbNotaFaturamento("CD_LANCAMENTO").Value)

            If IsNumeric(TbNotaFaturamento("CD_LANCAMENTO").Value) Then lbl_Cod.Text = CStr(TbNotaFaturamento("CD_LANCAMENTO").Value)

            If IsNumeric(TbNotaFaturamento("CD_SINTEGRA").Value) Then lbl_Cod_Modelo.Text = CStr(TbNotaFaturamento("CD_SINTEGRA").Value)

            If IsNumeric(TbNotaFaturamento("CD_FILIAL").Value) Then ed_Filial.Text = CStr(TbNotaFaturamento("CD_FILIAL").Value)

            If IsNumeric(TbNotaFaturamento("CD_STATUS").Value) Then ed_Status.Text = CStr(TbNotaFaturamento("CD_STATUS").Value)

            If IsNumeric(TbNotaFaturamento("CD_CLIENTE").Value) Then txt_Cliente.Text = CStr(TbNotaFaturamento("CD_CLIENTE").Value)

            If IsNumeric(TbNotaFaturamento("CD_CARTEIRA").Value) Then txt_Carteira.Text = CStr(TbNotaFaturamento("CD_CARTEIRA").Value)

            If IsNumeric(TbNotaFaturamento("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = CStr(TbNotaFaturamento("CD_FORMA_PAGAMENTO").Value)

            If IsNumeric(TbNotaFaturamento("CD_SERIE_NF").Value) Then txt_SerieNF.Text = CStr(TbNotaFaturamento("CD_SERIE_NF").Value)

            If IsNumeric(TbNotaFaturamento("CD_MENSAGEM").Value) Then txt_OBSSped.Text = CStr(TbNotaFaturamento("CD_MENSAGEM").Value)

            If IsNumeric(TbNotaFaturamento("CD_VENDEDOR_INDICADOR").Value) Then txt_Vendedor_Indicador_Venda.Text = CStr(TbNotaFaturamento("CD_VENDEDOR_INDICADOR").Value)

            If IsNumeric(TbNotaFaturamento("CD_MUNICIPIO_SERVICO").Value) Then txt_Cidade.Text = CStr(TbNotaFaturamento("CD_MUNICIPIO_SERVICO").Value)

            ' Unlike the fields above, the budget label is cleared when there is no budget code,
            ' so a previous note's text does not carry over.
            If IsNumeric(TbNotaFaturamento("CD_ORCAMENTO").Value) Then
                lbl_Orcamento.Text = "Nota Fiscal Referente ao Orçamento: " & TbNotaFaturamento("CD_ORCAMENTO").Value
            Else
                lbl_Orcamento.Text = ""
            End If

            If IsNumeric(TbNotaFaturamento("CD_STATUS_NFE_RETORNO").Value) Then
                ed_Status_NFE.Text = CStr(TbNotaFaturamento("CD_STATUS_NFE_RETORNO").Value)
            Else
                ed_Status_NFE.Text = ""
            End If

            If IsNumeric(TbNotaFaturamento("VL_DESCONTO").Value) Then txt_VlDesconto.Text = CStr(TbNotaFaturamento("VL_DESCONTO").Value)

            If IsNumeric(TbNotaFaturamento("VL_TOTAL").Value) Then ed_VlTotalNF.Text = CStr(TbNotaFaturamento("VL_TOTAL").Value)

            If IsNumeric(TbNotaFaturamento("CD_MOEDA").Value) Then txt_Moeda.Text = CStr(TbNotaFaturamento("CD_MOEDA").Value)

            If IsNumeric(TbNotaFaturamento("VL_COTACAO").Value) Then txt_VlCotacao.Text = CStr(TbNotaFaturamento("VL_COTACAO").Value)

            LocalizarCarregarCampoNumerico(TbNotaFaturamento, "NR_FINALIDADE_NFE", txt_FinalidadeNFSe)
            LocalizarCarregarCampoNumerico(TbNotaFaturamento, "CD_INTERMEDIADOR_PAGAMENTO", txt_IntermediadorPagamento)

            ' Both intermediary-related values are loaded before the description refresh on the
            ' next line runs.
            _codigoTipoFinalidadeNFSe = TbNotaFaturamento("NR_TIPO_FINALIDADE_NFE").Value.ToString.ToInt
            AtualizarDescricaoIntermediadorPagamento()

            ' Builds "code : description" from the two status columns; for example, code 100 with
            ' description "Autorizado" gives "100 : Autorizado". A Null description clears the
            ' whole text, including the code set above.
            If Not IsDBNull(TbNotaFaturamento("DS_STATUS_NFE_RETORNO").Value) Then
                ed_Status_NFE.Text = ed_Status_NFE.Text + " : " + CStr(TbNotaFaturamento("DS_STATUS_NFE_RETORNO").Value)
            Else
                ed_Status_NFE.Text = ""
            End If


            If Not IsDBNull(TbNotaFaturamento("NR_CHAVE_NFE").Value) Then
                ed_NFE.Text = TbNotaFaturamento("NR_CHAVE_NFE").Value
            Else
                ed_NFE.Text = ""
            End If

            If Not IsDBNull(TbNotaFaturamento("NR_PROTOCOLO_NFE").Value) Then
                ed_NrProtocoloNFE.Text = CStr(TbNotaFaturamento("NR_PROTOCOLO_NFE").Value)
            Else
                ed_NrProtocoloNFE.Text = ""
            End If

            If Not IsDBNull(TbNotaFaturamento("NR_DOCUMENTO").Value) Then
                ed_Documento.Text = CStr(TbNotaFaturamento("NR_DOCUMENTO").Value)
            Else
                ed_Documento.Text = ""
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_OBS").Value) Then
                txt_OBS.Text = CStr(TbNotaFaturamento("DS_OBS").Value)
            End If

            ' The cancellation protocol date is appended only when a status text survived the step
            ' above, giving "code : description - date".
            If IsDate(TbNotaFaturamento("DT_PROTOCOLO_NFE_CANCELAMENTO").Value) AndAlso Trim(ed_Status_NFE.Text) <> "" Then
                ed_Status_NFE.Text = ed_Status_NFE.Text + " - " + CStr(TbNotaFaturamento("DT_PROTOCOLO_NFE_CANCELAMENTO").Value)
            End If

            If IsDate(TbNotaFaturamento("DT_EMISSAO").Value) Then
                txt_DtEmissao.Text = CStr(TbNotaFaturamento("DT_EMISSAO").Value)
            End If

            If IsDate(TbNotaFaturamento("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = CStr(TbNotaFaturamento("DT_CADASTRO").Value)
            End If

            If IsDate(TbNotaFaturamento("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = CStr(TbNotaFaturamento("DT_ATUALIZACAO").Value)
            End If

            ' The competence date is shown as a full day/month/year when the NFS-e configuration
            ' has UtilizaApi equal to 3, and as month/year in every other case, including when no
            ' configuration is loaded.
            If IsDate(TbNotaFaturamento("DT_COMPETENCIA").Value) Then
                If Not _configuracaoNfse Is Nothing AndAlso _configuracaoNfse.UtilizaApi = 3 Then
                    txt_DtCompetencia.Text = Format(CDate(TbNotaFaturamento("DT_COMPETENCIA").Value), "dd/MM/yyyy")
                Else
                    txt_DtCompetencia.Text = Format(CDate(TbNotaFaturamento("DT_COMPETENCIA").Value), "MM/yyyy")
                End If
            End If

            If Not IsDBNull(TbNotaFaturamento("CD_TABELA_CONTABIL").Value) Then
                txt_TabelaContabil.Text = CStr(TbNotaFaturamento("CD_TABELA_CONTABIL").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_TABELA_CONTABIL").Value) Then
                lbl_TabelaContabil.Text = CStr(TbNotaFaturamento("DS_TABELA_CONTABIL").Value)
            End If

            ' The related operation description is reloaded only when a numeric operation type was
            ' found.
            If IsNumeric(TbNotaFaturamento("NR_TIPO_OPERACAO_PUBLICO").Value) Then
                txtTipoOperacao.Text = CStr(TbNotaFaturamento("NR_TIPO_OPERACAO_PUBLICO").Value)
                CarregarTipoOperacaoEntePublico()
            End If

            Set_Informacoes_Extras(Me, TbNotaFaturamento("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

            ' The NFS-e details are shown only when there is no NF-e key. In that case the NF-e
            ' protocol box is reused for the NFS-e protocol.
            If Trim(ed_NFE.Text) = "" Then
                If Not IsDBNull(TbNotaFaturamento("NR_PROTOCOLO_NFSE").Value) Then
                    ed_NrProtocoloNFE.Text = TbNotaFaturamento("NR_PROTOCOLO_NFSE").Value.ToString()
                Else
                    ed_NrProtocoloNFE.Text = ""
                End If
                ' The label is first built from the number, lot and verification code, then the
                ' status can replace it. With number 123, lot 7 and status 4, it reads "NFS-e Nr.:
                ' 123  Lote: 7 ... LOTE NFS-e PROCESSADO COM SUCESSO.". Statuses 1, 2, 3 and 5
                ' overwrite the text, and other non-zero values keep the built text.
                If TbNotaFaturamento("CD_STATUS_NFSE").Value <> 0 Then
                    If Not IsDBNull(TbNotaFaturamento("NR_NUMERO_NFSE").Value) Then
                        lbl_RPS.Text = "NFS-e Nr.: " & TbNotaFaturamento("NR_NUMERO_NFSE").Value
                        ' Nr_Documento_RPS and Ds_Codigo_RPS are stored even when the status case
                        ' below replaces the label text.
                        Nr_Documento_RPS = CStr(TbNotaFaturamento("NR_NUMERO_NFSE").Value)
                    End If

                    If Not IsDBNull(TbNotaFaturamento("NR_LOTE_NFSE").Value) Then lbl_RPS.Text = lbl_RPS.Text & "  Lote: " & TbNotaFaturamento("NR_LOTE_NFSE").Value

                    If Not IsDBNull(TbNotaFaturamento("DS_VERIFICACAO_NFSE").Value) Then
                        lbl_RPS.Text = lbl_RPS.Text & "  Cód. Verificação: " & TbNotaFaturamento("DS_VERIFICACAO_NFSE").Value
                        Ds_Codigo_RPS = CStr(TbNotaFaturamento("DS_VERIFICACAO_NFSE").Value)
                    End If


                    Select Case TbNotaFaturamento("CD_STATUS_NFSE").Value
                        Case 1
                            lbl_RPS.Text = "LOTE NFS-e NÃO RECEBIDO."
                        Case 2
                            lbl_RPS.Text = "LOTE NFS-e NÃO PROCESSADO."
                        Case 3
                            lbl_RPS.Text = "LOTE NFS-e PROCESSADO COM ERRO."
                        Case 4
                            lbl_RPS.Text = lbl_RPS.Text + "   LOTE NFS-e PROCESSADO COM SUCESSO."
                        Case 5
                            lbl_RPS.Text = "NFS-e CANCELADA."
                    End Select

                End If

            End If
            ' Cod_Lancamento_RPS is set whether or not the NFS-e block ran.
            If IsNumeric(TbNotaFaturamento("CD_LANCAMENTO").Value) Then Cod_Lancamento_RPS = CStr(TbNotaFaturamento("CD_LANCAMENTO").Value)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            ' txt_Codigo was filled from CD_LANCAMENTO above, so the payment lookup uses the same
            ' launch key as the loaded row.
            Dim pagtoServico As New PagamentoLancamentoServico(OrigemPagamento.NotaServico,
                                                               TipoPagamento.Receber,
                                                               CInt(txt_Codigo.Text))
            ' The label shows the main payment method's description, followed by the descriptions
            ' of every payment recorded for this service note.
            lbl_FrPagto.Text = TbNotaFaturamento("DS_FORMA_PAGAMENTO").Value & " " &
                   pagtoServico.ObterDescricoesTodosPagamentos()


            If Not IsDBNull(TbNotaFaturamento("DS_LOGIN").Value) Then
                lbl_Usuario.Text = CStr(TbNotaFaturamento("DS_LOGIN").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_LOGINAT").Value) Then
                lbl_UsuarioAt.Text = CStr(TbNotaFaturamento("DS_LOGINAT").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_FILIAL").Value) Then 'Filial
                lbl_Filial.Text = CStr(TbNotaFaturamento("DS_FILIAL").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_CARTEIRA").Value) Then 'Carteira
                lbl_Carteira.Text = CStr(TbNotaFaturamento("DS_CARTEIRA").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_STATUS").Value) Then 'Status
                lbl_Status.Text = CStr(TbNotaFaturamento("DS_STATUS").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_CLIENTE").Value) Then
                lbl_Cliente.Text = TbNotaFaturamento("DS_CLIENTE").Value & "  CNPJ: " & TbNotaFaturamento("NR_CPFCNPJ_CLIENTE").Value & "  INSC. ESTADUAL: " & TbNotaFaturamento("NR_IE_CLIENTE").Value & "  -  " & TbNotaFaturamento("DS_CIDADE_CLIENTE").Value & "/" & TbNotaFaturamento("DS_UF_CLIENTE").Value
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_SERIE_NF").Value) Then
                lbl_SerieNF.Text = CStr(TbNotaFaturamento("DS_SERIE_NF").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_MENSAGEM").Value) Then
                lbl_OBSSped.Text = CStr(TbNotaFaturamento("DS_MENSAGEM").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_VENDEDOR_INDICADOR").Value) Then
                lbl_Vendedor_Indicador_Venda.Text = CStr(TbNotaFaturamento("DS_VENDEDOR_INDICADOR").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_USUARIO_AUTORIZOU_CREDITO").Value) Then
                lbl_UsuarioAutorizou_Credito.Text = CStr(TbNotaFaturamento("DS_USUARIO_AUTORIZOU_CREDITO").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_MUNICIPIO_SERVICO").Value) Then
                lbl_Cidade.Text = CStr(TbNotaFaturamento("DS_MUNICIPIO_SERVICO").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("CD_INTERMEDIARIO_SERVICO").Value) Then
                txt_IntermediarioServico.Text = CStr(TbNotaFaturamento("CD_INTERMEDIARIO_SERVICO").Value)
            End If

            If Not IsDBNull(TbNotaFaturamento("DS_INTERMEDIARIO_SERVICO").Value) Then
                lbl_IntermediarioServico.Text = CStr(TbNotaFaturamento("DS_INTERMEDIARIO_SERVICO").Value)
            End If

            ' The credit limit text is appended even when the customer description was Null, in
            ' which case it follows the label's previous content.
            lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)

            ' A note with no numeric series gets the branch's active series for the current
            ' company. The series is then stored, and the whole load is repeated from the
            ' database.
            If Not IsNumeric(txt_SerieNF.Text) Then
                Dim tCancel As New CancelEventArgs
                Dim Cod_SerieNF As String

                frm_Principal.st_Status.Text = "Buscando Série NF da Filial."
                Application.DoEvents()

                Cod_SerieNF = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_FILIAL = " & ed_Filial.Text & " And CD_EMPRESA = " & Codigo_Empresa & " And X_ATIVO = 1", "", "")

                If IsNumeric(Cod_SerieNF) Then

                    frm_Principal.st_Status.Text = "Buscando dados da Série."
                    Application.DoEvents()

                    txt_SerieNF.Text = Cod_SerieNF

                    ' The validation handler is called directly so that the series-dependent
                    ' controls react to the new code; the returned cancel flag is not inspected.
                    txt_SerieNF_Validating(Me, tCancel)

                    txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Atualizando Número de  Série."
                    Application.DoEvents()

                    ' The series is saved before the reload, so the re-read row has a numeric
                    ' CD_SERIE_NF and this branch is skipped on the second pass.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_SERIE_NF = " & txt_SerieNF.Text & " WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                    Codigo_Pesquisado = CLng(lbl_Cod.Text)

                    ' The recursive call performs all of the remaining steps, so this call exits
                    ' right after it to avoid running them twice.
                    Localizar()
                    Exit Sub
                Else
                    ' Without an active series for the branch, the form is closed, and the loading
                    ' indicator is still turned off afterwards.
                    MsgBox("Nenhuma Série de Nota Fiscal esta Vinculada para a Filial Atual.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                    Me.Close()
                    Loading_Principal(False)
                    Exit Sub
                End If

            End If

            ' The series check runs first, so the NF-e customization check below sees btn_NFE in
            ' the state it has after that call.
            Verifica_Serie_NF()

            If btn_NFE.Enabled Then
                Verifica_Personalizacao_NFE()
            End If

            Loading_Principal(False)

            ' The active control's text is recorded in txt_DescCampo unless either the calling
            ' form or the form name is the registration marker.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text()

            ' Retentions are recalculated before the totals are loaded, and the button state is
            ' set only after both have finished.
            AlterarRetencoes()

            Carrega_Totais_NF()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Any failure is reported with this method's name and the form name, and it is not
            ' rethrown to the caller.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
