' Loads one materials subgroup, chosen by the code already placed in Codigo_Pesquisado, from the
' SEL_MATERIAIS_SUBGRUPO view into the form's text boxes, labels and active combo. When no row
' comes back, it fills only the code box and stops. When a row is found, it resolves descriptions
' for the related codes in three ways: names the view already returns, single lookups through
' Busca_Campo_Tabela, and two batched queries whose client-side Filter matches each code to its
' row. Codigo_Pesquisado is cleared once the query is open, so a later call does nothing until a
' new code is set. TbSubGrupo is not closed by this method, and the status bar on frm_Principal
' reports each step.
Partial Public Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every screen control is written from the current TbSubGrupo row or from a lookup keyed on
    ''' text just written. So the code boxes must be filled before the label lookups below that read
    ''' them back, and that order has to be kept when steps are moved.
    ''' </summary>
    Private Sub Localizar()
        'Finalidade: Carregar Dados
        Try
            'Verifica se há registro a ser Pesquisado
            If Codigo_Pesquisado = Nothing Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the blocking query runs on the UI
            ' thread; each DoEvents below has the same purpose.
            Application.DoEvents()
            ' Loading_Fim(False) is called on the not-found branch below; the found path reaches
            ' its end without a matching call in this method.
            Loading_Inicia(False)
            With TbSubGrupo
                Dim Consulta_Sql As String = String.Empty
                ' The same recordset object is reused for every search, and ADO will not Open a
                ' recordset that is already open, so a previous result is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' The code is concatenated into the SQL text unquoted. For example, a search for
                ' 15 becomes "SELECT * FROM DBO.SEL_MATERIAIS_SUBGRUPO WHERE (CD_SUBGRUPO = 15)".
                ' The view also supplies the joined description columns, such as DS_GRUPO and
                ' DS_LOGIN, that are read further down.
                Consulta_Sql = "SELECT * FROM DBO.SEL_MATERIAIS_SUBGRUPO WHERE (CD_SUBGRUPO = " & Codigo_Pesquisado & ")"
                ' No connection argument is passed, so ADO uses whatever ActiveConnection the
                ' recordset already holds.
                .Open(Consulta_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' The search code is consumed here, so repeating Localizar without a new code
                ' exits at the first check instead of reloading the same row.
                Codigo_Pesquisado = Nothing
                Consulta_Sql = String.Empty
                ' The test uses <= 0 instead of = 0 so that a count of -1, which ADO reports when
                ' a cursor cannot determine its size, also goes down the not-found path instead of
                ' reading fields from an empty result.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    ' On the not-found path, only the code box changes. It receives whatever
                    ' Busca_MaxItem returns for CD_SUBGRUPO in TBL_MATERIAIS_SUBGRUPO, and every
                    ' other control keeps its current text.
                    txt_Codigo.Text = Busca_MaxItem("CD_SUBGRUPO", "TBL_MATERIAIS_SUBGRUPO", "")
                    Exit Sub
                End If
                ' A DBNull fails IsNumeric, so a null code column skips the assignment. This
                ' method does not clear the box first, so in that case the box keeps whatever text
                ' it already had. The same guard applies to each numeric column below.
                If IsNumeric(.Fields("CD_SUBGRUPO").Value) = True Then
                    txt_Codigo.Text = .Fields("CD_SUBGRUPO").Value
                End If
                If IsNumeric(.Fields("CD_GRUPO").Value) = True Then
                    txt_Grupo.Text = .Fields("CD_GRUPO").Value
                End If
                If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                    txt_CME_DUF.Text = .Fields("CD_CME_DUF").Value
                End If
                If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                    txt_CME_FUF.Text = .Fields("CD_CME_FUF").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_CTB").Value) = True Then
                    txt_Conta_Ctb.Text = .Fields("CD_CONTA_CTB").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_CTB_APRAZO").Value) = True Then
                    txt_Conta_Ctb_APrazo.Text = .Fields("CD_CONTA_CTB_APRAZO").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_CONTABIL_DEBITO").Value) = True Then
                    txt_ContaContabilDebito.Text = .Fields("CD_CONTA_CONTABIL_DEBITO").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_SAIDA").Value) = True Then
                    txt_Conta_Gerencial_Saida.Text = .Fields("CD_CONTA_GERENCIAL_SAIDA").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_ENTRADA").Value) = True Then
                    txt_Conta_Gerencial_Entrada.Text = .Fields("CD_CONTA_GERENCIAL_ENTRADA").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_VENDA").Value) = True Then
                    txt_Centro_Custo_Venda.Text = .Fields("CD_CENTRO_CUSTO_VENDA").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_VENDA_CUSTO_MEDIO").Value) = True Then
                    txt_Centro_Custo_Venda_CMedio.Text = .Fields("CD_CENTRO_CUSTO_VENDA_CUSTO_MEDIO").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_VENDA_CUSTO_MEDIO").Value) = True Then
                    txt_Conta_Gerencial_Venda_CMedio.Text = .Fields("CD_CONTA_GERENCIAL_VENDA_CUSTO_MEDIO").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_COMPRA").Value) = True Then
                    txt_Centro_Custo_Compra.Text = .Fields("CD_CENTRO_CUSTO_COMPRA").Value
                End If
                ' Values are shown through implicit conversion to String, which formats with the
                ' current culture. For example, a margin of 12.5 appears as "12,5" under a
                ' Portuguese (Brazil) culture.
                If IsNumeric(.Fields("VL_MARGEM_MINIMA").Value) = True Then
                    txt_VlMargem_Minima.Text = .Fields("VL_MARGEM_MINIMA").Value
                End If
                If IsNumeric(.Fields("NR_LUCRO_ESTIMADO").Value) = True Then
                    txt_Lucro_Estimado.Text = .Fields("NR_LUCRO_ESTIMADO").Value
                End If
                If IsNumeric(.Fields("NR_LUCRO_MINIMO_ESTIMADO").Value) = True Then
                    txt_Lucro_Minimo_Estimado.Text = .Fields("NR_LUCRO_MINIMO_ESTIMADO").Value
                End If
                If IsNumeric(.Fields("CD_GRADE_TRIBUTARIA").Value) = True Then
                    txt_Grade_Tributaria.Text = .Fields("CD_GRADE_TRIBUTARIA").Value
                End If
                ' Text columns use a null test instead of IsNumeric, so any non-null text,
                ' including an empty string, replaces the box contents.
                If IsDBNull(.Fields("DS_SUBGRUPO").Value) = False Then
                    txt_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                End If
                If IsDBNull(.Fields("NR_ONU").Value) = False Then
                    txt_NrONU.Text = .Fields("NR_ONU").Value
                End If
                If IsDBNull(.Fields("NR_CLASSE_RISCO").Value) = False Then
                    txt_NrClasse_Risco.Text = .Fields("NR_CLASSE_RISCO").Value
                End If
                If IsDBNull(.Fields("DS_GRUPO_EMBARQUE").Value) = False Then
                    txt_Grupo_Embarque.Text = .Fields("DS_GRUPO_EMBARQUE").Value
                End If
                If IsDBNull(.Fields("DS_OBS").Value) = False Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If
                If IsDBNull(.Fields("DS_CLASSIFICACAO").Value) = False Then
                    txt_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                End If
                ' The registration and update dates are shown only when the value is a valid date,
                ' and they use the culture's default date-time format.
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
                ' X_ATIVO is used directly as the combo index, so 0 selects the first item and 1
                ' selects the second. A null throws InvalidCastException and an out-of-range
                ' number throws ArgumentOutOfRangeException. Either exception jumps to the Catch,
                ' skips every lookup below and leaves the labels partly filled.
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                ' Each lookup reads the code back from the text box just filled and adds the
                ' company filter. For example, box 7 with Codigo_Empresa 1 gives "CD_CENTRO_CUSTO
                ' = 7 AND CD_EMPRESA = 1". A box left non-numeric skips its query, and its label
                ' is left as it was.
                If IsNumeric(txt_Centro_Custo_Venda.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Centro de Custo de Venda."
                    Application.DoEvents()
                    ' The current method's name and the form's Name are passed along with the
                    ' column, table and condition, so the helper can identify its caller.
                    lbl_Centro_Custo_Venda.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_CENTRO_CUSTO", "TBL_CUSTOS_CENTRO_CUSTOS", "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Venda.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If
                If IsNumeric(txt_Centro_Custo_Venda_CMedio.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Centro de Custo de Venda - Custo Médio."
                    Application.DoEvents()
                    lbl_Centro_Custo_Venda_CMedio.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_CENTRO_CUSTO", "TBL_CUSTOS_CENTRO_CUSTOS", "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Venda_CMedio.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If
                If IsNumeric(txt_Centro_Custo_Compra.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Centro de Custo de Compra."
                    Application.DoEvents()
                    lbl_Centro_Custo_Compra.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_CENTRO_CUSTO", "TBL_CUSTOS_CENTRO_CUSTOS", "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Compra.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If
                ' The six retained-tax accounts and cost centres are loaded into their boxes
                ' first, because the two batched queries below build their filters from these
                ' boxes rather than from the recordset.
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_PIS_RETIDO").Value) = True Then
                    txt_Conta_Gerencial_Pis_Retido.Text = .Fields("CD_CONTA_GERENCIAL_PIS_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO").Value) = True Then
                    txt_Conta_Gerencial_Cofins_Retido.Text = .Fields("CD_CONTA_GERENCIAL_COFINS_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO").Value) = True Then
                    txt_Conta_Gerencial_Irrf_Retido.Text = .Fields("CD_CONTA_GERENCIAL_IRRF_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_INSS_RETIDO").Value) = True Then
                    txt_Conta_Gerencial_Inss_Retido.Text = .Fields("CD_CONTA_GERENCIAL_INSS_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO").Value) = True Then
                    txt_Conta_Gerencial_Csll_Retido.Text = .Fields("CD_CONTA_GERENCIAL_CSLL_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_ISS_RETIDO").Value) = True Then
                    txt_Conta_Gerencial_Iss_Retido.Text = .Fields("CD_CONTA_GERENCIAL_ISS_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value) = True Then
                    txt_Centro_Custo_Pis_Retido.Text = .Fields("CD_CENTRO_CUSTO_PIS_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value) = True Then
                    txt_Centro_Custo_Cofins_Retido.Text = .Fields("CD_CENTRO_CUSTO_COFINS_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value) = True Then
                    txt_Centro_Custo_Irrf_Retido.Text = .Fields("CD_CENTRO_CUSTO_IRRF_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value) = True Then
                    txt_Centro_Custo_Inss_Retido.Text = .Fields("CD_CENTRO_CUSTO_INSS_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value) = True Then
                    txt_Centro_Custo_Csll_Retido.Text = .Fields("CD_CENTRO_CUSTO_CSLL_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value) = True Then
                    txt_Centro_Custo_Iss_Retido.Text = .Fields("CD_CENTRO_CUSTO_ISS_RETIDO").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_VENDA_DEVOLUCAO").Value) = True Then
                    txtCentroCustoVendaDevolucao.Text = .Fields("CD_CENTRO_CUSTO_VENDA_DEVOLUCAO").Value
                End If
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_COMPRA_DEVOLUCAO").Value) = True Then
                    txtCentroCustoCompraDevolucao.Text = .Fields("CD_CENTRO_CUSTO_COMPRA_DEVOLUCAO").Value
                End If
                ' One query fetches the descriptions for up to seven management accounts instead
                ' of making one round trip per box. Filtro_Sql collects one equality term per
                ' numeric box.
                Dim RsContasGerenciais As New ADODB.Recordset, Filtro_Sql As String = ""
                If IsNumeric(txt_Conta_Gerencial_Pis_Retido.Text) = True Then
                    ' Each term is followed by " OR " so the terms can simply be appended; the
                    ' trailing separator is cut off afterwards.
                    Filtro_Sql = Filtro_Sql & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Pis_Retido.Text & " OR "
                End If
                If IsNumeric(txt_Conta_Gerencial_Cofins_Retido.Text) = True Then
                    Filtro_Sql = Filtro_Sql & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Cofins_Retido.Text & " OR "
                End If
                If IsNumeric(txt_Conta_Gerencial_Irrf_Retido.Text) = True Then
                    Filtro_Sql = Filtro_Sql & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Irrf_Retido.Text & " OR "
                End If
                If IsNumeric(txt_Conta_Gerencial_Inss_Retido.Text) = True Then
                    Filtro_Sql = Filtro_Sql & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Inss_Retido.Text & " OR "
                End If
                If IsNumeric(txt_Conta_Gerencial_Csll_Retido.Text) = True Then
                    Filtro_Sql = Filtro_Sql & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Csll_Retido.Text & " OR "
                End If
                If IsNumeric(txt_Conta_Gerencial_Iss_Retido.Text) = True Then
                    Filtro_Sql = Filtro_Sql & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Iss_Retido.Text & " OR "
                End If
                If IsNumeric(txt_Conta_Gerencial_Venda_CMedio.Text) = True Then
                    Filtro_Sql = Filtro_Sql & "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Venda_CMedio.Text & " OR "
                End If
                If Filtro_Sql <> "" Then
                    ' Mid keeps all but the last four characters, which removes the final " OR ".
                    ' For example, PIS 10 and COFINS 11 with company 1 become "(CD_CONTA_GERENCIAL
                    ' > 0) AND (CD_EMPRESA = 1) AND (CD_CONTA_GERENCIAL = 10 OR CD_CONTA_GERENCIAL
                    ' = 11)". The outer parentheses keep the OR group from escaping the company
                    ' condition, since AND binds tighter than OR.
                    Filtro_Sql = "(CD_CONTA_GERENCIAL > 0) AND (CD_EMPRESA = " & CStr(Codigo_Empresa) & ") AND (" & Mid(Filtro_Sql, 1, Len(Filtro_Sql) - 4) & ")"
                End If
                ' An empty filter means none of the seven boxes held a number, so the query, and
                ' the recordset setup with it, is skipped entirely.
                If Filtro_Sql <> "" Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Contas Gerenciais - Retenções."
                    Application.DoEvents()
                    With RsContasGerenciais
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor gives an exact RecordCount and applies Filter
                        ' locally, so matching each box below costs no extra trips to the
                        ' database.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        Consulta_Sql = "SELECT CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE " & Filtro_Sql
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsContasGerenciais, Consulta_Sql)
                        Consulta_Sql = String.Empty
                        ' An empty result skips all label updates, so those labels keep their
                        ' previous text.
                        If .RecordCount > 0 Then
                            If IsNumeric(txt_Conta_Gerencial_Pis_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Pis - Retido."
                                Application.DoEvents()
                                ' Each Filter assignment replaces the previous one, so every box
                                ' is matched against the whole fetched set regardless of order.
                                ' Two boxes with the same code both find the same row.
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Pis_Retido.Text
                                ' While a filter is set, RecordCount counts only the matching
                                ' rows. Zero means the account does not exist for this company,
                                ' and the label is left untouched.
                                If .RecordCount > 0 Then
                                    lbl_Conta_Gerencial_Pis_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                                End If
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Cofins_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Cofins - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Cofins_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Conta_Gerencial_Cofins_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                                End If
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Irrf_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Irrf - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Irrf_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Conta_Gerencial_Irrf_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                                End If
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Inss_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Inss - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Inss_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Conta_Gerencial_Inss_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                                End If
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Csll_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Csll - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Csll_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Conta_Gerencial_Csll_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                                End If
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Iss_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Iss - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Iss_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Conta_Gerencial_Iss_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                                End If
                            End If
                            If IsNumeric(txt_Conta_Gerencial_Venda_CMedio.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Conta Gerencial Venda Custo Médio."
                                Application.DoEvents()
                                .Filter = "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Venda_CMedio.Text
                                If .RecordCount > 0 Then
                                    lbl_Conta_Gerencial_Venda_CMedio.Text = .Fields("DS_CONTA_GERENCIAL").Value
                                End If
                            End If
                        End If
                        ' The recordset is closed once all seven labels have been tried, which
                        ' also discards the last Filter.
                        .Close()
                    End With
                    RsContasGerenciais = Nothing
                End If
                Dim RsCentroCusto As New ADODB.Recordset
                ' The IN list starts as a fixed prefix. Comparing Filter_Sql against that exact
                ' prefix later tells whether any cost centre code was appended.
                Filtro_Sql = "CD_CENTRO_CUSTO IN("
                If IsNumeric(txt_Centro_Custo_Pis_Retido.Text) = True Then
                    ' Each code is followed by a comma, which is trimmed once the list is
                    ' complete.
                    Filtro_Sql = Filtro_Sql & txt_Centro_Custo_Pis_Retido.Text & ","
                End If
                If IsNumeric(txt_Centro_Custo_Cofins_Retido.Text) = True Then
                    Filtro_Sql = Filtro_Sql & txt_Centro_Custo_Cofins_Retido.Text & ","
                End If
                If IsNumeric(txt_Centro_Custo_Irrf_Retido.Text) = True Then
                    Filtro_Sql = Filtro_Sql & txt_Centro_Custo_Irrf_Retido.Text & ","
                End If
                If IsNumeric(txt_Centro_Custo_Inss_Retido.Text) = True Then
                    Filtro_Sql = Filtro_Sql & txt_Centro_Custo_Inss_Retido.Text & ","
                End If
                If IsNumeric(txt_Centro_Custo_Csll_Retido.Text) = True Then
                    Filtro_Sql = Filtro_Sql & txt_Centro_Custo_Csll_Retido.Text & ","
                End If
                If IsNumeric(txt_Centro_Custo_Iss_Retido.Text) = True Then
                    Filtro_Sql = Filtro_Sql & txt_Centro_Custo_Iss_Retido.Text & ","
                End If
                If IsNumeric(txtCentroCustoVendaDevolucao.Text) = True Then
                    Filtro_Sql = Filtro_Sql & txtCentroCustoVendaDevolucao.Text & ","
                End If
                If IsNumeric(txtCentroCustoCompraDevolucao.Text) = True Then
                    Filtro_Sql = Filtro_Sql & txtCentroCustoCompraDevolucao.Text & ","
                End If
                If Filtro_Sql <> "CD_CENTRO_CUSTO IN(" Then
                    ' Substring drops the final comma, and the closing parentheses are added after
                    ' it. For example, PIS 3 and ISS 8 with company 1 turn "CD_CENTRO_CUSTO
                    ' IN(3,8," into "(CD_CENTRO_CUSTO > 0) AND (CD_EMPRESA = 1) AND
                    ' (CD_CENTRO_CUSTO IN(3,8))".
                    Filtro_Sql = "(CD_CENTRO_CUSTO > 0) AND (CD_EMPRESA = " & CStr(Codigo_Empresa) & ") AND (" & Filtro_Sql.Substring(0, Filtro_Sql.Length - 1) & "))"
                End If
                ' The rewritten filter no longer equals the prefix, so this test holds exactly
                ' when the previous one did. When no box held a number, the query is skipped.
                If Filtro_Sql <> "CD_CENTRO_CUSTO IN(" Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Centros de Custos - Retenções."
                    Application.DoEvents()
                    With RsCentroCusto
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' As with the account query, a client cursor keeps RecordCount exact and
                        ' lets Filter pick each cost centre locally.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        Consulta_Sql = "SELECT CD_CENTRO_CUSTO, DS_CENTRO_CUSTO FROM DBO.TBL_CUSTOS_CENTRO_CUSTOS WHERE " & Filtro_Sql
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsCentroCusto, Consulta_Sql)
                        Consulta_Sql = String.Empty
                        If .RecordCount > 0 Then
                            If IsNumeric(txt_Centro_Custo_Pis_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Pis - Retido."
                                Application.DoEvents()
                                ' Each filter replaces the previous one. A cost centre missing for
                                ' this company leaves its label unchanged.
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Pis_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Centro_Custo_Pis_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                                End If
                            End If
                            If IsNumeric(txt_Centro_Custo_Cofins_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Cofins - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Cofins_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Centro_Custo_Cofins_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                                End If
                            End If
                            If IsNumeric(txt_Centro_Custo_Irrf_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Irrf - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Irrf_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Centro_Custo_Irrf_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                                End If
                            End If
                            If IsNumeric(txt_Centro_Custo_Inss_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Inss - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Inss_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Centro_Custo_Inss_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                                End If
                            End If
                            If IsNumeric(txt_Centro_Custo_Csll_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Csll - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Csll_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Centro_Custo_Csll_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                                End If
                            End If
                            If IsNumeric(txt_Centro_Custo_Iss_Retido.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Iss - Retido."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Iss_Retido.Text
                                If .RecordCount > 0 Then
                                    lbl_Centro_Custo_Iss_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                                End If
                            End If
                            ' The two return (devolução) cost centres share this batched query
                            ' with the six retention ones, so they are matched from the same
                            ' fetched rows.
                            If IsNumeric(txtCentroCustoVendaDevolucao.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Venda - Devolução."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txtCentroCustoVendaDevolucao.Text
                                If .RecordCount > 0 Then
                                    lblCentroCustoVendaDevolucao.Text = .Fields("DS_CENTRO_CUSTO").Value
                                End If
                            End If
                            If IsNumeric(txtCentroCustoCompraDevolucao.Text) = True Then
                                frm_Principal.st_Status.Text = "Aguarde... Centros de Custos Compra - Devolução."
                                Application.DoEvents()
                                .Filter = "CD_CENTRO_CUSTO = " & txtCentroCustoCompraDevolucao.Text
                                If .RecordCount > 0 Then
                                    lblCentroCustoCompraDevolucao.Text = .Fields("DS_CENTRO_CUSTO").Value
                                End If
                            End If
                        End If
                        ' The recordset is closed after all eight matches, and the reference is
                        ' released just below.
                        .Close()
                    End With
                    RsCentroCusto = Nothing
                End If
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' After the inner With blocks end, the leading dot refers to TbSubGrupo again,
                ' still on the loaded row. These user and description names come straight from the
                ' view instead of a separate lookup.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
                If IsDBNull(.Fields("DS_GRUPO").Value) = False Then
                    lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                End If
                If IsDBNull(.Fields("DS_CME_FUF").Value) = False Then
                    lbl_CME_FUF.Text = .Fields("DS_CME_FUF").Value
                End If
                If IsDBNull(.Fields("DS_CME_DUF").Value) = False Then
                    lbl_CME_DUF.Text = .Fields("DS_CME_DUF").Value
                End If
                If IsDBNull(.Fields("DS_GRADE_TRIBUTARIA").Value) = False Then
                    lbl_Grade_Tributaria.Text = .Fields("DS_GRADE_TRIBUTARIA").Value
                End If
                ' Accounting account names are looked up one by one against
                ' TBL_CONTABIL_PLANO_CONTAS, each filtered by the company code in the same way as
                ' the cost centre lookups above.
                If IsNumeric(txt_Conta_Ctb.Text) = True Then
                    lbl_Conta_Ctb.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA = " & txt_Conta_Ctb.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If
                If IsNumeric(txt_Conta_Ctb_APrazo.Text) = True Then
                    lbl_Conta_Ctb_APrazo.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA = " & txt_Conta_Ctb_APrazo.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If
                If IsNumeric(txt_ContaContabilDebito.Text) = True Then
                    ' The interpolated string produces the same condition text as the concatenated
                    ' form used on the neighbouring lines.
                    lbl_ContaContabilDebito.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_CONTA", "TBL_CONTABIL_PLANO_CONTAS", $"CD_CONTA = {txt_ContaContabilDebito.Text} AND CD_EMPRESA = {Codigo_Empresa}", "", "")
                End If
                If IsNumeric(txt_Conta_Gerencial_Saida.Text) = True Then
                    ' The entry and exit management accounts are looked up individually instead of
                    ' in the batched query, so each lookup is a separate round trip.
                    lbl_Conta_Gerencial_Saida.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_CONTA_GERENCIAL", "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Saida.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If
                If IsNumeric(txt_Conta_Gerencial_Entrada.Text) = True Then
                    lbl_Conta_Gerencial_Entrada.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_CONTA_GERENCIAL", "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Entrada.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                End If
            End With
            ' The active control's text is copied into txt_DescCampo only when neither frm_Chamou
            ' nor frm_Nome equals "CHAMOU_CADASTRO".
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If ActiveControl IsNot Nothing Then
                    txt_DescCampo = ActiveControl.Text
                End If
            End If
            ' This is reached only after a record was found; the not-found exit returns earlier
            ' and never calls it.
            Controla_Botoes(4)
            ' "Pronto." is set only on this success path. The not-found exit and the error path do
            ' not reset the status text in this method.
            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            ' Any failure, including a missing column in the view or a bad X_ATIVO value, is
            ' passed to Trata_Erros with the method name and form name. Controls filled before the
            ' failure keep their new values.
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
End Class
