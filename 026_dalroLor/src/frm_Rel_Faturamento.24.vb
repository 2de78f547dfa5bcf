' Fills per-user SQL Server work tables with commission rows for a chosen payment period, then
' opens a report on them unless the caller opts out. Comissoes_Recebimento first validates the
' form's dates and code lists, using Lista_Codigos_Valida for the lists. It turns them into WHERE
' fragments, deletes the current user's earlier rows, and runs one INSERT ... SELECT per source
' view for the percentage source picked in cmb_Percentual. It then adds return rows from sales,
' PDV and purchase-entry data. Every statement goes through the shared CnBanco connection and is
' keyed by Codigo_Usuario. Deletes must precede inserts, grouped products precede grouped
' services, and all inserts precede the cheque clean-up and the row-count check.
#Region "Imports"

Imports System.Data.SqlClient
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio

#End Region
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All inputs come from form controls and from shared values: CnBanco, Codigo_Usuario and
    ''' Ds_Filtro_Relatorio. The single parameter only decides whether Relatorio is called at the
    ''' end. With True, the fill, the clean-up and the row check still run, and the work tables are
    ''' left filled for the caller. An exception inside the body goes to Trata_Erros and the method
    ''' then returns normally, so a caller never receives an exception; it only finds incomplete or
    ''' empty tables.
    ''' </summary>
    Private Sub Comissoes_Recebimento(Optional ByVal X_Faturamento_Recebimento As Boolean = False)
        ' Declared before the Try and set to Nothing so the Finally block can pass it to
        ' Fechar_Recordset even when an exception happens before the recordset is created.
        Dim tRecord As ADODB.Recordset = Nothing
        ' Second recordset, used only by the purchase-return pass near the end. It gets the same
        ' early Nothing so the Finally block can always receive it.
        Dim tRecord_Devolucao As ADODB.Recordset = Nothing
        ' An Exit Sub inside this Try, at the validation check or at the row-count check, still
        ' runs the Finally block. Both recordset variables therefore reach Fechar_Recordset on
        ' every way out of the method.
        Try

            ' Each long step first writes a message to the main form's status strip. The DoEvents
            ' call after it lets the window repaint, because the SQL below runs synchronously and
            ' would otherwise keep the new text from showing.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' None of these checks returns early. Each one registers its problem and carries on,
            ' so a single pass can mark several fields at once. The decision to stop is made later
            ' by Verifica_ErrorProvider.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The end date gets the same treatment as the start date. Both must parse for the
            ' range comparison below to run at all.
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The order comparison runs only when both texts parse, because CDate on unparsable
            ' text would throw. VB's And evaluates both sides, which is harmless here since IsDate
            ' never throws.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    ' The message goes on the start-date box, so when the start falls after the
                    ' end, the start field is the one marked and the one that receives focus.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Each code-list box accepts empty text or numbers separated by ';'. The text is later
            ' pasted into SQL by replacing ';' with " OR column = ", so "3;7" becomes "(CD_EMPRESA
            ' = 3 OR CD_EMPRESA = 7)". This check is what keeps that pasted text a plain list of
            ' integers.
            If Not Lista_Codigos_Valida(ed_Empresa.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Branch codes narrow the commission inserts and every return pass, so a bad list here
            ' would break many statements at once.
            If Not Lista_Codigos_Valida(ed_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Entity codes filter on CD_CLIENTE, both in the commission inserts and in the return
            ' passes.
            If Not Lista_Codigos_Valida(txt_Entidade.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Seller codes filter on CD_VENDEDOR. In "Agrupamento" mode the same clause is
            ' redirected to CD_VENDEDOR_AGRUPADO, and the purchase-return pass matches them
            ' against CD_VENDEDOR_FATURAMENTO.
            If Not Lista_Codigos_Valida(txt_Vendedor.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Indicating-seller codes narrow the commission inserts through CD_VENDEDOR_INDICADOR.
            ' None of the return passes reads this box.
            If Not Lista_Codigos_Valida(txt_Vendedor_Indicador_Venda.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Group codes do not narrow the commission inserts. They are applied only in the
            ' return passes, on CD_GRUPO.
            If Not Lista_Codigos_Valida(txt_Grupo.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Region codes narrow only the first return pass, the rows tagged 'DVO', through
            ' CD_REGIAO.
            If Not Lista_Codigos_Valida(txt_Regiao.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Brand codes narrow the purchase-return pass, on CD_MARCA. The commission inserts do
            ' not read them.
            If Not Lista_Codigos_Valida(txt_Marca.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Product codes narrow the purchase-return pass on CD_MATERIAL. The commission inserts
            ' ignore them, even though those rows carry a material code.
            If Not Lista_Codigos_Valida(txt_Produto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Subgroup codes apply to the purchase-return pass, on CD_SUBGRUPO.
            If Not Lista_Codigos_Valida(txt_SubGrupo.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Vehicle codes follow the same numeric rule, so a malformed entry blocks the whole
            ' run even though the commission inserts never filter on a vehicle.
            If Not Lista_Codigos_Valida(txt_Veiculo.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not Lista_Codigos_Valida(txt_Tipo.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Packaging-type codes narrow the purchase-return pass, on CD_TIPO_EMBALAGEM.
            If Not Lista_Codigos_Valida(txt_Tipo_Embalagem.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Entity-group codes narrow the purchase-return pass, on CD_GRUPO_ENTIDADE.
            If Not Lista_Codigos_Valida(txt_Grupo_Entidade.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Entidade, "Informe códigos numéricos separados por ';'.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider receives this form and the shared provider after all the
            ' checks above. A True result stops the run before Loading_Inicia and before any
            ' DELETE, so the work tables keep whatever the previous run left in them.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' MsgBox is modal, so Seta_Foco_Erro is called only after the user dismisses the
                ' warning. It receives the same provider and this form, and the method leaves
                ' straight after.
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Started with False here and closed by Loading_Fim(False) once every insert has run,
            ' before the row-count check decides whether the report opens.
            Call Loading_Inicia(False)

            ' Holds the two SELECT texts that feed the return loops. It is cleared right after
            ' each Abrir_RecordSet call, once the recordset is open.
            Dim StrSQL As String
            ' WHERE fragment for the receipt, service, cheque, cash-NF and grouped-title views,
            ' which are driven by payment and cheque dates. In "Agrupamento" mode it is rewritten
            ' to use the grouped seller column.
            Dim txt_Filtro_Data As String
            ' WHERE fragment for the two PDV views. It differs from txt_Filtro_Data only under
            ' date rule 2. From the return section onward it is rebuilt from scratch for other
            ' tables.
            Dim txt_Filtro As String
            ' Copies the chosen date-rule index, 0 to 3, into NR_FILTRO_DATA_RECEBIMENTO_CHEQUE on
            ' every inserted commission row, so each row records which rule selected it.
            Dim x_Recebimento As Integer

            txt_Filtro_Data = ""
            txt_Filtro = ""
            x_Recebimento = 0

            ' Both fragments start with a condition every row of these views must meet. Every
            ' later clause can then be appended as " AND ..." without knowing whether it is the
            ' first.
            txt_Filtro_Data = "(CD_LANCAMENTO > 0)"
            txt_Filtro = "(CD_LANCAMENTO > 0)"

            ' The four cases follow the combo's item order. With no item selected (index -1), no
            ' case runs: both fragments keep only "(CD_LANCAMENTO > 0)", no date limit is applied,
            ' and x_Recebimento stays 0.
            Select Case cmb_Validar_Data_Rec_Cheque.SelectedIndex
                ' Rule 0 accepts a row when its payment date or its cheque-clearing date lies in
                ' the range. A row with a NULL clearing date makes that half of the OR unknown, so
                ' such a row stands or falls on its payment date alone.
                Case 0
                    ' Dates are formatted year-month-day with hyphens before being quoted, so the
                    ' literal does not depend on the client's regional day/month order.
                    ' CONVERT(DATE, ...) on the columns drops the time of day, so a payment made
                    ' late on the end day still passes the inclusive upper bound.
                    txt_Filtro_Data = txt_Filtro_Data & " AND ((CONVERT(DATE, DT_PAGAMENTO, 102) BETWEEN " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" &
                                         " AND " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)) OR " &
                                    "CONVERT(DATE, DT_BAIXA_CHEQUE, 102) BETWEEN " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" &
                                         " AND " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    ' Same meaning as the fragment above, written with one pair of parentheses
                    ' fewer. BETWEEN binds before OR, so the two ranges still form one alternative
                    ' inside the parentheses.
                    txt_Filtro = txt_Filtro & " AND (" &
                                    "CONVERT(DATE, DT_PAGAMENTO, 102) BETWEEN " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" &
                                         " AND " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102) OR " &
                                    "CONVERT(DATE, DT_BAIXA_CHEQUE, 102) BETWEEN " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" &
                                         " AND " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    x_Recebimento = 0
                ' Rule 1 counts the payment date only. A row paid before the start but whose
                ' cheque cleared inside the range is excluded here, while rules 0 and 3 include
                ' it.
                Case 1
                    txt_Filtro_Data = txt_Filtro_Data & " AND " &
                                     "(CONVERT(DATE, DT_PAGAMENTO, 102) >= " &
                                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102))" &
                                     " AND (CONVERT(DATE, DT_PAGAMENTO, 102) <= " &
                                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)) "

                    ' Identical to the fragment above, so the PDV views and the other views select
                    ' by exactly the same payment-date window under this rule.
                    txt_Filtro = txt_Filtro & " AND " &
                                    "(CONVERT(DATE, DT_PAGAMENTO, 102) >= " &
                                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102))" &
                                     " AND (CONVERT(DATE, DT_PAGAMENTO, 102) <= " &
                                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)) "
                    x_Recebimento = 1
                ' Rule 2 requires a non-NULL cheque-clearing date inside the range. For the
                ' non-PDV views the payment date may lie anywhere, even before the start.
                Case 2
                    txt_Filtro_Data = txt_Filtro_Data & " AND (CONVERT(DATE, DT_BAIXA_CHEQUE, 102) IS NOT NULL) AND " &
                                     "(CONVERT(DATE, DT_BAIXA_CHEQUE, 102) >= " &
                                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102))" &
                                     " AND (CONVERT(DATE, DT_BAIXA_CHEQUE, 102) <= " &
                                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    ' For the PDV views rule 2 is stricter: the payment date and the clearing date
                    ' must both fall inside the range. A PDV sale paid before the start and
                    ' cleared inside it is left out here, while the same case from a receipt view
                    ' is kept.
                    txt_Filtro = txt_Filtro & " AND (CONVERT(DATE, DT_BAIXA_CHEQUE, 102) IS NOT NULL) AND " &
                                    "(CONVERT(DATE, DT_PAGAMENTO, 102) >= " &
                                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102))" &
                                     " AND (CONVERT(DATE, DT_PAGAMENTO, 102) <= " &
                                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))" &
                                     " AND (CONVERT(DATE, DT_BAIXA_CHEQUE, 102) >= " &
                                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" &
                                     " AND (CONVERT(DATE, DT_BAIXA_CHEQUE, 102) <= " &
                                     "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)))"

                    x_Recebimento = 2
                ' Rule 3 builds exactly the same date conditions as rule 0; SQL keywords ignore
                ' case, so "And" equals "AND". What sets it apart is the DELETE of rows with an
                ' uncleared cheque, which runs after all inserts.
                Case 3
                    txt_Filtro_Data = txt_Filtro_Data & " And ((CONVERT(DATE, DT_PAGAMENTO, 102) BETWEEN " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" &
                                         " AND " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)) OR " &
                                    "CONVERT(DATE, DT_BAIXA_CHEQUE, 102) BETWEEN " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" &
                                         " AND " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                    txt_Filtro = txt_Filtro & " AND (" &
                                    "CONVERT(DATE, DT_PAGAMENTO, 102) BETWEEN " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" &
                                         " AND " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102) OR " &
                                    "CONVERT(DATE, DT_BAIXA_CHEQUE, 102) BETWEEN " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" &
                                         " AND " &
                                         "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    x_Recebimento = 3
            End Select

            ' Ds_Filtro_Relatorio is not a local. Each run overwrites it with the period text, and
            ' each code filter set below then appends a segment. The dates appear exactly as
            ' typed, not reformatted.
            Ds_Filtro_Relatorio = "Data de Pagamento: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text

            Dim _Filtro As String = String.Empty

            _Filtro &= " DT_EMISSAO >= " &
                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND DT_EMISSAO <= " &
                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102) "


            ' This box and the four after it are the only ones that narrow the commission inserts.
            ' Each appends the same OR list to both fragments, so the two fragments never differ
            ' in anything except their date clauses.
            If Trim(ed_Empresa.Text) <> "" Then
                ' For example, ed_Empresa "1;4" turns into " AND (CD_EMPRESA = 1 OR CD_EMPRESA =
                ' 4)". The outer parentheses keep the OR from escaping into the surrounding chain
                ' of ANDs.
                txt_Filtro_Data = txt_Filtro_Data & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                txt_Filtro = txt_Filtro & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                ' The inserted piece closes a single-quoted literal, concatenates Chr(13) and
                ' opens a new literal. Wherever the value is embedded between single quotes, each
                ' filter therefore starts a new line. The code list and the label text are copied
                ' as they are.
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & '" & "Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text

                _Filtro &= String.Format(" AND CD_EMPRESA IN ({0})", Replace(ed_Empresa.Text, ";", ","))
            End If

            ' Branch filter, built the same way as the company filter: "2;3" yields "(CD_FILIAL =
            ' 2 OR CD_FILIAL = 3)".
            If Trim(ed_Filial.Text) <> "" Then
                txt_Filtro_Data = txt_Filtro_Data & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                txt_Filtro = txt_Filtro & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & '" & "Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text

                _Filtro &= String.Format(" AND CD_FILIAL IN ({0})", Replace(ed_Filial.Text, ";", ","))
            End If

            ' Entity filter on CD_CLIENTE, which every commission view exposes under that name.
            If Trim(txt_Entidade.Text) <> "" Then
                txt_Filtro_Data = txt_Filtro_Data & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
                txt_Filtro = txt_Filtro & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
                ' Unlike the other labels here, the entity label has each apostrophe doubled. A
                ' name that contains one therefore does not end the surrounding quoted literal
                ' early.
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & '" & "Entidade: " & txt_Entidade.Text & " - " & Replace(lbl_Entidade.Text, "'", "''")

                _Filtro &= String.Format(" AND CD_CLIENTE IN ({0})", Replace(txt_Entidade.Text, ";", ","))
            End If

            ' Seller filter on CD_VENDEDOR. The Agrupamento block later renames this column
            ' throughout txt_Filtro_Data.
            If Trim(txt_Vendedor.Text) <> "" Then
                txt_Filtro_Data = txt_Filtro_Data & " AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
                txt_Filtro = txt_Filtro & " AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & '" & "Vendedor: " & txt_Vendedor.Text & " - " & lbl_Vendedor.Text

                _Filtro &= String.Format(" AND CD_VENDEDOR IN ({0})", Replace(txt_Vendedor.Text, ";", ","))
            End If

            ' Written with "And" and "Or" in mixed case. SQL Server keywords are case-insensitive,
            ' so the fragment behaves like the others.
            If Trim(txt_Vendedor_Indicador_Venda.Text) <> "" Then
                txt_Filtro_Data = txt_Filtro_Data & " And (CD_VENDEDOR_INDICADOR = " & Replace(txt_Vendedor_Indicador_Venda.Text, ";", " Or CD_VENDEDOR_INDICADOR = ") & ")"
                txt_Filtro = txt_Filtro & " And (CD_VENDEDOR_INDICADOR = " & Replace(txt_Vendedor_Indicador_Venda.Text, ";", " Or CD_VENDEDOR_INDICADOR = ") & ")"
                ' The column name CD_VENDEDOR_INDICADOR contains the text CD_VENDEDOR. The
                ' Agrupamento rewrite further down therefore has to restore this clause after
                ' renaming the seller column.
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & '" & "Vendedor Indicador: " & txt_Vendedor_Indicador_Venda.Text & " - " & lbl_Vendedor_Indicador_Venda.Text

            End If

            ' Every run starts from empty work tables for this user. Running the report twice
            ' therefore does not double the figures.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' The deletes are limited to CD_USUARIO = Codigo_Usuario, so rows that other users put
            ' in the same tables are untouched. This table receives the inserts of every mode
            ' except "Agrupamento".
            CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO          " &
                            "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' Target table of the "Agrupamento" mode. It is cleared in every mode, so switching
            ' modes leaves no old grouped rows behind for this user.
            CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO_AGRUPADA " &
                            "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' Target of all return rows, tagged 'DVO', 'DVF', 'DVC' or 'DON' in DS_ORIGEM.
            CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES " &
                            "WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' "Cadastro do Produto" mode: six INSERT ... SELECT statements take their percentage
            ' from PR_COMISSAO_MATERIAL. The comparison is on exact text, so an item spelled any
            ' other way matches none of these blocks. The commission table then stays empty and
            ' the row check stops before the report.
            If cmb_Percentual.Text = "Cadastro do Produto" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões."
                Application.DoEvents()

                ' The column list and the SELECT list match by position, so a column added to one
                ' must go in at the same place in the other. NR_DOCUMENTO is selected twice to
                ' fill both NR_DOCUMENTO and NR_CUPOM_FISCAL. The commission is VL_Produtos *
                ' (PR_COMISSAO_MATERIAL / 100): 1000.00 at 5.00 gives 50.00. VL_COMISSAO_PARCELA
                ' is copied from the view as is.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_DESCONTO_PEDIDO, " &
                         "         VL_DESCONTO_ITEM_PEDIDO, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         CD_MOEDA, " &
                         "         NR_CHEQUE, " &
                         "         X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_JURO, " &
                         "         VL_COMISSAO_PARCELA, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "CD_CIDADE, " &
                                  "DS_CIDADE, " &
                                  "CD_SUBGRUPO, " &
                                  "DS_SUBGRUPO, " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_Produtos, " &
                                  "PR_DESCONTO_PEDIDO, " &
                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                  "PR_COMISSAO_MATERIAL, " &
                                  "VL_DESCONTO_BAIXA, " &
                                  "CD_MOEDA, " &
                                  "NR_CHEQUE, " &
                                  "X_CHEQUE_BAIXADO, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "VL_JURO, " &
                                  "VL_COMISSAO_PARCELA, " &
                                  "VL_Produtos * (PR_COMISSAO_MATERIAL / 100), " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS WHERE (" & txt_Filtro_Data & ")")

                ' Each status message names the view the next statement reads, so a stalled run
                ' shows which source it is working on.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões - Serviços."
                Application.DoEvents()

                ' Service rows put CD_SERVICO and DS_SERVICO into the material columns and use
                ' VL_TOTAL_BAIXA both as VL_TOTAL_PRODUTOS and as the base: (VL_TOTAL_BAIXA *
                ' PR_COMISSAO_MATERIAL) / 100, so 250.00 at 3 gives 7.50. This statement does not
                ' fill VL_COMISSAO_PARCELA.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                                     "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                     "         CD_EMPRESA, " &
                                     "         CD_FILIAL, " &
                                     "         CD_CIDADE, " &
                                     "         DS_CIDADE, " &
                                     "         CD_SUBGRUPO, " &
                                     "         DS_SUBGRUPO, " &
                                     "         CD_MATERIAL, " &
                                     "         CD_CLIENTE, " &
                                     "         CD_CME, " &
                                     "         CD_VENDEDOR, " &
                                     "         CD_VENDEDOR_INDICADOR, " &
                                     "         DS_MATERIAL, " &
                                     "         DS_UNIDADE, " &
                                     "         DT_PAGAMENTO, " &
                                     "         DT_EMISSAO, " &
                                     "         NR_DOCUMENTO, " &
                                     "         NR_CUPOM_FISCAL, " &
                                     "         VL_TOTAL_PRODUTOS, " &
                                     "         PR_DESCONTO_PEDIDO, " &
                                     "         VL_DESCONTO_ITEM_PEDIDO, " &
                                     "         PR_COMISSAO, " &
                                     "         VL_DESCONTO, " &
                                     "         CD_MOEDA, " &
                                     "         NR_CHEQUE, " &
                                     "         X_CHEQUE_BAIXADO, " &
                                     "         DT_BAIXA_CHEQUE, " &
                                     "         VL_FRETE_FOB, " &
                                     "         VL_JURO, " &
                                     "         VL_COMISSAO, " &
                                     "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                              "SELECT	" &
                                              "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                              "CD_EMPRESA, " &
                                              "CD_FILIAL, " &
                                              "CD_CIDADE, " &
                                              "DS_CIDADE, " &
                                              "CD_SUBGRUPO, " &
                                              "DS_SUBGRUPO, " &
                                              "CD_SERVICO, " &
                                              " CD_CLIENTE, " &
                                              "CD_CME, " &
                                              "CD_VENDEDOR, " &
                                              "CD_VENDEDOR_INDICADOR, " &
                                              "DS_SERVICO, " &
                                              " DS_UNIDADE, " &
                                              "DT_PAGAMENTO, " &
                                              "DT_EMISSAO, " &
                                              "NR_DOCUMENTO, " &
                                              "NR_DOCUMENTO, " &
                                              "   VL_TOTAL_BAIXA, " &
                                              "PR_DESCONTO_PEDIDO, " &
                                              "VL_DESCONTO_ITEM_PEDIDO, " &
                                              "PR_COMISSAO_MATERIAL, " &
                                              "VL_DESCONTO_BAIXA, " &
                                              "CD_MOEDA, " &
                                              "NR_CHEQUE, " &
                                              "X_CHEQUE_BAIXADO, " &
                                              "DT_BAIXA_CHEQUE, " &
                                              "VL_FRETE_FOB, " &
                                              "VL_JURO, " &
                                              "(VL_TOTAL_BAIXA * PR_COMISSAO_MATERIAL) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_SERVICOS WHERE (" & txt_Filtro_Data & ")")

                ' The cheque rows come from a separate view and carry a flat structure, with no
                ' settlement or installment detail.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Cheques."
                Application.DoEvents()

                ' Cheque rows have no settlement detail: the settlement item, installment, city
                ' code and subgroup code are 0, the description columns get empty text and the
                ' discount is 0. NR_CHEQUE takes NR_DOCUMENTO and X_CHEQUE_BAIXADO is fixed at 1,
                ' so the rule-3 clean-up never removes these rows. The base is VL_CHEQUE.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                  "            0, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "0, " &
                                  "'', " &
                                  "0, " &
                                  "'', " &
                                  " CD_MATERIAL, " &
                                  " CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  " DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_CHEQUE, " &
                                  "PR_COMISSAO_MATERIAL, " &
                                  "0, " &
                                  "NR_DOCUMENTO, " &
                                  "1, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "(VL_CHEQUE * PR_COMISSAO_MATERIAL) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_CHEQUES_RECEBIDOS WHERE (" & txt_Filtro_Data & ")")

                ' Cash-NF rows come from a daily-entry view and build their base from item-level
                ' columns.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Caixa NF."
                Application.DoEvents()

                ' The cash-NF base is quantity times unit price, minus the item discount, plus the
                ' two tax columns, with each NULL read as 0. For example, 10.00 × 3 − 2.00 + 0.50
                ' + 1.50 = 30.00, and at 4 percent the commission is 1.20. The same expression
                ' fills VL_TOTAL_PRODUTOS, and the percentage is wrapped in ISNULL, so a missing
                ' percentage yields 0 rather than NULL.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                  "            0, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "0, " &
                                  "'', " &
                                  "0, " &
                                  "'', " &
                                  " CD_MATERIAL, " &
                                  " CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  " DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   ((ISNULL(VL_UNITARIO, 0) * ISNULL(NR_QUANTIDADE, 0)) - ISNULL(VL_DESCONTO_ITEM, 0) + ISNULL(VL_FCP_ST, 0) + ISNULL(VL_ICMS_SUBST, 0)), " &
                                  "PR_COMISSAO_MATERIAL, " &
                                  "0, " &
                                  "NR_DOCUMENTO, " &
                                  "1, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "(((ISNULL(VL_UNITARIO, 0) * ISNULL(NR_QUANTIDADE, 0)) - ISNULL(VL_DESCONTO_ITEM, 0) + ISNULL(VL_FCP_ST, 0) + ISNULL(VL_ICMS_SUBST, 0)) * ISNULL(PR_COMISSAO_MATERIAL, 0)) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_LANCAMENTOS_DIARIOS WHERE (" & txt_Filtro_Data & ")")

                ' The PDV statements that follow read txt_Filtro instead of txt_Filtro_Data.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões PDV."
                Application.DoEvents()

                ' The two fragments differ only under date rule 2, where PDV rows need both dates
                ' inside the range. No VL_FRETE_FOB column is copied for PDV rows. The commission
                ' is (VL_TOTAL_BAIXA * PR_COMISSAO_MATERIAL) / 100 with no ISNULL, so a NULL
                ' percentage leaves VL_COMISSAO NULL.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_DESCONTO_PEDIDO, " &
                         "         VL_DESCONTO_ITEM_PEDIDO, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         CD_MOEDA, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_JURO, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "CD_CIDADE, " &
                                  "DS_CIDADE, " &
                                  "CD_SUBGRUPO, " &
                                  "DS_SUBGRUPO, " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_TOTAL_BAIXA, " &
                                  "PR_DESCONTO_PEDIDO, " &
                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                  "PR_COMISSAO_MATERIAL, " &
                                  "VL_DESCONTO_BAIXA, " &
                                  "CD_MOEDA, " &
                                  "NR_CHEQUE, " &
                                  "X_CHEQUE_BAIXADO, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_JURO, " &
                                  "(VL_TOTAL_BAIXA * PR_COMISSAO_MATERIAL) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_PDV WHERE (" & txt_Filtro & ")")

                ' Last statement of this mode. No grouped-title view is read in the product mode.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Caixa Venda PDV."
                Application.DoEvents()

                ' PDV cash-sale rows follow the cheque pattern: zero settlement numbers, NR_CHEQUE
                ' taken from NR_DOCUMENTO and X_CHEQUE_BAIXADO = 1. The base is VL_ENTRADA, so
                ' 80.00 at 2.5 gives 2.00. Neither freight nor interest is copied.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                  "            0, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "0, " &
                                  "'', " &
                                  "0, " &
                                  "'', " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_ENTRADA, " &
                                  "       PR_COMISSAO_MATERIAL, " &
                                  "0, " &
                                  "NR_DOCUMENTO, " &
                                  "1, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "(VL_ENTRADA * PR_COMISSAO_MATERIAL) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_LANCAMENTOS_DIARIOS_PDV WHERE (" & txt_Filtro & ")")

            End If

            ' "Nota Fiscal" mode: the same six sources as the product mode, with PR_COMISSAO in
            ' place of PR_COMISSAO_MATERIAL both in the stored percentage and in the computed
            ' commission.
            If cmb_Percentual.Text = "Nota Fiscal" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões."
                Application.DoEvents()

                ' For example, VL_Produtos 1200.00 with PR_COMISSAO 2.5 gives 1200.00 × 0.025 =
                ' 30.00. As in every statement, the view's own VL_COMISSAO_PARCELA is kept next to
                ' the recomputed VL_COMISSAO.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_DESCONTO_PEDIDO, " &
                         "         VL_DESCONTO_ITEM_PEDIDO, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         CD_MOEDA, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_JURO, " &
                         "         VL_COMISSAO_PARCELA, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "CD_CIDADE, " &
                                  "DS_CIDADE, " &
                                  "CD_SUBGRUPO, " &
                                  "DS_SUBGRUPO, " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_Produtos, " &
                                  "PR_DESCONTO_PEDIDO, " &
                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                  "PR_COMISSAO, " &
                                  "VL_DESCONTO_BAIXA, " &
                                  "CD_MOEDA, " &
                                  "NR_CHEQUE, " &
                                  "X_CHEQUE_BAIXADO, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "VL_JURO, " &
                                  "VL_COMISSAO_PARCELA, " &
                                  "VL_Produtos * (PR_COMISSAO / 100), " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões - Serviços."
                Application.DoEvents()

                ' Service rows for this mode: the base is VL_TOTAL_BAIXA, and a settlement of
                ' 400.00 at 1.5 adds 6.00.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                                    "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                    "         CD_EMPRESA, " &
                                    "         CD_FILIAL, " &
                                    "         CD_CIDADE, " &
                                    "         DS_CIDADE, " &
                                    "         CD_SUBGRUPO, " &
                                    "         DS_SUBGRUPO, " &
                                    "         CD_MATERIAL, " &
                                    "         CD_CLIENTE, " &
                                    "         CD_CME, " &
                                    "         CD_VENDEDOR, " &
                                    "         CD_VENDEDOR_INDICADOR, " &
                                    "         DS_MATERIAL, " &
                                    "         DS_UNIDADE, " &
                                    "         DT_PAGAMENTO, " &
                                    "         DT_EMISSAO, " &
                                    "         NR_DOCUMENTO, " &
                                    "         NR_CUPOM_FISCAL, " &
                                    "         VL_TOTAL_PRODUTOS, " &
                                    "         PR_DESCONTO_PEDIDO, " &
                                    "         VL_DESCONTO_ITEM_PEDIDO, " &
                                    "         PR_COMISSAO, " &
                                    "         VL_DESCONTO, " &
                                    "         CD_MOEDA, " &
                                    "         NR_CHEQUE, " &
                                    "            X_CHEQUE_BAIXADO, " &
                                    "         DT_BAIXA_CHEQUE, " &
                                    "         VL_FRETE_FOB, " &
                                    "         VL_JURO, " &
                                    "         VL_COMISSAO, " &
                                    "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                             "SELECT	" &
                                             "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                             "CD_EMPRESA, " &
                                             "CD_FILIAL, " &
                                             "CD_CIDADE, " &
                                             "DS_CIDADE, " &
                                             "CD_SUBGRUPO, " &
                                             "DS_SUBGRUPO, " &
                                             "CD_SERVICO, " &
                                             " CD_CLIENTE, " &
                                             "CD_CME, " &
                                             "CD_VENDEDOR, " &
                                             "CD_VENDEDOR_INDICADOR, " &
                                             "DS_SERVICO, " &
                                             " DS_UNIDADE, " &
                                             "DT_PAGAMENTO, " &
                                             "DT_EMISSAO, " &
                                             "NR_DOCUMENTO, " &
                                             "NR_DOCUMENTO, " &
                                             "   VL_TOTAL_BAIXA, " &
                                             "PR_DESCONTO_PEDIDO, " &
                                             "VL_DESCONTO_ITEM_PEDIDO, " &
                                             "PR_COMISSAO, " &
                                             "VL_DESCONTO_BAIXA, " &
                                             "CD_MOEDA, " &
                                             "NR_CHEQUE, " &
                                             "X_CHEQUE_BAIXADO, " &
                                             "         DT_BAIXA_CHEQUE, " &
                                             "VL_FRETE_FOB, " &
                                             "VL_JURO, " &
                                             "(VL_TOTAL_BAIXA * PR_COMISSAO) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_SERVICOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Cheques."
                Application.DoEvents()

                ' Cheque rows for this mode: a 500.00 cheque at 2 adds 10.00. The flag and
                ' zero-valued columns are set as in the product-mode cheque statement.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                                    "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                    "         CD_EMPRESA, " &
                                    "         CD_FILIAL, " &
                                    "         CD_CIDADE, " &
                                    "         DS_CIDADE, " &
                                    "         CD_SUBGRUPO, " &
                                    "         DS_SUBGRUPO, " &
                                    "         CD_MATERIAL, " &
                                    "         CD_CLIENTE, " &
                                    "         CD_CME, " &
                                    "         CD_VENDEDOR, " &
                                    "         CD_VENDEDOR_INDICADOR, " &
                                    "         DS_MATERIAL, " &
                                    "         DS_UNIDADE, " &
                                    "         DT_PAGAMENTO, " &
                                    "         DT_EMISSAO, " &
                                    "         NR_DOCUMENTO, " &
                                    "         NR_CUPOM_FISCAL, " &
                                    "         VL_TOTAL_PRODUTOS, " &
                                    "         PR_COMISSAO, " &
                                    "         VL_DESCONTO, " &
                                    "         NR_CHEQUE, " &
                                    "            X_CHEQUE_BAIXADO, " &
                                    "         DT_BAIXA_CHEQUE, " &
                                    "         VL_FRETE_FOB, " &
                                    "         VL_COMISSAO, " &
                                    "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                             "SELECT	" &
                                             "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                             "            0, " &
                                             "CD_EMPRESA, " &
                                             "CD_FILIAL, " &
                                             "0, " &
                                             "'', " &
                                             "0, " &
                                             "'', " &
                                             " CD_MATERIAL, " &
                                             " CD_CLIENTE, " &
                                             "CD_CME, " &
                                             "CD_VENDEDOR, " &
                                             "CD_VENDEDOR_INDICADOR, " &
                                             "DS_MATERIAL, " &
                                             " DS_UNIDADE, " &
                                             "DT_PAGAMENTO, " &
                                             "DT_EMISSAO, " &
                                             "NR_DOCUMENTO, " &
                                             "NR_DOCUMENTO, " &
                                             "   VL_CHEQUE, " &
                                             "PR_COMISSAO, " &
                                             "0, " &
                                             "NR_DOCUMENTO, " &
                                             "1, " &
                                             "DT_BAIXA_CHEQUE, " &
                                             "VL_FRETE_FOB, " &
                                             "(VL_CHEQUE * PR_COMISSAO) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_CHEQUES_RECEBIDOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Caixa NF."
                Application.DoEvents()

                ' Cash-NF rows: the computed item value is multiplied by ISNULL(PR_COMISSAO, 0),
                ' so an item with no percentage contributes a commission of 0 rather than NULL.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                  "            0, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "0, " &
                                  "'', " &
                                  "0, " &
                                  "'', " &
                                  " CD_MATERIAL, " &
                                  " CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  " DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   ((ISNULL(VL_UNITARIO, 0) * ISNULL(NR_QUANTIDADE, 0)) - ISNULL(VL_DESCONTO_ITEM, 0) + ISNULL(VL_FCP_ST, 0) + ISNULL(VL_ICMS_SUBST, 0)), " &
                                  "PR_COMISSAO, " &
                                  "0, " &
                                  "NR_DOCUMENTO, " &
                                  "1, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "(((ISNULL(VL_UNITARIO, 0) * ISNULL(NR_QUANTIDADE, 0)) - ISNULL(VL_DESCONTO_ITEM, 0) + ISNULL(VL_FCP_ST, 0) + ISNULL(VL_ICMS_SUBST, 0)) * ISNULL(PR_COMISSAO, 0)) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_LANCAMENTOS_DIARIOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões PDV."
                Application.DoEvents()

                ' PDV rows filtered through txt_Filtro. The commission is (VL_TOTAL_BAIXA *
                ' PR_COMISSAO) / 100, and the clearing date is copied unchanged.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_DESCONTO_PEDIDO, " &
                         "         VL_DESCONTO_ITEM_PEDIDO, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         CD_MOEDA, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_JURO, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "CD_CIDADE, " &
                                  "DS_CIDADE, " &
                                  "CD_SUBGRUPO, " &
                                  "DS_SUBGRUPO, " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_TOTAL_BAIXA, " &
                                  "PR_DESCONTO_PEDIDO, " &
                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                  "PR_COMISSAO, " &
                                  "VL_DESCONTO_BAIXA, " &
                                  "CD_MOEDA, " &
                                  "NR_CHEQUE, " &
                                  "X_CHEQUE_BAIXADO, " &
                                  "         DT_BAIXA_CHEQUE, " &
                                  "VL_JURO, " &
                                  "(VL_TOTAL_BAIXA * PR_COMISSAO) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_PDV WHERE (" & txt_Filtro & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Caixa Venda PDV."
                Application.DoEvents()

                ' PDV cash-sale rows: VL_ENTRADA times PR_COMISSAO over 100, with neither freight
                ' nor interest copied.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                  "            0, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "0, " &
                                  "'', " &
                                  "0, " &
                                  "'', " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_ENTRADA, " &
                                  "       PR_COMISSAO, " &
                                  "0, " &
                                  "NR_DOCUMENTO, " &
                                  "1, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "(VL_ENTRADA * PR_COMISSAO) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_LANCAMENTOS_DIARIOS_PDV WHERE (" & txt_Filtro & ")")

            End If

            ' "Cadastro do Vendedor" mode: percentages come from PR_COMISSAO_VENDEDOR, and a
            ' seventh statement adds rows from the grouped-title view.
            If cmb_Percentual.Text = "Cadastro do Vendedor" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões."
                Application.DoEvents()

                ' For example, VL_Produtos 400.00 with PR_COMISSAO_VENDEDOR 5 gives 20.00. A NULL
                ' percentage makes the product NULL, since this expression has no ISNULL. Only
                ' VL_COMISSAO is recomputed; VL_COMISSAO_PARCELA keeps the view's value.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_DESCONTO_PEDIDO, " &
                         "            VL_DESCONTO_ITEM_PEDIDO, " &
                         "         PR_COMISSAO, " &
                         "            VL_DESCONTO, " &
                         "         CD_MOEDA, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_JURO, " &
                         "         VL_COMISSAO_PARCELA, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "CD_CIDADE, " &
                                  "DS_CIDADE, " &
                                  "CD_SUBGRUPO, " &
                                  "DS_SUBGRUPO, " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_Produtos, " &
                                  "PR_DESCONTO_PEDIDO, " &
                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                  "PR_COMISSAO_VENDEDOR, " &
                                  "VL_DESCONTO_BAIXA, " &
                                  "CD_MOEDA, " &
                                  "NR_CHEQUE, " &
                                  "X_CHEQUE_BAIXADO, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "VL_JURO, " &
                                  "VL_COMISSAO_PARCELA, " &
                                  "VL_Produtos * (PR_COMISSAO_VENDEDOR / 100), " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões - Serviços."
                Application.DoEvents()

                ' Service rows for the seller mode: (VL_TOTAL_BAIXA * PR_COMISSAO_VENDEDOR) / 100,
                ' with the service code stored in CD_MATERIAL.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_DESCONTO_PEDIDO, " &
                         "            VL_DESCONTO_ITEM_PEDIDO, " &
                         "         PR_COMISSAO, " &
                         "            VL_DESCONTO, " &
                         "         CD_MOEDA, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_JURO, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "CD_CIDADE, " &
                                  "DS_CIDADE, " &
                                  "CD_SUBGRUPO, " &
                                  "DS_SUBGRUPO, " &
                                  "CD_SERVICO, " &
                                  " CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_SERVICO, " &
                                  " DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_TOTAL_BAIXA, " &
                                  "PR_DESCONTO_PEDIDO, " &
                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                  "PR_COMISSAO_VENDEDOR, " &
                                  "VL_DESCONTO_BAIXA, " &
                                  "CD_MOEDA, " &
                                  "NR_CHEQUE, " &
                                  "X_CHEQUE_BAIXADO, " &
                                  "         DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "VL_JURO, " &
                                  "(VL_TOTAL_BAIXA * PR_COMISSAO_VENDEDOR) / 100, " & x_Recebimento & "  FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_SERVICOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Cheques."
                Application.DoEvents()

                ' Cheque rows for the seller mode, using VL_CHEQUE as the base and the same fixed
                ' flag values as the other modes.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                               "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                               "         CD_EMPRESA, " &
                               "         CD_FILIAL, " &
                               "         CD_CIDADE, " &
                               "         DS_CIDADE, " &
                               "         CD_SUBGRUPO, " &
                               "         DS_SUBGRUPO, " &
                               "         CD_MATERIAL, " &
                               "         CD_CLIENTE, " &
                               "         CD_CME, " &
                               "         CD_VENDEDOR, " &
                               "         CD_VENDEDOR_INDICADOR, " &
                               "         DS_MATERIAL, " &
                               "         DS_UNIDADE, " &
                               "         DT_PAGAMENTO, " &
                               "         DT_EMISSAO, " &
                               "         NR_DOCUMENTO, " &
                               "         NR_CUPOM_FISCAL, " &
                               "         VL_TOTAL_PRODUTOS, " &
                               "         PR_COMISSAO, " &
                               "         VL_DESCONTO, " &
                               "         NR_CHEQUE, " &
                               "            X_CHEQUE_BAIXADO, " &
                               "         DT_BAIXA_CHEQUE, " &
                               "         VL_FRETE_FOB, " &
                               "         VL_COMISSAO, " &
                               "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                        "SELECT	" &
                                        "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                        "            0, " &
                                        "CD_EMPRESA, " &
                                        "CD_FILIAL, " &
                                        "0, " &
                                        "'', " &
                                        "0, " &
                                        "'', " &
                                        " CD_MATERIAL, " &
                                        " CD_CLIENTE, " &
                                        "CD_CME, " &
                                        "CD_VENDEDOR, " &
                                        "CD_VENDEDOR_INDICADOR, " &
                                        "DS_MATERIAL, " &
                                        " DS_UNIDADE, " &
                                        "DT_PAGAMENTO, " &
                                        "DT_EMISSAO, " &
                                        "NR_DOCUMENTO, " &
                                        "NR_DOCUMENTO, " &
                                        "   VL_CHEQUE, " &
                                        "    PR_COMISSAO_VENDEDOR, " &
                                        "0, " &
                                        "NR_DOCUMENTO, " &
                                        "1, " &
                                        "DT_BAIXA_CHEQUE, " &
                                        "VL_FRETE_FOB, " &
                                        "(VL_CHEQUE * PR_COMISSAO_VENDEDOR) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_CHEQUES_RECEBIDOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Caixa NF."
                Application.DoEvents()

                ' Cash-NF rows: every factor of this commission is wrapped in ISNULL, so a NULL
                ' seller percentage gives 0, unlike the cheque statement just above.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                  "            0, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "0, " &
                                  "'', " &
                                  "0, " &
                                  "'', " &
                                  " CD_MATERIAL, " &
                                  " CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  " DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   ((ISNULL(VL_UNITARIO, 0) * ISNULL(NR_QUANTIDADE, 0)) - ISNULL(VL_DESCONTO_ITEM, 0) + ISNULL(VL_FCP_ST, 0) + ISNULL(VL_ICMS_SUBST, 0)), " &
                                  "    PR_COMISSAO_VENDEDOR, " &
                                  "0, " &
                                  "NR_DOCUMENTO, " &
                                  "1, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "(((ISNULL(VL_UNITARIO, 0) * ISNULL(NR_QUANTIDADE, 0)) - ISNULL(VL_DESCONTO_ITEM, 0) + ISNULL(VL_FCP_ST, 0) + ISNULL(VL_ICMS_SUBST, 0)) * ISNULL(PR_COMISSAO_VENDEDOR, 0)) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_LANCAMENTOS_DIARIOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões PDV."
                Application.DoEvents()

                ' PDV rows for the seller mode, filtered through txt_Filtro like every PDV
                ' statement.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_DESCONTO_PEDIDO, " &
                         "            VL_DESCONTO_ITEM_PEDIDO, " &
                         "         PR_COMISSAO, " &
                         "            VL_DESCONTO, " &
                         "         CD_MOEDA, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_JURO, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "CD_CIDADE, " &
                                  "DS_CIDADE, " &
                                  "CD_SUBGRUPO, " &
                                  "DS_SUBGRUPO, " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_TOTAL_BAIXA, " &
                                  "PR_DESCONTO_PEDIDO, " &
                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                  "PR_COMISSAO_VENDEDOR, " &
                                  "VL_DESCONTO_BAIXA, " &
                                  "CD_MOEDA, " &
                                  "NR_CHEQUE, " &
                                  "X_CHEQUE_BAIXADO, " &
                                  "         DT_BAIXA_CHEQUE, " &
                                  "VL_JURO, " &
                                  "(VL_TOTAL_BAIXA * PR_COMISSAO_VENDEDOR) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_PDV WHERE (" & txt_Filtro & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Caixa Venda PDV."
                Application.DoEvents()

                ' PDV cash-sale rows for the seller mode, with VL_ENTRADA as the base.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                  "            0, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "0, " &
                                  "'', " &
                                  "0, " &
                                  "'', " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_ENTRADA, " &
                                  "       PR_COMISSAO_VENDEDOR, " &
                                  "0, " &
                                  "NR_DOCUMENTO, " &
                                  "1, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "(VL_ENTRADA * PR_COMISSAO_VENDEDOR) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_LANCAMENTOS_DIARIOS_PDV WHERE (" & txt_Filtro & ")")

                ' The grouped-title view is read in this mode, in "Forma de Pagamento" and in
                ' "Cadastro do Cliente"; the product and "Nota Fiscal" modes skip it.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões - Títulos Agrupados."
                Application.DoEvents()

                ' Grouped titles keep their settlement item and installment numbers. The base is
                ' VL_TOTAL_BAIXA, so 900.00 at 1.5 gives 13.50. This statement stores no
                ' VL_COMISSAO_PARCELA.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_DESCONTO_PEDIDO, " &
                         "            VL_DESCONTO_ITEM_PEDIDO, " &
                         "         PR_COMISSAO, " &
                         "            VL_DESCONTO, " &
                         "         CD_MOEDA, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_JURO, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                      " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "CD_CIDADE, " &
                                  "DS_CIDADE, " &
                                  "CD_SUBGRUPO, " &
                                  "DS_SUBGRUPO, " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_TOTAL_BAIXA, " &
                                  "PR_DESCONTO_PEDIDO, " &
                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                  "PR_COMISSAO_VENDEDOR, " &
                                  "VL_DESCONTO_BAIXA, " &
                                  "CD_MOEDA, " &
                                  "NR_CHEQUE, " &
                                  "X_CHEQUE_BAIXADO, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "VL_JURO, " &
                                  "(VL_TOTAL_BAIXA * PR_COMISSAO_VENDEDOR) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_TITULOS_AGRUPADOS WHERE (" & txt_Filtro_Data & ")")
            End If

            ' "Forma de Pagamento" mode: percentages come from PR_COMISSAO_FORMA_PAGAMENTO, again
            ' across seven source views.
            If cmb_Percentual.Text = "Forma de Pagamento" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões."
                Application.DoEvents()

                ' For example, VL_Produtos 600.00 with PR_COMISSAO_FORMA_PAGAMENTO 2 gives 12.00.
                ' The stored PR_COMISSAO is the payment-form percentage, so the report shows the
                ' rate that was actually applied.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_DESCONTO_PEDIDO, " &
                         "         VL_DESCONTO_ITEM_PEDIDO, " &
                         "         PR_COMISSAO, " &
                         "                VL_DESCONTO, " &
                         "         CD_MOEDA, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_JURO, " &
                         "         VL_COMISSAO_PARCELA, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "CD_CIDADE, " &
                                  "DS_CIDADE, " &
                                  "CD_SUBGRUPO, " &
                                  "DS_SUBGRUPO, " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_Produtos, " &
                                  "PR_DESCONTO_PEDIDO, " &
                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                  "PR_COMISSAO_FORMA_PAGAMENTO, " &
                                  "VL_DESCONTO_BAIXA, " &
                                  "CD_MOEDA, " &
                                  "NR_CHEQUE, " &
                                  "X_CHEQUE_BAIXADO, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "VL_JURO, " &
                                  "VL_COMISSAO_PARCELA, " &
                                  "VL_Produtos * (PR_COMISSAO_FORMA_PAGAMENTO / 100), " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões - Serviços."
                Application.DoEvents()

                ' Service rows for this mode: the settlement total times the payment-form
                ' percentage, over 100.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                        "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                        "         CD_EMPRESA, " &
                        "         CD_FILIAL, " &
                        "         CD_CIDADE, " &
                        "         DS_CIDADE, " &
                        "         CD_SUBGRUPO, " &
                        "         DS_SUBGRUPO, " &
                        "         CD_MATERIAL, " &
                        "         CD_CLIENTE, " &
                        "         CD_CME, " &
                        "         CD_VENDEDOR, " &
                        "         CD_VENDEDOR_INDICADOR, " &
                        "         DS_MATERIAL, " &
                        "         DS_UNIDADE, " &
                        "         DT_PAGAMENTO, " &
                        "         DT_EMISSAO, " &
                        "         NR_DOCUMENTO, " &
                        "         NR_CUPOM_FISCAL, " &
                        "         VL_TOTAL_PRODUTOS, " &
                        "         PR_DESCONTO_PEDIDO, " &
                        "         VL_DESCONTO_ITEM_PEDIDO, " &
                        "         PR_COMISSAO, " &
                        "                VL_DESCONTO, " &
                        "         CD_MOEDA, " &
                        "         NR_CHEQUE, " &
                        "            X_CHEQUE_BAIXADO, " &
                        "         DT_BAIXA_CHEQUE, " &
                        "         VL_FRETE_FOB, " &
                        "         VL_JURO, " &
                        "         VL_COMISSAO, " &
                        "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                 "SELECT	" &
                                 "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                 "CD_EMPRESA, " &
                                 "CD_FILIAL, " &
                                 "CD_CIDADE, " &
                                 "DS_CIDADE, " &
                                 "CD_SUBGRUPO, " &
                                 "DS_SUBGRUPO, " &
                                 "CD_SERVICO, " &
                                 " CD_CLIENTE, " &
                                 "CD_CME, " &
                                 "CD_VENDEDOR, " &
                                 "CD_VENDEDOR_INDICADOR, " &
                                 "DS_SERVICO, " &
                                 " DS_UNIDADE, " &
                                 "DT_PAGAMENTO, " &
                                 "DT_EMISSAO, " &
                                 "NR_DOCUMENTO, " &
                                 "NR_DOCUMENTO, " &
                                 "   VL_TOTAL_BAIXA, " &
                                 "PR_DESCONTO_PEDIDO, " &
                                 "VL_DESCONTO_ITEM_PEDIDO, " &
                                 "PR_COMISSAO_FORMA_PAGAMENTO, " &
                                 "VL_DESCONTO_BAIXA, " &
                                 "CD_MOEDA, " &
                                 "NR_CHEQUE, " &
                                 "X_CHEQUE_BAIXADO, " &
                                 "         DT_BAIXA_CHEQUE, " &
                                 "VL_FRETE_FOB, " &
                                 "VL_JURO, " &
                                 "(VL_TOTAL_BAIXA * PR_COMISSAO_FORMA_PAGAMENTO) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_SERVICOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Cheques."
                Application.DoEvents()

                ' Cheque rows for this mode, with VL_CHEQUE times the payment-form percentage as
                ' the commission.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                        "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                        "         CD_EMPRESA, " &
                        "         CD_FILIAL, " &
                        "         CD_CIDADE, " &
                        "         DS_CIDADE, " &
                        "         CD_SUBGRUPO, " &
                        "         DS_SUBGRUPO, " &
                        "         CD_MATERIAL, " &
                        "         CD_CLIENTE, " &
                        "         CD_CME, " &
                        "         CD_VENDEDOR, " &
                        "         CD_VENDEDOR_INDICADOR, " &
                        "         DS_MATERIAL, " &
                        "         DS_UNIDADE, " &
                        "         DT_PAGAMENTO, " &
                        "         DT_EMISSAO, " &
                        "         NR_DOCUMENTO, " &
                        "         NR_CUPOM_FISCAL, " &
                        "         VL_TOTAL_PRODUTOS, " &
                        "         PR_COMISSAO, " &
                        "                VL_DESCONTO, " &
                        "         NR_CHEQUE, " &
                        "            X_CHEQUE_BAIXADO, " &
                        "         DT_BAIXA_CHEQUE, " &
                        "         VL_FRETE_FOB, " &
                        "         VL_COMISSAO, " &
                        "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                   "SELECT	" &
                                   "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                   "            0, " &
                                   "CD_EMPRESA, " &
                                   "CD_FILIAL, " &
                                   "0, " &
                                   "'', " &
                                   "0, " &
                                   "'', " &
                                   " CD_MATERIAL, " &
                                   " CD_CLIENTE, " &
                                   "CD_CME, " &
                                   "CD_VENDEDOR, " &
                                   "CD_VENDEDOR_INDICADOR, " &
                                   "DS_MATERIAL, " &
                                   " DS_UNIDADE, " &
                                   "DT_PAGAMENTO, " &
                                   "DT_EMISSAO, " &
                                   "NR_DOCUMENTO, " &
                                   "NR_DOCUMENTO, " &
                                   "   VL_CHEQUE, " &
                                   "PR_COMISSAO_FORMA_PAGAMENTO, " &
                                   "0, " &
                                   "NR_DOCUMENTO, " &
                                   "1, " &
                                   "DT_BAIXA_CHEQUE, " &
                                   "VL_FRETE_FOB, " &
                                   "(VL_CHEQUE * PR_COMISSAO_FORMA_PAGAMENTO) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_CHEQUES_RECEBIDOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Caixa NF."
                Application.DoEvents()

                ' Here VL_TOTAL_PRODUTOS still receives the computed item value, but the
                ' commission is ISNULL(VL_ENTRADA, 0) * ISNULL(PR_COMISSAO_FORMA_PAGAMENTO, 0) /
                ' 100. The stored total and the base can therefore differ: an item worth 30.00
                ' with VL_ENTRADA 20.00 at 5 shows 30.00 and a commission of 1.00.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_COMISSAO, " &
                         "                VL_DESCONTO, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                  "            0, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "0, " &
                                  "'', " &
                                  "0, " &
                                  "'', " &
                                  " CD_MATERIAL, " &
                                  " CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  " DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   ((ISNULL(VL_UNITARIO, 0) * ISNULL(NR_QUANTIDADE, 0)) - ISNULL(VL_DESCONTO_ITEM, 0) + ISNULL(VL_FCP_ST, 0) + ISNULL(VL_ICMS_SUBST, 0)), " &
                                  "PR_COMISSAO_FORMA_PAGAMENTO, " &
                                  "0, " &
                                  "NR_DOCUMENTO, " &
                                  "1, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "(ISNULL(VL_ENTRADA, 0) * ISNULL(PR_COMISSAO_FORMA_PAGAMENTO, 0)) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_LANCAMENTOS_DIARIOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões PDV."
                Application.DoEvents()

                ' PDV rows for this mode, filtered through txt_Filtro.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                        "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                        "         CD_EMPRESA, " &
                        "         CD_FILIAL, " &
                        "         CD_CIDADE, " &
                        "         DS_CIDADE, " &
                        "         CD_SUBGRUPO, " &
                        "         DS_SUBGRUPO, " &
                        "         CD_MATERIAL, " &
                        "         CD_CLIENTE, " &
                        "         CD_CME, " &
                        "         CD_VENDEDOR, " &
                        "         CD_VENDEDOR_INDICADOR, " &
                        "          DS_MATERIAL, " &
                        "         DS_UNIDADE, " &
                        "         DT_PAGAMENTO, " &
                        "         DT_EMISSAO, " &
                        "         NR_DOCUMENTO, " &
                        "         NR_CUPOM_FISCAL, " &
                        "         VL_TOTAL_PRODUTOS, " &
                        "         PR_DESCONTO_PEDIDO, " &
                        "         VL_DESCONTO_ITEM_PEDIDO, " &
                        "         PR_COMISSAO, " &
                        "         VL_DESCONTO, " &
                        "         CD_MOEDA, " &
                        "         NR_CHEQUE, " &
                        "            X_CHEQUE_BAIXADO, " &
                        "         DT_BAIXA_CHEQUE, " &
                        "         VL_JURO, " &
                        "         VL_COMISSAO, " &
                        "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                 "SELECT	" &
                                 "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                 "CD_EMPRESA, " &
                                 "CD_FILIAL, " &
                                 "CD_CIDADE, " &
                                 "DS_CIDADE, " &
                                 "CD_SUBGRUPO, " &
                                 "DS_SUBGRUPO, " &
                                 "CD_MATERIAL, " &
                                 "CD_CLIENTE, " &
                                 "CD_CME, " &
                                 "CD_VENDEDOR, " &
                                 "CD_VENDEDOR_INDICADOR, " &
                                 " DS_MATERIAL, " &
                                 "DS_UNIDADE, " &
                                 "DT_PAGAMENTO, " &
                                 "DT_EMISSAO, " &
                                 "NR_DOCUMENTO, " &
                                 "NR_DOCUMENTO, " &
                                 "   VL_TOTAL_BAIXA, " &
                                 "PR_DESCONTO_PEDIDO, " &
                                 "VL_DESCONTO_ITEM_PEDIDO, " &
                                 "PR_COMISSAO_FORMA_PAGAMENTO, " &
                                 "VL_DESCONTO_BAIXA, " &
                                 "CD_MOEDA, " &
                                 "NR_CHEQUE, " &
                                 "X_CHEQUE_BAIXADO, " &
                                 "         DT_BAIXA_CHEQUE, " &
                                 "VL_JURO, " &
                                 "(VL_TOTAL_BAIXA * PR_COMISSAO_FORMA_PAGAMENTO) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_PDV WHERE (" & txt_Filtro & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Caixa Venda PDV."
                Application.DoEvents()

                ' PDV cash-sale rows for this mode, with VL_ENTRADA as the base.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                        "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                        "         CD_EMPRESA, " &
                        "         CD_FILIAL, " &
                        "         CD_CIDADE, " &
                        "         DS_CIDADE, " &
                        "         CD_SUBGRUPO, " &
                        "         DS_SUBGRUPO, " &
                        "         CD_MATERIAL, " &
                        "         CD_CLIENTE, " &
                        "         CD_CME, " &
                        "         CD_VENDEDOR, " &
                        "         CD_VENDEDOR_INDICADOR, " &
                        "          DS_MATERIAL, " &
                        "         DS_UNIDADE, " &
                        "         DT_PAGAMENTO, " &
                        "         DT_EMISSAO, " &
                        "         NR_DOCUMENTO, " &
                        "         NR_CUPOM_FISCAL, " &
                        "         VL_TOTAL_PRODUTOS, " &
                        "         PR_COMISSAO, " &
                        "         VL_DESCONTO, " &
                        "         NR_CHEQUE, " &
                        "            X_CHEQUE_BAIXADO, " &
                        "         DT_BAIXA_CHEQUE, " &
                        "         VL_COMISSAO, " &
                        "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                 "SELECT	" &
                                 "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                 "            0, " &
                                 "CD_EMPRESA, " &
                                 "CD_FILIAL, " &
                                 "0, " &
                                 "'', " &
                                 "0, " &
                                 "'', " &
                                 "CD_MATERIAL, " &
                                 "CD_CLIENTE, " &
                                 "CD_CME, " &
                                 "CD_VENDEDOR, " &
                                 "CD_VENDEDOR_INDICADOR, " &
                                 " DS_MATERIAL, " &
                                 "DS_UNIDADE, " &
                                 "DT_PAGAMENTO, " &
                                 "DT_EMISSAO, " &
                                 "NR_DOCUMENTO, " &
                                 "NR_DOCUMENTO, " &
                                 "   VL_ENTRADA, " &
                                 "       PR_COMISSAO_FORMA_PAGAMENTO, " &
                                 "0, " &
                                 "NR_DOCUMENTO, " &
                                 "1, " &
                                 "DT_BAIXA_CHEQUE, " &
                                 "(VL_ENTRADA * PR_COMISSAO_FORMA_PAGAMENTO) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_LANCAMENTOS_DIARIOS_PDV WHERE (" & txt_Filtro & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões - Títulos Agrupados."
                Application.DoEvents()

                ' Grouped-title rows for this mode: the same column mapping as the seller mode,
                ' with the payment-form percentage applied.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                       "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                       "         CD_EMPRESA, " &
                       "         CD_FILIAL, " &
                       "         CD_CIDADE, " &
                       "         DS_CIDADE, " &
                       "         CD_SUBGRUPO, " &
                       "         DS_SUBGRUPO, " &
                       "         CD_MATERIAL, " &
                       "         CD_CLIENTE, " &
                       "         CD_CME, " &
                       "         CD_VENDEDOR, " &
                       "         CD_VENDEDOR_INDICADOR, " &
                       "         DS_MATERIAL, " &
                       "         DS_UNIDADE, " &
                       "         DT_PAGAMENTO, " &
                       "         DT_EMISSAO, " &
                       "         NR_DOCUMENTO, " &
                       "         NR_CUPOM_FISCAL, " &
                       "         VL_TOTAL_PRODUTOS, " &
                       "         PR_DESCONTO_PEDIDO, " &
                       "         VL_DESCONTO_ITEM_PEDIDO, " &
                       "         PR_COMISSAO, " &
                       "         VL_DESCONTO, " &
                       "         CD_MOEDA, " &
                       "         NR_CHEQUE, " &
                       "         X_CHEQUE_BAIXADO, " &
                       "         DT_BAIXA_CHEQUE, " &
                       "         VL_FRETE_FOB, " &
                       "         VL_JURO, " &
                       "         VL_COMISSAO, " &
                       "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                "SELECT	" &
                                "                        " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                "CD_EMPRESA, " &
                                "CD_FILIAL, " &
                                "CD_CIDADE, " &
                                "DS_CIDADE, " &
                                "CD_SUBGRUPO, " &
                                "DS_SUBGRUPO, " &
                                "CD_MATERIAL, " &
                                "CD_CLIENTE, " &
                                "CD_CME, " &
                                "CD_VENDEDOR, " &
                                "CD_VENDEDOR_INDICADOR, " &
                                "DS_MATERIAL, " &
                                "DS_UNIDADE, " &
                                "DT_PAGAMENTO, " &
                                "DT_EMISSAO, " &
                                "NR_DOCUMENTO, " &
                                "NR_DOCUMENTO, " &
                                "   VL_TOTAL_BAIXA, " &
                                "PR_DESCONTO_PEDIDO, " &
                                "VL_DESCONTO_ITEM_PEDIDO, " &
                                "PR_COMISSAO_FORMA_PAGAMENTO, " &
                                "VL_DESCONTO_BAIXA, " &
                                "CD_MOEDA, " &
                                "NR_CHEQUE, " &
                                "X_CHEQUE_BAIXADO, " &
                                "         DT_BAIXA_CHEQUE, " &
                                "VL_FRETE_FOB, " &
                                "VL_JURO, " &
                                "(VL_TOTAL_BAIXA * PR_COMISSAO_FORMA_PAGAMENTO) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_TITULOS_AGRUPADOS WHERE (" & txt_Filtro_Data & ")")

            End If

            ' "Agrupamento" mode: rows go to the grouped work table, and the seller filter must
            ' target CD_VENDEDOR_AGRUPADO. The later "Cadastro do Cliente" block also reads
            ' txt_Filtro_Data, but it cannot run in the same call because the combo text equals
            ' only one mode.
            If cmb_Percentual.Text = "Agrupamento" Then
                ' Replace renames every occurrence, including the one inside
                ' CD_VENDEDOR_INDICADOR. "(CD_VENDEDOR = 7) AND (CD_VENDEDOR_INDICADOR = 9)"
                ' becomes "(CD_VENDEDOR_AGRUPADO = 7) AND (CD_VENDEDOR_AGRUPADO_INDICADOR = 9)".
                txt_Filtro_Data = Replace(txt_Filtro_Data, "CD_VENDEDOR", "CD_VENDEDOR_AGRUPADO")
                ' Restores the indicator column renamed by the line above, giving
                ' "(CD_VENDEDOR_AGRUPADO = 7) AND (CD_VENDEDOR_INDICADOR = 9)". The two lines must
                ' run in this order. Only txt_Filtro_Data is rewritten, because both grouped
                ' statements read nothing else.
                txt_Filtro_Data = Replace(txt_Filtro_Data, "CD_VENDEDOR_AGRUPADO_INDICADOR", "CD_VENDEDOR_INDICADOR")

                ' Products must be inserted before services, because the service numbering
                ' continues from what this statement writes.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Agrupamento Produtos."
                Application.DoEvents()

                ' CD_ITEM_BAIXA is renumbered with ROW_NUMBER over each launch, item,
                ' grouping-item and installment group, ordered by source settlement, payment date
                ' and amount. Three settlements in one group become 1, 2 and 3. The commission is
                ' (VL_TOTAL_BAIXA * PR_COMISSAO_AGRUPADO) / 100 only when NR_CHEQUE is NULL, or is
                ' above 0, marked cleared and cleared within the range; otherwise it is 0. So
                ' 200.00 at 3 gives 6.00 without a cheque, but 0 for an uncleared cheque or for
                ' NR_CHEQUE = 0.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO_AGRUPADA(CD_USUARIO, " &
                                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, CD_ITEM_BAIXA, " &
                                         "         NR_PARCELA_BAIXA, CD_EMPRESA, CD_FILIAL, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, " &
                                         "         CD_VENDEDOR_INDICADOR, DS_MATERIAL, DS_UNIDADE, DT_PAGAMENTO, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, VL_TOTAL_PRODUTOS_COMISSAO, PR_DESCONTO_PEDIDO, " &
                                         "         VL_DESCONTO_ITEM_PEDIDO, PR_COMISSAO, VL_DESCONTO, NR_CHEQUE, X_CHEQUE_BAIXADO, DT_BAIXA_CHEQUE, VL_FRETE_FOB, VL_COMISSAO_PARCELA, VL_COMISSAO, " &
                                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                                  "SELECT		" &
                                                  "                    " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, " &
                                        "CAST(ROW_NUMBER() OVER (PARTITION BY CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, NR_PARCELA_BAIXA ORDER BY CD_ITEM_BAIXA, DT_PAGAMENTO, VL_TOTAL_BAIXA) AS INT), " &
                                        "NR_PARCELA_BAIXA, CD_EMPRESA, CD_FILIAL, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR_AGRUPADO, " &
                                        "CD_VENDEDOR_INDICADOR, DS_MATERIAL, DS_UNIDADE, DT_PAGAMENTO, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO, " &
                                        "   VL_TOTAL_BAIXA, VL_TOTAL_COMISSAO_BAIXA, PR_DESCONTO_PEDIDO, " &
                                        "VL_DESCONTO_ITEM_PEDIDO, PR_COMISSAO_AGRUPADO, VL_DESCONTO_BAIXA, NR_CHEQUE, X_CHEQUE_BAIXADO, DT_BAIXA_CHEQUE, VL_FRETE_FOB, VL_COMISSAO_PARCELA, " &
                                        "CASE WHEN (NR_CHEQUE > 0 AND X_CHEQUE_BAIXADO = 1 AND " &
                                                                  "(DT_BAIXA_CHEQUE BETWEEN " &
                                                                  "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) " &
                                                                  "AND " &
                                                                  "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))) OR (NR_CHEQUE IS NULL) THEN (VL_TOTAL_BAIXA * PR_COMISSAO_AGRUPADO) /100 ELSE 0 END" &
                                                    ", " & x_Recebimento &
                                        " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_AGRUPADA_RECEBIMENTOS WHERE (" & txt_Filtro_Data & ")")

                ' Service rows of the grouped mode, written to the same grouped table right after
                ' the products.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Agrupamento Serviços."
                Application.DoEvents()

                ' The subquery takes this user's highest CD_ITEM_BAIXA for the same launch, item,
                ' grouping item and installment, or 0 when there is none, and adds the row's
                ' ROW_NUMBER. If products filled 1 to 3, services in that group get 4 and 5. After
                ' the cheque CASE and x_Recebimento, the view's PR_COMISSAO and VL_COMISSAO fill
                ' PR_COMISSAO and VL_COMISSAO_PARCELA.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO_AGRUPADA(CD_USUARIO, " &
                                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, CD_ITEM_BAIXA, " &
                                         "         NR_PARCELA_BAIXA, CD_EMPRESA, CD_FILIAL, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, " &
                                         "         CD_VENDEDOR_INDICADOR, DS_MATERIAL, DS_UNIDADE, DT_PAGAMENTO, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, VL_DESCONTO, " &
                                         "      NR_CHEQUE, X_CHEQUE_BAIXADO, DT_BAIXA_CHEQUE, VL_FRETE_FOB, VL_COMISSAO, " &
                                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE, PR_COMISSAO, VL_COMISSAO_PARCELA) " &
                                                  "SELECT		" &
                                                  "                    " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, " &
                                        "CAST(ISNULL((SELECT MAX(T.CD_ITEM_BAIXA) FROM dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO_AGRUPADA AS T WHERE T.CD_USUARIO = " & Codigo_Usuario & " AND T.CD_LANCAMENTO = S.CD_LANCAMENTO AND T.CD_ITEM = S.CD_ITEM AND T.CD_ITEM_AGRUPAMENTO = S.CD_ITEM_AGRUPAMENTO AND T.NR_PARCELA_BAIXA = S.NR_PARCELA_BAIXA), 0) + ROW_NUMBER() OVER (PARTITION BY S.CD_LANCAMENTO, S.CD_ITEM, S.CD_ITEM_AGRUPAMENTO, S.NR_PARCELA_BAIXA ORDER BY S.CD_ITEM_BAIXA, S.DT_PAGAMENTO, S.VL_TOTAL_BAIXA) AS INT), " &
                                        "NR_PARCELA_BAIXA, CD_EMPRESA, CD_FILIAL, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, CD_SERVICO, " &
                                        "CD_CLIENTE, CD_CME, CD_VENDEDOR_AGRUPADO, CD_VENDEDOR_INDICADOR, DS_SERVICO, " &
                                        "DS_UNIDADE, DT_PAGAMENTO, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO, " &
                                        "   VL_TOTAL_BAIXA, VL_DESCONTO_BAIXA, NR_CHEQUE, X_CHEQUE_BAIXADO, DT_BAIXA_CHEQUE, VL_FRETE_FOB,  " &
                                        "CASE WHEN (NR_CHEQUE > 0 AND X_CHEQUE_BAIXADO = 1 AND " &
                                        "(DT_BAIXA_CHEQUE BETWEEN " &
                                        "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) " &
                                        "AND " &
                                        "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))) OR (NR_CHEQUE IS NULL) THEN (VL_TOTAL_BAIXA * PR_COMISSAO_AGRUPADO) /100 ELSE 0 END, " & x_Recebimento & ", PR_COMISSAO, VL_COMISSAO " &
                                        "FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_AGRUPADA_SERVICOS_RECEBIMENTOS AS S WHERE (" & txt_Filtro_Data & ")")

            End If

            ' "Cadastro do Cliente" mode: percentages come from PR_COMISSAO_CLIENTE, across the
            ' same seven sources as the seller mode.
            If cmb_Percentual.Text = "Cadastro do Cliente" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões."
                Application.DoEvents()

                ' For example, VL_Produtos 750.00 with PR_COMISSAO_CLIENTE 4 gives 30.00, stored
                ' next to the customer percentage in PR_COMISSAO.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_DESCONTO_PEDIDO, " &
                         "         VL_DESCONTO_ITEM_PEDIDO, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         CD_MOEDA, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_JURO, " &
                         "         VL_COMISSAO_PARCELA, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "CD_CIDADE, " &
                                  "DS_CIDADE, " &
                                  "CD_SUBGRUPO, " &
                                  "DS_SUBGRUPO, " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_Produtos, " &
                                  "PR_DESCONTO_PEDIDO, " &
                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                  "PR_COMISSAO_CLIENTE, " &
                                  "VL_DESCONTO_BAIXA, " &
                                  "CD_MOEDA, " &
                                  "NR_CHEQUE, " &
                                  "X_CHEQUE_BAIXADO, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "VL_FRETE_FOB, " &
                                  "VL_JURO, " &
                                  "VL_COMISSAO_PARCELA, " &
                                  "VL_Produtos * (PR_COMISSAO_CLIENTE / 100), " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões - Serviços."
                Application.DoEvents()

                ' Service rows for the customer mode, with the settlement total as the base.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                              "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                              "         CD_EMPRESA, " &
                              "         CD_FILIAL, " &
                              "         CD_CIDADE, " &
                              "         DS_CIDADE, " &
                              "         CD_SUBGRUPO, " &
                              "         DS_SUBGRUPO, " &
                              "         CD_MATERIAL, " &
                              "         CD_CLIENTE, " &
                              "         CD_CME, " &
                              "         CD_VENDEDOR, " &
                              "         CD_VENDEDOR_INDICADOR, " &
                              "         DS_MATERIAL, " &
                              "         DS_UNIDADE, " &
                              "         DT_PAGAMENTO, " &
                              "         DT_EMISSAO, " &
                              "         NR_DOCUMENTO, " &
                              "         NR_CUPOM_FISCAL, " &
                              "         VL_TOTAL_PRODUTOS, " &
                              "         PR_DESCONTO_PEDIDO, " &
                              "         VL_DESCONTO_ITEM_PEDIDO, " &
                              "         PR_COMISSAO, " &
                              "         VL_DESCONTO, " &
                              "         CD_MOEDA, " &
                              "         NR_CHEQUE, " &
                              "            X_CHEQUE_BAIXADO, " &
                              "         DT_BAIXA_CHEQUE, " &
                              "         VL_FRETE_FOB, " &
                              "         VL_JURO, " &
                              "         VL_COMISSAO, " &
                              "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                       "SELECT	" &
                                       "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                       "CD_EMPRESA, " &
                                       "CD_FILIAL, " &
                                       "CD_CIDADE, " &
                                       "DS_CIDADE, " &
                                       "CD_SUBGRUPO, " &
                                       "DS_SUBGRUPO, " &
                                       "CD_SERVICO, " &
                                       " CD_CLIENTE, " &
                                       "CD_CME, " &
                                       "CD_VENDEDOR, " &
                                       "CD_VENDEDOR_INDICADOR, " &
                                       "DS_SERVICO, " &
                                       " DS_UNIDADE, " &
                                       "DT_PAGAMENTO, " &
                                       "DT_EMISSAO, " &
                                       "NR_DOCUMENTO, " &
                                       "NR_DOCUMENTO, " &
                                       "   VL_TOTAL_BAIXA, " &
                                       "PR_DESCONTO_PEDIDO, " &
                                       "VL_DESCONTO_ITEM_PEDIDO, " &
                                       "PR_COMISSAO_CLIENTE, " &
                                       "VL_DESCONTO_BAIXA, " &
                                       "CD_MOEDA, " &
                                       "NR_CHEQUE, " &
                                       "X_CHEQUE_BAIXADO, " &
                                       "         DT_BAIXA_CHEQUE, " &
                                       "VL_FRETE_FOB, " &
                                       "VL_JURO, " &
                                       "(VL_TOTAL_BAIXA * PR_COMISSAO_CLIENTE) / 100, " & x_Recebimento & "  FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_SERVICOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Cheques."
                Application.DoEvents()

                ' Cheque rows for the customer mode, with VL_CHEQUE as the base.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                               "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                               "         CD_EMPRESA, " &
                               "         CD_FILIAL, " &
                               "         CD_CIDADE, " &
                               "         DS_CIDADE, " &
                               "         CD_SUBGRUPO, " &
                               "         DS_SUBGRUPO, " &
                               "         CD_MATERIAL, " &
                               "         CD_CLIENTE, " &
                               "         CD_CME, " &
                               "         CD_VENDEDOR, " &
                               "         CD_VENDEDOR_INDICADOR, " &
                               "         DS_MATERIAL, " &
                               "         DS_UNIDADE, " &
                               "         DT_PAGAMENTO, " &
                               "         DT_EMISSAO, " &
                               "         NR_DOCUMENTO, " &
                               "         NR_CUPOM_FISCAL, " &
                               "         VL_TOTAL_PRODUTOS, " &
                               "         PR_COMISSAO, " &
                               "         VL_DESCONTO, " &
                               "         NR_CHEQUE, " &
                               "            X_CHEQUE_BAIXADO, " &
                               "         DT_BAIXA_CHEQUE, " &
                               "         VL_FRETE_FOB, " &
                               "         VL_COMISSAO, " &
                               "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                        "SELECT	" &
                                        "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                        "            0, " &
                                        "CD_EMPRESA, " &
                                        "CD_FILIAL, " &
                                        "0, " &
                                        "'', " &
                                        "0, " &
                                        "'', " &
                                        " CD_MATERIAL, " &
                                        " CD_CLIENTE, " &
                                        "CD_CME, " &
                                        "CD_VENDEDOR, " &
                                        "CD_VENDEDOR_INDICADOR, " &
                                        "DS_MATERIAL, " &
                                        " DS_UNIDADE, " &
                                        "DT_PAGAMENTO, " &
                                        "DT_EMISSAO, " &
                                        "NR_DOCUMENTO, " &
                                        "NR_DOCUMENTO, " &
                                        "   VL_CHEQUE, " &
                                        "    PR_COMISSAO_CLIENTE, " &
                                        "0, " &
                                        "NR_DOCUMENTO, " &
                                        "1, " &
                                        "DT_BAIXA_CHEQUE, " &
                                        "VL_FRETE_FOB, " &
                                        "(VL_CHEQUE * PR_COMISSAO_CLIENTE) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_CHEQUES_RECEBIDOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Caixa NF."
                Application.DoEvents()

                ' As in the payment-form mode, VL_TOTAL_PRODUTOS holds the computed item value
                ' while the commission uses ISNULL(VL_ENTRADA, 0) times the customer percentage.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_FRETE_FOB, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                  "            0, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "0, " &
                                  "'', " &
                                  "0, " &
                                  "'', " &
                                  " CD_MATERIAL, " &
                                  " CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  " DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   ((ISNULL(VL_UNITARIO, 0) * ISNULL(NR_QUANTIDADE, 0)) - ISNULL(VL_DESCONTO_ITEM, 0) + ISNULL(VL_FCP_ST, 0) + ISNULL(VL_ICMS_SUBST, 0)), " & "PR_COMISSAO_CLIENTE, " & "0, " & "NR_DOCUMENTO, " & "1, " & "DT_BAIXA_CHEQUE, " & "VL_FRETE_FOB, " & "(ISNULL(VL_ENTRADA, 0) * ISNULL(PR_COMISSAO_CLIENTE, 0)) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_LANCAMENTOS_DIARIOS WHERE (" & txt_Filtro_Data & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões PDV."
                Application.DoEvents()

                ' PDV rows for the customer mode, filtered through txt_Filtro.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                             "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                             "         CD_EMPRESA, " &
                             "         CD_FILIAL, " &
                             "         CD_CIDADE, " &
                             "         DS_CIDADE, " &
                             "         CD_SUBGRUPO, " &
                             "         DS_SUBGRUPO, " &
                             "         CD_MATERIAL, " &
                             "         CD_CLIENTE, " &
                             "         CD_CME, " &
                             "         CD_VENDEDOR, " &
                             "         CD_VENDEDOR_INDICADOR, " &
                             "         DS_MATERIAL, " &
                             "         DS_UNIDADE, " &
                             "         DT_PAGAMENTO, " &
                             "         DT_EMISSAO, " &
                             "         NR_DOCUMENTO, " &
                             "         NR_CUPOM_FISCAL, " &
                             "         VL_TOTAL_PRODUTOS, " &
                             "         PR_DESCONTO_PEDIDO, " &
                             "         VL_DESCONTO_ITEM_PEDIDO, " &
                             "         PR_COMISSAO, " &
                             "            VL_DESCONTO, " &
                             "         CD_MOEDA, " &
                             "         NR_CHEQUE, " &
                             "            X_CHEQUE_BAIXADO, " &
                             "         DT_BAIXA_CHEQUE, " &
                             "         VL_JURO, " &
                             "         VL_COMISSAO, " &
                             "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                      "SELECT	" &
                                      "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                      "CD_EMPRESA, " &
                                      "CD_FILIAL, " &
                                      "CD_CIDADE, " &
                                      "DS_CIDADE, " &
                                      "CD_SUBGRUPO, " &
                                      "DS_SUBGRUPO, " &
                                      "CD_MATERIAL, " &
                                      "CD_CLIENTE, " &
                                      "CD_CME, " &
                                      "CD_VENDEDOR, " &
                                      "CD_VENDEDOR_INDICADOR, " &
                                      "DS_MATERIAL, " &
                                      "DS_UNIDADE, " &
                                      "DT_PAGAMENTO, " &
                                      "DT_EMISSAO, " &
                                      "NR_DOCUMENTO, " &
                                      "NR_DOCUMENTO, " &
                                      "   VL_TOTAL_BAIXA, " &
                                      "PR_DESCONTO_PEDIDO, " &
                                      "VL_DESCONTO_ITEM_PEDIDO, " &
                                      "PR_COMISSAO_CLIENTE, " &
                                      "VL_DESCONTO_BAIXA, " &
                                      "CD_MOEDA, " &
                                      "NR_CHEQUE, " &
                                      "X_CHEQUE_BAIXADO, " &
                                      "         DT_BAIXA_CHEQUE, " &
                                      "VL_JURO, " &
                                      "(VL_TOTAL_BAIXA * PR_COMISSAO_CLIENTE) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_PDV WHERE (" & txt_Filtro & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões Caixa Venda PDV."
                Application.DoEvents()

                ' PDV cash-sale rows for the customer mode.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                         "         CD_EMPRESA, " &
                         "         CD_FILIAL, " &
                         "         CD_CIDADE, " &
                         "         DS_CIDADE, " &
                         "         CD_SUBGRUPO, " &
                         "         DS_SUBGRUPO, " &
                         "         CD_MATERIAL, " &
                         "         CD_CLIENTE, " &
                         "         CD_CME, " &
                         "         CD_VENDEDOR, " &
                         "         CD_VENDEDOR_INDICADOR, " &
                         "         DS_MATERIAL, " &
                         "         DS_UNIDADE, " &
                         "         DT_PAGAMENTO, " &
                         "         DT_EMISSAO, " &
                         "         NR_DOCUMENTO, " &
                         "         NR_CUPOM_FISCAL, " &
                         "         VL_TOTAL_PRODUTOS, " &
                         "         PR_COMISSAO, " &
                         "         VL_DESCONTO, " &
                         "         NR_CHEQUE, " &
                         "            X_CHEQUE_BAIXADO, " &
                         "         DT_BAIXA_CHEQUE, " &
                         "         VL_COMISSAO, " &
                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                  "SELECT	" &
                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, 0, " &
                                  "            0, " &
                                  "CD_EMPRESA, " &
                                  "CD_FILIAL, " &
                                  "0, " &
                                  "'', " &
                                  "0, " &
                                  "'', " &
                                  "CD_MATERIAL, " &
                                  "CD_CLIENTE, " &
                                  "CD_CME, " &
                                  "CD_VENDEDOR, " &
                                  "CD_VENDEDOR_INDICADOR, " &
                                  "DS_MATERIAL, " &
                                  "DS_UNIDADE, " &
                                  "DT_PAGAMENTO, " &
                                  "DT_EMISSAO, " &
                                  "NR_DOCUMENTO, " &
                                  "NR_DOCUMENTO, " &
                                  "   VL_ENTRADA, " &
                                  "       PR_COMISSAO_CLIENTE, " &
                                  "0, " &
                                  "NR_DOCUMENTO, " &
                                  "1, " &
                                  "DT_BAIXA_CHEQUE, " &
                                  "(VL_ENTRADA * PR_COMISSAO_CLIENTE) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_LANCAMENTOS_DIARIOS_PDV WHERE (" & txt_Filtro & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Comissões - Títulos Agrupados."
                Application.DoEvents()

                ' Grouped-title rows for the customer mode, taking the settlement item and
                ' installment straight from the view.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO(CD_USUARIO, " &
                                         "         CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                         "         CD_EMPRESA, " &
                                         "         CD_FILIAL, " &
                                         "         CD_CIDADE, " &
                                         "         DS_CIDADE, " &
                                         "         CD_SUBGRUPO, " &
                                         "         DS_SUBGRUPO, " &
                                         "         CD_MATERIAL, " &
                                         "         CD_CLIENTE, " &
                                         "         CD_CME, " &
                                         "         CD_VENDEDOR, " &
                                         "         CD_VENDEDOR_INDICADOR, " &
                                         "         DS_MATERIAL, " &
                                         "         DS_UNIDADE, " &
                                         "         DT_PAGAMENTO, " &
                                         "         DT_EMISSAO, " &
                                         "         NR_DOCUMENTO, " &
                                         "         NR_CUPOM_FISCAL, " &
                                         "         VL_TOTAL_PRODUTOS, " &
                                         "         PR_DESCONTO_PEDIDO, " &
                                         "            VL_DESCONTO_ITEM_PEDIDO, " &
                                         "         PR_COMISSAO, " &
                                         "         VL_DESCONTO, " &
                                         "         CD_MOEDA, " &
                                         "         NR_CHEQUE, " &
                                         "            X_CHEQUE_BAIXADO, " &
                                         "         DT_BAIXA_CHEQUE, " &
                                         "         VL_FRETE_FOB, " &
                                         "         VL_JURO, " &
                                         "         VL_COMISSAO, " &
                                         "         NR_FILTRO_DATA_RECEBIMENTO_CHEQUE) " &
                                                  "SELECT	" &
                                                  "                         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_ITEM_BAIXA, NR_PARCELA_BAIXA, " &
                                                  "CD_EMPRESA, " &
                                                  "CD_FILIAL, " &
                                                  "CD_CIDADE, " &
                                                  "DS_CIDADE, " &
                                                  "CD_SUBGRUPO, " &
                                                  "DS_SUBGRUPO, " &
                                                  "CD_MATERIAL, " &
                                                  "CD_CLIENTE, " &
                                                  "CD_CME, " &
                                                  "CD_VENDEDOR, " &
                                                  "CD_VENDEDOR_INDICADOR, " &
                                                  "DS_MATERIAL, " &
                                                  "DS_UNIDADE, " &
                                                  "DT_PAGAMENTO, " &
                                                  "DT_EMISSAO, " &
                                                  "NR_DOCUMENTO, " &
                                                  "NR_DOCUMENTO, " &
                                                  "   VL_TOTAL_BAIXA, " &
                                                  "PR_DESCONTO_PEDIDO, " &
                                                  "VL_DESCONTO_ITEM_PEDIDO, " &
                                                  "PR_COMISSAO_CLIENTE, " &
                                                  "VL_DESCONTO_BAIXA, " &
                                                  "CD_MOEDA, " &
                                                  "NR_CHEQUE, " &
                                                  "X_CHEQUE_BAIXADO, " &
                                                  "DT_BAIXA_CHEQUE, " &
                                                  "VL_FRETE_FOB, " &
                                                  "VL_JURO, " &
                                                  "(VL_TOTAL_BAIXA * PR_COMISSAO_CLIENTE) / 100, " & x_Recebimento & " FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS_TITULOS_AGRUPADOS WHERE (" & txt_Filtro_Data & ")")

            End If

            ' Runs after every mode's inserts, so it can clean both work tables whichever mode
            ' filled them.
            Select Case cmb_Validar_Data_Rec_Cheque.SelectedIndex
                Case 3
                    ' Date rule 3 drops every row whose cheque number is set but not marked
                    ' cleared (X_CHEQUE_BAIXADO = 0). Rows without a cheque, and rows with the
                    ' flag at 1, stay. A payment in range made by a still-pending cheque is kept
                    ' under rule 0 but removed here.
                    CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO          " &
                                    "WHERE (CD_USUARIO = " & Codigo_Usuario & ") AND NR_CHEQUE IS NOT NULL AND X_CHEQUE_BAIXADO = 0 ")

                    ' Same clean-up on the grouped table. Its rows already carry a commission of 0
                    ' for uncleared cheques; under this rule they disappear entirely.
                    CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_COMISSOES_RECEBIMENTO_AGRUPADA " &
                                    "WHERE (CD_USUARIO = " & Codigo_Usuario & ") AND NR_CHEQUE IS NOT NULL AND X_CHEQUE_BAIXADO = 0  ")
                ' Rules 0, 1 and 2 keep every row that was inserted.
                Case Else
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Gerando Devoluções."
            Application.DoEvents()

            ' From here on, rows go only to the return table; the commission tables are complete.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Devoluções."
            Application.DoEvents()

            ' A client-side cursor lets ADO report RecordCount, which the loop below checks before
            ' reading any row.
            tRecord = New ADODB.Recordset
            tRecord.ActiveConnection = CnBanco
            tRecord.CursorLocation = CursorLocationEnum.adUseClient

            ' The commission SQL runs through Execute, so StrSQL is empty until the first return
            ' SELECT.
            StrSQL = ""

            txt_Filtro = ""
            ' The return filter is rebuilt from scratch. The reference date is DT_ENTRADA when
            ' NR_FORMA_EMISSAO = 1 and DT_EMISSAO otherwise, and it is compared with the same
            ' start and end literals but without the DATE conversion used for payments.
            txt_Filtro = "((CASE WHEN NR_FORMA_EMISSAO = 1 THEN DT_ENTRADA ELSE DT_EMISSAO END) BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            ' Company, branch, seller, group, entity and region narrow the 'DVO' return rows; the
            ' indicating seller does not.
            If Trim(ed_Empresa.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
            End If

            ' String.Format produces the same shape as the concatenations around it: "2;5" adds "
            ' AND (CD_GRUPO = 2 OR CD_GRUPO = 5)".
            If Trim(txt_Grupo.Text) <> "" Then
                txt_Filtro = String.Format("{0} AND (CD_GRUPO = {1})", txt_Filtro, Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = "))
            End If

            ' IsNullOrWhiteSpace on the trimmed text gives the same result as the Trim(...) <> ""
            ' tests nearby.
            If Not String.IsNullOrWhiteSpace(txt_Entidade.Text.Trim) Then
                txt_Filtro = String.Format("{0} AND (CD_CLIENTE = {1})", txt_Filtro, Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = "))
            End If

            If Trim(txt_Regiao.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_REGIAO = " & Replace(txt_Regiao.Text, ";", " OR CD_REGIAO = ") & ")"
            End If

            ' Seller mode: two 'DVO' inserts, one from the invoice-return view and one from the
            ' PDV return view.
            If cmb_Percentual.Text = "Cadastro do Vendedor" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                Application.DoEvents()

                ' txt_Filtro always ends in a closing parenthesis, so "...)AND NR_DOCUMENTO IS NOT
                ' NULL" is valid SQL without a space; a fragment ending in a bare word would fuse
                ' with AND. VL_DESCONTO is VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, so 20.00 + 5.00
                ' gives 25.00, and VL_TOTAL goes into VL_TOTAL_PRODUTOS unchanged.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, " &
                                " DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                " CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, " &
                                " PR_COMISSAO, VL_DESCONTO, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) " &
                                                  "SELECT	" &
                                                  "                        " & Codigo_Usuario & " , 'DVO', " &
                                     "     CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, " &
                                     "CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, " &
                                                  "ISNULL(NR_DOCUMENTO,0), ISNULL(NR_DOCUMENTO,0), " &
                                     "   VL_TOTAL         , PR_COMISSAO_VENDEDOR, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, " &
                                     "VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES " &
                                "WHERE " & txt_Filtro & "AND NR_DOCUMENTO IS NOT NULL")

                ' PDV returns carry X_DEVOLUCAO = 1 and DS_ORIGEM 'DVO'. In this mode the
                ' percentage is the view's PR_COMISSAO rather than PR_COMISSAO_VENDEDOR, and
                ' VL_DESCONTO holds only the pro-rated discount.
                CnBanco.Execute("INSERT INTO DBO.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, X_DEVOLUCAO," &
                                "CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, " &
                                " CD_CME,  CD_CLIENTE, CD_VENDEDOR, " &
                                "   DS_MATERIAL, DS_UNIDADE, " &
                                "  DT_EMISSAO, " &
                                " NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, " &
                                "  VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                " PR_COMISSAO, VL_FRETE_FOB, " &
                                "  VL_DESCONTO," &
                                "         DS_ORIGEM)  SELECT 	" &
                                 "                " & Codigo_Usuario & ",      1, " &
                                 "    CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, " &
                                 " CD_CME,  CD_CLIENTE, CD_VENDEDOR, " &
                                 "   DS_MATERIAL, DS_UNIDADE, " &
                                 "  DT_EMISSAO, " &
                                 " NR_DOCUMENTO, NR_DOCUMENTO, " &
                                 "   NR_QUANTIDADE, " &
                                 "  VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                 " PR_COMISSAO, VL_FRETE_FOB, " &
                                 "  VL_DESCONTO_RATEADO, 'DVO'  " &
                                 "FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_PDV  " &
                            "WHERE " & txt_Filtro)

            End If

            ' Product mode: the same pair of 'DVO' inserts, with PR_COMISSAO_MATERIAL in the
            ' invoice-return row. The PDV row again keeps PR_COMISSAO.
            If cmb_Percentual.Text = "Cadastro do Produto" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                Application.DoEvents()

                ' The return row keeps the gross VL_TOTAL and stores the combined discount
                ' separately, so the net amount is left for later steps to derive.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, " &
                                " DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                " CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, " &
                                " PR_COMISSAO, VL_DESCONTO, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) " &
                                                  "SELECT	" &
                                                  "                        " & Codigo_Usuario & " , 'DVO', " &
                                     "     CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, " &
                                     "CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, " &
                                                  "NR_DOCUMENTO, NR_DOCUMENTO, " &
                                     "   VL_TOTAL         , PR_COMISSAO_MATERIAL, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, " &
                                     "VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES " &
                                "WHERE " & txt_Filtro & "AND NR_DOCUMENTO IS NOT NULL")

                CnBanco.Execute("INSERT INTO DBO.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, X_DEVOLUCAO," &
                                "CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, " &
                                " CD_CME,  CD_CLIENTE, CD_VENDEDOR, " &
                                "   DS_MATERIAL, DS_UNIDADE, " &
                                "  DT_EMISSAO, " &
                                " NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, " &
                                "  VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                " PR_COMISSAO, VL_FRETE_FOB, " &
                                "  VL_DESCONTO," &
                                "         DS_ORIGEM)  SELECT 	" &
                                 "                " & Codigo_Usuario & ",      1, " &
                                 "    CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, " &
                                 " CD_CME,  CD_CLIENTE, CD_VENDEDOR, " &
                                 "   DS_MATERIAL, DS_UNIDADE, " &
                                 "  DT_EMISSAO, " &
                                 " NR_DOCUMENTO, NR_DOCUMENTO, " &
                                 "   NR_QUANTIDADE, " &
                                 "  VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                 " PR_COMISSAO, VL_FRETE_FOB, " &
                                 "  VL_DESCONTO_RATEADO, 'DVO'  " &
                                 "FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_PDV  " &
                            "WHERE " & txt_Filtro)

            End If

            ' "Nota Fiscal" mode. Here the PDV return insert also requires NR_DOCUMENTO IS NOT
            ' NULL, like the invoice-return insert.
            If cmb_Percentual.Text = "Nota Fiscal" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, " &
                                " DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                " CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, " &
                                " PR_COMISSAO, VL_DESCONTO, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) " &
                                                  "SELECT	" &
                                                  "                        " & Codigo_Usuario & " , 'DVO', " &
                                     "     CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, " &
                                     "CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, " &
                                                  "NR_DOCUMENTO, NR_DOCUMENTO, " &
                                     "   VL_TOTAL         , PR_COMISSAO, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, " &
                                     "VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES " &
                                "WHERE " & txt_Filtro & "AND NR_DOCUMENTO IS NOT NULL")

                CnBanco.Execute("INSERT INTO DBO.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, X_DEVOLUCAO," &
                                "CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, " &
                                " CD_CME,  CD_CLIENTE, CD_VENDEDOR, " &
                                "   DS_MATERIAL, DS_UNIDADE, " &
                                "  DT_EMISSAO, " &
                                " NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, " &
                                "  VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                " PR_COMISSAO, VL_FRETE_FOB, " &
                                "  VL_DESCONTO," &
                                "         DS_ORIGEM)  SELECT 	" &
                                 "                " & Codigo_Usuario & ",      1, " &
                                 "    CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, " &
                                 " CD_CME,  CD_CLIENTE, CD_VENDEDOR, " &
                                 "   DS_MATERIAL, DS_UNIDADE, " &
                                 "  DT_EMISSAO, " &
                                 " NR_DOCUMENTO, NR_DOCUMENTO, " &
                                 "   NR_QUANTIDADE, " &
                                 "  VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                 " PR_COMISSAO, VL_FRETE_FOB, " &
                                 "  VL_DESCONTO_RATEADO, 'DVO'  " &
                                 "FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_PDV  " &
                            "WHERE " & txt_Filtro & "AND NR_DOCUMENTO IS NOT NULL")

            End If

            ' The grouped mode writes a single return pass, tagged 'DVF', from its own view.
            If cmb_Percentual.Text = "Agrupamento" Then
                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento."
                Application.DoEvents()

                ' VL_TOTAL_PRODUTOS is net of both discounts, so 500.00 − (20.00 + 30.00) gives
                ' 450.00, while VL_DESCONTO stores the 50.00. The column list names
                ' CD_VENDEDOR_INDICADOR before CD_VENDEDOR and the SELECT follows that order, so
                ' CD_VENDEDOR_AGRUPADO lands in CD_VENDEDOR.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, " &
                               "      DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR_INDICADOR, CD_VENDEDOR, " &
                               "         CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, " &
                               "                                  PR_COMISSAO, VL_DESCONTO, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) " &
                                          "SELECT	" &
                                          "                                  " & Codigo_Usuario & " , 'DVF', " &
                                                  "     CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR_INDICADOR, CD_VENDEDOR_AGRUPADO, " &
                                                  "         CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, " &
                                                  "         NR_DOCUMENTO, NR_DOCUMENTO, " &
                                                  "   VL_TOTAL - (VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM), PR_COMISSAO_AGRUPADO, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, " &
                                                  "VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR " &
                                                  "FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_COMISSOES_AGRUPADA " &
                                "WHERE " & txt_Filtro)
            End If

            ' Payment-form mode: the payment-form percentage fills PR_COMISSAO in both 'DVO'
            ' inserts, the invoice one and the PDV one.
            If cmb_Percentual.Text = "Forma de Pagamento" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, " &
                                " DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                " CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, " &
                                " PR_COMISSAO, VL_DESCONTO, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) " &
                                                  "SELECT	" &
                                                  "                        " & Codigo_Usuario & " , 'DVO', " &
                                     "     CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, " &
                                     "CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, " &
                                                  "NR_DOCUMENTO, NR_DOCUMENTO, " &
                                     "   VL_TOTAL         , PR_COMISSAO_FORMA_PAGAMENTO, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, " &
                                     "VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES " &
                                "WHERE " & txt_Filtro & "AND NR_DOCUMENTO IS NOT NULL")

                CnBanco.Execute("INSERT INTO DBO.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO,  " &
                                "         X_DEVOLUCAO,   " &
                                " CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, " &
                                " CD_CME,  CD_CLIENTE, CD_VENDEDOR, " &
                                "   DS_MATERIAL, DS_UNIDADE, " &
                                "  DT_EMISSAO, " &
                                " NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, " &
                                "  VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                " PR_COMISSAO," &
                                "    VL_FRETE_FOB, " &
                                "  VL_DESCONTO," &
                                "         DS_ORIGEM)  SELECT 	" &
                                    "                " & Codigo_Usuario & ", " &
                                     "  1,     " &
                                     "    CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, " &
                                     " CD_CME,  CD_CLIENTE, CD_VENDEDOR, " &
                                     "   DS_MATERIAL, DS_UNIDADE, " &
                                     "  DT_EMISSAO, " &
                                     " NR_DOCUMENTO, NR_DOCUMENTO, " &
                                     "   NR_QUANTIDADE, " &
                                     "  VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                     " PR_COMISSAO_FORMA_PAGAMENTO," &
                                     "    VL_FRETE_FOB, " &
                                     "  VL_DESCONTO_RATEADO, 'DVO'  " &
                                     "FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_PDV  " &
                                "WHERE " & txt_Filtro)

            End If

            ' Customer mode: PR_COMISSAO_CLIENTE fills PR_COMISSAO in both 'DVO' inserts.
            If cmb_Percentual.Text = "Cadastro do Cliente" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, " &
                                " DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                " CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, " &
                                " PR_COMISSAO, VL_DESCONTO, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) " &
                                                  "SELECT	" &
                                                  "                        " & Codigo_Usuario & " , 'DVO', " &
                                     "     CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, " &
                                     "CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, " &
                                                  "NR_DOCUMENTO, NR_DOCUMENTO, " &
                                     "   VL_TOTAL         , PR_COMISSAO_CLIENTE,  VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, " &
                                     "VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES " &
                                "WHERE " & txt_Filtro & "AND NR_DOCUMENTO IS NOT NULL")

                CnBanco.Execute("INSERT INTO DBO.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO,  " &
                                "         X_DEVOLUCAO, " &
                                " CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, " &
                                " CD_CME, " &
                                " CD_CLIENTE, CD_VENDEDOR, " &
                                "   DS_MATERIAL, DS_UNIDADE, " &
                                "  DT_EMISSAO, " &
                                " NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, " &
                                "  VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                " PR_COMISSAO," &
                                "       VL_FRETE_FOB, " &
                                "  VL_DESCONTO," &
                                "         DS_ORIGEM)  SELECT 	" &
                                    "                " & Codigo_Usuario & ", " &
                                     "  1,           " &
                                     " CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, " &
                                     " CD_CME,  CD_CLIENTE, CD_VENDEDOR, " &
                                     "   DS_MATERIAL, DS_UNIDADE, " &
                                     "  DT_EMISSAO, " &
                                     " NR_DOCUMENTO, NR_DOCUMENTO, " &
                                     " NR_QUANTIDADE, " &
                                     "  VL_UNITARIO, VL_TOTAL_PRODUTOS," &
                                     " PR_COMISSAO_CLIENTE, " &
                                     "   VL_FRETE_FOB, " &
                                     "  VL_DESCONTO_RATEADO, 'DVO'  " &
                                     "FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_PDV  " &
                                "WHERE " & txt_Filtro)

            End If

            ' Reused twice: first as the WHERE clause of each sales lookup in the entry loop, then
            ' as the subquery that selects emitted notes for purchase returns.
            Dim Insert_Item As String = ""

            ' State 1 is adStateOpen. The guard hands Abrir_RecordSet a closed recordset even if
            ' this variable were ever reused.
            If tRecord.State = 1 Then tRecord.Close()

            ' Reads completed entry items (CD_STATUS = 2) that point back to a billing note
            ' through CD_NOTA_FATURAMENTO_DEVOLUCAO and were entered in the range. The aliases
            ' give the columns the names the loop reads, and ISNULL turns a missing document
            ' number into 0.
            StrSQL = "SELECT CD_NOTA_FATURAMENTO_DEVOLUCAO AS CD_LANCAMENTO, CD_ENTRADA AS CD_ENTRADA_DEVOLUCAO, CD_ITEM_DEVOLUCAO, CD_MATERIAL, DT_ENTRADA AS DT_EMISSAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO AS VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, ISNULL(NR_DOCUMENTO, 0) NR_DOCUMENTO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_STATUS = 2) AND (CD_NOTA_FATURAMENTO_DEVOLUCAO IS NOT NULL) AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tRecord, StrSQL)

            StrSQL = String.Empty

            ' With no qualifying entry the loop is skipped, and no 'DVC' rows are written.
            If tRecord.RecordCount > 0 Then
                Do While Not tRecord.EOF
                    ' Each entry row is tied to the sale it reverses by billing note and material,
                    ' giving for example "(CD_LANCAMENTO = 1520) AND (CD_MATERIAL = 33)". The
                    ' field values are concatenated as they come from the recordset.
                    Insert_Item = "(CD_LANCAMENTO = " & tRecord.Fields("CD_LANCAMENTO").Value & ") AND (CD_MATERIAL = " & tRecord.Fields("CD_MATERIAL").Value & ")"

                    ' IsNumeric returns False for a null field. An entry without an item number is
                    ' then matched on note and material alone, and every sales row of that
                    ' material on the note produces a 'DVC' row.
                    If IsNumeric(tRecord.Fields("CD_ITEM_DEVOLUCAO").Value) Then
                        Insert_Item = Insert_Item & " AND (CD_ITEM = " & tRecord.Fields("CD_ITEM_DEVOLUCAO").Value & ")"
                    End If

                    ' These filters follow the 'DVO' pass for company, branch, seller and group;
                    ' entity and region are not applied to the sales lookup.
                    If Trim(ed_Empresa.Text) <> "" Then
                        Insert_Item = Insert_Item & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    End If

                    If Trim(ed_Filial.Text) <> "" Then
                        Insert_Item = Insert_Item & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    End If

                    If Trim(txt_Vendedor.Text) <> "" Then
                        Insert_Item = Insert_Item & " AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
                    End If

                    If Trim(txt_Grupo.Text) <> "" Then
                        Insert_Item = String.Format("{0} AND (CD_GRUPO = {1})", Insert_Item, Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = "))
                    End If

                    ' Only the seller, product and "Nota Fiscal" modes write 'DVC' rows. In the
                    ' other modes the loop still walks every entry without inserting anything.
                    If cmb_Percentual.Text = "Cadastro do Vendedor" Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                        Application.DoEvents()

                        ' Company, customer, seller and percentage come from SRE_REL_FATURAMENTO;
                        ' the launch code (CD_ENTRADA_DEVOLUCAO), date, document, quantity, price
                        ' and amounts come from the entry. The date is a quoted six-digit
                        ' year-month-day text. Doubles print in the current culture, so Replace
                        ' swaps a decimal comma for a point: 100 − (5.5 + 4.5) prints "90", and
                        ' 12.5 prints "12.5", not "12,5". A DBNull in those fields makes CDbl
                        ' throw, which ends the run in the Catch.
                        CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, " &
                                        " DS_ORIGEM, CD_LANCAMENTO,                                 CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                        " CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE,      DT_EMISSAO,                                                     NR_DOCUMENTO,                          NR_CUPOM_FISCAL,                      VL_TOTAL_PRODUTOS,                                                                                                                               " &
                                        " PR_COMISSAO,              VL_DESCONTO,                                                                                                 CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO,     NR_QUANTIDADE,                                                   VL_UNITARIO,                                               VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) " &
                                                                          " SELECT	" &
                                                                          "                        " & Codigo_Usuario & " , 'DVC', " &
                                                 "" & tRecord.Fields("CD_ENTRADA_DEVOLUCAO").Value & ", " &
                                                          "CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                                          "CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, '" & Format(CDate(tRecord.Fields("DT_EMISSAO").Value), "yyMMdd") & "', " &
                                                          "" & tRecord.Fields("NR_DOCUMENTO").Value & ", " & tRecord.Fields("NR_DOCUMENTO").Value & ", " &
                                                 "   " & Replace(CDbl(tRecord.Fields("VL_TOTAL").Value) - (CDbl(tRecord.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(tRecord.Fields("VL_DESCONTO_ITEM").Value)), ",", ".") & ", PR_COMISSAO_VENDEDOR, " & Replace(CDbl(tRecord.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(tRecord.Fields("VL_DESCONTO_ITEM").Value), ",", ".") & ", CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, " & Replace(CDbl(tRecord.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(tRecord.Fields("VL_UNITARIO").Value), ",", ".") & ", VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE " & Insert_Item)

                    End If

                    ' Product mode keeps the sales row's own CD_LANCAMENTO, unlike the seller mode
                    ' above, which stores the entry's code.
                    If cmb_Percentual.Text = "Cadastro do Produto" Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                        Application.DoEvents()

                        ' Same value handling as the seller statement, with PR_COMISSAO_MATERIAL
                        ' as the stored percentage.
                        CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, " &
                                    " DS_ORIGEM, CD_LANCAMENTO,                                 CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                    " CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE,      DT_EMISSAO,                                                     NR_DOCUMENTO,                          NR_CUPOM_FISCAL,                      VL_TOTAL_PRODUTOS,                                                                                                                               " &
                                    " PR_COMISSAO,              VL_DESCONTO,                                                                                                 CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO,     NR_QUANTIDADE,                                                   VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) " &
                                                               "SELECT	" &
                                                               "                        " & Codigo_Usuario & " , 'DVC', " &
                                     "CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                     "CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, '" & Format(CDate(tRecord.Fields("DT_EMISSAO").Value), "yyMMdd") & "', " &
                                        "" & tRecord.Fields("NR_DOCUMENTO").Value & ", " & tRecord.Fields("NR_DOCUMENTO").Value & ", " &
                                        " " & Replace(CDbl(tRecord.Fields("VL_TOTAL").Value) - (CDbl(tRecord.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(tRecord.Fields("VL_DESCONTO_ITEM").Value)), ",", ".") & ", PR_COMISSAO_MATERIAL, " & Replace(CDbl(tRecord.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(tRecord.Fields("VL_DESCONTO_ITEM").Value), ",", ".") & ", CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, " & Replace(CDbl(tRecord.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(tRecord.Fields("VL_UNITARIO").Value), ",", ".") & ", VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE " & Insert_Item)

                    End If

                    ' "Nota Fiscal" mode, with the sales row's PR_COMISSAO as the stored
                    ' percentage.
                    If cmb_Percentual.Text = "Nota Fiscal" Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                        Application.DoEvents()

                        CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, " &
                                    " DS_ORIGEM, CD_LANCAMENTO,                                 CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                    " CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE,      DT_EMISSAO,                                                     NR_DOCUMENTO,                          NR_CUPOM_FISCAL,                      VL_TOTAL_PRODUTOS,                                                                                                                               " &
                                    " PR_COMISSAO,     VL_DESCONTO,                                                                                                 CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO,     NR_QUANTIDADE,                                                   VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) " &
                                                               "SELECT	" &
                                                               "                        " & Codigo_Usuario & " , 'DVC', " &
                                    "CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " &
                                    "CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, '" & Format(CDate(tRecord.Fields("DT_EMISSAO").Value), "yyMMdd") & "', " &
                                        "" & tRecord.Fields("NR_DOCUMENTO").Value & ", " & tRecord.Fields("NR_DOCUMENTO").Value & ", " &
                                       " " & Replace(CDbl(tRecord.Fields("VL_TOTAL").Value) - (CDbl(tRecord.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(tRecord.Fields("VL_DESCONTO_ITEM").Value)), ",", ".") & ", PR_COMISSAO, " & Replace(CDbl(tRecord.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(tRecord.Fields("VL_DESCONTO_ITEM").Value), ",", ".") & ", CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, " & Replace(CDbl(tRecord.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(tRecord.Fields("VL_UNITARIO").Value), ",", ".") & ", VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE " & Insert_Item)

                    End If

                    ' Without this advance the loop would keep reprocessing the first entry and
                    ' never reach EOF.
                    tRecord.MoveNext()
                Loop
            End If

            txt_Filtro_Data = String.Empty

            txt_Filtro = ""
            txt_Filtro = "(DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            Select Case cmb_Relatorio.Text
                Case "Cupom Fiscal"
                    txt_Filtro = txt_Filtro & " AND (CD_TIPO_DEVOLUCAO = 7)"
                Case Else
            End Select

            If Trim(ed_Empresa.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
            End If

            If Trim(txt_Marca.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_MARCA = " & Replace(txt_Marca.Text, ";", " OR CD_MARCA = ") & ")"
            End If

            If Trim(txt_Produto.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_MATERIAL = " & Replace(txt_Produto.Text, ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_SUBGRUPO = " & Replace(txt_SubGrupo.Text, ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_GRUPO = " & Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = ") & ")"
            End If

            If Trim(txt_Veiculo.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_VEICULO = " & Replace(txt_Veiculo.Text, ";", " OR CD_VEICULO = ") & ")"
            End If

            If Trim(txt_Tipo.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_TIPO = " & Replace(txt_Tipo.Text, ";", " OR CD_TIPO = ") & ")"
            End If

            If Trim(txt_Tipo_Embalagem.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_TIPO_EMBALAGEM = " & Replace(txt_Tipo_Embalagem.Text, ";", " OR CD_TIPO_EMBALAGEM = ") & ")"
            End If

            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                txt_Filtro = txt_Filtro & " AND (CD_GRUPO_ENTIDADE = " & Replace(txt_Grupo_Entidade.Text, ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                txt_Filtro = String.Format("{0} AND (CD_GRUPO = {1})", txt_Filtro, Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = "))
            End If

            ' Purchase-return pass. It runs in every mode, after the mode-specific returns.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Devoluções - Compras."
            Application.DoEvents()

            tRecord_Devolucao = New ADODB.Recordset
            ' Per-item WHERE clause for SRE_REL_COMPRAS_DEVOLUCOES, rebuilt for each emitted item.
            Dim Insert_Item_Devolucao As String = String.Empty

            ' Picks emitted notes whose code appears as CD_NOTA_EMITIDA_DEVOLUCAO on completed
            ' entry items entered in the range, so only notes returned during the period are read.
            Insert_Item = "CD_NOTA IN (SELECT CD_NOTA_EMITIDA_DEVOLUCAO FROM " &
                            "DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_STATUS = 2) AND (CD_NOTA_EMITIDA_DEVOLUCAO IS NOT NULL) AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)))"


            With tRecord_Devolucao
                .ActiveConnection = CnBanco
                ' Client cursor again, so the RecordCount test below is valid.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Closes the recordset first if it is already open, so Abrir_RecordSet always
                ' receives it closed.
                If .State = 1 Then .Close()

                ' ISNULL maps a missing item, note or seller code to 0, so the per-item clause and
                ' the seller value spliced into the insert are always numbers. The value columns
                ' are read raw.
                StrSQL = "SELECT ISNULL(CD_ITEM, 0) AS CD_ITEM, ISNULL(CD_NOTA, 0) AS CD_LANCAMENTO, ISNULL(CD_VENDEDOR, 0) AS CD_VENDEDOR, VL_TOTAL, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, PR_COMISSAO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE " & Insert_Item

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tRecord_Devolucao, StrSQL)

                StrSQL = String.Empty

                ' An empty result skips the loop, and no 'DON' rows are written.
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        ' Matches entry items against the emitted note and item, again inside the
                        ' date range, giving for example "(CD_NOTA_EMITIDA_DEVOLUCAO = 88) AND
                        ' (CD_ITEM_DEVOLUCAO = 2) AND (DT_ENTRADA BETWEEN ...)". An item code
                        ' mapped to 0 above matches only entries whose item is 0.
                        Insert_Item_Devolucao = "(CD_NOTA_EMITIDA_DEVOLUCAO = " & .Fields("CD_LANCAMENTO").Value & ") AND " &
                                                "(CD_ITEM_DEVOLUCAO = " & .Fields("CD_ITEM").Value & ") AND " &
                                                "(DT_ENTRADA BETWEEN " &
                                                "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" &
                                                " AND " &
                                                "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                        ' Company, branch, entity, brand, product, subgroup, group, packaging type
                        ' and entity group all narrow this pass.
                        If Trim(ed_Empresa.Text) <> "" Then
                            Insert_Item_Devolucao = Insert_Item_Devolucao & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                        End If

                        If Trim(ed_Filial.Text) <> "" Then
                            Insert_Item_Devolucao = Insert_Item_Devolucao & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                        End If

                        If Trim(txt_Entidade.Text) <> "" Then
                            Insert_Item_Devolucao = Insert_Item_Devolucao & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
                        End If

                        ' Seller codes are matched against CD_VENDEDOR_FATURAMENTO here rather
                        ' than CD_VENDEDOR.
                        If Trim(txt_Vendedor.Text) <> "" Then
                            Insert_Item_Devolucao = Insert_Item_Devolucao & " AND (CD_VENDEDOR_FATURAMENTO = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR_FATURAMENTO = ") & ")"
                        End If

                        If Trim(txt_Marca.Text) <> "" Then
                            Insert_Item_Devolucao = Insert_Item_Devolucao & " AND (CD_MARCA = " & Replace(txt_Marca.Text, ";", " OR CD_MARCA = ") & ")"
                        End If

                        If Trim(txt_Produto.Text) <> "" Then
                            Insert_Item_Devolucao = Insert_Item_Devolucao & " AND (CD_MATERIAL = " & Replace(txt_Produto.Text, ";", " OR CD_MATERIAL = ") & ")"
                        End If

                        If Trim(txt_SubGrupo.Text) <> "" Then
                            Insert_Item_Devolucao = Insert_Item_Devolucao & " AND (CD_SUBGRUPO = " & Replace(txt_SubGrupo.Text, ";", " OR CD_SUBGRUPO = ") & ")"
                        End If

                        If Trim(txt_Grupo.Text) <> "" Then
                            Insert_Item_Devolucao = Insert_Item_Devolucao & " AND (CD_GRUPO = " & Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = ") & ")"
                        End If

                        If Trim(txt_Tipo_Embalagem.Text) <> "" Then
                            Insert_Item_Devolucao = Insert_Item_Devolucao & " AND (CD_TIPO_EMBALAGEM = " & Replace(txt_Tipo_Embalagem.Text, ";", " OR CD_TIPO_EMBALAGEM = ") & ")"
                        End If

                        If Trim(txt_Grupo_Entidade.Text) <> "" Then
                            Insert_Item_Devolucao = Insert_Item_Devolucao & " AND (CD_GRUPO_ENTIDADE = " & Replace(txt_Grupo_Entidade.Text, ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Devoluções - NF Compras."
                        Application.DoEvents()

                        ' Rows tagged 'DON' take CD_ID as the item number and the emitted item's
                        ' seller, 0 when missing, in CD_VENDEDOR. The price table and the
                        ' indicating seller are NULL and the average cost is 0. The values get the
                        ' same decimal-point handling as the 'DVC' rows, and the net total is
                        ' VL_TOTAL − (pro-rated + item discount), so 300 − (10 + 5) gives 285.
                        ' Each matching view row adds one row.
                        CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_RECEBIMENTOS_DEVOLUCOES(CD_USUARIO, " &
                                        " DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, " &
                                        "                         CD_VENDEDOR_INDICADOR, CD_CIDADE,          DS_CIDADE,          CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE,      DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL," &
                                        "                     VL_TOTAL_PRODUTOS,                                                                                                                               PR_COMISSAO," &
                                        "                               VL_DESCONTO," &
                                        "                                                                                       VL_CUSTO_MEDIO,     NR_QUANTIDADE,                                                   VL_UNITARIO," &
                                        "                                               VL_FRETE_FOB) SELECT	" &
                                        "                          " & Codigo_Usuario & " , 'DON', " &
                                        "     CD_LANCAMENTO, CD_ID, " &
                                        "  CD_EMPRESA,            NULL, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, " & .Fields("CD_VENDEDOR").Value & ", NULL," &
                                        " CD_CIDADE_ENTIDADE, DS_CIDADE_ENTIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE,      DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO," &
                                        "   " & Replace(CDbl(.Fields("VL_TOTAL").Value) - (CDbl(.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value)), ",", ".") & ", " & Replace(CDbl(.Fields("PR_COMISSAO").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value), ",", ".") & ", 0             ," &
                                        " " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_UNITARIO").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_FRETE_FOB").Value), ",", ".") & " FROM DBO.SRE_REL_COMPRAS_DEVOLUCOES WHERE " & Insert_Item_Devolucao)


                        ' Moves to the next emitted item; without it the loop would never reach
                        ' EOF.
                        .MoveNext()
                    Loop
                End If

                ' Closed here explicitly; the Finally block still passes the variable, by then set
                ' to Nothing, to Fechar_Recordset.
                .Close()
            End With

            tRecord_Devolucao = Nothing

            txt_Filtro_Data = String.Empty

            ' Ends the loading state that Loading_Inicia(False) began, before the row check that
            ' may leave the method.
            Call Loading_Fim(False)

            ' The report opens only if the work table for the chosen mode has rows for this user.
            ' Return rows do not count toward this check.
            Select Case cmb_Percentual.Text
                Case "Agrupamento"
                    ' Grouped rows live in the grouped table, so that is the table checked in this
                    ' mode. Leaving here keeps the status strip on its last message instead of
                    ' "Pronto.".
                    If Not Busca_RecordCount("TMP_FATURAMENTO_COMISSOES_RECEBIMENTO_AGRUPADA", "CD_USUARIO = " & Codigo_Usuario) Then
                        Exit Sub
                    End If
                ' Every other mode, including a combo text that matched no block, is checked
                ' against the main commission table.
                Case Else
                    If Not Busca_RecordCount("TMP_FATURAMENTO_COMISSOES_RECEBIMENTO", "CD_USUARIO = " & Codigo_Usuario) Then
                        Exit Sub
                    End If
            End Select

            ' With True, the tables are filled and checked but Relatorio is not called, leaving
            ' the caller to use the data.
            If X_Faturamento_Recebimento = False Then
                Call Relatorio()
            End If

            ' Reached only when rows exist, and in the False case only after Relatorio returns.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The exception text is extended with the current method's name, found by reflection,
            ' before going to Trata_Erros together with the form's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        Finally
            ' Runs on every exit from the Try: normal completion, either Exit Sub and any
            ' exception.
            Fechar_Recordset(tRecord)
            Fechar_Recordset(tRecord_Devolucao)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts blank text, or text whose ';'-separated parts each parse as a Long after trimming.
    ''' "3; 7" passes; "3;;7" and "3;" fail on the empty part; "3,7" fails; and "-5" passes, since
    ''' Long.TryParse accepts a sign.
    ''' </summary>
    Private Function Lista_Codigos_Valida(ByVal Texto As String) As Boolean
        ' Blank means "no filter", and the callers then skip the field entirely, so it counts as
        ' valid.
        If Trim(Texto) = "" Then Return True

        Dim Codigo As Long
        ' Split on ';' keeps empty pieces, which is why a doubled or trailing separator fails
        ' instead of being ignored.
        For Each Parte As String In Texto.Split(";"c)
            ' TryParse also rejects values outside the Long range, such as a twenty-digit code, so
            ' such text never reaches the SQL clauses built from these boxes.
            If Not Long.TryParse(Parte.Trim(), Codigo) Then Return False
        Next

        ' Reached only when every part parsed.
        Return True
    End Function

End Class
