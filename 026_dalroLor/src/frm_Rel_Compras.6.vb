' Builds a purchase cost-breakdown report for the current user. It validates the date range and
' the optional code filters, turns them into a SQL WHERE clause, and fills the DBO.TMP_CUSTOS work
' table with rows tagged by the user's code. Compras_Custos runs the steps in a fixed order: clear
' the user's old rows, read the branch cost regime, insert entry-note cost rows, optionally add
' cost centers without movement, write per-classification totals, then call Relatorio.
' Valida_Lista_Numerica guards each numeric filter list, and the exception it throws ends the run
' through the method's Catch. Status text on frm_Principal is refreshed with DoEvents between slow
' steps so the screen repaints.
Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report from validation to Relatorio. Any exception, including a rejected
    ''' filter list, is handed to Trata_Erros by the Catch.
    ''' </summary>
    Private Sub Compras_Custos()
        Try
            '****************************************WHERE DO RELATÓRIO****************************************

            '----------------------------------------------------------------------------------------------------------------------------------------------------------------
            'FILTRA PARÂMETROS
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the blocking work that follows, since
            ' the whole method runs on the UI thread.
            System.Windows.Forms.Application.DoEvents()

            ' Each failing field is flagged on the shared ErrorProvider instead of stopping at
            ' once, so several problems can be flagged in one pass. The Verifica_ErrorProvider
            ' call further down decides whether to go on.
            If Not IsDate(txt_DtInicial.Text) = True Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) = True Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtInicial.Text) = True And IsDate(txt_DtFinal.Text) = True Then
                ' The order is compared only when both texts parse as dates. A final date earlier
                ' than the initial one, such as 10/05 against 12/05, is flagged on the
                ' initial-date box.
                If DateTime.Compare(CDate(txt_DtFinal.Text), CDate(txt_DtInicial.Text)) < 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' A True result from the ErrorProvider check stops the run here. A message is shown
            ' and focus is moved by Seta_Foco_Erro, and no database work has been done yet.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia(False)

            '----------------------------------------------------------------------------------------------------------------------------------------------------------------
            'DEFINE FILTROS.
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------
            Dim v_SQL As String
            ' The first clause (CD_LANCAMENTO above zero) gives a fixed start, so every later
            ' filter can be appended with a leading AND whichever of them are filled.
            v_SQL = "(CD_LANCAMENTO > 0)"

            ' Both dates are written as yyyy-MM-dd text and converted on the server, so the query
            ' does not depend on the client's regional date format. BETWEEN includes both bounds.
            v_SQL = v_SQL + " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            If Not Trim(ed_Empresa.Text) = "" Then
                ' Each numeric filter turns a semicolon list into an OR group: "3;7" becomes
                ' (CD_EMPRESA = 3 OR CD_EMPRESA = 7). Valida_Lista_Numerica throws for any
                ' non-numeric item, so "3;x" or a trailing "3;" ends the run in the Catch before
                ' any SQL executes.
                v_SQL = v_SQL & " AND (CD_EMPRESA = " & Replace(Valida_Lista_Numerica(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Not Trim(ed_Filial.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_FILIAL = " & Replace(Valida_Lista_Numerica(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            If Not Trim(txt_Centro_Custo.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_CENTRO_CUSTO = " & Replace(Valida_Lista_Numerica(txt_Centro_Custo.Text), ";", " OR CD_CENTRO_CUSTO = ") & ")"
            End If

            If Not Trim(txt_Conta_Gerencial.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_CONTA_GERENCIAL = " & Replace(Valida_Lista_Numerica(txt_Conta_Gerencial.Text), ";", " OR CD_CONTA_GERENCIAL = ") & ")"
            End If

            If Not Trim(txt_Entidade.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_ENTIDADE = " & Replace(Valida_Lista_Numerica(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
            End If

            If Not Trim(txt_Carteira.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_CARTEIRA = " & Replace(Valida_Lista_Numerica(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If Not Trim(txt_FrPagto.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_FORMA_PAGAMENTO = " & Replace(Valida_Lista_Numerica(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            If Not Trim(txt_Transportador.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_TRANSPORTADOR = " & Replace(Valida_Lista_Numerica(txt_Transportador.Text), ";", " OR CD_TRANSPORTADOR = ") & ")"
            End If

            If Not Trim(txt_CME.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_CME = " & Replace(Valida_Lista_Numerica(txt_CME.Text), ";", " OR CD_CME = ") & ")"
            End If

            If Not Trim(txt_Produto.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_MATERIAL = " & Replace(Valida_Lista_Numerica(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Not Trim(txt_SubGrupo.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_SUBGRUPO = " & Replace(Valida_Lista_Numerica(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            ' Group and subgroup follow the same pattern. When several filters are filled they are
            ' joined with AND, so a row must match one code from each list.
            If Not Trim(txt_Grupo.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_GRUPO = " & Replace(Valida_Lista_Numerica(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            If Not Trim(txt_Grupo_Entidade.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_GRUPO_ENTIDADE = " & Replace(Valida_Lista_Numerica(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
            End If

            If Not Trim(txt_Localizacao_Estoque_Cadastro.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_LOCALIZACAO_ESTOQUE_CADASTRO = " & Replace(Valida_Lista_Numerica(txt_Localizacao_Estoque_Cadastro.Text), ";", " OR CD_LOCALIZACAO_ESTOQUE_CADASTRO = ") & ")"
            End If

            If Not Trim(txt_Lote.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_LOTE = " & Replace(Valida_Lista_Numerica(txt_Lote.Text), ";", " OR CD_LOTE = ") & ")"
            End If

            If Not Trim(txt_Marca.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_MARCA = " & Replace(Valida_Lista_Numerica(txt_Marca.Text), ";", " OR CD_MARCA = ") & ")"
            End If

            If Not Trim(txt_Tipo_Item.Text) = "" Then
                ' Text filters cannot be checked as numbers. Single quotes are doubled first, and
                ' only then does each ";" become a closing quote, OR and a new opening quote:
                ' "A;B" gives (CD_TIPO_ITEM = 'A' OR CD_TIPO_ITEM = 'B'). Swapping the two Replace
                ' calls would double the quotes that the OR text adds and break the clause.
                v_SQL = v_SQL & " AND (CD_TIPO_ITEM = '" & Replace(Replace(txt_Tipo_Item.Text, "'", "''"), ";", "' OR CD_TIPO_ITEM = '") & "')"
            End If

            If Not Trim(txt_Status.Text) = "" Then
                v_SQL = v_SQL & " AND (CD_STATUS = '" & Replace(Replace(txt_Status.Text, "'", "''"), ";", "' OR CD_STATUS = '") & "')"
            End If

            If Not Trim(txt_CFOP.Text) = "" Then
                v_SQL = v_SQL & " AND (DS_CFOP = '" & Replace(Replace(txt_CFOP.Text, "'", "''"), ";", "' OR DS_CFOP = '") & "')"
            End If

            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'LIMPA TABELA TEMPORÁRIA
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' Next, the rows this user's previous run left in DBO.TMP_CUSTOS are deleted. Every
            ' insert, update and count below is scoped by the same CD_USUARIO, so rows of other
            ' users in the table are left alone.
            System.Windows.Forms.Application.DoEvents()

            'APAGA TABELA TEMPORÁRIA ANTIGA DO USUÁRIO.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")

            Dim v_Tabela_Temp As New DataSet
            Dim v_NR_Regime As Integer
            ' v_NR_Regime stays 0 when the configuration returns no table or no row, which leads
            ' to the first message below. The column text is converted to Integer on assignment,
            ' so a non-numeric value raises an error that goes to the Catch.
            v_Tabela_Temp = Get_Configuracoes_Filial()

            If v_Tabela_Temp.Tables.Count > 0 Then
                If v_Tabela_Temp.Tables(0).Rows.Count > 0 Then
                    v_NR_Regime = v_Tabela_Temp.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                End If
            End If

            ' Only regime 1 fills the work table, while 0 and 2 show a message and leave. Any
            ' other value matches no Case, so nothing is inserted and the run goes on with no
            ' entry rows for this user.
            Select Case v_NR_Regime
                Case 0 'NÃO UTILIZA DESDOBRAMENTO DE CUSTOS.
                    MsgBox("Filial Configurada para não Usar Desdobramento de Custos!" & vbNewLine &
                           "Relatório não poderá ser Gerado.", vbExclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                Case 1 'COMPETÊNCIA
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Entrada."
                    ' Rows come from SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA_ITENS filtered by the
                    ' WHERE text built above. The view's VL_CUSTO is stored in VL_SAIDA, DS_ORIGEM
                    ' gets the fixed literal '13', and the user's code is written as a constant so
                    ' the rows belong to this run.
                    System.Windows.Forms.Application.DoEvents()

                    'Continuar Possibilitando Esta Modalidade para Pegar os Dados Referentes a Entrada de Materiais no Estoque.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS" &
                                              " (CD_USUARIO,          CD_LANCAMENTO, CD_ORIGEM,  DS_ORIGEM, CD_MATERIAL, DS_MATERIAL, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE)" &
                                              " SELECT " & vbTab & vbTab & vbTab & vbTab & " " & Variaveis.Codigo_Usuario & " , CD_LANCAMENTO, CD_ORIGEM, '13',       CD_MATERIAL, DS_MATERIAL, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE" &
                                              " FROM DBO.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA_ITENS" &
                                              " WHERE (" & v_SQL & ")")
                Case 2 'DATA EMISSÃO.
                    MsgBox("Filial Configurada para não Usar Desdobramento de Custos por Competência!" & vbNewLine &
                           "Relatório não poderá ser Gerado.", vbExclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
            End Select

            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'VERIFICA SE SERÃO LISTADOS OS CENTROS DE CUSTOS SEM MOVIMENTAÇÃO.
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If cmb_Ocultar_Sem_Movimento.SelectedIndex = 0 Then 'Mostra Apenas Material.
                'Nada, Rotina Já Buscou Apenas com Material...
            Else 'Mostra Todos os Centros de Custos Configurados na Filial.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Sem Movimento."
                System.Windows.Forms.Application.DoEvents()

                ' With any selection other than index 0, every cost center in
                ' SEL_CUSTOS_CENTRO_CUSTOS that has no row yet for this user gets one row marked
                ' 'SEM MOVIMENTO'. These rows carry the logged-in company and branch, zero codes,
                ' and GETDATE() as the date. This insert must follow the entry insert, because its
                ' NOT IN test reads what that insert wrote.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS" &
                                          " (CD_USUARIO,          CD_LANCAMENTO, CD_ORIGEM,  DS_ORIGEM, CD_ITEM,     CD_EMPRESA,             CD_FILIAL,         CD_ENTIDADE, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, DS_CLASSIFICACAO_CENTRO_CUSTO,  DS_OBS)" &
                                          " SELECT " & vbTab & vbTab & vbTab & "  " & vbTab & " " & Variaveis.Codigo_Usuario & " , 0,             0,         '0',        0,       " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", 0,           CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, '',          '',             GETDATE(),     0,            0,             DS_CLASSIFICACAO,              'SEM MOVIMENTO'" &
                                          " FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS" &
                                          " WHERE CD_CENTRO_CUSTO NOT IN (SELECT CD_CENTRO_CUSTO FROM DBO.TMP_CUSTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")

            End If

            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'ATUALIZA NOVOS CAMPOS, FALTAVA UMA INFO RELACIONADA A TODAS AS LINHAS, POR ISSO NECESSIDADE DE UM FOR PARA CADA LINHA.
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Dim v_RecordSet As New ADODB.Recordset
            Dim v_SQL_Totais As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Gerados - Totais."
            System.Windows.Forms.Application.DoEvents()

            With v_RecordSet
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor loads the whole result locally, which makes RecordCount
                ' usable for the test below; ADO server cursors can report -1 instead.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' GROUP BY returns each distinct classification once, so each one gets a single
                ' UPDATE in the loop.
                v_SQL_Totais = "SELECT DS_CLASSIFICACAO_CENTRO_CUSTO FROM DBO.TMP_CUSTOS" &
                        " WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario &
                        " GROUP BY DS_CLASSIFICACAO_CENTRO_CUSTO"

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, v_RecordSet, v_SQL_Totais)
                v_SQL_Totais = String.Empty

                If .RecordCount > 0 Then
                    While Not .EOF

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Saldo Total - Centro de Custo " & .Fields("DS_CLASSIFICACAO_CENTRO_CUSTO").Value & "."
                        System.Windows.Forms.Application.DoEvents()

                        ' Appending "" turns a database Null into an empty string before CStr.
                        ' Doubling single quotes keeps the value usable inside the quoted SQL
                        ' literals.
                        Dim v_Classificacao As String = Replace(CStr(.Fields("DS_CLASSIFICACAO_CENTRO_CUSTO").Value & ""), "'", "''")

                        ' Rows whose classification equals the current value get totals summed
                        ' over every row whose classification starts with it, so a parent level
                        ' also counts its children. With classes "1" and "1.2", rows of "1" hold
                        ' sums over both, and rows of "1.2" hold sums over their own rows only.
                        ' VL_SALDO_MOVIMENTO is entries minus exits over that same set.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_CUSTOS" &
                                                  " SET VL_SALDO_MOVIMENTO = (SELECT SUM(VL_ENTRADA) - SUM(VL_SAIDA) FROM DBO.TMP_CUSTOS WHERE DS_CLASSIFICACAO_CENTRO_CUSTO LIKE '" & v_Classificacao & "%' AND CD_USUARIO = " & Variaveis.Codigo_Usuario & "), " &
                                                  "VL_TOTAL_ENTRADA   = (SELECT SUM(VL_ENTRADA)                 FROM DBO.TMP_CUSTOS WHERE DS_CLASSIFICACAO_CENTRO_CUSTO LIKE '" & v_Classificacao & "%' AND CD_USUARIO = " & Variaveis.Codigo_Usuario & "), " &
                                                  "VL_TOTAL_SAIDA     = (SELECT SUM(VL_SAIDA)                   FROM DBO.TMP_CUSTOS WHERE DS_CLASSIFICACAO_CENTRO_CUSTO LIKE '" & v_Classificacao & "%' AND CD_USUARIO = " & Variaveis.Codigo_Usuario & ") " &
                                                  "WHERE " &
                                                  "DS_CLASSIFICACAO_CENTRO_CUSTO = '" & v_Classificacao & "' AND " &
                                                  "CD_USUARIO = " & Variaveis.Codigo_Usuario)
                        ' MoveNext advances to the next classification; without it the loop would
                        ' repeat the same UPDATE and never reach EOF.
                        .MoveNext()
                    End While
                End If

                ' Closing releases the recordset before the object is dropped, and the object is
                ' not used again in this method.
                .Close()

            End With

            v_RecordSet = Nothing
            v_SQL = String.Empty

            Loading_Fim(False)

            ' When the check on this user's TMP_CUSTOS rows does not return True, the method
            ' leaves without calling Relatorio and without setting the status to "Pronto."
            If Not Busca_RecordCount("TMP_CUSTOS", "CD_USUARIO = " & Variaveis.Codigo_Usuario) = True Then
                Exit Sub
            End If

            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'RELATÓRIO
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Relatorio()

            '---------------------------------------------------------------------------------------------------------------------------------------------------------------------
            'STATUS
            '---------------------------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Every failure in the method arrives here and is passed to Trata_Erros with this
            ' method's name, including the ArgumentException from Valida_Lista_Numerica and
            ' database errors. No step after the failing one runs.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'ACEITA APENAS CÓDIGOS NUMÉRICOS SEPARADOS POR PONTO E VÍRGULA.
    Private Function Valida_Lista_Numerica(ByVal v_Lista As String) As String
        ' Split always yields at least one item, so an empty list or a trailing ";" produces an
        ' empty item, which IsNumeric rejects. The callers pass only non-blank text.
        For Each v_Item As String In Split(v_Lista, ";")
            If Not IsNumeric(v_Item) Then
                Throw New ArgumentException("Filtro inválido: informe apenas códigos numéricos separados por ';'.")
            End If
        Next
        ' The list is returned unchanged, so text that passed the check goes into the SQL exactly
        ' as typed.
        Return v_Lista
    End Function

End Class
