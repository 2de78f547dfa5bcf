' Event handlers for a manual bank-statement reconciliation form. The account and entity-group
' boxes are checked against the database as the user leaves them, a description label is filled
' in, and focus is held when a numeric code has no match. The "mark all / mark none" actions
' update the current user's rows in the temporary reconciliation tables through CnBanco. They then
' rebuild the figures, either through Calcula_Totais or by reloading the statement grid and
' recounting. Ticking a single ledger row instead adjusts the count and amount labels in place.
' Several handlers set the shared frm_Nome, and sometimes Codigo_Pesquisado, before they open a
' search form or a related form.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Financeiro_Conciliacao_Extrato_Manual
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the typed account code into a description in lbl_Conta_Corrente. Which query runs
    ''' depends on two things: whether a user code is set, and on Usa_Controle_Conta_Corrente.
    ''' Setting e.Cancel only happens when a numeric code returns no rows, which keeps focus in the
    ''' box.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            ' An empty box clears the label and shows the required-field message. e.Cancel is left
            ' false, so focus can still move on.
            If txt_Conta_Corrente.Text = "" Then
                lbl_Conta_Corrente.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Conta_Corrente.Text <> txt_DescCampo Then
                ' Only numeric text reaches the database, because the text is concatenated
                ' straight into the WHERE clause as a number.
                If IsNumeric(txt_Conta_Corrente.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                    ' DoEvents lets the status bar repaint with the "please wait" text before the
                    ' query blocks the UI thread.
                    Application.DoEvents()

                    Dim rst As New Recordset
                    With rst
                        Try
                        .ActiveConnection = CnBanco
                        ' A client-side cursor gives an accurate RecordCount for the zero-row test
                        ' below. With a forward-only server cursor, ADO can report -1 instead.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Dim _sql As String

                        ' A user code of zero falls to the strict query at the end. Any other user
                        ' code uses the queries that also accept accounts flagged
                        ' X_EXIBIR_TODAS_FILIAIS.
                        If Codigo_Usuario <> 0 Then

                            ' With the control flag at 0, no access-grant table is joined, so any
                            ' active account of the company matches.
                            If Usa_Controle_Conta_Corrente = 0 Then
                                ' An account with X_EXIBIR_TODAS_FILIAIS = 1 matches whatever its
                                ' branch, but only within the current
                                ' company.
                                _sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " & _
                                       "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                                       "WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR " & _
                                       "X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                ' With access control on, a numeric Cod_Grupo_Usuario checks the
                                ' group's grants. Otherwise the grants of the individual user are
                                ' checked. Both joins still require an active account, the current
                                ' branch or all branches, and the current company.
                                If IsNumeric(Cod_Grupo_Usuario) Then
                                    _sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " & _
                                           "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                           "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) " & _
                                           "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                                Else
                                    _sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " & _
                                           "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                           "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) " & _
                                           "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                                End If

                            End If
                        Else
                            ' This path has no logged user: the account must belong to
                            ' Codigo_Filial itself, and shared accounts are not matched.
                            _sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " &
                                       "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " & _
                                       "WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, _sql)
                        ' _sql is cleared once the recordset has been opened with it.
                        _sql = String.Empty

                        'FIM SELECT - PESQUISA AVANÇADA ENTRE PARENTESES
                        If .RecordCount = 0 Then
                            ' A numeric code with no matching row shows this message and cancels
                            ' validation, so the user cannot leave the box with an unknown code.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Only the first returned row is read, so any duplicate matches after
                            ' it are ignored.
                            lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                            ' Every success path in this file calls Provider_Erro with an empty
                            ' message, unlike the error paths, which pass text.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        Finally
                            ' Finally closes the recordset even if the query or the field read
                            ' throws. The exception still reaches the outer Catch.
                            Call Fechar_Recordset(rst)
                        End Try
                    End With
                    ' The reference is dropped only after Fechar_Recordset has closed the
                    ' recordset.
                    rst = Nothing
                ElseIf txt_Conta_Corrente.Text <> "" Then
                    ' Non-numeric, non-empty text opens the account search instead of querying.
                    ' frm_Nome is set to this form's name first, as in btn_Conta_Corrente_Click.
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                    ' The box is cleared if it still holds non-numeric text when Centra_Pesquisa
                    ' returns. This keeps non-numeric text out of the box, and so out of the query
                    ' on the next validation.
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
            ' Any error is reported through Trata_Erros with the method name appended. e.Cancel is
            ' not set here, so focus moves on after a failure.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the account search with the same two calls that validation uses for non-numeric text.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtConciliacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtConciliacao.GotFocus
        ' Focus shows the hint "Data de Recebimento." through ComFocus, and LostFocus hands the
        ' box back to SemFocus.
        ComFocus(Me, txt_DtConciliacao, "Data de Recebimento.", 0)
    End Sub

    Private Sub txt_DtConciliacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtConciliacao.LostFocus
        SemFocus(Me, txt_DtConciliacao, 1)
    End Sub

    Private Sub txt_DtConciliacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtConciliacao.KeyPress
        ' Each keystroke is passed to Numeros as its character code and replaced by the code it
        ' returns. The cheque-number box filters its keys the same way.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date is allowed. Non-empty text must be accepted by Format_Data, which also
    ''' receives the textbox itself; otherwise focus stays here.
    ''' </summary>
    Private Sub txt_DtConciliacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtConciliacao.Validating
        Try
            If Trim(txt_DtConciliacao.Text) <> "" Then
                If Not Format_Data(txt_DtConciliacao, txt_DtConciliacao.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks every row in the current user's ledger temp table for reconciliation. The totals are
    ''' then recomputed by Calcula_Totais, rather than adjusted row by row as in the grid-click
    ''' handler.
    ''' </summary>
    Private Sub btn_Todos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Conciliação."
            Application.DoEvents()

            Dim _sql As String
            _sql = "UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO SET X_CONCILIAR = 1 " &
                   "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
            ' The UPDATE is limited by CD_USUARIO, so other users' rows in the same temp table are
            ' untouched.
            CnBanco.Execute(_sql)

            Calcula_Totais()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' The configured search key Cd_Campo_Pesq opens the group search, just as a click on
            ' btn_Grupo does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Each key goes through Letras with False as its second argument. The date and cheque
        ' boxes use Numeros instead.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub

    ''' <summary>
    ''' Unlike the account box, the group is optional. Empty or non-numeric text clears the label
    ''' and the error and never cancels validation. Only a numeric code with no match holds focus.
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text <> txt_DescCampo Then
                If IsNumeric(txt_Grupo.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo Entidade."
                    Application.DoEvents()

                    Dim rst As New Recordset
                    With rst
                        Try
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Dim _sql As String

                        ' This lookup has no active, branch or company filter, unlike the account
                        ' lookup.
                        _sql = "SELECT CD_GRUPO, DS_GRUPO " & _
                               "FROM DBO.TBL_ENTIDADES_GRUPO " & _
                               "WHERE CD_GRUPO = " & txt_Grupo.Text

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, _sql)
                        _sql = String.Empty

                        'FIM SELECT - PESQUISA AVANÇADA ENTRE PARENTESES
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        Finally
                            Call Fechar_Recordset(rst)
                        End Try
                    End With
                    rst = Nothing
                Else
                    lbl_Grupo.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click
        Try
            ' The "_Grupos" suffix separates this search from the account search, which sets
            ' frm_Nome to the bare form name.
            frm_Nome = Me.Name & "_Grupos"

            ' The generic search form is opened with "frm_Entidades_Grupos" as its target, whereas
            ' the account search has a search form of its own.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of btn_Todos_Click: it clears X_CONCILIAR on all of the current user's ledger
    ''' rows, then recomputes the totals.
    ''' </summary>
    Private Sub btn_Nenhum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Conciliação."
            Application.DoEvents()
            'Zera Alterados
            Dim _sql As String
            _sql = "UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO SET X_CONCILIAR = 0 " & _
                   "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
            CnBanco.Execute(_sql)

            Calcula_Totais()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A value of exactly "Sim" in DS_CONCILIADO paints the whole row sky blue through the row's
    ''' DefaultCellStyle. Nothing here resets the color, so other values leave the row as it was.
    ''' </summary>
    Private Sub dgv_Lancamentos_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Lancamentos.CellFormatting
        Try
            If dgv_Lancamentos.Columns(e.ColumnIndex).Name = "DS_CONCILIADO" Then
                If e.Value IsNot Nothing Then
                    If e.Value.ToString = "Sim" Then
                        dgv_Lancamentos.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.SkyBlue
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule for the statement grid, keyed on the DS_CONCILIADO_EXTRATO column.
    ''' </summary>
    Private Sub dgv_Extrato_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Extrato.CellFormatting
        Try
            If dgv_Extrato.Columns(e.ColumnIndex).Name = "DS_CONCILIADO_EXTRATO" Then
                If e.Value IsNot Nothing Then
                    If e.Value.ToString = "Sim" Then
                        dgv_Extrato.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.SkyBlue
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the filter selection runs this handler, which does nothing.
    ''' </summary>
    Private Sub cmb_Filtro_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Filtro.SelectedValueChanged
    End Sub

    Private Sub txt_NrCheque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCheque.GotFocus
        ' The cheque-number box uses the same focus helpers and digit filter as the conciliation
        ' date box.
        ComFocus(Me, txt_NrCheque, "Número do Cheque.", 0)
    End Sub

    Private Sub txt_NrCheque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCheque.LostFocus
        SemFocus(Me, txt_NrCheque, 1)
    End Sub

    Private Sub txt_NrCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCheque.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A double-click opens the screen that owns the selected ledger entry. Before the DS_ORIGEM
    ''' check, Codigo_Pesquisado is set to the row's CD_LANCAMENTO and frm_Nome to
    ''' "CHAMOU_CADASTRO".
    ''' </summary>
    Private Sub dgv_Lancamentos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Lancamentos.DoubleClick
        Try
            If dgv_Lancamentos.RowCount <= 0 Then Return

            Codigo_Pesquisado = dgv_Lancamentos.CurrentRow.Cells("CD_LANCAMENTO").Value
            frm_Nome = "CHAMOU_CADASTRO"

            Dim _ORIGEM As Object = dgv_Lancamentos.CurrentRow.Cells("DS_ORIGEM").Value

            'Chama Tela Relacionada
            If _ORIGEM = "CDS" OrElse _ORIGEM = "CDE" Then
                CentraMDIFilho(frm_Principal, frm_Financeiro_Lancamentos_Diarios, 2)
            ElseIf _ORIGEM = "CP" Then
                CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_APagar, 2)
            ElseIf _ORIGEM = "CR" Then
                CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_AReceber, 2)
            ElseIf _ORIGEM = "TFD" Then
                CentraMDIFilho(frm_Principal, frm_Financeiro_Conta_Corrente_Transferencias, 2)
            ElseIf _ORIGEM = "TFC" Then
                CentraMDIFilho(frm_Principal, frm_Financeiro_Conta_Corrente_Transferencias, 2)
            ElseIf _ORIGEM = "CHC" OrElse _ORIGEM = "CHD" Then
                CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 2)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks all of the current user's statement rows. The statement grid is reloaded from the
    ''' database before lbl_NrExtratos is recounted.
    ''' </summary>
    Private Sub mnu_Marcar_Todos_Extratos_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Marcar_Todos_Extratos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Conciliação."
            Application.DoEvents()
            Dim _sql As String
            _sql = "UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO SET X_CONCILIAR = 1 " &
                   "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
            CnBanco.Execute(_sql)

            Carrega_Grid_Extrato()

            ' The statement count comes from ContaLancamentosSelecionados after the reload, not
            ' from incremental updates.
            lbl_NrExtratos.Text = ContaLancamentosSelecionados()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of the mark-all menu: it clears X_CONCILIAR on the user's statement rows, then
    ''' reloads and recounts.
    ''' </summary>
    Private Sub mnu_Desmarcar_Todos_Extratos_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu_Desmarcar_Todos_Extratos.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Conciliação."
            Application.DoEvents()
            Dim _sql As String
            _sql = "UPDATE DBO.TMP_FINANCEIRO_CONCILIACAO_EXTRATO SET X_CONCILIAR = 0 " &
                   "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
            CnBanco.Execute(_sql)

            Carrega_Grid_Extrato()

            lbl_NrExtratos.Text = ContaLancamentosSelecionados()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Ticking or unticking a ledger row adjusts the document count and the amount to reconcile in
    ''' place, without querying the database.
    ''' </summary>
    Private Sub dgv_Lancamentos_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Lancamentos.CellContentClick
        If dgv_Lancamentos.RowCount <= 0 Then Exit Sub
        If dgv_Lancamentos.Columns(e.ColumnIndex).Name = "X_CONCILIAR" Then
            ' This only acts when the cell is dirty or the dataset has pending changes. EndEdit
            ' commits the checkbox first, so the Value read below is its new state.
            If dgv_Lancamentos.IsCurrentCellDirty Or Ds_Lancamentos.HasChanges Then
                dgv_Lancamentos.EndEdit()
                Dim Result As New OleDb.OleDbCommandBuilder(Dt_Adapter)
                Dim alterados As System.Data.DataTable
                alterados = Ds_Lancamentos.Tables(0).GetChanges

                ' Worked example: with labels at 3 and 150, ticking a row whose VL_LANCAMENTO is
                ' 40 gives 4 and 190, and unticking it gives 2 and 110. The labels must hold
                ' numeric text, or CDbl throws.
                If (dgv_Lancamentos.Rows(e.RowIndex).Cells("X_CONCILIAR").Value = True) Then
                    lbl_NrDocumentos.Text = CDbl(lbl_NrDocumentos.Text) + 1
                    lbl_VlConciliar.Text = CDbl(lbl_VlConciliar.Text) + CDbl(dgv_Lancamentos.CurrentRow.Cells("VL_LANCAMENTO").Value)
                Else
                    lbl_NrDocumentos.Text = CDbl(lbl_NrDocumentos.Text) - 1
                    lbl_VlConciliar.Text = CDbl(lbl_VlConciliar.Text) - CDbl(dgv_Lancamentos.CurrentRow.Cells("VL_LANCAMENTO").Value)
                End If
                ' Formata_Campos runs after both labels have been recomputed.
                Formata_Campos()
            End If
        End If
    End Sub
End Class
