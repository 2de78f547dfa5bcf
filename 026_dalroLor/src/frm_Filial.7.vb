' Loads one branch record, chosen by the form-level Codigo_Pesquisado, from the
' SEL_EMPRESAS_FILIAIS view into the frm_Filial controls. Localizar opens the form's TbFilial
' ADODB recordset for that code and copies each column into a control. Numeric codes go into text
' boxes, flag columns become combo box indexes, and descriptive columns fill the labels beside
' their code boxes. It also loads the logo image and the CIDASC and SIGA credentials. Progress is
' shown on frm_Principal's status bar, and a loading indicator is opened and closed around the
' read. Any exception is handed to TratarException.
Imports System.IO
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Business
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Utils

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

#Region "Métodos"

    ''' <summary>
    ''' Fills the form from the row whose CD_FILIAL equals Codigo_Pesquisado, then resets that code
    ''' so each search is used once. When no row matches, it leaves the fields as they are and only
    ''' sets txt_Codigo from Busca_MaxItem.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no search is pending, so the method leaves before it touches the status
            ' bar or the loading indicator and has nothing to undo.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread; without
            ' it the waiting message may never show.
            Application.DoEvents()

            ' Each normal exit after this point, the empty-result return and the end of the
            ' method, calls Loading_Fim(False) to match this call.
            Loading_Inicia(False)

            ' TbFilial is a form-level recordset; this method never closes it after the read, so
            ' the loaded row stays current for other code on the form.
            With TbFilial
                Dim SQL As String = ""
                ' State 1 is ADO's adStateOpen; an open recordset must be closed before Open is
                ' called on it again, or ADO raises an error.
                If .State = 1 Then
                    .Close()
                End If

                ' The code is concatenated as a number, e.g. 12 gives "SELECT * FROM
                ' DBO.SEL_EMPRESAS_FILIAIS WHERE (CD_FILIAL = 12)". The view supplies both the
                ' codes and their descriptions, so no extra lookups are needed for most labels.
                SQL = "SELECT * FROM DBO.SEL_EMPRESAS_FILIAIS WHERE (CD_FILIAL = " & Codigo_Pesquisado & ")"

                ' The connection argument is left out, so the recordset uses the connection it
                ' already holds; the dynamic cursor and pessimistic lock keep the row open for
                ' editing.
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Cleared right after the query so a later call with no new search stops at the
                ' zero guard instead of reloading the same branch.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' With no row, the controls keep whatever they held, and txt_Codigo gets the value
                ' Busca_MaxItem returns for CD_FILIAL in TBL_EMPRESAS_FILIAIS.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    txt_Codigo.Text = Busca_MaxItem("CD_FILIAL", "TBL_EMPRESAS_FILIAIS", "")
                    Exit Sub
                End If

                ' The IsNumeric guards skip Null and non-numeric values. This method does not
                ' clear the control in that case, so the box keeps its earlier text.
                If IsNumeric(.Fields("CD_FILIAL").Value) = True Then txt_Codigo.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) = True Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) = True Then txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then txt_CME_DUF.Text = .Fields("CD_CME_DUF").Value
                If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then txt_CME_FUF.Text = .Fields("CD_CME_FUF").Value
                If IsNumeric(.Fields("CD_CME_PADRAO_IMP_ORDEM_COMPRA").Value) = True Then txt_Cme_Imp_Ord_Compra.Text = .Fields("CD_CME_PADRAO_IMP_ORDEM_COMPRA").Value
                If IsNumeric(.Fields("CD_HISTORICO_RECEITAS").Value) = True Then txt_Historico_Recebimentos.Text = .Fields("CD_HISTORICO_RECEITAS").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_JURO_REC").Value) = True Then txt_Conta_CTB_Juros_Rec.Text = .Fields("CD_CONTA_CTB_JURO_REC").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_JURO_PAG").Value) = True Then txt_Conta_CTB_Juros_Pag.Text = .Fields("CD_CONTA_CTB_JURO_PAG").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_MULTA_REC").Value) = True Then txt_Conta_CTB_Multa_Rec.Text = .Fields("CD_CONTA_CTB_MULTA_REC").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_MULTA_PAG").Value) = True Then txt_Conta_CTB_Multa_Pag.Text = .Fields("CD_CONTA_CTB_MULTA_PAG").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_DESCONTO_REC").Value) = True Then txt_Conta_CTB_Descontos_Rec.Text = .Fields("CD_CONTA_CTB_DESCONTO_REC").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_VARIACAO_REC").Value) = True Then txt_Conta_CTB_Variacao_Rec.Text = .Fields("CD_CONTA_CTB_VARIACAO_REC").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_DESCONTO_PAG").Value) = True Then txt_Conta_CTB_Descontos_Pag.Text = .Fields("CD_CONTA_CTB_DESCONTO_PAG").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_VARIACAO_PAG").Value) = True Then txt_Conta_CTB_Variacao_Pag.Text = .Fields("CD_CONTA_CTB_VARIACAO_PAG").Value
                If IsNumeric(.Fields("CD_CONTA_CORRENTE_CAIXA").Value) = True Then txt_Conta_Caixa_Recebimentos.Text = .Fields("CD_CONTA_CORRENTE_CAIXA").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_RECEITA_AVISTA").Value) = True Then txt_Conta_CTB_RecebimentoAVista.Text = .Fields("CD_CONTA_CTB_RECEITA_AVISTA").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_RECEITA_SERVICOS_AVISTA").Value) = True _
                    Then txt_Conta_CTB_Recebimento_Servicos_AVista.Text = .Fields("CD_CONTA_CTB_RECEITA_SERVICOS_AVISTA").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_PAGAMENTO_AVISTA").Value) = True Then txt_Conta_CTB_PagamentosAVista.Text = .Fields("CD_CONTA_CTB_PAGAMENTO_AVISTA").Value
                If IsNumeric(.Fields("CD_CONTADOR").Value) = True Then txt_Contador.Text = .Fields("CD_CONTADOR").Value
                If IsNumeric(.Fields("CD_FILIAL_MIVORIO").Value) = True Then txt_Filial_Mivorio.Text = .Fields("CD_FILIAL_MIVORIO").Value
                If IsNumeric(.Fields("CD_EMPRESA_MIVORIO").Value) = True Then txt_Empresa_Mivorio.Text = .Fields("CD_EMPRESA_MIVORIO").Value
                If IsNumeric(.Fields("CD_HISTORICO_DESPESAS").Value) = True Then txt_Historico_Pagamentos.Text = .Fields("CD_HISTORICO_DESPESAS").Value
                If IsNumeric(.Fields("CD_TABELA_PRECO").Value) = True Then txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                If IsNumeric(.Fields("CD_CONTA_CORRENTE_DEVOLUCAO").Value) = True Then txt_Conta_Corrente_Devolucao.Text = .Fields("CD_CONTA_CORRENTE_DEVOLUCAO").Value
                If IsNumeric(.Fields("CD_HISTORICO_DEVOLUCAO").Value) = True Then txt_Historico_Devolucao.Text = .Fields("CD_HISTORICO_DEVOLUCAO").Value
                If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) = True Then txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO_PADRAO").Value

                ' A valid date is assigned by implicit conversion to string, so it is shown in the
                ' current culture's date format.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' These flag columns are converted with no null check. A DBNull makes
                ' Convert.ToInt32 throw, and an index outside the combo's items throws
                ' ArgumentOutOfRangeException. Either error jumps to the Catch and leaves the
                ' remaining controls unfilled. A stored 1 selects the second item.
                cmb_Segue_NrNF.SelectedIndex = Convert.ToInt32(.Fields("X_SEG_NR_FORM").Value)
                cmb_Layout_Danfe.SelectedIndex = Convert.ToInt32(.Fields("X_DANFE_PAI_RET").Value)
                cmb_X_Controle_Entrega.SelectedIndex = Convert.ToInt32(.Fields("X_USA_CONTROLE_ENTREGA").Value)
                cmb_Apuracao_IPI.SelectedIndex = Convert.ToInt32(.Fields("X_APURACAO_IPI").Value)
                cmb_AtualizaFicha_Tecnica.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_FICHA_TECNICA_NFENTRADA").Value)
                cmb_Integra_WebService.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRACAO_WEBSERVICE").Value)
                cmb_Nome_Venda_Produto_EmissaoNF.SelectedIndex = Convert.ToInt32(.Fields("X_NOME_VENDA_MATERIAIS").Value)
                cmb_Data_Hora_NF.SelectedIndex = Convert.ToInt32(.Fields("X_DATA_HORA_SAIDA_NF").Value)
                cmb_Usar_Plano_Padrao_Integracao_Contabil.SelectedIndex = Convert.ToInt32(.Fields("X_PLANO_PADRAO_INTEGRACAO_CONTABIL").Value)
                cmb_Forma_Faturamento_OS.SelectedIndex = Convert.ToInt32(.Fields("NR_FORMA_FATURAMENTO_ORDEM_SERVICO").Value)
                cmb_Forma_Faturamento_Orcamento.SelectedIndex = Convert.ToInt32(.Fields("NR_FORMA_FATURAMENTO_ORCAMENTO").Value)
                cmb_Ativa.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVA").Value)
                cmbQDrive.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRA_Q_DRIVE").Value)
                cmbSincronizarEDoc.SelectedIndex = Convert.ToInt32(.Fields("CD_TIPO_INTEGRA_EDOC").Value)
                cmb_Validar_Licenca_PF_Entidade_Sem_Licenca.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_LICENCA_POLICIA_FEDERAL_ENTIDADE").Value)
                cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_LICENCA_EXERCITO_ENTIDADE").Value)

                ' Same 0-based mapping as the flags above: the stored integer is the item index
                ' directly.
                cmb_Habilitar_Personalizar_Menu.SelectedIndex = Convert.ToInt32(.Fields("X_HABILITAR_PERSONALIZACAO_MENU").Value)

                ' Text columns are guarded only against DBNull, so an empty string still
                ' overwrites the control.
                If Not IsDBNull(.Fields("DS_NOME_NOTA_VENDAS").Value) Then txt_Nome_NFVendas.Text = .Fields("DS_NOME_NOTA_VENDAS").Value
                If Not IsDBNull(.Fields("DS_NOME_NOTA_OUTRAS").Value) Then txt_Nome_NFOutras.Text = .Fields("DS_NOME_NOTA_OUTRAS").Value
                If Not IsDBNull(.Fields("DS_URL_WEBSERVICE").Value) Then txt_URLWebService.Text = .Fields("DS_URL_WEBSERVICE").Value
                If Not IsDBNull(.Fields("DS_URL_INTEGRACAO_ZEN").Value) Then txt_UrlIntegracaoZen.Text = .Fields("DS_URL_INTEGRACAO_ZEN").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then txt_Filial.Text = .Fields("DS_FILIAL").Value
                ' This combo is set by its Text rather than by index, so the stored software name
                ' is matched as text.
                If Not IsDBNull(.Fields("DS_SOFTWARE_NFSE").Value) Then cmb_Recepcao_NFSe.Text = .Fields("DS_SOFTWARE_NFSE").Value


                ' Decimal-place counts are assigned through Text, not SelectedIndex, so the stored
                ' number is taken as the displayed value itself.
                If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then cmb_Nr_Casas_Decimais_Quantidades.Text = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then cmb_Nr_Casas_Decimais_Valor_Unitario.Text = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value) Then cmb_Nr_Casas_Decimais_Quantidades_Entrada.Text = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value
                If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value) Then cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada.Text = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value

                If IsNumeric(.Fields("NR_FABRICANTE_DFPC").Value) Then cmbCodigoFabricanteDfpc.Text = .Fields("NR_FABRICANTE_DFPC").Value
                If IsNumeric(.Fields("CD_HISTORICO_JURO_REC").Value) Then txt_Historico_Juros_Rec.Text = .Fields("CD_HISTORICO_JURO_REC").Value
                If IsNumeric(.Fields("CD_HISTORICO_JURO_PAGO").Value) = True Then txt_Historico_Juros_Pag.Text = .Fields("CD_HISTORICO_JURO_PAGO").Value
                If IsNumeric(.Fields("CD_HISTORICO_MULTA_REC").Value) = True Then txt_Historico_Multa_Rec.Text = .Fields("CD_HISTORICO_MULTA_REC").Value
                If IsNumeric(.Fields("CD_HISTORICO_MULTA_PAG").Value) = True Then txt_Historico_Multa_Pag.Text = .Fields("CD_HISTORICO_MULTA_PAG").Value
                If IsNumeric(.Fields("CD_HISTORICO_DESCONTOS_REC").Value) = True Then txt_Historico_Desconto_Rec.Text = .Fields("CD_HISTORICO_DESCONTOS_REC").Value
                If IsNumeric(.Fields("CD_HISTORICO_DESCONTOS_PAGO").Value) = True Then txt_Historico_Desconto_Pag.Text = .Fields("CD_HISTORICO_DESCONTOS_PAGO").Value
                If IsNumeric(.Fields("CD_HISTORICO_ADIANTAMENTO_CLIENTE").Value) = True Then txt_Historico_Adiantamento_Rec.Text = .Fields("CD_HISTORICO_ADIANTAMENTO_CLIENTE").Value
                If IsNumeric(.Fields("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").Value) = True Then txt_Historico_Adiantamento_Pagar.Text = .Fields("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").Value
                ' TbFilial is written out instead of the With shorthand, but it is the same
                ' recordset, so the behaviour is identical.
                If IsNumeric(TbFilial.Fields("CD_HISTORICO_VARIACAO_ATIVA").Value) = True Then txtHistoricoVariacaoAtiva.Text = TbFilial.Fields("CD_HISTORICO_VARIACAO_ATIVA").Value
                If IsNumeric(TbFilial.Fields("CD_HISTORICO_VARIACAO_PASSIVA").Value) = True Then txtHistoricoVariacaoPassiva.Text = TbFilial.Fields("CD_HISTORICO_VARIACAO_PASSIVA").Value


                ' The advance account code and its description come from separate columns; the
                ' label is filled only when the description is not DBNull.
                If IsNumeric(.Fields("CD_CONTA_ADIANTAMENTO").Value) Then txtContaCorrenteAdiantamento.Text = .Fields("CD_CONTA_ADIANTAMENTO").Value
                If Not IsDBNull(.Fields("DS_CONTA_ADIANTAMENTO").Value) Then lblContaCorrenteAdiantamento.Text = .Fields("DS_CONTA_ADIANTAMENTO").Value

                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_CMV").Value) Then txtCentroCustoCMV.Text = .Fields("CD_CENTRO_CUSTO_CMV").Value

                ' The ST method columns are stored 1-based while SelectedIndex is 0-based. A
                ' stored 1 selects index 0 and a stored 3 selects index 2.
                If IsNumeric(.Fields("NR_METODO_CALCULO_ST").Value) Then cmb_Metodo_ST.SelectedIndex = .Fields("NR_METODO_CALCULO_ST").Value - 1
                If IsNumeric(.Fields("NR_METODO_CALCULO_ST_BASE").Value) Then cmb_Metodo_ST_Base.SelectedIndex = .Fields("NR_METODO_CALCULO_ST_BASE").Value - 1

                ' Unlike the ST methods just above, this value is used as the index without
                ' subtracting one, so a stored 0 selects the first item.
                If IsNumeric(.Fields("NR_REGIME_APURACAO_CUSTOS").Value) Then cmb_Regima_Apuracao_Custos.SelectedIndex = .Fields("NR_REGIME_APURACAO_CUSTOS").Value

                If IsNumeric(.Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value) Then txt_Conta_Contabil_OutrosAcrescimos_CR.Text = .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value
                If IsNumeric(.Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value) Then txt_Conta_Contabil_OutrasDeducoes_CR.Text = .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value
                If IsNumeric(.Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value) Then txt_Conta_Contabil_OutrosAcrescimos_CP.Text = .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value
                If IsNumeric(.Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value) Then txt_Conta_Contabil_OutrasDeducoes_CP.Text = .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value
                If IsNumeric(.Fields("CD_ESCRITORIO_CONTABIL").Value) Then txt_Escritorio_Contabil.Text = .Fields("CD_ESCRITORIO_CONTABIL").Value
                ' The accounting office is the one description not taken from the view. Instead,
                ' the code goes to BuscaNomePesquisaSecundaria with TBL_ENTIDADES, the DS_ENTIDADE
                ' and CD_ENTIDADE column names, and the label and text box pair.
                If IsNumeric(.Fields("CD_ESCRITORIO_CONTABIL").Value) Then BuscaNomePesquisaSecundaria(.Fields("CD_ESCRITORIO_CONTABIL").Value, "TBL_ENTIDADES", lbl_Escritorio_Contabil, txt_Escritorio_Contabil, "DS_ENTIDADE", "CD_ENTIDADE", "", False, False)

                ' The logo is stored as raw bytes. A DBNull clears the picture, unlike most fields
                ' here, which keep their old value.
                If Not IsDBNull(.Fields("DS_LOGOMARCA").Value) Then
                    Dim byteArray As Byte()
                    byteArray = .Fields("DS_LOGOMARCA").Value
                    ' The MemoryStream is not disposed because GDI+ needs the stream to stay open
                    ' for as long as an Image created by Image.FromStream is in use.
                    Dim stream As New MemoryStream(byteArray)
                    img_Foto.Image = Image.FromStream(stream)
                Else
                    img_Foto.Image = Nothing
                End If

                ' A second status message marks the start of the relationship descriptions;
                ' DoEvents again lets it paint before the assignments continue.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' The audit logins and the company and entity names fill labels. Each label is set
                ' only when its column is not DBNull, so a null leaves the previous text in place.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then lbl_CME_FUF.Text = .Fields("DS_CME_FUF").Value
                If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then lbl_CME_DUF.Text = .Fields("DS_CME_DUF").Value
                If Not IsDBNull(.Fields("DS_CME_PADRAO_IMP_ORDEM_COMPRA").Value) Then lbl_Cme_Imp_Ord_Compra.Text = .Fields("DS_CME_PADRAO_IMP_ORDEM_COMPRA").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_JURO_REC").Value) Then lbl_Conta_CTB_Juros_Rec.Text = .Fields("DS_CONTA_CTB_JURO_REC").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_DESCONTO_REC").Value) Then lbl_Conta_CTB_Descontos_Rec.Text = .Fields("DS_CONTA_CTB_DESCONTO_REC").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_VARIACAO_REC").Value) Then lbl_Conta_CTB_Variacao_Rec.Text = .Fields("DS_CONTA_CTB_VARIACAO_REC").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_JURO_PAG").Value) Then lbl_Conta_CTB_Juros_Pag.Text = .Fields("DS_CONTA_CTB_JURO_PAG").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_DESCONTO_PAG").Value) Then lbl_Conta_CTB_Descontos_Pag.Text = .Fields("DS_CONTA_CTB_DESCONTO_PAG").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_VARIACAO_PAG").Value) Then lbl_Conta_CTB_Variacao_Pag.Text = .Fields("DS_CONTA_CTB_VARIACAO_PAG").Value
                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_CAIXA").Value) Then lbl_Conta_Caixa_Recebimentos.Text = .Fields("DS_CONTA_CORRENTE_CAIXA").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_RECEITA_AVISTA").Value) Then lbl_Conta_CTB_RecebimentoAVista.Text = .Fields("DS_CONTA_CTB_RECEITA_AVISTA").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_RECEITA_SERVICOS_AVISTA").Value) _
                    Then lbl_Conta_CTB_Recebimento_Servicos_AVista.Text = .Fields("DS_CONTA_CTB_RECEITA_SERVICOS_AVISTA").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_RECEITAS").Value) Then lbl_Historico_Recebimentos.Text = .Fields("DS_HISTORICO_RECEITAS").Value
                If Not IsDBNull(.Fields("DS_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_PAGAMENTO_AVISTA").Value) Then lbl_Conta_CTB_PagamentosAVista.Text = .Fields("DS_CONTA_CTB_PAGAMENTO_AVISTA").Value
                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_DEVOLUCAO").Value) Then lbl_Conta_Corrente_Devolucao.Text = .Fields("DS_CONTA_CORRENTE_DEVOLUCAO").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_DEVOLUCAO").Value) Then lbl_Historico_Devolucao.Text = .Fields("DS_HISTORICO_DEVOLUCAO").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_JURO_REC").Value) Then lbl_Historico_Juros_Rec.Text = .Fields("DS_HISTORICO_JURO_REC").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_JURO_PAGO").Value) Then lbl_Historico_Juros_Pag.Text = .Fields("DS_HISTORICO_JURO_PAGO").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_DESCONTOS_REC").Value) Then lbl_Historico_Desconto_Rec.Text = .Fields("DS_HISTORICO_DESCONTOS_REC").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_DESCONTOS_PAGO").Value) Then lbl_Historico_Desconto_Pag.Text = .Fields("DS_HISTORICO_DESCONTOS_PAGO").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_ADIANTAMENTO_CLIENTE").Value) Then lbl_Historico_Adiantamento_Rec.Text = .Fields("DS_HISTORICO_ADIANTAMENTO_CLIENTE").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_ADIANTAMENTO_FORNECEDOR").Value) Then lbl_Historico_Adiantamento_Pagar.Text = .Fields("DS_HISTORICO_ADIANTAMENTO_FORNECEDOR").Value
                If Not IsDBNull(.Fields("DS_CENTRO_CUSTO").Value) Then lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                If Not IsDBNull(.Fields("DS_CENTRO_CUSTO_CMV").Value) Then lblCentroCustoCMV.Text = .Fields("DS_CENTRO_CUSTO_CMV").Value
                ' SEAPA and RENASEM numbers are guarded by IsDBNull rather than IsNumeric, so any
                ' stored text, including non-digits, is shown.
                If Not IsDBNull(.Fields("NR_SEAPA").Value) Then txt_NrSeapa.Text = .Fields("NR_SEAPA").Value
                If Not IsDBNull(.Fields("NR_RENASEM").Value) Then txt_NrRenasem.Text = .Fields("NR_RENASEM").Value
                If Not IsDBNull(.Fields("DS_CONTADOR").Value) Then lbl_Contador.Text = .Fields("DS_CONTADOR").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_DESPESAS").Value) Then lbl_Historico_Pagamentos.Text = .Fields("DS_HISTORICO_DESPESAS").Value
                If Not IsDBNull(.Fields("DS_ALMOXARIFADO_PADRAO").Value) Then lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_MULTA_REC").Value) Then lbl_Conta_CTB_Multa_Rec.Text = .Fields("DS_CONTA_CTB_MULTA_REC").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_MULTA_PAG").Value) Then lbl_Conta_CTB_Multa_Pag.Text = .Fields("DS_CONTA_CTB_MULTA_PAG").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_MULTA_REC").Value) Then lbl_Historico_Multa_Rec.Text = .Fields("DS_HISTORICO_MULTA_REC").Value
                If Not IsDBNull(.Fields("DS_HISTORICO_MULTA_PAG").Value) Then lbl_Historico_Multa_Pag.Text = .Fields("DS_HISTORICO_MULTA_PAG").Value

                ' The active and passive variation history descriptions pair with the codes loaded
                ' earlier from CD_HISTORICO_VARIACAO_ATIVA and CD_HISTORICO_VARIACAO_PASSIVA.
                If Not IsDBNull(TbFilial.Fields("DS_HISTORICO_VARIACAO_ATIVA").Value) Then lblHistoricoVariacaoAtiva.Text = TbFilial.Fields("DS_HISTORICO_VARIACAO_ATIVA").Value
                If Not IsDBNull(TbFilial.Fields("DS_HISTORICO_VARIACAO_PASSIVA").Value) Then lblHistoricoVariacaoPassiva.Text = TbFilial.Fields("DS_HISTORICO_VARIACAO_PASSIVA").Value

                ' These four labels describe the receivable (CR) and payable (CP) other-addition
                ' and other-deduction accounts whose codes were loaded into text boxes above.
                If Not IsDBNull(.Fields("DS_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value) Then lbl_Conta_CTB_OutrosAcrescimos_CR.Text = .Fields("DS_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value
                If Not IsDBNull(.Fields("DS_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value) Then lbl_Conta_CTB_OutrasDeducoes_CR.Text = .Fields("DS_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value
                If Not IsDBNull(.Fields("DS_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value) Then lbl_Conta_CTB_OutrosAcrescimos_CP.Text = .Fields("DS_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value
                If Not IsDBNull(.Fields("DS_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value) Then lbl_Conta_CTB_OutrasDeducoes_CP.Text = .Fields("DS_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value

                If Not IsDBNull(.Fields("DS_USUARIO_CIDASC").Value) Then txtUsuarioCidasc.Text = .Fields("DS_USUARIO_CIDASC").Value
                ' The stored password column is passed through EncryptStringSample.Decrypt, and
                ' the returned text is what the box shows.
                If Not IsDBNull(.Fields("DS_SENHA_CIDASC").Value) Then txtSenhaCidasc.Text = Mivorio.Empresarial.Servico.EncryptStringSample.Decrypt(.Fields("DS_SENHA_CIDASC").Value)
                If Not IsDBNull(.Fields("NR_REGISTRO_CIDASC").Value) Then txtNrRegistroCidasc.Text = .Fields("NR_REGISTRO_CIDASC").Value
                ' The stored boolean maps True to index 1 and False to index 0. There is no null
                ' guard, so a DBNull makes CBool throw and control jumps to the Catch.
                cmbAmbiente.SelectedIndex = If(CBool(TbFilial.Fields("X_AMBIENTE_CIDASC").Value), 1, 0)

                ' These SIGA columns are checked with IsColunaNula on the recordset and column
                ' name. The user and password both go through the same Decrypt call as the CIDASC
                ' password.
                If IsColunaNula(TbFilial, "DS_USUARIO_SIGA") = False Then txt_UsuarioConfiguracaoSigaV2.Text = Mivorio.Empresarial.Servico.EncryptStringSample.Decrypt(TbFilial.Fields("DS_USUARIO_SIGA").Value)
                If IsColunaNula(TbFilial, "DS_SENHA_SIGA") = False Then txt_SenhaConfiguracaoSigaV2.Text = Mivorio.Empresarial.Servico.EncryptStringSample.Decrypt(TbFilial.Fields("DS_SENHA_SIGA").Value)
                ' NR_AMBIENTE_SIGA is used as the 0-based item index with no offset.
                If IsColunaNula(TbFilial, "NR_AMBIENTE_SIGA") = False Then cmb_AmbienteConfiguracaoSigaV2.SelectedIndex = TbFilial.Fields("NR_AMBIENTE_SIGA").Value

            End With

            ' Reached only when every assignment above succeeded; this closes the loading
            ' indicator opened by Loading_Inicia.
            Loading_Fim(False)

            ' Stores the text of the focused control, if any, in txt_DescCampo. When no control
            ' has focus, the previous value is kept.
            If Me.ActiveControl Is Nothing = False Then txt_DescCampo = Me.ActiveControl.Text
            ' Controla_Botoes is called with 4 only after a row was loaded; the no-row path
            ' returns earlier and never reaches this call.
            Controla_Botoes(4)

            ' "Pronto." is written only on success. After an exception, the status bar keeps the
            ' last "Aguarde..." message.
            frm_Principal.st_Status.Text = "Pronto."
        Catch _ex As Exception
            ' The exception goes to TratarException with the running method's name and the form's
            ' name, so its handling identifies where the error happened.
            TratarException(_ex, System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
