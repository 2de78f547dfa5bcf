' Validates the code, date and cheque fields of the title-settlement form as the user types and
' leaves each one. For each code field, KeyPress filters or replaces each typed character, and the
' Cd_Campo_Pesq key forwards to the field's button click handler. Validating then runs an ADO
' query over the shared CnBanco connection and writes the matching description into the companion
' label. Failures are flagged through Provider_Erro on frm_Principal.ErrorProvider, and a code
' with no matching row sets e.Cancel so focus stays in the field. All queries are built by
' concatenating the field text with session globals such as Codigo_Filial and Codigo_Empresa.
Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

#Region "Procedures do lbl_Conta_Corrente_Baixa - Conta Corrente Baixa"

    ''' <summary>
    ''' The same lookup runs from the keyboard and from the button, because the handler passes its
    ''' own sender and args on to btn_Conta_Corrente_Baixa_Click; every other key goes through
    ''' untouched.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Baixa_Baixa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente_Baixa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Baixa_Click(sender, e)
            End If
        Catch ex As Exception
            ' The exception is reported with the handler name appended and is not rethrown, so the
            ' key event ends normally.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Baixa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Baixa.KeyPress
        ' The typed character is replaced by whatever character code Numeros returns for its code,
        ' so the filtering rule lives entirely in Numeros and this handler applies it unchanged.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the typed account code to a label of the form description, then " - ", then the
    ''' accounting account, then ": " and its name; only an unknown numeric code holds focus through
    ''' e.Cancel.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Baixa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Baixa.Validating
        Try
            ' An empty field is flagged and its label cleared, but e.Cancel is not set, so the
            ' user can still leave the field.
            If txt_Conta_Corrente_Baixa.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Código do Conta Corrente de Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Me.lbl_Conta_Corrente_Baixa.Text = ""

                Exit Sub
            End If

            ' Text equal to txt_DescCampo skips the lookup and leaves both the label and the error
            ' state as they were.
            If txt_Conta_Corrente_Baixa.Text = txt_DescCampo Then Exit Sub

            ' The numeric test also guards the query, because the field text is placed straight
            ' into the SQL below without quoting.
            If IsNumeric(txt_Conta_Corrente_Baixa.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Baixa."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread; the
                ' status text is not reset afterwards in this handler.
                Application.DoEvents()

                Dim rst1 As New ADODB.Recordset
                Dim sql As String = ""

                With rst1
                    .ActiveConnection = CnBanco
                    ' 3 is the ADO client-side cursor, which gives RecordCount a real row count,
                    ' and both RecordCount tests below depend on that.
                    .CursorLocation = 3

                    ' A Codigo_Usuario of 0 uses the simplest query, which also requires an exact
                    ' branch match and does not accept X_EXIBIR_TODAS_FILIAIS rows. A nonzero user
                    ' is checked against the group access table or the per-user access table,
                    ' unless Usa_Controle_Conta_Corrente is 0.
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            ' A row with X_EXIBIR_TODAS_FILIAIS = 1 matches whatever its branch,
                            ' but its company must still match.
                            ' The two access-table queries below keep the company test outside the
                            ' OR.
                            sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE " & _
                                  "(X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & _
                                  ")"
                        ElseIf IsNumeric(Cod_Grupo_Usuario) Then
                            ' Used only when Cod_Grupo_Usuario is numeric, because it is
                            ' concatenated into the SQL; the account must be granted to that
                            ' group, be active, and pass the same branch and company tests.
                            sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM " & _
                                    "dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE " & _
                                    "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & _
                                    ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                        Else
                            ' Reached when access control is on and the user has no numeric group;
                            ' the grant is looked up by Codigo_Usuario in the per-user access
                            ' table.
                            sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                  "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE " & _
                                  "(dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & _
                                  ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                        End If
                    Else
                        ' Every branch above ends inside a WHERE clause, so the advance-account
                        ' filter below can be appended with a plain AND.
                        sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE " & _
                              "(X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    ' If advances may not be settled, accounts with X_CONTA_ADIANTAMENTO_CLIENTE
                    ' other than 0 are excluded and are reported as "no account with this code".
                    If Not X_Permitir_Baixar_Adto Then
                        sql &= " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 0)"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst1, sql)

                    sql = String.Empty

                    ' Setting e.Cancel keeps focus in the field until a code that passes every
                    ' filter is entered or the field is emptied.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        ' An empty message passed to Provider_Erro removes any error icon left
                        ' over from an earlier failed attempt.
                        Me.lbl_Conta_Corrente_Baixa.Text = .Fields("DS_CONTA_CORRENTE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "", ErrorIconAlignment.MiddleLeft)

                        ' The recordset must be closed before Abrir_RecordSet can reopen it with
                        ' the second query; State 1 is the ADO open state.
                        If .State = 1 Then .Close()

                        ' This second lookup filters by account code only, because the account was
                        ' already accepted by the first query, and it exists only to extend the
                        ' label.
                        sql = "SELECT CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst1, sql)

                        sql = String.Empty

                        If .RecordCount > 0 Then
                            ' For example, DS_CONTA_CORRENTE "Conta 5", CD_CONTA_CTB 1101 and
                            ' DS_CONTA "Bancos" give "Conta 5 - 1101: Bancos"; if no row is found,
                            ' the label keeps just the description.
                            Me.lbl_Conta_Corrente_Baixa.Text = Me.lbl_Conta_Corrente_Baixa.Text & " - " & .Fields("CD_CONTA_CTB").Value
                            Me.lbl_Conta_Corrente_Baixa.Text = Me.lbl_Conta_Corrente_Baixa.Text & ": " & .Fields("DS_CONTA").Value
                        End If
                    End If

                    ' This closes whichever query is still open: the first one when no row
                    ' matched, or the second one otherwise.
                    .Close()
                End With

                rst1 = Nothing
            Else
                ' Non-numeric text clears the label and shows the error icon but does not cancel,
                ' so the field can still be left.
                Me.lbl_Conta_Corrente_Baixa.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Código da Conta Corrente de Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' An exception leaves e.Cancel unset, so focus can leave even though the lookup did
            ' not finish.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Procedures do lbl_Historico - Código do Historico"

    Private Sub txt_Historico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Historico.GotFocus
        ' The last argument is 0 here and for the other required code fields, but 1 for the group
        ' and wallet fields further down.
        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Historico_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the account validation, with one query against
    ''' TBL_CONTABIL_HISTORICO.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try
            If txt_Historico.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Me.lbl_Historico.Text = ""

                Exit Sub
            End If

            If txt_Historico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico."
                Application.DoEvents()

                Dim rst1 As New ADODB.Recordset
                Dim sql As String

                With rst1
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Only active histories match, so an inactive code is reported as not found
                    ' and holds focus.
                    sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst1, sql)

                    sql = String.Empty

                    ' Zero rows keep focus in the field; a match fills lbl_Historico and clears
                    ' the error icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        Me.lbl_Historico.Text = .Fields("DS_HISTORICO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                End With

                rst1 = Nothing
            Else
                Me.lbl_Historico.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Procedures do lbl_DtMovimento - Data Movimento"

    Private Sub txt_DtRecebimento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtRecebimento.GotFocus
        Call ComFocus(Me, txt_DtRecebimento, "Data de Recebimento.", 0)
    End Sub

    Private Sub txt_DtRecebimento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtRecebimento.LostFocus
        Call SemFocus(Me, txt_DtRecebimento, 1)
    End Sub

    Private Sub txt_DtRecebimento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtRecebimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The receipt date is optional; an empty or whitespace-only field passes without any check.
    ''' </summary>
    Private Sub txt_DtRecebimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtRecebimento.Validating
        Try
            If Trim(txt_DtRecebimento.Text) <> "" Then
                ' Format_Data receives both the control and its text and returns False when the
                ' date is rejected; only then is focus held.
                If Not Format_Data(Me.txt_DtRecebimento, Me.txt_DtRecebimento.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Procedures do lbl_Moeda - Código do Moeda"

    Private Sub txt_Moeda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Moeda_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same required-code pattern as the history field, but the query has no active
    ''' filter, so any currency present in SEL_FINANCEIRO_MOEDAS is accepted.
    ''' </summary>
    Private Sub txt_Moeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código do Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Me.lbl_Moeda.Text = ""

                Exit Sub
            End If

            If txt_Moeda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Moeda.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim rst1 As New ADODB.Recordset
                Dim sql As String

                With rst1
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    sql = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst1, sql)

                    sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' An unknown currency code keeps focus; the label keeps its previous text
                        ' because it is not cleared on this path.
                        e.Cancel = True
                    Else
                        Me.lbl_Moeda.Text = .Fields("DS_MOEDA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                End With

                rst1 = Nothing
            Else
                Me.lbl_Moeda.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Procedures do maskEdBox - txt_NrCheque - Numero do Cheque"

    Private Sub txt_NrCheque_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrCheque.GotFocus
        Call ComFocus(Me, txt_NrCheque, "Informa o Número do Cheque.", 0)
    End Sub

    Private Sub txt_NrCheque_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCheque.KeyPress
        ' NumerosD also receives the current text of the focused control, which during typing is
        ' this field, so its decision can depend on what was already entered.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrCheque_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrCheque.LostFocus
        Call SemFocus(Me, txt_NrCheque, 1)
    End Sub

    ''' <summary>
    ''' The cheque number is never rejected here; unless its text equals txt_DescCampo, leaving the
    ''' field just runs Formata_Campos.
    ''' </summary>
    Private Sub txt_NrCheque_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrCheque.Validating
        Try
            If txt_NrCheque.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Procedures do txt_Grupo - Código do Grupo"

    Private Sub txt_Grupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Letras receives the character itself with False, unlike the numeric filters, which
        ' receive the character code.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    ''' <summary>
    ''' The group code is optional because there is no empty check: empty text fails IsNumeric and
    ''' falls into the else branch.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            ' A numeric code must exist in TBL_ENTIDADES_GRUPO; otherwise focus is held with an
            ' error, and a match fills lbl_Grupo with DS_GRUPO.
            If IsNumeric(txt_Grupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo Entidades."
                Application.DoEvents()

                Dim rst1 As New ADODB.Recordset
                Dim sql As String

                With rst1
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    sql = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst1, sql)

                    sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        Me.lbl_Grupo.Text = .Fields("DS_GRUPO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                End With

                rst1 = Nothing
            Else
                ' Empty or non-numeric text clears the label and also clears the error icon, so no
                ' value is treated as valid input.
                Me.lbl_Grupo.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Procedures do txt_Carteira - Carteira"

    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    ''' <summary>
    ''' One KeyPress handler serves both txt_Carteira and txtCarteiraParcela, so changing the filter
    ''' changes both fields.
    ''' </summary>
    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress, txtCarteiraParcela.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The Cd_Campo_Pesq key opens the wallet search through btn_Carteira_Click; no Validating
    ''' handler for this field appears in this file.
    ''' </summary>
    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
