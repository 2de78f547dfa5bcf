' Loads one supplier, chosen by an earlier search through Variaveis.Codigo_Pesquisado, from the
' SEL_FORNECEDORES view into the form's text boxes, labels and combo boxes. Localizar reads the
' pending code and clears it, then opens the shared TbClientes recordset and copies each column
' into its control. It then runs lookups for the seller, the carrier and the expense ledger
' account to fill their description labels. Throughout, it writes progress messages to
' frm_Principal's status bar, and it sets the form fields X_ESTRANGEIRA and Ds_UF from the same
' record.
Partial Public Class frm_Fornecedor
    Inherits Form

#Region "Methods"

    ''' <summary>
    ''' Fills the form from the record whose code was left in Variaveis.Codigo_Pesquisado. The main
    ''' row comes from the view; a few descriptions come from separate queries against TBL_ENTIDADES
    ''' and the chart of accounts. Any exception ends the load at the failing field and is passed to
    ''' Trata_Erros, so the controls filled up to that point keep their new values.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' A zero code means no search result is pending, so the method returns without
            ' touching the form or the status bar.
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            ' Setting the status text and then calling DoEvents lets the label repaint before the
            ' query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbClientes

                ' A State of 1 is ADO's open state. The recordset must be closed first because
                ' calling Open on an already open recordset raises an error.
                If .State = 1 Then .Close()

                ' The branch filter from Get_Filtro_Entidade_Filial is concatenated right after
                ' the closing parenthesis. Whatever it returns must therefore start with its own
                ' connector, or be empty.
                Dim msSQL As String = "SELECT * FROM DBO.SEL_FORNECEDORES WHERE (CD_ENTIDADE = " & Variaveis.Codigo_Pesquisado & ")" & Get_Filtro_Entidade_Filial(Me)

                ' TbClientes is left open when the method ends, and the reads of TbClientes
                ' further down rely on it still being positioned on this row.
                .Open(msSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' The pending code is cleared before the row count is checked. A code that finds
                ' no record is therefore consumed too, and a repeated call does nothing.
                Variaveis.Codigo_Pesquisado = 0
                msSQL = String.Empty

                ' A count of -1, which ADO reports when it cannot work out the number of rows,
                ' also takes this not-found branch.
                If .RecordCount <= 0 Then '-- Se não existir o registro selecionado volto a condição inicial.

                    ' Leaving here skips the final "Pronto." assignment, so the status bar still
                    ' shows the searching message.
                    Call Controla_Botoes(4)
                    Exit Sub

                Else

                    ' IsNumeric returns False for DBNull. A null or non-numeric code therefore
                    ' leaves the control with whatever text it already had.
                    If IsNumeric(.Fields("CD_ENTIDADE").Value) = True Then txt_Codigo.Text = .Fields("CD_ENTIDADE").Value
                    If IsNumeric(.Fields("CD_ENTIDADE").Value) = True Then lbl_Cod.Text = .Fields("CD_ENTIDADE").Value
                    If IsNumeric(.Fields("CD_CIDADE").Value) = True Then txt_Cidade.Text = .Fields("CD_CIDADE").Value
                    If IsNumeric(.Fields("NR_NUMERO").Value) = True Then txt_Numero.Text = .Fields("NR_NUMERO").Value
                    If IsNumeric(.Fields("CD_REGIAO").Value) = True Then txt_Regiao.Text = .Fields("CD_REGIAO").Value
                    If IsNumeric(.Fields("CD_ORIGEM").Value) = True Then txt_Origem.Text = .Fields("CD_ORIGEM").Value
                    If IsNumeric(.Fields("CD_ATIVIDADE_FEDERAL").Value) = True Then txt_Atividade.Text = .Fields("CD_ATIVIDADE_FEDERAL").Value
                    If IsNumeric(.Fields("CD_TIPO").Value) = True Then txt_Tipo.Text = .Fields("CD_TIPO").Value
                    If IsNumeric(.Fields("CD_CLASSIFICACAO_FORNECEDOR").Value) = True Then txt_Classificacao.Text = .Fields("CD_CLASSIFICACAO_FORNECEDOR").Value
                    If IsNumeric(.Fields("NR_SEQUENCIAL").Value) = True Then txt_NrSequencial.Text = .Fields("NR_SEQUENCIAL").Value
                    If IsNumeric(.Fields("NR_MELHOR_DIA").Value) = True Then txt_NrMelhor_Dia.Text = .Fields("NR_MELHOR_DIA").Value
                    ' Dates are guarded with IsDate and become text through VB's implicit
                    ' conversion, which follows the current culture's date format.
                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    If IsDate(.Fields("DT_ANIVERSARIO").Value) = True Then txt_DtAniversario.Text = .Fields("DT_ANIVERSARIO").Value
                    ' Text columns are only checked for DBNull. An empty string from the database
                    ' still overwrites the control.
                    If IsDBNull(.Fields("NR_REGISTRO_INTERNACIONAL").Value) = False Then txt_NrRegistro_Internacional.Text = .Fields("NR_REGISTRO_INTERNACIONAL").Value
                    If IsDBNull(.Fields("DS_ENTIDADE").Value) = False Then txt_Entidade.Text = .Fields("DS_ENTIDADE").Value
                    If IsDBNull(.Fields("NR_IE").Value) = False Then txt_IE.Text = .Fields("NR_IE").Value
                    If IsDBNull(.Fields("NR_CPFCNPJ").Value) = False Then txt_NrCNPJ.Text = .Fields("NR_CPFCNPJ").Value
                    If IsDBNull(.Fields("DS_FANTASIA").Value) = False Then txt_Fantasia.Text = .Fields("DS_FANTASIA").Value
                    If IsDBNull(.Fields("NR_CEP").Value) = False Then txt_CEP.Text = .Fields("NR_CEP").Value
                    If IsDBNull(.Fields("DS_ENDERECO").Value) = False Then txt_Endereco.Text = .Fields("DS_ENDERECO").Value
                    If IsDBNull(.Fields("NR_CAIXAPOSTAL").Value) = False Then txt_CxPostal.Text = .Fields("NR_CAIXAPOSTAL").Value
                    If IsDBNull(.Fields("DS_COMPLEMENTO").Value) = False Then txt_Complemento.Text = .Fields("DS_COMPLEMENTO").Value
                    If IsDBNull(.Fields("DS_BAIRRO").Value) = False Then txt_Bairro.Text = .Fields("DS_BAIRRO").Value
                    If IsDBNull(.Fields("DS_LETRA").Value) = False Then txt_Letra.Text = .Fields("DS_LETRA").Value
                    If IsDBNull(.Fields("NR_INSCMUNICIPAL").Value) = False Then txt_InscMunicipal.Text = .Fields("NR_INSCMUNICIPAL").Value
                    If IsDBNull(.Fields("NR_RG").Value) = False Then txt_RG.Text = .Fields("NR_RG").Value
                    If IsDBNull(.Fields("NR_DDD").Value) = False Then txt_DDD.Text = .Fields("NR_DDD").Value
                    If IsDBNull(.Fields("NR_DDD_CELULAR").Value) = False Then txt_DDD_Celular.Text = .Fields("NR_DDD_CELULAR").Value
                    If IsDBNull(.Fields("NR_DDD_FAX").Value) = False Then txt_DDD_Fax.Text = .Fields("NR_DDD_FAX").Value
                    If IsDBNull(.Fields("NR_TELEFONE").Value) = False Then txt_Telefone.Text = .Fields("NR_TELEFONE").Value
                    If IsDBNull(.Fields("NR_FAX").Value) = False Then txt_Fax.Text = .Fields("NR_FAX").Value
                    If IsDBNull(.Fields("NR_CELULAR").Value) = False Then txt_Celular.Text = .Fields("NR_CELULAR").Value
                    If IsDBNull(.Fields("DS_HOME_PAGE").Value) = False Then txt_Site.Text = .Fields("DS_HOME_PAGE").Value
                    If IsDBNull(.Fields("DS_EMAIL").Value) = False Then txt_Email.Text = .Fields("DS_EMAIL").Value
                    If IsDBNull(.Fields("DS_PAI").Value) = False Then txt_Pai.Text = .Fields("DS_PAI").Value
                    If IsDBNull(.Fields("DS_MAE").Value) = False Then txt_Mae.Text = .Fields("DS_MAE").Value
                    If IsDBNull(.Fields("DS_CONJUGUE").Value) = False Then txt_Conjuge.Text = .Fields("DS_CONJUGUE").Value
                    If IsDBNull(.Fields("DS_EMPRESAANT").Value) = False Then txt_EmpresaTrabalho.Text = .Fields("DS_EMPRESAANT").Value
                    If IsDBNull(.Fields("DS_ESCOLARIDADE").Value) = False Then txt_Escolaridade.Text = .Fields("DS_ESCOLARIDADE").Value
                    If IsDBNull(.Fields("DS_NATURALIDADE").Value) = False Then txt_Naturalidade.Text = .Fields("DS_NATURALIDADE").Value
                    If IsDBNull(.Fields("DS_PROFISSAO").Value) = False Then txt_Profissao.Text = .Fields("DS_PROFISSAO").Value
                    If IsDBNull(.Fields("DS_CONTATO").Value) = False Then txt_Contato.Text = .Fields("DS_CONTATO").Value
                    If IsDBNull(.Fields("NR_IE_SUBSTITUTO").Value) = False Then txt_IE_Subs_Tributario.Text = .Fields("NR_IE_SUBSTITUTO").Value
                    If IsDBNull(.Fields("NR_IE_PRODUTOR_RURAL").Value) = False Then txt_IEProdutor_Rural.Text = .Fields("NR_IE_PRODUTOR_RURAL").Value
                    If IsDBNull(.Fields("NR_CRC_CONTADOR").Value) = False Then txt_CRC_Contador.Text = .Fields("NR_CRC_CONTADOR").Value
                    If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value
                    If IsDBNull(.Fields("DS_COMENTARIO").Value) = False Then txt_Comentarios.Text = .Fields("DS_COMENTARIO").Value
                    If IsDBNull(.Fields("CD_OPERADORA").Value) = False Then txt_Operadora_Celular.Text = .Fields("CD_OPERADORA").Value
                    ' This column has no guard. DBNull.ToString returns an empty string, so a null
                    ' branch list clears the box instead of keeping its previous text.
                    txt_Filiais.Text = .Fields("DS_FILIAL_ENTIDADE").Value.ToString
                    If IsNumeric(.Fields("CD_VENDEDOR").Value) = True Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                    If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) = True Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) = True Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) = True Then txt_Forma_Pagamento.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    If IsNumeric(.Fields("CD_FRETE").Value) = True Then txt_Frete.Text = .Fields("CD_FRETE").Value
                    If IsNumeric(.Fields("CD_GRUPO").Value) = True Then txt_Grupo.Text = .Fields("CD_GRUPO").Value
                    ' Only the expense account code is set here; its description label is filled
                    ' near the end by a lookup in the chart of accounts.
                    If IsNumeric(.Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value) = True Then txt_ContaCtb_Depesas.Text = .Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value
                    '-- Conta contábil
                    If IsDBNull(.Fields("CD_CONTA_CONTABIL_FORNECEDOR_JUROS").Value) = False Then txtContaContabilJuros.Text = .Fields("CD_CONTA_CONTABIL_FORNECEDOR_JUROS").Value
                    ' Each code and description pair is copied independently. If only one side is
                    ' null, the code box and its label can show values from different records.
                    If IsDBNull(.Fields("DS_CONTA_JUROS").Value) = False Then lblContaContabilJuros.Text = .Fields("DS_CONTA_JUROS").Value
                    If IsDBNull(.Fields("CD_CONTA_CONTABIL_FORNECEDOR_MULTA").Value) = False Then txtContaContabilMulta.Text = .Fields("CD_CONTA_CONTABIL_FORNECEDOR_MULTA").Value
                    If IsDBNull(.Fields("DS_CONTA_MULTA").Value) = False Then lblContaContabilMulta.Text = .Fields("DS_CONTA_MULTA").Value
                    If IsDBNull(.Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESCONTO").Value) = False Then txtContaContabilDesconto.Text = .Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESCONTO").Value
                    If IsDBNull(.Fields("DS_CONTA_DESCONTO").Value) = False Then lblContaContabilDesconto.Text = .Fields("DS_CONTA_DESCONTO").Value
                    If IsDBNull(.Fields("CD_CONTA_CONTABIL_FORNECEDOR_VARIACAO").Value) = False Then txtContaContabilVariacao.Text = .Fields("CD_CONTA_CONTABIL_FORNECEDOR_VARIACAO").Value
                    If IsDBNull(.Fields("DS_CONTA_VARIACAO").Value) = False Then lblContaContabilVariacao.Text = .Fields("DS_CONTA_VARIACAO").Value
                    '-- Histório contábil
                    If IsDBNull(.Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_JUROS").Value) = False Then txtContabilHistoricoJuros.Text = .Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_JUROS").Value
                    If IsDBNull(.Fields("DS_HISTORICO_JUROS").Value) = False Then lblContabilHistoricoJuros.Text = .Fields("DS_HISTORICO_JUROS").Value
                    If IsDBNull(.Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_MULTA").Value) = False Then txtContabilHistoricoMulta.Text = .Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_MULTA").Value
                    If IsDBNull(.Fields("DS_HISTORICO_MULTA").Value) = False Then lblContabilHistoricoMulta.Text = .Fields("DS_HISTORICO_MULTA").Value
                    If IsDBNull(.Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_DESCONTO").Value) = False Then txtContabilHistoricoDesconto.Text = .Fields("CD_CONTABIL_HISTORICO_FORNECEDOR_DESCONTO").Value
                    If IsDBNull(.Fields("DS_HISTORICO_DESCONTO").Value) = False Then lblContabilHistoricoDesconto.Text = .Fields("DS_HISTORICO_DESCONTO").Value
                    If IsDBNull(.Fields("CD_CONTABIL_HISTORICO_VARIACAO").Value) = False Then txtHistoricoVariacao.Text = .Fields("CD_CONTABIL_HISTORICO_VARIACAO").Value
                    If IsDBNull(.Fields("DS_HISTORICO_VARIACAO").Value) = False Then lblHistoricoVariacao.Text = .Fields("DS_HISTORICO_VARIACAO").Value
                    '-- Despesas com compra
                    If IsDBNull(.Fields("CD_CONTA_GERENCIAL_COMPRAS").Value) = False Then txtContaGerencialCompras.Text = .Fields("CD_CONTA_GERENCIAL_COMPRAS").Value
                    If IsDBNull(.Fields("DS_CONTA_GERENCIAL").Value) = False Then lblContabilContaGerencialCompras.Text = .Fields("DS_CONTA_GERENCIAL").Value
                    If IsDBNull(.Fields("CD_CENTRO_CUSTO").Value) = False Then txtContabilCentroCustoCompra.Text = .Fields("CD_CENTRO_CUSTO").Value
                    If IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) = False Then lblContabilCentroCustoCompra.Text = .Fields("DS_CENTRO_CUSTO").Value
                    ' The FUNRURAL capital-quota percentage uses the numeric guard, like the codes
                    ' above.
                    If IsNumeric(.Fields("PR_COTA_CAPITAL_FUNRURAL").Value) = True Then txt_PrCota_Capital_Funrural.Text = .Fields("PR_COTA_CAPITAL_FUNRURAL").Value
                    ' Like its neighbours, a null percentage is skipped and the control keeps
                    ' its previous text.
                    If IsDBNull(.Fields("PR_RAT_FUNRURAL").Value) = False Then txtPercentualRATFunrural.Text = .Fields("PR_RAT_FUNRURAL").Value
                    ' Each flag column becomes a combo index, so item order must match the stored
                    ' values: 0 selects the first item, 1 the second. A null flag makes
                    ' Convert.ToInt32 throw, and a value past the last item throws as well. In
                    ' either case the remaining fields are not loaded.
                    cmb_Produtor.SelectedIndex = Convert.ToInt32(.Fields("X_PRODUTOR_RURAL").Value)
                    cmb_Fornecedor_Despesas.SelectedIndex = Convert.ToInt32(.Fields("X_FORNECEDOR_DESPESA").Value)
                    cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                    cmbDescontaRetencao.SelectedIndex = Convert.ToInt32(.Fields("X_DESCONTAR_RETENCAO_FORNECEDOR_TOTAL_NF").Value)
                    cmb_Grade_Tributaria.SelectedIndex = Convert.ToInt32(.Fields("X_UTILIZA_GRADE_TRIBUTARIA").Value)
                    cmb_Enviar_Danfe_PDF.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIAR_DANFE_PDF").Value)
                    cmb_Enviar_Boleto_PDF.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIAR_BOLETO_PDF").Value)
                    cmb_ExibirMovimentacao.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_MOVIMENTACAO_ORDEM_COMPRA").Value)
                    cmbBloquearNFVenda.SelectedIndex = Convert.ToInt32(.Fields("X_BLOQUEAR_NF_VENDA").Value)
                    ' This is the only index that has a null default: a null discount type selects
                    ' item 0.
                    cmbTipoDescontoFunrural.SelectedIndex = Convert.ToInt32(If(IsDBNull(.Fields("CD_TIPO_DESCONTO_FUNRURAL").Value), 0, .Fields("CD_TIPO_DESCONTO_FUNRURAL").Value))
                    ' The raw field value is stored in the form field with no null check.
                    X_ESTRANGEIRA = .Fields("X_ESTRANGEIRA").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    '-- Carrega o Vendedor
                    If IsNumeric(txt_Vendedor.Text) = True Then
                        ' The seller lookup uses its own client-side recordset on the shared
                        ' connection, so TbClientes keeps its position.
                        Dim rs1 As New ADODB.Recordset
                        With rs1
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            msSQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Vendedor.Text & ")"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs1, msSQL)
                            msSQL = String.Empty
                            ' The name is read with no EOF check, unlike the carrier lookup below.
                            lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                            .Close()
                            ' Closing and then releasing the local recordset frees it before the
                            ' next lookup reuses msSQL.
                            rs1 = Nothing
                        End With
                    End If

                    '-- Carrega o Transportador
                    If IsNumeric(txt_Transportador.Text) = True Then
                        Dim rs2 As New ADODB.Recordset
                        With rs2
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            ' A carrier must also be flagged X_TRANSPORTADOR = 1. For example,
                            ' code 15 belonging to a plain customer returns no row, and
                            ' lbl_Transportador keeps its old text.
                            msSQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Transportador.Text & ") AND (X_TRANSPORTADOR = 1)"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs2, msSQL)
                            msSQL = String.Empty
                            If Not .EOF Then lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                            .Close()
                            rs2 = Nothing
                        End With
                    End If

                    ' The descriptions of the user who created and the user who last updated the
                    ' record come from the same view row and are shown in labels.
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    ' The city label joins the city and the state as "city/state", but only when
                    ' the city name is not null.
                    If IsDBNull(.Fields("DS_CIDADE").Value) = False Then lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                    If IsDBNull(.Fields("DS_REGIAO").Value) = False Then lbl_Regiao.Text = .Fields("DS_REGIAO").Value
                    If IsDBNull(.Fields("DS_ORIGEM").Value) = False Then lbl_Origem.Text = .Fields("DS_ORIGEM").Value
                    If IsDBNull(.Fields("DS_ATIVIDADE_FEDERAL").Value) = False Then lbl_Atividade.Text = .Fields("DS_ATIVIDADE_FEDERAL").Value
                    If IsDBNull(.Fields("DS_CARTEIRA").Value) = False Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    If IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) = False Then lbl_Forma_Pagamento.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                    If IsDBNull(.Fields("DS_FRETE").Value) = False Then lbl_Frete.Text = .Fields("DS_FRETE").Value
                    If IsDBNull(.Fields("DS_GRUPO").Value) = False Then lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                    If IsDBNull(.Fields("DS_TIPO").Value) = False Then lbl_Tipo.Text = .Fields("DS_TIPO").Value
                    If IsDBNull(.Fields("DS_CLASSIFICACAO_FORNECEDOR").Value) = False Then lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO_FORNECEDOR").Value
                    ' Ds_UF is kept in a form field, separately from the city label.
                    If IsDBNull(.Fields("DS_UF").Value) = False Then Ds_UF = .Fields("DS_UF").Value
                    If IsDBNull(.Fields("DS_OPERADORA").Value) = False Then lbl_Operadora_Celular.Text = .Fields("DS_OPERADORA").Value

                    ' These reads name TbClientes explicitly rather than going through the With
                    ' block, but they refer to the same recordset and row.
                    If IsDBNull(TbClientes.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value) = False Then txtTipoLogradouro.Text = TbClientes.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value
                    If IsDBNull(TbClientes.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value) = False Then lblTipoLogradouro.Text = TbClientes.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value

                    ' The account description is fetched only when the code box holds a number. It
                    ' is looked up both by that code and by the current Variaveis.Codigo_Empresa,
                    ' so a code not set up for that company leaves the label with whatever
                    ' Busca_Campo_Tabela returns.
                    If IsNumeric(txt_ContaCtb_Depesas.Text) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil Fornecedor Despesas."
                        Application.DoEvents()
                        lbl_ContaCtb_Depesas.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA = " & txt_ContaCtb_Depesas.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
                    End If

                End If

            End With

            ' The text of whichever control has focus after loading is saved in
            ' Variaveis.txt_DescCampo for other code to read.
            If Me.ActiveControl IsNot Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text

            ' This same call ends the not-found path above, so both outcomes leave the buttons in
            ' the same mode.
            Call Controla_Botoes(4)

            ' The status bar is reset only on this success path. The not-found exit and the Catch
            ' both leave the last progress message showing.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The reported message is the exception text plus the name of this method, taken by
            ' reflection, so the log shows which routine failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
