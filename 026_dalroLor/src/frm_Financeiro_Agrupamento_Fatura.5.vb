' Turns the current user's staged receivable parcels, held in TMP_BOLETOS_AGRUPADOS and shown in
' dgv_Titulos, into grouped receivable titles, then into bank slips and a slip report.
' Agrupa_Titulos first checks the form fields and the configured grouping rules. It then copies
' grid edits back to the staging table, reloads only the flagged rows and sorts them by the chosen
' grouping key. It walks the rows in that order, opening a new title in
' TBL_FINANCEIRO_TITULOS_ARECEBER whenever the key changes and linking each source parcel to the
' title of its group. That phase is committed in one transaction; a second transaction asks the
' Boleto object for a nosso número per row, and a duplicate-number check on TMP_BOLETOS decides
' whether the report opens.
#Region "Imports"

Imports ADODB

Imports System.Data.Common


#End Region

Partial Public Class frm_Financeiro_Agrupamento_Fatura
    Inherits Form

    ''' <summary>
    ''' Aliases the ADO cursor-type value so the Recordset.Open calls below can pass it by its short
    ''' classic name; every new-title recordset in this file is opened with this dynamic cursor.
    ''' </summary>
    Private Const adOpenDynamic As ADODB.CursorTypeEnum = ADODB.CursorTypeEnum.adOpenDynamic
    ''' <summary>
    ''' Aliases the pessimistic lock type, paired with the dynamic cursor in every Open call that
    ''' inserts a new grouped title.
    ''' </summary>
    Private Const adLockPessimistic As ADODB.LockTypeEnum = ADODB.LockTypeEnum.adLockPessimistic

#Region "Procedimentos"

    ''' <summary>
    ''' Runs the whole grouping: field validation, grid-to-staging sync, reload, rule checks,
    ''' creation of grouped titles and parcels, nosso número generation and the report. Within this
    ''' method the only database write before the confirmation dialog is the grid-to-staging sync.
    ''' After Transacao_Iniciar, any exception reaches the outer Catch, which calls
    ''' Transacao_Cancelar before reporting the error.
    ''' </summary>
    Private Sub Agrupa_Titulos()
        Try
            ' With no rows there is nothing to group. The same test is repeated after the reload,
            ' because the reload keeps only rows still flagged and still carrying a positive
            ' balance.
            If dgv_Titulos.RowCount <= 0 Then Exit Sub

            ' None of these field checks aborts by itself: each only attaches a message to its
            ' control through the shared ErrorProvider. Verifica_ErrorProvider further down
            ' decides whether to stop, so the user sees every missing field at once.
            If Not IsNumeric(txt_Carteira_Boleto.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira_Boleto, "O Código da Carteira do Boleto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Convenio.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_NrNosso_Numero.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrNosso_Numero, "O Nosso Número é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_NrCopias.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrCopias, "O Número de Cópias é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' When X_Utiliza_FrPagto is set, grouping methods 2 and 4 copy each row's payment form
            ' into this field, so the typed code is demanded only when the flag is off.
            If Not X_Utiliza_FrPagto Then
                If Not IsNumeric(txt_FrPagto_Boleto.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto_Boleto, "O Código da Forma de Pagamento do Boleto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' When Get_Situacao_Periodo_Contabil_Fiscal returns True for the typed emission date,
            ' the method ends here with no message of its own. An empty or invalid date skips this
            ' check; an empty emission date is filled from the server date further down.
            If IsDate(txt_DtEmissao.Text) AndAlso Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, txt_DtEmissao.Text) Then
                Exit Sub
            End If

            ' Same period check for the typed due date; an invalid due date is not checked here
            ' and is passed on as typed to the parcel generation.
            If IsDate(txt_DtVencimento.Text) AndAlso Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, txt_DtVencimento.Text) Then
                Exit Sub
            End If

            ' Stops when any control on the form still carries an error, whether set by the checks
            ' above or earlier, and moves focus to the first such control.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' These four variables hold the previous row's grouping keys. Their starting values (0
            ' and 01/01/1900) make the first row always differ, so it opens the first group;
            ' Ls_Cliente = 0 also tells the close-group blocks there is no earlier group to
            ' finish.
            Dim Ls_Cliente As Long = 0
            Dim Ls_Forma_Pagamento As Long = 0
            Dim Ls_DtEmissao As String = "01/01/1900"
            Dim Ls_DtVencimento As String = "01/01/1900"
            Dim Li_Loop As Integer = 0
            ' Monetary totals here are Strings holding numbers; VB converts them implicitly
            ' wherever they are compared with 0.0, concatenated into text or passed to CDec.
            Dim Ls_Valor_Total As String = CDec(0)
            ' Ls_Juros is the text buffer for the group being built: Doc/Par entries such as
            ' 1520/2;, followed, when the group closes, by its interest and fine, before it is
            ' appended to the title's DS_OBS.
            Dim Ls_Juros As String = ""
            ' Document number given to new titles when no numeric starting number is configured;
            ' in that case each title's NR_DOCUMENTO is overwritten with its own CD_LANCAMENTO
            ' right after the insert.
            Dim Ls_NmDocumento As String = "99999"
            ' Key of the most recently created grouped title. Every processed parcel is linked to
            ' it, and it names the title whose observation is completed when a group closes.
            Dim Ls_Cd_Lancamento As Long = 0
            Dim Ls_Loop_Lancamentos() As String
            ' Ls_Cd_Lancamentos_Agrupados collects each new title key as a #key piece, e.g.
            ' #101#102, later turned into the grid filter and the report options.
            ' Ls_Cd_Lancamentos_Parcelas collects an OR list of the source parcels.
            Dim Ls_Cd_Lancamentos_Agrupados As String = ""
            Dim Ls_Cd_Lancamentos_Parcelas As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando Número Inicial Fatura Agrupada."
            Application.DoEvents()

            ' Reads the next grouped-invoice number configured for this company and branch. A
            ' numeric value switches on sequential numbering for NR_DOCUMENTO, and the advanced
            ' value is written back after the loop.
            Dim Ls_Numero_Inicial_Fatura_Agrupada As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_INICIAL_FATURA_AGRUPADA", "TBL_FINANCEIRO_CONFIGURACOES", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")

            If IsNumeric(Ls_Numero_Inicial_Fatura_Agrupada) Then
                Ls_NmDocumento = Ls_Numero_Inicial_Fatura_Agrupada
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual Servidor."
            Application.DoEvents()
            ' Busca_DataHora_Servidor is called with 1 for the date that becomes the default
            ' emission date.
            Dim Ldt_Servidor_Data_Atual As Date = Funcoes.Busca_DataHora_Servidor(1)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data para Atualização."
            Application.DoEvents()
            ' Called with 4 for the value stored in DT_ATUALIZACAO of every title created in this
            ' run, so all of them share one timestamp.
            Dim Ldt_DtAtualizacao As DateTime = Funcoes.Busca_DataHora_Servidor(4)

            ' An empty or invalid emission date is replaced by the server date, so every new title
            ' gets a launch and emission date even when the field was left blank.
            If Not IsDate(txt_DtEmissao.Text) Then
                txt_DtEmissao.Text = Ldt_Servidor_Data_Atual
            End If

            Dim Ls_VendaAnt_YYYYMM As String = ""
            Dim Ls_EmissaoAnt_YYYYMM As String = ""

            ' Grid edits live only in the bound DataSet. They are written to the staging table
            ' before the reload below; without this, Ds_Titulos.Clear would discard them and
            ' grouping would use the old balances, interest, fines and flags.
            If dgv_Titulos.IsCurrentCellDirty = True Or Ds_Titulos.HasChanges = True Then
                ' EndEdit commits the cell still being edited, so its value is what the update
                ' loop reads.
                dgv_Titulos.EndEdit()
                Dim Cb_Atualiza As New OleDb.OleDbCommandBuilder(Dt_Adapter)
                Dim Dt_Tabela_Alterada As System.Data.DataTable = Ds_Titulos.Tables(0).GetChanges
                For Li_Loop = 0 To dgv_Titulos.RowCount - 1
                    ' Decimal cells become text in the current culture, so a comma separator is
                    ' swapped for a dot to form a SQL numeric literal, e.g. 12,50 becomes 12.50.
                    ' The grouping checkbox becomes 1 or 0, and each update is limited to one
                    ' parcel of the current user.
                    CnBanco.Execute("UPDATE DBO.TMP_BOLETOS_AGRUPADOS SET " &
                                    "VL_SALDO = " & Replace(dgv_Titulos.Rows(Li_Loop).Cells("VL_SALDO").Value, ",", ".") & "," &
                                    "VL_JUROS = " & Replace(dgv_Titulos.Rows(Li_Loop).Cells("VL_JUROS").Value, ",", ".") & "," &
                                    "VL_MULTA = " & Replace(dgv_Titulos.Rows(Li_Loop).Cells("VL_MULTA").Value, ",", ".") & "," &
                                    "X_AGRUPAR = " & Convert.ToInt32(dgv_Titulos.Rows(Li_Loop).Cells("X_AGRUPAR").Value) &
                                    " WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_LANCAMENTO").Value &
                                    " AND NR_PARCELA = " & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value &
                                    " AND CD_USUARIO = " & Variaveis.Codigo_Usuario)
                Next
            End If

            Dim Ls_sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Títulos."
            Application.DoEvents()
            ' Clearing first keeps rows from the previous load from surviving next to the freshly
            ' read ones.
            Ds_Titulos.Clear()
            ' Only rows with a real title key, a positive balance and the grouping flag set are
            ' reloaded, so the loop below sees just the parcels the user chose. CD_SACADO ordering
            ' is the default before the method-specific sort is applied.
            Ls_sql = "SELECT * FROM DBO.TMP_BOLETOS_AGRUPADOS" &
                     " WHERE (CD_LANCAMENTO > 0)" &
                     " AND (VL_SALDO > 0)" &
                     " AND (X_AGRUPAR = 1)" &
                     " AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")" &
                     " ORDER BY CD_SACADO"

            ' Set_Data_Pesquisa fills Ds_Titulos under the table name DBO.TMP_BOLETOS_AGRUPADOS,
            ' the same name every Compute call below uses.
            Procedures.Set_Data_Pesquisa(Ls_sql, Ds_Titulos, "DBO.TMP_BOLETOS_AGRUPADOS", 0)

            ' The grid, navigator and binding source are rebound to the refreshed data so the row
            ' indexes used below match the reloaded table.
            Bs_Titulos.DataSource = Ds_Titulos
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").TableName
            nav_Bar.BindingSource = Bs_Titulos
            dgv_Titulos.DataSource = Bs_Titulos

            If dgv_Titulos.RowCount <= 0 Then Exit Sub

            ' Unless configuration allows regrouping, Existe_Fatura_Agrupada decides whether the
            ' selection already holds grouped parcels; a True result ends the method here.
            If Not X_Permite_Agrupar_Fatura_Ja_Agrupada Then
                If Existe_Fatura_Agrupada() = True Then
                    Exit Sub
                End If
            End If

            Dim Ls_YYYYMM_Vencimento As String = ""

            ' Each row is compared with the previous row's year-month, so all rows must share one
            ' month; e.g. 202403, 202403, 202404 stops at the third row. The first row only seeds
            ' the comparison because the stored value starts empty.
            If X_Permite_Agrupar_Meses_Diferentes = False Then
                'Valida Meses de Vencimento Diferentes
                For Li_Loop = 0 To dgv_Titulos.RowCount - 1
                    If Trim(Ls_YYYYMM_Vencimento) <> "" Then
                        If Ls_YYYYMM_Vencimento <> Format(dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value, "yyyyMM") Then
                            MsgBox("AGRUPAMENTO DE TITULOS NÃO PERMITIDO PARA TÍTULOS COM VENCIMENTO EM MESES DIFERENTES!" & vbCrLf & "VERIFIQUE CONFIGURAÇÕES FINANCEIRAS.", vbExclamation, My.Application.Info.Title)
                            Exit Sub
                        End If
                    End If
                    Ls_YYYYMM_Vencimento = Format(dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value, "yyyyMM")
                Next
            End If

            ' Same rule for emission dates: one differing emission month anywhere in the selection
            ' blocks the whole grouping.
            If X_Permite_Agrupar_Meses_Emissao_Diferentes = False Then
                'Valida Meses de Emissão Diferentes
                For Li_Loop = 0 To dgv_Titulos.RowCount - 1
                    If Trim(Ls_EmissaoAnt_YYYYMM) <> "" Then
                        If Ls_EmissaoAnt_YYYYMM <> Format(dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value, "yyyyMM") Then
                            MsgBox("AGRUPAMENTO DE TITULOS NÃO PERMITIDO PARA TÍTULOS COM EMISSÃO EM MESES DIFERENTES!" & vbCrLf & "VERIFIQUE CONFIGURAÇÕES FINANCEIRAS.", vbExclamation, My.Application.Info.Title)
                            Exit Sub
                        End If
                    End If
                    Ls_EmissaoAnt_YYYYMM = Format(dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value, "yyyyMM")
                Next
            End If

            ' Collects every row's vendor, counting a non-numeric vendor as 0, and then counts the
            ' distinct values. Despite its name, duplicati holds one entry per distinct vendor, so
            ' vendors 5, 5 and an empty one give two groups and block the grouping.
            If X_Controlar_Vendedor = True Then

                Dim CdVendedor_Selecionado As New List(Of String)
                Dim Ls_Verifica_Duplicidade_CdVendedor As Boolean = False
                For Li_Loop = 0 To dgv_Titulos.RowCount - 1
                    If IsNumeric(dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value) Then
                        ' Numeric vendor codes are kept as their text, so 5 and 05 count as
                        ' different vendors only if the cells hold different text.
                        CdVendedor_Selecionado.Add(New String(dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value.ToString))
                    Else
                        ' Rows without a vendor count as vendor 0, so mixing them with rows of one
                        ' real vendor still counts as two vendors.
                        CdVendedor_Selecionado.Add(New String("0"))
                    End If
                Next

                If CdVendedor_Selecionado.Count > 0 Then

                    Dim itemsToMatch As List(Of String) = CdVendedor_Selecionado
                    ' Lowercasing makes the distinct count case-insensitive; numeric codes are
                    ' unaffected.
                    itemsToMatch = itemsToMatch.ConvertAll(Of String)(Function(low) low.ToLowerInvariant())

                    Dim duplicati = From Valor In itemsToMatch
                                    Group By Valor Into Group
                                    Select New With {Valor}

                    ' More than one distinct value means more than one vendor; the message shows
                    ' how many were found.
                    If duplicati.Count > 1 Then
                        MsgBox("AGRUPAMENTO DE TITULOS NÃO PERMITIDO PARA MAIS DE UM VENDEDOR DE ACORDO COM AS CONFIGURAÇÕES FINANCEIRAS!" & vbCrLf &
                               "SELECIONE TITULOS DE APENAS UM VENDEDOR ESPECÍFICO." & vbCrLf &
                                "VENDEDORES SELECIONADOS: " & duplicati.Count, vbExclamation, My.Application.Info.Title)
                        Ls_Verifica_Duplicidade_CdVendedor = True
                    End If

                End If

                ' The list is released before the abort test so it is emptied whichever way the
                ' check ended.
                CdVendedor_Selecionado.Clear()
                CdVendedor_Selecionado = Nothing

                'Se Algum Título possuir Mais de Um Vendedor Não Vai Dar Sequência ao Processamento
                If Ls_Verifica_Duplicidade_CdVendedor = True Then
                    Exit Sub
                End If

            End If

            ' The sort puts rows with equal grouping keys next to each other. The loop below
            ' detects a new group only by comparing a row with the row just before it, so without
            ' this order one customer could receive several titles.
            Select Case cmb_Metodo_Agrupamento.SelectedIndex
                Case 0
                    'CD_SACADO
                    Bs_Titulos.Sort = "CD_SACADO"
                    dgv_Titulos.DataSource = Bs_Titulos
                Case 1
                    'CD_SACADO, DT_EMISSAO
                    Bs_Titulos.Sort = "CD_SACADO, DT_EMISSAO"
                    dgv_Titulos.DataSource = Bs_Titulos
                Case 2
                    'CD_SACADO, CD_FORMA_PAGAMENTO
                    Bs_Titulos.Sort = "CD_SACADO, CD_FORMA_PAGAMENTO"
                    dgv_Titulos.DataSource = Bs_Titulos
                Case 3
                    'CD_SACADO, DT_EMISSAO e CD_FORMA_PAGAMENTO
                    Bs_Titulos.Sort = "CD_SACADO, DT_EMISSAO, CD_FORMA_PAGAMENTO"
                    dgv_Titulos.DataSource = Bs_Titulos
                Case 4
                    'CD_SACADO, DT_VENCIMENTO e CD_FORMA_PAGAMENTO
                    Bs_Titulos.Sort = "CD_SACADO, DT_VENCIMENTO, CD_FORMA_PAGAMENTO"
                    dgv_Titulos.DataSource = Bs_Titulos
            End Select

            ' Sum of all reloaded balances, formatted with Standard (thousands separators and two
            ' decimals in the current culture), shown in the confirmation prompt.
            Dim ls_Total_Agrupamento As String = Format(Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO)", ""), "Standard")
            Dim ls_Total_Juros As String = CDec(0)
            Dim ls_Total_Multa As String = CDec(0)
            Dim ls_Juros_Anterior As String = CDec(0)
            Dim ls_Multa_Anterior As String = CDec(0)
            Dim ls_Total_Juros_Calculado As String = CDec(0)
            Dim Ld_Total_Comissao_Parcela As Decimal = CDec(0)

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels without
            ' writing anything further.
            If MsgBox("Confirma Geração de Boletos Agrupados? " & vbCrLf & "Valor Total: " & ls_Total_Agrupamento, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Writes from here to Transacao_Finalizar belong to one transaction; if it cannot
            ' start, the method stops before creating any title.
            If Not Procedures.Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            Dim Ls_NmDocumento_Numeracao_Agrupamento As String = ""

            ' Trace for method 0 with sorted customers 7, 7, 9: row 0 opens title A with both
            ' balances of customer 7; row 1 only adds its Doc/Par entry; row 2 sees 9 differ from
            ' 7, finishes A's observation with customer 7's interest and fine, then opens title B.
            ' B is finished after the loop.
            For Li_Loop = 0 To dgv_Titulos.RowCount - 1

                ' Only flagged rows create titles and links; the key bookkeeping after this If
                ' runs for every row either way.
                If dgv_Titulos.Rows(Li_Loop).Cells("X_AGRUPAR").Value = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando a Parcela do Título Original do Boleto."
                    Application.DoEvents()

                    ' Stamps the source parcel with the current user and the database clock inside
                    ' the transaction.
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET " &
                                    "DT_ATUALIZACAO = GETDATE(), CD_USUARIOAT = " & Variaveis.Codigo_Usuario &
                                    " WHERE (CD_LANCAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_LANCAMENTO").Value &
                                    " AND NR_PARCELA = " & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ")")

                    ' Each Case computes the group sums for the current row's key, closes the
                    ' previous group's observation when the key changed, adds this row to the
                    ' Doc/Par list, and creates the group's title on its first row.
                    Select Case cmb_Metodo_Agrupamento.SelectedIndex
                        Case 0
                            'CD_SACADO
                            Ls_Valor_Total = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value)
                            ' Sum of VL_SALDO_CALCULADO for the group, passed as the third
                            ' argument of Gerar_Parcelas_CR.
                            ls_Total_Juros_Calculado = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO_CALCULADO)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value)
                            ' The previous group's interest and fine are saved before the
                            ' recompute below overwrites them, because the close-group block that
                            ' follows must write the previous group's values onto the previous
                            ' title.
                            ls_Juros_Anterior = ls_Total_Juros
                            ls_Multa_Anterior = ls_Total_Multa
                            ls_Total_Juros = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_JUROS)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value)
                            ls_Total_Multa = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_MULTA)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value)
                            ' Commission for the whole group, passed to parcel generation as its
                            ' last argument.
                            Ld_Total_Comissao_Parcela = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_COMISSAO_PARCELA)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value)

                            ' A sum that did not come back as a number falls back to 0, so the
                            ' later > 0.0 tests and the final observation text still work.
                            If Not IsNumeric(ls_Total_Juros) Then
                                ls_Total_Juros = CDec(0)
                            End If
                            If Not IsNumeric(ls_Total_Multa) Then
                                ls_Total_Multa = CDec(0)
                            End If

                            ' Runs only when a group ends: never on the first row (Ls_Cliente
                            ' still 0) and only when the customer changed. It appends the finished
                            ' group's totals, e.g. " Juros: 3,20 Multa: 1,00", to the Doc/Par
                            ' list, adds the whole text to the previous title's DS_OBS and empties
                            ' the buffer for the new group.
                            If Ls_Cliente <> 0 Then
                                If Ls_Cliente <> dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value Then
                                    If Ls_Cd_Lancamento > 0.0 Then
                                        If ls_Juros_Anterior > 0.0 Then
                                            Ls_Juros = Ls_Juros & " Juros: " & ls_Juros_Anterior
                                        End If
                                        If ls_Multa_Anterior > 0.0 Then
                                            Ls_Juros = Ls_Juros & " Multa: " & ls_Multa_Anterior
                                        End If
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Boleto Agrupado do Título."
                                        Application.DoEvents()
                                        ' Apostrophes are doubled so the text stays one SQL string
                                        ' literal; the text is appended to the label written at
                                        ' insert time.
                                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET " &
                                                        "DS_OBS = DS_OBS + '" & Replace(Ls_Juros, "'", "''") & "'" &
                                                        " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                                        Ls_Juros = String.Empty
                                    End If
                                End If
                            End If

                            ' Each source parcel adds doc/parcel; to the observation list, e.g.
                            ' 1520/2;. With X_Numero_NFSe_Agrupamento_Fatura set, the service
                            ' invoice number replaces the document number when the row has one.
                            If Not X_Numero_NFSe_Agrupamento_Fatura Then
                                Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_DOCUMENTO").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                            Else
                                If IsDBNull(dgv_Titulos.Rows(Li_Loop).Cells("NR_NUMERO_NFSE").Value) = False Then
                                    Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_NUMERO_NFSE").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                                Else
                                    Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_DOCUMENTO").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                                End If
                            End If

                            ' A row starts a new title when its customer differs from the previous
                            ' row's; the first row always does because Ls_Cliente starts at 0.
                            If Ls_Cliente <> dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value Then
                                ' The title is created only for a positive group total; since only
                                ' rows with a positive balance were reloaded, a group's sum is
                                ' positive.
                                If Ls_Valor_Total > 0.0 Then
                                    'Grava Titulos_Receber'
                                    Dim oRs As New Recordset
                                    ' A client-side cursor on the shared connection; this
                                    ' recordset is used only to insert one row.
                                    oRs.ActiveConnection = CnBanco
                                    oRs.CursorLocation = adUseClient
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Título."
                                    Application.DoEvents()
                                    ' 1 is the ADO open state, so the recordset is closed first if
                                    ' it is somehow already open.
                                    If oRs.State = 1 Then oRs.Close()
                                    ' The CD_LANCAMENTO = 0 query serves as an empty template
                                    ' carrying the table's columns for AddNew; the key read back
                                    ' after Update is then taken as the new title's CD_LANCAMENTO.
                                    Ls_sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = 0)"
                                    oRs.Open(Ls_sql, , adOpenDynamic, adLockPessimistic)
                                    Ls_sql = String.Empty
                                    oRs.AddNew()
                                    oRs.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    oRs.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    oRs.Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    oRs.Fields("CD_CLIENTE").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value
                                    oRs.Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                                    ' Either the next configured grouped-invoice number or the
                                    ' placeholder, which is replaced by the title key further
                                    ' down.
                                    oRs.Fields("NR_DOCUMENTO").Value = Ls_NmDocumento
                                    oRs.Fields("DS_ESPECIE").Value = "NF"
                                    ' Launch and emission dates come from the form field, not from
                                    ' the source rows, so every title of one run shares them.
                                    oRs.Fields("DT_LANCAMENTO").Value = txt_DtEmissao.Text
                                    oRs.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                                    oRs.Fields("CD_CARTEIRA").Value = txt_Carteira_Boleto.Text
                                    oRs.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto_Boleto.Text
                                    ' DS_OBS starts with this label; the Doc/Par list plus
                                    ' interest and fine are appended when the group closes, either
                                    ' inside the loop or after it.
                                    oRs.Fields("DS_OBS").Value = "Faturas Agrupadas [Doc/Par]: "
                                    oRs.Fields("DS_REFERENTE").Value = "Gerado Múltiplos Títulos"
                                    ' The String total is converted to Decimal for the title
                                    ' value.
                                    oRs.Fields("VL_TITULO").Value = CDec(Ls_Valor_Total)
                                    oRs.Fields("CD_ORIGEM_DADOS").Value = EnumOrigemDados.Boleto_Agrupado
                                    oRs.Fields("DT_ATUALIZACAO").Value = Ldt_DtAtualizacao

                                    ' Method 0 only: without vendor control the customer's own
                                    ' vendor is stored; with it, the row's vendor is preferred and
                                    ' the customer's vendor is the fallback.
                                    If X_Controlar_Vendedor = False Then
                                        If IsNumeric(dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR_SACADO").Value) Then
                                            oRs.Fields("CD_VENDEDOR").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR_SACADO").Value
                                        End If
                                    Else
                                        If IsNumeric(dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value) Then
                                            oRs.Fields("CD_VENDEDOR").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value
                                        ElseIf IsNumeric(dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR_SACADO").Value) Then
                                            oRs.Fields("CD_VENDEDOR").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR_SACADO").Value
                                        End If
                                    End If

                                    ' Update writes the new title inside the open transaction.
                                    oRs.Update()

                                    ' From here on every processed parcel of this group is linked
                                    ' to this key.
                                    Ls_Cd_Lancamento = oRs.Fields("CD_LANCAMENTO").Value

                                    'GERAR REGISTROS DE PARCELAS
                                    Funcoes.Gerar_Parcelas_CR(Ls_Cd_Lancamento, Ls_Valor_Total, ls_Total_Juros_Calculado, dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_MELHOR_DIA").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_MELHOR_DIA_FORMA_PAGAMENTO").Value, X_Validar_Melhor_Forma_Pagamento, txt_DtVencimento.Text, txt_DtEmissao.Text, txt_FrPagto_Boleto.Text, 0, 0, txt_Carteira_Boleto.Text, Ld_Total_Comissao_Parcela)

                                    'GERAR CODIGOS DOS LANCAMENTOS PARA GRAVAR NA TABELA ENCADEADORA TITULOS AGRUPADOS
                                    Ls_Cd_Lancamentos_Agrupados = Ls_Cd_Lancamentos_Agrupados & "#" & Ls_Cd_Lancamento

                                    ' With a numeric starting number, each title takes the next
                                    ' number: a start of 500 gives 500, 501 and 502 to three
                                    ' groups, the text being converted for the addition and stored
                                    ' back. Otherwise the placeholder document number is replaced
                                    ' by the title's own key.
                                    If IsNumeric(Ls_Numero_Inicial_Fatura_Agrupada) Then
                                        Ls_Numero_Inicial_Fatura_Agrupada = Ls_Numero_Inicial_Fatura_Agrupada + 1
                                        Ls_NmDocumento = Ls_Numero_Inicial_Fatura_Agrupada
                                    Else
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Nr. Documento do Título."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                                                       "SET NR_DOCUMENTO = " & Ls_Cd_Lancamento &
                                                       " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                                    End If

                                    oRs = Nothing

                                End If

                            End If

                        ' Groups by customer and emission date. The date is quoted as text inside
                        ' the Compute filter, in the cell value's default string form.
                        Case 1
                            'CD_SACADO, DT_EMISSAO
                            Ls_Valor_Total = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_EMISSAO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value & "'")
                            ' Same five group sums as method 0, each filtered by customer and
                            ' emission date.
                            ls_Total_Juros_Calculado = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO_CALCULADO)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_EMISSAO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value & "'")
                            ls_Juros_Anterior = ls_Total_Juros
                            ls_Multa_Anterior = ls_Total_Multa
                            ls_Total_Juros = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_JUROS)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_EMISSAO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value & "'")
                            ls_Total_Multa = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_MULTA)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_EMISSAO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value & "'")
                            Ld_Total_Comissao_Parcela = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_COMISSAO_PARCELA)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_EMISSAO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value & "'")

                            If Not IsNumeric(ls_Total_Juros) Then
                                ls_Total_Juros = CDec(0)
                            End If
                            If Not IsNumeric(ls_Total_Multa) Then
                                ls_Total_Multa = CDec(0)
                            End If

                            If Ls_Cliente <> 0 Then
                                ' The previous group closes when either the customer or the
                                ' emission date changed; both previous keys were stored at the end
                                ' of the previous iteration.
                                If Ls_Cliente <> dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value Or Ls_DtEmissao <> dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value Then
                                    If Ls_Cd_Lancamento > 0.0 Then
                                        If ls_Juros_Anterior > 0.0 Then
                                            Ls_Juros = Ls_Juros & " Juros: " & ls_Juros_Anterior
                                        End If
                                        If ls_Multa_Anterior > 0.0 Then
                                            Ls_Juros = Ls_Juros & " Multa: " & ls_Multa_Anterior
                                        End If
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Boleto Agrupado do Título."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET " &
                                                        "DS_OBS = DS_OBS + '" & Replace(Ls_Juros, "'", "''") & "'" &
                                                        " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                                        Ls_Juros = String.Empty
                                    End If
                                End If
                            End If
                            ' This method always lists NR_DOCUMENTO, whatever
                            ' X_Numero_NFSe_Agrupamento_Fatura says.
                            Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_DOCUMENTO").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"

                            ' Same key test as the close block, so the title is created on the
                            ' first row of each customer and emission-date pair.
                            If Ls_DtEmissao <> dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value Or Ls_Cliente <> dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value Then
                                If Ls_Valor_Total > 0.0 Then
                                    'Grava Titulos_Receber'
                                    Dim oRs As New Recordset
                                    oRs.ActiveConnection = CnBanco
                                    oRs.CursorLocation = adUseClient
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Título."
                                    Application.DoEvents()
                                    If oRs.State = 1 Then oRs.Close()
                                    Ls_sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = 0)"
                                    oRs.Open(Ls_sql, , adOpenDynamic, adLockPessimistic)
                                    Ls_sql = String.Empty
                                    oRs.AddNew()
                                    oRs.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    oRs.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    oRs.Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    oRs.Fields("CD_CLIENTE").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value
                                    oRs.Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                                    oRs.Fields("NR_DOCUMENTO").Value = Ls_NmDocumento
                                    oRs.Fields("DS_ESPECIE").Value = "NF"
                                    oRs.Fields("DT_LANCAMENTO").Value = txt_DtEmissao.Text
                                    oRs.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                                    oRs.Fields("CD_CARTEIRA").Value = txt_Carteira_Boleto.Text
                                    oRs.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto_Boleto.Text
                                    oRs.Fields("DS_OBS").Value = "Faturas Agrupadas [Doc/Par]: "
                                    oRs.Fields("DS_REFERENTE").Value = "Gerado Múltiplos Títulos"
                                    oRs.Fields("VL_TITULO").Value = CDec(Ls_Valor_Total)
                                    oRs.Fields("CD_ORIGEM_DADOS").Value = EnumOrigemDados.Boleto_Agrupado
                                    oRs.Fields("DT_ATUALIZACAO").Value = Ldt_DtAtualizacao

                                    ' In methods 1 to 4 only the row's own vendor is stored, and
                                    ' only under vendor control; there is no fallback to the
                                    ' customer's vendor as in method 0.
                                    If X_Controlar_Vendedor = True Then
                                        If IsNumeric(dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value) Then
                                            oRs.Fields("CD_VENDEDOR").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value
                                        End If
                                    End If

                                    oRs.Update()

                                    Ls_Cd_Lancamento = oRs.Fields("CD_LANCAMENTO").Value

                                    'GERAR REGISTROS DE PARCELAS
                                    Funcoes.Gerar_Parcelas_CR(Ls_Cd_Lancamento, Ls_Valor_Total, ls_Total_Juros_Calculado, dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_MELHOR_DIA").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_MELHOR_DIA_FORMA_PAGAMENTO").Value, X_Validar_Melhor_Forma_Pagamento, txt_DtVencimento.Text, txt_DtEmissao.Text, txt_FrPagto_Boleto.Text, 0, 0, txt_Carteira_Boleto.Text, Ld_Total_Comissao_Parcela)

                                    'GERAR CODIGOS DOS LANCAMENTOS PARA GRAVAR NA TABELA ENCADEADORA TITULOS AGRUPADOS
                                    Ls_Cd_Lancamentos_Agrupados = Ls_Cd_Lancamentos_Agrupados & "#" & Ls_Cd_Lancamento

                                    If IsNumeric(Ls_Numero_Inicial_Fatura_Agrupada) Then
                                        Ls_Numero_Inicial_Fatura_Agrupada = Ls_Numero_Inicial_Fatura_Agrupada + 1
                                        Ls_NmDocumento = Ls_Numero_Inicial_Fatura_Agrupada
                                    Else
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Nr. Documento do Título."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                                                       "SET NR_DOCUMENTO = " & Ls_Cd_Lancamento &
                                                       " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                                    End If

                                    oRs = Nothing

                                End If

                            End If

                        ' Groups by customer and payment form.
                        Case 2
                            'CD_SACADO, CD_FORMA_PAGAMENTO
                            If X_Utiliza_FrPagto Then
                                ' With X_Utiliza_FrPagto set, every row overwrites the payment
                                ' form field and label, so each group's title and its parcels use
                                ' that group's payment form; after the loop the field shows the
                                ' last row's form.
                                txt_FrPagto_Boleto.Text = dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value
                                lbl_FrPagto_Boleto.Text = dgv_Titulos.Rows(Li_Loop).Cells("DS_FORMA_PAGAMENTO").Value
                            End If
                            ' Sums filtered by customer and payment form; CD_FORMA_PAGAMENTO is
                            ' placed in the filter unquoted, as a number.
                            Ls_Valor_Total = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            ls_Total_Juros_Calculado = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO_CALCULADO)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            ls_Juros_Anterior = ls_Total_Juros
                            ls_Multa_Anterior = ls_Total_Multa
                            ls_Total_Juros = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_JUROS)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            ls_Total_Multa = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_MULTA)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            Ld_Total_Comissao_Parcela = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_COMISSAO_PARCELA)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)

                            If Not IsNumeric(ls_Total_Juros) Then
                                ls_Total_Juros = CDec(0)
                            End If
                            If Not IsNumeric(ls_Total_Multa) Then
                                ls_Total_Multa = CDec(0)
                            End If

                            If Ls_Cliente <> 0 Then
                                ' The previous group closes when either the customer or the
                                ' payment form changed.
                                If Ls_Cliente <> dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value Or Ls_Forma_Pagamento <> dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value Then
                                    If Ls_Cd_Lancamento > 0.0 Then
                                        If ls_Juros_Anterior > 0.0 Then
                                            Ls_Juros = Ls_Juros & " Juros: " & ls_Juros_Anterior
                                        End If
                                        If ls_Multa_Anterior > 0.0 Then
                                            Ls_Juros = Ls_Juros & " Multa: " & ls_Multa_Anterior
                                        End If
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Boleto Agrupado do Título."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET " &
                                                        "DS_OBS = DS_OBS + '" & Replace(Ls_Juros, "'", "''") & "'" &
                                                        " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                                        Ls_Juros = String.Empty
                                    End If
                                End If
                            End If

                            If Not X_Numero_NFSe_Agrupamento_Fatura Then
                                Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_DOCUMENTO").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                            Else
                                If IsDBNull(dgv_Titulos.Rows(Li_Loop).Cells("NR_NUMERO_NFSE").Value) = False Then
                                    Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_NUMERO_NFSE").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                                Else
                                    Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_DOCUMENTO").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                                End If
                            End If

                            ' A title is created on the first row of each customer and
                            ' payment-form pair.
                            If Ls_Cliente <> dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value Or Ls_Forma_Pagamento <> dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value Then
                                If Ls_Valor_Total > 0.0 Then
                                    'Grava Titulos_Receber'
                                    Dim oRs As New Recordset
                                    oRs.ActiveConnection = CnBanco
                                    oRs.CursorLocation = adUseClient
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Título."
                                    Application.DoEvents()
                                    If oRs.State = 1 Then oRs.Close()
                                    Ls_sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = 0)"
                                    oRs.Open(Ls_sql, , adOpenDynamic, adLockPessimistic)
                                    Ls_sql = String.Empty
                                    oRs.AddNew()
                                    oRs.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    oRs.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    oRs.Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    oRs.Fields("CD_CLIENTE").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value
                                    oRs.Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                                    oRs.Fields("NR_DOCUMENTO").Value = Ls_NmDocumento
                                    oRs.Fields("DS_ESPECIE").Value = "NF"
                                    oRs.Fields("DT_LANCAMENTO").Value = txt_DtEmissao.Text
                                    oRs.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                                    oRs.Fields("CD_CARTEIRA").Value = txt_Carteira_Boleto.Text
                                    oRs.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto_Boleto.Text
                                    oRs.Fields("DS_OBS").Value = "Faturas Agrupadas [Doc/Par]: "
                                    oRs.Fields("DS_REFERENTE").Value = "Gerado Múltiplos Títulos"
                                    oRs.Fields("VL_TITULO").Value = CDec(Ls_Valor_Total)
                                    oRs.Fields("CD_ORIGEM_DADOS").Value = EnumOrigemDados.Boleto_Agrupado
                                    oRs.Fields("DT_ATUALIZACAO").Value = Ldt_DtAtualizacao

                                    If X_Controlar_Vendedor = True Then
                                        If IsNumeric(dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value) Then
                                            oRs.Fields("CD_VENDEDOR").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value
                                        End If
                                    End If

                                    oRs.Update()

                                    Ls_Cd_Lancamento = oRs.Fields("CD_LANCAMENTO").Value

                                    'GERAR REGISTROS DE PARCELAS
                                    Funcoes.Gerar_Parcelas_CR(Ls_Cd_Lancamento, Ls_Valor_Total, ls_Total_Juros_Calculado, dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_MELHOR_DIA").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_MELHOR_DIA_FORMA_PAGAMENTO").Value, X_Validar_Melhor_Forma_Pagamento, txt_DtVencimento.Text, txt_DtEmissao.Text, txt_FrPagto_Boleto.Text, 0, 0, txt_Carteira_Boleto.Text, Ld_Total_Comissao_Parcela)

                                    'GERAR CODIGOS DOS LANCAMENTOS PARA GRAVAR NA TABELA ENCADEADORA TITULOS AGRUPADOS
                                    Ls_Cd_Lancamentos_Agrupados = Ls_Cd_Lancamentos_Agrupados & "#" & Ls_Cd_Lancamento

                                    If IsNumeric(Ls_Numero_Inicial_Fatura_Agrupada) Then
                                        Ls_Numero_Inicial_Fatura_Agrupada = Ls_Numero_Inicial_Fatura_Agrupada + 1
                                        Ls_NmDocumento = Ls_Numero_Inicial_Fatura_Agrupada
                                    Else
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Nr. Documento do Título."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                                                       "SET NR_DOCUMENTO = " & Ls_Cd_Lancamento &
                                                       " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                                    End If

                                    oRs = Nothing

                                End If

                            End If

                        ' Groups by customer, emission date and payment form; any of the three
                        ' changing starts a new group.
                        Case 3
                            'CD_SACADO, DT_EMISSAO e CD_FORMA_PAGAMENTO

                            Ls_Valor_Total = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_EMISSAO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value & "' AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            ls_Total_Juros_Calculado = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO_CALCULADO)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_EMISSAO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value & "' AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            ls_Juros_Anterior = ls_Total_Juros
                            ls_Multa_Anterior = ls_Total_Multa
                            ls_Total_Juros = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_JUROS)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_EMISSAO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value & "' AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            ls_Total_Multa = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_MULTA)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_EMISSAO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value & "' AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            Ld_Total_Comissao_Parcela = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_COMISSAO_PARCELA)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_EMISSAO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value & "' AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)

                            If Not IsNumeric(ls_Total_Juros) Then
                                ls_Total_Juros = CDec(0)
                            End If
                            If Not IsNumeric(ls_Total_Multa) Then
                                ls_Total_Multa = CDec(0)
                            End If

                            If Ls_Cliente <> 0 Then
                                ' Close-group test over all three keys, matching the sort order
                                ' set earlier for this method.
                                If Ls_Cliente <> dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value Or Ls_DtEmissao <> dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value Or Ls_Forma_Pagamento <> dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value Then
                                    If Ls_Cd_Lancamento > 0.0 Then
                                        If ls_Juros_Anterior > 0.0 Then
                                            Ls_Juros = Ls_Juros & " Juros: " & ls_Juros_Anterior
                                        End If
                                        If ls_Multa_Anterior > 0.0 Then
                                            Ls_Juros = Ls_Juros & " Multa: " & ls_Multa_Anterior
                                        End If
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Boleto Agrupado do Título."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET " &
                                                        "DS_OBS = DS_OBS + '" & Replace(Ls_Juros, "'", "''") & "'" &
                                                        " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                                        Ls_Juros = String.Empty
                                    End If
                                End If
                            End If

                            If Not X_Numero_NFSe_Agrupamento_Fatura Then
                                Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_DOCUMENTO").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                            Else
                                If IsDBNull(dgv_Titulos.Rows(Li_Loop).Cells("NR_NUMERO_NFSE").Value) = False Then
                                    Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_NUMERO_NFSE").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                                Else
                                    Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_DOCUMENTO").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                                End If
                            End If

                            ' Same three-key test, so the title is created on the group's first
                            ' row.
                            If Ls_Cliente <> dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value Or Ls_DtEmissao <> dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value Or Ls_Forma_Pagamento <> dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value Then
                                If Ls_Valor_Total > 0.0 Then
                                    'Grava Titulos_Receber'
                                    Dim oRs As New Recordset
                                    oRs.ActiveConnection = CnBanco
                                    oRs.CursorLocation = adUseClient
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Título."
                                    Application.DoEvents()
                                    If oRs.State = 1 Then oRs.Close()
                                    Ls_sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = 0)"
                                    oRs.Open(Ls_sql, , adOpenDynamic, adLockPessimistic)
                                    Ls_sql = String.Empty
                                    oRs.AddNew()
                                    oRs.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    oRs.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    oRs.Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    oRs.Fields("CD_CLIENTE").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value
                                    oRs.Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                                    oRs.Fields("NR_DOCUMENTO").Value = Ls_NmDocumento
                                    oRs.Fields("DS_ESPECIE").Value = "NF"
                                    oRs.Fields("DT_LANCAMENTO").Value = txt_DtEmissao.Text
                                    oRs.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                                    oRs.Fields("CD_CARTEIRA").Value = txt_Carteira_Boleto.Text
                                    oRs.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto_Boleto.Text
                                    oRs.Fields("DS_OBS").Value = "Faturas Agrupadas [Doc/Par]: "
                                    oRs.Fields("DS_REFERENTE").Value = "Gerado Múltiplos Títulos"
                                    oRs.Fields("VL_TITULO").Value = CDec(Ls_Valor_Total)
                                    oRs.Fields("CD_ORIGEM_DADOS").Value = EnumOrigemDados.Boleto_Agrupado
                                    oRs.Fields("DT_ATUALIZACAO").Value = Ldt_DtAtualizacao

                                    If X_Controlar_Vendedor = True Then
                                        If IsNumeric(dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value) Then
                                            oRs.Fields("CD_VENDEDOR").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value
                                        End If
                                    End If

                                    oRs.Update()

                                    Ls_Cd_Lancamento = oRs.Fields("CD_LANCAMENTO").Value

                                    'GERAR REGISTROS DE PARCELAS
                                    Funcoes.Gerar_Parcelas_CR(Ls_Cd_Lancamento, Ls_Valor_Total, ls_Total_Juros_Calculado, dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_MELHOR_DIA").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_MELHOR_DIA_FORMA_PAGAMENTO").Value, X_Validar_Melhor_Forma_Pagamento, txt_DtVencimento.Text, txt_DtEmissao.Text, txt_FrPagto_Boleto.Text, 0, 0, txt_Carteira_Boleto.Text, Ld_Total_Comissao_Parcela)

                                    'GERAR CODIGOS DOS LANCAMENTOS PARA GRAVAR NA TABELA ENCADEADORA TITULOS AGRUPADOS
                                    Ls_Cd_Lancamentos_Agrupados = Ls_Cd_Lancamentos_Agrupados & "#" & Ls_Cd_Lancamento

                                    If IsNumeric(Ls_Numero_Inicial_Fatura_Agrupada) Then
                                        Ls_Numero_Inicial_Fatura_Agrupada = Ls_Numero_Inicial_Fatura_Agrupada + 1
                                        Ls_NmDocumento = Ls_Numero_Inicial_Fatura_Agrupada
                                    Else
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Nr. Documento do Título."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                                                       "SET NR_DOCUMENTO = " & Ls_Cd_Lancamento &
                                                       " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                                    End If

                                    oRs = Nothing

                                End If

                            End If

                        ' Groups by customer, due date and payment form.
                        Case 4
                            'CD_SACADO, DT_VENCIMENTO e CD_FORMA_PAGAMENTO
                            If X_Utiliza_FrPagto Then
                                ' With X_Utiliza_FrPagto set, the row's due date and payment form
                                ' replace the form values, so Gerar_Parcelas_CR receives the
                                ' group's own due date and form instead of the typed ones.
                                txt_DtVencimento.Text = dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value
                                txt_FrPagto_Boleto.Text = dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value
                                lbl_FrPagto_Boleto.Text = dgv_Titulos.Rows(Li_Loop).Cells("DS_FORMA_PAGAMENTO").Value
                            End If

                            ' Sums filtered by customer, quoted due date and payment form.
                            Ls_Valor_Total = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_VENCIMENTO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value & "' AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            ls_Total_Juros_Calculado = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_SALDO_CALCULADO)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_VENCIMENTO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value & "' AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            ls_Juros_Anterior = ls_Total_Juros
                            ls_Multa_Anterior = ls_Total_Multa
                            ls_Total_Juros = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_JUROS)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_VENCIMENTO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value & "' AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            ls_Total_Multa = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_MULTA)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_VENCIMENTO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value & "' AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)
                            Ld_Total_Comissao_Parcela = Ds_Titulos.Tables("DBO.TMP_BOLETOS_AGRUPADOS").Compute("Sum(VL_COMISSAO_PARCELA)", "CD_SACADO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value & " AND DT_VENCIMENTO = '" & dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value & "' AND CD_FORMA_PAGAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value)

                            If Not IsNumeric(ls_Total_Juros) Then
                                ls_Total_Juros = CDec(0)
                            End If
                            If Not IsNumeric(ls_Total_Multa) Then
                                ls_Total_Multa = CDec(0)
                            End If

                            If Ls_Cliente <> 0 Then
                                ' The previous group closes when the customer, due date or payment
                                ' form changed; Ls_DtVencimento starts at 01/01/1900, so the first
                                ' row never matches.
                                If Ls_Cliente <> dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value Or Ls_DtVencimento <> dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value Or Ls_Forma_Pagamento <> dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value Then
                                    If Ls_Cd_Lancamento > 0.0 Then
                                        If ls_Juros_Anterior > 0.0 Then
                                            Ls_Juros = Ls_Juros & " Juros: " & ls_Juros_Anterior
                                        End If
                                        If ls_Multa_Anterior > 0.0 Then
                                            Ls_Juros = Ls_Juros & " Multa: " & ls_Multa_Anterior
                                        End If
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Boleto Agrupado do Título."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET " &
                                                        "DS_OBS = DS_OBS + '" & Replace(Ls_Juros, "'", "''") & "'" &
                                                        " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                                        Ls_Juros = String.Empty
                                    End If
                                End If
                            End If

                            If Not X_Numero_NFSe_Agrupamento_Fatura Then
                                Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_DOCUMENTO").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                            Else
                                If IsDBNull(dgv_Titulos.Rows(Li_Loop).Cells("NR_NUMERO_NFSE").Value) = False Then
                                    Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_NUMERO_NFSE").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                                Else
                                    Ls_Juros = Ls_Juros & dgv_Titulos.Rows(Li_Loop).Cells("NR_DOCUMENTO").Value & "/" & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & ";"
                                End If
                            End If

                            ' A title is created on the first row of each customer, due date and
                            ' payment-form triple.
                            If Ls_Cliente <> dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value Or Ls_DtVencimento <> dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value Or Ls_Forma_Pagamento <> dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value Then
                                If Ls_Valor_Total > 0.0 Then
                                    'Grava Titulos_Receber'
                                    Dim oRs As New Recordset
                                    oRs.ActiveConnection = CnBanco
                                    oRs.CursorLocation = adUseClient
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Título."
                                    Application.DoEvents()
                                    If oRs.State = 1 Then oRs.Close()
                                    Ls_sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = 0)"
                                    oRs.Open(Ls_sql, , adOpenDynamic, adLockPessimistic)
                                    Ls_sql = String.Empty
                                    oRs.AddNew()
                                    oRs.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    oRs.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    oRs.Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    oRs.Fields("CD_CLIENTE").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value
                                    oRs.Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                                    oRs.Fields("NR_DOCUMENTO").Value = Ls_NmDocumento
                                    oRs.Fields("DS_ESPECIE").Value = "NF"
                                    oRs.Fields("DT_LANCAMENTO").Value = txt_DtEmissao.Text
                                    oRs.Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                                    oRs.Fields("CD_CARTEIRA").Value = txt_Carteira_Boleto.Text
                                    oRs.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto_Boleto.Text
                                    oRs.Fields("DS_OBS").Value = "Faturas Agrupadas [Doc/Par]: "
                                    oRs.Fields("DS_REFERENTE").Value = "Gerado Múltiplos Títulos"
                                    oRs.Fields("VL_TITULO").Value = CDec(Ls_Valor_Total)
                                    oRs.Fields("CD_ORIGEM_DADOS").Value = EnumOrigemDados.Boleto_Agrupado
                                    oRs.Fields("DT_ATUALIZACAO").Value = Ldt_DtAtualizacao

                                    If X_Controlar_Vendedor = True Then
                                        If IsNumeric(dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value) Then
                                            oRs.Fields("CD_VENDEDOR").Value = dgv_Titulos.Rows(Li_Loop).Cells("CD_VENDEDOR").Value
                                        End If
                                    End If

                                    oRs.Update()

                                    Ls_Cd_Lancamento = oRs.Fields("CD_LANCAMENTO").Value

                                    'GERAR REGISTROS DE PARCELAS
                                    Funcoes.Gerar_Parcelas_CR(Ls_Cd_Lancamento, Ls_Valor_Total, ls_Total_Juros_Calculado, dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_MELHOR_DIA").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_MELHOR_DIA_FORMA_PAGAMENTO").Value, X_Validar_Melhor_Forma_Pagamento, txt_DtVencimento.Text, txt_DtEmissao.Text, txt_FrPagto_Boleto.Text, 0, 0, txt_Carteira_Boleto.Text, Ld_Total_Comissao_Parcela)

                                    'GERAR CODIGOS DOS LANCAMENTOS PARA GRAVAR NA TABELA ENCADEADORA TITULOS AGRUPADOS
                                    Ls_Cd_Lancamentos_Agrupados = Ls_Cd_Lancamentos_Agrupados & "#" & Ls_Cd_Lancamento

                                    If IsNumeric(Ls_Numero_Inicial_Fatura_Agrupada) Then
                                        Ls_Numero_Inicial_Fatura_Agrupada = Ls_Numero_Inicial_Fatura_Agrupada + 1
                                        Ls_NmDocumento = Ls_Numero_Inicial_Fatura_Agrupada
                                    Else
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Nr. Documento do Título."
                                        Application.DoEvents()
                                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                                                       "SET NR_DOCUMENTO = " & Ls_Cd_Lancamento &
                                                       " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                                    End If

                                    oRs = Nothing

                                End If

                            End If

                    End Select

                    ' From here every flagged row, whichever method ran, is marked and linked to
                    ' its group's title.
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Boleto Agrupado do Título."
                    Application.DoEvents()

                    ' Marks the source title as taken into a grouped slip.
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET " &
                                    "X_BOLETO_AGRUPADO = 1" &
                                    " WHERE (CD_LANCAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_LANCAMENTO").Value & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Boleto Agrupado da Parcela."
                    Application.DoEvents()

                    ' Links the source parcel to its group's title: Ls_Cd_Lancamento was set when
                    ' the group's first row created the title and stays until the next group
                    ' starts.
                    CnBanco.Execute(String.Format("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET X_BOLETO_AGRUPADO = 1, CD_LANCAMENTO_AGRUPADO = {0} WHERE (CD_LANCAMENTO = {1}) AND (NR_PARCELA = {2})", Ls_Cd_Lancamento, dgv_Titulos.Rows(Li_Loop).Cells("CD_LANCAMENTO").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value))

                End If

                ' The current row's keys become the previous keys that the next row's comparisons
                ' use.
                Ls_Cliente = dgv_Titulos.Rows(Li_Loop).Cells("CD_SACADO").Value
                Ls_DtEmissao = dgv_Titulos.Rows(Li_Loop).Cells("DT_EMISSAO").Value
                Ls_DtVencimento = dgv_Titulos.Rows(Li_Loop).Cells("DT_VENCIMENTO").Value
                Ls_Forma_Pagamento = dgv_Titulos.Rows(Li_Loop).Cells("CD_FORMA_PAGAMENTO").Value
                ' Builds an OR list of parcel conditions, each ending in " OR "; AND binds tighter
                ' than OR, so each key pair stays together.
                Ls_Cd_Lancamentos_Parcelas = Ls_Cd_Lancamentos_Parcelas & "CD_LANCAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value & " OR "
            Next

            ' Saves the number after the last one used, e.g. a start of 500 with three titles
            ' stores 503.
            If IsNumeric(Ls_Numero_Inicial_Fatura_Agrupada) Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Número Fatura Inicial."
                Application.DoEvents()
                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONFIGURACOES SET " &
                               "NR_INICIAL_FATURA_AGRUPADA = " & Ls_Numero_Inicial_Fatura_Agrupada &
                               " WHERE CD_FILIAL = " & Variaveis.Codigo_Filial &
                               " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa)
            End If

            ' The last group never meets a key change inside the loop, so its observation is
            ' finished here with the interest and fine of the last row's group.
            If Ls_Cd_Lancamento > 0.0 Then
                If ls_Total_Juros > 0.0 Then
                    Ls_Juros = Ls_Juros & " Juros: " & ls_Total_Juros
                End If
                If ls_Total_Multa > 0.0 Then
                    Ls_Juros = Ls_Juros & " Multa: " & ls_Total_Multa
                End If
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações do Título."
                Application.DoEvents()
                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER SET " &
                                "DS_OBS = DS_OBS + '" & Replace(Ls_Juros, "'", "''") & "'" &
                                " WHERE (CD_LANCAMENTO = " & Ls_Cd_Lancamento & ")")
                Ls_Juros = String.Empty
            End If

            ' Drops the trailing " OR " (four characters) and prefixes a key test, e.g.
            ' (CD_LANCAMENTO > 0) AND (CD_LANCAMENTO = 10 AND NR_PARCELA = 1 OR CD_LANCAMENTO = 11
            ' AND NR_PARCELA = 1).
            Ls_Cd_Lancamentos_Parcelas = "(CD_LANCAMENTO > 0) AND (" & Mid(Ls_Cd_Lancamentos_Parcelas, 1, Len(Ls_Cd_Lancamentos_Parcelas) - 4) & ")"

            Ls_Cd_Lancamentos_Agrupados = Mid(Ls_Cd_Lancamentos_Agrupados, 1, Len(Ls_Cd_Lancamentos_Agrupados))

            ' The list starts with #, so Split yields an empty first piece, which the loop below
            ' skips. #101#102 becomes the filter (CD_LANCAMENTO > 0) AND (CD_LANCAMENTO = 101 OR
            ' CD_LANCAMENTO = 102).
            Ls_Loop_Lancamentos = Split(Ls_Cd_Lancamentos_Agrupados, "#")

            If Ls_Loop_Lancamentos.Length > 0 Then

                Dim Ls_Select As String = ""

                For Li_Loop = 0 To Ls_Loop_Lancamentos.Length - 1
                    If Trim(Ls_Loop_Lancamentos(Li_Loop)) <> "" Then
                        Ls_Select = Ls_Select & "CD_LANCAMENTO = " & Ls_Loop_Lancamentos(Li_Loop) & " OR "
                    End If
                Next

                Ls_Select = "(CD_LANCAMENTO > 0) AND (" & Mid(Ls_Select, 1, Len(Ls_Select) - 4) & ")"

                ' Commits the new titles, their parcels and the links before any slip is
                ' generated; a later failure in slip generation cancels only the second
                ' transaction, so the grouped titles remain. The grid is then loaded with the new
                ' titles through the filter built above.
                If Procedures.Transacao_Finalizar(Me) = False Then
                    Exit Sub
                Else
                    Carrega_Grid(True, Ls_Select)
                End If

                'Limpando a Tabela Temporária de Boletos
                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()
                ' Removes this user's earlier rows from TMP_BOLETOS; the duplicate check and the
                ' report below read this table filtered by user.
                CnBanco.Execute("DELETE FROM DBO.TMP_BOLETOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)
                ' Resets the shared report formula; it is set again just before the report is
                ' opened.
                Variaveis.Ds_Formula_Relatorio = ""

                ' Bundles the main form's session context for the slip library: status bar,
                ' connections, log settings, company, branch and user codes, database credentials,
                ' report server names and the calling form.
                Dim Objeto_Recebido As New jalneMex.Conexao

                With Objeto_Recebido
                    .Ds_Usuario = frm_Principal.st_Usuario.Text
                    .Ds_Periodo = frm_Principal.st_Periodo.Text
                    .Ds_UF = frm_Principal.st_UF.Text
                    .st_Status_Principal = frm_Principal.st_Status
                    .Tag_Exportacao = ""
                    .frm_Pai_Principal = frm_Principal
                    .CnBanco_Principal = CnBanco
                    .CnBanco_Log_Principal = CnBanco_Log
                    .X_Database_Log_Principal = X_Database_Log
                    .Codigo_Empresa_Principal = Codigo_Empresa
                    .Codigo_Filial_Principal = Codigo_Filial
                    .Codigo_Usuario_Principal = Codigo_Usuario
                    .ErrorProvider_Principal = frm_Principal.ErrorProvider
                    .img_Menus_Principal = frm_Principal.img_Menus
                    .sta_Menu_Principal = frm_Principal.sta_Menu
                    .Loading_Principal = frm_Principal.Loading
                    .User_DB_Principal = User_DB
                    .Senha_DB_Principal = Senha_DB
                    .Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
                    .Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
                    .frm_Chamou_Principal = Variaveis.frm_Chamou
                End With

                ' One Boleto object serves every row of the generation loop below.
                Dim oBoleto As New jalneMex.Boleto(Objeto_Recebido)

                Try
                    ' When the nosso número field is disabled and an agreement code is present,
                    ' the agreement field's Validating handler is called directly, as if the field
                    ' had lost focus, before numbers are generated.
                    If Not txt_NrNosso_Numero.Enabled Then
                        If IsNumeric(txt_Convenio.Text) Then
                            Dim args As New System.ComponentModel.CancelEventArgs
                            txt_Convenio_Validating(Me, args)
                            Application.DoEvents()
                        End If
                    End If

                    ' The slip numbers are written in a second transaction; if it cannot start,
                    ' the method stops with the grouped titles already committed.
                    If Not Procedures.Transacao_Iniciar(Me) Then
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Data Atualização Convênio."
                    Application.DoEvents()

                    ' Stamps the agreement row with the database clock.
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET " &
                                    "DT_ATUALIZACAO = GETDATE()" &
                                    " WHERE CD_CONVENIO = " & txt_Convenio.Text)

                    'Inicia Geração do Boleto
                    For Li_Loop = 0 To dgv_Titulos.RowCount - 1

                        ' The loop runs over the rows that the earlier Carrega_Grid call loaded.
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Boleto."
                        Application.DoEvents()

                        ' Each call receives the current nosso número field and writes its result
                        ' back there, so the value returned for one row is the input for the next;
                        ' X_Novo only changes the fourth argument.
                        If X_Novo.Checked = True Then
                            txt_NrNosso_Numero.Text = oBoleto.Gerar_Boleto_Bancario(txt_Convenio.Text, txt_NrNosso_Numero.Text, txt_NrCopias.Text, True, False, Me.Name,
                                                                                     dgv_Titulos.Rows(Li_Loop).Cells("CD_LANCAMENTO").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value, False, False, "")
                        Else
                            txt_NrNosso_Numero.Text = oBoleto.Gerar_Boleto_Bancario(txt_Convenio.Text, txt_NrNosso_Numero.Text, txt_NrCopias.Text, False, False, Me.Name,
                                                                                    dgv_Titulos.Rows(Li_Loop).Cells("CD_LANCAMENTO").Value, dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value, False, False, "")
                        End If

                        ' A non-numeric result becomes -1 so the next test treats it like a
                        ' negative one.
                        If Not IsNumeric(txt_NrNosso_Numero.Text) Then
                            txt_NrNosso_Numero.Text = "-1"
                        End If

                        ' A negative number cancels the second transaction and stops, leaving the
                        ' grouped titles committed earlier; the text is converted by VB for the
                        ' comparison with 0.
                        If txt_NrNosso_Numero.Text < 0 Then
                            Procedures.Transacao_Cancelar(Me)
                            MsgBox("ATENÇÃO..." & vbCrLf & "Ocorreu um Inconsistência na Geração do Boleto!" & vbCrLf & "Por Favor Tente Novamente.", vbExclamation, My.Application.Info.Title)
                            Exit Sub
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Temporários."
                        Application.DoEvents()

                        ' Stores the agreement code, its label with apostrophes doubled, and the
                        ' nosso número on this parcel's staging row for the current user.
                        CnBanco.Execute("UPDATE DBO.TMP_BOLETOS_AGRUPADOS SET " &
                                        "CD_CONVENIO = " & txt_Convenio.Text & ", " &
                                        "DS_CONVENIO = '" & Replace(lbl_Convenio.Text, "'", "''") & "', " &
                                        "NR_NOSSO_NUMERO = " & txt_NrNosso_Numero.Text &
                                        " WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(Li_Loop).Cells("CD_LANCAMENTO").Value &
                                        " AND NR_PARCELA = " & dgv_Titulos.Rows(Li_Loop).Cells("NR_PARCELA").Value &
                                        " AND CD_USUARIO = " & Variaveis.Codigo_Usuario)

                    Next

                    ' Commits the slip numbers; on failure the method stops before the grid reload
                    ' and report.
                    If Not Procedures.Transacao_Finalizar(Me) Then
                        Exit Sub
                    End If
                Catch ex As Exception
                    ' The cancel call sits in its own Try so an error while cancelling does not
                    ' hide the original exception reported below.
                    Try
                        Procedures.Transacao_Cancelar(Me)
                    Catch erre As Exception
                    End Try
                    Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                    Exit Sub
                End Try

                ' Reloads the grid with every staging row of the current user.
                Carrega_Grid(False, "(CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")

                Dim Rec_Principal As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Títulos Duplicados."
                Application.DoEvents()
                With Rec_Principal
                    .ActiveConnection = CnBanco
                    .CursorLocation = adUseClient
                    ' Counts rows per agreement and nosso número in the user's TMP_BOLETOS,
                    ' ignoring '0' and NULL; e.g. nosso número 555 present twice is listed as
                    ' "Nosso Número: 555 - Quantidade: 2".
                    Ls_sql = "SELECT NR_CONVENIO, NR_NOSSONUMERO, COUNT(NR_NOSSONUMERO) AS NR_TOTAL FROM DBO.TMP_BOLETOS" &
                          " WHERE (NR_NOSSONUMERO <> '0') AND (NR_NOSSONUMERO IS NOT NULL)" &
                          " AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")" &
                          " GROUP BY NR_CONVENIO, NR_NOSSONUMERO" &
                          " HAVING COUNT(NR_NOSSONUMERO) > 1"
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Principal, Ls_sql)
                    Ls_sql = String.Empty

                    ' Any duplicate pair stops the method before the report is configured, after
                    ' listing every pair in one message.
                    If .RecordCount > 0 Then
                        Dim Ls_Lancamentos As String = ""
                        Do While Not .EOF
                            Ls_Lancamentos = Ls_Lancamentos & "Nosso Número: " & .Fields("NR_NOSSONUMERO").Value & "  -  Quantidade: " & .Fields("NR_TOTAL").Value & vbCrLf
                            .MoveNext()
                        Loop
                        MsgBox("EXISTEM TÍTULOS COM NOSSO NÚMERO DUPLICADO!" & vbCrLf & "VERIFIQUE OS LANÇAMENTOS ABAIXO SELECIONADOS:" & vbCrLf & vbCrLf & Ls_Lancamentos, vbExclamation, My.Application.Info.Title)
                        ' The recordset is closed on both paths, the duplicate abort and the
                        ' normal one.
                        .Close()
                        Rec_Principal = Nothing
                        Exit Sub
                    End If

                    .Close()
                    Rec_Principal = Nothing
                End With

                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()

                ' Report set-up is left in shared Variaveis fields that Centra_Relatorio runs
                ' with.
                Variaveis.Imp_Estilo = 1
                Variaveis.frm_Chamou = Me.Name
                ' Restricts the report to the current user's TMP_BOLETOS rows, the same rows
                ' cleared and checked above.
                Variaveis.Ds_Formula_Relatorio = "{TMP_BOLETOS.CD_USUARIO} = " & Variaveis.Codigo_Usuario
                ' The stored procedure runs with the agreement code and user code before the
                ' report is rendered.
                CnBanco.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & txt_Convenio.Text & "," & Variaveis.Codigo_Usuario)
                ' The report options are built from the #-separated list of title keys created in
                ' this run.
                Centra_Relatorio("rel_Financeiro_Boleto.lay", "BOLETOS.", "Relatório de Boletos", ObterOpcaoesRelatorio(Ls_Cd_Lancamentos_Agrupados), "", 0)

            End If

        Catch ex As Exception
            ' Cancels whatever transaction is open, ignoring a failure of the cancel itself, then
            ' reports the original error with the method name.
            Try
                Procedures.Transacao_Cancelar(Me)
            Catch erre As Exception
            End Try
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
