' Supports the multiple-settlement screen for receivable and payable titles. It checks the
' accounting setup, finds an entity's ledger account, keeps the titles grid consistent while
' discount, interest and fine cells are edited, and marks selected payable installments as
' authorized. Several methods branch on tab_Principal.SelectedTab.Text, where "Contas a Receber"
' and "Contas a Pagar" pick the receivable or payable variant. Queries run through the shared
' CnBanco connection with client-side ADODB cursors. Approval steps set frm_Chamou, show
' frm_Autoriza_Credito through Centra_Pesquisa_Sem_Maximizar, and then read X_Autorizou_Credito,
' so that flag must be set by the time the form returns.
Imports ADODB
Imports DataHelper
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Text

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared comparison constant; it is also assigned to label Text properties, where it becomes
    ''' the string "0".
    ''' </summary>
    Private Const Zero As Integer = 0

    ''' <summary>
    ''' When Cod_Historico_Adto holds no number, the user is warned first and a fallback code is
    ''' then read from TBL_CONTABIL_HISTORICO with the filter CD_HISTORICO &gt; 0. The status bar
    ''' text is left as set here.
    ''' </summary>
    Private Sub BuscarHistorico()
        If Not IsNumeric(Cod_Historico_Adto) Then
            MsgBox("Histórico de Adiantamentos não Configurado!" & vbCrLf & "Verifique o Cadastro de Filiais." &
                   vbCrLf & "[Menu / Gerenciador Empresa / Cadastro de Filiais].",
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Aguarde ... Buscando Código do Histórico."
            Application.DoEvents()
            Cod_Historico_Adto =
                Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_HISTORICO",
                                   "TBL_CONTABIL_HISTORICO", "CD_HISTORICO > 0", "", "")
        End If
    End Sub

    ''' <summary>
    ''' Flags txt_Conta_Corrente_Baixa through the shared ErrorProvider when the bank account's
    ''' configured ledger account equals Cod_Conta_Contabil, the default settlement account. It does
    ''' not throw or return a value, and any failure is routed to Trata_Erros.
    ''' </summary>
    Private Sub Verifica_Conta_CTB_Conta_Corrente()

        Try

            ' The text is concatenated unquoted into the WHERE clause, so only numeric input goes
            ' on to the query; other input leaves the status bar untouched.
            If Not IsNumeric(txt_Conta_Corrente_Baixa.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil da Conta Corrente."
            Application.DoEvents()

            Dim Rst_Codigos As New ADODB.Recordset
            Dim Cod_Sql As String = ""

            With Rst_Codigos
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount report the real row count, which the
                ' check below depends on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Cod_Sql = "SELECT CD_CONTA_CTB FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = " &
                      txt_Conta_Corrente_Baixa.Text
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Zero, Rst_Codigos,
                                  Cod_Sql)
            Cod_Sql = String.Empty

            With Rst_Codigos
                If .RecordCount > Zero Then

                    ' Both tabs apply the same rule; on any other tab nothing is flagged.
                    Select Case tab_Principal.SelectedTab.Text

                        Case "Contas a Receber"

                            ' IsNumeric runs first so the > Zero and equality comparisons on
                            ' Cod_Conta_Contabil only see numeric values; a null account on the
                            ' bank account skips the check. Example: Cod_Conta_Contabil = 1105 and
                            ' CD_CONTA_CTB = 1105 raises the error icon, while Cod_Conta_Contabil
                            ' = 0 never does.
                            If Not IsDBNull(.Fields("CD_CONTA_CTB").Value) AndAlso (IsNumeric(Cod_Conta_Contabil) AndAlso Cod_Conta_Contabil > Zero AndAlso Cod_Conta_Contabil = .Fields("CD_CONTA_CTB").Value) Then

                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa,
                                                   "Conta Contábil Padrão para Baixa não pode ser Igual à Conta Contábil Configurada na Conta Corrente!",
                                                   ErrorIconAlignment.MiddleLeft)

                            End If

                        Case "Contas a Pagar"

                            If Not IsDBNull(.Fields("CD_CONTA_CTB").Value) AndAlso (IsNumeric(Cod_Conta_Contabil) AndAlso Cod_Conta_Contabil > Zero AndAlso Cod_Conta_Contabil = .Fields("CD_CONTA_CTB").Value) Then

                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa,
                                                   "Conta Contábil Padrão para Baixa não pode ser Igual à Conta Contábil Configurada na Conta Corrente!",
                                                   ErrorIconAlignment.MiddleLeft)

                            End If

                    End Select

                End If
                .Close()
            End With

            Rst_Codigos = Nothing
            frm_Principal.st_Status.Text = "Pronto."

        Catch exc As Exception

            ' Any failure in this check is reported with its actual cause.
            Call Trata_Erros(exc.Message & vbCrLf & "Natureza do Evento: " &
                              System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the ledger account for an entity, or 0 when none is found or an error is caught.
    ''' Companies with automatic account generation match the chart of accounts by tax ID, with
    ''' X_ATRIBUTO 1 on the receivable tab and 2 otherwise. Other companies read the per-entity
    ''' client or supplier account from SEL_ENTIDADES_CONTA_CONTABEIS.
    ''' </summary>
    Private Function Busca_Conta_Contabil(ByVal Cd_Entidade As Long) As Long

        Busca_Conta_Contabil = 0

        Try

            Dim Cod_Sql As String = ""

            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then

                Dim rst_Conta_Contabil As New ADODB.Recordset

                With rst_Conta_Contabil
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The international registration number defaults to an empty string when the query
                ' finds nothing, and then no filter text is built.
                Dim registrosIdentifacao As String =
                        retornarValorConsulta(Of String) _
                            ($"SELECT NR_REGISTRO_INTERNACIONAL FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {Cd_Entidade}", "", False)
                Dim sql As New StringBuilder

                If registrosIdentifacao <> "" Then

                    ' A value that already contains "." is matched as stored. Otherwise both the
                    ' formatted form from Funcoes.Formata_RegistroInternacional and the raw form
                    ' are accepted, joined by OR. Single quotes are doubled in each literal.
                    If registrosIdentifacao.Contains(".") Then
                        sql.Append($"NR_CPFCNPJ = '{Replace(registrosIdentifacao, "'", "''")}'")
                    Else
                        sql.Append($"NR_CPFCNPJ = '{Replace(Funcoes.Formata_RegistroInternacional(registrosIdentifacao), "'", "''")}' OR ")
                        sql.Append($"NR_CPFCNPJ = '{Replace(registrosIdentifacao, "'", "''")}'")
                    End If

                End If

                ' Only foreign entities use the registration-number filter. An empty filter exits
                ' early, keeping the return value at 0.
                If verificaEntidadeEstrangeira(Cd_Entidade) Then
                    ' A foreign entity without a registration number has nothing to match, so 0 is kept.
                    If sql.Length = 0 Then Exit Function
                    ' The OR filter is wrapped in parentheses so that the X_ATRIBUTO and
                    ' CD_EMPRESA conditions apply to both alternatives.
                    Cod_Sql = $"SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE ({sql.ToString()}) AND (X_ATRIBUTO = {If(tab_Principal.SelectedTab.Text = "Contas a Receber", "1", "2")}) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                ElseIf X_Usa_Conta_CTB_Matriz_Filial Then
                    Cod_Sql = $"SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (NR_CPFCNPJ Like '%{Replace(Mid(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & Cd_Entidade & ")", "", ""), 1, 10), "'", "''")}%') AND (X_ATRIBUTO = {If(tab_Principal.SelectedTab.Text = "Contas a Receber", "1", "2")}) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                Else
                    ' Otherwise the entity's full NR_CPFCNPJ must match exactly.
                    Cod_Sql = $"SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (NR_CPFCNPJ = '{Replace(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "(CD_ENTIDADE = " & Cd_Entidade & ")", "", ""), "'", "''")}') AND (X_ATRIBUTO = {If(tab_Principal.SelectedTab.Text = "Contas a Receber", "1", "2")}) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Zero, rst_Conta_Contabil,
                                      Cod_Sql)
                Cod_Sql = String.Empty

                With rst_Conta_Contabil
                    ' If several accounts match, the first row of the recordset supplies the
                    ' result, converted implicitly to Long.
                    If .RecordCount > Zero AndAlso Not IsDBNull(.Fields("CD_CONTA").Value) Then
                        Busca_Conta_Contabil = .Fields("CD_CONTA").Value
                    End If
                    .Close()
                End With

                rst_Conta_Contabil = Nothing

            Else

                Dim rst_Conta_Contabil As New ADODB.Recordset

                With rst_Conta_Contabil
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Cod_Sql = "SELECT * FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS WHERE (CD_ENTIDADE = " & Cd_Entidade & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Zero, rst_Conta_Contabil,
                                      Cod_Sql)
                Cod_Sql = String.Empty

                With rst_Conta_Contabil

                    ' The tab picks the column: CD_CONTA_CTB_CLI for receivables, CD_CONTA_CTB_FOR
                    ' for payables. A null column or another tab keeps 0.
                    If .RecordCount > Zero Then
                        Select Case tab_Principal.SelectedTab.Text
                            Case "Contas a Receber"

                                If Not IsDBNull(.Fields("CD_CONTA_CTB_CLI").Value) Then
                                    Busca_Conta_Contabil = .Fields("CD_CONTA_CTB_CLI").Value
                                End If

                            Case "Contas a Pagar"

                                If Not IsDBNull(.Fields("CD_CONTA_CTB_FOR").Value) Then
                                    Busca_Conta_Contabil = .Fields("CD_CONTA_CTB_FOR").Value
                                End If

                        End Select
                    End If

                    .Close()
                End With

                rst_Conta_Contabil = Nothing
            End If


        Catch exc As Exception
            ' After a caught error the function returns whatever was assigned before the failure,
            ' which is 0 unless a row had already been read.
            Call Trata_Erros(exc.Message & vbCrLf & "Natureza do Evento: " &
                              System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Switching between receivable and payable tabs resets the three selection summary labels to
    ''' "0" before Formata_Campos runs for the new tab.
    ''' </summary>
    Private Sub tab_Titulos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tab_Principal.Click
        Me.lbl_VlJuros_Selecionado.Text = Zero
        Me.lbl_VlSaldo_Selecionado.Text = Zero
        Me.lbl_VlSaldo_Total_Selecionado.Text = Zero
        Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' Runs for each cell as it is formatted, so these rules are reapplied whenever rows repaint.
    ''' </summary>
    Private Sub dgv_Titulos_CellFormatting(ByVal sender As Object,
                                           ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) _
        Handles dgv_Titulos.CellFormatting

        Try

            ' Any positive delay tints the whole row, e.g. NR_ATRASO = 3 turns it MistyRose; zero,
            ' negative and non-numeric values leave the color unchanged.
            If dgv_Titulos.Columns(e.ColumnIndex).Name = "NR_ATRASO" Then
                If e.Value IsNot Nothing Then
                    If IsNumeric(e.Value.ToString()) Then
                        Select Case CDbl(e.Value.ToString())
                            Case Is > Zero
                                dgv_Titulos.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                        End Select
                    End If
                End If
            End If

            ' ReadOnly is set on the entire row, not just the discount cell, so interest and fine
            ' also become uneditable for users without discount permission. Nothing here sets
            ' ReadOnly back to False.
            If Not X_Autoriza_Desconto_Financeiro AndAlso dgv_Titulos.Columns(e.ColumnIndex).Name = "VL_DESCONTO" Then
                dgv_Titulos.Rows(e.RowIndex).ReadOnly = True
                Exit Sub
            End If

            ' Users allowed to discount, but not on overdue titles, get only rows with NR_ATRASO >
            ' 0 locked.
            If Not X_Autoriza_Desconto_Titulo_Vencido AndAlso dgv_Titulos.Columns(e.ColumnIndex).Name = "VL_DESCONTO" Then

                If dgv_Titulos.Rows(e.RowIndex).Cells("NR_ATRASO").Value > Zero Then
                    dgv_Titulos.Rows(e.RowIndex).ReadOnly = True
                End If

            End If

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbCrLf & "Natureza do Evento: " &
                              System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Normalizes and validates the edited row, then recomputes its total. It works on CurrentRow
    ''' rather than e.RowIndex, so it relies on the edited row still being current.
    ''' </summary>
    Private Sub dgv_Titulos_CellEndEdit(ByVal sender As Object,
                                        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles dgv_Titulos.CellEndEdit

        Try

            ' Empty, whitespace or literal "null" values become "0,00", which CDbl reads under a
            ' culture whose decimal separator is a comma.
            If String.IsNullOrWhiteSpace(dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value.ToString()) OrElse dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value.ToString().Equals("null") Then
                dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value = "0,00"
            End If

            If String.IsNullOrWhiteSpace(dgv_Titulos.CurrentRow.Cells("VL_JUROS").Value.ToString()) OrElse dgv_Titulos.CurrentRow.Cells("VL_JUROS").Value.ToString().Equals("null") Then
                dgv_Titulos.CurrentRow.Cells("VL_JUROS").Value = "0,00"
            End If

            If String.IsNullOrWhiteSpace(dgv_Titulos.CurrentRow.Cells("VL_MULTA").Value.ToString()) OrElse dgv_Titulos.CurrentRow.Cells("VL_MULTA").Value.ToString().Equals("null") Then
                dgv_Titulos.CurrentRow.Cells("VL_MULTA").Value = "0,00"
            End If

            ' A discount larger than the balance is rejected and reset to 0. For example, with
            ' balance 100 and discount 120 the method exits without recomputing VL_SALDO_TOTAL.
            If CDbl(dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value) > Zero AndAlso CDbl(dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value) > CDbl(dgv_Titulos.CurrentRow.Cells("VL_SALDO").Value) Then
                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total do Título!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value = 0
                Exit Sub
            End If

            ' A zero Vl_Maximo_Desconto_Financeiro means no user limit is set, and it skips both
            ' the absolute check and the nested percentage check.
            If CDbl(dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value) > Zero AndAlso Vl_Maximo_Desconto_Financeiro <> Zero Then

                ' Exceeding the absolute limit needs approval through frm_Autoriza_Credito. A
                ' refusal zeroes the discount and skips the total recomputation.
                If Vl_Maximo_Desconto_Financeiro < CDbl(dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value) Then

                    MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    frm_Chamou = Me.Name & "_Desconto_CR_Multi"

                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If Not X_Autorizou_Credito Then
                        dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value = 0
                        Exit Sub
                    End If

                End If

                ' The percentage is discount × 100 / balance; e.g. 15 on 200 gives 7.5, which
                ' needs approval when Pr_Maximo_Desconto is 5. The balance cannot be zero here,
                ' because a positive discount above the balance was already rejected. A discount
                ' over both limits asks for approval twice.
                If CDbl(Pr_Maximo_Desconto) > Zero Then

                    Pr_Desconto_Calculado =
                        CDbl((CDbl(dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value) * 100) /
                             CDbl(dgv_Titulos.CurrentRow.Cells("VL_SALDO").Value))

                    If CDbl(Pr_Desconto_Calculado) > CDbl(Pr_Maximo_Desconto) Then

                        MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        frm_Chamou = Me.Name & "_Desconto_CR_Multi"

                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                        If Not X_Autorizou_Credito Then
                            dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value = 0
                            Exit Sub
                        End If

                    End If
                End If

            End If

            ' Row total is balance + interest + fine − discount; e.g. 200 + 3 + 4 − 15 = 192.
            ' AtualizarValoresJurosMultaSaldo runs only after that total is stored.
            dgv_Titulos.CurrentRow.Cells("VL_SALDO_TOTAL").Value = CDbl(dgv_Titulos.CurrentRow.Cells("VL_SALDO").Value) + CDbl(dgv_Titulos.CurrentRow.Cells("VL_JUROS").Value) + CDbl(dgv_Titulos.CurrentRow.Cells("VL_MULTA").Value) - CDbl(dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value)
            Call AtualizarValoresJurosMultaSaldo()

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message} {vbNewLine} Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Titulos_EditingControlShowing(ByVal sender As Object,
                                                  ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) _
        Handles dgv_Titulos.EditingControlShowing

        ' The editing control is reused across cells, so the decimal filter is removed first. That
        ' keeps it from stacking and keeps it off other columns. Removing a handler that was never
        ' attached has no effect.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 17 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        End If

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 18 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        End If

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 19 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        End If

    End Sub

    ''' <summary>
    ''' Only the payable tab acts. It requires approval from frm_Autoriza_Credito followed by a
    ''' confirmation that defaults to No.
    ''' </summary>
    Private Sub mnu_Autorizar_Pagamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles mnu_Autorizar_Pagamento.Click

        Try
            Dim X_Alterou_Titulo As Boolean = False

            Select Case tab_Principal.SelectedTab.Text

                Case "Contas a Pagar"
                    If dgv_Titulos.RowCount > Zero Then

                        frm_Chamou = "frm_Financeiro_Baixa_Titulos_CP"
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                        If X_Autorizou_Credito Then

                            If MsgBox("Confirma Autorizar Pagamento dos Documentos Selecionados?", MsgBoxStyle.Question +
                                      MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) =
                               vbNo Then Exit Sub

                            For X As Integer = 0 To dgv_Titulos.RowCount - 1

                                ' Only rows whose Selected flag is set are processed, so a
                                ' selection made of individual cells does not count.
                                If dgv_Titulos.Rows(X).Selected Then
                                    frm_Principal.st_Status.Text = "Aguarde... Autorizando Títulos."
                                    Application.DoEvents()

                                    ' Each selected installment is marked authorized in the
                                    ' permanent parcels table. Its copy in the current user's
                                    ' temporary settlement table is then updated so the grid shows
                                    ' "SIM".
                                    CnBanco.Execute(
                                        "UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " &
                                        "  SET X_AUTORIZADO = 1 " &
                                        "WHERE " &
                                        "CD_LANCAMENTO = " & CLng(dgv_Titulos.Rows(X).Cells("CD_LANCAMENTO").Value) & " AND NR_PARCELA = " & CLng(dgv_Titulos.Rows(X).Cells("NR_PARCELA").Value))

                                    CnBanco.Execute(
                                        "UPDATE DBO.TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS " &
                                        "SET X_AUTORIZADO_EXTENSO = 'SIM' " &
                                        "WHERE " &
                                        "CD_LANCAMENTO = " & CLng(dgv_Titulos.Rows(X).Cells("CD_LANCAMENTO").Value) & " AND NR_PARCELA = " & CLng(dgv_Titulos.Rows(X).Cells("NR_PARCELA").Value) & " AND CD_USUARIO = " & Codigo_Usuario)

                                    X_Alterou_Titulo = True

                                End If

                            Next

                            ' The grid reloads only when at least one row was updated.
                            If X_Alterou_Titulo Then
                                Call Carregar_Grid()
                            End If

                        End If

                    End If

            End Select

        Catch exc As Exception

            Call Trata_Erros(exc.Message & vbCrLf & "Natureza do Evento: " &
                            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_CTB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Conta_CTB.GotFocus
        Call ComFocus(Me, txt_Conta_CTB, "Código da Conta Contábil.", 1)
    End Sub

    Private Sub txt_Conta_CTB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Conta_CTB.LostFocus
        Call SemFocus(Me, txt_Conta_CTB, 1)
    End Sub

    Private Sub txt_Conta_CTB_KeyDown(ByVal sender As Object,
                                      ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txt_Conta_CTB.KeyDown

        Try

            ' Pressing the configured search key opens the same lookup as the account button,
            ' passing the key event as its arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_CTB_Click(sender, e)
            End If

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbCrLf & "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_CTB_KeyPress(ByVal sender As Object,
                                       ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txt_Conta_CTB.KeyPress

        ' The character returned by Letras replaces the typed one, so Letras decides what
        ' txt_Conta_CTB accepts.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

End Class
