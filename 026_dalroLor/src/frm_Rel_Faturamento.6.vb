' Builds two SQL filter strings for an order-of-service billing report from the form's date, combo
' and code-list fields, fills the per-user temporary table TMP_ORDEM_SERVICO with item and service
' rows, and then hands off to Relatorio. Codigos_Filtro checks each semicolon-separated code list
' before Ordem_Servico splices it into SQL. Ordem_Servico keeps a fixed sequence: validate the
' dates through the main form's error provider, build both filters, delete this user's old
' temporary rows, insert new rows, check that rows exist, and call Relatorio. The value of
' cmb_Detalhar_Itens_Servicos decides whether rows are inserted through two helper procedures or
' through INSERT…SELECT statements passed to RetornarSqlFiltroMultiplasFormasPagamentoFaturamento.
Imports ADODB
Imports Componentes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.Misc
Imports System.Math
Imports Microsoft.Office.Interop

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Trims each semicolon-separated piece and checks that it parses as a Long, throwing
    ''' ArgumentException on the first piece that does not. On success it returns the input
    ''' unchanged, spaces included. For example, "1; 2" returns "1; 2", while "1;a" and "1;" both
    ''' throw, because "a" and the empty piece after the trailing semicolon do not parse. Inside
    ''' Ordem_Servico the exception lands in the Catch block, so no temporary-table work happens for
    ''' that run.
    ''' </summary>
    Private Function Codigos_Filtro(ByVal Texto As String) As String
        ' String.Split always yields at least one piece, so an empty Texto would fail with an
        ' empty code. Every caller first checks that the field is not blank.
        For Each Codigo As String In Texto.Split(";"c)
            Dim Valor As Long
            If Not Long.TryParse(Codigo.Trim(), Valor) Then
                Throw New ArgumentException("Código inválido no filtro: " & Codigo)
            End If
        Next
        ' The original text is returned rather than the trimmed pieces, so callers build SQL from
        ' the raw field contents. Spaces around the numbers are harmless there.
        Return Texto
    End Function

    Private Sub Ordem_Servico()
        Try
            ' Status messages go to the main form's status bar. The DoEvents calls after them let
            ' the bar repaint before the next database step.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."

            Application.DoEvents()

            ' Both date fields are checked independently, so an empty initial date and an empty
            ' final date each get their own error icon.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The range check runs only when both texts parse as dates, because CDate on invalid
            ' text would throw. A reversed range is flagged on the initial-date field.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            ' When the shared error provider reports pending errors, the user is warned, focus
            ' moves to the flagged field, and the method returns before any loading indicator
            ' starts or any SQL runs.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            Dim StrFiltroDataLancamento As String = String.Empty
            Dim StrFiltroDataLancamentoServico As String = String.Empty

            Dim X_Cancelado As Boolean = False

            ' Both filters begin with an always-present condition, so every later clause can be
            ' appended uniformly with " AND ".
            StrFiltroDataLancamento = "(CD_ORDEM > 0)"
            StrFiltroDataLancamentoServico = "(CD_ORDEM > 0)"

            ' Picks the date column for the period filter. Index 2, and any index not listed,
            ' falls to DT_LANCAMENTO. Index 3 filters only the item string by DT_ENTREGA_PRODUTO
            ' and sets X_Cancelado, which later skips service rows entirely. That is why the
            ' service string gets no date clause in that case.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0 'Data de Emissão
                    ' Dates are sent as yyyy-MM-dd text converted with style 102, so the SQL does
                    ' not depend on the client's regional date format. BETWEEN includes both
                    ' endpoints.
                    StrFiltroDataLancamento += " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    StrFiltroDataLancamentoServico += " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Case 1 'Data de Entrega
                    StrFiltroDataLancamento += " AND (DT_ENTREGA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    StrFiltroDataLancamentoServico += " AND (DT_ENTREGA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Case 3 'Data de Entrega de Produto
                    StrFiltroDataLancamento += " AND (DT_ENTREGA_PRODUTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    X_Cancelado = True
                Case Else 'Data de Lançamento
                    StrFiltroDataLancamento += " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    StrFiltroDataLancamentoServico += " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End Select

            ' Index 0 keeps only ungrouped orders, index 1 keeps only grouped ones, and index 2 or
            ' no selection adds no clause.
            Select Case cmb_OS_Agrupada.SelectedIndex
                Case 0 'Não
                    StrFiltroDataLancamento += " AND (CD_ORDEM_AGRUPADA IS NULL)"
                    StrFiltroDataLancamentoServico += " AND (CD_ORDEM_AGRUPADA IS NULL)"
                Case 1 'Sim
                    StrFiltroDataLancamento += " AND (CD_ORDEM_AGRUPADA IS NOT NULL)"
                    StrFiltroDataLancamentoServico += " AND (CD_ORDEM_AGRUPADA IS NOT NULL)"
                Case 2 'Todos
            End Select

            If Trim(ed_Empresa.Text) <> "" Then
                ' Each code list becomes an OR chain inside parentheses, so it stays one term in
                ' the AND chain. For example, ed_Empresa "1;3" produces "(CD_EMPRESA = 1 OR
                ' CD_EMPRESA = 3)".
                StrFiltroDataLancamento += " AND (CD_EMPRESA = " & Replace(Codigos_Filtro(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_EMPRESA = " & Replace(Codigos_Filtro(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_FILIAL = " & Replace(Codigos_Filtro(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_FILIAL = " & Replace(Codigos_Filtro(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_CLIENTE = " & Replace(Codigos_Filtro(txt_Entidade.Text), ";", " OR CD_CLIENTE = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_CLIENTE = " & Replace(Codigos_Filtro(txt_Entidade.Text), ";", " OR CD_CLIENTE = ") & ")"
            End If


            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_GRUPO_ENTIDADE = " & Replace(Codigos_Filtro(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_GRUPO_ENTIDADE = " & Replace(Codigos_Filtro(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_SUBGRUPO = " & Replace(Codigos_Filtro(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_SUBGRUPO = " & Replace(Codigos_Filtro(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_GRUPO = " & Replace(Codigos_Filtro(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_GRUPO = " & Replace(Codigos_Filtro(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            ' The brand and product filters are added only to the item string, and the service
            ' filter only to the service string. Each of these codes therefore narrows just one
            ' kind of row.
            If Trim(txt_Marca.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_MARCA = " & Replace(Codigos_Filtro(txt_Marca.Text), ";", " OR CD_MARCA = ") & ")"
            End If

            If Trim(txt_Marca_Equipamento.Text) <> "" Then
                ' Semicolons become commas for IN lists, so "4;7" becomes "4,7".
                Dim Marcas_Equipamento As String = Replace(Codigos_Filtro(txt_Marca_Equipamento.Text), ";", ",")
                ' Matches orders whose own brand or any of whose equipment brands is one of the codes.
                StrFiltroDataLancamento += " AND (CD_ORDEM IN (SELECT CD_ORDEM FROM TBL_ORDEM_SERVICO WHERE CD_MARCA IN (" & Marcas_Equipamento & ") UNION SELECT CD_ORDEM FROM TBL_ORDEM_SERVICO_EQUIPAMENTOS WHERE CD_MARCA IN (" & Marcas_Equipamento & ")))"
                ' The subquery accepts an order when either the order itself or any of its
                ' equipment rows carries one of the listed brands. The UNION merges both sources
                ' into one set of order numbers.
                StrFiltroDataLancamentoServico += " AND (CD_ORDEM IN (SELECT CD_ORDEM FROM TBL_ORDEM_SERVICO WHERE CD_MARCA IN (" & Marcas_Equipamento & ") UNION SELECT CD_ORDEM FROM TBL_ORDEM_SERVICO_EQUIPAMENTOS WHERE CD_MARCA IN (" & Marcas_Equipamento & ")))"
            End If


            If Trim(txt_Produto.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_MATERIAL = " & Replace(Codigos_Filtro(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Trim(txt_Servico.Text) <> "" Then
                StrFiltroDataLancamentoServico += " AND (CD_SERVICO = " & Replace(Codigos_Filtro(txt_Servico.Text), ";", " OR CD_SERVICO = ") & ")"
            End If

            If Trim(txt_Tecnico.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_TECNICO = " & Replace(Codigos_Filtro(txt_Tecnico.Text), ";", " OR CD_TECNICO = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_TECNICO = " & Replace(Codigos_Filtro(txt_Tecnico.Text), ";", " OR CD_TECNICO = ") & ")"
            End If

            If Trim(txt_Status_Situacao.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_STATUS_SITUACAO = " & Replace(Codigos_Filtro(txt_Status_Situacao.Text), ";", " OR CD_STATUS_SITUACAO = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_STATUS_SITUACAO = " & Replace(Codigos_Filtro(txt_Status_Situacao.Text), ";", " OR CD_STATUS_SITUACAO = ") & ")"
            End If

            If Trim(txt_Status.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_STATUS = " & Replace(Codigos_Filtro(txt_Status.Text), ";", " OR CD_STATUS = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_STATUS = " & Replace(Codigos_Filtro(txt_Status.Text), ";", " OR CD_STATUS = ") & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_VENDEDOR = " & Replace(Codigos_Filtro(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_VENDEDOR = " & Replace(Codigos_Filtro(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
            End If

            If Trim(txt_Veiculo.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_VEICULO = " & Replace(Codigos_Filtro(txt_Veiculo.Text), ";", " OR CD_VEICULO = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_VEICULO = " & Replace(Codigos_Filtro(txt_Veiculo.Text), ";", " OR CD_VEICULO = ") & ")"
            End If

            If Trim(txt_Tipo_Atendimento.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_TIPO_ATENDIMENTO = " & Replace(Codigos_Filtro(txt_Tipo_Atendimento.Text), ";", " OR CD_TIPO_ATENDIMENTO = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_TIPO_ATENDIMENTO = " & Replace(Codigos_Filtro(txt_Tipo_Atendimento.Text), ";", " OR CD_TIPO_ATENDIMENTO = ") & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_CARTEIRA = " & Replace(Codigos_Filtro(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_CARTEIRA = " & Replace(Codigos_Filtro(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_FORMA_PAGAMENTO = " & Replace(Codigos_Filtro(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_FORMA_PAGAMENTO = " & Replace(Codigos_Filtro(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            If Trim(txt_Obra.Text) <> "" Then
                ' The return value is discarded here; the call only validates the list. The raw
                ' text with semicolons turned into commas is what goes into the IN lists. Item
                ' rows match on CD_OBRA or CD_OBRAITEM, and service rows match on CD_OBRA or
                ' CD_OBRASERVICO.
                Call Codigos_Filtro(txt_Obra.Text)
                StrFiltroDataLancamento += " AND (CD_OBRA IN (" & Replace(txt_Obra.Text, ";", ",") & ") OR CD_OBRAITEM IN (" & Replace(txt_Obra.Text, ";", ",") & ") )"
                StrFiltroDataLancamentoServico += " AND (CD_OBRA IN (" & Replace(txt_Obra.Text, ";", ",") & ") OR CD_OBRASERVICO IN (" & Replace(txt_Obra.Text, ";", ",") & ") )"
            End If

            If Trim(txt_Departamento.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_DEPARTAMENTO = " & Replace(Codigos_Filtro(txt_Departamento.Text), ";", " OR CD_DEPARTAMENTO = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_DEPARTAMENTO = " & Replace(Codigos_Filtro(txt_Departamento.Text), ";", " OR CD_DEPARTAMENTO = ") & ")"
            End If

            If Trim(txt_SubDepartamento.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_SUBDEPARTAMENTO = " & Replace(Codigos_Filtro(txt_SubDepartamento.Text), ";", " OR CD_SUBDEPARTAMENTO = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_SUBDEPARTAMENTO = " & Replace(Codigos_Filtro(txt_SubDepartamento.Text), ";", " OR CD_SUBDEPARTAMENTO = ") & ")"
            End If

            If Trim(txt_Equipamento.Text) <> "" Then
                StrFiltroDataLancamento += " AND (CD_EQUIPAMENTO = " & Replace(Codigos_Filtro(txt_Equipamento.Text), ";", " OR CD_EQUIPAMENTO = ") & ")"
                StrFiltroDataLancamentoServico += " AND (CD_EQUIPAMENTO = " & Replace(Codigos_Filtro(txt_Equipamento.Text), ";", " OR CD_EQUIPAMENTO = ") & ")"
            End If

            ' The warranty filter applies only when the final warranty date is valid. With both
            ' dates valid the range is inclusive on both ends. With only a final date it becomes
            ' an upper bound, and an initial date alone adds nothing.
            If IsDate(txt_DataGarantia_Final.Text) Then
                If IsDate(txt_DataGarantia_Inicial.Text) Then
                    StrFiltroDataLancamento += " AND (DT_GARANTIA >= CONVERT(DATETIME, '" & Format(CDate(txt_DataGarantia_Inicial.Text), "yyyy-MM-dd") & "', 102) AND DT_GARANTIA <= CONVERT(DATETIME, '" & Format(CDate(txt_DataGarantia_Final.Text), "yyyy-MM-dd") & "', 102))"
                    StrFiltroDataLancamentoServico += " AND (DT_GARANTIA >= CONVERT(DATETIME, '" & Format(CDate(txt_DataGarantia_Inicial.Text), "yyyy-MM-dd") & "', 102) AND DT_GARANTIA <= CONVERT(DATETIME, '" & Format(CDate(txt_DataGarantia_Final.Text), "yyyy-MM-dd") & "', 102))"
                Else
                    StrFiltroDataLancamento += " AND (DT_GARANTIA <= CONVERT(DATETIME, '" & Format(CDate(txt_DataGarantia_Final.Text), "yyyy-MM-dd") & "', 102))"
                    StrFiltroDataLancamentoServico += " AND (DT_GARANTIA <= CONVERT(DATETIME, '" & Format(CDate(txt_DataGarantia_Final.Text), "yyyy-MM-dd") & "', 102))"
                End If
            End If

            ' IsNumeric is false for a list such as "1;2", so this filter accepts only a single
            ' value. Numeric text that is not a whole Long still makes Codigos_Filtro throw.
            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                StrFiltroDataLancamento += " AND (CD_VENDEDOR_INDICADOR = " & Codigos_Filtro(txt_Vendedor_Indicador_Venda.Text) & ") "
                StrFiltroDataLancamentoServico += " AND (CD_VENDEDOR_INDICADOR = " & Codigos_Filtro(txt_Vendedor_Indicador_Venda.Text) & ") "
            End If

            If Trim(txt_Cidade.Text) <> "" Then
                ' The city column is qualified with the view name that each string is used against
                ' in the direct inserts below: items against SRE_REL_ORDEM_SERVICO_ITENS, and
                ' services against SRE_REL_ORDEM_SERVICO_SERVICOS.
                StrFiltroDataLancamento += " AND (SRE_REL_ORDEM_SERVICO_ITENS.CD_CIDADE = " & Replace(Codigos_Filtro(txt_Cidade.Text), ";", " OR SRE_REL_ORDEM_SERVICO_ITENS.CD_CIDADE = ") & ")"
                StrFiltroDataLancamentoServico += " AND (SRE_REL_ORDEM_SERVICO_SERVICOS.CD_CIDADE = " & Replace(Codigos_Filtro(txt_Cidade.Text), ";", " OR SRE_REL_ORDEM_SERVICO_SERVICOS.CD_CIDADE = ") & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only the current user's rows are removed, so each run starts from an empty set for
            ' this user while other users' rows stay in the shared table. This must happen before
            ' any insert, or old rows would mix into the report.
            CnBanco.Execute("DELETE FROM DBO.TMP_ORDEM_SERVICO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' Index 0 fills the table through the two InserirDados… procedures and first adds
            ' VL_TOTAL > 0. Every other index inserts directly without that restriction. When
            ' X_Cancelado is set, only the item string gets the value clause, because the service
            ' string is not used in that case.
            If cmb_Detalhar_Itens_Servicos.SelectedIndex = 0 Then

                If X_Cancelado = False Then
                    StrFiltroDataLancamento += " AND (VL_TOTAL > 0)"
                    StrFiltroDataLancamentoServico += " AND (VL_TOTAL > 0)"
                Else
                    StrFiltroDataLancamento += " AND (VL_TOTAL > 0)"
                End If


                'Itens
                If Trim(txt_Servico.Text) = "" Or (Trim(txt_Produto.Text) <> "" And Trim(txt_Servico.Text) <> "") Then
                    ' The enclosing condition inserts items unless a service code was entered
                    ' without a product code. For example, product empty with service "5" skips
                    ' items, product "9" with service empty runs them, and both filled runs them.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Itens Ordem de Serviço."
                    Application.DoEvents()

                    Call InserirDadosTmpRelatorioOrdemServicoCarteiraProduto(StrFiltroDataLancamento)
                End If

                'Serviço
                If X_Cancelado = False Then
                    ' This mirrors the item condition: services are inserted unless a product code
                    ' was entered without a service code. Both are inserted when neither field is
                    ' filled or when both are.
                    If Trim(txt_Produto.Text) = "" Or (Trim(txt_Produto.Text) <> "" And Trim(txt_Servico.Text) <> "") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Serviços Ordem de Serviço."
                        Application.DoEvents()

                        Call InserirDadosTmpRelatorioOrdemServicoCarteiraServico(StrFiltroDataLancamentoServico)
                    End If
                End If

            Else
                'Itens
                If Trim(txt_Servico.Text) = "" Or (Trim(txt_Produto.Text) <> "" And Trim(txt_Servico.Text) <> "") Then
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Itens Ordem de Serviço."
                    Application.DoEvents()

                    ' The INSERT header and the SELECT are passed separately to
                    ' RetornarSqlFiltroMultiplasFormasPagamentoFaturamento, together with the
                    ' layout text, the source view, the payment-forms table and the key column
                    ' CD_ORDEM. The SQL it returns is executed directly. ISNULL turns a missing
                    ' item or material into 0 and a missing description or unit into an empty
                    ' string.
                    CnBanco.Execute(RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO dbo.TMP_ORDEM_SERVICO(CD_USUARIO,      CD_ORDEM, CD_ITEM,           CD_ORDEM_AGRUPADA, CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_STATUS_SITUACAO, CD_MATERIAL,           CD_CLIENTE, CD_TECNICO, CD_TIPO_SERVICO, CD_EQUIPAMENTO, CD_MARCA, CD_MODELO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL,            DS_UNIDADE,            DT_EMISSAO, DT_GARANTIA, DT_ENTREGA, DT_LANCAMENTO, NR_QUANTIDADE, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, VL_UNITARIO, VL_TOTAL, X_CANCELADO, CD_LANCAMENTO_NF) ",
                                                                 $"SELECT {Codigo_Usuario}, CD_ORDEM, ISNULL(CD_ITEM,0), CD_ORDEM_AGRUPADA, CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_STATUS_SITUACAO, ISNULL(CD_MATERIAL,0), CD_CLIENTE, CD_TECNICO, CD_TIPO_SERVICO, CD_EQUIPAMENTO, CD_MARCA, CD_MODELO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, ISNULL(DS_MATERIAL,''), ISNULL(DS_UNIDADE,''), DT_EMISSAO, DT_GARANTIA, DT_ENTREGA, DT_LANCAMENTO, NR_QUANTIDADE, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, VL_UNITARIO, VL_TOTAL, X_CANCELADO, CD_LANCAMENTO_NF FROM DBO.SRE_REL_ORDEM_SERVICO_ITENS WHERE ({StrFiltroDataLancamento})",
                                                                 "SRE_REL_ORDEM_SERVICO_ITENS", "TBL_ORDEM_SERVICO_FORMAS_PAGAMENTO", "CD_ORDEM"))

                End If

                If X_Cancelado = False Then
                    'Serviço
                    If Trim(txt_Produto.Text) = "" Or (Trim(txt_Produto.Text) <> "" And Trim(txt_Servico.Text) <> "") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Serviços Ordem de Serviço."
                        Application.DoEvents()

                        ' Service rows reuse the material columns: CD_SERVICO goes into
                        ' CD_MATERIAL and DS_SERVICO into DS_MATERIAL, with the unit fixed as
                        ' 'UN'. They also add the hour, shift and hour-meter columns and
                        ' DT_SERVICO, and leave out the discount columns the item insert fills.
                        CnBanco.Execute(RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO dbo.TMP_ORDEM_SERVICO(CD_USUARIO,          CD_ORDEM, CD_ITEM,           CD_ORDEM_AGRUPADA, CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_STATUS_SITUACAO, CD_MATERIAL,          CD_CLIENTE, CD_TECNICO, CD_TIPO_SERVICO, CD_EQUIPAMENTO, CD_MARCA, CD_MODELO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL,            DS_UNIDADE, DT_EMISSAO, DT_GARANTIA, DT_ENTREGA, DT_LANCAMENTO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, HR_INICIO, HR_FIM, HR_INICIO_MANHA, HR_FIM_MANHA, HR_INICIO_TARDE, HR_FIM_TARDE, NR_HORIMETRO_INICIAL, NR_HORIMETRO_FINAL, X_CANCELADO, CD_LANCAMENTO_NF, DT_SERVICO) ",
                                                                     $"SELECT {Codigo_Usuario}, CD_ORDEM, ISNULL(CD_ITEM,0), CD_ORDEM_AGRUPADA, CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_STATUS_SITUACAO, ISNULL(CD_SERVICO,0), CD_CLIENTE, CD_TECNICO, CD_TIPO_SERVICO, CD_EQUIPAMENTO, CD_MARCA, CD_MODELO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, ISNULL(DS_SERVICO,''), 'UN',        DT_EMISSAO, DT_GARANTIA, DT_ENTREGA, DT_LANCAMENTO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, HR_INICIO, HR_FIM, HR_INICIO_MANHA, HR_FIM_MANHA, HR_INICIO_TARDE, HR_FIM_TARDE, NR_HORIMETRO_INICIAL, NR_HORIMETRO_FINAL, X_CANCELADO, CD_LANCAMENTO_NF, DT_SERVICO FROM DBO.SRE_REL_ORDEM_SERVICO_SERVICOS WHERE {StrFiltroDataLancamentoServico}",
                                                                     "SRE_REL_ORDEM_SERVICO_SERVICOS", "TBL_ORDEM_SERVICO_FORMAS_PAGAMENTO", "CD_ORDEM"))
                    End If
                End If

            End If

            StrFiltroDataLancamento = String.Empty
            StrFiltroDataLancamentoServico = String.Empty

            ' The loading indicator is closed before the row check, so the early exit below does
            ' not leave it showing.
            Call Loading_Fim(False)

            ' When Busca_RecordCount returns False for this user's rows, the method returns
            ' without calling Relatorio, and the status bar keeps its last message.
            If Busca_RecordCount("TMP_ORDEM_SERVICO", "CD_USUARIO = " & Codigo_Usuario) = False Then
                Exit Sub
            End If

            ' Relatorio runs only after this user's rows for the current filters are in
            ' TMP_ORDEM_SERVICO.
            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."
            X_Cancelado = False

        Catch ex As Exception
            ' Validation exceptions from Codigos_Filtro and database errors both arrive here. They
            ' are passed to Trata_Erros with the current method's name added to the message.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
