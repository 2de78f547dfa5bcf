' Validates the outgoing-note header typed on the form, saves it to TBL_NOTAS_EMITIDAS through the
' shared ADO recordset TbNotaEmitida, and then runs the follow-up recalculations that depend on
' the saved row. Gravar first sends each field problem to frm_Principal.ErrorProvider and carries
' on, so every problem is flagged before a single Verifica_ErrorProvider check decides whether to
' stop. Some checks instead end the save at once: a closed accounting period, a refused credit
' limit, a failed date rule or a transfer between branches whose CNPJs differ. After the row is
' written and its CD_NOTA read back, the method links referenced entry notes, reloads the form
' with Localizar, builds instalments, recalculates taxes and reloads again. Progress is shown on
' frm_Principal's status bar, and any exception cancels a pending record edit before it is passed
' to the error handlers.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities.Exportacoes.Siproquin.Enum
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Enum
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes nothing until all checks pass; only the rows written before an exception (the new
    ''' note, item resets, return links) stay saved when a later step fails.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            ' A disabled Salvar button ends the method before any validation or status change, so
            ' callers can invoke Gravar freely.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Moves focus out of the control being edited and runs Formata_Campos before any of
            ' the checks below read field text.
            SendKeys.Send("{TAB}")
            Formata_Campos()

            Dim Codigo As Integer = 0
            ' Cached once because it controls two later steps: skipping the inactive-series check
            ' and copying the document number and NF-e key from the form.
            FormaEmissaoTerceiros = IsFormaEmissaoTerceiros()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the slower database checks; the same
            ' pair of lines is repeated before each stage.
            Application.DoEvents()

            ' Each failed check only attaches its message to the control; nothing stops here, so
            ' the user sees every missing field at once when Verifica_ErrorProvider runs further
            ' down.
            If Not IsNumeric(txt_TipoDoc.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.")
            If Not IsNumeric(txt_Entidade.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código do Fornecedor é Obrigatório.")
            If Not IsNumeric(ed_Filial.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.")
            If Not IsNumeric(txt_Carteira.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.")
            If Not IsNumeric(txt_Tipo_NFe.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_NFe, "Tipo de NF-e é Obrigatório.")
            If Not IsNumeric(txt_Finalidade_NFe.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Finalidade_NFe, "Finalidade da NF-e é Obrigatório.")
            If Not IsNumeric(txt_FrPagto.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.")
            If Not IsDate(txt_DtEmissao.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatória.")
            If Not IsDate(txt_DtLancamento.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatória.")
            If Not IsNumeric(txt_Frete.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.")
            If Not IsNumeric(txt_SerieNF.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.")
            ' Production unit is required only when its box is visible and the system
            ' configuration makes it mandatory.
            If txt_Unidade_Produtiva.Visible AndAlso _configuracoesPadroesSistema.UnidadeProdutivaObrigatoria AndAlso Not IsNumeric(txt_Unidade_Produtiva.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Produtiva, "Código da Unidade Produtiva é Obrigatória.")
            ' Combo index 1 means an intermediary is used, so only then must its entity code be
            ' filled.
            If cmbIntermediadorMarketplace.SelectedIndex = 1 AndAlso txtEntidadeIntermediador.Text = "" Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtEntidadeIntermediador, "Código da Entidade Intermediadora é Obrigatório.")
            ' Operation type is required only when VerificaConfiguracaoEntidadePublica returns
            ' True.
            If VerificaConfiguracaoEntidadePublica() Then If Not IsNumeric(txtTipoOperacao.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtTipoOperacao, "Código Tipo Operação é Obrigatório.")
            ' Third-party emission skips the inactive-series lookup, because in that case the
            ' series is not issued by this system.
            If (Not FormaEmissaoTerceiros) AndAlso
               (Not Funcoes.Valida_Serie_Inativa(txt_SerieNF.Text)) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série Inativa, selecione outra.")
            If Not IsNumeric(txtSintegra.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtSintegra, "Sintegra é Obrigatório.")

            ' Unlike the field checks, a refusal from Verifica_Dias_Alterar_Dados ends the save at
            ' once; the call is skipped for an invalid date, which has already been flagged above.
            If IsDate(txt_DtEmissao.Text) Then If Not Procedures.Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Valida Limite de Crédito."
            Application.DoEvents()

            ' Credit limit applies only to notes whose operation label reads SAÍDA and that have a
            ' numeric entity. If the limit is exceeded, the user may ask for authorisation;
            ' answering No, or not being authorised, aborts the save.
            If IsNumeric(txt_Entidade.Text) AndAlso Trim(lbl_Operacao.Text) = "SAÍDA" Then
                If Not Funcoes.Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Entidade.Text, ed_VlTotalNF.Text, "TBL_NOTAS_EMITIDAS", OrigemPagamento.Nota, lbl_Cod.Text) Then
                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' frm_Chamou tells the authorisation screen which form opened it, and its
                        ' result comes back through the shared X_Autorizou_Credito flag checked
                        ' next.
                        frm_Chamou = Me.Name : Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If Not X_Autorizou_Credito Then Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
            End If


            ' Nr_Metodo_Periodo_Contabil picks the date that decides the fiscal period: 0 uses the
            ' emission date, any other value uses the launch date. A True result from
            ' Get_Situacao_Periodo_Contabil_Fiscal ends the save.
            If Nr_Metodo_Periodo_Contabil = 0 Then
                If IsNumeric(ed_Filial.Text) AndAlso Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(ed_Filial.Text), txt_DtEmissao.Text) Then Exit Sub
            Else
                If IsNumeric(ed_Filial.Text) AndAlso Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(ed_Filial.Text), txt_DtLancamento.Text) Then Exit Sub
            End If

            ' Flags a discount larger than the products value, e.g. products 100 and discount 150
            ' is rejected, while discount 100 is allowed.
            If ed_VlProdutos.Text > 0 AndAlso CDbl(txt_VlDesconto.Text) > CDbl(ed_VlProdutos.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.")

            ' With X_Data_Hora_Saida_NF set, a blank or invalid exit date or time is filled from
            ' the server clock, so it is stored instead of being left null.
            If X_Data_Hora_Saida_NF Then
                If Not IsDate(txt_DtSaida.Text) Then txt_DtSaida.Text = Funcoes.Busca_DataHora_Servidor(1)
                If Not IsDate(txt_Hora_Saida.Text) Then txt_Hora_Saida.Text = Funcoes.Busca_DataHora_Servidor(3)
            End If

            ' NF-e type 3 needs a series with X_CONTINGENCIA_SCAN set in
            ' TBL_EMPRESAS_FILIAIS_SERIE_NOTAS; any other series is flagged on the series field.
            If IsNumeric(txt_Tipo_NFe.Text) And IsNumeric(txt_SerieNF.Text) Then
                If CDbl(txt_Tipo_NFe.Text) = 3 Then
                    Dim Serie_Contingencia As Boolean
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Série Contingência SCAN."
                    Application.DoEvents()

                    Serie_Contingencia = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTINGENCIA_SCAN", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE = " & txt_SerieNF.Text)
                    If Not Serie_Contingencia Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF não pode ser Utilizada para Contingêcia SCAN.")
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento [Devolução]."
            Application.DoEvents()

            ' Holds CD_TIPO_DEVOLUCAO of the document type, forced to 0 when absent or
            ' non-numeric. Later, 1/2 and 5/6 choose which import column gets the linked note, and
            ' 3/4 trigger the entry-note links after saving.
            Dim DevolucaoTipoDocumento = ""

            If IsNumeric(txt_TipoDoc.Text) Then DevolucaoTipoDocumento = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TIPO_DEVOLUCAO", "TBL_TIPO_DOCUMENTOS", "(CD_TIPODOCUMENTO = " & txt_TipoDoc.Text & ")")
            If Not IsNumeric(DevolucaoTipoDocumento) Then DevolucaoTipoDocumento = 0

            ' For non-return document types, company type 5 must also name a transporter and a
            ' vehicle.
            If CDbl(DevolucaoTipoDocumento) <= 0 Then
                If Cod_Tipo_Empresa = 5 Then
                    If Not IsNumeric(txt_Transportador.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Código do Transportador é Obrigatório.")
                    If Not IsNumeric(txt_Veiculo.Text) Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Código do Veículo é Obrigatório.")
                End If
            End If

            Verifica_Ordem_Compra()
            ' ClienteAtivo is read right after Verifica_Ordem_Compra; False flags the entity field
            ' like any other validation error.
            If ClienteAtivo = False Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Cliente Inativo.")

            ' Single stop point for every flagged field: warns, moves focus to the first error and
            ' exits before anything is written.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento é Transferência."
            Application.DoEvents()

            ' Transfer document types compare only the first ten characters of the entity and
            ' branch CPF/CNPJ; characters after the tenth may differ, so two branches whose
            ' numbers share that prefix pass.
            If Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_TRANSFERENCIA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & txt_TipoDoc.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ Entidade."
                Application.DoEvents()
                Dim CNPJ_Entidade As String
                CNPJ_Entidade = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_ENTIDADES", "CD_ENTIDADE = " & txt_Entidade.Text)

                frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ Filial."
                Application.DoEvents()
                Dim CNPJ_Filial As String
                CNPJ_Filial = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa)

                If Not Mid(CNPJ_Entidade, 1, 10) = Mid(CNPJ_Filial, 1, 10) Then
                    MsgBox("TRANSFERÊNCIA SÓ PODE SER FEITA ENTRE FILIAIS DO MESMO GRUPO!", 48, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Company type 3 runs ArmazenagemSiproquim only for an existing note that already has
            ' items.
            If Cod_Tipo_Empresa = 3 Then
                If lbl_Cod.Text <> "" Then
                    If _outrasNotasRepositorio.QuantidadeItens(lbl_Cod.Text) > 0 Then
                        ArmazenagemSiproquim()
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento [Simples Remessa]."
            Application.DoEvents()

            ' Read before saving; converted with CBool when it decides whether the billing note is
            ' linked.
            Dim SimplesRemessa As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SIMPLES_REMESSA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & txt_TipoDoc.Text)

            '---------------------------------------------------------------------------------------------------------
            'VALIDA SE PODE ALTERAR ULTIMA CLASSIFICAO 
            Funcoes.ValidaAlteraçãoClassificacaoCabecalho(txt_Entidade.Text, txtUltimaClassificacao.Text)
            ' Finalidade 5 and 6 skip the additional unit-value step; it is called with True
            ' before saving and with False after, for the same finalidades only.
            If CDbl(txt_Finalidade_NFe.Text) <> 5 AndAlso CDbl(txt_Finalidade_NFe.Text) <> 6 Then Call Atualiza_Valor_Unitario_Adicional(True)

            ' Public-entity operations 2 or 3 with no referenced documents yet (a new note, or a
            ' count below 1) only warn; the save still continues.
            If tipoEnteGovernamental > 0 AndAlso String.IsNullOrWhiteSpace(txtTipoOperacao.Text) = False AndAlso (CDbl(txtTipoOperacao.Text) = 2 Or CDbl(txtTipoOperacao.Text) = 3) AndAlso (Not IsNumeric(lbl_Cod.Text) OrElse Funcoes.Busca_Count("TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA", $"CD_NOTA = {lbl_Cod.Text} ") < 1) Then
                MsgBox(" Para os lançamentos com o(s) Tipos de Op. Ente Público = 2 e 3 deverá referenciar o(s) documento(s) fiscal(is) anterior(ers) para transmitir esta nota fiscal." & vbCrLf & "Detalhamento > Referenciar DF-e Ente Governamental", vbExclamation, My.Application.Info.Title)
            End If

            'GRAVAR
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' Procedures.Loading_Inicia is called before the recordset is opened, after all the
            ' checks have finished.
            Call Procedures.Loading_Inicia(False)

            ' TbNotaEmitida is shared with the rest of the form, so it is closed here and reopened
            ' on the row being saved.
            With TbNotaEmitida
                Dim Sql As String = ""
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' Existing note: the row is opened by its code, and X_IMPRIMIU_ROMANEIO is reset
                ' to 0 and GravarMD5 called before the fields are changed. New note: CD_NOTA = 0
                ' is used as an empty query for AddNew.
                If IsNumeric(lbl_Cod.Text) Then
                    Sql = $"SELECT * FROM DBO.TBL_NOTAS_EMITIDAS WHERE (CD_NOTA = {lbl_Cod.Text})"
                    ConexaoBd.CnBanco.Execute($"UPDATE TBL_NOTAS_EMITIDAS SET X_IMPRIMIU_ROMANEIO = 0 WHERE CD_NOTA = {lbl_Cod.Text}")
                    Call Procedures.GravarMD5($"CD_NOTA = {lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS")
                Else
                    Sql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS WHERE (CD_NOTA = 0)"
                End If
                ' Pessimistic locking holds the row from the first field change until Update or
                ' CancelUpdate, which is why the Catch cancels a pending edit.
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Sql = String.Empty

                ' Creator user and data origin are set only when inserting; CD_USUARIOAT below is
                ' overwritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_STATUS").Value = CInt(_statusLancamento)
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("CD_TIPODOCUMENTO").Value = txt_TipoDoc.Text
                .Fields("CD_SERIE_NF").Value = txt_SerieNF.Text

                ' CD_SINTEGRA is assigned only when numeric; otherwise the stored value is left as
                ' it was.
                If IsNumeric(txtSintegra.Text) Then
                    .Fields("CD_SINTEGRA").Value = txtSintegra.Text
                End If

                ' Optional foreign keys store DBNull rather than 0 when the box is empty or
                ' non-numeric.
                If IsNumeric(txt_Transportador.Text) Then
                    .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                Else
                    .Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Transportador_Redespacho.Text) Then
                    .Fields("CD_TRANSPORTADOR_REDESPACHO").Value = txt_Transportador_Redespacho.Text
                Else
                    .Fields("CD_TRANSPORTADOR_REDESPACHO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Veiculo.Text) Then
                    .Fields("CD_VEICULO").Value = txt_Veiculo.Text
                Else
                    .Fields("CD_VEICULO").Value = DBNull.Value
                End If

                If IsNumeric(txt_tomador_Frete.Text) Then
                    .Fields("CD_TOMADOR_FRETE").Value = txt_tomador_Frete.Text
                Else
                    .Fields("CD_TOMADOR_FRETE").Value = DBNull.Value
                End If

                If Trim(txt_NrOrdemCompra.Text) <> "" Then
                    .Fields("NR_ORDEM_COMPRA").Value = txt_NrOrdemCompra.Text
                Else
                    .Fields("NR_ORDEM_COMPRA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Unidade_Produtiva.Text) Then
                    .Fields("CD_UNIDADE_PRODUTIVA").Value = txt_Unidade_Produtiva.Text
                Else
                    .Fields("CD_UNIDADE_PRODUTIVA").Value = DBNull.Value
                End If
                '--------------------------------------------------------------------------------------------------
                If IsNumeric(txtUltimaClassificacao.Text) Then
                    .Fields("CD_ULTIMA_CLASSIFICACAO").Value = txtUltimaClassificacao.Text
                Else
                    .Fields("CD_ULTIMA_CLASSIFICACAO").Value = DBNull.Value
                End If
                '--------------------------------------------------------------------------------------------------
                If IsNumeric(txtTipoOperacao.Text) Then
                    .Fields("NR_TIPO_OPERACAO_PUBLICO").Value = txtTipoOperacao.Text
                Else
                    .Fields("NR_TIPO_OPERACAO_PUBLICO").Value = DBNull.Value
                End If
                '--------------------------------------------------------------------------------------------------
                If CBool(SimplesRemessa) Then If IsNumeric(ed_Lancamento_Faturamento.Text) Then .Fields("CD_NOTA_FATURAMENTO_IMPORTADA").Value = ed_Lancamento_Faturamento.Text Else .Fields("CD_NOTA_FATURAMENTO_IMPORTADA").Value = DBNull.Value

                ' Future delivery: NrTipoEntrega 1 writes the billing-note link and 2 writes the
                ' imported-note link. A non-numeric number leaves the column untouched.
                If X_Entrega_Futura Then
                    If NrTipoEntrega > 0 Then
                        If NrTipoEntrega = 1 Then
                            If IsNumeric(ed_Lancamento_Faturamento.Text) Then .Fields("CD_NOTA_FATURAMENTO_IMPORTADA").Value = ed_Lancamento_Faturamento.Text
                        End If
                        If NrTipoEntrega = 2 Then
                            If IsNumeric(ed_Lancamento_Faturamento.Text) Then .Fields("CD_NOTA_IMPORTADA").Value = ed_Lancamento_Faturamento.Text
                        End If
                    End If
                End If

                ' Runs after the future-delivery block, so for return types it decides the link.
                ' Types 1/2 always write the billing-note column, using null when empty. Types 5/6
                ' write the billing-note column when the origin is NFV and CD_NOTA_IMPORTADA
                ' otherwise. An empty origin writes neither.
                Select Case DevolucaoTipoDocumento
                    Case 1, 2
                        If IsNumeric(ed_Lancamento_Faturamento.Text) Then
                            .Fields("CD_NOTA_FATURAMENTO_IMPORTADA").Value = ed_Lancamento_Faturamento.Text
                        Else
                            .Fields("CD_NOTA_FATURAMENTO_IMPORTADA").Value = DBNull.Value
                        End If

                    Case 5, 6
                        If Trim(Ds_Origem_Nota_Devolucao) <> "" Then
                            If Ds_Origem_Nota_Devolucao = "NFV" Then 'Lançamento de Saída Venda
                                If IsNumeric(ed_Lancamento_Faturamento.Text) Then .Fields("CD_NOTA_FATURAMENTO_IMPORTADA").Value = ed_Lancamento_Faturamento.Text Else .Fields("CD_NOTA_FATURAMENTO_IMPORTADA").Value = DBNull.Value
                            Else
                                If IsNumeric(ed_Lancamento_Faturamento.Text) Then .Fields("CD_NOTA_IMPORTADA").Value = ed_Lancamento_Faturamento.Text Else .Fields("CD_NOTA_IMPORTADA").Value = DBNull.Value
                            End If
                        End If
                End Select

                .Fields("CD_FRETE").Value = txt_Frete.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text

                ' Optional dates and texts are stored as null when invalid or blank, never as
                ' empty strings.
                If IsDate(txt_Hora_Saida.Text) Then .Fields("HR_SAIDA").Value = txt_Hora_Saida.Text Else .Fields("HR_SAIDA").Value = DBNull.Value
                If IsDate(txt_DtSaida.Text) Then .Fields("DT_SAIDA").Value = txt_DtSaida.Text Else .Fields("DT_SAIDA").Value = DBNull.Value
                If IsDate(txtDtPrevisaoEntrega.Text) Then .Fields("DT_PREVISAO_ENTREGA").Value = txtDtPrevisaoEntrega.Text Else .Fields("DT_PREVISAO_ENTREGA").Value = DBNull.Value
                If Trim(txt_Especie.Text) <> "" Then .Fields("DS_ESPECIE").Value = txt_Especie.Text Else .Fields("DS_ESPECIE").Value = DBNull.Value
                If Trim(txt_Marca.Text) <> "" Then .Fields("DS_MARCA").Value = txt_Marca.Text Else .Fields("DS_MARCA").Value = DBNull.Value
                If Trim(txt_Local_Embarque.Text) <> "" Then .Fields("DS_LOCAL_EMBARQUE_EXPORTACAO").Value = txt_Local_Embarque.Text Else .Fields("DS_LOCAL_EMBARQUE_EXPORTACAO").Value = DBNull.Value
                If Trim(txt_UF_Embarque.Text) <> "" Then .Fields("DS_UF_EMBARQUE_EXPORTACAO").Value = txt_UF_Embarque.Text Else .Fields("DS_UF_EMBARQUE_EXPORTACAO").Value = DBNull.Value
                If IsNumeric(txt_OBSSped.Text) Then .Fields("CD_MENSAGEM").Value = txt_OBSSped.Text Else .Fields("CD_MENSAGEM").Value = DBNull.Value
                ' Observation text is saved with accents removed; the two characters are passed as
                ' RemoverAcentos arguments.
                .Fields("DS_OBS").Value = UtilitarioTexto.RemoverAcentos(txt_OBS.Text, "-"c, ":"c)
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_QtdeVolumes.Text)
                .Fields("NR_PESO_LIQUIDO").Value = CDbl(txt_NrPeso_Liquido.Text)
                .Fields("NR_PESO_BRUTO").Value = CDbl(txt_NrPeso_Bruto.Text)
                ' Label text holds a display prefix, which is stripped so only the document number
                ' is stored.
                If Trim(lblNotaComplementada.Text) <> "" Then .Fields("NR_DOCUMENTO_NOTA_COMPLEMENTAR").Value = lblNotaComplementada.Text.Replace("Número do Documento: ", "") Else .Fields("NR_DOCUMENTO_NOTA_COMPLEMENTAR").Value = DBNull.Value

                ' Document number and NF-e key come from the form only for retroactive entry or
                ' third-party emission; otherwise these columns are not touched here.
                If X_Digitacao_Retroativa Or FormaEmissaoTerceiros Then
                    If IsNumeric(ed_Documento.Text) Then .Fields("NR_DOCUMENTO").Value = ed_Documento.Text Else .Fields("NR_DOCUMENTO").Value = DBNull.Value
                    If IsNumeric(ed_NFE.Text) Then .Fields("NR_CHAVE_NFE").Value = ed_NFE.Text Else .Fields("NR_CHAVE_NFE").Value = DBNull.Value
                End If

                If Trim(txt_Especie.Text) <> "" Then .Fields("DS_ESPECIE").Value = txt_Especie.Text Else .Fields("DS_ESPECIE").Value = DBNull.Value
                If Trim(txt_Marca.Text) <> "" Then .Fields("DS_MARCA").Value = txt_Marca.Text Else .Fields("DS_MARCA").Value = DBNull.Value
                ' Seals, volume numbering and loading order store null when blank.
                If Trim(txt_Lacres.Text) <> "" Then .Fields("DS_LACRES").Value = txt_Lacres.Text Else .Fields("DS_LACRES").Value = DBNull.Value
                If Trim(txt_NrVolumes.Text) <> "" Then .Fields("DS_NUMERACAO_VOLUMES").Value = txt_NrVolumes.Text Else .Fields("DS_NUMERACAO_VOLUMES").Value = DBNull.Value
                If Trim(txt_NrOrdemCarregamento.Text) <> "" Then .Fields("NR_ORDEM_CARREGAMENTO").Value = txt_NrOrdemCarregamento.Text Else .Fields("NR_ORDEM_CARREGAMENTO").Value = DBNull.Value
                .Fields("NR_FINALIDADE_NFE").Value = txt_Finalidade_NFe.Text
                .Fields("NR_TIPO_FINALIDADE_NFE").Value = cmbTipoNotaFinalidade.SelectedIndex
                .Fields("NR_TIPO_NFE").Value = txt_Tipo_NFe.Text
                ' Only the first character of each combo text is stored as the code, so an empty
                ' text throws here and is handled in the Catch.
                .Fields("NR_IND_PRES").Value = cmb_Nr_Ind_Pres.Text.Substring(0, 1)
                .Fields("NR_DESTINO_OPERACAO").Value = cmb_Nr_Destino_Operacao.Text.Substring(0, 1)
                ' Indices 0 to 3 are stored as they are, but index 4 is stored as 5, so no row
                ' ever gets the value 4 from this combo.
                .Fields("NR_FINALIDADE_CONSUMO").Value = If(cmbFinalidadeConsumo.SelectedIndex = 4, cmbFinalidadeConsumo.SelectedIndex + 1, cmbFinalidadeConsumo.SelectedIndex)

                ' Freight, insurance, other, discount and the additional value are written only
                ' when X_Alterou_Valores is set; otherwise the stored values are kept.
                If X_Alterou_Valores Then
                    .Fields("VL_FRETEAP").Value = CDbl(txt_VlFrete_Conhecimento.Text)
                    .Fields("VL_FRETE").Value = CDbl(txt_VlFrete_NF.Text)
                    .Fields("VL_SEGURO").Value = CDbl(txt_VlSeguro.Text)
                    .Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                    .Fields("VL_FRETE_FOB").Value = CDbl(txt_VlFrete_FOB.Text)
                    .Fields("VL_TOTAL_ADICIONAL_RATEAR").Value = CDbl(txt_VlAdicionalUnitario.Text)
                End If

                If IsNumeric(txt_TabelaContabil.Text) Then .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text Else .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                If IsNumeric(txtNotaComplementada.Text) Then .Fields("CD_NOTA_COMPLEMENTAR").Value = txtNotaComplementada.Text Else .Fields("CD_NOTA_COMPLEMENTAR").Value = DBNull.Value
                If IsNumeric(txtObra.Text) Then .Fields("CD_OBRA").Value = txtObra.Text Else .Fields("CD_OBRA").Value = DBNull.Value
                ' The Boolean is stored as 0 or 1.
                .Fields("X_ENTREGA_FUTURA").Value = Convert.ToInt32(X_Entrega_Futura)

                frm_Principal.st_Status.Text = "Aguarde.. Pesquisando se Filial Possui Inscrição ST."
                Application.DoEvents()
                ' NR_IE_ST is looked up for entity, company and branch at every save, not taken
                ' from the form.
                .Fields("NR_IE_ST").Value = Funcoes.Get_IE_ST_Entidade(txt_Entidade.Text, Codigo_Empresa, ed_Filial.Text, Me)

                If X_Estoque_Futuro Then .Fields("X_ESTOQUE_FUTURO").Value = 1 Else .Fields("X_ESTOQUE_FUTURO").Value = 0

                '' Grava Endereço de Entrega
                If IsNumeric(Me.txtEnderecoEntrega.Text) Then .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value = Me.txtEnderecoEntrega.Text
                ' Update timestamp comes from the server clock, so it does not depend on the
                ' workstation's time.
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                ' Tax totals come from the form's properties; they are written as they stand and
                ' recomputed later by RecalcularImpostos.
                TbNotaEmitida.Fields("VL_ICMS_TOTAL_UF_DEST").Value = Me.ValorIcmsTotalUfDestino
                TbNotaEmitida.Fields("VL_ICMS_TOTAL_UF_REMET").Value = Me.ValorIcmsTotalUfRemetente

                TbNotaEmitida.Fields("VL_BASE_CBS").Value = Me.ValorBaseCbs
                TbNotaEmitida.Fields("VL_CBS").Value = Me.ValorBbs

                TbNotaEmitida.Fields("VL_BASE_IMPOSTO_SELETIVO").Value = Me.ValorBaseIs
                TbNotaEmitida.Fields("VL_IMPOSTO_SELETIVO").Value = Me.ValorIs

                TbNotaEmitida.Fields("VL_BASE_IBS_ESTADUAL").Value = Me.ValorBaseIbsUf
                TbNotaEmitida.Fields("VL_IBS_ESTADUAL").Value = Me.ValorIbsUf

                TbNotaEmitida.Fields("X_INTERMEDIADOR_MARKETPLACE").Value = Me.cmbIntermediadorMarketplace.SelectedIndex
                If IsNumeric(Me.txtEntidadeIntermediador.Text) Then TbNotaEmitida.Fields("CD_ENTIDADE_INTERMEDIADOR").Value = Me.txtEntidadeIntermediador.Text Else TbNotaEmitida.Fields("CD_ENTIDADE_INTERMEDIADOR").Value = DBNull.Value
                If IsNumeric(Me.txtIntermediadorPagador.Text) Then TbNotaEmitida.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value = Me.txtIntermediadorPagador.Text Else TbNotaEmitida.Fields("CD_INTERMEDIADOR_PAGAMENTO").Value = DBNull.Value
                TbNotaEmitida.Fields("NR_MOTIVOSUBSTITUICAO_NFCOM").Value = Me.cmbMotivoSubstituicao.SelectedIndex

                ' NFCom purpose is saved only while its panel is visible; index 0 maps to 0, 1 to
                ' 3 and 2 to 4, and any other index leaves the column unchanged.
                If Me.pnlFinalidadeNFCom.Visible Then
                    Select Case Me.cmbFinalidadeNFCom.SelectedIndex
                        Case 0 : TbNotaEmitida.Fields("NR_FINALIDADE_NFCOM").Value = 0
                        Case 1 : TbNotaEmitida.Fields("NR_FINALIDADE_NFCOM").Value = 3
                        Case 2 : TbNotaEmitida.Fields("NR_FINALIDADE_NFCOM").Value = 4
                    End Select
                End If
                TbNotaEmitida.Fields("X_DISPENSADO_LICITACAO").Value = Me.cmbDispensadoLicicacao.SelectedIndex
                ' Update commits the row and releases the lock; reading CD_NOTA afterwards returns
                ' the generated key for a new note.
                TbNotaEmitida.Update()
                Codigo = TbNotaEmitida.Fields("CD_NOTA").Value
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Application.DoEvents()

            ' Return types 3 and 4 write one link row per referenced entry note to the new code,
            ' and only when a code was obtained.
            If DevolucaoTipoDocumento = 3 OrElse DevolucaoTipoDocumento = 4 Then
                If listaNotasEntradaReferenciadas.Count > 0 Then
                    If Codigo <> 0 Then
                        For Each id In listaNotasEntradaReferenciadas
                            ConexaoBd.CnBanco.Execute($"INSERT INTO TBL_VINCULO_DEVOLUCAO_ENTRADAS_REFERENCIADAS (CD_NOTA_ENTRADA, CD_NOTA_SAIDA) VALUES ({id}, {Codigo})")
                        Next
                    End If
                End If
            End If
            ' A new note gets its generated code shown on both controls; Codigo_Pesquisado is set
            ' in both branches because Localizar reloads by it.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Codigo
                txt_Codigo.Text = lbl_Cod.Text
                Codigo_Pesquisado = lbl_Cod.Text
            Else
                Codigo_Pesquisado = lbl_Cod.Text
            End If

            ' After saving, the additional-value step runs with False, and the note's items have
            ' their CBS/IBS adjustments zeroed and their competence date cleared.
            If CDbl(txt_Finalidade_NFe.Text) <> 5 AndAlso CDbl(txt_Finalidade_NFe.Text) <> 6 Then
                Call Atualiza_Valor_Unitario_Adicional(False)
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_AJUSTE_CBS = 0, VL_AJUSTE_IBS = 0, DT_COMPETENCIA_APURACAO = NULL WHERE CD_NOTA = " & txt_Codigo.Text)
            End If

            ' Reloads the form from the saved row so the steps below read database values rather
            ' than typed text.
            Call Localizar()

            If Not txt_Entidade.Text = "" Then Me._funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(Me.txtEnderecoEntrega, Me.lblEnderecoEntrega, Me.btnEnderecoEntrega, Me.pnlEnderecoEntrega, txt_Entidade.Text)
            ' Instalments and header tax totals are built only when the note has a code.
            If Not String.IsNullOrEmpty(txt_Codigo.Text) Then
                GerarParcelasValidandoContasAPagarContasAReceberNoTipoDocumento()
                Me._reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_EMITIDAS", txt_Codigo.Text, txt_Entidade.Text)
            End If

            ' Tax rule check (type 2) and RecalcularImpostos change stored values, so Localizar
            ' runs again afterwards to show them.
            Call Funcoes.Verifica_Regra_Impostos(Me, lbl_Cod.Text, 2)

            Me._outrasNotasServico.RecalcularImpostos(lbl_Cod.Text)

            ' CLng throws if the label holds no number; that case goes to the Catch.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
            AtualizarValorFcpItens()
            ' Reset to Nothing once the save has finished.
            Nr_Item_Endereco_Entrega_Outras_NF = Nothing

            ' Company type 3 validates the transporter only when one is filled in, and treats the
            ' note as outgoing.
            If Cod_Tipo_Empresa = 3 Then If txt_Transportador.Text <> "" Then Call Funcoes.ValidarTransportador(lbl_Cod.Text, txt_Entidade.Text, Me.Name, TipoNota.Saida)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 is adStateOpen. Only an edit still pending is cancelled, so a failure after
            ' Update leaves the saved row in place. The error then goes to the quick-return
            ' handler and the general handler, together with this method's name.
            If TbNotaEmitida.State = 1 AndAlso Not TbNotaEmitida.BOF AndAlso Not TbNotaEmitida.EOF Then TbNotaEmitida.CancelUpdate()
            TrataErroDevolucaoRapida(Ex)
            Call Procedures.Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Ex)
        End Try
    End Sub
End Class
