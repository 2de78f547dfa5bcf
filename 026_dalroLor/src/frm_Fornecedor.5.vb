' Saves the supplier form to the entities table and then keeps the related financial and
' accounting records in step with it. Gravar validates the form through the shared error provider
' and writes every control into the form-level ADO recordset TbClientes, either as a new row or as
' an update to the current row. After the save it reads back the new code, syncs the
' advance-payment current account, reloads the form through Localizar and creates or reuses the
' supplier's ledger accounts. Whether a record is new is decided at each step by whether lbl_Cod
' holds a number, so that label must only be filled after a successful insert.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.DBO
Partial Public Class frm_Fornecedor
    Inherits Form

    ''' <summary>
    ''' Runs the whole save in one pass: validation, writing the entity row, post-save code lookup,
    ''' the advance account and the ledger accounts. Any exception in these steps goes to the Catch
    ''' block, which cancels pending edits on TbClientes and reports the error. An early exit
    ''' because of invalid fields or a duplicate CPF/CNPJ leaves the status bar on its last message
    ''' instead of "Pronto.".
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim Sql As String = ""
            ' A disabled save button acts as a guard, so calls from shortcuts or other handlers do
            ' nothing while saving is not allowed.
            If Not btn_Salvar.Enabled Then Exit Sub
            'FORÇA A GRAVAÇÃO DA OBSERVAÇÃO
            Call System.Windows.Forms.SendKeys.Send("{TAB}")
            'VALIDA CAMPOS OBRIGATORIOS'
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Lets the status text repaint and processes queued messages, including the TAB sent
            ' above, before the text boxes are read.
            Application.DoEvents()
            ' The required-field checks do not stop at the first failure: each empty or invalid
            ' box is passed to Provider_Erro, and the decision to save is made later by
            ' Verifica_ErrorProvider.
            If Trim(txt_Entidade.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Razão Social do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Fantasia.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_NrCNPJ.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ/CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_CEP.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' City and address number are tested with IsNumeric rather than for blank text, so an
            ' entry like "12A" is treated as missing.
            If Not IsNumeric(txt_Cidade.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Endereco.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "Descrição do Endereço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Bairro.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "Descrição do Bairro é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Numero.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "Número do Endereço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' The expense ledger account is required when its box is enabled or when the
            ' expense-supplier combo is on index 1. The other checks run whichever of these holds.
            If (txt_ContaCtb_Depesas.Enabled Or cmb_Fornecedor_Despesas.SelectedIndex = 1) AndAlso Not IsNumeric(txt_ContaCtb_Depesas.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCtb_Depesas, "Código da Conta Contábil de Despesa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' For a foreign entity the CNPJ box gets a zero-filled mask, and Provider_Erro is then
            ' called for that box with an empty message. This runs after the emptiness check
            ' above.
            If X_ESTRANGEIRA Then
                txt_NrCNPJ.Text = "00.000.000/0000-00"
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
            End If


            ' The validating handlers are called directly because no focus change happens here to
            ' raise them. One CancelEventArgs is shared by both calls.
            Dim erros = New CancelEventArgs()
            Call txt_IE_Validating(Me, erros)
            ' The rural producer IE is checked only while its box is enabled.
            If txt_IEProdutor_Rural.Enabled Then Call txt_IEProdutor_Rural_Validating(Me, erros)

            ' The duplicate CPF/CNPJ lookup applies only to new records. An existing supplier
            ' keeps its document without being checked again, and a duplicate ends the save before
            ' anything is written.
            If Not IsNumeric(lbl_Cod.Text) Then
                'Verifica se já existe cliente cadastrado com mesmo numero de CNPJ/CPF'
                If Verifica_CNPJ_CPF_Duplicado() Then Exit Sub
            End If

            ' Any error still on the provider stops the save. Focus moves to the first control
            ' that has an error, so the user can correct it.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()
                ' Starts the loading indicator before database work begins.
                Call Loading_Inicia(False)
                With TbClientes
                    ' ADO State 0 means the recordset is closed. The filter on code 0 gives a
                    ' recordset used only as a target for AddNew. Open with 2, 2 asks for a
                    ' dynamic cursor with pessimistic locking.
                    If .State = 0 Then
                        Sql = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                        .Open(Sql, , 2, 2)
                        Sql = String.Empty
                    Else
                        ' When the recordset is already open but the form holds a new record, it
                        ' is reopened on the same code-0 query. This keeps the insert from landing
                        ' on a row left over from an earlier search. With a numeric code the
                        ' fields below are written to the row TbClientes is positioned on.
                        If Not IsNumeric(lbl_Cod.Text) Then
                            .Close()
                            Sql = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                            .Open(Sql, , 2, 2)
                            Sql = String.Empty
                        End If
                    End If
                    ' CD_USUARIO records the creating user and is set only on insert. CD_USUARIOAT
                    ' is written on every save.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                    End If
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_FILIAL").Value = Codigo_Filial
                    .Fields("DS_ENTIDADE").Value = txt_IE.Text

                    'INFORMAÇÕES CADASTRAIS'
                    .Fields("NR_CPFCNPJ").Value = txt_NrCNPJ.Text
                    .Fields("DS_ENTIDADE").Value = txt_Entidade.Text
                    .Fields("DS_FANTASIA").Value = txt_Fantasia.Text
                    .Fields("NR_CEP").Value = txt_CEP.Text
                    .Fields("CD_CIDADE").Value = txt_Cidade.Text
                    .Fields("DS_ENDERECO").Value = txt_Endereco.Text
                    .Fields("NR_CAIXAPOSTAL").Value = txt_CxPostal.Text
                    .Fields("DS_LETRA").Value = txt_Letra.Text
                    .Fields("DS_BAIRRO").Value = txt_Bairro.Text
                    .Fields("NR_INSCMUNICIPAL").Value = txt_InscMunicipal.Text
                    .Fields("NR_RG").Value = txt_RG.Text

                    'TELEFONES E EMAIL'
                    .Fields("NR_DDD").Value = txt_DDD.Text
                    .Fields("NR_DDD_FAX").Value = txt_DDD_Fax.Text
                    .Fields("NR_DDD_CELULAR").Value = txt_DDD_Celular.Text
                    .Fields("NR_TELEFONE").Value = txt_Telefone.Text
                    .Fields("NR_FAX").Value = txt_Fax.Text
                    .Fields("NR_CELULAR").Value = txt_Celular.Text
                    .Fields("DS_HOME_PAGE").Value = txt_Site.Text
                    .Fields("DS_EMAIL").Value = txt_Email.Text
                    ' Yes/no combos are stored by SelectedIndex, so the order of the combo items
                    ' defines the stored values.
                    .Fields("X_FORNECEDOR_DESPESA").Value = cmb_Fornecedor_Despesas.SelectedIndex

                    .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                    .Fields("DT_ANIVERSARIO").Value = txt_DtAniversario.Text
                    ' INFORMAÇÕES PESSOAIS'
                    .Fields("DS_PAI").Value = txt_Pai.Text
                    .Fields("DS_MAE").Value = txt_Mae.Text
                    .Fields("DS_CONJUGUE").Value = txt_Conjuge.Text
                    .Fields("DS_EMPRESAANT").Value = txt_EmpresaTrabalho.Text
                    .Fields("DS_ESCOLARIDADE").Value = txt_Escolaridade.Text
                    .Fields("DS_NATURALIDADE").Value = txt_Naturalidade.Text
                    .Fields("DS_PROFISSAO").Value = txt_Profissao.Text
                    .Fields("NR_CRC_CONTADOR").Value = txt_CRC_Contador.Text
                    .Fields("X_PRODUTOR_RURAL").Value = cmb_Produtor.SelectedIndex
                    .Fields("X_DESCONTAR_RETENCAO_FORNECEDOR_TOTAL_NF").Value = cmbDescontaRetencao.SelectedIndex

                    ' TRIBUTAÇÂO / CONTABILIDADE'
                    .Fields("X_UTILIZA_GRADE_TRIBUTARIA").Value = cmb_Grade_Tributaria.SelectedIndex
                    ' OUTRAS INFORMAÇÕES'
                    .Fields("X_FORNECEDOR").Value = 1
                    ' The update timestamp comes from the server clock through
                    ' Busca_DataHora_Servidor, not from the local machine.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Fields("X_ENVIAR_DANFE_PDF").Value = cmb_Enviar_Danfe_PDF.SelectedIndex
                    .Fields("X_ENVIAR_BOLETO_PDF").Value = cmb_Enviar_Boleto_PDF.SelectedIndex
                    .Fields("X_EXIBIR_MOVIMENTACAO_ORDEM_COMPRA").Value = cmb_ExibirMovimentacao.SelectedIndex
                    ' CDbl is applied without a numeric test, so a blank or non-numeric Funrural
                    ' quota raises an exception that ends in the Catch block and cancels the
                    ' pending edit.
                    .Fields("PR_COTA_CAPITAL_FUNRURAL").Value = CDbl(txt_PrCota_Capital_Funrural.Text)
                    .Fields("X_BLOQUEAR_NF_VENDA").Value = cmbBloquearNFVenda.SelectedIndex
                    .Fields("CD_TIPO_DESCONTO_FUNRURAL").Value = cmbTipoDescontoFunrural.SelectedIndex
                    ' The RAT percentage is written only when numeric. Otherwise the field is left
                    ' untouched, so on an edit it keeps its previous value.
                    If IsNumeric(txtPercentualRATFunrural.Text) Then .Fields("PR_RAT_FUNRURAL").Value = CDbl(txtPercentualRATFunrural.Text)
                    ' The optional code fields below follow one pattern: a numeric text is written
                    ' as is and anything else, blank included, is stored as NULL.
                    If IsNumeric(txt_Numero.Text) Then
                        .Fields("NR_NUMERO").Value = txt_Numero.Text
                    Else
                        .Fields("NR_NUMERO").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Tipo.Text) Then
                        .Fields("CD_TIPO").Value = txt_Tipo.Text
                    Else
                        .Fields("CD_TIPO").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Classificacao.Text) Then
                        .Fields("CD_CLASSIFICACAO_FORNECEDOR").Value = txt_Classificacao.Text
                    Else
                        .Fields("CD_CLASSIFICACAO_FORNECEDOR").Value = DBNull.Value
                    End If

                    ' The sequence number defaults to 0 instead of NULL when not numeric.
                    If IsNumeric(txt_NrSequencial.Text) Then
                        .Fields("NR_SEQUENCIAL").Value = txt_NrSequencial.Text
                    Else
                        .Fields("NR_SEQUENCIAL").Value = 0
                    End If

                    If IsNumeric(txt_Regiao.Text) Then
                        .Fields("CD_REGIAO").Value = txt_Regiao.Text
                    Else
                        .Fields("CD_REGIAO").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Origem.Text) Then
                        .Fields("CD_ORIGEM").Value = txt_Origem.Text
                    Else
                        .Fields("CD_ORIGEM").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Atividade.Text) Then
                        .Fields("CD_ATIVIDADE_FEDERAL").Value = txt_Atividade.Text
                    Else
                        .Fields("CD_ATIVIDADE_FEDERAL").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_ContaCtb_Depesas.Text) Then
                        .Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value = txt_ContaCtb_Depesas.Text
                    Else
                        .Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value = DBNull.Value
                    End If

                    If IsNumeric(txtContaContabilJuros.Text) Then
                        .Fields("CD_CONTA_CONTABIL_FORNECEDOR_JUROS").Value = txtContaContabilJuros.Text
                    Else
                        .Fields("CD_CONTA_CONTABIL_FORNECEDOR_JUROS").Value = DBNull.Value
                    End If

                    If IsNumeric(txtContaContabilMulta.Text) Then
                        .Fields("CD_CONTA_CONTABIL_FORNECEDOR_MULTA").Value = txtContaContabilMulta.Text
                    Else
                        .Fields("CD_CONTA_CONTABIL_FORNECEDOR_MULTA").Value = DBNull.Value
                    End If

                    If IsNumeric(txtContaContabilDesconto.Text) Then
                        .Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESCONTO").Value = txtContaContabilDesconto.Text
                    Else
                        .Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESCONTO").Value = DBNull.Value
                    End If

                    If IsNumeric(txtContaContabilVariacao.Text) Then
                        TbClientes.Fields("CD_CONTA_CONTABIL_FORNECEDOR_VARIACAO").Value = txtContaContabilVariacao.Text
                    Else
                        .Fields("CD_CONTA_CONTABIL_FORNECEDOR_VARIACAO").Value = DBNull.Value
                    End If

                    If IsNumeric(txtContaGerencialCompras.Text) Then
                        .Fields("CD_CONTA_GERENCIAL_COMPRAS").Value = txtContaGerencialCompras.Text
                    Else
                        .Fields("CD_CONTA_GERENCIAL_COMPRAS").Value = DBNull.Value
                    End If

                    If IsNumeric(txtContabilCentroCustoCompra.Text) Then
                        .Fields("CD_CENTRO_CUSTO").Value = txtContabilCentroCustoCompra.Text
                    Else
                        .Fields("CD_CENTRO_CUSTO").Value = DBNull.Value
                    End If

                    If IsNumeric(txtContabilHistoricoJuros.Text) Then
                        .Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_JUROS").Value = txtContabilHistoricoJuros.Text
                    Else
                        .Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_JUROS").Value = DBNull.Value
                    End If

                    If IsNumeric(txtContabilHistoricoMulta.Text) Then
                        .Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_MULTA").Value = txtContabilHistoricoMulta.Text
                    Else
                        .Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_MULTA").Value = DBNull.Value
                    End If

                    If IsNumeric(txtContabilHistoricoDesconto.Text) Then
                        .Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_DESCONTO").Value = txtContabilHistoricoDesconto.Text
                    Else
                        .Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_DESCONTO").Value = DBNull.Value
                    End If

                    If IsNumeric(txtHistoricoVariacao.Text) Then
                        TbClientes.Fields("CD_CONTABIL_HISTORICO_VARIACAO").Value = txtHistoricoVariacao.Text
                    Else
                        .Fields("CD_CONTABIL_HISTORICO_VARIACAO").Value = DBNull.Value
                    End If

                    ' The best-day field also falls back to 0 rather than NULL.
                    If IsNumeric(txt_NrMelhor_Dia.Text) Then
                        .Fields("NR_MELHOR_DIA").Value = txt_NrMelhor_Dia.Text
                    Else
                        .Fields("NR_MELHOR_DIA").Value = 0
                    End If

                    If IsNumeric(txt_Vendedor.Text) Then
                        .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                    Else
                        .Fields("CD_VENDEDOR").Value = DBNull.Value
                    End If
                    If IsNumeric(txt_Transportador.Text) Then
                        .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                    Else
                        .Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                    End If
                    If IsNumeric(txt_Carteira.Text) Then
                        .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                    Else
                        .Fields("CD_CARTEIRA").Value = DBNull.Value
                    End If
                    If IsNumeric(txt_Forma_Pagamento.Text) Then
                        .Fields("CD_FORMA_PAGAMENTO").Value = txt_Forma_Pagamento.Text
                    Else
                        .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                    End If
                    If IsNumeric(txt_Frete.Text) Then
                        .Fields("CD_FRETE").Value = txt_Frete.Text
                    Else
                        .Fields("CD_FRETE").Value = DBNull.Value
                    End If
                    If IsNumeric(txt_Grupo.Text) Then
                        .Fields("CD_GRUPO").Value = txt_Grupo.Text
                    Else
                        .Fields("CD_GRUPO").Value = DBNull.Value
                    End If
                    If IsNumeric(txt_Operadora_Celular.Text) Then
                        .Fields("CD_OPERADORA").Value = txt_Operadora_Celular.Text
                    Else
                        .Fields("CD_OPERADORA").Value = DBNull.Value
                    End If
                    ' A blank state registration is stored as the literal "ISENTO" rather than
                    ' NULL.
                    If Trim(txt_IE.Text) = "" Then
                        .Fields("NR_IE").Value = "ISENTO"
                    Else
                        .Fields("NR_IE").Value = txt_IE.Text
                    End If
                    ' A foreign entity that already has a code but no international registry gets
                    ' one built from the code padded to 11 digits, e.g. code "123" becomes
                    ' "00000000123". New records get this after the insert instead, once their
                    ' code is known.
                    If Not String.IsNullOrWhiteSpace(Trim(txt_Codigo.Text)) AndAlso X_ESTRANGEIRA AndAlso String.IsNullOrWhiteSpace(Trim(txt_NrRegistro_Internacional.Text)) Then txt_NrRegistro_Internacional.Text = txt_Codigo.Text.PadLeft(11, "0"c)
                    If Not String.IsNullOrWhiteSpace(Trim(txt_NrRegistro_Internacional.Text)) Then
                        .Fields("NR_REGISTRO_INTERNACIONAL").Value = txt_NrRegistro_Internacional.Text
                    Else
                        .Fields("NR_REGISTRO_INTERNACIONAL").Value = DBNull.Value
                    End If

                    ' The free-text fields below store NULL for blank or whitespace-only input
                    ' instead of an empty string.
                    If Trim(txt_Complemento.Text) <> "" Then
                        .Fields("DS_COMPLEMENTO").Value = txt_Complemento.Text
                    Else
                        .Fields("DS_COMPLEMENTO").Value = DBNull.Value
                    End If

                    If Trim(txt_IE_Subs_Tributario.Text) <> "" Then
                        .Fields("NR_IE_SUBSTITUTO").Value = txt_IE_Subs_Tributario.Text
                    Else
                        .Fields("NR_IE_SUBSTITUTO").Value = DBNull.Value
                    End If

                    If Trim(txt_IEProdutor_Rural.Text) <> "" Then
                        .Fields("NR_IE_PRODUTOR_RURAL").Value = txt_IEProdutor_Rural.Text
                    Else
                        .Fields("NR_IE_PRODUTOR_RURAL").Value = DBNull.Value
                    End If

                    If Trim(txt_OBS.Text) <> "" Then
                        .Fields("DS_OBS").Value = txt_OBS.Text
                    Else
                        .Fields("DS_OBS").Value = DBNull.Value
                    End If
                    If Trim(txt_Comentarios.Text) <> "" Then
                        .Fields("DS_COMENTARIO").Value = txt_Comentarios.Text
                    Else
                        .Fields("DS_COMENTARIO").Value = DBNull.Value
                    End If
                    If Trim(txt_Contato.Text) <> "" Then
                        .Fields("DS_CONTATO").Value = txt_Contato.Text
                    Else
                        .Fields("DS_CONTATO").Value = DBNull.Value
                    End If
                    If Trim(txt_Filiais.Text) <> "" Then
                        .Fields("DS_FILIAL_ENTIDADE").Value = txt_Filiais.Text
                    Else
                        .Fields("DS_FILIAL_ENTIDADE").Value = DBNull.Value
                    End If

                    'NOVO ENDEREÇO
                    If Trim(txtTipoLogradouro.Text) <> "" Then
                        TbClientes.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value = txtTipoLogradouro.Text
                    Else
                        TbClientes.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value = DBNull.Value
                    End If

                    If Trim(lblTipoLogradouro.Text) <> "" Then
                        TbClientes.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value = lblTipoLogradouro.Text
                    Else
                        TbClientes.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value = DBNull.Value
                    End If

                    ' Commits the inserted or edited row. Everything after this point relies on
                    ' TbClientes still being open and positioned on the saved row.
                    .Update()
                End With
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                Dim X_NOVO = False
                ' For a new record the identity generated for TBL_ENTIDADES is read back and
                ' copied to both code controls. This turns the form into edit mode for later
                ' saves.
                If Not IsNumeric(lbl_Cod.Text) Then
                    X_NOVO = True
                    lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES")
                    txt_Codigo.Text = lbl_Cod.Text
                    ' The international registry and code are generated here for new foreign
                    ' entities, because the padded code could not be built before the identity
                    ' existed.
                    If X_ESTRANGEIRA AndAlso String.IsNullOrWhiteSpace(Trim(txt_NrRegistro_Internacional.Text)) Then
                        txt_NrRegistro_Internacional.Text = txt_Codigo.Text.PadLeft(11, "0"c)
                        gerarCodigoInternacional(txt_Codigo.Text, txt_NrRegistro_Internacional.Text)
                    End If
                End If

                Dim TbTemp As New Recordset
                Sql = String.Empty
                ' Publishes the saved code in Variaveis.Codigo_Pesquisado, where other code
                ' outside this method can read it.
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Dim TbTempFinanceira As New Recordset
                Sql = String.Empty
                ' Selects the entity's current accounts, narrowed to the advance ledger account
                ' when that setting is numeric. E.g. code 57 and account 2100 give "WHERE
                ' (CD_ENTIDADE = 57) AND (CD_CONTA_CTB = 2100)". A non-numeric setting leaves only
                ' the entity filter.
                Sql = String.Format("SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_ENTIDADE = {0}) {1}",
                                lbl_Cod.Text, If(IsNumeric(Cod_Conta_CTB_Adto_Fornecedor), String.Format("AND (CD_CONTA_CTB = {0})", Cod_Conta_CTB_Adto_Fornecedor), ""))
                With TbTempFinanceira
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' CursorLocation 3 is a client-side cursor, which gives RecordCount a real
                    ' count for the tests below.
                    .CursorLocation = 3
                    .Open(Sql, , 2, 2)
                    ' With advance accounts enabled and the combo on index 1, an existing account
                    ' is flagged as an advance account. Otherwise a new one is generated. Both
                    ' paths also mark the customer flag when the entity is a customer. Only the
                    ' first row returned is edited.
                    If X_Gera_Conta_Adto Then
                        If cmb_Ativo.SelectedIndex = 1 Then
                            If .RecordCount > 0 Then
                                .Fields("X_CONTA_ADIANTAMENTO").Value = True
                                If TbClientes.Fields("X_CLIENTE").Value = True Then
                                    .Fields("X_CONTA_ADIANTAMENTO_CLIENTE").Value = True
                                End If
                                .Update()
                            Else
                                ' X_CLIENTE is read from TbClientes after its Update, so the
                                ' entity's customer flag decides whether the new advance account
                                ' also serves as a customer account.
                                If TbClientes.Fields("X_CLIENTE").Value = True Then
                                    Call Gerar_Conta_Corrente_Aditantamento(Cod_Conta_CTB_Adto_Fornecedor, lbl_Cod.Text, txt_Entidade.Text, True, True)
                                Else
                                    Call Gerar_Conta_Corrente_Aditantamento(Cod_Conta_CTB_Adto_Fornecedor, lbl_Cod.Text, txt_Entidade.Text, False, True)

                                End If
                            End If
                        Else
                            ' Any other combo index clears both advance flags on an existing
                            ' account. Nothing is created or deleted.
                            If .RecordCount > 0 Then
                                .Fields("X_CONTA_ADIANTAMENTO").Value = False
                                .Fields("X_CONTA_ADIANTAMENTO_CLIENTE").Value = False
                                .Update()
                            End If
                        End If
                    Else
                        ' With the advance-account setting off, only the supplier advance flag is
                        ' cleared. The customer flag is left as it was.
                        If .RecordCount > 0 Then
                            .Fields("X_CONTA_ADIANTAMENTO").Value = False
                            .Update()
                        End If
                    End If
                End With
                ' The financial recordset is closed here, whichever branch ran.
                Fechar_Recordset(TbTempFinanceira)
                Dim ExisteContabil As Boolean = False

                ' Reloads the record into the form before the ledger step, so the checks below
                ' work against the saved state.
                Call Localizar()

                If X_NOVO = False Then
                    ' For an existing supplier, an account already linked to the entity code
                    ' counts as existing. If none is found and duplicate entities are not allowed,
                    ' an account with the same CPF/CNPJ counts too. Single quotes are doubled so
                    ' the document number stays one SQL literal.
                    ExisteContabil = If(RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQueryGerador(Of ContaContabil)(String.Format("CD_ENTIDADE = {0}", lbl_Cod.Text)).Any(), True, False)
                    If ExisteContabil = False AndAlso Variaveis.X_Permitir_Entidade_Duplicada = False Then
                        ExisteContabil = If(RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQueryGerador(Of ContaContabil)(String.Format(" NR_CPFCNPJ = '{0}'", txt_NrCNPJ.Text.Replace("'", "''"))).Any(), True, False)
                    End If
                End If

                'GERA CONTA CONTÁBIL PROPRIA FORNECEDOR REF. A FORNECEDORES DESPESAS'
                If Verifica_Empresa_Gera_Conta_Ctb_Automatica() = True AndAlso (X_NOVO OrElse Not ExisteContabil) Then
                    ' The setting chooses between creating the accounts in the current company's
                    ' plan only or in the plan of every company. Each branch creates both the
                    ' supplier and the customer account.
                    If Not Variaveis.X_Criar_Conta_Contabil_Plano_Todas_Empresas Then 'Se for O Plano Padrão Apenas'
                        Call Gera_Conta_CTB_Fornecedor(txt_NrCNPJ.Text, txt_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, Codigo_Empresa, Formata_RegistroInternacional(txt_NrRegistro_Internacional.Text), False)
                        Call Gera_Conta_CTB_Clientes(txt_NrCNPJ.Text, txt_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, Codigo_Empresa, Formata_RegistroInternacional(txt_NrRegistro_Internacional.Text), False)
                    Else 'Se For o Plano Padrão Todas Empresas'
                        Call Gera_Conta_CTB_Fornecedor_Todas_Empresas(txt_NrCNPJ.Text, txt_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, Formata_RegistroInternacional(txt_NrRegistro_Internacional.Text))
                        Call Gera_Conta_CTB_Clientes_Todas_Empresas(txt_NrCNPJ.Text, txt_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, Formata_RegistroInternacional(txt_NrRegistro_Internacional.Text))
                    End If
                Else
                    Call Gerar_Conta_CTB_Fornecedor_Diversos(Me, lbl_Cod.Text)
                End If

            End If

            ' This status is reached only after the full save path. Early exits skip it.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' ADO State 1 means open. Pending field edits are cancelled only when the recordset is
            ' open and on a record, because CancelUpdate has no row to act on at BOF or EOF.
            If TbClientes.State = 1 AndAlso Not TbClientes.BOF AndAlso Not TbClientes.EOF Then TbClientes.CancelUpdate()
            ' The message includes the current method's name, which shows where the failure
            ' happened.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
