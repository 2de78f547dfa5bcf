' Builds the forecast cash-flow report for the current user. It validates the date range, clears
' that user's temporary tables, and refills TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO with a chain of
' INSERT...SELECT statements over receivables, payables, projections, orders, cheques and purchase
' orders. Before those statements run, ListaCodigosSeparados turns each code field into a checked
' list, and Fluxo_Caixa_Previsto shapes it into SQL filter fragments. Every delete and insert is
' keyed by Codigo_Usuario, so each user only touches their own rows. The order matters: tables are
' emptied before inserts, all inserts finish before the collection-due step, and
' ObterSaldoFluxoCaixaPosicoes runs before Relatorio.
Imports System.Data.Linq
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the form, fills the per-user temp table from each enabled source, optionally
    ''' narrows it, and then produces the report; any exception in the sequence goes to Trata_Erros.
    ''' </summary>
    Private Sub Fluxo_Caixa_Previsto()
        Dim Filtro As String
        Dim CartQuerySituacao As String = ""

        Try
            ' The work runs on the UI thread, so each status update is followed by DoEvents to let
            ' the label repaint before the next long database call.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Each failed check only marks its control on the shared ErrorProvider; nothing stops
            ' until Verifica_ErrorProvider inspects the marks below.
            If Not IsDate(txt_DtInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            ' The range is compared only when both fields parse as dates, so CDate cannot raise
            ' here; the error is attached to the initial-date field.
            If (IsDate(txt_DtInicial.Text) = True) And (IsDate(txt_DtFinal.Text) = True) Then
                If (CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text)) Then
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' If any control still carries an error mark, the user is warned, focus moves to the
            ' first marked field, and the method returns before any table is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Return
            End If

            ' Each list is normalised to "n;n;n". A non-numeric entry throws FormatException,
            ' which lands in the Catch, so no SQL runs with it. For example, " 1; 02;3" becomes
            ' "1;2;3".
            Dim lEmpresas As String = ListaCodigosSeparados(ed_Empresa.Text)
            Dim lFiliais As String = ListaCodigosSeparados(ed_Filial.Text)
            Dim lEntidades As String = ListaCodigosSeparados(txt_Entidade.Text)
            Dim lCarteiras As String = ListaCodigosSeparados(txt_Carteira.Text)
            Dim lCarteirasParcela As String = ListaCodigosSeparados(txt_Carteira_Parcela.Text)
            Dim lContasCorrentes As String = ListaCodigosSeparados(txt_Conta_Corrente.Text)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Clears this user's account-balance rows so Calcula_Saldo_Conta_Corrente starts from
            ' empty.
            CnBanco.Execute("DELETE FROM DBO.TMP_SALDO_CONTA_CORRENTE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldo da Conta."
            Application.DoEvents()
            ' The balance is computed for the day after txtDataPosicao. That field is not part of
            ' the validation above, so a non-date here raises in CDate and goes to the Catch.
            Calcula_Saldo_Conta_Corrente(CDate(txtDataPosicao.Text).AddDays(1), "frm_Rel_Financeiro", lContasCorrentes, 1)

            Loading_Inicia(False)
            ' Base filter shared by most inserts. Code and date conditions are appended with AND,
            ' so every source must expose these column names, with CD_CLIENTE renamed per source
            ' further down.
            Filtro = "(CD_LANCAMENTO > 0) And (X_BOLETO_AGRUPADO = 0)"

            'SETA FILTRO POR SITUAÇÃO
            CartQuerySituacao = GeraFiltroSituacao(CartQuerySituacao)
            '----------------------------------
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0
                    ' Index 0 filters by due date and index 1 by emission date; any other index
                    ' adds no date condition. The yyyy-MM-dd format keeps the literal independent
                    ' of the PC culture, e.g. 05/03/2024 becomes '2024-03-05'.
                    Filtro = Filtro & " And (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Case 1
                    Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End Select
            ' Replace expands the list into an OR group, e.g. "3;7" gives " AND (CD_EMPRESA = 3 OR
            ' CD_EMPRESA = 7)". The test uses the raw text, and a non-empty text always yields a
            ' non-empty list or has already thrown.
            If Trim(ed_Empresa.Text) <> "" Then
                Filtro = Filtro & " AND (CD_EMPRESA = " & Replace(lEmpresas, ";", " OR CD_EMPRESA = ") & ")"
            End If
            If Trim(ed_Filial.Text) <> "" Then
                Filtro = Filtro & " AND (CD_FILIAL = " & Replace(lFiliais, ";", " OR CD_FILIAL = ") & ")"
            End If
            If Trim(txt_Entidade.Text) <> "" Then
                Filtro = Filtro & " AND (CD_CLIENTE = " & Replace(lEntidades, ";", " OR CD_CLIENTE = ") & ")"
            End If
            If Trim(txt_Carteira.Text) <> "" Then
                Filtro = Filtro & " AND (CD_CARTEIRA = " & Replace(lCarteiras, ";", " OR CD_CARTEIRA = ") & ")"
            End If

            'VERIFICO SE O USUÁRIO QR EXIBIR OS COBRANÇAS
            Dim vNrMetodoExibicao As Long = 0
            ' The chosen method number equals the selected index for 0 through 4; any other index,
            ' including -1 with nothing selected, leaves it 0. The receivables insert uses it only
            ' where NR_VENCIMENTO_COBRANCA is not above 0.
            Select Case cmb_Vencimento_Cobranca.SelectedIndex
                Case 0 : vNrMetodoExibicao = 0 : Exit Select
                Case 1 : vNrMetodoExibicao = 1 : Exit Select
                Case 2 : vNrMetodoExibicao = 2 : Exit Select
                Case 3 : vNrMetodoExibicao = 3 : Exit Select
                Case 4 : vNrMetodoExibicao = 4 : Exit Select
            End Select

            ' Empty fragments add nothing to the WHERE clauses, so leaving a field blank means no
            ' restriction for the inserts that use it.
            Dim CarteiraFiltro As String = String.Empty
            Dim ContaCorrenteFiltro As String = String.Empty
            Dim CarteiraParceiaFiltro As String = String.Empty
            Dim CarteiraParceiaFiltroCte As String = String.Empty
            Dim CarteiraParceiaFiltroCpp As String = String.Empty
            Dim exibirProjecoesFinanceiras As Boolean = (cmbExibirProjecoesFinanceiras.SelectedIndex = 1)
            ' The account list is switched to commas for IN, e.g. "5;9" becomes "IN( 5,9 )".
            ' CarteiraFiltro is used by purchase orders, ContaCorrenteFiltro by receivables and
            ' cheques, and CarteiraParceiaFiltro by the two projection inserts.
            If Trim(txt_Conta_Corrente.Text) <> "" Then
                Dim lContaCorrente = Replace(lContasCorrentes, ";", ",")
                CarteiraFiltro = $" AND CD_CONTA_CORRENTE_DDA IN( {lContaCorrente} ) "
                ' Payables match either the DDA account or the flow account. This value is
                ' replaced, not extended, when a parcel portfolio is informed below.
                CarteiraParceiaFiltroCte = $" And (CD_CONTA_CORRENTE_DDA IN( {lContaCorrente} ) Or CD_CONTA_CORRENTE_FLUXO IN( {lContaCorrente} ) ) "
                '++++++++++++++++++++++++++++++++++++++++++
                ContaCorrenteFiltro = $" AND CD_CONTA_CORRENTE IN( {lContaCorrente} ) "
                CarteiraParceiaFiltro = $" AND CD_CONTA_CORRENTE_DDA IN( {lContaCorrente} ) "
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Both result tables are emptied for this user before any insert, so rerunning the
            ' report does not duplicate rows.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_SALDOS_CONTAS_CORRENTES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            If Trim(txt_Carteira_Parcela.Text) <> "" Then
                ' Once a parcel portfolio is given, the payables insert filters only by
                ' CD_CARTEIRA_PARCELA, and the account condition set above no longer applies to
                ' it. The Cpp variant is applied to the receivables insert.
                CarteiraParceiaFiltroCte = (" AND (CD_CARTEIRA_PARCELA = " & Replace(lCarteirasParcela, ";", " OR CD_CARTEIRA_PARCELA = ") & ")")
                CarteiraParceiaFiltroCpp = (" AND (CD_CARTEIRA_PARCELA = " & Replace(lCarteirasParcela, ";", " OR CD_CARTEIRA_PARCELA = ") & ")")
            End If

            ' Receivables are always loaded, with origin 'CR'. The situation filter from
            ' GeraFiltroSituacao is appended inside the main parentheses, and the open balance
            ' VL_SALDO fills VL_ARECEBER.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Do Contas a Receber."
            Application.DoEvents()

            '***** FLUXO DE CAIXA PREVISTO *****
            '******* CONTAS A RECEBER *******
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO,          CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, NR_DIAS_ADIONADADOS,                                                                                       NR_DIAS_ADIONADADOS_CARTEIRA, DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO, VL_ARECEBER, CD_CARTEIRA_PARCELA, DS_SITUACAO) " &
                            "Select 	                      		         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, Case When NR_VENCIMENTO_COBRANCA > 0 Then NR_VENCIMENTO_COBRANCA Else " & vNrMetodoExibicao & " End, NR_VENCIMENTO_COBRANCA,       DS_REFERENTE, 'CR',      NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO, VL_SALDO   , CD_CARTEIRA_PARCELA, " & QueryBuscaSituacao() & " FROM DBO.SRE_FINANCEIRO_TITULOS_ARECEBER WHERE (" & Filtro & CartQuerySituacao & ")" & ContaCorrenteFiltro & " " & CarteiraParceiaFiltroCpp)

            '-----------------------------------------------
            '-----------------------------------------------
            'PROJEÇÃO DE FATURAMENTO
            '-----------------------------------------------
            '-----------------------------------------------
            If exibirProjecoesFinanceiras Then
                ' Projection sources name the party column CD_ENTIDADE, so CD_CLIENTE in the
                ' shared filter is swapped only inside this statement. Only rows with no
                ' DT_PAGAMENTO are taken, and CD_LANCAMENTO doubles as NR_DOCUMENTO.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções a Receber."
                Application.DoEvents()
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO,          CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO,  NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_ARECEBER_PROJECOES) " &
                                "SELECT 	                      		         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CRP',     CD_LANCAMENTO, NR_PARCELA,  VL_PARCELA, VL_PARCELA, VL_PARCELA FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_PROJECOES WHERE (" & Replace(Filtro, "CD_CLIENTE", "CD_ENTIDADE") & ") AND (DT_PAGAMENTO IS NULL)" & CarteiraParceiaFiltro)

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções a Pagar."
                Application.DoEvents()
                ' Payable projections go to VL_APAGAR_PROJECOES with origin 'CPP' and are further
                ' limited to rows whose X_GEROU_CP is 0.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO,          CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO,  NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_APAGAR_PROJECOES) " &
            "SELECT 	                		             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CPP',     CD_LANCAMENTO, NR_PARCELA,  VL_PARCELA, VL_PARCELA, VL_PARCELA FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_PROJECOES TBL WHERE (" & Replace(Filtro, "CD_CLIENTE", "CD_ENTIDADE") & ") AND (DT_PAGAMENTO IS NULL) AND (X_GEROU_CP = 0)" & CarteiraParceiaFiltro)
            End If

            '-----------------------------------------------
            '-----------------------------------------------
            'PREVISÃO DE PEDIDOS
            '-----------------------------------------------
            '-----------------------------------------------
            If cmb_Pedidos_Previsao_Fluxo.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Pedidos."
                Application.DoEvents()
                ' Order forecasts use the same CD_ENTIDADE swap but get no account or portfolio
                ' fragment. Their value counts as VL_ARECEBER under origin 'PED'.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO,          CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO,  NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_ARECEBER) " &
                    "SELECT 	                      		         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'PED',     CD_LANCAMENTO, NR_PARCELA,  VL_PARCELA, VL_PARCELA, VL_PARCELA FROM DBO.SRE_FINANCEIRO_PREVISAO_PEDIDOS WHERE (" & Replace(Filtro, "CD_CLIENTE", "CD_ENTIDADE") & ")")
            End If

            '-----------------------------------------------
            '-----------------------------------------------
            'PREVISÃO DE CHEQUES A RECEBER
            '-----------------------------------------------
            '-----------------------------------------------
            If cmb_Cheques_AReceber_Previsao_Fluxo.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Cheques a Receber."
                Application.DoEvents()
                ' Cheques have no parcels, so NR_PARCELA and NR_PARCELAS are fixed at 1. This
                ' source keeps CD_CLIENTE and takes both the situation filter and
                ' ContaCorrenteFiltro.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO,          CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_ARECEBER, DS_SITUACAO) " &
                    "SELECT 	                      		         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, 1,          CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DS_CLIENTE,  DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CHQ',      NR_DOCUMENTO, 1,           VL_PARCELA, VL_PARCELA, VL_PARCELA, " & QueryBuscaSituacao() & " FROM DBO.SRE_FINANCEIRO_CHEQUES_RECEBIDOS_ARECEBER WHERE (" & Filtro & CartQuerySituacao & ")" & ContaCorrenteFiltro)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
            Application.DoEvents()
            ' Payables are always loaded with origin 'CP'. The supplier column replaces CD_CLIENTE
            ' only within this statement, and VL_SALDO fills VL_APAGAR.
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO,          CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO, VL_APAGAR, CD_CARTEIRA_PARCELA) " &
            "SELECT 	                      		         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CP',      NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO, VL_SALDO , CD_CARTEIRA_PARCELA FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR TBL WHERE (" & Replace(Filtro, "CD_CLIENTE", "CD_FORNECEDOR") & ")" & CarteiraParceiaFiltroCte)

            '-----------------------------------------------
            '-----------------------------------------------
            'PREVISÃO DE CHEQUES EMITIDOS
            '-----------------------------------------------
            '-----------------------------------------------
            If cmb_Cheques_Emitidos_Previsao_Fluxo.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Cheques Emitidos em Aberto."
                Application.DoEvents()
                ' Issued cheques still use the unmodified filter with CD_CLIENTE, which is why
                ' they are inserted before the permanent rename below.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO,          CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_APAGAR) " &
                            "SELECT 	                      		         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, 1,          CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DS_CLIENTE,  DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CHE',      NR_DOCUMENTO, 1,           VL_PARCELA, VL_PARCELA, VL_PARCELA FROM DBO.SRE_FINANCEIRO_CHEQUES_EMITIDOS_APAGAR TBL WHERE (" & Filtro & ")" & ContaCorrenteFiltro)
            End If

            ' From here on, Filtro refers to CD_FORNECEDOR. Any later insert from a source with
            ' CD_CLIENTE would have to be placed above this line.
            If Filtro.Contains("CD_CLIENTE") Then Filtro = Filtro.Replace("CD_CLIENTE", "CD_FORNECEDOR")

            '-----------------------------------------------
            '-----------------------------------------------
            'PREVISÃO DE ORDENS DE COMPRAS
            '-----------------------------------------------
            '-----------------------------------------------
            If cmb_Buscar_Ordem_Compra.SelectedIndex = 1 Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Projeções de Ordem de Compra em Aberto."
                Application.DoEvents()
                Dim cmSql As String

                ' Purchase orders take VL_PARCELA_NF as the payable amount and copy
                ' VL_APAGAR_PROJECOES directly. The account restriction uses the DDA account only.
                cmSql = "INSERT INTO DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO(CD_USUARIO,          CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,   DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO,   VL_APAGAR,      VL_APAGAR_PROJECOES) " &
                        "SELECT 	                      		               " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARTEIRA, DS_CARTEIRA, 1,          CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'ORC',      NR_DOCUMENTO, 1,           VL_PARCELA, VL_PARCELA, VL_PARCELA_NF,  VL_APAGAR_PROJECOES   FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR_ORDEM_COMPRA WHERE (" & Filtro & ")" & CarteiraFiltro

                CnBanco.Execute(cmSql)
                cmSql = ""

            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Dias Cobrança."
            Application.DoEvents()

            Dim vLicenca As String
            ' Busca_Count returns text. A non-numeric result counts as 0, so the procedure below
            ' runs when a collection method is chosen or when at least one row already has added
            ' days. For example, index 0 with a count of "3" still runs it.
            vLicenca = Funcoes.Busca_Count("TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO", "NR_DIAS_ADIONADADOS > 0 AND CD_USUARIO = " & Codigo_Usuario)
            If Not IsNumeric(vLicenca) Then vLicenca = 0
            If cmb_Vencimento_Cobranca.SelectedIndex <> 0 Or vLicenca > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Calculdando Vencimento Cobrança."
                Application.DoEvents()
                CnBanco.Execute("SP_VENCIMENTO_COBRANCA " & Codigo_Usuario)
            End If

            '-------------------------------------------------
            'Limpando string do filtro das tabelas de Projeções.
            Filtro = String.Empty
            '-------------------------------------------------

            Loading_Fim(False)

            ' With no rows for this user, the method ends here without a report. Loading_Fim has
            ' already run and the status label keeps its last message.
            If Not Busca_RecordCount("TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub
            '----------------------------------
            If cmb_Filtro_Fluxo_Caixa_Previsto.SelectedIndex = 1 Then
                ' The user picks which rows to keep in the search form. Rows still marked
                ' X_VISUALIZA_FLUXO = 0 afterwards are removed, so the balances and report see
                ' only the selection.
                Centra_Pesquisa(frm_Pesq_Rel_Financeiro_Fluxo_Caixa, "", False, False)
                '------------------------------------------------------
                '------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados do Fluxo de Caixa."
                Application.DoEvents()
                CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO WHERE X_VISUALIZA_FLUXO = 0 AND CD_USUARIO = " & Codigo_Usuario)
            End If

            '+++++++++++++++++++++++++++++++++++++++++++++++++
            '+++++++++++++++++++++++++++++++++++++++++++++++++
            ObterSaldoFluxoCaixaPosicoes()
            '+++++++++++++++++++++++++++++++++++++++++++++++++
            '+++++++++++++++++++++++++++++++++++++++++++++++++

            Relatorio()

            ' Only reached after Relatorio returns; on an early exit or an exception, the status
            ' text is left as it was.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The message carries the method name so the logged error can be traced to this report
            ' step.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a semicolon-separated list of integer codes and rebuilds it in canonical form. The
    ''' callers splice the result straight into SQL, so only digits and an optional sign can come
    ''' out.
    ''' </summary>
    Private Function ListaCodigosSeparados(ByVal texto As String) As String
        ' A Nothing or blank field returns empty, which callers treat as "no filter".
        If texto Is Nothing OrElse Trim(texto) = "" Then Return String.Empty
        Dim codigos As New System.Collections.Generic.List(Of String)
        For Each parte As String In texto.Split(";"c)
            Dim codigo As Long
            ' Each part is trimmed and must be an integer with at most a leading sign; "12" and
            ' "-3" pass, while "1 2", "1.000" or an empty part from "4;;5" throw.
            If Not Long.TryParse(parte.Trim(), System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture, codigo) Then
                Throw New FormatException("Código inválido: " & parte.Trim())
            End If
            ' Re-serialising with the invariant culture drops padding and leading zeros, e.g.
            ' "+007" becomes "7".
            codigos.Add(codigo.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        ' Joined with ";" again, because callers later replace that separator with OR clauses or
        ' with commas.
        Return String.Join(";", codigos)
    End Function


End Class
