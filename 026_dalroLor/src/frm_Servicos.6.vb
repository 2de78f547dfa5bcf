' Loads one service record, chosen by the shared key Variaveis.Codigo_Pesquisado, from the
' SEL_MATERIAIS view into the form's text boxes, combo boxes and labels. The record is read
' through the form-level recordset TbServicos, which stays open on the loaded row after the method
' ends. Retention account and cost-center descriptions are fetched with one batched query per
' table, and each code is then picked out with a client-side Filter. The sales cost center,
' management account and two accounting accounts are looked up one at a time through
' Busca_Campo_Tabela. The remaining descriptions come from the view row itself, and the method
' ends with PopularServicoLocalizado, Get_NBS and the Localizar button state. Any exception is
' passed to Trata_Erros together with the method's name.
Imports System.Windows.Forms
Imports ADODB
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.VisualBasic.FileIO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Microsoft.VisualBasic
Imports System
Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the whole form from the row whose CD_MATERIAL equals Variaveis.Codigo_Pesquisado. If
    ''' no row matches, only the code box is filled, with the Busca_MaxItem result. The steps must
    ''' run in this order, because later queries read back text boxes that earlier steps filled.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' Zero means no record was requested, so the method leaves before any status text,
            ' loading indicator or query, and the form is left unchanged.
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the blocking database work. It also runs
            ' any pending UI messages, so other event handlers can execute at this point.
            Application.DoEvents()
            Loading_Inicia(False)

            With TbServicos
                Dim vSql As String = ""

                ' ADO raises an error when Open is called on a recordset that is already open, so
                ' the previous search is closed first.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                vSql = "SELECT * FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Variaveis.Codigo_Pesquisado & ")"

                ' No connection is passed here, so the open relies on whatever connection
                ' TbServicos already holds. The key is concatenated as a number with no quotes,
                ' which matches the numeric CD_MATERIAL filter.
                .Open(vSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The shared key is consumed as soon as the query has run, including when no row
                ' is found. A later call with no new key set therefore exits at the first check
                ' instead of reloading.
                Variaveis.Codigo_Pesquisado = 0
                vSql = String.Empty

                ' An empty result, or a count ADO cannot determine (-1), takes this branch. Only
                ' the code box changes, and every other control keeps its current content.
                If .RecordCount <= 0 Then
                    ' The code box gets whatever Busca_MaxItem returns for column CD_MATERIAL of
                    ' TBL_MATERIAIS with an empty third argument. The indicator started by
                    ' Loading_Inicia(False) is then closed before exiting.
                    txt_Codigo.Text = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Numeric columns are copied only when IsNumeric accepts them. A NULL or
                ' non-numeric value leaves the text box untouched, so it keeps whatever text the
                ' form held before this call.
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Codigo.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("CD_UNIDADE").Value) Then txt_Unidade.Text = .Fields("CD_UNIDADE").Value
                If IsNumeric(.Fields("CD_SUBGRUPO").Value) Then txt_SubGrupo.Text = .Fields("CD_SUBGRUPO").Value
                If IsNumeric(.Fields("CD_LISTA_SERVICO").Value) Then txt_Lista_Servico.Text = .Fields("CD_LISTA_SERVICO").Value
                If IsNumeric(.Fields("CD_CME_DUF").Value) Then txt_CME_DUF.Text = .Fields("CD_CME_DUF").Value
                If IsNumeric(.Fields("CD_CME_FUF").Value) Then txt_CME_FUF.Text = .Fields("CD_CME_FUF").Value
                If IsNumeric(.Fields("CD_TIPO_ITEM").Value) Then txt_Tipo.Text = .Fields("CD_TIPO_ITEM").Value
                If IsNumeric(.Fields("CD_GENERO").Value) Then txt_Genero.Text = .Fields("CD_GENERO").Value
                If IsNumeric(.Fields("AL_ISS").Value) Then txt_ISS.Text = .Fields("AL_ISS").Value
                If IsNumeric(.Fields("VL_VENDA").Value) Then txt_VlVenda.Text = .Fields("VL_VENDA").Value
                If IsNumeric(.Fields("VL_MINIMO_VENDA").Value) Then txt_VlVenda_Minimo.Text = .Fields("VL_MINIMO_VENDA").Value
                If IsNumeric(.Fields("VL_MINIMO_RETENCAO_INSS").Value) Then txt_Vl_Minimo_Ret_INSS.Text = .Fields("VL_MINIMO_RETENCAO_INSS").Value
                If IsNumeric(.Fields("VL_MINIMO_RETENCAO_INSS_PF").Value) Then txt_Vl_Minimo_Ret_INSS_PF.Text = .Fields("VL_MINIMO_RETENCAO_INSS_PF").Value
                If IsNumeric(.Fields("VL_MINIMO_RETENCAO_ISS").Value) Then txt_Vl_Minimo_Ret_ISS.Text = .Fields("VL_MINIMO_RETENCAO_ISS").Value
                If IsNumeric(.Fields("VL_MINIMO_RETENCAO_ISS_PF").Value) Then txt_Vl_Minimo_Ret_ISS_PF.Text = .Fields("VL_MINIMO_RETENCAO_ISS_PF").Value
                If IsNumeric(.Fields("VL_MINIMO_RETENCAO_IRRF").Value) Then txt_Vl_Minimo_Ret_IRRF.Text = .Fields("VL_MINIMO_RETENCAO_IRRF").Value
                If IsNumeric(.Fields("VL_MINIMO_RETENCAO_IRRF_PF").Value) Then txt_Vl_Minimo_Ret_IRRF_PF.Text = .Fields("VL_MINIMO_RETENCAO_IRRF_PF").Value
                If IsNumeric(.Fields("NR_PERCENTUAL_COMISSAO").Value) Then txt_PrComissao.Text = .Fields("NR_PERCENTUAL_COMISSAO").Value
                If IsNumeric(.Fields("NR_PERCENTUAL_RED_ISS").Value) Then txt_PrRed_ISS.Text = .Fields("NR_PERCENTUAL_RED_ISS").Value
                If IsNumeric(.Fields("PR_IRRF").Value) Then txt_IRRF.Text = .Fields("PR_IRRF").Value
                If IsNumeric(.Fields("PR_INSS").Value) Then txt_INSS_Servico.Text = .Fields("PR_INSS").Value
                If IsNumeric(.Fields("CD_MUNICIPIO_SERVICO").Value) Then txt_Cidade.Text = .Fields("CD_MUNICIPIO_SERVICO").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_SAIDA").Value) Then txt_Conta_Gerencial_Saida.Text = .Fields("CD_CONTA_GERENCIAL_SAIDA").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_SAIDA").Value) Then txt_Centro_Custo_Venda.Text = .Fields("CD_CENTRO_CUSTO_SAIDA").Value
                If IsNumeric(.Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value) Then txt_NrAliquota_Tributo_NF.Text = .Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value
                If IsNumeric(.Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value) Then txt_NrAliquota_Tributo_NF_Importacao.Text = .Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value
                If IsNumeric(.Fields("CD_ATIVIDADE_FEDERAL").Value) Then txt_Atividade.Text = .Fields("CD_ATIVIDADE_FEDERAL").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_APRAZO").Value) Then txt_ContaContabilCredito.Text = .Fields("CD_CONTA_CTB_APRAZO").Value
                If IsNumeric(.Fields("CD_CONTA_CONTABIL_DESPESA").Value) Then txt_ContaContabilDebito.Text = .Fields("CD_CONTA_CONTABIL_DESPESA").Value

                ' Text columns are checked with IsDBNull instead, because any non-NULL content,
                ' including an empty string, is a valid value to show.
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then txt_Servico.Text = .Fields("DS_MATERIAL").Value
                If Not IsDBNull(.Fields("CD_IDENTIFICACAO").Value) Then txt_CodIdentificacao.Text = .Fields("CD_IDENTIFICACAO").Value
                If Not IsDBNull(.Fields("CD_REFERENCIA").Value) Then txt_NrReferencia.Text = .Fields("CD_REFERENCIA").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value) Then txt_Codigo_Tributacao_NFSe.Text = .Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value
                If Not IsDBNull(.Fields("DS_REGRA_OBS_IMPOSTOS_SERVICOS").Value) Then txt_Regra_Observacao_Servico.Text = .Fields("DS_REGRA_OBS_IMPOSTOS_SERVICOS").Value
                If Not IsDBNull(.Fields("DS_REGRA_BASE_ISS").Value) Then txt_Regra_Base_Calculo_ISS.Text = .Fields("DS_REGRA_BASE_ISS").Value
                If Not IsDBNull(.Fields("DS_REGRA_VALOR_ISS").Value) Then txt_Regra_Valor_ISS.Text = .Fields("DS_REGRA_VALOR_ISS").Value
                If Not IsDBNull(.Fields("DS_REGRA_BASE_INSS").Value) Then txt_Regra_Base_Calculo_INSS.Text = .Fields("DS_REGRA_BASE_INSS").Value
                If Not IsDBNull(.Fields("DS_REGRA_VALOR_INSS").Value) Then txt_Regra_Valor_INSS.Text = .Fields("DS_REGRA_VALOR_INSS").Value
                If Not IsDBNull(.Fields("DS_REGRA_BASE_IRRF").Value) Then txt_Regra_Base_Calculo_IRRF.Text = .Fields("DS_REGRA_BASE_IRRF").Value
                If Not IsDBNull(.Fields("DS_REGRA_VALOR_IRRF").Value) Then txt_Regra_Valor_IRRF.Text = .Fields("DS_REGRA_VALOR_IRRF").Value
                If Not IsDBNull(.Fields("CD_FILIAL_MATERIAL").Value) Then txt_Filiais.Text = .Fields("CD_FILIAL_MATERIAL").Value
                If Not IsDBNull(.Fields("CD_NBS").Value) Then txt_NBS.Text = .Fields("CD_NBS").Value
                If Not IsDBNull(.Fields("DS_REGRA_VALOR_PIS_RETIDO").Value) Then txt_Regra_Valor_Pis_Retido.Text = .Fields("DS_REGRA_VALOR_PIS_RETIDO").Value
                If Not IsDBNull(.Fields("DS_REGRA_VALOR_COFINS_RETIDO").Value) Then txt_Regra_Valor_Cofins_Retido.Text = .Fields("DS_REGRA_VALOR_COFINS_RETIDO").Value
                If Not IsDBNull(.Fields("DS_REGRA_VALOR_ISS_RETIDO").Value) Then txt_Regra_Valor_ISS_Retido.Text = .Fields("DS_REGRA_VALOR_ISS_RETIDO").Value
                If Not IsDBNull(.Fields("DS_REGRA_VALOR_IRRF_RETIDO").Value) Then txt_Regra_Valor_IRRF_Retido.Text = .Fields("DS_REGRA_VALOR_IRRF_RETIDO").Value
                If Not IsDBNull(.Fields("DS_REGRA_VALOR_INSS_RETIDO").Value) Then txt_Regra_Valor_INSS_Retido.Text = .Fields("DS_REGRA_VALOR_INSS_RETIDO").Value
                If Not IsDBNull(.Fields("DS_REGRA_BASE_CALCULO_CSLL").Value) Then txt_Regra_Base_Calculo_CSLL.Text = .Fields("DS_REGRA_BASE_CALCULO_CSLL").Value
                If Not IsDBNull(.Fields("DS_REGRA_VALOR_CSLL").Value) Then txt_Regra_Valor_CSLL.Text = .Fields("DS_REGRA_VALOR_CSLL").Value
                If Not IsDBNull(.Fields("DS_REGRA_VALOR_CSLL_RETIDO").Value) Then txt_Regra_Valor_CSLL_Retido.Text = .Fields("DS_REGRA_VALOR_CSLL_RETIDO").Value

                ' Flag columns go straight into SelectedIndex, so the stored number is the item's
                ' position in the list. For example, X_RETEM_IRRF = 1 selects the second item. A
                ' NULL makes Convert.ToInt32 throw, and a number outside 0..Items.Count-1 makes
                ' SelectedIndex throw. Either case jumps to the Catch with the form only partly
                ' filled.
                cmb_Reter_IRRF.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_IRRF").Value)
                cmb_Reter_INSS.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_INSS").Value)
                cmb_Reter_Cofins.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_COFINS").Value)
                cmb_Reter_Pis.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_PIS").Value)
                cmb_Reter_CSSL.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_CSSL").Value)
                cmb_Reter_ISS.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_ISS").Value)
                cmb_IsentoPis.SelectedIndex = Convert.ToInt32(.Fields("X_ISENTO_PIS").Value)
                cmb_IsentoCofins.SelectedIndex = Convert.ToInt32(.Fields("X_ISENTO_COFINS").Value)
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                cmd_Atualiza_Custos_Materia_Prima_OS.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_CUSTO_MATERIA_PRIMA_OS").Value)
                cmb_GeraComissao_Relatorios.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_COMISSAO").Value)

                ' IsDate guards the two date labels. An accepted value is turned into text by VB's
                ' implicit conversion, using the current culture's date format.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                cmb_Calcular_Metros_Cubicos.SelectedIndex = Convert.ToInt32(.Fields("X_CALCULA_METRO_CUBICO").Value)
                cmb_Calcular_Metros_Quadrados.SelectedIndex = Convert.ToInt32(.Fields("X_CALCULA_METRO_QUADRADO").Value)
                cmb_Calcular_Metros_Lineares.SelectedIndex = Convert.ToInt32(.Fields("X_CALCULA_METRO_LINEAR").Value)
                cmbValorIssRetido.SelectedIndex = Convert.ToInt32(.Fields("X_VALOR_ISS_RETIDO").Value)

                ' These NR_ columns also map directly to list positions. Reordering the combo
                ' items would therefore change what every stored value means.
                cmbTipoMovimentacaoBens.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_MOVIMENTACAO_BENS").Value)
                cmbCategoriaServico.SelectedIndex = Convert.ToInt32(.Fields("NR_CATEGORIA_SERVICO").Value)
                cmbTipoObjeto.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_OBJETO").Value)

                cmb_Dacon.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_DACON").Value)
                If IsNumeric(.Fields("AL_PIS_DACON").Value) Then txt_Dacon_AlPis.Text = .Fields("AL_PIS_DACON").Value
                If IsNumeric(.Fields("AL_COFINS_DACON").Value) Then txt_Dacon_AlCofins.Text = .Fields("AL_COFINS_DACON").Value
                If IsNumeric(.Fields("AL_PIS_DACON_ENTRADA").Value) Then txt_Dacon_AlPISEntrada.Text = .Fields("AL_PIS_DACON_ENTRADA").Value
                If IsNumeric(.Fields("AL_COFINS_DACON_ENTRADA").Value) Then txt_Dacon_AlCofinsEntrada.Text = .Fields("AL_COFINS_DACON_ENTRADA").Value
                ' The six retention account codes and six retention cost-center codes are copied
                ' here, first. The batched lookups below rebuild their queries by reading these
                ' same text boxes.
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_PIS_RETIDO").Value) Then txt_Conta_Gerencial_Pis_Retido.Text = .Fields("CD_CONTA_GERENCIAL_PIS_RETIDO").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO").Value) Then txt_Conta_Gerencial_Cofins_Retido.Text = .Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO").Value) Then txt_Conta_Gerencial_Irrf_Retido.Text = .Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_INSS_RETIDO").Value) Then txt_Conta_Gerencial_Inss_Retido.Text = .Fields("CD_CONTA_GERENCIAL_INSS_RETIDO").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO").Value) Then txt_Conta_Gerencial_Csll_Retido.Text = .Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_ISS_RETIDO").Value) Then txt_Conta_Gerencial_Iss_Retido.Text = .Fields("CD_CONTA_GERENCIAL_ISS_RETIDO").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value) Then txt_Centro_Custo_Pis_Retido.Text = .Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value) Then txt_Centro_Custo_Cofins_Retido.Text = .Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value) Then txt_Centro_Custo_Irrf_Retido.Text = .Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value) Then txt_Centro_Custo_Inss_Retido.Text = .Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value) Then txt_Centro_Custo_Csll_Retido.Text = .Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value) Then txt_Centro_Custo_Iss_Retido.Text = .Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value
                If IsNumeric(.Fields("VL_PIS_COFINS_CSLL_RETIDO").Value) Then txt_Vl_Minimo_PIS_COFINS_CSLL.Text = .Fields("VL_PIS_COFINS_CSLL_RETIDO").Value
                ' TbServicos is written out in full here, but it is the same recordset as the With
                ' target, so these two reads behave like the rest.
                If IsNumeric(TbServicos.Fields("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value) Then txt_PrReducao_Compra_Governamental.Text = TbServicos.Fields("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value
                If IsNumeric(TbServicos.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value) Then txt_PrAliquota_Imposto_Seletivo.Text = TbServicos.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value

                ' Tb_Auxiliar is a separate recordset, so the lookups never move TbServicos off
                ' the loaded row.
                Dim Tb_Auxiliar As New Recordset, vSql2 As String = ""
                ' Each retention account that holds a number adds one OR clause with a trailing "
                ' OR ". For example, PIS = 12 and ISS = 40 produce "CD_CONTA_GERENCIAL = 12 OR
                ' CD_CONTA_GERENCIAL = 40 OR ".
                If IsNumeric(txt_Conta_Gerencial_Pis_Retido.Text) Then vSql2 = vSql2 & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Pis_Retido.Text & " OR "
                If IsNumeric(txt_Conta_Gerencial_Cofins_Retido.Text) Then vSql2 = vSql2 & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Cofins_Retido.Text & " OR "
                If IsNumeric(txt_Conta_Gerencial_Irrf_Retido.Text) Then vSql2 = vSql2 & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Irrf_Retido.Text & " OR "
                If IsNumeric(txt_Conta_Gerencial_Inss_Retido.Text) Then vSql2 = vSql2 & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Inss_Retido.Text & " OR "
                If IsNumeric(txt_Conta_Gerencial_Csll_Retido.Text) Then vSql2 = vSql2 & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Csll_Retido.Text & " OR "
                If IsNumeric(txt_Conta_Gerencial_Iss_Retido.Text) Then vSql2 = vSql2 & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Iss_Retido.Text & " OR "

                ' Mid keeps everything except the last four characters, which are the final " OR
                ' ". The list is then wrapped with the company filter. With company 1, the example
                ' above becomes "(CD_CONTA_GERENCIAL > 0) AND (CD_EMPRESA = 1) AND
                ' (CD_CONTA_GERENCIAL = 12 OR CD_CONTA_GERENCIAL = 40)". When no account is
                ' numeric, the string stays empty and no query runs.
                If vSql2 <> "" Then vSql2 = "(CD_CONTA_GERENCIAL > 0) AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (" & Mid(vSql2, 1, Len(vSql2) - 4) & ")"

                If vSql2 <> "" Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Contas Gerenciais - Retenções."
                    Application.DoEvents()

                    With Tb_Auxiliar
                        .ActiveConnection = CnBanco
                        ' A client-side cursor keeps the fetched rows locally. That gives a usable
                        ' RecordCount and lets the Filter calls below narrow the local copy
                        ' without returning to the database.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        vSql = "SELECT CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE " & vSql2
                        ' The current method name and the form name go to Abrir_RecordSet along
                        ' with the recordset and the SQL text.
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Auxiliar, vSql)
                        vSql = String.Empty

                        ' If the batch returned no rows, no account label is written, so each
                        ' label keeps its earlier text.
                        If .RecordCount > 0 Then
                            If IsNumeric(txt_Conta_Gerencial_Pis_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Pis - Retido."
                                Application.DoEvents()
                                ' Each new Filter replaces the previous one, so RecordCount and
                                ' Fields now describe only the rows for this one code. When the
                                ' code was not returned, the count is zero and the label is left
                                ' unchanged.
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Pis_Retido.Text
                                If .RecordCount > 0 Then lbl_Conta_Gerencial_Pis_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Cofins_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Cofins - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Cofins_Retido.Text
                                If .RecordCount > 0 Then lbl_Conta_Gerencial_Cofins_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Irrf_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Irrf - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Irrf_Retido.Text
                                If .RecordCount > 0 Then lbl_Conta_Gerencial_Irrf_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Inss_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Inss - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Inss_Retido.Text
                                If .RecordCount > 0 Then lbl_Conta_Gerencial_Inss_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Csll_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Csll - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Csll_Retido.Text
                                If .RecordCount > 0 Then lbl_Conta_Gerencial_Csll_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Iss_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Iss - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Iss_Retido.Text
                                If .RecordCount > 0 Then lbl_Conta_Gerencial_Iss_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            End If
                        End If


                        ' The recordset is closed once every account label has been resolved.
                        ' Closing it also discards the last Filter applied.
                        .Close()
                    End With

                    Tb_Auxiliar = Nothing
                End If

                ' A fresh recordset is created even when the account block was skipped. The
                ' cost-center block therefore never depends on whether the first block ran.
                Tb_Auxiliar = New Recordset
                ' The builder string is cleared so that account clauses cannot leak into the
                ' cost-center condition.
                vSql2 = ""

                ' Same pattern as for the accounts. For example, PIS = 3 and IRRF = 7 give
                ' "CD_CENTRO_CUSTO = 3 OR CD_CENTRO_CUSTO = 7 OR " before the trailing " OR " is
                ' cut.
                If IsNumeric(txt_Centro_Custo_Pis_Retido.Text) Then vSql2 = vSql2 & "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Pis_Retido.Text & " OR "
                If IsNumeric(txt_Centro_Custo_Cofins_Retido.Text) Then vSql2 = vSql2 & "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Cofins_Retido.Text & " OR "
                If IsNumeric(txt_Centro_Custo_Irrf_Retido.Text) Then vSql2 = vSql2 & "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Irrf_Retido.Text & " OR "
                If IsNumeric(txt_Centro_Custo_Inss_Retido.Text) Then vSql2 = vSql2 & "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Inss_Retido.Text & " OR "
                If IsNumeric(txt_Centro_Custo_Csll_Retido.Text) Then vSql2 = vSql2 & "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Csll_Retido.Text & " OR "
                If IsNumeric(txt_Centro_Custo_Iss_Retido.Text) Then vSql2 = vSql2 & "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Iss_Retido.Text & " OR "

                ' After trimming, the clauses are wrapped with "(CD_CENTRO_CUSTO > 0)" and the
                ' company filter, exactly as for the accounts.
                If vSql2 <> "" Then vSql2 = "(CD_CENTRO_CUSTO > 0) AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (" & Mid(vSql2, 1, Len(vSql2) - 4) & ")"

                If vSql2 <> "" Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Centros de Custos - Retenções."
                    Application.DoEvents()

                    With Tb_Auxiliar
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        vSql = "SELECT CD_CENTRO_CUSTO, DS_CENTRO_CUSTO FROM DBO.TBL_CUSTOS_CENTRO_CUSTOS WHERE " & vSql2
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Auxiliar, vSql)
                        vSql = String.Empty

                        ' As with the accounts, one query serves all six cost centers, and a label
                        ' changes only when its own code is found in the batch.
                        If .RecordCount > 0 Then
                            If IsNumeric(txt_Centro_Custo_Pis_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Pis - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Pis_Retido.Text
                                If .RecordCount > 0 Then lbl_Centro_Custo_Pis_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                            End If
                            If IsNumeric(txt_Centro_Custo_Cofins_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Cofins - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Cofins_Retido.Text
                                If .RecordCount > 0 Then lbl_Centro_Custo_Cofins_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                            End If
                            If IsNumeric(txt_Centro_Custo_Irrf_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Irrf - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Irrf_Retido.Text
                                If .RecordCount > 0 Then lbl_Centro_Custo_Irrf_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                            End If
                            If IsNumeric(txt_Centro_Custo_Inss_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Inss - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Inss_Retido.Text
                                If .RecordCount > 0 Then lbl_Centro_Custo_Inss_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                            End If
                            If IsNumeric(txt_Centro_Custo_Csll_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Csll - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Csll_Retido.Text
                                If .RecordCount > 0 Then lbl_Centro_Custo_Csll_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                            End If
                            If IsNumeric(txt_Centro_Custo_Iss_Retido.Text) Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Iss - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Iss_Retido.Text
                                If .RecordCount > 0 Then lbl_Centro_Custo_Iss_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                            End If
                        End If

                        ' The cost-center recordset is closed as soon as its six lookups are done.
                        .Close()
                    End With

                    Tb_Auxiliar = Nothing
                End If
                ' Items are found by their text prefix, because the code is not a list position
                ' here. A value below 10 gets a leading zero, so 5 searches for "05 - " and 12
                ' searches for "12 - ". FindString matches the first item that starts with that
                ' text.
                If IsNumeric(.Fields("CD_TIPO_APURACAO_DACON").Value) Then
                    If .Fields("CD_TIPO_APURACAO_DACON").Value < 10 Then
                        cmb_Dacon_Tipo_Apuracao.SelectedIndex = cmb_Dacon_Tipo_Apuracao.FindString("0" & .Fields("CD_TIPO_APURACAO_DACON").Value & " - ")
                    Else
                        cmb_Dacon_Tipo_Apuracao.SelectedIndex = cmb_Dacon_Tipo_Apuracao.FindString(.Fields("CD_TIPO_APURACAO_DACON").Value & " - ")
                    End If
                    ' When no item starts with the prefix, FindString returns -1 and the first
                    ' item is selected instead, so an unknown code never leaves the combo blank.
                    If cmb_Dacon_Tipo_Apuracao.SelectedIndex = -1 Then cmb_Dacon_Tipo_Apuracao.SelectedIndex = 0
                End If
                If IsNumeric(.Fields("CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA").Value) Then txt_Dacon_SitTributaria_PIS_COFINS_Entrada.Text = .Fields("CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA").Value
                If IsNumeric(.Fields("CD_SITTRIBUTARIA_PIS_COFINS_SAIDA").Value) Then txt_Dacon_SitTributaria_PIS_COFINS_Saida.Text = .Fields("CD_SITTRIBUTARIA_PIS_COFINS_SAIDA").Value
                If Not IsDBNull(.Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value) Then txt_Dacon_Tipo_Credito_PisCofins.Text = .Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value
                If Not IsDBNull(.Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value) Then txt_Dacon_Tipo_Debito_PisCofins.Text = .Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value
                If Not IsDBNull(.Fields("CD_MATERIAL_DACON").Value) Then txt_Dacon_Codigo_Produto.Text = .Fields("CD_MATERIAL_DACON").Value
                ' NR_AFRETAMENTO_CTE is used directly as a list position, after a NULL check only.
                If Not IsDBNull(.Fields("NR_AFRETAMENTO_CTE").Value) Then cmb_Afretamento.SelectedIndex = .Fields("NR_AFRETAMENTO_CTE").Value
                ' Each stored letter maps to a fixed item position, so the order of
                ' cmb_SitTributariaECF's items must match these indexes. Any other letter leaves
                ' the current selection as it is.
                Select Case .Fields("NR_SITTRIBUTARIA_ECF").Value
                    Case "I" : cmb_SitTributariaECF.SelectedIndex = 0 ' ISENTO
                    Case "N" : cmb_SitTributariaECF.SelectedIndex = 1 ' NÃO TRIBUTADO
                    Case "F" : cmb_SitTributariaECF.SelectedIndex = 2 ' SUBSTITUIÇÃO TRIBUTÁRIA
                    Case "T" : cmb_SitTributariaECF.SelectedIndex = 3 ' TRIBUTADO PELO ICMS
                    Case "S" : cmb_SitTributariaECF.SelectedIndex = 4 ' TRIBUTADO PELO ISSQN
                End Select
            End With
            '****************************************************************
            '********* Atualiza Relacionamentos de Campos na Tela ***********
            '****************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            ' From here on, the remaining descriptions are resolved from codes that are now in the
            ' text boxes, not from the recordset.
            Application.DoEvents()

            '**************** Busca Centro de Custo de Venda ****************
            If IsNumeric(txt_Centro_Custo_Venda.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Centro de Custo de Venda."
                Application.DoEvents()

                ' The lookup runs only for a numeric code and is limited to the current company.
                ' The description returned for DS_CENTRO_CUSTO from TBL_CUSTOS_CENTRO_CUSTOS goes
                ' into the label.
                lbl_Centro_Custo_Venda.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CENTRO_CUSTO", "TBL_CUSTOS_CENTRO_CUSTOS", "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Venda.Text & " AND " & "CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
            End If

            '**************** Busca Conta Gerencial ****************
            If IsNumeric(txt_Conta_Gerencial_Saida.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Gerencial."
                Application.DoEvents()

                ' Same call shape for the sales management account, reading DS_CONTA_GERENCIAL
                ' from the management chart of accounts for the current company.
                lbl_Conta_Gerencial_Saida.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONTA_GERENCIAL", "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Saida.Text & " AND " & "CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
            End If

            '**************** Busca Conta de Credito ****************
            If IsNumeric(txt_ContaContabilCredito.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil de Crédito."
                Application.DoEvents()

                ' The interpolated condition builds the same "code AND company" text as the
                ' concatenations above. For example, account 1101 and company 1 give "CD_CONTA =
                ' 1101 AND CD_EMPRESA = 1".
                lbl_ContaContabilCredito.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                   Me.Name,
                                                                   "DS_CONTA",
                                                                   "TBL_CONTABIL_PLANO_CONTAS",
                                                                   $"CD_CONTA = {txt_ContaContabilCredito.Text} AND CD_EMPRESA = {Variaveis.Codigo_Empresa}",
                                                                   "",
                                                                   "")

            End If

            '**************** Busca Conta de Debito ****************
            If IsNumeric(txt_ContaContabilDebito.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil de Débito."
                Application.DoEvents()

                ' Same lookup for the debit account. It reads the same DS_CONTA column as the
                ' credit lookup but uses its own code.
                lbl_ContaContabilDebito.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                   Me.Name,
                                                                   "DS_CONTA",
                                                                   "TBL_CONTABIL_PLANO_CONTAS",
                                                                   $"CD_CONTA = {txt_ContaContabilDebito.Text} AND CD_EMPRESA = {Variaveis.Codigo_Empresa}",
                                                                   "",
                                                                   "")
            End If

            ' These descriptions are columns of the SEL_MATERIAIS row already loaded, so they need
            ' no extra query. TbServicos is still open and on the same row.
            With TbServicos
                If Not IsDBNull(.Fields("DS_SITTRIBUTARIA_PIS_COFINS_ENTRADA").Value) Then lbl_Dacon_SitTributaria_PIS_COFINS_Entrada.Text = .Fields("DS_SITTRIBUTARIA_PIS_COFINS_ENTRADA").Value
                If Not IsDBNull(.Fields("DS_SITTRIBUTARIA_PIS_COFINS_SAIDA").Value) Then lbl_Dacon_SitTributaria_PIS_COFINS_Saida.Text = .Fields("DS_SITTRIBUTARIA_PIS_COFINS_SAIDA").Value
                If Not IsDBNull(.Fields("DS_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value) Then lbl_Dacon_Tipo_Credito_PisCofins.Text = .Fields("DS_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value
                If Not IsDBNull(.Fields("DS_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value) Then lbl_Dacon_Tipo_Debito_PisCofins.Text = .Fields("DS_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value
                ' DS_LOGIN and DS_LOGINAT feed the two user labels. As elsewhere, a NULL leaves
                ' the label's previous text.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value


                If Not IsDBNull(.Fields("DS_SUBGRUPO").Value) Then lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                If Not IsDBNull(.Fields("DS_LISTA_SERVICO").Value) Then lbl_Lista_Servico.Text = .Fields("DS_LISTA_SERVICO").Value
                If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then lbl_CME_FUF.Text = .Fields("DS_CME_FUF").Value
                If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then lbl_CME_DUF.Text = .Fields("DS_CME_DUF").Value
                If Not IsDBNull(.Fields("DS_TIPOITEM").Value) Then lbl_Tipo.Text = .Fields("DS_TIPOITEM").Value
                If Not IsDBNull(.Fields("DS_GENERO").Value) Then lbl_Genero.Text = .Fields("DS_GENERO").Value
                If Not IsDBNull(.Fields("DS_MUNICIPIO_SERVICO").Value) Then lbl_Cidade.Text = .Fields("DS_MUNICIPIO_SERVICO").Value
                If Not IsDBNull(.Fields("DS_ABREVIATURA").Value) Then lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                If Not IsDBNull(.Fields("DS_ATIVIDADE_FEDERAL").Value) Then lbl_Atividade.Text = .Fields("DS_ATIVIDADE_FEDERAL").Value

            End With

            ' This is called only after every control and label holds the loaded record, so it
            ' sees the complete form state.
            PopularServicoLocalizado()

            ' Both variables must differ from "CHAMOU_CADASTRO" because the conditions are joined
            ' with And. Only then is the active control's text copied into the shared
            ' Variaveis.txt_DescCampo.
            If Variaveis.frm_Chamou <> "CHAMOU_CADASTRO" And Variaveis.frm_Nome <> "CHAMOU_CADASTRO" Then
                If Me.ActiveControl IsNot Nothing Then
                    Variaveis.txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            Get_NBS()

            ' The button state is switched to the Localizar mode only after a record has been
            ' loaded. The empty-result path returns earlier and never reaches this call.
            Controla_Botoes(Variaveis.Enumerador_Botao.Localizar)

            ' The status bar is reset only on this successful path. After an exception, it keeps
            ' the last progress message that was shown.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The error text gets the method name appended through reflection, and the form name
            ' is passed along. This applies to any failure in the method, including the invalid
            ' index conversions above.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub


End Class
