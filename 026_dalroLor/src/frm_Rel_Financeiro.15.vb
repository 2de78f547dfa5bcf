' Builds the accounts-payable financial report for the current user. It checks the on-screen
' filters, turns them into SQL WHERE fragments, fills the per-user table
' TMP_FINANCEIRO_CONTAS_APAGAR from several database views, and for cost layouts also TMP_CUSTOS,
' then calls Relatorio. Every inserted row carries CD_USUARIO = Codigo_Usuario, and the user's
' payable rows are deleted before any insert, so each run starts from an empty slice. Each source
' is tagged in DS_ORIGEM ('CR', 'OC', 'CH', 'PJÇ', 'ADT'), and the optional sources depend on
' combo box indexes. Every code list typed by the user passes through Filtro_Numerico before it is
' spliced into SQL text, and the steps run in a fixed order because later steps read or delete
' rows written by earlier ones.
Imports System.Drawing.Printing
Imports ADODB
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.BD.Entities
Imports Mivorio.Empresarial.BD.Persistence
Imports Mivorio.Empresarial.Negocios.Business
Imports Mivorio.Empresarial.Utilitarios.Extensions
Imports Mivorio.MercosMobile
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.ViaCep

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region "Rotina Contas Apagar"

    ''' <summary>
    ''' Runs the whole payable report in order: validation, filter building, temp-table filling,
    ''' then the report call. Failed validation stops before any SQL runs. Once validation passes,
    ''' an exception from any Execute jumps straight to the Catch, skipping the remaining inserts
    ''' and Relatorio. Both date boxes are checked unconditionally, so they are required even when
    ''' cmb_Data_Filtrar has no matching case and no date clause is added.
    ''' </summary>
    Private Sub Contas_APagar()
        Try

            ' The status label only repaints when the message loop runs, so DoEvents follows each
            ' status change. The SQL calls below are synchronous and would otherwise leave the old
            ' text on screen until they finish.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            'Tratamento dos Campos da Tela 
            If Not Information.IsDate(txt_DtInicial.Text) Then
                ' Provider_Erro only marks the control; execution continues. All marks are judged
                ' together by Verifica_ErrorProvider further down, so several bad fields are
                ' flagged in a single pass instead of one per attempt.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial,
                                        "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not Information.IsDate(txt_DtFinal.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal,
                                        "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            '*****************
            'Verifica Datas 
            '*****************
            If Information.IsDate(txt_DtInicial.Text) And Information.IsDate(txt_DtFinal.Text) Then
                ' Compares parsed dates, not text, so a start later than the end flags the start
                ' box. This is reached only when both boxes parse, because CDate on text that is
                ' not a date would throw.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial,
                                            "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            '*****************
            'Verifica Documprov 
            '*****************
            If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                ' CDbl makes this a numeric comparison. As strings "9" would sort after "10", but
                ' as numbers 9 < 10, so the final-document box is flagged. When either box is
                ' empty or not numeric, the range is neither checked here nor applied as a filter
                ' later.
                If CDbl(txt_NrDocumento_Final.Text) < CDbl(txt_NrDocumento_Inicial.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final,
                                            "Documento Final Inferior a Documento Inicial.",
                                            ErrorIconAlignment.MiddleLeft)
                End If
            End If
            '************************************************************************
            'Se Retornar TRUE (Positivo) - Nao Deixa continuar o SOFTWARE.
            '************************************************************************
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Reached when Verifica_ErrorProvider returns True. The message is shown,
                ' Seta_Foco_Erro moves focus to a flagged control, and the Sub exits before the
                ' loading indicator starts or any table is touched.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                ' Starts the loading indicator. Loading_Fim is called only after every insert and
                ' the anticipation step have finished, just before the row-count check.
                Call Procedures.Loading_Inicia(False)

                '**************
                'Preenche String com Filtro inicial 
                '**************
                Dim sSql As String = ""
                Dim sSql_Adicionar As String = ""

                ' Two filters are built side by side. sSql serves the title and purchase-order
                ' views. sSql_Adicionar serves only the issued-cheques view, whose columns differ
                ' (CD_CLIENTE instead of CD_FORNECEDOR, CD_GRUPO instead of CD_GRUPO_ENTIDADE).
                ' Starting both with (CD_LANCAMENTO > 0) lets every later clause simply append '
                ' AND ...'.
                sSql = "(CD_LANCAMENTO > 0)"
                sSql_Adicionar = "(CD_LANCAMENTO > 0)"

                ' Chooses the date column the range applies to: 0 is the due date, 1 the issue
                ' date, 2 the posting date. Any other index, such as -1 with nothing selected,
                ' adds no date clause. FormatStandardDateTime supplies the literals placed around
                ' BETWEEN ... AND.
                Select Case cmb_Data_Filtrar.SelectedIndex

                    Case 0 : sSql = sSql & " AND (DT_VENCIMENTO BETWEEN " &
                                              Funcoes.FormatStandardDateTime(txt_DtInicial.Text) & " AND " &
                                              Funcoes.FormatStandardDateTime(txt_DtFinal.Text) & ")"
                        sSql_Adicionar = sSql_Adicionar & " AND (DT_VENCIMENTO BETWEEN " &
                                                         Funcoes.FormatStandardDateTime(txt_DtInicial.Text) & " AND " &
                                                         Funcoes.FormatStandardDateTime(txt_DtFinal.Text) & ")"
                    Case 1 : sSql = sSql & " AND (DT_EMISSAO BETWEEN " &
                                              Funcoes.FormatStandardDateTime(txt_DtInicial.Text) & " AND " &
                                              Funcoes.FormatStandardDateTime(txt_DtFinal.Text) & ")"
                        sSql_Adicionar = sSql_Adicionar & " AND (DT_EMISSAO BETWEEN " &
                                                    Funcoes.FormatStandardDateTime(txt_DtInicial.Text) & " AND " &
                                                    Funcoes.FormatStandardDateTime(txt_DtFinal.Text) & ")"
                    Case 2 : sSql = sSql & " AND (DT_LANCAMENTO BETWEEN " &
                                              Funcoes.FormatStandardDateTime(txt_DtInicial.Text) & " AND " &
                                              Funcoes.FormatStandardDateTime(txt_DtFinal.Text) & ")"
                        sSql_Adicionar = sSql_Adicionar & " AND (DT_LANCAMENTO BETWEEN " &
                                                          Funcoes.FormatStandardDateTime(txt_DtInicial.Text) & " AND " &
                                                          Funcoes.FormatStandardDateTime(txt_DtFinal.Text) & ")"
                End Select

                If Not Trim(ed_Empresa.Text) = "" Then
                    ' The company field takes a ';'-separated list. After Filtro_Numerico each ';'
                    ' becomes ',', so '1;5;7' yields ' AND (CD_EMPRESA IN ( 1,5,7) )'. A trailing
                    ' ';' leaves 'IN ( 1,)', which the database rejects; the Catch then reports
                    ' it.
                    sSql = sSql & " AND (CD_EMPRESA IN ( " & Replace(Filtro_Numerico(ed_Empresa.Text), ";", ",") & ") )"
                    sSql_Adicionar = sSql_Adicionar & " AND (CD_EMPRESA IN ( " & Replace(Filtro_Numerico(ed_Empresa.Text), ";", ",") & ") )"
                End If
                If Not Trim(ed_Filial.Text) = "" Then
                    sSql = sSql & " AND (CD_FILIAL IN ( " & Replace(Filtro_Numerico(ed_Filial.Text), ";", ",") & ") )"
                    sSql_Adicionar = sSql_Adicionar & " AND (CD_FILIAL IN ( " & Replace(Filtro_Numerico(ed_Filial.Text), ";", ",") & ") )"
                End If

                If Not Trim(txt_Entidade.Text) = "" Then
                    ' The same entity list filters CD_FORNECEDOR on the title views but CD_CLIENTE
                    ' on the cheque view. The cheque insert later copies CD_CLIENTE into the
                    ' CD_FORNECEDOR column, so both end up in the same report column.
                    sSql = sSql & " AND (CD_FORNECEDOR IN ( " & Replace(Filtro_Numerico(txt_Entidade.Text), ";", ",") & ") )"
                    sSql_Adicionar = sSql_Adicionar & " AND (CD_CLIENTE IN ( " & Replace(Filtro_Numerico(txt_Entidade.Text), ";", ",") & ") )"
                End If

                If Not Trim(txt_Carteira.Text) = "" Then
                    sSql = sSql & " AND (CD_CARTEIRA IN ( " & Replace(Filtro_Numerico(txt_Carteira.Text), ";", ",") & ") )"
                    sSql_Adicionar = sSql_Adicionar & " AND (CD_CARTEIRA IN ( " & Replace(Filtro_Numerico(txt_Carteira.Text), ";", ",") & ") )"
                End If

                If Not Trim(txt_FrPagto.Text) = "" Then
                    sSql = sSql & " AND (CD_FORMA_PAGAMENTO IN ( " & Replace(Filtro_Numerico(txt_FrPagto.Text), ";", ",") & ") )"
                    sSql_Adicionar = sSql_Adicionar & " AND (CD_FORMA_PAGAMENTO IN ( " & Replace(Filtro_Numerico(txt_FrPagto.Text), ";", ",") & ") )"
                End If

                If Not Trim(txt_Grupo.Text) = "" Then
                    ' The group filter also differs by view: CD_GRUPO_ENTIDADE for sSql and
                    ' CD_GRUPO for sSql_Adicionar.
                    sSql = sSql & " AND (CD_GRUPO_ENTIDADE IN ( " & Replace(Filtro_Numerico(txt_Grupo.Text), ";", ",") & ") )"
                    sSql_Adicionar = sSql_Adicionar & " AND (CD_GRUPO IN ( " & Replace(Filtro_Numerico(txt_Grupo.Text), ";", ",") & ") )"
                End If

                If Not Trim(txt_Portador.Text) = "" Then
                    sSql = sSql & " AND (CD_PORTADOR IN ( " & Replace(Filtro_Numerico(txt_Portador.Text), ";", ",") & ") )"
                    sSql_Adicionar = sSql_Adicionar & " AND (CD_PORTADOR IN ( " & Replace(Filtro_Numerico(txt_Portador.Text), ";", ",") & ") )"
                End If

                If Not Trim(txt_Tipo.Text) = "" Then
                    sSql = sSql & " AND (CD_TIPO_ENTIDADE IN ( " & Replace(Filtro_Numerico(txt_Tipo.Text), ";", ",") & ") )"
                    sSql_Adicionar = sSql_Adicionar & " AND (CD_TIPO_ENTIDADE IN ( " & Replace(Filtro_Numerico(txt_Tipo.Text), ";", ",") & ") )"
                End If

                ' The document range applies only when both ends are numeric, and Numero_Sql
                ' formats each end for the SQL text. A single filled end is ignored rather than
                ' treated as an open-ended range.
                If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                    sSql = sSql & " AND (NR_DOCUMENTO BETWEEN " & Numero_Sql(txt_NrDocumento_Inicial.Text) & " AND " & Numero_Sql(txt_NrDocumento_Final.Text) & ")"
                    sSql_Adicionar = sSql_Adicionar & " AND (NR_DOCUMENTO BETWEEN " & Numero_Sql(txt_NrDocumento_Inicial.Text) & " AND " & Numero_Sql(txt_NrDocumento_Final.Text) & ")"
                End If

                ' The currency filter goes only into sSql, so cheques are never filtered by
                ' currency. It builds an OR chain instead of IN: '1;3' becomes ' AND (CD_MOEDA = 1
                ' OR CD_MOEDA = 3)'. The outer parentheses keep the OR from escaping the
                ' surrounding ANDs.
                If Not Trim(txt_Moeda.Text) = "" Then sSql = sSql & " AND (CD_MOEDA = " & Replace(Filtro_Numerico(txt_Moeda.Text), ";", " OR CD_MOEDA = ") & ")"

                'Tratamento campo novo de ordem de compra
                If cmb_Titulos_Exibir.SelectedIndex = 1 Then
                    ' Index 1 keeps only titles linked to a purchase entry. Like the
                    ' supplier-expense filter below, this lives only in sSql, so it restricts the
                    ' 'CR' and 'OC' sources but not cheques.
                    sSql = sSql & " AND (CD_ENTRADA_COMPRA > 0)"
                End If

                ' Index 0, or no selection, applies no X_FORNECEDOR_DESPESA filter. Index 1 keeps
                ' flag 0 and index 2 keeps flag 1.
                Select Case cmb_Fornecedor_Despesas.SelectedIndex

                    Case 1 : sSql = sSql & " AND (X_FORNECEDOR_DESPESA = 0)"

                    Case 2 : sSql = sSql & " AND (X_FORNECEDOR_DESPESA = 1)"

                End Select

                '********************************************************************
                'Deleta Tabela Temp antes de Gerar o Relatorio
                '********************************************************************

                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()

                ' Clears only this user's rows, so another user's report in the same table is
                ' untouched and a repeated run does not pile onto earlier results. It runs after
                ' validation, so a rejected run leaves the previous report's rows in place.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_APAGAR " & _
                                          "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                '************************************************************
                'Relatorio 6 - Contas a Pagar
                '************************************************************
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Pagar."
                Application.DoEvents()

                ' Rows from the payable-titles view are tagged DS_ORIGEM 'CR'. VL_COTACAO is a
                ' single constant taken from txt_Cotacao_Moeda, with ',' changed to '.' so that a
                ' typed "5,25" reaches SQL as 5.25. An empty box gives 0, as Formata_Campos
                ' sets it.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR(" & _
                "CD_USUARIO,             " & _
                "CD_LANCAMENTO, " & _
                "CD_CARTEIRA, " & _
                "CD_FORMA_PAGAMENTO, " & _
                "NR_PARCELA, " & _
                "CD_EMPRESA, " & _
                "CD_FILIAL, " & _
                "CD_FORNECEDOR, " & _
                "CD_REGIAO, " & _
                "DT_EMISSAO, " & _
                "DT_VENCIMENTO, " & _
                "DT_LANCAMENTO, " & _
                "DS_REFERENTE, " & _
                "DS_ORIGEM, " & _
                "NR_DOCUMENTO, " & _
                "NR_PARCELAS, " & _
                "VL_PARCELA, " & _
                "VL_PAGAMENTO, " & _
                "VL_SALDO, " & _
                "CD_MOEDA, " & _
                "DS_MOEDA,                " & _
                "VL_COTACAO) " & _
                "SELECT " & vbTab & _
                "                      " & vbTab & vbTab & "      " & Codigo_Usuario & ", " & _
                "CD_LANCAMENTO, " & _
                "CD_CARTEIRA, " & _
                "CD_FORMA_PAGAMENTO, " & _
                "NR_PARCELA, " & _
                "CD_EMPRESA, " & _
                "CD_FILIAL, " & _
                "CD_FORNECEDOR, " & _
                "CD_REGIAO, " & _
                "DT_EMISSAO, " & _
                "DT_VENCIMENTO, " & _
                "DT_LANCAMENTO, " & _
                "DS_REFERENTE, " & _
                "'CR',      " & _
                "NR_DOCUMENTO, " & _
                "NR_PARCELAS, " & _
                "VL_PARCELA, " & _
                "VL_PAGAMENTO, " & _
                "VL_SALDO, " & _
                "CD_MOEDA, " & _
                "DS_MOEDA, " & _
                 If(Trim(Filtro_Numerico(txt_Cotacao_Moeda.Text)) = "", "0", Replace(Filtro_Numerico(txt_Cotacao_Moeda.Text), ",", ".")) & " " & _
                "FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR " & _
                "WHERE (" & sSql & ")")

                '************************************************************
                'Relatorio 6 - INICIO - Contas a Pagar - Ordem de Compra
                '************************************************************

                If cmb_Buscar_Ordem_Compra.SelectedIndex = 1 Then
                    ' Purchase-order installments are added only at index 1. They reuse sSql, so
                    ' the same dates, codes and flags apply, and they are tagged 'OC'. VL_SALDO,
                    ' CD_MOEDA, DS_MOEDA and VL_COTACAO are left out of the column list, so those
                    ' columns get the table's value for omitted columns.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Ordens de Compra."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR(" & _
                    "CD_USUARIO,            " & _
                    "CD_LANCAMENTO, " & _
                    "CD_CARTEIRA, " & _
                    "CD_FORMA_PAGAMENTO, " & _
                    "NR_PARCELA, " & _
                    "CD_EMPRESA, " & _
                    "CD_FILIAL, " & _
                    "CD_FORNECEDOR, " & _
                    "CD_REGIAO, " & _
                    "DT_EMISSAO, " & _
                    "DT_VENCIMENTO, " & _
                    "DT_LANCAMENTO, " & _
                    "DS_REFERENTE, " & _
                    "DS_ORIGEM, " & _
                    "NR_DOCUMENTO, " & _
                    "NR_PARCELAS, " & _
                    "VL_PARCELA, " & _
                    "VL_PAGAMENTO) " & _
                    "SELECT " & vbTab & _
                    "                      " & vbTab & vbTab & "    " & Codigo_Usuario & " , " & _
                    "CD_LANCAMENTO, " & _
                    "CD_CARTEIRA, " & _
                    "CD_FORMA_PAGAMENTO, " & _
                    "NR_PARCELA, " & _
                    "CD_EMPRESA, " & _
                    "CD_FILIAL, " & _
                    "CD_FORNECEDOR, " & _
                    "CD_REGIAO, " & _
                    "DT_EMISSAO, " & _
                    "DT_VENCIMENTO, " & _
                    "DT_LANCAMENTO, " & _
                    "DS_REFERENTE, " & _
                    "'OC',      " & _
                    "NR_DOCUMENTO, " & _
                    "NR_PARCELAS, " & _
                    "VL_PARCELA, " & _
                    "VL_PAGAMENTO " & _
                    "FROM DBO.SRE_FINANCEIRO_TITULOS_APAGAR_ORDEM_COMPRA " & _
                    "WHERE (" & sSql & ")")
                End If
                ''************************************************************
                ''Relatorio 6 - FIM - Contas a Pagar - Ordem de Compra
                ''************************************************************

                '************************************************************
                'Relatorio 6 - INICIO - Contas a Pagar - Cheques Emitidos
                '************************************************************


                If cmb_Exibir_Cheques.SelectedIndex = 1 Then
                    ' Issued cheques are added only at index 1, filtered by sSql_Adicionar and
                    ' tagged 'CH'. Each cheque counts as one installment, with NR_PARCELA and
                    ' NR_PARCELAS both written as 1. CD_CLIENTE fills CD_FORNECEDOR, and
                    ' VL_PAGAMENTO is not written.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Cheques."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR(" & _
                    "CD_USUARIO,            " & _
                    "CD_LANCAMENTO, " & _
                    "CD_CARTEIRA, " & _
                    "CD_FORMA_PAGAMENTO, " & _
                    "NR_PARCELA, " & _
                    "CD_EMPRESA, " & _
                    "CD_FILIAL, " & _
                    "CD_FORNECEDOR, " & _
                    "CD_REGIAO, " & _
                    "DT_EMISSAO, " & _
                    "DT_VENCIMENTO, " & _
                    "DT_LANCAMENTO, " & _
                    "DS_REFERENTE, " & _
                    "DS_ORIGEM, " & _
                    "NR_DOCUMENTO, " & _
                    "NR_PARCELAS, " & _
                    "VL_PARCELA, " & _
                    "VL_SALDO) " & _
                    "SELECT " & vbTab & _
                    "                      " & vbTab & vbTab & "    " & Codigo_Usuario & " , " & _
                    "CD_LANCAMENTO, " & _
                    "CD_CARTEIRA, " & _
                    "CD_FORMA_PAGAMENTO, " & _
                    "1,          " & _
                    "CD_EMPRESA, " & _
                    "CD_FILIAL, " & _
                    "CD_CLIENTE,    " & _
                    "CD_REGIAO, " & _
                    "DT_EMISSAO, " & _
                    "DT_VENCIMENTO, " & _
                    "DT_LANCAMENTO, " & _
                    "DS_REFERENTE, " & _
                    "'CH',      " & _
                    "NR_DOCUMENTO, " & _
                    "1,           " & _
                    "VL_PARCELA, " & _
                    "VL_SALDO " & _
                    "FROM DBO.SRE_FINANCEIRO_CHEQUES_EMITIDOS_APAGAR " & _
                   "WHERE (" & sSql_Adicionar & ")")
                End If

                '************************************************************
                'Relatorio 6 - FIM - Contas a Pagar - Cheques Emitidos
                '************************************************************
                '************************************************************
                'Relatorio 6 - INICIO - Contas a Pagar - Projeções Financeiras
                '************************************************************
                '*******************************************
                'Chama Função para Projetar Títulos 
                '*******************************************
                If pnlExibirProjecoesFinanceiras.Visible And _
                  (cmbExibirProjecoesFinanceiras.SelectedIndex = 1) Then

                    ' Runs only when the projections panel is visible and index 1 is selected.
                    ' Projecoes(True) must come first because the insert right after it reads this
                    ' user's CD_TIPO = 1 rows from TMP_FINANCEIRO_PROJECOES.
                    Call Projecoes(True)

                    ' Projected rows are tagged 'PJÇ'. The source NR_PARCELA fills both NR_PARCELA
                    ' and NR_PARCELAS, and VL_PARCELA and NR_DOCUMENTO are written as 0. The
                    ' projected amount goes into VL_PROJECAO_PAGAR instead, so projections add
                    ' nothing to the real installment value column.
                    ConexaoBd.CnBanco.Execute(" INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR(" &
                                "CD_USUARIO,           " &
                                "CD_LANCAMENTO, " &
                                "NR_PARCELA, " &
                                "CD_EMPRESA, " &
                                "CD_FILIAL, " &
                                "CD_FORNECEDOR,   " &
                                "DT_EMISSAO, " &
                                "DT_VENCIMENTO, " &
                                "DS_REFERENTE,  " &
                                "DS_ORIGEM,   " &
                                "NR_PARCELAS, " &
                                "VL_PARCELA , " &
                                "NR_DOCUMENTO, " &
                                "VL_PROJECAO_PAGAR " &
                                ")  " &
                                "SELECT " & vbTab & _
                                                          "                      " & vbTab & vbTab & "    " & Codigo_Usuario & " , " & _
                                                         "CD_LANCAMENTO, " & _
                                                         "NR_PARCELA, " & _
                                                         "CD_EMPRESA, " & _
                                                         "CD_FILIAL, " &
                                                         "CD_ENTIDADE, " &
                                                         "DT_EMISSAO, " &
                                                         "DT_VENCIMENTO, " &
                                                         "DS_REFERENTE, " &
                                                         "'PJÇ',        " &
                                                         "NR_PARCELA,       " &
                                                         "0         , " &
                                                         "0           , " &
                                                          "VL_PARCELA " &
                                                         "FROM DBO.TMP_FINANCEIRO_PROJECOES " &
                                                         "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_TIPO = 1")
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                    Application.DoEvents()

                    ' When projections are not requested, this user's projection rows are removed
                    ' instead, so rows from an earlier run do not linger in
                    ' TMP_FINANCEIRO_PROJECOES.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_PROJECOES " &
                                              "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
                End If

                '************************************************************
                'Relatorio - INICIO - Inserir Adiantamentos Fornecedores
                '************************************************************
                If cmb_Exibir_Adiantamentos.SelectedIndex = 0 Then

                    ' Advances are included at index 0, unlike the other optional sources, which
                    ' use index 1. From here on sSql holds a filter for the advances view, so the
                    ' title filter built above is gone; any new insert that needs it must be
                    ' placed before this block. Only company, branch and entity carry over, so
                    ' dates, currency and the other codes do not restrict advances.
                    sSql = "(CD_ID > 0) AND (X_ADTO_FORNECEDOR = 1)"

                    If Not Trim(ed_Empresa.Text) = "" Then
                        ' Uses an OR chain, as for currency: '2;4' gives ' AND (CD_EMPRESA = 2 OR
                        ' CD_EMPRESA = 4)'. The advances view names the supplier CD_ENTIDADE.
                        sSql = sSql & " AND (CD_EMPRESA = " & Replace(Filtro_Numerico(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                    End If

                    If Not Trim(ed_Filial.Text) = "" Then
                        sSql = sSql & " AND (CD_FILIAL = " & Replace(Filtro_Numerico(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                    End If

                    If Not Trim(txt_Entidade.Text) = "" Then
                        sSql = sSql & " AND (CD_ENTIDADE = " & Replace(Filtro_Numerico(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                    End If

                    ' The server date and time is read once and reused for every advance row. Only
                    ' the date part is kept, formatted yyyy-MM-dd and written as both DT_EMISSAO
                    ' and DT_VENCIMENTO, so advances fall on the server's current day whatever the
                    ' filter dates are.
                    Dim Data_Hora As String = Funcoes.Busca_DataHora_Servidor(1)

                    If X_Agrupar_Adiantamentos.Checked = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Adiantamentos."
                        Application.DoEvents()

                        ' Grouped mode writes one 'ADT' row per company, branch and supplier, with
                        ' the net balance negated into VL_SALDO. Entries of 500 and exits of 200
                        ' give SUM(500 - 200) * -1 = -300. CD_LANCAMENTO is 0 and NR_DOCUMENTO is
                        ' '0' on all these rows.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR(" & _
                        "CD_USUARIO,          " & _
                         "CD_LANCAMENTO, " & _
                        "NR_PARCELA, " & _
                        "CD_EMPRESA, " & _
                        "CD_FILIAL, " & _
                        "CD_FORNECEDOR, " & _
                        "DT_EMISSAO,                                                              " & _
                        "DT_VENCIMENTO,                                                            " & _
                        "DS_REFERENTE,                 " & _
                        "DS_ORIGEM,  " & _
                        "NR_DOCUMENTO, " & _
                        "NR_PARCELAS, " & _
                        "VL_SALDO) " & _
                        "SELECT " & vbTab & _
                        "                      " & vbTab & "      " & Codigo_Usuario & " , " & _
                        "0,             " & _
                        "1,          " & _
                        "CD_EMPRESA, " & _
                        "CD_FILIAL, " & _
                        "CD_ENTIDADE,   " & _
                        "CONVERT(DATETIME, '" & Format(CDate(Data_Hora), "yyyy-MM-dd") & "', 102), " & _
                        "CONVERT(DATETIME, '" & Format(CDate(Data_Hora), "yyyy-MM-dd") & "', 102), " & _
                        "'Adiantamento de Fornecedor', " & _
                        "'ADT',      " & _
                        "'0',           " & _
                        "1,           " & _
                       "SUM(VL_ENTRADA - VL_SAIDA) * -1 " & _
                        "FROM DBO.SRE_REL_ENTIDADES_ADIANTAMENTOS " & _
                       "WHERE " & _
                       "(" & sSql & ") " & _
                       "GROUP BY CD_EMPRESA, CD_FILIAL, CD_ENTIDADE")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Adiantamentos - Entrada."
                        Application.DoEvents()

                        ' Ungrouped mode writes one row per movement, in two passes. This pass
                        ' keeps entries only (VL_ENTRADA > 0) and negates them, so an entry of 500
                        ' becomes -500.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR(" & _
                        "CD_USUARIO,          " & _
                         "CD_LANCAMENTO, " & _
                        "NR_PARCELA, " & _
                        "CD_EMPRESA, " & _
                        "CD_FILIAL, " & _
                        "CD_FORNECEDOR, " & _
                        "DT_EMISSAO,                                                              " & _
                        "DT_VENCIMENTO,                                                            " & _
                        "DS_REFERENTE,                 " & _
                        "DS_ORIGEM,  " & _
                        "NR_DOCUMENTO, " & _
                        "NR_PARCELAS, " & _
                        "VL_SALDO) " & _
                        "SELECT " & vbTab & _
                        "                      " & vbTab & "      " & Codigo_Usuario & " , " & _
                        "0,             " & _
                        "1,          " & _
                        "CD_EMPRESA, " & _
                        "CD_FILIAL, " & _
                        "CD_ENTIDADE,   " & _
                        "CONVERT(DATETIME, '" & Format(CDate(Data_Hora), "yyyy-MM-dd") & "', 102), " & _
                        "CONVERT(DATETIME, '" & Format(CDate(Data_Hora), "yyyy-MM-dd") & "', 102), " & _
                        "'Adiantamento de Fornecedor', " & _
                        "'ADT',      " & _
                        "'0',           " & _
                        "1,           " & _
                        "VL_ENTRADA * -1 " & _
                        "FROM DBO.SRE_REL_ENTIDADES_ADIANTAMENTOS " & _
                        "WHERE " & _
                        "(" & sSql & ") " & _
                        "AND VL_ENTRADA > 0")

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Adiantamentos - Saída."
                        Application.DoEvents()

                        ' The second pass keeps exits only (VL_SAIDA > 0) with their sign
                        ' unchanged, so an exit of 200 stays 200. Added to the first pass this
                        ' totals -300, the same value grouped mode writes for the same movements.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_CONTAS_APAGAR(" & _
                        "CD_USUARIO,          " & _
                         "CD_LANCAMENTO, " & _
                        "NR_PARCELA, " & _
                        "CD_EMPRESA, " & _
                        "CD_FILIAL, " & _
                        "CD_FORNECEDOR, " & _
                        "DT_EMISSAO,                                                              " & _
                        "DT_VENCIMENTO,                                                            " & _
                        "DS_REFERENTE,                 " & _
                        "DS_ORIGEM,  " & _
                        "NR_DOCUMENTO, " & _
                        "NR_PARCELAS, " & _
                        "VL_SALDO) " & _
                        "SELECT " & vbTab & _
                        "                      " & vbTab & vbTab & "  " & Codigo_Usuario & " , " & _
                        "0,             " & _
                        "1,          " & _
                        "CD_EMPRESA, " & _
                        "CD_FILIAL, " & _
                        "CD_ENTIDADE,   " & _
                        "CONVERT(DATETIME, '" & Format(CDate(Data_Hora), "yyyy-MM-dd") & "', 102), " & _
                        "CONVERT(DATETIME, '" & Format(CDate(Data_Hora), "yyyy-MM-dd") & "', 102), " & _
                        "'Adiantamento de Fornecedor', " & _
                        "'ADT',      " & _
                        "'0',           " & _
                        "1,           " & _
                        "VL_SAIDA " & _
                        "FROM DBO.SRE_REL_ENTIDADES_ADIANTAMENTOS " & _
                        "WHERE " & _
                        "(" & sSql & ") " & _
                        "AND VL_SAIDA > 0")
                    End If
                End If

                '************************************************************
                'Relatorio - FIM - Inserir Adiantamentos Fornecedores
                '************************************************************

                '************************************************************
                'Relatorio Contas a Pagar - INICIO - Fornecedor - Custos (CENTRO DE CUSTO OU CONTA GERENCIAL)
                '************************************************************

                Select Case cmb_Layout.Text

                    Case "Conta Gerencial", "Centro de Custo"

                        ' Cost layouts depend on the branch's NR_REGIME_APURACAO_CUSTOS, read from
                        ' the first row returned by Get_Configuracoes_Filial. When no table or no
                        ' row comes back, nRegime keeps its default of 0. The text value is
                        ' converted to Integer on assignment, so text that is not a number throws
                        ' and ends in the Catch.
                        Dim ds_Filial As New DataSet
                        ds_Filial = Funcoes.Get_Configuracoes_Filial()
                        Dim nRegime As Integer
                        If ds_Filial.Tables.Count > 0 Then
                            If ds_Filial.Tables(0).Rows.Count > 0 Then
                                nRegime = ds_Filial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                            End If
                        End If

                        ' Regimes 0, 1 and 2 only clear this user's TMP_CUSTOS rows, so this user
                        ' has no cost rows when the final count runs. Regime 3 rebuilds
                        ' TMP_CUSTOS. Any other value leaves TMP_CUSTOS as it was.
                        Select Case CInt(nRegime)

                            Case 0

                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS " & _
                                          "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                            Case 1

                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS " & _
                                          "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                            Case 2

                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS " & _
                                          "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                            Case 3

                                '****************************************************
                                'Contas Pagar - Limpa Título já Pago Totalmente 
                                '****************************************************
                                sSql = "(CD_LANCAMENTO > 0)"
                                ' sSql is reset again, this time for the cost views. When the
                                ' breakdown panel is hidden or index 0 is chosen, only open
                                ' balances (VL_SALDO > 0) are taken, and the date range follows
                                ' cmb_Data_Filtrar as above.
                                If (Not pnlExibirDesdobramentoContasAPagar.Visible) Or
                            (cmbExibirDesdobramentoContasAPagar.SelectedIndex = 0) Then
                                    sSql = sSql & " AND (VL_SALDO > 0)"
                                End If

                                If (Not pnlExibirDesdobramentoContasAPagar.Visible) Or
                            (cmbExibirDesdobramentoContasAPagar.SelectedIndex = 0) Then
                                    'Necessário Tratar Data de Vencimento

                                    Select Case cmb_Data_Filtrar.SelectedIndex

                                        Case 0 : sSql = sSql & String.Format(" And (DT_VENCIMENTO BETWEEN {0} And {1})",
                                                            Funcoes.FormatStandardDateTime(txt_DtInicial.Text),
                                                            Funcoes.FormatStandardDateTime(txt_DtFinal.Text))

                                        Case 1 : sSql = sSql & String.Format(" And (DT_EMISSAO    BETWEEN {0} And {1})",
                                                           Funcoes.FormatStandardDateTime(txt_DtInicial.Text),
                                                           Funcoes.FormatStandardDateTime(txt_DtFinal.Text))

                                        Case 2 : sSql = sSql & String.Format(" And (DT_LANCAMENTO BETWEEN {0} And {1})",
                                                           Funcoes.FormatStandardDateTime(txt_DtInicial.Text),
                                                           Funcoes.FormatStandardDateTime(txt_DtFinal.Text))
                                    End Select

                                ElseIf cmbExibirDesdobramentoContasAPagar.SelectedIndex = 1 Then
                                    ' Reached only when the panel is visible and index 1 is
                                    ' chosen. There is no VL_SALDO restriction, and the range
                                    ' always applies to DT_LANCAMENTO, whatever column the date
                                    ' combo selects. With the panel visible and an index other
                                    ' than 0 or 1, neither branch adds a date clause.
                                    sSql = sSql & String.Format(" And (DT_LANCAMENTO BETWEEN {0} And {1})",
                                                          Funcoes.FormatStandardDateTime(txt_DtInicial.Text),
                                                          Funcoes.FormatStandardDateTime(txt_DtFinal.Text))
                                End If

                                If Not Trim(ed_Empresa.Text) = "" Then sSql = sSql & " And (CD_EMPRESA = " & Replace(Filtro_Numerico(ed_Empresa.Text), ";", " Or CD_EMPRESA = ") & ")"

                                If Not Trim(ed_Filial.Text) = "" Then sSql = sSql & " And (CD_FILIAL = " & Replace(Filtro_Numerico(ed_Filial.Text), ";", " Or CD_FILIAL = ") & ")"

                                If Not Trim(txt_Entidade.Text) = "" Then sSql = sSql & " And (CD_ENTIDADE = " & Replace(Filtro_Numerico(txt_Entidade.Text), ";", " Or CD_ENTIDADE = ") & ")"

                                ' Cost-center and management-account lists appear only in this
                                ' filter, so they narrow TMP_CUSTOS but not the payable rows
                                ' written earlier.
                                If Not Trim(txt_Centro_Custo.Text) = "" Then sSql = sSql & " And (CD_CENTRO_CUSTO = " & Replace(Filtro_Numerico(txt_Centro_Custo.Text), ";", " Or CD_CENTRO_CUSTO = ") & ")"

                                If Not Trim(txt_Conta_Gerencial.Text) = "" Then sSql = sSql & " And (CD_CONTA_GERENCIAL = " & Replace(Filtro_Numerico(txt_Conta_Gerencial.Text), ";", " Or CD_CONTA_GERENCIAL = ") & ")"

                                ''Filtro Remover Cheques / Adiantamneot Tabela Temp antes de Gerar o Relatorio
                                '********************************************************************

                                frm_Principal.st_Status.Text = "Aguarde... Excluindo Cheques/Adiantamentos Tabela Temporária."
                                Application.DoEvents()

                                ' Only rows tagged 'OC' are deleted. The 'CR', 'CH', 'PJÇ' and
                                ' 'ADT' rows written above stay in TMP_FINANCEIRO_CONTAS_APAGAR.
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_APAGAR " & _
                                          "WHERE (DS_ORIGEM = 'OC') " & _
                                           "AND (CD_USUARIO = " & Codigo_Usuario & ")")

                                '********************************************************************
                                'Deleta Tabela Temp Custos Fixo Fixo 
                                '********************************************************************
                                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias - Custos."
                                Application.DoEvents()

                                ' Cleared right before the inserts, so both cost sources below
                                ' start from an empty slice for this user.
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS " & _
                                          "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                                ' When X_Custos_Parcelas is true, per-installment cost rows are
                                ' copied from the parcels view and tagged 'CR'. VL_CUSTO is stored
                                ' as VL_ENTRADA, next to the installment value and balance.
                                If X_Custos_Parcelas Then

                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber - Parcelas."
                                    Application.DoEvents()

                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " & _
                                                              "(CD_USUARIO,          " & _
                                                              "CD_LANCAMENTO, " & _
                                                              "CD_ORIGEM,  " & _
                                                              "DS_ORIGEM, " & _
                                                              "CD_ITEM, " & _
                                                              "CD_EMPRESA, " & _
                                                              "CD_FILIAL, " & _
                                                              "CD_ENTIDADE, " & _
                                                              "CD_CENTRO_CUSTO, " & _
                                                              "DS_CENTRO_CUSTO, " & _
                                                              "DS_ENTIDADE, " & _
                                                              "DT_COMPETENCIA, " & _
                                                              "DT_LANCAMENTO, " & _
                                                              "NR_DOCUMENTO, " & _
                                                              "NR_PERCENTUAL, " & _
                                                              "VL_ENTRADA, " & _
                                                              "VL_PARCELA, " & _
                                                              "VL_SALDO, " & _
                                                              "DT_PAGAMENTO, " & _
                                                              "CD_CONTA_GERENCIAL, " & _
                                                              "DS_CONTA_GERENCIAL, " & _
                                                              "DS_CLASSIFICACAO_CENTRO_CUSTO, " & _
                                                              "DS_CLASSIFICACAO, " & _
                                                              "DT_EMISSAO, " & _
                                                              "DT_VENCIMENTO, " & _
                                                              "CD_CONTA_CORRENTE, " & _
                                                              "NR_PARCELAS, " & _
                                                              "NR_PARCELA, " & _
                                                              "DS_OBS, " & _
                                                              "DS_REFERENTE) " & _
                                                              "SELECT " & vbTab & vbTab & vbTab & vbTab & " " & Codigo_Usuario & " , " & _
                                                              "CD_LANCAMENTO, " & _
                                                              "CD_ORIGEM, " & _
                                                              "'CR',       " & _
                                                              "CD_ITEM, " & _
                                                              "CD_EMPRESA, " & _
                                                              "CD_FILIAL, " & _
                                                              "CD_ENTIDADE, " & _
                                                              "CD_CENTRO_CUSTO, " & _
                                                              "DS_CENTRO_CUSTO, " & _
                                                              "DS_ENTIDADE, " & _
                                                              "DT_COMPETENCIA, " & _
                                                              "DT_LANCAMENTO, " & _
                                                              "NR_DOCUMENTO, " & _
                                                              "NR_PERCENTUAL, " & _
                                                              "VL_CUSTO  , " & _
                                                              "VL_PARCELA, " & _
                                                              "VL_SALDO, " & _
                                                              "DT_PAGAMENTO, " & _
                                                              "CD_CONTA_GERENCIAL, " & _
                                                              "DS_CONTA_GERENCIAL, " & _
                                                              "DS_CLASSIFICACAO_CENTRO_CUSTO, " & _
                                                              "DS_CLASSIFICACAO, " & _
                                                              "DT_EMISSAO, " & _
                                                              "DT_VENCIMENTO, " & _
                                                              "CD_CONTA_CORRENTE, " & _
                                                              "NR_PARCELAS, " & _
                                                              "NR_PARCELA, " & _
                                                              "DS_OBS, " & _
                                                              "DS_REFERENTE " & _
                                                              "FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_PARCELAS " & _
                                                              "WHERE (" & sSql & ")")

                                End If

                                ' Separately, with the breakdown panel visible and index 1,
                                ' whole-title cost rows are added and tagged 'CP'. If both
                                ' conditions hold, both sources land in TMP_CUSTOS in the same
                                ' run, told apart by DS_ORIGEM. This source writes no VL_PARCELA,
                                ' VL_SALDO, NR_PARCELA or NR_PARCELAS.
                                If (pnlExibirDesdobramentoContasAPagar.Visible) AndAlso
                              (cmbExibirDesdobramentoContasAPagar.SelectedIndex = 1) Then

                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber - Parcelas."
                                    Application.DoEvents()

                                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " & _
                                                              "(CD_USUARIO,          " & _
                                                              "CD_LANCAMENTO, " & _
                                                              "CD_ORIGEM,  " & _
                                                              "DS_ORIGEM, " & _
                                                              "CD_ITEM, " & _
                                                              "CD_EMPRESA, " & _
                                                              "CD_FILIAL, " & _
                                                              "CD_ENTIDADE, " & _
                                                              "CD_CENTRO_CUSTO, " & _
                                                              "DS_CENTRO_CUSTO, " & _
                                                              "DS_ENTIDADE, " & _
                                                              "DT_COMPETENCIA, " & _
                                                              "DT_LANCAMENTO, " & _
                                                              "NR_DOCUMENTO, " & _
                                                              "NR_PERCENTUAL, " & _
                                                              "VL_ENTRADA, " & _
                                                              "DT_PAGAMENTO, " & _
                                                              "CD_CONTA_GERENCIAL, " & _
                                                              "DS_CONTA_GERENCIAL, " & _
                                                              "DS_CLASSIFICACAO_CENTRO_CUSTO, " & _
                                                              "DS_CLASSIFICACAO, " & _
                                                              "DT_EMISSAO, " & _
                                                              "DT_VENCIMENTO, " & _
                                                              "CD_CONTA_CORRENTE, " & _
                                                              "DS_OBS, " & _
                                                              "DS_REFERENTE) " & _
                                                              "SELECT " & vbTab & vbTab & vbTab & vbTab & " " & Codigo_Usuario & " , " & _
                                                              "CD_LANCAMENTO, " & _
                                                              "CD_ORIGEM, " & _
                                                              "'CP',       " & _
                                                              "CD_ITEM, " & _
                                                              "CD_EMPRESA, " & _
                                                              "CD_FILIAL, " & _
                                                              "CD_ENTIDADE, " & _
                                                              "CD_CENTRO_CUSTO, " & _
                                                              "DS_CENTRO_CUSTO, " & _
                                                              "DS_ENTIDADE, " & _
                                                              "DT_COMPETENCIA, " & _
                                                              "DT_LANCAMENTO, " & _
                                                              "NR_DOCUMENTO, " & _
                                                              "NR_PERCENTUAL, " & _
                                                              "VL_CUSTO  , " & _
                                                              "DT_PAGAMENTO, " & _
                                                              "CD_CONTA_GERENCIAL, " & _
                                                              "DS_CONTA_GERENCIAL, " & _
                                                              "DS_CLASSIFICACAO_CENTRO_CUSTO, " & _
                                                              "DS_CLASSIFICACAO, " & _
                                                              "DT_EMISSAO, " & _
                                                              "DT_VENCIMENTO, " & _
                                                              "CD_CONTA_CORRENTE, " & _
                                                              "DS_OBS, " & _
                                                              "DS_REFERENTE " & _
                                                              "FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR " & _
                                                              "WHERE (" & sSql & ")")

                                End If

                        End Select

                End Select

                '************************************************************
                'Relatorio Contas a Pagar - INICIO - Total por Empresa 
                '************************************************************
                'Não foi adicionado este relatorio pois ele possui o mesmo comportamento do Relatorio de Titulos a Receber

                '************************************************************
                'Relatorio 6 - INÍCIO - Antecipação de Títulos
                '************************************************************
                Call Antecipar_Postergar_CR_CP("TMP_FINANCEIRO_CONTAS_APAGAR")

                ''************************************************************
                ''Relatorio 6 - FIM - Antecipação de Títulos
                ''************************************************************

                '*****************************************************
                'Deleta Filtra vai ser Usado Internamente 
                'Não Retirar Abaixo 
                '*****************************************************
                sSql = String.Empty

                ' Runs after Antecipar_Postergar_CR_CP, which receives the payable temp table's
                ' name for every layout, so the count check and the report see the rows after that
                ' step.
                Call Procedures.Loading_Fim(False)


                Select Case cmb_Layout.Text

                    Case "Conta Gerencial", "Centro de Custo"

                        ' Cost layouts are judged only by this user's TMP_CUSTOS rows, so a cost
                        ' layout can stop here even when the payable temp table has rows. When the
                        ' check returns False, the Sub exits before Relatorio and the status bar
                        ' keeps its last progress message.
                        If Funcoes.Busca_RecordCount("TMP_CUSTOS", "CD_USUARIO = " & Codigo_Usuario) = False Then
                            Exit Sub
                        End If
                    Case Else

                        ' Every other layout is checked against this user's rows in
                        ' TMP_FINANCEIRO_CONTAS_APAGAR, with the same early exit when the check
                        ' returns False.
                        If Funcoes.Busca_RecordCount("TMP_FINANCEIRO_CONTAS_APAGAR", "CD_USUARIO = " & Codigo_Usuario) =
                     False Then Exit Sub
                End Select


                ' Relatorio is reached only after the count check has passed for the table that
                ' matches the layout. 'Pronto.' is set only after it returns.
                Call Relatorio()

                frm_Principal.st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            ' Any exception raised after the first status update ends here. The message gets the
            ' current method's name, found by reflection, and is passed with the form's name to
            ' Trata_Erros. Rows inserted before the failure stay in the temp tables until the next
            ' run's delete.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reduces a typed code list to the characters used by the numeric filters. For example,
    ''' '12;ab3--4' loses 'a' and 'b' to give '12;3--4', and the loop then gives '12;3-4'. If the
    ''' input is Nothing, '' comes back. Every list filter in Contas_APagar passes through here
    ''' before Replace turns ';' into ',' or into an OR chain.
    ''' </summary>
    Private Function Filtro_Numerico(ByVal sValor As String) As String
        'Mantém apenas dígitos e separadores, impedindo comandos SQL dentro do filtro
        If sValor Is Nothing Then Return ""
        ' Every character other than a digit, ';', ',', '.', space or '-' is removed, so letters,
        ' quotes and parentheses all disappear.
        Dim sRetorno As String = System.Text.RegularExpressions.Regex.Replace(sValor, "[^0-9;,. -]", "")
        ' A loop is needed because one Replace pass does not collapse longer runs: '----' becomes
        ' '--' after the first pass and '-' after the second. The loop ends once no '--' remains.
        Do While sRetorno.Contains("--")
            sRetorno = sRetorno.Replace("--", "-")
        Loop
        Return sRetorno
    End Function

#End Region

End Class
