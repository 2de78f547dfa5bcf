' Saves the branch shown on this form into TBL_EMPRESAS_FILIAIS through the form's shared ADODB
' recordset TbFilial. The fields are validated first, with flags on the main form's ErrorProvider.
' The recordset is opened if it is closed. The method then adds a new row or edits the current
' one, copies every control into its column and commits with Update. After a successful save it
' refreshes several globals and the main menu, then calls Localizar. Any exception cancels the
' pending edit and is passed to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    ' Commands of Busca_DataHora_Servidor: 1 date, 3 time, 4 date and time.
    Private Enum TipoDataHora As Byte
        ''' <summary>
        ''' Gravar only needs the combined value, which it uses to stamp DT_ATUALIZACAO with the
        ''' server's date and time rather than the local clock.
        ''' </summary>
        DATA_HORA = 4
    End Enum

    ''' <summary>
    ''' Runs the whole save in a fixed order: guard, focus commit, validation, then record write,
    ''' Update and post-save refresh. Any step that throws skips the rest and lands in the Catch
    ''' block.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' The Save button's enabled state is the gate for saving, so a direct call to Gravar
            ' does nothing while that button is disabled.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Sending TAB moves focus out of the control being edited. Its leave and validation
            ' handlers then run, and its text is committed before the controls are read below.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the checks run, because they run on the
            ' UI thread.
            Application.DoEvents()

            ' A blank or non-numeric code is replaced by the value Busca_MaxItem returns for
            ' CD_FILIAL. That new code later fails the Verifica_Existe check, so the save takes
            ' the insert path.
            If Not IsNumeric(txt_Codigo.Text) Then
                txt_Codigo.Text = Busca_MaxItem("CD_FILIAL", "TBL_EMPRESAS_FILIAIS", "")
            End If

            ' The checks do not stop at the first failure. Each one flags its own control on the
            ' shared ErrorProvider, and Verifica_ErrorProvider then judges them all at once.
            If Trim(txt_Filial.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nome da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Entidade.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The URL is required only when index 1 is chosen, the same index that switches the
            ' integration on further down. For any other choice, the URL's error text is cleared
            ' so a stale flag cannot block the save.
            If cmb_Integra_WebService.SelectedIndex = 1 Then
                If Trim(txt_URLWebService.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_URLWebService, "Endereço URL WebService é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_URLWebService, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_URLWebService, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' If any control still has an error, the user is warned and focus moves to a flagged
            ' control. The method returns before the recordset is touched, so nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            ' TbFilial lives on the form and is reused between saves. Its state and current row
            ' carry over from whatever last used it.
            With TbFilial

                ' State 0 is adStateClosed. A closed recordset is opened with a dynamic,
                ' pessimistically locked cursor, so AddNew and Update write straight through it.
                ' If the recordset is already open, it keeps its current row, and the assignments
                ' below overwrite that row.
                If .State = 0 Then
                    Dim SQL As String = ""
                    SQL = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS WHERE (CD_FILIAL = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' A code that is not yet in the table means an insert. The creator column
                ' CD_USUARIO is filled only then, while CD_USUARIOAT is refreshed on every save.
                If Not Verifica_Existe(txt_Codigo.Text, "TBL_EMPRESAS_FILIAIS", "CD_FILIAL", 0) Then
                    Dim objConfiguracoesSistema = New Mivorio.Empresarial.Servico.ConfiguracoesSistema(GetConnectionString)
                    ' The permission rows are written through a separate service object before the
                    ' branch row is added. The CancelUpdate in the Catch block therefore does not
                    ' undo them.
                    If objConfiguracoesSistema.BuscarPermissaoUsuarioFilial Then
                        'Gravar permissões para que ele veja a empresa que acabou de criar
                        Dim objUsuarios = New Mivorio.Empresarial.Servico.Usuario(GetConnectionString)
                        frm_Principal.st_Status.Text = "Gravando permissões para filial.."
                        ' Both CInt conversions rely on the earlier steps. The code was made
                        ' numeric or generated, and the company code passed the numeric check.
                        objUsuarios.GravarUsuariosPermissoesFiliais(CInt(txt_Codigo.Text), CInt(txt_Empresa.Text), 0)
                        frm_Principal.st_Status.Text = "Gravação das permissões concluída."
                    End If
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' These identifying columns are written on both the insert and the edit path, so
                ' an edit can also change the company or entity links.
                .Fields("CD_FILIAL").Value = txt_Codigo.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text

                .Fields("DS_FILIAL").Value = txt_Filial.Text

                .Fields("DS_SOFTWARE_NFSE").Value = cmb_Recepcao_NFSe.Text

                ' Each combo is stored as its SelectedIndex, so the item order in each combo is
                ' the stored meaning. Reordering the items changes how existing rows read, and a
                ' combo with no selection stores -1.
                .Fields("X_SEG_NR_FORM").Value = cmb_Segue_NrNF.SelectedIndex
                .Fields("NR_FORMA_FATURAMENTO_ORDEM_SERVICO").Value = cmb_Forma_Faturamento_OS.SelectedIndex
                .Fields("NR_FORMA_FATURAMENTO_ORCAMENTO").Value = cmb_Forma_Faturamento_Orcamento.SelectedIndex
                .Fields("X_DANFE_PAI_RET").Value = cmb_Layout_Danfe.SelectedIndex
                .Fields("X_APURACAO_IPI").Value = cmb_Apuracao_IPI.SelectedIndex
                .Fields("X_ATUALIZA_FICHA_TECNICA_NFENTRADA").Value = cmb_AtualizaFicha_Tecnica.SelectedIndex
                .Fields("X_USA_CONTROLE_ENTREGA").Value = cmb_X_Controle_Entrega.SelectedIndex
                ' The decimal-place settings store the combo's text, not its index.
                .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value = cmb_Nr_Casas_Decimais_Quantidades.Text
                .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value = cmb_Nr_Casas_Decimais_Valor_Unitario.Text
                .Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value = cmb_Nr_Casas_Decimais_Quantidades_Entrada.Text
                .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value = cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada.Text
                ' Only the first character of the chosen item is stored. For example, an item
                ' whose text begins with "2" stores "2".
                .Fields("NR_METODO_CALCULO_ST").Value = Mid(cmb_Metodo_ST.Text, 1, 1)
                .Fields("NR_METODO_CALCULO_ST_BASE").Value = Mid(cmb_Metodo_ST_Base.Text, 1, 1)
                .Fields("X_INTEGRACAO_WEBSERVICE").Value = cmb_Integra_WebService.SelectedIndex
                .Fields("X_DATA_HORA_SAIDA_NF").Value = cmb_Data_Hora_NF.SelectedIndex
                .Fields("X_NOME_VENDA_MATERIAIS").Value = cmb_Nome_Venda_Produto_EmissaoNF.SelectedIndex
                .Fields("X_PLANO_PADRAO_INTEGRACAO_CONTABIL").Value = cmb_Usar_Plano_Padrao_Integracao_Contabil.SelectedIndex
                .Fields("NR_REGIME_APURACAO_CUSTOS").Value = cmb_Regima_Apuracao_Custos.SelectedIndex
                .Fields("X_ATIVA").Value = cmb_Ativa.SelectedIndex
                .Fields("X_INTEGRA_Q_DRIVE").Value = cmbQDrive.SelectedIndex
                .Fields("CD_TIPO_INTEGRA_EDOC").Value = cmbSincronizarEDoc.SelectedIndex
                .Fields("X_VALIDAR_LICENCA_POLICIA_FEDERAL_ENTIDADE").Value = cmb_Validar_Licenca_PF_Entidade_Sem_Licenca.SelectedIndex
                .Fields("X_VALIDAR_LICENCA_EXERCITO_ENTIDADE").Value = cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca.SelectedIndex

                .Fields("X_HABILITAR_PERSONALIZACAO_MENU").Value = cmb_Habilitar_Personalizar_Menu.SelectedIndex

                .Fields("NR_FABRICANTE_DFPC").Value = cmbCodigoFabricanteDfpc.Text

                ' Blank layout names fall back to fixed default file names, so these two columns
                ' are never left empty.
                If Trim(txt_Nome_NFVendas.Text) <> "" Then
                    .Fields("DS_NOME_NOTA_VENDAS").Value = txt_Nome_NFVendas.Text
                Else
                    .Fields("DS_NOME_NOTA_VENDAS").Value = "rel_NotaFaturamento.lay"
                End If

                If Trim(txt_Nome_NFOutras.Text) <> "" Then
                    .Fields("DS_NOME_NOTA_OUTRAS").Value = txt_Nome_NFOutras.Text
                Else
                    .Fields("DS_NOME_NOTA_OUTRAS").Value = "rel_NotaEmitidas.lay"
                End If

                ' Optional free-text fields follow one rule: a trimmed blank stores NULL, and
                ' anything else is stored exactly as typed.
                If Trim(txt_NrSeapa.Text) <> "" Then
                    .Fields("NR_SEAPA").Value = txt_NrSeapa.Text
                Else
                    .Fields("NR_SEAPA").Value = DBNull.Value
                End If

                If Trim(txt_NrRenasem.Text) <> "" Then
                    .Fields("NR_RENASEM").Value = txt_NrRenasem.Text
                Else
                    .Fields("NR_RENASEM").Value = DBNull.Value
                End If

                If Trim(txt_URLWebService.Text) <> "" Then
                    .Fields("DS_URL_WEBSERVICE").Value = txt_URLWebService.Text
                Else
                    .Fields("DS_URL_WEBSERVICE").Value = DBNull.Value
                End If

                If Trim(txt_UrlIntegracaoZen.Text) <> "" Then
                    .Fields("DS_URL_INTEGRACAO_ZEN").Value = txt_UrlIntegracaoZen.Text
                Else
                    .Fields("DS_URL_INTEGRACAO_ZEN").Value = DBNull.Value
                End If

                ' Optional code fields from here on follow one rule. Text that passes IsNumeric is
                ' stored and the provider converts it to the column type. Anything else stores
                ' NULL: "12" stores 12, while "" or "abc" stores NULL.
                If IsNumeric(txt_Historico_Recebimentos.Text) Then
                    .Fields("CD_HISTORICO_RECEITAS").Value = txt_Historico_Recebimentos.Text
                Else
                    .Fields("CD_HISTORICO_RECEITAS").Value = DBNull.Value
                End If

                If IsNumeric(txt_CME_DUF.Text) Then
                    .Fields("CD_CME_DUF").Value = txt_CME_DUF.Text
                Else
                    .Fields("CD_CME_DUF").Value = DBNull.Value
                End If
                If IsNumeric(txt_CME_FUF.Text) Then
                    .Fields("CD_CME_FUF").Value = txt_CME_FUF.Text
                Else
                    .Fields("CD_CME_FUF").Value = DBNull.Value
                End If
                If IsNumeric(txt_Cme_Imp_Ord_Compra.Text) Then
                    .Fields("CD_CME_PADRAO_IMP_ORDEM_COMPRA").Value = txt_Cme_Imp_Ord_Compra.Text
                Else
                    .Fields("CD_CME_PADRAO_IMP_ORDEM_COMPRA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_CTB_Juros_Rec.Text) Then
                    .Fields("CD_CONTA_CTB_JURO_REC").Value = txt_Conta_CTB_Juros_Rec.Text
                Else
                    .Fields("CD_CONTA_CTB_JURO_REC").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_CTB_Juros_Pag.Text) Then
                    .Fields("CD_CONTA_CTB_JURO_PAG").Value = txt_Conta_CTB_Juros_Pag.Text
                Else
                    .Fields("CD_CONTA_CTB_JURO_PAG").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_CTB_Multa_Rec.Text) Then
                    .Fields("CD_CONTA_CTB_MULTA_REC").Value = txt_Conta_CTB_Multa_Rec.Text
                Else
                    .Fields("CD_CONTA_CTB_MULTA_REC").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_CTB_Multa_Pag.Text) Then
                    .Fields("CD_CONTA_CTB_MULTA_PAG").Value = txt_Conta_CTB_Multa_Pag.Text
                Else
                    .Fields("CD_CONTA_CTB_MULTA_PAG").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_CTB_Descontos_Rec.Text) Then
                    .Fields("CD_CONTA_CTB_DESCONTO_REC").Value = txt_Conta_CTB_Descontos_Rec.Text
                Else
                    .Fields("CD_CONTA_CTB_DESCONTO_REC").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_CTB_Variacao_Rec.Text) Then
                    .Fields("CD_CONTA_CTB_VARIACAO_REC").Value = txt_Conta_CTB_Variacao_Rec.Text
                Else
                    .Fields("CD_CONTA_CTB_VARIACAO_REC").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_CTB_Descontos_Pag.Text) Then
                    .Fields("CD_CONTA_CTB_DESCONTO_PAG").Value = txt_Conta_CTB_Descontos_Pag.Text
                Else
                    .Fields("CD_CONTA_CTB_DESCONTO_PAG").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_CTB_Variacao_Pag.Text) Then
                    .Fields("CD_CONTA_CTB_VARIACAO_PAG").Value = txt_Conta_CTB_Variacao_Pag.Text
                Else
                    .Fields("CD_CONTA_CTB_VARIACAO_PAG").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Caixa_Recebimentos.Text) Then
                    .Fields("CD_CONTA_CORRENTE_CAIXA").Value = txt_Conta_Caixa_Recebimentos.Text
                Else
                    .Fields("CD_CONTA_CORRENTE_CAIXA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_CTB_RecebimentoAVista.Text) Then
                    .Fields("CD_CONTA_CTB_RECEITA_AVISTA").Value = txt_Conta_CTB_RecebimentoAVista.Text
                Else
                    .Fields("CD_CONTA_CTB_RECEITA_AVISTA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_CTB_Recebimento_Servicos_AVista.Text) Then
                    .Fields("CD_CONTA_CTB_RECEITA_SERVICOS_AVISTA").Value = txt_Conta_CTB_Recebimento_Servicos_AVista.Text
                Else
                    .Fields("CD_CONTA_CTB_RECEITA_SERVICOS_AVISTA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Tabela_Preco.Text) Then
                    .Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text
                Else
                    .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_CTB_PagamentosAVista.Text) Then
                    .Fields("CD_CONTA_CTB_PAGAMENTO_AVISTA").Value = txt_Conta_CTB_PagamentosAVista.Text
                Else
                    .Fields("CD_CONTA_CTB_PAGAMENTO_AVISTA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Conta_Corrente_Devolucao.Text) Then
                    .Fields("CD_CONTA_CORRENTE_DEVOLUCAO").Value = txt_Conta_Corrente_Devolucao.Text
                Else
                    .Fields("CD_CONTA_CORRENTE_DEVOLUCAO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Historico_Devolucao.Text) Then
                    .Fields("CD_HISTORICO_DEVOLUCAO").Value = txt_Historico_Devolucao.Text
                Else
                    .Fields("CD_HISTORICO_DEVOLUCAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Almoxarifado.Text) Then
                    .Fields("CD_ALMOXARIFADO_PADRAO").Value = txt_Almoxarifado.Text
                Else
                    .Fields("CD_ALMOXARIFADO_PADRAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico_Juros_Rec.Text) Then
                    .Fields("CD_HISTORICO_JURO_REC").Value = txt_Historico_Juros_Rec.Text
                Else
                    .Fields("CD_HISTORICO_JURO_REC").Value = DBNull.Value
                End If
                If IsNumeric(txt_Historico_Juros_Pag.Text) Then
                    .Fields("CD_HISTORICO_JURO_PAGO").Value = txt_Historico_Juros_Pag.Text
                Else
                    .Fields("CD_HISTORICO_JURO_PAGO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Historico_Multa_Rec.Text) Then
                    .Fields("CD_HISTORICO_MULTA_REC").Value = txt_Historico_Multa_Rec.Text
                Else
                    .Fields("CD_HISTORICO_MULTA_REC").Value = DBNull.Value
                End If
                If IsNumeric(txt_Historico_Multa_Pag.Text) Then
                    .Fields("CD_HISTORICO_MULTA_PAG").Value = txt_Historico_Multa_Pag.Text
                Else
                    .Fields("CD_HISTORICO_MULTA_PAG").Value = DBNull.Value
                End If
                If IsNumeric(txt_Historico_Desconto_Rec.Text) Then
                    .Fields("CD_HISTORICO_DESCONTOS_REC").Value = txt_Historico_Desconto_Rec.Text
                Else
                    .Fields("CD_HISTORICO_DESCONTOS_REC").Value = DBNull.Value
                End If
                If IsNumeric(txt_Historico_Desconto_Pag.Text) Then
                    .Fields("CD_HISTORICO_DESCONTOS_PAGO").Value = txt_Historico_Desconto_Pag.Text
                Else
                    .Fields("CD_HISTORICO_DESCONTOS_PAGO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico_Adiantamento_Rec.Text) Then
                    .Fields("CD_HISTORICO_ADIANTAMENTO_CLIENTE").Value = txt_Historico_Adiantamento_Rec.Text
                Else
                    .Fields("CD_HISTORICO_ADIANTAMENTO_CLIENTE").Value = DBNull.Value
                End If
                If IsNumeric(txt_Historico_Adiantamento_Pagar.Text) Then
                    .Fields("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").Value = txt_Historico_Adiantamento_Pagar.Text
                Else
                    .Fields("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").Value = DBNull.Value
                End If

                If IsNumeric(txtHistoricoVariacaoAtiva.Text) Then
                    .Fields("CD_HISTORICO_VARIACAO_ATIVA").Value = txtHistoricoVariacaoAtiva.Text
                Else
                    .Fields("CD_HISTORICO_VARIACAO_ATIVA").Value = DBNull.Value
                End If
                If IsNumeric(txtHistoricoVariacaoPassiva.Text) Then
                    .Fields("CD_HISTORICO_VARIACAO_PASSIVA").Value = txtHistoricoVariacaoPassiva.Text
                Else
                    .Fields("CD_HISTORICO_VARIACAO_PASSIVA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Centro_Custo.Text) Then
                    .Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text
                Else
                    .Fields("CD_CENTRO_CUSTO").Value = DBNull.Value
                End If
                If IsNumeric(txtCentroCustoCMV.Text) Then
                    .Fields("CD_CENTRO_CUSTO_CMV").Value = txtCentroCustoCMV.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_CMV").Value = DBNull.Value
                End If


                If IsNumeric(txt_Contador.Text) Then
                    .Fields("CD_CONTADOR").Value = txt_Contador.Text
                Else
                    .Fields("CD_CONTADOR").Value = DBNull.Value
                End If

                ' These three codes store 0 instead of NULL when the box is not numeric.
                If IsNumeric(txt_Filial_Mivorio.Text) Then
                    .Fields("CD_FILIAL_MIVORIO").Value = txt_Filial_Mivorio.Text
                Else
                    .Fields("CD_FILIAL_MIVORIO").Value = 0
                End If

                If IsNumeric(txt_Empresa_Mivorio.Text) Then
                    .Fields("CD_EMPRESA_MIVORIO").Value = txt_Empresa_Mivorio.Text
                Else
                    .Fields("CD_EMPRESA_MIVORIO").Value = 0
                End If

                If IsNumeric(txt_Historico_Pagamentos.Text) Then
                    .Fields("CD_HISTORICO_DESPESAS").Value = txt_Historico_Pagamentos.Text
                Else
                    .Fields("CD_HISTORICO_DESPESAS").Value = 0
                End If

                If IsNumeric(txtContaCorrenteAdiantamento.Text) Then
                    .Fields("CD_CONTA_ADIANTAMENTO").Value = txtContaCorrenteAdiantamento.Text
                Else
                    .Fields("CD_CONTA_ADIANTAMENTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Contabil_OutrosAcrescimos_CR.Text) Then
                    .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value = txt_Conta_Contabil_OutrosAcrescimos_CR.Text
                Else
                    .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Contabil_OutrasDeducoes_CR.Text) Then
                    .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value = txt_Conta_Contabil_OutrasDeducoes_CR.Text
                Else
                    .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Contabil_OutrosAcrescimos_CP.Text) Then
                    .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value = txt_Conta_Contabil_OutrosAcrescimos_CP.Text
                Else
                    .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Contabil_OutrasDeducoes_CP.Text) Then
                    .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value = txt_Conta_Contabil_OutrasDeducoes_CP.Text
                Else
                    .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value = DBNull.Value
                End If

                ' When this box is not numeric, the column is not assigned at all. An edited row
                ' keeps its previous value.
                If IsNumeric(txt_Escritorio_Contabil.Text) Then
                    .Fields("CD_ESCRITORIO_CONTABIL").Value = txt_Escritorio_Contabil.Text
                End If

                ' The integration key is cleared to NULL on every save, whatever its earlier
                ' value.
                .Fields("DS_CHAVE_INTEGRACAO_ESCRITORIO_CONTABIL").Value = DBNull.Value

                ' Unlike the Trim checks above, this test only rejects an empty string, so text
                ' made of spaces is stored as typed.
                If Not String.IsNullOrEmpty(txtUsuarioCidasc.Text) Then
                    TbFilial.Fields("DS_USUARIO_CIDASC").Value = txtUsuarioCidasc.Text
                Else
                    TbFilial.Fields("DS_USUARIO_CIDASC").Value = System.DBNull.Value
                End If

                ' A non-empty password is run through Encrypt before it is stored, and an empty
                ' box stores NULL.
                If Not String.IsNullOrEmpty(txtSenhaCidasc.Text) Then
                    TbFilial.Fields("DS_SENHA_CIDASC").Value = Mivorio.Empresarial.Servico.EncryptStringSample.Encrypt(txtSenhaCidasc.Text)
                Else
                    TbFilial.Fields("DS_SENHA_CIDASC").Value = System.DBNull.Value
                End If

                ' The registration number is written only when it is numeric, otherwise NULL.
                If IsNumeric(txtNrRegistroCidasc.Text) Then
                    TbFilial.Fields("NR_REGISTRO_CIDASC").Value = txtNrRegistroCidasc.Text
                Else
                    TbFilial.Fields("NR_REGISTRO_CIDASC").Value = System.DBNull.Value
                End If

                ' The environment choice is stored as the combo's index, like the other settings
                ' combos.
                TbFilial.Fields("X_AMBIENTE_CIDASC").Value = cmbAmbiente.SelectedIndex


                ' The update stamp comes from Busca_DataHora_Servidor with the date-and-time
                ' command, so every workstation writes the server's clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(TipoDataHora.DATA_HORA)

                ' The next three columns are written through helpers that receive the recordset,
                ' the column name and the value to store.
                AtualizarCampoTextoCriptografado(TbFilial, "DS_USUARIO_SIGA", txt_UsuarioConfiguracaoSigaV2.Text)
                AtualizarCampoTextoCriptografado(TbFilial, "DS_SENHA_SIGA", txt_SenhaConfiguracaoSigaV2.Text)
                AtualizarCampoNumerico(TbFilial, "NR_AMBIENTE_SIGA", cmb_AmbienteConfiguracaoSigaV2.SelectedIndex)

                ' A chosen file path wins. The whole file is read into a byte array whose upper
                ' bound is Length - 1, so a 2,048-byte file gives Buffer(0 To 2047), exactly its
                ' size.
                If Trim(lbl_CaminhoImagem.Text) <> "" Then
                    Dim Caminho As New System.IO.FileStream(lbl_CaminhoImagem.Text, IO.FileMode.Open, IO.FileAccess.Read)
                    Dim Buffer(CInt(Caminho.Length - 1)) As Byte
                    Caminho.Read(Buffer, 0, Buffer.Length)
                    Caminho.Close()

                    .Fields("DS_LOGOMARCA").Value = Buffer
                ElseIf img_Foto.Image Is Nothing Then
                    .Fields("DS_LOGOMARCA").Value = DBNull.Value
                End If

                'Integração de WebServices
                Select Case cmb_Integra_WebService.SelectedIndex
                    ' The globals are set before Update, so if Update throws they already reflect
                    ' the new choice. An index other than 0 or 1 leaves both globals unchanged.
                    Case 0
                        X_WebService = False
                        Ds_Endereco_WebService = ""
                    Case 1
                        X_WebService = True
                        Ds_Endereco_WebService = txt_URLWebService.Text
                End Select

                ' Update commits either the AddNew row or the edits to the current row. A database
                ' error here jumps straight to the Catch block, skipping the global and menu
                ' refresh below.
                .Update()

                ' Kept in step with CD_EMPRESA_MIVORIO, and 0 when the box is not numeric.
                If IsNumeric(txt_Empresa_Mivorio.Text) Then
                    Codigo_Empresa_Mivorio_Tributario = CLng(txt_Empresa_Mivorio.Text)
                Else
                    Codigo_Empresa_Mivorio_Tributario = 0
                End If

            End With

            ' Index 0 turns the custom menu off, and any other index turns it on. The main menu
            ' item is shown or hidden at once rather than at the next start.
            If cmb_Habilitar_Personalizar_Menu.SelectedIndex = 0 Then
                X_Habilitar_Personalizacao_Menu = False
            Else
                X_Habilitar_Personalizacao_Menu = True
            End If
            frm_Principal.mnu_Opcao_Personalizada.Visible = X_Habilitar_Personalizacao_Menu

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The saved code is placed in Codigo_Pesquisado before Localizar runs, and the status
            ' bar only returns to ready once that call finishes.
            Codigo_Pesquisado = CLng(txt_Codigo.Text)

            Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            'Cancela o AddNew
            If TbFilial.State = 1 AndAlso Not TbFilial.BOF AndAlso Not TbFilial.EOF Then TbFilial.CancelUpdate()

            ' Just before this, the recordset's pending edit is cancelled when it is open (State
            ' 1) and on a row. This keeps the shared recordset from staying in edit mode for the
            ' next call. The message and this method's name then go to Trata_Erros.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
