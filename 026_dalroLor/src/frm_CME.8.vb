' Loads one saved record, chosen by the code in Variaveis.Codigo_Pesquisado, from the SEL_CME view
' into this form's text boxes, labels and combo boxes. Localizar opens the TbCME recordset for
' that code and resets the shared search code to 0. It then copies each column into its control:
' plain values only when they pass IsNumeric, IsDBNull or IsDate guards, combo selections by
' turning stored numbers or flags into indexes, and description labels either from joined view
' columns or from lookups through _contexto and Busca_Campo_Tabela. Several branches depend on
' state set outside this method: cdUtilizaAPI, _configuracaoNfse, the filial's NFS-e software
' value read at the start, and the UF shown on frm_Principal. Status text on frm_Principal follows
' the progress, and any exception stops the fill and goes to Trata_Erros.
#Region "Imports"

Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Contabilidade
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports ClassificacaoTributariaCstIbCb = Mivorio.Empresarial.Entities.Contabilidade.ClassificacaoTributaria

#End Region

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    ''' <summary>
    ''' Fills the form from the record whose code is in Variaveis.Codigo_Pesquisado. It returns at
    ''' once when that code is 0. When no row comes back, it leaves txt_Codigo holding the
    ''' Busca_MaxItem result. Otherwise it copies the row into the controls and calls
    ''' Controla_Botoes(4). A control whose column fails its guard keeps the text or selection it
    ''' had before the call, so what the form shows afterwards also depends on what it showed
    ''' beforehand.
    ''' </summary>
    Private Sub Localizar()

        ' All the work, including the early exits, sits inside this Try. A failed conversion or an
        ' out-of-range SelectedIndex anywhere below stops the fill at that statement and reports
        ' through Trata_Erros, and every control after the failing statement keeps its earlier
        ' value.
        Try

            ' A code of 0 means there is nothing to look up. The code is reset to 0 right after
            ' the recordset opens, so a second call made without a new search value returns here.
            If Variaveis.Codigo_Pesquisado = 0 Then Return

            Type_Cast(Me)

            ' The status text is set and DoEvents is called so the status bar repaints before the
            ' blocking database work that follows. The same pair of steps is repeated before the
            ' devolution lookup and before the relationship labels are filled.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            ' Paired with Loading_Fim(False) on the branch where no row is found, both with the
            ' same False argument.
            Loading_Inicia(False)

            GerarNaturezaOperacao()

            ' Reads DS_SOFTWARE_NFSE from TBL_EMPRESAS_FILIAIS for the current filial and empresa,
            ' passing this method's name and the form's name along with the column, table and
            ' filter. The value is used only later, to choose how the ISSQN taxation combo is
            ' mapped from the stored number.
            Dim softwareNfse As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                            Me.Name,
                                                            "DS_SOFTWARE_NFSE",
                                                            "TBL_EMPRESAS_FILIAIS",
                                                            "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa,
                                                            "",
                                                            "")

            ' Both panels are visible only when cdUtilizaAPI equals exactly 4; for any other
            ' value, including 3, they are hidden. Visibility is decided before the record is read
            ' and does not depend on it.
            pnlTipoRetencaoISSQN.Visible = cdUtilizaAPI = 4
            pnlDescontarDeducoes.Visible = cdUtilizaAPI = 4

            ' Cleared here because the retention type is assigned further down only when
            ' NR_TIPO_RET_ISSQN is not null. Without this reset, a record with a null value would
            ' keep the previous record's selection.
            cmbTipoRetencaoISSQN.SelectedIndex = -1

            With TbCME
                Dim _strSql As String = ""

                ' An ADO recordset cannot be opened while it is already open (State 1 is
                ' adStateOpen), so the recordset left over from the previous search is closed
                ' first.
                If .State = 1 Then .Close()

                ' Selects every column of the SEL_CME view for the row whose CD_CME equals the
                ' searched code.
                _strSql = "SELECT * FROM DBO.SEL_CME WHERE (CD_CME = " & Variaveis.Codigo_Pesquisado & ")"

                ' No connection argument is passed, so the recordset's own ActiveConnection is
                ' used. The cursor is dynamic with pessimistic locking. Only the current row is
                ' read below, since the code never moves the cursor.
                .Open(_strSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                'Adicionado para funcionar a rotina de cópia, pois buscar_Registro não zera essa variavel
                'Quando é a própria rotina que chama para localizar 
                Variaveis.Codigo_Pesquisado = 0

                _strSql = String.Empty

                ' Treats both 0 and -1 as no record; ADO reports -1 when the provider cannot
                ' determine the count. In that case the code box gets Busca_MaxItem's result for
                ' CD_CME in TBL_CME, and the method leaves without touching the other controls,
                ' calling Controla_Botoes or setting the status to Pronto.
                If TbCME.RecordCount <= 0 Then

                    txt_Codigo.Text = Busca_MaxItem("CD_CME", "TBL_CME", "")

                    Loading_Fim(False)

                    Exit Sub

                End If

                ' Each numeric column is copied only when IsNumeric accepts it. IsNumeric is False
                ' for DBNull, so a null leaves the box with its previous text rather than clearing
                ' it. For example, a null CD_CFOP_SERVICO keeps whatever txt_CFOP_Servico showed
                ' before.
                If IsNumeric(TbCME.Fields("CD_CME").Value) = True Then txt_Codigo.Text = TbCME.Fields("CD_CME").Value
                If IsNumeric(TbCME.Fields("CD_CFOP_CONTRIBUINTE").Value) = True Then txt_CFOP_Contribuinte.Text = TbCME.Fields("CD_CFOP_CONTRIBUINTE").Value
                If IsNumeric(TbCME.Fields("CD_CFOP_NAO_CONTRIBUINTE").Value) = True Then txt_CFOP_NContribuinte.Text = TbCME.Fields("CD_CFOP_NAO_CONTRIBUINTE").Value
                If IsNumeric(TbCME.Fields("CD_CFOP_SERVICO").Value) = True Then txt_CFOP_Servico.Text = TbCME.Fields("CD_CFOP_SERVICO").Value
                If IsNumeric(TbCME.Fields("CD_CFOP_ECF").Value) = True Then txt_CFOP_ECF.Text = TbCME.Fields("CD_CFOP_ECF").Value
                If IsNumeric(TbCME.Fields("CD_EMPRESA").Value) = True Then txt_Empresa.Text = TbCME.Fields("CD_EMPRESA").Value
                If IsNumeric(TbCME.Fields("CD_SITTRIBUTARIA_IPI_ENTRADA").Value) = True Then txt_SitTributaria_IPI_Entrada.Text = TbCME.Fields("CD_SITTRIBUTARIA_IPI_ENTRADA").Value
                If IsNumeric(TbCME.Fields("CD_SITTRIBUTARIA_IPI_SAIDA").Value) = True Then txt_SitTributaria_IPI_Saida.Text = TbCME.Fields("CD_SITTRIBUTARIA_IPI_SAIDA").Value
                If IsNumeric(TbCME.Fields("CD_SITTRIBUTARIA_COFINS_ENTRADA").Value) = True Then txt_SitTributaria_COFINS_Entrada.Text = TbCME.Fields("CD_SITTRIBUTARIA_COFINS_ENTRADA").Value
                If IsNumeric(TbCME.Fields("CD_SITTRIBUTARIA_COFINS_SAIDA").Value) = True Then txt_SitTributaria_COFINS_Saida.Text = TbCME.Fields("CD_SITTRIBUTARIA_COFINS_SAIDA").Value
                If IsNumeric(TbCME.Fields("CD_SITTRIBUTARIA_PIS_ENTRADA").Value) = True Then txt_SitTributaria_PIS_Entrada.Text = TbCME.Fields("CD_SITTRIBUTARIA_PIS_ENTRADA").Value
                If IsNumeric(TbCME.Fields("CD_SITTRIBUTARIA_PIS_SAIDA").Value) = True Then txt_SitTributaria_PIS_Saida.Text = TbCME.Fields("CD_SITTRIBUTARIA_PIS_SAIDA").Value
                ' The ISS code is hidden in one case only: an NFS-e configuration is loaded, its
                ' UtilizaApi is not 3, and the stored code is 15; then the box is blanked.
                ' UtilizaApi 2 with code 15 gives an empty box, while UtilizaApi 3 with code 15,
                ' or no configuration at all, shows 15. The ISS label further down applies the
                ' same test.
                If IsNumeric(TbCME.Fields("CD_SITTRIBUTARIA_ISS").Value) = True Then
                    If _configuracaoNfse IsNot Nothing Then
                        If _configuracaoNfse.UtilizaApi <> 3 AndAlso TbCME.Fields("CD_SITTRIBUTARIA_ISS").Value = 15 Then
                            txt_SitTributaria_ISS.Text = ""
                        Else
                            txt_SitTributaria_ISS.Text = TbCME.Fields("CD_SITTRIBUTARIA_ISS").Value
                        End If
                    Else
                        txt_SitTributaria_ISS.Text = TbCME.Fields("CD_SITTRIBUTARIA_ISS").Value
                    End If
                End If

                ' DS_SITTRIBUTARIA also passes through IsNumeric, so a value in it that is not
                ' numeric is never copied into txt_SitTributaria.
                If IsNumeric(TbCME.Fields("DS_SITTRIBUTARIA").Value) = True Then txt_SitTributaria.Text = TbCME.Fields("DS_SITTRIBUTARIA").Value
                If IsNumeric(TbCME.Fields("CD_TIPO_DOCUMENTO_VENDA_ORDEM").Value) = True Then txt_TipoDoc.Text = TbCME.Fields("CD_TIPO_DOCUMENTO_VENDA_ORDEM").Value
                If IsNumeric(TbCME.Fields("NR_PERCENTUAL_DIFERIDO").Value) = True Then txt_PrDiferimento.Text = TbCME.Fields("NR_PERCENTUAL_DIFERIDO").Value
                If IsNumeric(TbCME.Fields("NR_PERCENTUAL_IRRF_PRODUTO").Value) = True Then txt_PrIRRFProduto.Text = TbCME.Fields("NR_PERCENTUAL_IRRF_PRODUTO").Value
                If IsNumeric(TbCME.Fields("NR_PERCENTUAL_CSLL_PRODUTO").Value) = True Then txt_PrCSLLProduto.Text = TbCME.Fields("NR_PERCENTUAL_CSLL_PRODUTO").Value
                If IsNumeric(TbCME.Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value) = True Then txt_Tipo_Credito_PisCofins.Text = TbCME.Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value
                If IsNumeric(TbCME.Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value) = True Then txt_Tipo_Debito_PisCofins.Text = TbCME.Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value
                If IsNumeric(TbCME.Fields("CD_OPERACAO_FISCAL").Value) = True Then txt_Operacao_ST.Text = TbCME.Fields("CD_OPERACAO_FISCAL").Value
                If IsNumeric(TbCME.Fields("CD_OPERACAO_FISCAL_BENEFICIO").Value) = True Then txt_Operacao.Text = TbCME.Fields("CD_OPERACAO_FISCAL_BENEFICIO").Value
                If IsNumeric(TbCME.Fields("CD_OPERACAO_FISCAL_BENEFICIO_PRESUMIDO").Value) = True Then txtCodigoBeneficioPresumido.Text = TbCME.Fields("CD_OPERACAO_FISCAL_BENEFICIO_PRESUMIDO").Value
                ' Called right after txtCodigoBeneficioPresumido is filled, so it runs with this
                ' record's code already in that box.
                buscaBeneficioFiscalPresumido()
                If IsNumeric(TbCME.Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value) = True Then txt_NrAliquota_Tributo_NF.Text = TbCME.Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value
                If IsNumeric(TbCME.Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value) = True Then txt_NrAliquota_Tributo_NF_Importacao.Text = TbCME.Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value
                ' Text rule columns skip only nulls. An empty string from the database is still
                ' copied and so clears the box.
                If IsDBNull(TbCME.Fields("DS_CME").Value) = False Then txt_Natureza.Text = TbCME.Fields("DS_CME").Value
                If IsDBNull(TbCME.Fields("DS_EXTENSAO_CONTABIL").Value) = False Then txt_Extensao_Contabil.Text = TbCME.Fields("DS_EXTENSAO_CONTABIL").Value
                If IsDBNull(TbCME.Fields("DS_EXTENSAO_CONTABIL_AVISTA").Value) = False Then txt_Extensao_Contabil_AVista.Text = TbCME.Fields("DS_EXTENSAO_CONTABIL_AVISTA").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_CUSTO_FINAL").Value) = False Then txt_Regra_Custo_Final.Text = TbCME.Fields("DS_REGRA_CUSTO_FINAL").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_OBS_NF").Value) = False Then txt_Regra_OBS_NF.Text = TbCME.Fields("DS_REGRA_OBS_NF").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_OBS_ITEM").Value) = False Then txt_Regra_OBS_Item.Text = TbCME.Fields("DS_REGRA_OBS_ITEM").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_BASE_ICMS").Value) = False Then txt_Regra_Base_ICMS.Text = TbCME.Fields("DS_REGRA_BASE_ICMS").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_BASE_ICMSST").Value) = False Then txt_Regra_Base_ICMSST.Text = TbCME.Fields("DS_REGRA_BASE_ICMSST").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_ICMS").Value) = False Then txt_Regra_Valor_ICMS.Text = TbCME.Fields("DS_REGRA_VALOR_ICMS").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_ICMSST").Value) = False Then txt_Regra_Valor_ICMSST.Text = TbCME.Fields("DS_REGRA_VALOR_ICMSST").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_BASE_IPI").Value) = False Then txt_Regra_Base_IPI.Text = TbCME.Fields("DS_REGRA_BASE_IPI").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_IPI").Value) = False Then txt_Regra_Valor_IPI.Text = TbCME.Fields("DS_REGRA_VALOR_IPI").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_BASE_PIS").Value) = False Then txt_Regra_Base_PIS.Text = TbCME.Fields("DS_REGRA_BASE_PIS").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_PIS").Value) = False Then txt_Regra_Valor_PIS.Text = TbCME.Fields("DS_REGRA_VALOR_PIS").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_BASE_COFINS").Value) = False Then txt_Regra_Base_Cofins.Text = TbCME.Fields("DS_REGRA_BASE_COFINS").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_COFINS").Value) = False Then txt_Regra_Valor_Cofins.Text = TbCME.Fields("DS_REGRA_VALOR_COFINS").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_RECEITA_PIS_COFINS").Value) = False Then txt_Regra_Receita_PIS_Cofins.Text = TbCME.Fields("DS_REGRA_RECEITA_PIS_COFINS").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_PIS_RETIDO").Value) = False Then txt_Regra_Valor_Pis_Retido.Text = TbCME.Fields("DS_REGRA_VALOR_PIS_RETIDO").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_COFINS_RETIDO").Value) = False Then txt_Regra_Valor_Cofins_Retido.Text = TbCME.Fields("DS_REGRA_VALOR_COFINS_RETIDO").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_CUSTO_OPERACAO").Value) = False Then txt_Regra_Custo_Operacao.Text = TbCME.Fields("DS_REGRA_CUSTO_OPERACAO").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_BASE_ICMS_ST_GNRE").Value) = False Then txt_Regra_Base_ICMS_ST_GNRE.Text = TbCME.Fields("DS_REGRA_BASE_ICMS_ST_GNRE").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_ICMS_ST_GNRE").Value) = False Then txt_Regra_Valor_ICMS_ST_GNRE.Text = TbCME.Fields("DS_REGRA_VALOR_ICMS_ST_GNRE").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_ICMS_GNRE").Value) = False Then txt_Regra_Valor_ICMS_GNRE.Text = TbCME.Fields("DS_REGRA_VALOR_ICMS_GNRE").Value
                If IsDBNull(TbCME.Fields("CD_ENQUADRAMENTO").Value) = False Then txtEnquadramentoIPI.Text = TbCME.Fields("CD_ENQUADRAMENTO").Value
                ' DS_OBS is written to the enquadramento label, not to a text box, and that label
                ' keeps its old text when DS_OBS is null.
                If IsDBNull(TbCME.Fields("DS_OBS").Value) = False Then lblEnquadramentoIPI.Text = TbCME.Fields("DS_OBS").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_BASE_CREDITO_ICMS_ST").Value) = False Then txt_Regra_Base_Credito_ICMSST.Text = TbCME.Fields("DS_REGRA_BASE_CREDITO_ICMS_ST").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_CREDITO_ICMS_ST").Value) = False Then txt_Regra_Valor_Credito_ICMSST.Text = TbCME.Fields("DS_REGRA_VALOR_CREDITO_ICMS_ST").Value
                If IsDBNull(TbCME.Fields("NR_OPERACAO_ANP").Value) = False Then txt_Operacao_ANP.Text = TbCME.Fields("NR_OPERACAO_ANP").Value
                If IsDBNull(TbCME.Fields("NR_OPERACAO_ANP_NAO_REGULADO").Value) = False Then txt_Operacao_ANP_Nao_Regulados.Text = TbCME.Fields("NR_OPERACAO_ANP_NAO_REGULADO").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_BASE_CALCULO_ICMS_UF_DESTINO").Value) = False Then txt_Regra_DIFAL_Base_ICMS_UF_Destino.Text = TbCME.Fields("DS_REGRA_BASE_CALCULO_ICMS_UF_DESTINO").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_ICMS_UF_DESTINO").Value) = False Then txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Text = TbCME.Fields("DS_REGRA_VALOR_ICMS_UF_DESTINO").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_ICMS_UF_REMETENTE").Value) = False Then txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Text = TbCME.Fields("DS_REGRA_VALOR_ICMS_UF_REMETENTE").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_RESSARCIMENTO_ICMS_ST").Value) = False Then txt_Regra_Ressarcimento_ICMS_ST.Text = TbCME.Fields("DS_REGRA_RESSARCIMENTO_ICMS_ST").Value

                'Campos de controle na cme

                If IsDate(TbCME.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = TbCME.Fields("DT_CADASTRO").Value
                ' Like the registration date, the update date is shown only when IsDate accepts
                ' it. The value reaches the label through implicit conversion, so its text follows
                ' the current culture's date format.
                If IsDate(TbCME.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = TbCME.Fields("DT_ATUALIZACAO").Value

                ' The provider taxation combo is set only when cdUtilizaAPI is 3, using
                ' NR_TIPO_TRIBUTACAO_PRESTADOR directly as the index. For any other value it keeps
                ' its earlier selection.
                If cdUtilizaAPI = 3 Then cmbTipoTributacaoPrestador.SelectedIndex = TbCME.Fields("NR_TIPO_TRIBUTACAO_PRESTADOR").Value
                ' CD_TRANSACAO starts at 1 while combo indexes start at 0, so a stored 1 selects
                ' the first item and a stored 3 selects index 2. A stored 0 gives -1, which leaves
                ' the combo with no selection.
                cmb_Operacao.SelectedIndex = TbCME.Fields("CD_TRANSACAO").Value - 1
                ' Flag columns go through Convert.ToInt32, which turns True into 1 and False into
                ' 0, selecting the second or the first item. A null flag raises
                ' InvalidCastException, which jumps to the Catch and leaves every later control
                ' unfilled. The flags wrapped in If(IsDBNull(...), 0, ...) fall back to index 0
                ' instead.
                cmb_Estoque.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ESTOQUE").Value)
                cmb_Ativo.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ATIVO").Value)
                cmb_IPI.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_IPI").Value)
                cmb_ICMS_Contribuinte.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ICMS_CONTRIBUINTE").Value)
                cmb_ICMS_NContribuinte.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ICMS_NAO_CONTRIBUINTE").Value)
                cmb_SubTributaria.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_SITTRIBUTARIA").Value)
                cmb_Faturamento.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_FATURAMENTO").Value)
                cmb_RedICMS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_REDICMS").Value)
                cmb_RedICMSST.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_REDICMSST").Value)
                cmb_Simples_Faturamento_Entrega_Futura.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_SIMPLES_FATURAMENTO_ENTREGA_FUTURA").Value)
                cmb_DifAliquota.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_DIFALIQUOTA").Value)
                cmb_Cofins.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_COFINS").Value)
                cmb_PIS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_PIS").Value)
                cmb_CustoMedio.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CUSTO_MEDIO").Value)
                cmb_ZonaFranca.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ZONA_FRANCA").Value)
                cmb_IPI_BaseICMS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_IPI_BICMS").Value)
                cmb_IPI_BaseICMSST.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_IPI_BICMSST").Value)
                cmb_Funrural.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_FUNRURAL").Value)
                cmb_Contabilidade.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CONTABILIDADE").Value)
                cmb_Royaltie.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ROYALTIE").Value)
                ' NR_MOD_BC and NR_MOD_BCST are used as indexes with no offset, so a stored 2
                ' selects the third item. A value at or beyond the combo's item count raises
                ' ArgumentOutOfRangeException and ends the fill.
                cmb_ModBC.SelectedIndex = Convert.ToInt32(TbCME.Fields("NR_MOD_BC").Value)
                cmb_ModBCST.SelectedIndex = Convert.ToInt32(TbCME.Fields("NR_MOD_BCST").Value)
                cmb_IRRF.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_IRRF").Value)
                cmb_Informar_Conta_Entradas.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_INFORMAR_CONTA_CTB_ENTRADAS").Value)
                cmb_II.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_II").Value)
                cmb_PreEmprego.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_PRE_EMPREGO").Value)
                cmb_CAL_PRECO_VENDA_MARKUP.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CALC_PRECO_VENDA_MARKUP").Value)
                cmb_RegraVenda_SubGrupo.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_REGRA_VENDA_SUBGRUPO").Value)
                cmb_CSLL.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CSLL").Value)
                cmb_INSS_Servico.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_INSS").Value)
                cmb_Rel_Fiscal.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_EXIBIR_REL_FISCAL").Value)
                cmb_Rel_Faturamento.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_EXIBIR_REL_FATURAMENTO").Value)
                cmb_Venda_Ordem.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_VENDA_ORDEM").Value)
                cmb_Mostrar_LMP.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_MOSTRAR_LMP").Value)
                ' Assigned without Convert.ToInt32, so the field's value is converted implicitly
                ' to an index. A null here fails in the same way as in the converted lines.
                cmb_BaseICMSST_SCANC.SelectedIndex = TbCME.Fields("NR_BASE_ICMSST_SCANC").Value
                cmb_Venda_Fora.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_VENDA_FORA").Value)
                cmb_Movimenta_Limite_Credito.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_MOVIMENTA_LIMITE_CREDITO").Value)
                cmb_Diferimento_ICMS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_DIFERIMENTO_PARCIAL_ICMS").Value)
                cmb_Zera_Base_Valor_ICMS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ZERA_BASE_VALOR_ICMS").Value)
                cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_DEDUZIR_ICMS_NORMAL_ZERA_BASE_VALOR_ICMS").Value)
                cmb_Exportacao.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_EXPORTACAO").Value)
                cmb_Desabilita_Calculo_Impostos.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_DESABILITA_CALCULO_IMPOSTOS").Value)
                cmb_Total_Produto_Total_NFe.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_TOTAL_PRODUTO_NFE").Value)
                cmb_Atualiza_Valor_Reposicao.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ATUALIZA_VALOR_REPOSICAO").Value)
                cmb_Frete_BaseICMS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_FRETE_BICMS").Value)
                cmb_Outros_Valores_BaseICMS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_OUTROS_VALORES_BICMS").Value)
                cmb_Pauta_Somente_ICMSST.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_PAUTA_SOMENTE_BICMSST").Value)
                cmb_Soma_Frete_BIPI.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_FRETE_BIPI").Value)
                cmb_Soma_ICMS_Total_NF.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ICMS_TOTAL_NF").Value)
                cmb_Soma_II_Total_NF.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_II_TOTAL_NF").Value)
                cmbSomarAFRMMTotalNF.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_AFRMM_TOTAL_NF").Value)
                cmb_Deduzir_Icms_Normal_Icms_ST.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_DEDUZIR_ICMS_NORMAL_VALOR_ICMS_ST").Value)
                cmb_ISS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ISS").Value)
                cmb_Pis_Cofins_Quantidade.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_PIS_COFINS_POR_QUANTIDADE").Value)
                cmb_Ipi_Quantidade.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_IPI_POR_QUANTIDADE").Value)
                cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_DEDUZIR_DESCONTO_RATEADO_IMPOSTOS_SERVICOS").Value)
                cmb_Operacao_Combustivel.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_OPERACAO_COMBUSTIVEL").Value)
                cmb_Somar_Cofins_Total_NF.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_SOMAR_COFINS_TOTAL_NF").Value)
                cmb_Somar_PIS_Total_NF.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_SOMAR_PIS_TOTAL_NF").Value)
                cmb_Detalhar_Veiculos_Novos_NFe.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_VEICULOS_NOVOS_NFE").Value)
                cmb_Gerar_Retencao_Impostos_NF_Entrada.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_GERAR_IMPOSTOS_RETIDOS").Value)
                cmb_Validar_Pauta_Acima_Valor.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_VALIDAR_PAUTA_ACIMA_VALOR").Value)
                ' Both interface codes are stored starting at 1, like CD_TRANSACAO: a stored 2
                ' selects index 1.
                cmb_Base_Icms_Zero.SelectedIndex = TbCME.Fields("CD_INTF_BASE_ICMS").Value - 1
                cmb_Diferenca_Base_Valor_Contabil.SelectedIndex = TbCME.Fields("CD_INTF_DIF_BICMS_VLCONTABIL").Value - 1
                cmb_Gerar_C197_Automatico.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_GERA_C197_AUTOMATICO").Value)
                cmb_Exibir_Historico_Material.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_EXIBIR_HISTORICO_MATERIAL").Value)
                cmb_Considerar_Valor_IPI_PDV.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CONSIDERAR_VALOR_IPI_PDV").Value)
                cmb_indIncentivo.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_INDICADOR_INCENTIVO_ISS").Value)
                cmbEnviarCalculoISSTransmissaoNfse.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ENVIAR_CALCULO_ISS_TRANSMISSAO_NFSE").Value)
                ' The integration tax type is also used directly as the index.
                cmb_TipoImpostoIntegracao.SelectedIndex = TbCME.Fields("NR_TIPO_IMPOSTO_INTEGRACAO").Value
                cmb_Mensagem_Credito_BaseValorST.SelectedIndex = Convert.ToInt32(TbCME.Fields("NR_TIPO_MENSAGEM_CREDITO_ICMSST").Value)

                cmbDeduzirIcmsDesonerado.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_DEDUZIR_ICMS_DESONERADO").Value)

                cmbMovimentacao.SelectedIndex = Convert.ToInt32(TbCME.Fields("NR_MOVIMENTACAO").Value)
                cmbSenar.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_SENAR").Value)

                cmbDiminuirIcmsBasePisCofinsCupons.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_DEDUZIR_ICMS_BASE_PIS_COFINS_CUPONS").Value)

                cmbDescontarDeducoesBCISSQN.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_DESCONTAR_DEDUCOES_ISSQN").Value)

                ' Picks how NR_TRIBUTACAO_ISSQN becomes a selection. When the filial's software
                ' value equals the literal tested here, the stored number is the index itself.
                ' Otherwise the combo is searched by text and a tag label is derived from the item
                ' found.
                If softwareNfse = "SISNFE" Then
                    cmb_Tributacao_ISSQN.SelectedIndex = TbCME.Fields("NR_TRIBUTACAO_ISSQN").Value
                Else
                    ' FindString returns the first item whose text starts with the value's text,
                    ' ignoring case, or -1 when none does. A stored 7 therefore selects the first
                    ' listed item beginning with 7, which can also be an item beginning with 70 if
                    ' it is listed earlier.
                    cmb_Tributacao_ISSQN.SelectedIndex = cmb_Tributacao_ISSQN.FindString(TbCME.Fields("NR_TRIBUTACAO_ISSQN").Value)

                    ' The code is the text before the first hyphen. For an item reading "7 - ...",
                    ' Split gives "7 " and CInt turns it into 7 for ObterTagTributacao. When
                    ' nothing matched and the combo text is empty, Split returns a single empty
                    ' element, the inner test fails, and lblLetraTributacao keeps its previous
                    ' text.
                    Dim arrValores As String() = Split(cmb_Tributacao_ISSQN.Text, "-")
                    If arrValores.Length > 0 Then
                        If arrValores(0) <> "" Then
                            Dim letraTributacao = ObterTagTributacao(CInt(arrValores(0)))
                            ' A non-empty tag is shown after a fixed prefix, and an empty tag
                            ' clears the label.
                            If Not letraTributacao = "" Then
                                lblLetraTributacao.Text = " INFORMAÇÃO NA TAG TRIBUTAÇÃO: " + letraTributacao
                            Else
                                lblLetraTributacao.Text = ""
                            End If
                        End If
                    End If
                End If

                cmbGeraLocalPrestacaoNFSEInformado.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_GERA_LOCAL_PRESTACAO_NFSE_INFORMADO").Value)
                ' CD_ANTECIPACAO is the index itself, with no offset and no null guard.
                cmb_Antecipacao_ST.SelectedIndex = TbCME.Fields("CD_ANTECIPACAO").Value
                cmb_Somar_IPI_Base_PIS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_IPI_BASE_PIS").Value)
                cmb_Somar_IPI_Base_Cofins.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_IPI_BASE_COFINS").Value)
                cmb_Somar_Frete_Base_PIS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_FRETE_BASE_PIS").Value)
                cmb_Somar_Frete_Base_Cofins.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_FRETE_BASE_COFINS").Value)
                cmb_Credita_Icms.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CREDITA_ICMS").Value)
                cmb_Credita_Icms_ST.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CREDITA_ICMS_ST").Value)
                cmb_Credita_Pis.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CREDITA_PIS").Value)
                cmb_Credita_Cofins.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CREDITA_COFINS").Value)
                ' A null is mapped to 0 before conversion, so a record without this value selects
                ' the first item instead of raising.
                cmbCreditaPisCofinsCTe.SelectedIndex = Convert.ToInt32(If(IsDBNull(TbCME.Fields("X_CREDITA_PIS_COFINS_CTE").Value), 0, TbCME.Fields("X_CREDITA_PIS_COFINS_CTE").Value))
                cmb_Credito_IPI.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CREDITA_IPI").Value)
                cmb_CFOP_Padrao_ST_PDV.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_CFOP_PADRAO_ST_PDV").Value)
                cmb_Importar_ICMS_Conforme_XML_NFe.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_IMPORTAR_IMPOSTOS_XML_NFE").Value)
                cmb_Importar_PIS_COFINS_Conforme_XML_NFe.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_IMPORTAR_PIS_COFINS_XML_NFE").Value)
                cmb_Gerar_Obs_Produto_Principal_FT.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_GERAR_OBS_PRODUTO_PRINCIPAL_FICHA_TECNICA").Value)
                cmb_Somar_ICMS_ST_Total_NF.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_SOMAR_ICMS_ST_TOTAL_NF").Value)
                cmbGeraGrupoRepasseICMSST.SelectedIndex = Convert.ToInt32(If(IsDBNull(TbCME.Fields("X_GERA_GRUPO_REPASSE_ICMS_ST").Value), 0, TbCME.Fields("X_GERA_GRUPO_REPASSE_ICMS_ST").Value))
                cmb_Gerar_Produto_Ficha_Tecnica.SelectedIndex = TbCME.Fields("NR_GERAR_PRODUTOS_FICHA_TECNICA").Value
                cmb_Scanc.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_SCANC").Value)

                cmb_ISIMP.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ISIMP").Value)
                cmb_Exibilidade_ISS_NFe.SelectedIndex = TbCME.Fields("NR_EXIBILIDADE_ISS_NFE").Value
                cmb_ICMS_Desonerado.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ICMS_DESONERADO").Value)
                cmb_motDesICMS.SelectedIndex = Convert.ToInt32(TbCME.Fields("NR_MOTIVO_ICMS_DESONERADO").Value)
                ' The index comes from RetornarCodigoMotivoDesoneracaoIcmsSt, applied to the
                ' stored motive with True, rather than from the stored code itself.
                cmbMotivoDesoneracaoIcmsST.SelectedIndex = RetornarCodigoMotivoDesoneracaoIcmsSt(Convert.ToInt32(TbCME.Fields("NR_MOTIVO_DESONERACAO_ICMS_ST").Value), True)
                cmb_Importar_IPI_Conforme_XML_NFe.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_IMPORTAR_IMPOSTOS_IPI_XML_NFE").Value)
                cmb_Gerar_Base_ISS.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_EXIGIBILIDADE_SUSPENSA").Value)
                cmb_AtualizaUltimaCompra.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_ATUALIZA_DT_ULTIMA_COMPRA").Value)
                cmb_GerarICMSSTRetidoAnteriormente.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_GERAR_ICMS_ST_RETIDO_ANTERIORMENTE").Value)

                ' Only codes 1 through 6 are mapped, each to one less, so 4 selects index 3. Any
                ' other value, including 0 or 7, selects index 0, the same item as code 1.
                Select Case TbCME.Fields("CD_TIPO_BASE_INSS").Value
                    Case 1, 2, 3, 4, 5, 6
                        cmb_ModBCINSS.SelectedIndex = TbCME.Fields("CD_TIPO_BASE_INSS").Value - 1
                    Case Else
                        cmb_ModBCINSS.SelectedIndex = 0
                End Select

                ' When a devolution code is present, its description comes from a second query on
                ' TBL_CME, filtered on the text just placed in txt_CME_Devolucao. When the code is
                ' absent, the box and the label keep their earlier content.
                If IsNumeric(TbCME.Fields("CD_CME_DEVOLUCAO").Value) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza de Devolução."
                    Application.DoEvents()
                    txt_CME_Devolucao.Text = TbCME.Fields("CD_CME_DEVOLUCAO").Value
                    lbl_CME_Devolucao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                  Me.Name,
                                                                  "DS_CME",
                                                                  "TBL_CME",
                                                                  "CD_CME = " & txt_CME_Devolucao.Text,
                                                                  "",
                                                                  "")
                End If

                ' Attachment fields are loaded only when frm_Principal's UF label reads RS. For
                ' any other UF, and when CD_TIPO_ANEXO is null, cmb_TipoAnexo, txt_Anexo and the
                ' attachment label keep their earlier content.
                If frm_Principal.st_UF.Text = "RS" Then
                    If Not IsDBNull(TbCME.Fields("CD_TIPO_ANEXO").Value) AndAlso TbCME.Fields("CD_TIPO_ANEXO").Value IsNot Nothing Then
                        ' Maps stored codes to fixed combo positions: 501 to 504 select items 1 to
                        ' 4, 14 selects item 5 and 15 selects item 6. Any other code selects item
                        ' 0, so an item added to the combo is only reachable through a new Case
                        ' here.
                        Select Case TbCME.Fields("CD_TIPO_ANEXO").Value
                            Case 501
                                cmb_TipoAnexo.SelectedIndex = 1
                            Case 502
                                cmb_TipoAnexo.SelectedIndex = 2
                            Case 503
                                cmb_TipoAnexo.SelectedIndex = 3
                            Case 504
                                cmb_TipoAnexo.SelectedIndex = 4
                            Case 14
                                cmb_TipoAnexo.SelectedIndex = 5
                            Case 15
                                cmb_TipoAnexo.SelectedIndex = 6
                            Case Else
                                cmb_TipoAnexo.SelectedIndex = 0
                        End Select

                        If Not IsDBNull(TbCME.Fields("ID_CME_ANEXO").Value) Then
                            txt_Anexo.Text = TbCME.Fields("ID_CME_ANEXO").Value
                        End If

                        If Not IsDBNull(TbCME.Fields("DS_ANEXO").Value) Then
                            ' Shown only when DS_ANEXO is present. The label puts NR_CODIGO_ANEXO
                            ' and DS_ANEXO, joined by a hyphen, after a fixed prefix.
                            lbl_DescricaoAnexo.Text = "Código Anexo: " & TbCME.Fields("NR_CODIGO_ANEXO").Value & "-" & TbCME.Fields("DS_ANEXO").Value
                        End If
                    End If
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                ' The login labels are overwritten only when their column is not null.
                If IsDBNull(TbCME.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = TbCME.Fields("DS_LOGIN").Value
                End If

                If IsDBNull(TbCME.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = TbCME.Fields("DS_LOGINAT").Value
                End If

                ' Each CFOP label joins three view columns with " - ". It is built only when the
                ' summary nature column is not null, and the other two columns are not checked.
                If Not IsDBNull(TbCME.Fields("DS_NATUREZA_RESUMIDA_CONTRIBUINTE").Value) Then
                    lbl_CFOP_Contribuinte.Text = TbCME.Fields("DS_NATUREZA_RESUMIDA_CONTRIBUINTE").Value & " - " & TbCME.Fields("DS_CFOP_DENTRO_CONTRIBUINTE").Value & " - " & TbCME.Fields("DS_CFOP_FORA_CONTRIBUINTE").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_NATUREZA_RESUMIDA_NAO_CONTRIBUINTE").Value) Then
                    lbl_CFOP_NContribuinte.Text = TbCME.Fields("DS_NATUREZA_RESUMIDA_NAO_CONTRIBUINTE").Value & " - " & TbCME.Fields("DS_CFOP_DENTRO_NAO_CONTRIBUINTE").Value & " - " & TbCME.Fields("DS_CFOP_FORA_NAO_CONTRIBUINTE").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_NATUREZA_RESUMIDA_SERVICO").Value) Then
                    lbl_CFOP_Servico.Text = TbCME.Fields("DS_NATUREZA_RESUMIDA_SERVICO").Value & " - " & TbCME.Fields("DS_CFOP_DENTRO_SERVICO").Value & " - " & TbCME.Fields("DS_CFOP_FORA_SERVICO").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_NATUREZA_RESUMIDA_ECF").Value) Then
                    lbl_CFOP_ECF.Text = TbCME.Fields("DS_NATUREZA_RESUMIDA_ECF").Value & " - " & TbCME.Fields("DS_CFOP_DENTRO_ECF").Value & " - " & TbCME.Fields("DS_CFOP_FORA_ECF").Value

                End If

                ' The description labels from here on follow the same rule: each is set only when
                ' its view column is not null and otherwise keeps its old text.
                If Not IsDBNull(TbCME.Fields("DS_SITTRIBUTARIA_DESCRICAO").Value) Then
                    lbl_SitTributaria.Text = TbCME.Fields("DS_SITTRIBUTARIA_DESCRICAO").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_TIPO_DOCUMENTO_VENDA_ORDEM").Value) Then
                    lbl_TipoDoc.Text = TbCME.Fields("DS_TIPO_DOCUMENTO_VENDA_ORDEM").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_EMPRESA").Value) Then
                    lbl_Empresa.Text = TbCME.Fields("DS_EMPRESA").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_SITTRIBUTARIA_IPI_ENTRADA").Value) Then
                    lbl_SitTributaria_IPI_Entrada.Text = TbCME.Fields("DS_SITTRIBUTARIA_IPI_ENTRADA").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_SITTRIBUTARIA_IPI_SAIDA").Value) Then
                    lbl_SitTributaria_IPI_Saida.Text = TbCME.Fields("DS_SITTRIBUTARIA_IPI_SAIDA").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_SITTRIBUTARIA_COFINS_ENTRADA").Value) Then
                    lbl_SitTributaria_COFINS_Entrada.Text = TbCME.Fields("DS_SITTRIBUTARIA_COFINS_ENTRADA").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_SITTRIBUTARIA_COFINS_SAIDA").Value) Then
                    lbl_SitTributaria_COFINS_Saida.Text = TbCME.Fields("DS_SITTRIBUTARIA_COFINS_SAIDA").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_SITTRIBUTARIA_PIS_ENTRADA").Value) Then
                    lbl_SitTributaria_PIS_Entrada.Text = TbCME.Fields("DS_SITTRIBUTARIA_PIS_ENTRADA").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_SITTRIBUTARIA_PIS_SAIDA").Value) Then
                    lbl_SitTributaria_PIS_Saida.Text = TbCME.Fields("DS_SITTRIBUTARIA_PIS_SAIDA").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value) Then
                    lbl_Tipo_Credito_PisCofins.Text = TbCME.Fields("DS_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value) Then
                    lbl_Tipo_Debito_PisCofins.Text = TbCME.Fields("DS_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value

                End If

                ' Mirrors the ISS code rule above and blanks the label in the same case. When
                ' UtilizaApi is 3, the description comes from the key and value list returned by
                ' RetornarDadosSituacaoTributariaTecnospeed, matched on
                ' txt_SitTributaria_ISS.Text, so the box must already be filled when this runs. In
                ' every other case the view's description is used.
                If Not IsDBNull(TbCME.Fields("DS_SITTRIBUTARIA_ISS").Value) Then
                    If _configuracaoNfse IsNot Nothing Then
                        If _configuracaoNfse.UtilizaApi <> 3 AndAlso TbCME.Fields("CD_SITTRIBUTARIA_ISS").Value = 15 Then
                            lbl_SitTributaria_ISS.Text = ""
                        Else
                            If _configuracaoNfse.UtilizaApi = 3 Then
                                lbl_SitTributaria_ISS.Text = RetornarDadosSituacaoTributariaTecnospeed().ToList().Find(Function(x) x.Key = txt_SitTributaria_ISS.Text).Value
                            Else
                                lbl_SitTributaria_ISS.Text = TbCME.Fields("DS_SITTRIBUTARIA_ISS").Value
                            End If
                        End If
                    Else
                        lbl_SitTributaria_ISS.Text = TbCME.Fields("DS_SITTRIBUTARIA_ISS").Value
                    End If
                End If

                If Not IsDBNull(TbCME.Fields("DS_OPERACAO_FISCAL").Value) Then
                    lbl_Operacao_ST.Text = TbCME.Fields("DS_OPERACAO_FISCAL").Value

                End If

                If Not IsDBNull(TbCME.Fields("DS_OPERACAO_FISCAL_BENEFICIO").Value) Then
                    lbl_Operacao.Text = TbCME.Fields("DS_OPERACAO_FISCAL_BENEFICIO").Value

                End If

                ' NR_TIPO_RET_ISSQN is the index itself. When it is null, the combo stays at the
                ' -1 set near the start of the method.
                If Not IsDBNull(TbCME.Fields("NR_TIPO_RET_ISSQN").Value) Then
                    cmbTipoRetencaoISSQN.SelectedIndex = TbCME.Fields("NR_TIPO_RET_ISSQN").Value
                End If

                ' The presumed-credit flag and percentage are each applied only when their column
                ' is not null.
                If Not IsDBNull(TbCME.Fields("X_GERAR_DADOS_CREDITO_PRESUMIDO").Value) Then
                    cmbGerarDadosCreditoPresumido.SelectedIndex = Convert.ToInt32(TbCME.Fields("X_GERAR_DADOS_CREDITO_PRESUMIDO").Value)
                End If

                If Not IsDBNull(TbCME.Fields("NR_PERCENTUAL_CREDITO_PRESUMIDO").Value) Then
                    txtPercentualCreditoPresumido.Text = TbCME.Fields("NR_PERCENTUAL_CREDITO_PRESUMIDO").Value
                End If

                ' The FUST and FUNTEL percentages use IsNumeric guards and their rule texts use
                ' IsDBNull guards, like the earlier groups.
                If IsNumeric(TbCME.Fields("NR_PERCENTUAL_FUST").Value) = True Then txtPercentualFust.Text = TbCME.Fields("NR_PERCENTUAL_FUST").Value
                If IsNumeric(TbCME.Fields("NR_PERCENTUAL_FUNTEL").Value) = True Then txtPercentualFuntel.Text = TbCME.Fields("NR_PERCENTUAL_FUNTEL").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_BASE_FUST").Value) = False Then txtRegraBaseFUST.Text = TbCME.Fields("DS_REGRA_BASE_FUST").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_BASE_FUNTTEL").Value) = False Then txtRegraBaseFunttel.Text = TbCME.Fields("DS_REGRA_BASE_FUNTTEL").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_FUST").Value) = False Then txtRegraValorFUST.Text = TbCME.Fields("DS_REGRA_VALOR_FUST").Value
                If IsDBNull(TbCME.Fields("DS_REGRA_VALOR_FUNTTEL").Value) = False Then txtRegraValorFunttel.Text = TbCME.Fields("DS_REGRA_VALOR_FUNTTEL").Value

                ' The classification box is set from the column when the column is numeric, but
                ' the lookup then tests the box itself. With a null column, the lookup runs on
                ' whatever text the box already held. A numeric code that _contexto does not find
                ' leaves the label unchanged, while a box that is not numeric clears it.
                If IsNumeric(TbCME.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value) = True Then txtClassificacaoTributariaIBSCBS.Text = TbCME.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value

                If IsNumeric(txtClassificacaoTributariaIBSCBS.Text) Then
                    ' BuscarTodosRegistros receives a predicate on CodigoId, and FirstOrDefault
                    ' takes the first match or Nothing.
                    Dim classificacao As ClassificacaoTributariaCstIbCb = _contexto.BuscarTodosRegistros(Of ClassificacaoTributariaCstIbCb)(Function(x) x.CodigoId = txtClassificacaoTributariaIBSCBS.Text).FirstOrDefault()
                    If Not IsNothing(classificacao) Then
                        ' The label shows the CST code and description followed by the
                        ' classification code and description, in that order.
                        lblClassificacaoTributariaIBSCBS.Text = String.Format("{0} - {1} - {2} - {3}", classificacao.CodigoCstIbsCbs, classificacao.DescricaoCstIbsCbs, classificacao.CodigoClassificacaoTributaria, classificacao.DescricaoClassificacaoTributaria)
                    End If
                Else
                    lblClassificacaoTributariaIBSCBS.Text = ""
                End If

                ' The operation indicator uses the same pattern: the column fills the box only
                ' when numeric, the box drives the lookup, and an unmatched code leaves the label
                ' as it was.
                If IsNumeric(TbCME.Fields("CD_INDICADOR_OPERACAO").Value) = True Then txtCodigoIndicadorOperacao.Text = TbCME.Fields("CD_INDICADOR_OPERACAO").Value
                If IsNumeric(txtCodigoIndicadorOperacao.Text) Then
                    Dim indicador As IndicadorOperacao = _contexto.BuscarTodosRegistros(Of IndicadorOperacao)(Function(x) x.CodigoId = txtCodigoIndicadorOperacao.Text).FirstOrDefault()
                    If Not IsNothing(indicador) Then
                        ' The operation code description appears in parentheses before the
                        ' operation type description.
                        lblCodigoIndicadorOperacao.Text = String.Format("({0}) - {1}", indicador.DescricaoCodigoOperacao, indicador.DescricaoTipoOperacao)
                    End If
                Else
                    lblCodigoIndicadorOperacao.Text = ""
                End If

                ' The four IBS, CBS and selective tax flags fall back to index 0 when null, so
                ' older records without these values still load.
                cmbCalcularIBSUf.SelectedIndex = Convert.ToInt32(If(IsDBNull(TbCME.Fields("X_CALCULAR_IBS_UF").Value), 0, TbCME.Fields("X_CALCULAR_IBS_UF").Value))
                cmbCalcularIBSMunicipal.SelectedIndex = Convert.ToInt32(If(IsDBNull(TbCME.Fields("X_CALCULAR_IBS_MUNICIPAL").Value), 0, TbCME.Fields("X_CALCULAR_IBS_MUNICIPAL").Value))
                cmbCalcularCBS.SelectedIndex = Convert.ToInt32(If(IsDBNull(TbCME.Fields("X_CALCULAR_CBS").Value), 0, TbCME.Fields("X_CALCULAR_CBS").Value))
                cmbCalcularImpostoSeletivo.SelectedIndex = Convert.ToInt32(If(IsDBNull(TbCME.Fields("X_CALCULAR_IMPOSTO_SELETIVO").Value), 0, TbCME.Fields("X_CALCULAR_IMPOSTO_SELETIVO").Value))

                ' These three columns skip only nulls, so an empty string still clears its box.
                If Not IsDBNull(TbCME.Fields("DS_REGRA_BASE_IBS_CBS").Value) Then txtRegraBaseIBSCBS.Text = TbCME.Fields("DS_REGRA_BASE_IBS_CBS").Value
                If Not IsDBNull(TbCME.Fields("DS_REGRA_BASE_IMPOSTO_SELETIVO").Value) Then txtRegraBaseImpostoSeletivo.Text = TbCME.Fields("DS_REGRA_BASE_IMPOSTO_SELETIVO").Value
                If Not IsDBNull(TbCME.Fields("NR_BENEFICIO_MUNICIPAL").Value) Then txtNumeroBeneficioMunicipal.Text = TbCME.Fields("NR_BENEFICIO_MUNICIPAL").Value

                ' Unlike the classification and indicator lookups, this one tests the column
                ' itself. It clears the label both when the column is not numeric and when no
                ' CreditoPresumido matches the code.
                If IsNumeric(TbCME.Fields("CD_CREDITO_PRESUMIDO_IBS_CBS").Value) Then
                    txtCreditoPresumido.Text = TbCME.Fields("CD_CREDITO_PRESUMIDO_IBS_CBS").Value
                    Dim credito As CreditoPresumido = _contexto.BuscarTodosRegistros(Of CreditoPresumido)(Function(x) x.Codigo = txtCreditoPresumido.Text).FirstOrDefault()
                    If Not IsNothing(credito) Then
                        lblDescricaoCreditoPresumido.Text = String.Format("{0} - {1}", credito.CodigoCreditoPresumido, credito.DescricaoCreditoPresumido)
                    Else
                        lblDescricaoCreditoPresumido.Text = String.Empty
                    End If
                Else
                    lblDescricaoCreditoPresumido.Text = String.Empty
                End If

                ' Null falls back to index 0, like the other IBS and CBS flags.
                cmbCreditoPresumido.SelectedIndex = Convert.ToInt32(If(IsDBNull(TbCME.Fields("X_CREDITO_PRESUMIDO_IBS_CBS").Value), 0, TbCME.Fields("X_CREDITO_PRESUMIDO_IBS_CBS").Value))

                ' The EDF accounting account uses the same pattern as the presumed credit: matched
                ' on PlanoConta.CodigoConta, label cleared when the column is not numeric or no
                ' account is found, and otherwise formatted as the classification followed by the
                ' account description.
                If IsNumeric(TbCME.Fields("CD_CTB_DEBITADA_CREDITADA_EDF").Value) = True Then
                    txt_ContaContabilEDF.Text = TbCME.Fields("CD_CTB_DEBITADA_CREDITADA_EDF").Value
                    Dim conta As PlanoConta = _contexto.BuscarTodosRegistros(Of PlanoConta)(Function(x) x.CodigoConta = txt_ContaContabilEDF.Text).FirstOrDefault()
                    If Not IsNothing(conta) Then
                        lblDescricaoContaContabilEDF.Text = String.Format("{0} - {1}", conta.DescricaoClassificacao, conta.DescricaoConta)
                    Else
                        lblDescricaoContaContabilEDF.Text = String.Empty
                    End If
                Else
                    lblDescricaoContaContabilEDF.Text = String.Empty
                End If

            End With

            ' Runs after the fill, so Variaveis.txt_DescCampo receives the active control's text
            ' as loaded from this record. When no control is active, the shared value keeps its
            ' old content.
            If Not ActiveControl Is Nothing Then Variaveis.txt_DescCampo = ActiveControl.Text

            ' Reached only when a row was found and no exception occurred, because the
            ' empty-result branch exits before this.
            Controla_Botoes(4)

            ' Set only on this success path and not on the branch that finds no row.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The message sent to Trata_Erros is the exception text followed, on a new line, by
            ' this method's name taken through reflection. The form's name and Nothing are the
            ' other arguments.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

End Class
