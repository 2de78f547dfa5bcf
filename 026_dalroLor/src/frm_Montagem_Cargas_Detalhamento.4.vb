' Builds three SQL WHERE filters side by side from the form's fields: one for billing invoices,
' one for issued notes and one for orders. When X_Valida_Rota is set, it narrows all three to the
' cities linked to the entered route, and it aborts if the route has no cities. It then deletes
' the current user's rows in TMP_CARGAS_PESQUISA and refills them with INSERT...SELECT from the
' view or views picked in cmb_Filtrar_Dados. The same filter strings then go to Carregar_Clientes,
' followed by Valida_Pendencias_Cliente and Carrega_Grid_Notas, all after the temporary table is
' refilled. Numero_Sql turns numeric text into invariant-culture form before it is joined into
' SQL.
Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole search in a fixed order: validate, compose filters, apply the route, refill
    ''' the temporary table, reload dependents. Any exception goes to Trata_Erros instead of
    ''' propagating, so a failure after the DELETE can leave this user's temporary rows cleared or
    ''' only partly refilled.
    ''' </summary>
    Public Sub Pesquisar()
        Try
            Dim _Filtro_Faturamento As String
            Dim _Filtro_Emitidas As String
            Dim Filtro_Pedidos As String
            Dim sSQL As String
            ' Each filter starts empty so the later concatenations build on a known value.
            _Filtro_Faturamento = ""
            _Filtro_Emitidas = ""
            Filtro_Pedidos = ""
            sSQL = ""
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Call System.Windows.Forms.Application.DoEvents()
            ' Route is the only mandatory field here; empty or non-numeric text registers an error
            ' on txt_Rota through the shared ErrorProvider.
            If IsNumeric(txt_Rota.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "Código da Rota é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' The search stops while the provider reports errors for this form, after
            ' Seta_Foco_Erro moves focus to a flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' The billing and issued-note sources both start by requiring status 2.
            _Filtro_Faturamento = "(CD_LANCAMENTO > 0) AND (CD_STATUS = 2)"
            _Filtro_Emitidas = "(CD_LANCAMENTO > 0) AND (CD_STATUS = 2)"
            ' Orders instead accept any status whose global status row has X_MONTAGEM_CARGA = 1.
            Filtro_Pedidos = "(CD_LANCAMENTO > 0) AND (CD_STATUS IN (SELECT CD_STATUS FROM DBO.TBL_STATUS_GLOBAL WITH (NOLOCK) WHERE X_MONTAGEM_CARGA = 1))"
            ' Each optional numeric box adds the same equality to all three filters; an empty or
            ' non-numeric box leaves them unchanged. Numero_Sql rewrites the value with a dot
            ' decimal, so under a comma-decimal culture "12,5" is emitted as 12.5.
            If IsNumeric(txt_Entidade.Text) = True Then
                _Filtro_Faturamento = _Filtro_Faturamento & " AND (CD_CLIENTE  = " & Numero_Sql(txt_Entidade.Text) & ")"
                _Filtro_Emitidas = _Filtro_Emitidas & " AND (CD_CLIENTE = " & Numero_Sql(txt_Entidade.Text) & ")"
                Filtro_Pedidos = Filtro_Pedidos & " AND (CD_CLIENTE  = " & Numero_Sql(txt_Entidade.Text) & ")"
            End If
            If IsNumeric(txt_Carteira.Text) = True Then
                _Filtro_Faturamento = _Filtro_Faturamento & " AND (CD_CARTEIRA  = " & Numero_Sql(txt_Carteira.Text) & ")"
                _Filtro_Emitidas = _Filtro_Emitidas & " AND (CD_CARTEIRA = " & Numero_Sql(txt_Carteira.Text) & ")"
                Filtro_Pedidos = Filtro_Pedidos & " AND (CD_CARTEIRA = " & Numero_Sql(txt_Carteira.Text) & ")"
            End If
            If IsNumeric(txt_Forma_Pagamento.Text) = True Then
                _Filtro_Faturamento = _Filtro_Faturamento & " AND (CD_FORMA_PAGAMENTO = " & Numero_Sql(txt_Forma_Pagamento.Text) & ")"
                _Filtro_Emitidas = _Filtro_Emitidas & " AND (CD_FORMA_PAGAMENTO = " & Numero_Sql(txt_Forma_Pagamento.Text) & ")"
                Filtro_Pedidos = Filtro_Pedidos & " AND (CD_FORMA_PAGAMENTO = " & Numero_Sql(txt_Forma_Pagamento.Text) & ")"
            End If
            If IsNumeric(txt_Filial.Text) = True Then
                _Filtro_Faturamento = _Filtro_Faturamento & " AND (CD_FILIAL = " & Numero_Sql(txt_Filial.Text) & ")"
                _Filtro_Emitidas = _Filtro_Emitidas & " AND (CD_FILIAL = " & Numero_Sql(txt_Filial.Text) & ")"
                Filtro_Pedidos = Filtro_Pedidos & " AND (CD_FILIAL = " & Numero_Sql(txt_Filial.Text) & ")"
            End If
            If IsNumeric(txt_Regiao.Text) = True Then
                _Filtro_Faturamento = _Filtro_Faturamento & " AND (CD_REGIAO = " & Numero_Sql(txt_Regiao.Text) & ")"
                _Filtro_Emitidas = _Filtro_Emitidas & " AND (CD_REGIAO = " & Numero_Sql(txt_Regiao.Text) & ")"
                Filtro_Pedidos = Filtro_Pedidos & " AND (CD_REGIAO = " & Numero_Sql(txt_Regiao.Text) & ")"
            End If
            ' Vendor takes a semicolon list and filters orders only, e.g. "10;25" adds "AND
            ' (CD_VENDEDOR IN (10,25))". If any piece is not numeric, including the empty piece
            ' left by a trailing ";", the whole vendor condition is skipped.
            If (IsNumeric(txt_Vendedor.Text) = True OrElse String.IsNullOrEmpty(txt_Vendedor.Text) = False) AndAlso txt_Vendedor.Text.Split(";"c).All(Function(sVendedor) IsNumeric(sVendedor)) Then Filtro_Pedidos = Filtro_Pedidos & " AND (CD_VENDEDOR IN (" & String.Join(",", txt_Vendedor.Text.Split(";"c).Select(Function(sVendedor) Numero_Sql(sVendedor))) & "))"
            ' Both dates are tested; the period filter is applied only when the start and end
            ' dates are both valid.
            If IsDate(txt_DtInicio.Text) = True AndAlso IsDate(txt_DtFim.Text) = True Then
                ' Dates are written as yyyy-MM-dd with CONVERT style 102, so the literal sent to
                ' SQL Server does not depend on the client's date format.
                _Filtro_Faturamento = _Filtro_Faturamento & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"
                _Filtro_Emitidas = _Filtro_Emitidas & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"
                Filtro_Pedidos = Filtro_Pedidos & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"
            End If
            ' Delivery date applies to orders only, as an exact match on that day.
            If IsDate(txt_DtEntrega.Text) = True Then Filtro_Pedidos = Filtro_Pedidos & " AND (DT_ENTREGA = CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy-MM-dd") & "', 102))"
            ' The NF-e key filters only the source selected: index 0 billing, index 1 issued
            ' notes. Other indexes ignore ed_NFE. Single quotes are doubled so the key stays
            ' inside its string literal.
            Select Case cmb_Filtrar_Dados.SelectedIndex
                Case 0 : If Trim(ed_NFE.Text) <> "" Then _Filtro_Faturamento = _Filtro_Faturamento & " AND (NR_CHAVE_NFE = '" & ed_NFE.Text.Replace("'", "''") & "')"
                Case 1 : If Trim(ed_NFE.Text) <> "" Then _Filtro_Emitidas = _Filtro_Emitidas & " AND (NR_CHAVE_NFE = '" & ed_NFE.Text.Replace("'", "''") & "')"
            End Select
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Rota."
            Call System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia()
            ' With route validation on, the route's cities become a required OR-group in every
            ' filter.
            If X_Valida_Rota = True Then '' Sim
                Dim Rst As New ADODB.Recordset
                Dim _Rst As ADODB.Recordset
                ' _Rst and Rst name the same recordset instance, so opening Rst makes its rows
                ' readable through _Rst.
                _Rst = Rst
                _Rst.ActiveConnection = CnBanco
                _Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Filtro_Cidades_Faturamento As String
                Dim Filtro_Cidades_NotasEmitidas As String
                Dim Filtro_Cidades_Pedidos As String
                sSQL = "SELECT CD_CIDADE FROM DBO.TBL_ROTAS_CIDADES WHERE CD_ROTA = " & Numero_Sql(txt_Rota.Text)
                ' The client-side cursor set above gives RecordCount a real row count, which the
                ' empty-route test below depends on.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, sSQL)
                sSQL = String.Empty
                If _Rst.RecordCount > 0 Then
                    Filtro_Cidades_Faturamento = ""
                    Filtro_Cidades_NotasEmitidas = ""
                    Filtro_Cidades_Pedidos = ""
                    Do While _Rst.EOF = False
                        frm_Principal.st_Status.Text = "Aguarde... Verificadando Cidades da Rota."
                        Call System.Windows.Forms.Application.DoEvents()
                        ' The first city opens a parenthesis and every city appends
                        ' "CD_CIDADE_CLIENTE = n OR ". For cities 5 and 9 the text becomes
                        ' "(CD_CIDADE_CLIENTE = 5 OR CD_CIDADE_CLIENTE = 9 OR ".
                        If Trim(Filtro_Cidades_Faturamento) = "" Then Filtro_Cidades_Faturamento = "(CD_CIDADE_CLIENTE = " & _Rst.Fields("CD_CIDADE").Value & " OR " Else Filtro_Cidades_Faturamento = Filtro_Cidades_Faturamento & "CD_CIDADE_CLIENTE = " & _Rst.Fields("CD_CIDADE").Value & " OR "
                        If Trim(Filtro_Cidades_NotasEmitidas) = "" Then Filtro_Cidades_NotasEmitidas = "(CD_CIDADE_CLIENTE = " & _Rst.Fields("CD_CIDADE").Value & " OR " Else Filtro_Cidades_NotasEmitidas = Filtro_Cidades_NotasEmitidas & "CD_CIDADE_CLIENTE = " & _Rst.Fields("CD_CIDADE").Value & " OR "
                        If Trim(Filtro_Cidades_Pedidos) = "" Then Filtro_Cidades_Pedidos = "(CD_CIDADE_CLIENTE = " & _Rst.Fields("CD_CIDADE").Value & " OR " Else Filtro_Cidades_Pedidos = Filtro_Cidades_Pedidos & "CD_CIDADE_CLIENTE = " & _Rst.Fields("CD_CIDADE").Value & " OR "
                        Call _Rst.MoveNext()
                    Loop
                    ' Cutting the last three characters drops the trailing "OR " and the
                    ' parenthesis is closed, giving "(CD_CIDADE_CLIENTE = 5 OR CD_CIDADE_CLIENTE =
                    ' 9 )".
                    Filtro_Cidades_Faturamento = Mid(Filtro_Cidades_Faturamento, 1, Len(Filtro_Cidades_Faturamento) - 3) & ")"
                    Filtro_Cidades_NotasEmitidas = Mid(Filtro_Cidades_NotasEmitidas, 1, Len(Filtro_Cidades_NotasEmitidas) - 3) & ")"
                    Filtro_Cidades_Pedidos = Mid(Filtro_Cidades_Pedidos, 1, Len(Filtro_Cidades_Pedidos) - 3) & ")"
                    ' The OR-group is wrapped once more and joined with AND, so its ORs cannot
                    ' bind with the earlier conditions.
                    If Trim(Filtro_Cidades_Faturamento) <> "" Then _Filtro_Faturamento = _Filtro_Faturamento & " AND (" & Filtro_Cidades_Faturamento & ")"
                    If Trim(Filtro_Cidades_NotasEmitidas) <> "" Then _Filtro_Emitidas = _Filtro_Emitidas & " AND (" & Filtro_Cidades_NotasEmitidas & ")"
                    If Trim(Filtro_Cidades_Pedidos) <> "" Then Filtro_Pedidos = Filtro_Pedidos & " AND (" & Filtro_Cidades_Pedidos & ")"
                Else '' SIM - ABORTA A PESQUISA
                    ' With no cities configured, the search ends before the temporary table is
                    ' touched, so the previous results stay in place.
                    Call Loading_Fim()
                    Call MsgBox("Nenhuma Cidade Configurada para a Rota Informada!", 48, My.Application.Info.Title)
                    Call _Rst.Close()
                    Rst = Nothing
                    Exit Sub
                End If
                ' The recordset is closed and both references released once the city filters are
                ' built.
                Call _Rst.Close()
                Rst = Nothing
                _Rst = Nothing
            End If

            ' A non-blank Ds_Documentos, a semicolon list, takes priority; in that case
            ' txt_NrDocumento is ignored entirely.
            If Trim(Ds_Documentos) <> "" Then '' Pesquisa pelas Chaves de Documentos selecionadas do Cadastro de Cargas
                ' "101;102" becomes "101 OR NR_DOCUMENTO = 102", so the next lines produce
                ' "(NR_DOCUMENTO = 101 OR NR_DOCUMENTO = 102)". The pieces are converted without
                ' an IsNumeric check, so a non-numeric piece raises an error that ends the search
                ' in the Catch.
                Dim Lista_Documentos As String = String.Join(" OR NR_DOCUMENTO = ", Ds_Documentos.Split(";"c).Select(Function(sDocumento) Numero_Sql(sDocumento)))
                Select Case cmb_Filtrar_Dados.SelectedIndex
                    ' Only indexes 0 and 1 receive the document list, never the order filter.
                    ' Because the base filter was set earlier, the AND branch is the one taken.
                    Case 0 : If Trim(_Filtro_Faturamento) = "" Then _Filtro_Faturamento = "(NR_DOCUMENTO = " & Lista_Documentos & ")" Else _Filtro_Faturamento = _Filtro_Faturamento & " AND (NR_DOCUMENTO = " & Lista_Documentos & ")"
                    Case 1 : If Trim(_Filtro_Faturamento) = "" Then _Filtro_Emitidas = "(NR_DOCUMENTO = " & Lista_Documentos & ")" Else _Filtro_Emitidas = _Filtro_Emitidas & " AND (NR_DOCUMENTO = " & Lista_Documentos & ")"
                End Select
            Else '' Pesquisa pela Digitação direta do Numero dos Documentos
                ' A typed document number narrows both note filters but not orders.
                If Trim(txt_NrDocumento.Text) <> "" AndAlso IsNumeric(txt_NrDocumento.Text) Then
                    _Filtro_Faturamento = _Filtro_Faturamento & " AND (NR_DOCUMENTO = " & Numero_Sql(txt_NrDocumento.Text) & ")"
                    _Filtro_Emitidas = _Filtro_Emitidas & " AND (NR_DOCUMENTO = " & Numero_Sql(txt_NrDocumento.Text) & ")"
                End If
            End If

            Call Loading_Inicia()
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Call System.Windows.Forms.Application.DoEvents()
            ' Only this user's rows are removed, keeping other users' rows in the shared table.
            ' Codigo_Usuario also keys every row inserted below.
            CnBanco.Execute("DELETE FROM DBO.TMP_CARGAS_PESQUISA WHERE CD_USUARIO = " & Codigo_Usuario)
            ' Index 0 loads billing as 'NFV', 1 issued notes as 'NFO', 2 orders as 'PED'. Any
            ' other index, including -1 when nothing is selected, loads all three sources.
            Select Case cmb_Filtrar_Dados.SelectedIndex
                Case 0
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_PESQUISA (CD_USUARIO,         CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE,  DS_ORIGEM, DS_INADIMPLENTE, X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL, NR_CHAVE_NFE)" &
                                    "SELECT                           " & Codigo_Usuario & ", CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE, 'NFV',     'NÃO',            X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL,  NR_CHAVE_NFE FROM DBO.SEL_CARGAS_NF_FATURAMENTO_PESQUISA WHERE (" & _Filtro_Faturamento & ")")
                Case 1
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_PESQUISA (CD_USUARIO,         CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE,  DS_ORIGEM, DS_INADIMPLENTE, X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL,  NR_CHAVE_NFE)" &
                                    "SELECT                           " & Codigo_Usuario & ", CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE, 'NFO',     'NÃO',            X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL,  NR_CHAVE_NFE FROM DBO.SEL_CARGAS_NF_EMITIDAS_PESQUISA WHERE (" & _Filtro_Emitidas & ")")
                Case 2
                    ' The order insert leaves out NR_CHAVE_NFE, so 'PED' rows get that column's
                    ' database default.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_PESQUISA (CD_USUARIO,         CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE,  DS_ORIGEM, DS_INADIMPLENTE, X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL)" &
                                    "SELECT                           " & Codigo_Usuario & ", CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE, 'PED',     'NÃO',            X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL FROM DBO.SEL_CARGAS_PEDIDOS_PESQUISA WHERE (" & Filtro_Pedidos & ")")
                Case Else
                    ' With all sources loaded, each source's filter applies only to its own rows,
                    ' so the NF-e key or document conditions never remove orders.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_PESQUISA (CD_USUARIO,         CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE,  DS_ORIGEM, DS_INADIMPLENTE, X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL,  NR_CHAVE_NFE)" &
                                    "SELECT                           " & Codigo_Usuario & ", CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE, 'NFV',     'NÃO',            X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL,  NR_CHAVE_NFE FROM DBO.SEL_CARGAS_NF_FATURAMENTO_PESQUISA WHERE (" & _Filtro_Faturamento & ")")
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_PESQUISA (CD_USUARIO,         CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE,  DS_ORIGEM, DS_INADIMPLENTE, X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL,  NR_CHAVE_NFE)" &
                                    "SELECT                           " & Codigo_Usuario & ", CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE, 'NFO',     'NÃO',            X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL,  NR_CHAVE_NFE FROM DBO.SEL_CARGAS_NF_EMITIDAS_PESQUISA WHERE (" & _Filtro_Emitidas & ")")
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_PESQUISA (CD_USUARIO,         CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE,  DS_ORIGEM, DS_INADIMPLENTE, X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL)" &
                                    "SELECT                           " & Codigo_Usuario & ", CD_LANCAMENTO, CD_USUARIO_AUTORIZOU_CREDITO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS, CD_CLIENTE, 'PED',     'NÃO',            X_FATURAMENTO_BLOQUEADO_APRAZO, NR_ITENS, NR_QUANTIDADE_VOLUMES, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_TOTAL FROM DBO.SEL_CARGAS_PEDIDOS_PESQUISA WHERE (" & Filtro_Pedidos & ")")
            End Select

            ' All three filters are passed on even when only one source was loaded.
            Call Carregar_Clientes(_Filtro_Faturamento, _Filtro_Emitidas, Filtro_Pedidos)
            Call Valida_Pendencias_Cliente()
            Call Loading_Fim()
            _Filtro_Faturamento = String.Empty
            _Filtro_Emitidas = String.Empty
            Filtro_Pedidos = String.Empty
            sSQL = String.Empty
            ' Focus goes back to the start date before the notes grid is reloaded.
            txt_DtInicio.Focus()
            Call Carrega_Grid_Notas()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The method name is added to the message passed to Trata_Erros.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' CDec parses with the current culture and ToString writes invariant text, so the decimal mark
    ''' in the SQL is always ".". Text that CDec cannot convert throws, and Pesquisar's Catch
    ''' receives it.
    ''' </summary>
    Private Function Numero_Sql(ByVal sValor As String) As String
        Return CDec(sValor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
