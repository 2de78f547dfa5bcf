' Builds the receivables report data for the current user. It checks the date ranges on the form,
' then turns the form's filters into two SQL WHERE fragments: one for the title views and one for
' the daily cash entry views. It fills per-user temp tables and finally calls Relatorio.
' Recebimentos runs its steps in a fixed order: validation, the annual debt-clearance pre-check,
' filter assembly, the inserts chosen by cmb_Relatorio and cmb_Layout, the Convênios cleanup, and
' then the report call. Every insert and delete is tied to Codigo_Usuario, so the rows of
' different users stay apart. FiltroCodigos cuts each code field down to digits and semicolons
' before the text goes into the SQL.
Imports ADODB
Imports dalroLor.Relatorios.Parametros
Imports dalroLor.Relatorios.Servicos.Financeiro
Imports Mivorio.Empresarial.BD.Tabelas

Partial Public Class frm_Rel_Financeiro
    Inherits Form

    ''' <summary>
    ''' Reads the whole filter form and leaves the report rows in temp tables keyed by
    ''' Codigo_Usuario, then calls Relatorio. It returns early, before any table is touched, when
    ''' validation fails or the debt-clearance check finds an open balance. The loading indicator
    ''' starts only after those checks, so the early exits have no indicator to close.
    ''' </summary>
    Private Sub Recebimentos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents after each status change lets the status label repaint while the long SQL
            ' steps run on the UI thread; without it the label would only update when the method
            ' ends.
            Application.DoEvents()

            If IsDate(txt_DtInicial.Text) = False Then 'aqui sera considerado erro a o usuario nao informar as data inicio e fim para que sempre filtre por um range de datas
                ' Errors are only marked here and the method keeps going, so every bad field is
                ' flagged in one pass; the single exit for all validation errors comes after
                ' Verifica_ErrorProvider below.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The final date is as mandatory as the initial one, because later steps call CDate on
            ' both fields without checking them again.
            If IsDate(txt_DtFinal.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Order is checked only when both texts parse as dates, since CDate on text that isn't
            ' a date would throw; missing dates were already flagged above. The icon goes on the
            ' initial-date field even though either date may be the wrong one.
            If IsDate(txt_DtInicial.Text) = True And IsDate(txt_DtFinal.Text) = True Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The second, third and fourth ranges are optional: when either side is blank or not a
            ' date nothing is flagged, and only a pair of valid dates where the end comes before
            ' the start counts as an error.
            If IsDate(txtDInicial2.Text) = True And IsDate(txtDFinal2.Text) = True Then
                If CDate(txtDFinal2.Text) < CDate(txtDInicial2.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDInicial2, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If IsDate(txtDInicial3.Text) = True And IsDate(txtDFinal3.Text) = True Then
                If CDate(txtDFinal3.Text) < CDate(txtDInicial3.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDInicial3, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If IsDate(txtDInicial4.Text) = True And IsDate(txtDFinal4.Text) = True Then
                If CDate(txtDFinal4.Text) < CDate(txtDInicial4.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtDInicial4, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' When Verifica_ErrorProvider returns True, the run stops after the message and focus
            ' moves to a flagged field. Nothing has been written to the database yet, so there is
            ' nothing to undo.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If


            ' The annual debt-clearance layout needs exactly one entity and no open balance in the
            ' main range. CInt means the field must hold a single integer code; text such as
            ' "12;7" raises an exception that goes to the Catch at the end.
            If cmb_Layout.Text = "Quitação de Débitos Anual" Then
                If Not String.IsNullOrWhiteSpace(txt_Entidade.Text) Then

                    ' The service returns the entity's parcels between the two main dates, and the
                    ' sum of ValorSaldo decides. For example, balances of 0, 0 and 35.50 sum to
                    ' 35.50, so the clearance is refused; an empty list sums to 0 and passes.
                    Dim titulosEmAberto As List(Of TituloReceberParcela) = _buscaFinanceiroServico.BuscarParcelasEntidadePeriodo(CInt(txt_Entidade.Text), CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text))

                    If titulosEmAberto.Sum(Function(x) x.ValorSaldo) > 0 Then
                        MsgBox("Há títulos em aberto para o período informado, impossível gerar a Quitação de Débitos para este período.", vbExclamation, My.Application.Info.Title)
                        ' This exit comes before Loading_Inicia, so no Loading_Fim is needed.
                        Exit Sub
                    End If

                Else
                    ' A blank or whitespace-only entity is cleared to empty and flagged through
                    ' the ErrorProvider, and the method leaves without the general validation
                    ' message.
                    txt_Entidade.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Entidade é Obrigatório", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            End If



            ' From here on the loading indicator is active. Both ways out of the try that are
            ' shown, the empty-count exit and the normal end, call Loading_Fim before returning.
            Procedures.Loading_Inicia()
            ' Both filters start from one base condition, and each later step appends an " AND
            ' ..." clause to it, so no step has to check whether another clause came before. Sql
            ' feeds the title views and SqlDiario the daily-entry views. The two can differ,
            ' because several filters below go to Sql only.
            Dim Sql As String = "(CD_LANCAMENTO > 0)"
            Dim SqlDiario As String = "(CD_LANCAMENTO > 0)"

            ' Index 0 adds nothing, which means no situation filter. Indexes 1 to 9 narrow both
            ' strings; indexes 10 to 17 narrow only Sql, so daily entries ignore those situations.
            ' For index 4, Sql becomes "(CD_LANCAMENTO > 0) AND X_CARTORIO = 1".
            Select Case cmb_Situacao.SelectedIndex 'Filtro  de Situação do Titulo
                Case 1
                    Sql = Sql & " AND X_DESCONTADO = 1"
                    SqlDiario = SqlDiario & " AND X_DESCONTADO = 1"
                Case 2
                    Sql = Sql & " AND X_ENDOSSO = 1"
                    SqlDiario = SqlDiario & " AND X_ENDOSSO = 1"
                Case 3
                    Sql = Sql & " AND X_SEM_LUCRO = 1"
                    SqlDiario = SqlDiario & " AND X_SEM_LUCRO = 1"
                Case 4
                    Sql = Sql & " AND X_CARTORIO = 1"
                    SqlDiario = SqlDiario & " AND X_CARTORIO = 1"
                Case 5
                    Sql = Sql & " AND X_PROTESTADO = 1 "
                    SqlDiario = SqlDiario & " AND X_PROTESTADO = 1"
                Case 6
                    Sql = Sql & " AND X_SPC = 1"
                    SqlDiario = SqlDiario & " AND X_SPC = 1"
                Case 7
                    Sql = Sql & " AND X_SERASA = 1"
                    SqlDiario = SqlDiario & " AND X_SERASA = 1"
                Case 8
                    Sql = Sql & " AND X_SUSTADO = 1"
                    SqlDiario = SqlDiario & " AND X_SUSTADO = 1"
                Case 9
                    Sql = Sql & " AND X_BAIXADO = 1"
                    SqlDiario = SqlDiario & " AND X_BAIXADO = 1"
                Case 10
                    Sql = Sql & " AND X_CANCELADO = 1"
                Case 11
                    Sql = Sql & " AND X_CHEQUE_DEVOLVIDO = 1"
                Case 12
                    Sql = Sql & " AND X_PROCEDIMENTO_COBRANCA = 1"
                Case 13
                    Sql = Sql & " AND X_PRIMEIRA_CARTA = 1"
                Case 14
                    Sql = Sql & " AND X_SEGUNDA_CARTA = 1"
                Case 15
                    ' Index 15 keeps only rows where every flag in this list is 0.
                    ' X_LIQUIDACAO_DESCONTO is not in the list, so it does not exclude a row here.
                    Sql = Sql & " AND (X_CANCELADO = 0 AND X_EM_EXECUCAO = 0 AND X_CHEQUE_DEVOLVIDO = 0 AND X_BAIXADO = 0 AND X_SPC = 0 AND X_SERASA = 0 AND X_DESCONTADO = 0 AND X_ENDOSSO = 0 AND X_SEM_LUCRO = 0 AND X_CARTORIO = 0 AND X_SUSTADO = 0 AND X_PROTESTADO = 0 AND X_PRIMEIRA_CARTA = 0 AND X_SEGUNDA_CARTA = 0)"
                Case 16
                    Sql = Sql & " AND X_EM_EXECUCAO = 1 "
                Case 17
                    Sql = Sql & " AND X_LIQUIDACAO_DESCONTO = 1 "
            End Select

            ' For "Pgtos. Receb." the date column comes from cmb_Data_Filtrar: 0 is receipt, 1 is
            ' emission and 2 is due date, and any other index adds no date clause. The same range
            ' goes into both strings. Dates are written as yyyy-MM-dd text and read back by
            ' CONVERT with style 102, so the SQL does not depend on the machine's date format.
            ' BETWEEN includes both end days.
            If cmb_Relatorio.Text = "Pgtos. Receb." Then
                Select Case cmb_Data_Filtrar.SelectedIndex
                    Case 0
                        Sql = Sql & " AND (DT_RECEBIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102))"

                        SqlDiario = SqlDiario & " AND (DT_RECEBIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                        SqlDiario = SqlDiario & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                        SqlDiario = SqlDiario & "', 102))"
                    Case 1
                        Sql = Sql & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102))"

                        SqlDiario = SqlDiario & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                        SqlDiario = SqlDiario & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                        SqlDiario = SqlDiario & "', 102))"
                    Case 2
                        Sql = Sql & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102))"

                        SqlDiario = SqlDiario & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                        SqlDiario = SqlDiario & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                        SqlDiario = SqlDiario & "', 102))"
                End Select
            End If

            'Retirando a SqlDiario do relatório de Quitação de Débitos, pois os lançamentos diários não entram nessa regra
            If cmb_Relatorio.Text = "Recebimentos" And cmb_Layout.Text = "Quitação de Débitos Anual" Then
                ' The debt-clearance layout reads the same combo with a different mapping: 0 is
                ' due date, 1 is emission and 2 is receipt date. The clause goes to Sql only.
                Select Case cmb_Data_Filtrar.SelectedIndex
                    Case 0
                        Sql = Sql & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102))"
                    Case 1
                        Sql = Sql & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102))"
                    Case 2
                        Sql = Sql & " AND (DT_RECEBIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                        Sql = Sql & "', 102))"
                End Select
            End If

            ' Every code filter follows one pattern. FiltroCodigos keeps digits and ";", each ";"
            ' then becomes " OR column = ", and the extra ")" closes the group. For example, "3;8"
            ' in ed_Empresa gives " AND (CD_EMPRESA = 3 OR CD_EMPRESA = 8)". The Trim test skips
            ' blank fields, so an empty field means no restriction.
            If Trim(ed_Empresa.Text) <> "" Then
                Sql = Sql & " AND (CD_EMPRESA = " & Replace(FiltroCodigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ")
                Sql = Sql & ")"

                ' SqlDiario gets the same company clause, so titles and daily entries are limited
                ' to the same companies.
                SqlDiario = SqlDiario & " AND (CD_EMPRESA = " & Replace(FiltroCodigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ")
                SqlDiario = SqlDiario & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Sql = Sql & " AND (CD_FILIAL = " & Replace(FiltroCodigos(ed_Filial.Text), ";", " OR CD_FILIAL = ")
                Sql = Sql & ")"

                SqlDiario = SqlDiario & " AND (CD_FILIAL = " & Replace(FiltroCodigos(ed_Filial.Text), ";", " OR CD_FILIAL = ")
                SqlDiario = SqlDiario & ")"
            End If

            ' In the debt-clearance layout this field was already required, and CInt above has
            ' already forced it to a single code, so the OR chain here has one term.
            If Trim(txt_Entidade.Text) <> "" Then
                Sql = Sql & " AND (CD_CLIENTE = " & Replace(FiltroCodigos(txt_Entidade.Text), ";", " OR CD_CLIENTE = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_CLIENTE = " & Replace(FiltroCodigos(txt_Entidade.Text), ";", " OR CD_CLIENTE = ")
                SqlDiario = SqlDiario & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Sql = Sql & " AND (CD_GRUPO = " & Replace(FiltroCodigos(txt_Grupo.Text), ";", " OR CD_GRUPO = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_GRUPO = " & Replace(FiltroCodigos(txt_Grupo.Text), ";", " OR CD_GRUPO = ")
                SqlDiario = SqlDiario & ")"
            End If

            If Trim(txt_Conta_Corrente.Text) <> "" Then
                Sql = Sql & " AND (CD_CONTA_CORRENTE = " & Replace(FiltroCodigos(txt_Conta_Corrente.Text), ";", " OR CD_CONTA_CORRENTE = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_CONTA_CORRENTE = " & Replace(FiltroCodigos(txt_Conta_Corrente.Text), ";", " OR CD_CONTA_CORRENTE = ")
                SqlDiario = SqlDiario & ")"
            End If

            If Trim(txt_Conta_Contabil.Text) <> "" Then
                Sql = Sql & " AND (CD_CONTA_CONTABIL = " & Replace(FiltroCodigos(txt_Conta_Contabil.Text), ";", " OR CD_CONTA_CONTABIL = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_CONTA_CONTABIL = " & Replace(FiltroCodigos(txt_Conta_Contabil.Text), ";", " OR CD_CONTA_CONTABIL = ")
                SqlDiario = SqlDiario & ")"
            End If


            If Trim(txt_Historico.Text) <> "" Then
                Sql = Sql & " AND (CD_HISTORICO = " & Replace(FiltroCodigos(txt_Historico.Text), ";", " OR CD_HISTORICO = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_HISTORICO = " & Replace(FiltroCodigos(txt_Historico.Text), ";", " OR CD_HISTORICO = ")
                SqlDiario = SqlDiario & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                Sql = Sql & " AND (CD_CARTEIRA = " & Replace(FiltroCodigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_CARTEIRA = " & Replace(FiltroCodigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ")
                SqlDiario = SqlDiario & ")"
            End If

            If Trim(txt_Carteira_Parcela.Text) <> "" Then
                Sql = Sql & " AND (CD_CARTEIRA_PARCELA = " & Replace(FiltroCodigos(txt_Carteira_Parcela.Text), ";", " OR CD_CARTEIRA_PARCELA = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_CARTEIRA_PARCELA = " & Replace(FiltroCodigos(txt_Carteira_Parcela.Text), ";", " OR CD_CARTEIRA_PARCELA = ")
                SqlDiario = SqlDiario & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                Sql = Sql & " AND (CD_FORMA_PAGAMENTO = " & Replace(FiltroCodigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_FORMA_PAGAMENTO = " & Replace(FiltroCodigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ")
                SqlDiario = SqlDiario & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                Sql = Sql & " AND (CD_VENDEDOR = " & Replace(FiltroCodigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_VENDEDOR = " & Replace(FiltroCodigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ")
                SqlDiario = SqlDiario & ")"
            End If

            If Trim(txt_Moeda.Text) <> "" Then
                Sql = Sql & " AND (CD_MOEDA = " & Replace(FiltroCodigos(txt_Moeda.Text), ";", " OR CD_MOEDA = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_MOEDA = " & Replace(FiltroCodigos(txt_Moeda.Text), ";", " OR CD_MOEDA = ")
                SqlDiario = SqlDiario & ")"
            End If

            ' The agreement filter goes to Sql only, so daily entries are never narrowed by
            ' agreement.
            If Trim(txt_Convenio_Empresa.Text) <> "" Then
                Sql = Sql & " AND (CD_CONVENIO_LANCAMENTO = " & Replace(FiltroCodigos(txt_Convenio_Empresa.Text), ";", " OR CD_CONVENIO_LANCAMENTO = ")
                Sql = Sql & ")"
            End If

            If Trim(txt_Tipo.Text) <> "" Then

                Sql = Sql & " AND (CD_TIPO_ENTIDADE = " & Replace(FiltroCodigos(txt_Tipo.Text), ";", " OR CD_TIPO_ENTIDADE = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_TIPO_ENTIDADE = " & Replace(FiltroCodigos(txt_Tipo.Text), ";", " OR CD_TIPO_ENTIDADE = ")
                SqlDiario = SqlDiario & ")"
            End If

            ' Index 1 restricts titles only; the daily-entry rows added later are not narrowed by
            ' this choice.
            If cmb_Somente_Baixa_Retorno_Boleto.SelectedIndex = 1 Then

                Sql = Sql & " AND (X_BAIXADO_RETORNO_BOLETO = 1)"

            End If

            If Trim(txt_Regiao.Text) <> "" Then
                Sql = Sql & " AND (CD_REGIAO = " & Replace(FiltroCodigos(txt_Regiao.Text), ";", " OR CD_REGIAO = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_REGIAO = " & Replace(FiltroCodigos(txt_Regiao.Text), ";", " OR CD_REGIAO = ")
                SqlDiario = SqlDiario & ")"
            End If

            ' The city is matched through TBL_ENTIDADES by client. The three closing parentheses
            ' close the subquery's WHERE group, the IN list and the outer clause: "4;9" gives "
            ' AND (CD_CLIENTE IN (SELECT CD_ENTIDADE FROM TBL_ENTIDADES WHERE (CD_CIDADE = 4 OR
            ' CD_CIDADE = 9)))".
            If Trim(txt_Cidade.Text) <> "" Then
                Sql = Sql & " AND (CD_CLIENTE IN (SELECT CD_ENTIDADE FROM TBL_ENTIDADES WHERE (CD_CIDADE = " & Replace(FiltroCodigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ")
                Sql = Sql & ")))"
                SqlDiario = SqlDiario & " AND (CD_CLIENTE IN (SELECT CD_ENTIDADE FROM TBL_ENTIDADES WHERE (CD_CIDADE = " & Replace(FiltroCodigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ")
                SqlDiario = SqlDiario & ")))"
            End If

            ' Cheque numbers also pass through FiltroCodigos, so they are compared as bare numbers
            ' and any non-digit character typed in them is dropped first.
            If Trim(txt_NrCheque.Text) <> "" Then
                Sql = Sql & " AND (NR_CHEQUE = " & Replace(FiltroCodigos(txt_NrCheque.Text), ";", " OR NR_CHEQUE = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (NR_CHEQUE = " & Replace(FiltroCodigos(txt_NrCheque.Text), ";", " OR NR_CHEQUE = ")
                SqlDiario = SqlDiario & ")"
            End If

            If Trim(txt_Tipo_Conta_Corrente.Text) <> "" Then
                Sql = Sql & " AND (CD_TIPO_CONTA_CORRENTE = " & Replace(FiltroCodigos(txt_Tipo_Conta_Corrente.Text), ";", " OR CD_TIPO_CONTA_CORRENTE = ")
                Sql = Sql & ")"
                SqlDiario = SqlDiario & " AND (CD_TIPO_CONTA_CORRENTE = " & Replace(FiltroCodigos(txt_Tipo_Conta_Corrente.Text), ";", " OR CD_TIPO_CONTA_CORRENTE = ")
                SqlDiario = SqlDiario & ")"
            End If


            ' cmb_Relatorio picks the target tables. "Recebimentos" clears and fills
            ' TMP_FINANCEIRO_RECEBIMENTOS. Any other report fills
            ' TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS. The "Centro Custo" layout of that second
            ' path also fills TMP_REL_CUSTOS_DESDOBRADOS.
            Select Case cmb_Relatorio.Text

                Case "Recebimentos"

                    If cmb_Layout.Text = "Quitação de Débitos Anual" Then

                        'Eu não preciso da SqlDiario no relatório de Quitação de Débitos porque os recebimentos diários não entram nesta regra

                        Dim qtdRegistros As Long = Funcoes.Busca_Count("SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER", $"{Sql}")

                        ' A count below 1 means the clearance would be empty, so the run stops.
                        ' Loading_Fim comes first because the indicator has been running since
                        ' Loading_Inicia.
                        If qtdRegistros < 1 Then
                            MsgBox("Sem títulos disponíveis no período informado. Quitação de Débitos não gerada.", vbExclamation, My.Application.Info.Title)
                            Procedures.Loading_Fim()
                            Exit Sub
                        End If

                        Dim NewConQuitacao As Connection

                        NewConQuitacao = ConexaoBd.CnBanco
                        ' Only this user's earlier rows are removed, so the insert below starts
                        ' from an empty set while other users' report data stays untouched.
                        NewConQuitacao.Execute("DELETE FROM DBO.TMP_FINANCEIRO_RECEBIMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                        NewConQuitacao = ConexaoBd.CnBanco
                        ' Copies the matching titles with DS_ORIGEM "CR" and the situation text
                        ' from QueryBuscaSituacao. The column list and the SELECT list are matched
                        ' by position, so a column added to one must go in the same place in the
                        ' other. Only the clearance date clause added above limits the dates here.
                        NewConQuitacao.Execute("INSERT INTO DBO.TMP_FINANCEIRO_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA,  DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, NR_CHEQUE, CD_CONVENIO_LANCAMENTO, X_BAIXADO_RETORNO_BOLETO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_MULTA, DS_SITUACAO) " &
                                  "SELECT 	                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA,  DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE, 'CR',       NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, NR_CHEQUE, CD_CONVENIO_LANCAMENTO, X_BAIXADO_RETORNO_BOLETO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_MULTA, " & QueryBuscaSituacao() &
                                 " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER WHERE (" & Sql & ")")

                        ' Exit Select leaves the "Recebimentos" case, which skips the normal title
                        ' and daily inserts. Execution then continues at the layout check and the
                        ' Relatorio call.
                        Exit Select
                    End If

                    ' Both date filters come from the same call with False. Each result is
                    ' appended directly after its base string inside the WHERE parentheses, so the
                    ' text returned has to be empty or begin with its own AND.
                    Dim strFiltroDatas As String = montarFiltrosData(False) 'Filtros de datas para as tabelas de fato
                    Dim strFiltroDatasLD As String = montarFiltrosData(False) 'Filtros de dataspara as tabelas diárias

                    'Limpando as Tabelas Temporárias

                    frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                    Application.DoEvents()

                    Dim NewCon As Connection

                    NewCon = ConexaoBd.CnBanco
                    ' Both per-user temp tables are cleared before any insert on this path. This
                    ' path then writes only to TMP_FINANCEIRO_RECEBIMENTOS, so the cost table
                    ' stays empty for this user.
                    NewCon.Execute("DELETE FROM DBO.TMP_FINANCEIRO_RECEBIMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                    NewCon = ConexaoBd.CnBanco
                    NewCon.Execute("DELETE FROM DBO.TMP_REL_CUSTOS_DESDOBRADOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Do Contas a Receber."
                    Application.DoEvents()

                    ' Titles are copied with DS_ORIGEM "CR". The WHERE joins Sql and
                    ' strFiltroDatas inside one pair of parentheses, so every clause from both
                    ' must hold.
                    NewCon = ConexaoBd.CnBanco

                    'Os titulos dos lançamentos diários nao podem ser considerados de fato, pois quando são "baixados"
                    'no contas receber através dos lançamentos diários nao cairão um pagamento também no contas receber.
                    'O ideal é considerar um único titulo em aberto parcelas onde irão aparecer apenas as parcelas com saldo.
                    'Logico o vencimento tem que ser obedecido, para isso o usuário deverá fazer a pesquisa filtrando pela data de vencimento.
                    NewCon.Execute("INSERT INTO DBO.TMP_FINANCEIRO_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA,  DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, NR_CHEQUE, CD_CONVENIO_LANCAMENTO, X_BAIXADO_RETORNO_BOLETO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_MULTA, DS_SITUACAO) " &
                                  "Select 	                             " & Codigo_Usuario &
                                        " , CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA,  DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE, 'CR',       NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, NR_CHEQUE, CD_CONVENIO_LANCAMENTO, X_BAIXADO_RETORNO_BOLETO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_MULTA, " & QueryBuscaSituacao() &
                                 " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER WHERE (" & Sql & strFiltroDatas & ")")

                    'Esse bloco irá trazer os lançamentos diários existentes caso os itens não tenham sido migrados.
                    'Caso os itens sejam migrados os lançamentos diários serão excluídos assim como seus títulos
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Lançamentos Diários."
                    Application.DoEvents()

                    ' Daily entries have no currency, portfolio or payment method, so those
                    ' columns get 0 and "CAIXA DIÁRIO". Each entry is stored as a single parcel
                    ' (NR_PARCELA and NR_PARCELAS are 1) whose parcel value equals the amount
                    ' paid. A null discount becomes 0.00, and DS_ORIGEM "CD" tells these rows
                    ' apart from "CR" titles. CD_CONTA_CONTABIL comes before CD_CLIENTE in both
                    ' lists, and the order only has to agree within this statement.
                    NewCon = ConexaoBd.CnBanco

                    'Os titulos dos lançamentos diários nao podem ser considerados de fato, pois quando são "baixados"
                    'no contas receber através dos lançamentos diários nao cairão um pagamento também no contas receber.
                    'O ideal é considerar um único titulo em aberto parcelas onde irão aparecer apenas as parcelas com saldo.
                    'Logico o vencimento tem que ser obedecido, para isso o usuário deverá fazer a pesquisa filtrando pela data de vencimento.
                    NewCon.Execute("INSERT INTO DBO.TMP_FINANCEIRO_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA,      CD_CARTEIRA, DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CONTABIL, CD_CLIENTE, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA,   VL_PAGAMENTO, NR_CHEQUE, CD_HISTORICO, VL_MULTA, VL_DESCONTO, DS_SITUACAO) " &
                                  "SELECT 	                             " & Codigo_Usuario &
                                        " , CD_LANCAMENTO, CD_ITEM, 0,        'CAIXA DIÁRIO', 0,          'CAIXA DIÁRIO', 0,                 'CAIXA DIÁRIO',      1,          CD_EMPRESA, CD_FILIAL, CD_CONTA_CONTABIL, CD_CLIENTE, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE, 'CD',       NR_DOCUMENTO, 1,           VL_PAGAMENTO, VL_PAGAMENTO, NR_CHEQUE, CD_HISTORICO, VL_MULTA, ISNULL(VL_DESCONTO, 0.00), " & QueryBuscaSituacao() &
                                 " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS WHERE (" & SqlDiario & strFiltroDatasLD & ")")

                ' Any report other than "Recebimentos" writes to
                ' TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS. That table's CD_ENTIDADE and
                ' DT_PAGAMENTO_RECEBIMENTO columns take the view's CD_CLIENTE and DT_RECEBIMENTO
                ' by position.
                Case Else

                    ' Layouts other than "Centro Custo" read the plain title and daily views. The
                    ' cost-centre layout further down reads the split-cost views instead.
                    If cmb_Layout.Text <> "Centro Custo" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Receber."
                        Application.DoEvents()

                        Dim NewCon01 As Connection
                        ' No montarFiltrosData result is appended here. On this path dates limit
                        ' the insert only through the clause added earlier for "Pgtos. Receb.".
                        NewCon01 = ConexaoBd.CnBanco
                        NewCon01.Execute("INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA,  DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, NR_CHEQUE, CD_CONVENIO_LANCAMENTO, X_BAIXADO_RETORNO_BOLETO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_MULTA, DS_SITUACAO) " &
                                      "SELECT 	                                        " & Codigo_Usuario &
                                            " , CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA,  DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO,           DS_REFERENTE, 'CR',       NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, NR_CHEQUE, CD_CONVENIO_LANCAMENTO, X_BAIXADO_RETORNO_BOLETO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_MULTA, " & QueryBuscaSituacao() &
                                    " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER WHERE (" & Sql & ")")

                        ' Index 1 adds daily entries. They are tagged "CDE" here, not the "CD"
                        ' used on the "Recebimentos" path, and get the same constant fill for
                        ' currency, portfolio, payment method and parcel.
                        If cmbExibirLancamentosDiarios.SelectedIndex = 1 Then

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Lançamentos Diários."
                            Application.DoEvents()

                            Dim comando_sql_diarios As Connection


                            comando_sql_diarios = ConexaoBd.CnBanco

                            comando_sql_diarios.Execute("INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA,      CD_CARTEIRA, DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CONTABIL, CD_ENTIDADE, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA,   VL_PAGAMENTO, NR_CHEQUE, CD_HISTORICO, VL_MULTA, VL_DESCONTO, DS_SITUACAO) " &
                                      "SELECT 	                                        " & Codigo_Usuario &
                                            " , CD_LANCAMENTO, CD_ITEM, 0,        'CAIXA DIÁRIO', 0,          'CAIXA DIÁRIO', 0,                 'CAIXA DIÁRIO',      1,          CD_EMPRESA, CD_FILIAL, CD_CONTA_CONTABIL, CD_CLIENTE,  CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO,           DS_REFERENTE, 'CDE',      NR_DOCUMENTO, 1,           VL_PAGAMENTO, VL_PAGAMENTO, NR_CHEQUE, CD_HISTORICO, VL_MULTA, ISNULL(VL_DESCONTO, 0.00), " & QueryBuscaSituacao() &
                                 " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS WHERE (" & SqlDiario & ")")

                        End If

                        '########################################################################################################################################
                        '##################                                 TRANSFERÊNCIAS ENTRE CONTAS                          ################################
                        '########################################################################################################################################

                        'Condição se o usuário marcou para exibir transferências
                        If cmbExibirTransferenciasEntreContas.SelectedIndex = 1 Then

                            ' Transfers get their own filter built from scratch, using IN lists
                            ' instead of OR chains: "3;8" becomes "IN (3,8)". Only entity,
                            ' accounts, group, type and region apply, plus the main date range,
                            ' which is always added. The other form filters do not affect
                            ' transfers.
                            Dim filtrosTransferencia As String = "CD_LANCAMENTO > 0"

                            ' These tests compare against an empty string without Trim, so a field
                            ' holding only spaces still adds a clause, and FiltroCodigos turns it
                            ' into IN (NULL).
                            If txt_Entidade.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND CD_ENTIDADE IN ({FiltroCodigos(txt_Entidade.Text).Replace(";", ",")})"
                            End If

                            If txt_Conta_Corrente.Text <> "" Then
                                ' A transfer matches when either CD_CONTA_CORRENTE or
                                ' CD_CONTA_CORRENTE_SAIDA is in the list, so a transfer is found
                                ' from either of its two accounts. The ledger-account test below
                                ' works the same way.
                                filtrosTransferencia = filtrosTransferencia & $" AND ( CD_CONTA_CORRENTE IN ({FiltroCodigos(txt_Conta_Corrente.Text).Replace(";", ",")}) OR CD_CONTA_CORRENTE_SAIDA IN ({FiltroCodigos(txt_Conta_Corrente.Text).Replace(";", ",")}) )"
                            End If

                            If txt_Conta_Contabil.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND ( CD_CONTA_CONTABIL IN ({FiltroCodigos(txt_Conta_Contabil.Text).Replace(";", ",")}) OR CD_CONTA_CONTABIL_SAIDA IN ({FiltroCodigos(txt_Conta_Contabil.Text).Replace(";", ",")}) )"
                            End If

                            If txt_Grupo.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND CD_GRUPO IN ({FiltroCodigos(txt_Grupo.Text).Replace(";", ",")})"
                            End If

                            If txt_Tipo.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND CD_TIPO_ENTIDADE IN ({FiltroCodigos(txt_Tipo.Text).Replace(";", ",")})"
                            End If

                            If txt_Regiao.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND CD_REGIAO IN ({FiltroCodigos(txt_Regiao.Text).Replace(";", ",")})"
                            End If

                            ' The transfer range always uses the two main dates. Both were
                            ' validated before this point, so CDate cannot fail here.
                            filtrosTransferencia = filtrosTransferencia & " AND (DT_TRANSFERENCIA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                            filtrosTransferencia = filtrosTransferencia & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                            filtrosTransferencia = filtrosTransferencia & "', 102))"

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Transferências Bancárias."
                            Application.DoEvents()

                            ' Each transfer becomes one row with DS_ORIGEM "TRF", CD_ORIGEM 6, and
                            ' item and parcel 1. The transfer date fills the emission, due and
                            ' payment columns, and the transfer value is both parcel and payment.
                            ' A null document number is stored as an empty string, and VL_MULTA is
                            ' 0.
                            Dim sqlTransferencias As String = "INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO,     CD_ITEM, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_EMISSAO,       DT_VENCIMENTO,    DT_PAGAMENTO_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM,  NR_DOCUMENTO,                                 NR_PARCELAS,  VL_PARCELA,       VL_PAGAMENTO,     NR_CHEQUE,   CD_HISTORICO, VL_MULTA, CD_ORIGEM) " &
                            $"SELECT       	                                     {Codigo_Usuario} ,  CD_LANCAMENTO,     1,       1,          CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_TRANSFERENCIA, DT_TRANSFERENCIA, DT_TRANSFERENCIA,         DS_REFERENTE,  'TRF',      IIF(NR_DOCUMENTO IS NULL, '', NR_DOCUMENTO),  1,            VL_TRANSFERENCIA, VL_TRANSFERENCIA, NR_CHEQUE  , CD_HISTORICO, 0,        6         " &
                            $"FROM SRE_FINANCEIRO_RECEBIMENTOS_TRANSFERENCIAS WHERE {filtrosTransferencia} "

                            Dim conLctoTransf As Connection
                            conLctoTransf = ConexaoBd.CnBanco
                            conLctoTransf.Execute(sqlTransferencias)

                            sqlTransferencias = ""

                            ' The cost view names the same keys with a _CUSTO suffix, so the
                            ' filter is rewritten by text replacement: "CD_LANCAMENTO > 0" becomes
                            ' "CD_LANCAMENTO_CUSTO > 0" and the date column becomes
                            ' DT_LANCAMENTO_CUSTO. Replace changes every occurrence, so a new
                            ' filter column whose name contains either text would be renamed too.
                            ' All other column names stay as they are and must exist under those
                            ' names in the cost view.
                            filtrosTransferencia = filtrosTransferencia.Replace("CD_LANCAMENTO", "CD_LANCAMENTO_CUSTO")
                            filtrosTransferencia = filtrosTransferencia.Replace("DT_TRANSFERENCIA", "DT_LANCAMENTO_CUSTO")

                            Application.DoEvents()

                            ' Only cost splits with origin 6 are copied, which matches the
                            ' CD_ORIGEM set on the transfer rows above. GROUP BY on every selected
                            ' column collapses identical rows, so each split appears once.
                            sqlTransferencias = "INSERT INTO DBO.TMP_REL_CUSTOS_DESDOBRADOS(CD_USUARIO,           CD_LANCAMENTO,       CD_ORIGEM,       CD_ITEM,       CD_CENTRO_CUSTO, DT_LANCAMENTO,       DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL) " &
                                                $"SELECT 	                      {Codigo_Usuario},     CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL " &
                                                " FROM DBO.SRE_FINANCEIRO_TRANSFERENCIA_CUSTOS_DESDOBRADOS WHERE (" & filtrosTransferencia &
                                                " AND CD_ORIGEM_CUSTO = 6) GROUP BY CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL"

                            Dim conCentroCusto As Connection
                            conCentroCusto = ConexaoBd.CnBanco
                            conCentroCusto.Execute(sqlTransferencias)
                            sqlTransferencias = ""

                        End If


                    Else

                        ' The cost-centre layout always narrows by cost centre. Listed codes give
                        ' an OR chain, and a blank field still drops rows with no cost centre. The
                        ' clause is added after the shared filters and affects only the split-cost
                        ' inserts that follow.
                        If Trim(txt_Centro_Custo.Text) <> "" Then
                            Sql = Sql & " AND (CD_CENTRO_CUSTO = " & Replace(FiltroCodigos(txt_Centro_Custo.Text), ";", " OR CD_CENTRO_CUSTO = ")
                            Sql = Sql & ")"
                            SqlDiario = SqlDiario & " AND (CD_CENTRO_CUSTO = " & Replace(FiltroCodigos(txt_Centro_Custo.Text), ";", " OR CD_CENTRO_CUSTO = ")
                            SqlDiario = SqlDiario & ")"
                        Else
                            Sql = Sql & " AND (CD_CENTRO_CUSTO IS NOT NULL)"
                            SqlDiario = SqlDiario & " AND (CD_CENTRO_CUSTO IS NOT NULL)"
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Receber."
                        Application.DoEvents()

                        Dim NewCon As Connection


                        ' Title rows come from the split-cost view with origin 4 and are grouped
                        ' on every column they copy, so rows that differ only in their cost-centre
                        ' columns collapse into one. CD_ID_BAIXA is kept, and CD_ORIGEM_CUSTO goes
                        ' into CD_ORIGEM.
                        NewCon = ConexaoBd.CnBanco

                        'Esta consulta será executada apenas com base na tabela de custos desdobrados do contas a receber e títulos em aberto.
                        'Os dados dessa consulta serão inseridos na tmp que será a tabela de base do relatório
                        'Agora o cd_id_baixa faz referência ao id de baixa_historico que define a parcela que está sendo considerada no custo desdobrado
                        NewCon.Execute("INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA,  DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, NR_CHEQUE, CD_CONVENIO_LANCAMENTO, X_BAIXADO_RETORNO_BOLETO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_MULTA, CD_ID_BAIXA, CD_ORIGEM) " &
                                   "SELECT 	                                        " & Codigo_Usuario &
                                            " , CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA,  DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO,           DS_REFERENTE, 'CR',       NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, NR_CHEQUE, CD_CONVENIO_LANCAMENTO, X_BAIXADO_RETORNO_BOLETO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_MULTA	   , CD_ID_BAIXA, CD_ORIGEM_CUSTO" &
                                " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER_CUSTOS_DESDOBRADOS WHERE (" & Sql & " AND CD_ORIGEM_CUSTO = 4) GROUP BY CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA, CD_CARTEIRA,  DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO,           DS_REFERENTE, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, NR_CHEQUE, CD_CONVENIO_LANCAMENTO, X_BAIXADO_RETORNO_BOLETO, CD_HISTORICO, VL_OUTROS_ACRESCIMOS_CR, VL_OUTRAS_DEDUCOES_CR, VL_MULTA, CD_ID_BAIXA, CD_ORIGEM_CUSTO")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
                        Application.DoEvents()

                        ' Both inserts of this layout use the same Sql with origin 4. The title
                        ' rows above and the split rows copied next therefore come from the same
                        ' filtered set, and both carry CD_ID_BAIXA.
                        NewCon = Nothing
                        NewCon = ConexaoBd.CnBanco

                        ' Each split keeps its cost centre, percentage, value, managerial account,
                        ' vehicle and site columns. The view's _CUSTO columns go by position into
                        ' CD_LANCAMENTO, CD_ORIGEM, CD_ITEM and DT_LANCAMENTO.
                        NewCon.Execute("INSERT INTO DBO.TMP_REL_CUSTOS_DESDOBRADOS(CD_USUARIO,          CD_LANCAMENTO,       CD_ORIGEM,       CD_ITEM,       CD_CENTRO_CUSTO, DT_LANCAMENTO,       DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA, CD_ID_BAIXA) " &
                                    "SELECT 	                            " & Codigo_Usuario &
                                            " , CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA, CD_ID_BAIXA" &
                               " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER_CUSTOS_DESDOBRADOS WHERE (" & Sql & " AND CD_ORIGEM_CUSTO = 4) GROUP BY CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA, CD_ID_BAIXA")

                        '########################################################################################################################################
                        '##################                                 TRANSFERÊNCIAS ENTRE CONTAS                          ################################
                        '########################################################################################################################################

                        'Condição se o usuário marcou para exibir transferências
                        If cmbExibirTransferenciasEntreContas.SelectedIndex = 1 Then

                            ' This repeats the transfer block of the other layout line for line,
                            ' so a change to either copy must be made in both.
                            Dim filtrosTransferencia As String = "CD_LANCAMENTO > 0"

                            If txt_Entidade.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND CD_ENTIDADE IN ({FiltroCodigos(txt_Entidade.Text).Replace(";", ",")})"
                            End If

                            If txt_Conta_Corrente.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND ( CD_CONTA_CORRENTE IN ({FiltroCodigos(txt_Conta_Corrente.Text).Replace(";", ",")}) OR CD_CONTA_CORRENTE_SAIDA IN ({FiltroCodigos(txt_Conta_Corrente.Text).Replace(";", ",")}) )"
                            End If

                            If txt_Conta_Contabil.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND ( CD_CONTA_CONTABIL IN ({FiltroCodigos(txt_Conta_Contabil.Text).Replace(";", ",")}) OR CD_CONTA_CONTABIL_SAIDA IN ({FiltroCodigos(txt_Conta_Contabil.Text).Replace(";", ",")}) )"
                            End If

                            If txt_Grupo.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND CD_GRUPO IN ({FiltroCodigos(txt_Grupo.Text).Replace(";", ",")})"
                            End If

                            If txt_Tipo.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND CD_TIPO_ENTIDADE IN ({FiltroCodigos(txt_Tipo.Text).Replace(";", ",")})"
                            End If

                            If txt_Regiao.Text <> "" Then
                                filtrosTransferencia = filtrosTransferencia & $" AND CD_REGIAO IN ({FiltroCodigos(txt_Regiao.Text).Replace(";", ",")})"
                            End If

                            filtrosTransferencia = filtrosTransferencia & " AND (DT_TRANSFERENCIA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
                            filtrosTransferencia = filtrosTransferencia & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")
                            filtrosTransferencia = filtrosTransferencia & "', 102))"

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Transferências Bancárias."
                            Application.DoEvents()

                            Dim sqlTransferencias As String = "INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO,     CD_ITEM, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_EMISSAO,       DT_VENCIMENTO,    DT_PAGAMENTO_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM,  NR_DOCUMENTO,                                 NR_PARCELAS,  VL_PARCELA,       VL_PAGAMENTO,     NR_CHEQUE,   CD_HISTORICO, VL_MULTA, CD_ORIGEM) " &
                            $"SELECT       	                                     {Codigo_Usuario} ,  CD_LANCAMENTO,     1,       1,          CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DT_TRANSFERENCIA, DT_TRANSFERENCIA, DT_TRANSFERENCIA,         DS_REFERENTE,  'TRF',      IIF(NR_DOCUMENTO IS NULL, '', NR_DOCUMENTO),  1,            VL_TRANSFERENCIA, VL_TRANSFERENCIA, NR_CHEQUE  , CD_HISTORICO, 0,        6         " &
                            $"FROM SRE_FINANCEIRO_RECEBIMENTOS_TRANSFERENCIAS WHERE {filtrosTransferencia} "

                            Dim conLctoTransf As Connection
                            conLctoTransf = ConexaoBd.CnBanco
                            conLctoTransf.Execute(sqlTransferencias)

                            sqlTransferencias = ""

                            ' Same column renaming as in the other copy, so the cost view sees
                            ' CD_LANCAMENTO_CUSTO and DT_LANCAMENTO_CUSTO in place of the transfer
                            ' names.
                            filtrosTransferencia = filtrosTransferencia.Replace("CD_LANCAMENTO", "CD_LANCAMENTO_CUSTO")
                            filtrosTransferencia = filtrosTransferencia.Replace("DT_TRANSFERENCIA", "DT_LANCAMENTO_CUSTO")

                            Application.DoEvents()

                            sqlTransferencias = "INSERT INTO DBO.TMP_REL_CUSTOS_DESDOBRADOS(CD_USUARIO,           CD_LANCAMENTO,       CD_ORIGEM,       CD_ITEM,       CD_CENTRO_CUSTO, DT_LANCAMENTO,       DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL) " &
                                                $"SELECT 	                      {Codigo_Usuario},     CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL " &
                                                " FROM DBO.SRE_FINANCEIRO_TRANSFERENCIA_CUSTOS_DESDOBRADOS WHERE (" & filtrosTransferencia &
                                                " AND CD_ORIGEM_CUSTO = 6) GROUP BY CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL"

                            Dim conCentroCusto As Connection
                            conCentroCusto = ConexaoBd.CnBanco
                            conCentroCusto.Execute(sqlTransferencias)
                            sqlTransferencias = ""

                        End If


                        ' In this layout daily entries come from their split-cost view with origin
                        ' 5. They carry CD_ORIGEM and are tagged "CDE", and the discount column is
                        ' not filled.
                        If cmbExibirLancamentosDiarios.SelectedIndex = 1 Then

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Lançamentos Diários."
                            Application.DoEvents()


                            'NOVA INSERÇÃO PARA OS LANCAMENTO DIÁRIOS QUE AGORA CONTEMPLA O CUSTO DESDOBRADO
                            Dim sqlLctoDiario As String = "INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MOEDA,  DS_MOEDA,      CD_CARTEIRA, DS_CARTEIRA,   CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CONTABIL, CD_ENTIDADE, CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_PAGAMENTO_RECEBIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA,   VL_PAGAMENTO, NR_CHEQUE, CD_HISTORICO, VL_MULTA, CD_ORIGEM, DS_SITUACAO) " &
                              $"SELECT 	                                           {Codigo_Usuario} , CD_LANCAMENTO, CD_ITEM, 0,        'CAIXA DIÁRIO', 0,          'CAIXA DIÁRIO', 0,                 'CAIXA DIÁRIO',      1,          CD_EMPRESA, CD_FILIAL, CD_CONTA_CONTABIL, CD_CLIENTE,  CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO,           DS_REFERENTE, 'CDE',      NR_DOCUMENTO, 1,               VL_PAGAMENTO, VL_PAGAMENTO, NR_CHEQUE, CD_HISTORICO, VL_MULTA, CD_ORIGEM_CUSTO, {QueryBuscaSituacao()} " &
                              $"FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS_CUSTOS_DESDOBRADOS WHERE ({SqlDiario} AND CD_ORIGEM_CUSTO = 5) " &
                              " GROUP BY CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CONTA_CONTABIL, CD_CLIENTE,  CD_CONTA_CORRENTE, DT_EMISSAO, DT_VENCIMENTO, DT_RECEBIMENTO, DS_REFERENTE, NR_DOCUMENTO, VL_PAGAMENTO, VL_PAGAMENTO, NR_CHEQUE, CD_HISTORICO, VL_MULTA, CD_ORIGEM_CUSTO"

                            ' The GROUP BY collapses the several split rows of one daily entry
                            ' into a single payment row, so the entry's amount is not repeated
                            ' once per cost centre.
                            Dim conLctoDiarios As Connection
                            conLctoDiarios = ConexaoBd.CnBanco
                            conLctoDiarios.Execute(sqlLctoDiario)

                            sqlLctoDiario = ""

                            Application.DoEvents()

                            ' The matching origin-5 splits go to the cost table with vehicle and
                            ' site columns but without CD_ID_BAIXA, grouped on every selected
                            ' column so identical splits appear once.
                            Dim custoDesdobradoLD As String = "INSERT INTO DBO.TMP_REL_CUSTOS_DESDOBRADOS(CD_USUARIO,           CD_LANCAMENTO,       CD_ORIGEM,       CD_ITEM,       CD_CENTRO_CUSTO, DT_LANCAMENTO,       DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA) " &
                              $"SELECT 	                               {Codigo_Usuario} , CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA" &
                              $" FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS_CUSTOS_DESDOBRADOS WHERE ({SqlDiario} AND CD_ORIGEM_CUSTO = 5) " &
                              "GROUP BY CD_LANCAMENTO_CUSTO, CD_ORIGEM_CUSTO, CD_ITEM_CUSTO, CD_CENTRO_CUSTO, DT_LANCAMENTO_CUSTO, DT_COMPETENCIA, PR_DESDOBRADO, VL_DESDOBRADO, CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA"

                            Dim conCustoDiario As Connection
                            conCustoDiario = ConexaoBd.CnBanco
                            conCustoDiario.Execute(custoDesdobradoLD)
                            custoDesdobradoLD = ""

                        End If


                    End If
            End Select

            ' Runs after either report path. For "Convênios" it removes the user's rows that have
            ' no agreement, and the delete touches only TMP_FINANCEIRO_RECEBIMENTOS.
            Select Case cmb_Layout.Text

                Case "Convênios"

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Lançamentos sem Convênio."
                    Application.DoEvents()

                    Dim NewCon As Connection

                    NewCon = ConexaoBd.CnBanco
                    NewCon.Execute("DELETE FROM DBO.TMP_FINANCEIRO_RECEBIMENTOS WHERE (CD_CONVENIO_LANCAMENTO IS NULL) AND (CD_USUARIO = " & Codigo_Usuario & ")")

            End Select

            Sql = String.Empty

            ' The indicator closes before Relatorio, which runs only after every insert and the
            ' "Convênios" cleanup above have finished.
            Procedures.Loading_Fim()

            Relatorio()

            ' "Pronto." is set only on success. After an exception the status keeps its last
            ' "Aguarde..." text.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure in validation, the service call or the SQL lands here. The method name
            ' from reflection ("Recebimentos") is appended to the message passed to Trata_Erros,
            ' together with the form name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    'Mantém apenas dígitos e o separador ";" dos códigos informados nos filtros
    Private Shared Function FiltroCodigos(texto As String) As String
        ' Nothing gives an empty string, while text with no digits gives "NULL"; the callers here
        ' always pass a control's Text.
        If texto Is Nothing Then Return ""
        ' Only digits and ";" survive, so ";" is the one code separator a user can type. "12;
        ' 7a;30" becomes "12;7;30", but "1,2" becomes "12" and "-5" becomes "5". Callers turn the
        ' result into OR chains or IN lists. Empty entries are dropped, and when no code remains
        ' "NULL" is returned so the comparison stays valid and matches no row.
        Dim codigos As String() = New String(texto.Where(Function(c) (c >= "0"c AndAlso c <= "9"c) OrElse c = ";"c).ToArray()).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
        If codigos.Length = 0 Then Return "NULL"
        ' Rejoining with ";" keeps the single separator that callers replace with " OR column = "
        ' or with ",". The input ";;12;;7;" becomes "12;7", so no empty comparison is produced.
        Return String.Join(";", codigos)
    End Function

End Class
