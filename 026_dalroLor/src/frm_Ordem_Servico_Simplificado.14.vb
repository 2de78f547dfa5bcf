' Turns the current service order into a budget (orçamento/DAV) through a single form routine that
' writes straight to the database over the shared ADO connection. It first checks the form's error
' marks, the order status, any budget already linked to the order and any grouping status. It then
' inserts the budget header, reads back its identity, and copies material lines, service lines or
' grouped service lines according to the export mode set on the attendance type. Afterwards it may
' close the order, checks stock, may set the delivery date, creates payments and parcels, runs tax
' rules and totals, reloads the order and opens the new budget.
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.OrdemServico

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits Form


#Region "Relatórios Ordem Serviços Simplificado"

    ''' <summary>
    ''' Runs the whole chain in one pass with no transaction. Each Execute commits by itself, so a
    ''' failure part way leaves the rows written so far in place, and the Catch only reports the
    ''' error.
    ''' </summary>
    Private Sub Gera_Orcamento_Dav()
        Try
            ' Export mode read from the attendance type further down. It stays 0 when the
            ' attendance type box is not numeric, and mode 0 copies both materials and services.
            Dim _tipo_saida As Long = 0

            ' Without a saved order code there is nothing to copy, so the routine returns with no
            ' message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Each failed field check only attaches an error icon here. The decision to stop is
            ' made once at the next check, so both fields get marked before the user is warned.
            If IsNumeric(txt_Vendedor.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Orçamento o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Cliente.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Orçamento o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Also catches error icons left on other controls of this form by earlier validation,
            ' not only the two set above.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The status gate only runs when a status code is present. An empty status lets the
            ' budget through.
            If IsNumeric(txt_Status_Situacao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permite Gerar Orçamento."
                ' The routine keeps the UI thread busy, so DoEvents lets the status bar repaint
                ' before each slow database step. The same pattern repeats throughout.
                Application.DoEvents()

                ' The flag column goes through CBool, so a false or zero value blocks generation.
                ' The status code is placed into the filter text as it stands, which works because
                ' it passed IsNumeric just above.
                If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_GERAR_ORCAMENTO", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text)) = False Then
                    MsgBox("Situação do Lançamento não Permite Gerar Orçamento/Dav!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' A client-side cursor is needed so that RecordCount gives a real count for the
            ' duplicate check below.
            Dim myBanco As New ADODB.Recordset

            Dim Operacao As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With myBanco
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

#Disable Warning BC42016 ' Conversão de "String" para "Long".
            ' An order may feed only one budget. Any row in TBL_ORCAMENTOS already pointing at
            ' this order stops the routine and shows that budget's code.
            Operacao = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_ORDEM_SERVICO = " & CLng(txt_Codigo.Text)
#Enable Warning BC42016 ' Conversão de "String" para "Long".
            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, myBanco, Operacao)
            Operacao = String.Empty
            If myBanco.RecordCount > 0 Then
                MsgBox("Atenção Orçamento-Dav já gerado com esse pedido!" & vbNewLine &
                       "Código do Lançamento do Orçamento: " & myBanco.Fields("CD_ORCAMENTO").Value, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                ' The recordset is closed on both the duplicate path and the normal path, so the
                ' connection is not left holding an open result.
                myBanco.Close()
                Exit Sub
            End If

            myBanco.Close()
            myBanco = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."
            Application.DoEvents()

            Dim _x_Agrupamento As String = ""
            Dim _cd_status_agrupamento As Long
            ' The grouping flag is looked up only when ed_Status holds a whole number. Otherwise
            ' _x_Agrupamento stays empty and the check below is skipped.
            If Long.TryParse(ed_Status.Text, _cd_status_agrupamento) Then
                _x_Agrupamento = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_AGRUPAMENTO", "TBL_STATUS", "CD_STATUS = " & _cd_status_agrupamento)
            End If
            ' The empty-string guard comes first because CBool on an empty string would throw. A
            ' true flag means the order was merged into another entry and cannot be budgeted by
            ' itself.
            If Trim(_x_Agrupamento) <> "" Then
                If CBool(_x_Agrupamento) = True Then
                    MsgBox("Ordem de Serviço Agrupada em outro Lançamento. Impossível Gerar Orçamento/DAV!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Procedures.Loading_Fim()
                    Exit Sub
                End If
            End If

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels. Nothing has
            ' been written yet at this point.
            If MsgBox("Confirma Geração para Orçamento-Dav da Ordem de Serviço atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The loading indicator starts only after the user confirms. Every later exit has to
            ' end it, as the stock-failure path does.
            Procedures.Loading_Inicia()

            'Variaveis Status
            Dim _Status_Padrao As String = ""

            ' The budget configuration supplies the initial header status. Only the first row of
            ' the first table is read.
            Dim _ds_configuracao_orcamento As New DataSet
            _ds_configuracao_orcamento = Funcoes.Get_Configuracoes_Orcamentos()

            If _ds_configuracao_orcamento.Tables.Count > 0 Then
                If _ds_configuracao_orcamento.Tables(0).Rows.Count > 0 Then
                    _Status_Padrao = _ds_configuracao_orcamento.Tables(0).Rows(0)("CD_STATUS_PADRAO").ToString
                End If
            End If

            'Em Ultimo Caso Seta o Status como 1 - Orçamento em Aberto.
            If IsNumeric(_Status_Padrao) = False Then
                _Status_Padrao = "1"
            End If

            'Tipo de Saída, Orçamento, Dav, NFC-E
            If IsNumeric(txt_Tipo_Atendimento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo Exportação Orçamento."
                Application.DoEvents()
                ' The result goes into a Long through implicit conversion. The two Select Case
                ' blocks below branch on it.
                _tipo_saida = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_FORMA_EXPORTACAO_ORCAMENTO", "TBL_TIPO_ATENDIMENTO", "CD_TIPO_ATENDIMENTO = " & txt_Tipo_Atendimento.Text)
            End If

            frm_Principal.st_Status.Text = "Aguarde Cabeçalho Gerando Dav."
            Application.DoEvents()

            ' The header insert has to run before Busca_Identity, which returns the key generated
            ' for DBO.TBL_ORCAMENTOS. Every line written below hangs off that key.
            ConexaoBd.CnBanco.Execute(InserirOrcamento(_Status_Padrao))

            frm_Principal.st_Status.Text = "Aguarde... Gerando Código Orçamento."
            Application.DoEvents()
            Dim _cd_orcamento_gerado As Long = Funcoes.Busca_Identity("DBO.TBL_ORCAMENTOS")
            ' After each table is changed for this budget, GravarMD5 is called again with a filter
            ' on the changed key. New writes should follow the same pattern.
            Procedures.GravarMD5(String.Format("CD_ORCAMENTO = {0}", _cd_orcamento_gerado), "TBL_ORCAMENTOS")

            ' Holds the literal text NULL so that, when no nature of operation is found, the
            ' services INSERT receives SQL NULL in its place.
            Dim Codigo_Natureza_Geral As String = "NULL"
            Dim Descricao_Natureza_Geral As String = ""

            ' The tax values are kept as strings and go through CDbl only when the SQL is built,
            ' so each one must be numeric text by then.
            Dim _Reducao_Base_ICMS As String = "0"
            Dim _Margem_ST As String = "0"
            Dim _Aliquota_ICMS As String = "0"
            Dim _Aliquota_ICMS_ST As String = "0"

            ' The client's state feeds the tax grid lookup for every material line.
            Dim _uf_cliente As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_UF", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text)

            Dim _is_dav As Boolean
            Dim _codigo_item_nota_fiscal As Integer
            Dim _descricao_itens_cme As String
            Dim _classificacao_tributaria As ClassificacaoTributaria

            ' The two Select blocks overlap. Modes 0, 3 and 4 copy materials, and modes 0, 2, 3
            ' and 4 copy services. Mode 3 asks before materials and mode 4 asks before services.
            ' Mode 1 copies only materials, mode 2 only services, mode 5 only grouped services,
            ' and any other value writes just the header.
            Select Case _tipo_saida
                Case 0, 1, 3, 4
                    _is_dav = True
                    If _tipo_saida = 3 AndAlso MsgBox("Confirma Geração dos Produtos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        _is_dav = False
                    End If
                    If _is_dav Then
                        frm_Principal.st_Status.Text = "Aguarde... Iniciando Pesquisa Itens"
                        Application.DoEvents()
                        Dim _rs_itens As New ADODB.Recordset
                        With _rs_itens
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With
#Disable Warning BC42016 ' Conversão de "String" para "Long".
                        Operacao = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text
#Enable Warning BC42016 ' Conversão de "String" para "Long".
                        ' Reads every material line of the order. Each row's CD_ITEM later drives
                        ' an INSERT ... SELECT for that one line.
                        _rs_itens.Open(Operacao, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Operacao = String.Empty

                        While Not _rs_itens.EOF
                            ' All tax values are reset to zero at the top of each line. Otherwise
                            ' a line with no grid data would inherit the previous line's rates.
                            _Reducao_Base_ICMS = "0"
                            _Margem_ST = "0"
                            _Aliquota_ICMS = "0"
                            _Aliquota_ICMS_ST = "0"

                            ' Al_PIS and Al_COFINS are form-level fields and not locals, so they
                            ' also need this reset before each line.
                            Al_PIS = 0
                            Al_COFINS = 0

                            'Buscando Natureza de Operação do Material ou Serviço
                            Busca_Natureza(_rs_itens.Fields("CD_MATERIAL").Value, Codigo_Natureza_Geral, Descricao_Natureza_Geral)

                            Dim x_DtGrade As DataSet

                            ' The tax grid is looked up per material for this client and state.
                            ' The first row of the first table is the only one read.
                            x_DtGrade = Funcoes.Get_Grade_Tributaria(Me, "",
                                                                     txt_Cliente.Text,
                                                                     _rs_itens.Fields("CD_MATERIAL").Value,
                                                                     _uf_cliente,
                                                                     False, 0, 0)

                            If x_DtGrade.Tables.Count > 0 Then
                                If x_DtGrade.Tables(0).Rows.Count > 0 Then

                                    ' The grid's exit nature replaces the one from Busca_Natureza
                                    ' only when its code is numeric.
                                    If IsNumeric(x_DtGrade.Tables(0).Rows(0)("CD_CME_SAIDA").ToString) Then
                                        Codigo_Natureza_Geral = x_DtGrade.Tables(0).Rows(0)("CD_CME_SAIDA").ToString
                                        Descricao_Natureza_Geral = x_DtGrade.Tables(0).Rows(0)("DS_CME_SAIDA").ToString
                                    End If

                                    ' A positive reduction from the grid is used as is. For a zero
                                    ' or non-numeric value (for example "0"), Validar_Reducao is
                                    ' asked for the material's own reduction, starting from "0".
                                    If IsNumeric(x_DtGrade.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString) AndAlso x_DtGrade.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString > 0.0 Then
                                        _Reducao_Base_ICMS = x_DtGrade.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString
                                    Else
#Disable Warning BC42016 ' Conversão de "String" para "Long".
                                        _Reducao_Base_ICMS = Funcoes.Validar_Reducao(Me, _rs_itens.Fields("CD_MATERIAL").Value, _Reducao_Base_ICMS)
#Enable Warning BC42016 ' Conversão de "String" para "Long".
                                    End If

                                    _Margem_ST = x_DtGrade.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                    _Aliquota_ICMS = x_DtGrade.Tables(0).Rows(0)("AL_ICMS").ToString
                                    _Aliquota_ICMS_ST = x_DtGrade.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString

                                    ' The string is compared to 0.0 through implicit conversion.
                                    ' Only a positive grid rate replaces the zero set at the top
                                    ' of the loop.
                                    If x_DtGrade.Tables(0).Rows(0)("AL_PIS").ToString > 0.0 Then
                                        Al_PIS = x_DtGrade.Tables(0).Rows(0)("AL_PIS").ToString
                                    End If

                                    If x_DtGrade.Tables(0).Rows(0)("AL_COFINS").ToString > 0.0 Then
                                        Al_COFINS = x_DtGrade.Tables(0).Rows(0)("AL_COFINS").ToString
                                    End If

                                Else
#Disable Warning BC42016 ' Conversão de "String" para "Long".
                                    ' When the grid returns a table with no rows, the ICMS rate
                                    ' and reduction come from the material instead. Margin, ICMS
                                    ' ST, PIS and COFINS then stay at zero.
                                    _Aliquota_ICMS = Get_Aliquota_ICMS(_rs_itens.Fields("CD_MATERIAL").Value, _Aliquota_ICMS)
#Enable Warning BC42016 ' Conversão de "String" para "Long".
#Disable Warning BC42016 ' Conversão de "String" para "Long".
                                    _Reducao_Base_ICMS = Funcoes.Validar_Reducao(Me, _rs_itens.Fields("CD_MATERIAL").Value, _Reducao_Base_ICMS)
#Enable Warning BC42016 ' Conversão de "String" para "Long".
                                End If

                            Else
#Disable Warning BC42016 ' Conversão de "String" para "Long".
                                ' Same fallback as above, for the case where the grid returns no
                                ' table at all.
                                _Aliquota_ICMS = Get_Aliquota_ICMS(_rs_itens.Fields("CD_MATERIAL").Value, _Aliquota_ICMS)
#Enable Warning BC42016 ' Conversão de "String" para "Long".
#Disable Warning BC42016 ' Conversão de "String" para "Long".
                                _Reducao_Base_ICMS = Funcoes.Validar_Reducao(Me, _rs_itens.Fields("CD_MATERIAL").Value, _Reducao_Base_ICMS)
#Enable Warning BC42016 ' Conversão de "String" para "Long".
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Produtos."
                            Application.DoEvents()

                            ' The CD_CME written for the line comes from this call for client,
                            ' branch, company and material. It is not taken from the grid nature
                            ' worked out above.
                            _codigo_item_nota_fiscal = ObterCodigoNatureza(CInt(txt_Cliente.Text),
                                                                           Codigo_Filial,
                                                                           Codigo_Empresa,
                                                                           _rs_itens.Fields("CD_MATERIAL").Value)

                            ' The description is spliced into the SQL with no quotes added here.
                            ' Whatever FormatarTexto returns must already be a complete SQL
                            ' literal.
                            _descricao_itens_cme = FormatarTexto(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_CME", "TBL_CME", $"CD_CME = {_codigo_item_nota_fiscal}"))

                            ' The result can be Nothing. The ?. operators in the INSERT then pass
                            ' Nothing to FormatarTexto for both IBS/CBS columns.
                            _classificacao_tributaria = ObterClassificacaoTributaria(_codigo_item_nota_fiscal)

                            ' Copies one order line into the budget with INSERT ... SELECT from
                            ' the order items view. The budget key, seller, CME and the tax rates
                            ' computed here replace the source values, and every other column
                            ' comes across as stored. When X_Tecnico_Vendedor is set, the line
                            ' keeps its technician as seller and falls back to the form's seller.
                            ' Each rate goes through CDbl, then CStr, then has its comma replaced
                            ' by a dot, so the SQL gets a valid decimal under a comma locale:
                            ' "18,5" becomes 18.5, then "18,5", then 18.5. The CD_ITEM filter
                            ' makes sure each pass writes exactly one row.
                            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_ITENS(" &
                                                      "CD_ORCAMENTO, " &
                                              "              CD_ITEM, " &
                                              " CD_VENDEDOR, " &
                                                      " " &
                                                      "                                  " &
                                                      "CD_CME, " &
                                                      "                   " &
                                                      " DS_CME, " &
                                                      "                      " &
                                                      "    " &
                                                      "CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, AL_ICMS, " &
                                                      "                                       " &
                                                      " AL_PIS, " &
                                                      "                                  " &
                                                      " AL_COFINS, " &
                                                      "                                  " &
                                                      " AL_ICMS_SUBST, " &
                                                      "                                    " &
                                                      "AL_MARGEM_SUBST, " &
                                                      "                                    " &
                                                      "PR_REDUCAO, " &
                                                      "                                      " &
                                                      "DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, CD_CST_IBS_CBS, " &
                                                      "                                                 " &
                                                      "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "      " & _cd_orcamento_gerado & ", CD_ITEM,  " &
                                                      IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & CLng(txt_Vendedor.Text) & ")", CLng(txt_Vendedor.Text)) & ", " &
                                                      _codigo_item_nota_fiscal & ", " &
                                                      _descricao_itens_cme &
                                                      ", CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, " &
                                                      Replace(CStr(CDbl(_Aliquota_ICMS)), ",", ".") & ", " &
                                                      Replace(CStr(CDbl(Al_PIS)), ",", ".") & " , " &
                                                      Replace(CStr(CDbl(Al_COFINS)), ",", ".") & " , " &
                                                      Replace(CStr(CDbl(_Aliquota_ICMS_ST)), ",", ".") & ", " &
                                                      Replace(CStr(CDbl(_Margem_ST)), ",", ".") & ", " &
                                                      Replace(CStr(CDbl(_Reducao_Base_ICMS)), ",", ".") & ", " &
                                                      "DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, " &
                                                      FormatarTexto(_classificacao_tributaria?.CodigoCstIbsCbs) & ", " &
                                                      FormatarTexto(_classificacao_tributaria?.CodigoClassificacaoTributaria) &
                                                      " FROM dbo.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM = " & _rs_itens.Fields("CD_ITEM").Value)

                            ' Called once for each copied line, using the new budget code and the
                            ' source item code.
                            Procedures.Atualiza_Registro_D4(_cd_orcamento_gerado, _rs_itens.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM")

                            _rs_itens.MoveNext()
                        End While

                        ' The items hash is recorded once, after all lines are in.
                        Procedures.GravarMD5(String.Format("CD_ORCAMENTO = {0}", _cd_orcamento_gerado), "TBL_ORCAMENTOS_ITENS")

                        Dim placaKm As String = ""
                        ' Runs only on the material path, so modes that skip materials never add
                        ' plate and mileage to the notes. The order prefix text is removed from
                        ' DS_OBS and the plate/km text is appended, with single quotes doubled so
                        ' the literal stays closed.
                        If utilizaPlacaKmObsOS Then
                            placaKm = Funcoes.BuscarPlacaKmOrdemServico(lbl_Cod.Text)
                            ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_ORCAMENTOS SET DS_OBS = REPLACE(DS_OBS, '- Ordem de Serviço Nr.', '') + '' + '{0}' WHERE CD_ORCAMENTO = {1}", Replace(placaKm, "'", "''"), _cd_orcamento_gerado))
                            ' DS_OBS on the header has just changed, so the header hash is
                            ' recorded again.
                            Procedures.GravarMD5(String.Format("CD_ORCAMENTO = {0}", _cd_orcamento_gerado), "TBL_ORCAMENTOS")
                        End If
                        _rs_itens.Close()
                        _rs_itens = Nothing
                    End If
            End Select

            ' Second pass over the same mode. See the mode table above for which values reach
            ' services.
            Select Case _tipo_saida
                Case 0, 2, 3, 4
                    _is_dav = True
                    If _tipo_saida = 4 AndAlso MsgBox("Confirma Geração dos Serviços?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        _is_dav = False
                    End If

                    If _is_dav Then

                        'Vai Buscando Código Materiais e Serviços para Inserir nos Itens de Orçamentos
                        frm_Principal.st_Status.Text = "Aguarde... Iniciando Pesquisa Serviços."
                        Application.DoEvents()
                        Dim _rs_servicos As New ADODB.Recordset
                        With _rs_servicos
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With
#Disable Warning BC42016 ' Conversão de "String" para "Long".
                        Operacao = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text
#Enable Warning BC42016 ' Conversão de "String" para "Long".
                        _rs_servicos.Open(Operacao, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Operacao = String.Empty

                        ' RecordCount works here because the recordset uses a client-side cursor.
                        ' With zero services, no insert and no services hash happen.
                        If _rs_servicos.RecordCount > 0 Then
                            ' An off-screen TextBox that Get_Aliquota_ISS fills with each
                            ' service's ISS rate. It is reused for every row.
                            Dim txt_Al_ISS As New TextBox

                            'Começa a Gravar os Serviços
                            While Not _rs_servicos.EOF
                                Procedures.Get_Aliquota_ISS(txt_Al_ISS, _rs_servicos.Fields("CD_SERVICO").Value, txt_Cliente.Text, "")

                                'Buscando Natureza de Operação do Material ou Serviço
                                Busca_Natureza(_rs_servicos.Fields("CD_SERVICO").Value, Codigo_Natureza_Geral, Descricao_Natureza_Geral)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()

                                ' Copies one order service into the budget, one row per CD_ITEM.
                                ' The unit is fixed to 'UN'. The nature code goes in raw, so it
                                ' must be a number or the literal NULL, and the description has
                                ' its quotes doubled. The seller rule and the comma-to-dot
                                ' conversion for ISS are the same as for material lines.
                                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_SERVICOS(" &
                                                           "CD_ORCAMENTO, " &
                                                           "           CD_ITEM, " &
                                                           "     CD_CME, " &
                                                           "   DS_CME, " &
                                                           "          " &
                                                           "CD_VENDEDOR, " &
                                                           "                                  " &
                                                           "                                " &
                                                           "CD_SERVICO, CD_USUARIO, CD_USUARIOAT, DS_SERVICO,  DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO,     AL_ISS, " &
                                                           "                            " &
                                                           "                           " &
                                                           "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, VL_DESCONTO)SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "     " & _cd_orcamento_gerado & ",  CD_ITEM,  " & Codigo_Natureza_Geral & ",'" & Replace(Descricao_Natureza_Geral, "'", "''") & "', " &
                                                           IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & CLng(txt_Vendedor.Text) & ")", CLng(txt_Vendedor.Text)) & ", CD_SERVICO, CD_USUARIO, CD_USUARIOAT, DS_SERVICO, 'UN',        DT_CADASTRO, DT_ATUALIZACAO, " &
                                                           Replace(CStr(CDbl(txt_Al_ISS.Text)), ",", ".") & ", " &
                                                           "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_COMISSAO, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, VL_DESCONTO FROM dbo.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM = " & _rs_servicos.Fields("CD_ITEM").Value)

                                _rs_servicos.MoveNext()
                            End While
                            Procedures.GravarMD5(String.Format("CD_ORCAMENTO = {0}", _cd_orcamento_gerado), "TBL_ORCAMENTOS_SERVICOS")
                        End If

                        ' Closed whether or not any service was found, because it was opened
                        ' unconditionally above.
                        _rs_servicos.Close()
                        _rs_servicos = Nothing
                    End If

                Case 5
                    ' Grouped services get new line numbers 1, 2, 3... in read order. They do not
                    ' reuse the source item codes the way the other modes do.
                    Dim _Codigo_item As Long = 1
                    Dim _Codigo_Natureza As String = 0
                    Dim _Custo_Servico As String = 0

                    frm_Principal.st_Status.Text = "Aguarde... Iniciando Pesquisa Serviços."
                    Application.DoEvents()

                    Dim rs_busca As New ADODB.Recordset
                    Dim sql_busca As String

                    With rs_busca
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Dim rs_servicos_agrupada As New ADODB.Recordset
                    Dim sql_servicos_agrupada As String

                    With rs_servicos_agrupada
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Dim _verifica_atualiza_custo_materia_primar_tp_atend As Boolean, _verifica_atualiza_custo_matria_primar_servico As Boolean

                    _verifica_atualiza_custo_materia_primar_tp_atend = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_ATUALIZA_CUSTO_MATERIA_PRIMA", "TBL_TIPO_ATENDIMENTO", "CD_TIPO_ATENDIMENTO = " & txt_Tipo_Atendimento.Text)

#Disable Warning BC42016 ' Conversão de "String" para "Long".
                    ' The grouped view returns one row per service and unit price. Each row
                    ' becomes a single budget service line.
                    sql_servicos_agrupada = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS_SERVICO_AGRUPADA WHERE CD_ORDEM = " & lbl_Cod.Text
#Enable Warning BC42016 ' Conversão de "String" para "Long".

                    With rs_servicos_agrupada
                        .Open(sql_servicos_agrupada, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    End With

                    sql_servicos_agrupada = String.Empty

                    If rs_servicos_agrupada.RecordCount > 0 Then
                        Dim txt_Al_ISS As New TextBox

                        'Começa a Gravar os Serviços
                        While Not rs_servicos_agrupada.EOF
                            Procedures.Get_Aliquota_ISS(txt_Al_ISS, rs_servicos_agrupada.Fields("CD_SERVICO").Value, txt_Cliente.Text, "")

                            'Buscando Natureza de Operação do Material ou Serviço
                            Busca_Natureza(rs_servicos_agrupada.Fields("CD_SERVICO").Value, Codigo_Natureza_Geral, Descricao_Natureza_Geral)

                            ' Reset for each grouped service, so a service whose cost is not
                            ' tracked writes no leftover cost.
                            _Custo_Servico = 0

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                            Application.DoEvents()

                            'Começa inserindo o Serviço!
                            If rs_busca.State = ADODB.ObjectStateEnum.adStateOpen Then
                                rs_busca.Close()
                            End If

                            ' This query is only used to get an updatable recordset with the
                            ' table's columns for AddNew. The rows it returns are never read.
                            sql_busca = "SELECT * FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = 0 "

                            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 1, rs_busca, sql_busca)
                            sql_busca = String.Empty

                            ' AddNew is called only when the open succeeded. Otherwise the field
                            ' assignments below act on a closed recordset and go to the Catch.
                            If rs_busca.State <> ADODB.ObjectStateEnum.adStateClosed Then
                                rs_busca.AddNew()
                            End If

                            With rs_busca
                                .Fields("CD_ORCAMENTO").Value = _cd_orcamento_gerado
                                .Fields("CD_ITEM").Value = _Codigo_item
                                'Inserindo o Serviço Natureza de Operação do Serviço
                                If IsNumeric(Codigo_Natureza_Geral) Then
                                    .Fields("CD_CME").Value = Codigo_Natureza_Geral
                                Else
                                    .Fields("CD_CME").Value = DBNull.Value
                                End If
                                If Trim(Descricao_Natureza_Geral) <> "" Then
                                    .Fields("DS_CME").Value = Descricao_Natureza_Geral
                                Else
                                    .Fields("DS_CME").Value = DBNull.Value
                                End If
                                .Fields("CD_USUARIO").Value = Codigo_Usuario
                                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                                .Fields("CD_SERVICO").Value = rs_servicos_agrupada.Fields("CD_SERVICO").Value

                                .Fields("DS_SERVICO").Value = rs_servicos_agrupada.Fields("DS_SERVICO").Value
                                .Fields("DS_UNIDADE").Value = "SV"
                                ' Both dates come from the server clock and not from the local
                                ' machine.
                                .Fields("DT_CADASTRO").Value = Funcoes.Busca_DataHora_Servidor(1)
                                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(1)
                                ' An empty ISS rate becomes 0 instead of failing in CDbl.
                                .Fields("AL_ISS").Value = If(txt_Al_ISS.Text <> "", CDbl(txt_Al_ISS.Text), 0)
                                .Fields("NR_QUANTIDADE").Value = rs_servicos_agrupada.Fields("NR_QUANTIDADE").Value
                                .Fields("VL_UNITARIO").Value = rs_servicos_agrupada.Fields("VL_UNITARIO").Value
                                ' The total is recomputed from quantity times unit price, for
                                ' example 2 × 35.00 = 70.00, rather than copied from the view.
                                .Fields("VL_TOTAL").Value = rs_servicos_agrupada.Fields("NR_QUANTIDADE").Value * rs_servicos_agrupada.Fields("VL_UNITARIO").Value

                                ' The technician becomes the seller only when the row has a
                                ' numeric technician and X_Tecnico_Vendedor is set. In every other
                                ' case the form's seller is used.
                                If IsNumeric(rs_servicos_agrupada.Fields("CD_TECNICO").Value) Then
                                    If X_Tecnico_Vendedor Then
                                        .Fields("CD_VENDEDOR").Value = rs_servicos_agrupada.Fields("CD_TECNICO").Value
                                    Else
                                        .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                                    End If
                                Else
                                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Verificando se Serviço Atualiza Custo"
                                Application.DoEvents()
                                ' Whether raw-material cost is attached to this line is decided
                                ' per service by a flag on the material record keyed by
                                ' CD_SERVICO.
                                _verifica_atualiza_custo_matria_primar_servico = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_ATUALIZA_CUSTO_MATERIA_PRIMA_OS", "TBL_MATERIAIS", "CD_MATERIAL = " & rs_servicos_agrupada.Fields("CD_SERVICO").Value)
                                If _verifica_atualiza_custo_matria_primar_servico = True Then
                                    Dim rs_servicos_participantes As New ADODB.Recordset
                                    Dim sql_servicos_participantes As String

                                    With rs_servicos_participantes
                                        .ActiveConnection = ConexaoBd.CnBanco
                                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                    End With

                                    If rs_servicos_participantes.State = ADODB.ObjectStateEnum.adStateOpen Then
                                        rs_servicos_participantes.Close()
                                    End If

                                    ' Finds the distinct material and linked-item pairs of this
                                    ' order that belong to the same service at the same unit
                                    ' price. This matches the way the grouped view combines rows.
                                    ' The price uses a dot as its decimal separator.
                                    sql_servicos_participantes = "SELECT CD_MATERIAL, CD_ITEM_VINCULADO FROM DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO WHERE " &
                                                                 "CD_ORDEM = " & lbl_Cod.Text & " AND CD_SERVICO = " & rs_servicos_agrupada.Fields("CD_SERVICO").Value & " AND VL_UNITARIO = " & Replace(CDbl(rs_servicos_agrupada.Fields("VL_UNITARIO").Value), ",",
                                                                 ".") &
                                                                 " GROUP BY CD_MATERIAL, CD_ITEM_VINCULADO"
                                    Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 1, rs_servicos_participantes, sql_servicos_participantes)
                                    sql_servicos_participantes = String.Empty

                                    If rs_servicos_participantes.RecordCount > 0 Then
                                        Dim _serie As String = ""
                                        While Not rs_servicos_participantes.EOF

                                            ' Builds a filter from the pairs. Two pairs give
                                            ' "(CD_MATERIAL = 10 AND CD_ITEM = 1 OR CD_MATERIAL =
                                            ' 11 AND CD_ITEM = 2)". In SQL, AND binds tighter than
                                            ' OR, so each pair matches as a unit, and the outer
                                            ' parentheses keep the ORs inside the "CD_ORDEM = ...
                                            ' AND" prefix added below.
                                            If Trim(_serie) = "" Then
                                                _serie = "(CD_MATERIAL = " & rs_servicos_participantes.Fields("CD_MATERIAL").Value & " AND CD_ITEM = " & rs_servicos_participantes.Fields("CD_ITEM_VINCULADO").Value
                                            Else
                                                _serie &= " OR CD_MATERIAL = " & rs_servicos_participantes.Fields("CD_MATERIAL").Value & " AND CD_ITEM = " & rs_servicos_participantes.Fields("CD_ITEM_VINCULADO").Value
                                            End If
                                            rs_servicos_participantes.MoveNext()
                                        End While
                                        _serie &= ")"

                                        frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Serviço."
                                        Application.DoEvents()

                                        ' Runs once for each cost-tracked grouped service that has
                                        ' pairs, just before the cost sum is read.
                                        AtualizarCustoMedio()

                                        ' The line's cost is the sum of VL_CUSTO_MATERIA_PRIMA
                                        ' over the order items matched by the pair filter. With no
                                        ' pairs it stays 0.
                                        _Custo_Servico = Funcoes.Sum_Campo_Tabela("VL_CUSTO_MATERIA_PRIMA", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text & " AND " & _serie)
                                    End If

                                    rs_servicos_participantes.Close()
                                    rs_servicos_participantes = Nothing
                                    sql_servicos_participantes = Nothing

                                    ' VL_CUSTO_OS is written only for services whose flag is set.
                                    ' Other lines leave the column as the new record defaults it.
                                    .Fields("VL_CUSTO_OS").Value = CDbl(_Custo_Servico)
                                End If
                                ' Update saves the new service line. Each grouped service gets its
                                ' own AddNew and Update.
                                .Update()
                            End With

                            rs_servicos_agrupada.MoveNext()
                            _Codigo_item += 1
                        End While
                    End If

                    ' Fechar_Recordset is used here because rs_busca is opened only inside the
                    ' loop and may never have been opened.
                    Fechar_Recordset(rs_busca)
                    rs_busca = Nothing
                    rs_servicos_agrupada.Close()
                    rs_servicos_agrupada = Nothing
                    sql_servicos_agrupada = Nothing

            End Select

            ' When the option is on, the order's status code becomes 2 and its hash is recorded
            ' again.
            If X_Finalizar_OS_Gerar_Orcamento Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Ordem de Serviço"
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & lbl_Cod.Text)
                Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", lbl_Cod.Text), "TBL_ORDEM_SERVICO")
            End If

            ' The budget and its lines are already saved here. A False result only ends the
            ' loading indicator and returns, skipping the date, payment, tax and total steps.
            If Procedures.Calcula_Estoque_OS(lbl_Cod.Text, Me, False, X_Valida_Estoque_Materia_Prima) = False Then
                Procedures.Loading_Fim()
                MsgBox("ORÇAMENTO-DAV NÃO FOI GERADO")
                Exit Sub
            End If

            ' Takes the first order configuration for the current company and branch. With none
            ' found, the delivery date is left alone.
            Dim OS = _contexto.BuscarTodosRegistros(Of ConfiguracaoOrdemServico)(Function(x) x.CodigoEmpresa = Codigo_Empresa AndAlso x.CodigoFilial = Codigo_Filial).FirstOrDefault()

            If OS IsNot Nothing Then
                If OS.CalcularEstoqueDataEntrega Then
                    If Dt_Servidor IsNot Nothing Then
                        ' The date is shown as dd/MM/yyyy but written as yyyyMMdd, a form that SQL
                        ' Server reads the same way under any language setting.
                        txt_DtEntrega.Text = CDate(Dt_Servidor).ToString("dd/MM/yyyy")
                        Dim DtEntrega As String = CDate(Dt_Servidor).ToString("yyyyMMdd")
                        ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_ORDEM_SERVICO SET DT_ENTREGA = '{0}' WHERE CD_ORDEM = {1}", DtEntrega, lbl_Cod.Text))
                    Else
                        txt_DtEntrega.Text = String.Empty
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Procedures.Loading_Fim()
            ' Payments are generated before parcels, and both use the new budget code. Keep this
            ' order when changing them.
            Dim pagamento = New PagamentoLancamentoServico(CType(4, OrigemPagamento), CType(4, TipoPagamento), _cd_orcamento_gerado)
            pagamento.GerarPagamentoAutomaticamente()
            pagamento.GerarParcelasAutomaticamente()
            ' Tax rules and header totals run only after all lines exist, because both work on the
            ' budget just written.
            Funcoes.Verifica_Regra_Impostos(Me, _cd_orcamento_gerado, 5)

            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_ORCAMENTOS", _cd_orcamento_gerado, txt_Cliente.Text)

            MsgBox("ORÇAMENTO-DAV GERADO COM SUCESSO, NÚMERO DE LANÇAMENTO: " & _cd_orcamento_gerado, MsgBoxStyle.Information, My.Application.Info.Title)

            ' Localizar runs with the search code set to the order, so the form reloads it with
            ' its new state and date.
            Variaveis.Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
            Localizar()

            ' The same shared variable is then pointed at the new budget, and the budget screen
            ' opened below uses it.
            Variaveis.Codigo_Pesquisado = _cd_orcamento_gerado

            If Variaveis.Codigo_Pesquisado > 0 Then

                ' Open budget forms are disposed so that Get_Tela_Padrao builds a new one for the
                ' budget just created.
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                If frm_Orcamentos.IsDisposed = False Then
                    frm_Orcamentos.Dispose()
                End If
                If frm_Orcamentos_Balcao.IsDisposed = False Then
                    frm_Orcamentos_Balcao.Dispose()
                End If
                Procedures.Get_Tela_Padrao(1)
            End If

            _cd_orcamento_gerado = 0
        Catch ex As Exception
            ' Every failure in the chain lands here with the method name added. Work already
            ' committed is not undone.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
