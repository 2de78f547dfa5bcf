' Event handlers for a bank reconciliation form: they check the current-account and entity-group
' codes against the database, filter keystrokes and dates, mark or unmark pending entries, and
' open the form that owns an entry. A numeric code is looked up in a client-side ADODB recordset
' opened by Abrir_RecordSet; the found description goes into the matching label and Provider_Erro
' sets or clears the error icon. Text that is not numeric opens a search form instead, with the
' shared frm_Nome set first. Selection state lives in TMP_FINANCEIRO_CONCILIACAO rows keyed by the
' user code. Every exception caught here goes to Trata_Erros with the method name.
Imports ADODB
Imports System.Reflection
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.PequenasEmpresas
Imports System.Data.OleDb
Partial Public Class frm_Financeiro_Conciliacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty code shows the required-field error but does not set e.Cancel, so focus can still
    ''' leave. Text equal to Variaveis.txt_DescCampo skips every check. A numeric code is looked up,
    ''' and any other text opens the account search form.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            If txt_Conta_Corrente.Text = "" Then
                lbl_Conta_Corrente.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Conta_Corrente.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Conta_Corrente.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                    System.Windows.Forms.Application.DoEvents()
                    Dim RcConta_Corrente As New Recordset
                    Dim Sql_Programa As String
                    With RcConta_Corrente
                        Try
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount return the real row count, which
                        ' the zero check below depends on.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The query is chosen in three ways. A zero Codigo_Usuario uses the strict
                        ' branch filter, with no all-branches flag. A nonzero user with
                        ' Usa_Controle_Conta_Corrente = 0 may use any active account of the branch
                        ' or company. Otherwise the account must also appear in the user's access
                        ' table.
                        If Variaveis.Codigo_Usuario <> 0 Then
                            If Usa_Controle_Conta_Corrente = 0 Then
                                ' An account flagged X_EXIBIR_TODAS_FILIAIS = 1 matches whatever
                                ' its branch, but must still belong to the current company.
                                Sql_Programa = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                            Else
                                ' When Cod_Grupo_Usuario is numeric, access is checked against the
                                ' group's allowed accounts; otherwise it is checked against the
                                ' accounts granted to the user's own code.
                                If IsNumeric(Cod_Grupo_Usuario) Then
                                    Sql_Programa = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                                Else
                                    Sql_Programa = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "

                                End If
                            End If
                        Else
                            Sql_Programa = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If
                        ' Every branch above assigns Sql_Programa, so the recordset is always
                        ' opened with one of the four queries.
                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RcConta_Corrente, Sql_Programa)
                        Sql_Programa = String.Empty

                        ' No match sets e.Cancel, so focus stays in the box until a valid code is
                        ' typed or the text is changed.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Only the first row's description is shown; DS_CONTA_CORRENTE is
                            ' selected by all four queries.
                            lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        Finally
                            ' The recordset is closed even when the query or field read throws;
                            ' the outer Catch then reports the error.
                            Call Fechar_Recordset(RcConta_Corrente)
                        End Try
                    End With
                    RcConta_Corrente = Nothing
                ElseIf txt_Conta_Corrente.Text <> "" Then
                    ' This is the same frm_Nome and Centra_Pesquisa sequence that
                    ' btn_Conta_Corrente_Click uses.
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                    ' If the text is still not numeric once Centra_Pesquisa returns, the typed
                    ' search text is cleared along with the label and the error icon.
                    If Not IsNumeric(txt_Conta_Corrente.Text) Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Conta_Corrente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs)

        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtConciliacao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtConciliacao.GotFocus
        Call ComFocus(Me, txt_DtConciliacao, "Data de Recebimento.", 0)
    End Sub

    Private Sub txt_DtConciliacao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtConciliacao.LostFocus
        Call SemFocus(Me, txt_DtConciliacao, 1)
    End Sub

    Private Sub txt_DtConciliacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtConciliacao.KeyPress
        ' Each keystroke's character code goes through Numeros, and the code it returns replaces
        ' the typed character; the cheque number box filters keys the same way.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank date is accepted. A non-blank one must be accepted by Format_Data, which receives
    ''' the box itself, or validation is cancelled.
    ''' </summary>
    Private Sub txt_DtConciliacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtConciliacao.Validating
        Try
            If Trim(txt_DtConciliacao.Text) <> "" Then
                If Not Format_Data(txt_DtConciliacao, txt_DtConciliacao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every pending row of the current user is marked in one UPDATE, and then Calcula_Totais
    ''' recomputes the count and amount instead of adjusting them row by row.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Conciliação."
            System.Windows.Forms.Application.DoEvents()
            ' Atualiza Itens e Calcula Valor
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO SET X_CONCILIAR = 1 WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            Calcula_Totais()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the group search, just as
            ' the button does.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Letras filters the typed character, with False as its second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    ''' <summary>
    ''' Unlike the account code, the group code is optional. Empty or non-numeric text only clears
    ''' the label and error icon, with no search and no cancel.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Grupo.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo Entidade."
                    System.Windows.Forms.Application.DoEvents()
                    Dim RcPesq As New Recordset
                    Dim Sql_Programa As String
                    With RcPesq
                        Try
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The group lookup has no branch, company or access filter, so any
                        ' existing CD_GRUPO passes.
                        Sql_Programa = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text

                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RcPesq, Sql_Programa)
                        Sql_Programa = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        Finally
                            Call Fechar_Recordset(RcPesq)
                        End Try
                    End With
                    ' The recordset was already closed in the Finally block, so only the reference
                    ' is dropped here.
                    RcPesq = Nothing
                Else
                    lbl_Grupo.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click
        Try
            ' The "_Grupos" suffix on frm_Nome separates this search from the account search,
            ' which sets frm_Nome to the bare form name.
            frm_Nome = Me.Name & "_Grupos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This mirrors btn_Todos_Click, setting X_CONCILIAR to 0 for all of the user's rows and then
    ''' recomputing the totals.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Conciliação."
            System.Windows.Forms.Application.DoEvents()
            ' Atualiza Itens e Calcula Valor
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO SET X_CONCILIAR = 0 WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            Calcula_Totais()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrCheque_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCheque.GotFocus
        Call ComFocus(Me, txt_NrCheque, "Número do Cheque.", 0)
    End Sub

    Private Sub txt_NrCheque_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCheque.LostFocus
        Call SemFocus(Me, txt_NrCheque, 1)
    End Sub

    Private Sub txt_NrCheque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCheque.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The row's CD_LANCAMENTO goes into Codigo_Pesquisado and frm_Nome is set to "CHAMOU_CADASTRO"
    ''' before the form for DS_ORIGEM opens. For example, a row with origin "CP" and code 15 opens
    ''' the payables form with Codigo_Pesquisado = 15. An origin not listed opens nothing.
    ''' </summary>
    Private Sub dgv_Lancamentos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Lancamentos.DoubleClick
        Try
            ' This guard runs before CurrentRow is read, so an empty grid never gets that far.
            If dgv_Lancamentos.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Lancamentos.CurrentRow.Cells("CD_LANCAMENTO").Value
            frm_Nome = "CHAMOU_CADASTRO"
            Select Case dgv_Lancamentos.CurrentRow.Cells("DS_ORIGEM").Value
                Case "CDS", "CDE"
                    Call CentraMDIFilho(frm_Principal, frm_Financeiro_Lancamentos_Diarios, 2)
                Case "CP"
                    Call CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_APagar, 2)
                Case "CR"
                    Call CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_AReceber, 2)
                Case "TFD"
                    Call CentraMDIFilho(frm_Principal, frm_Financeiro_Conta_Corrente_Transferencias, 2)
                ' Debit ("TFD") and credit ("TFC") transfers both open the same transfers form.
                Case "TFC"
                    Call CentraMDIFilho(frm_Principal, frm_Financeiro_Conta_Corrente_Transferencias, 2)
                Case "CHC", "CHD"
                    Call CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 2)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only clicks on the X_CONCILIAR checkbox column are handled. The running count and amount
    ''' labels are adjusted for that one row, with no call to Calcula_Totais.
    ''' </summary>
    Private Sub dgv_Lancamentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Lancamentos.CellContentClick
        If dgv_Lancamentos.RowCount <= 0 Then Exit Sub

        If dgv_Lancamentos.Columns(e.ColumnIndex).Name = "X_CONCILIAR" Then
            ' The update runs only when the cell is dirty or the dataset has pending changes.
            ' EndEdit commits the checkbox first, so the Value read below is already the new
            ' state.
            If dgv_Lancamentos.IsCurrentCellDirty = True Or Ds_Lancamentos.HasChanges Then
                dgv_Lancamentos.EndEdit()
                Dim cb = New OleDb.OleDbCommandBuilder(Dt_Adapter)
                Ds_Lancamentos.Tables(0).GetChanges()
                ' A checked row adds one document and its VL_LANCAMENTO; an unchecked row
                ' subtracts them. For example, labels at 3 and 150.00, checking a row worth 40.50,
                ' become 4 and 190.5 before Formata_Campos runs.
                If dgv_Lancamentos.Rows(e.RowIndex).Cells("X_CONCILIAR").Value = True Then
                    lbl_NrDocumentos.Text = lbl_NrDocumentos.Text + 1
                    lbl_VlConciliar.Text = CDbl(lbl_VlConciliar.Text) + CDbl(dgv_Lancamentos.CurrentRow.Cells("VL_LANCAMENTO").Value)
                Else
                    lbl_NrDocumentos.Text = lbl_NrDocumentos.Text - 1
                    lbl_VlConciliar.Text = CDbl(lbl_VlConciliar.Text) - CDbl(dgv_Lancamentos.CurrentRow.Cells("VL_LANCAMENTO").Value)
                End If
                Formata_Campos()
            End If

        End If
    End Sub
End Class
