' Handles the events of the issued-cheques form: it checks the account, history, date, document
' and search-code boxes as the user fills them in. The account and history boxes look up their
' codes in the database and show the description in a label beside the box. The account query
' depends on Codigo_Usuario, Usa_Controle_Conta_Corrente and Cod_Grupo_Usuario. Each successful
' numeric account lookup is followed by Busca_Numero_Cheque, which proposes the next document
' number for that company, branch and account. Boxes with non-numeric text open a search form
' through Centra_Pesquisa, and the shared frm_Nome is set just before every such call. Errors are
' shown through the main form's ErrorProvider, and exceptions are passed to Trata_Erros with the
' handler's name.
Partial Public Class frm_Financeiro_Cheques_Emitidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the account search by reusing the button's
    ''' Click handler, passing the KeyEventArgs as plain EventArgs.
    ''' </summary>
    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Three outcomes: a numeric code is looked up; other non-empty text opens the search form; an
    ''' empty box gets an error icon.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            ' An empty box shows the icon but does not set e.Cancel, so the user can still leave
            ' the field; the required rule is only signalled, not enforced here. Text equal to
            ' txt_DescCampo skips validation entirely.
            If txt_Conta_Corrente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_Conta_Corrente.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Corrente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                ' Rst and Rst_Cmd refer to the same recordset object, so settings made through one
                ' are seen through the other. The client-side cursor makes RecordCount return the
                ' real row count instead of -1.
                Dim Rst As New ADODB.Recordset, SQL As String, Rst_Cmd As ADODB.Recordset = Rst
                With Rst_Cmd
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' With Codigo_Usuario equal to zero, the final Else branch is used: only active
                ' accounts of the current branch and company.
                If Codigo_Usuario <> 0 Then
                    ' No account-access control: the view is filtered by branch and company, or by
                    ' X_EXIBIR_TODAS_FILIAIS. SQL binds AND before OR, so an account flagged 1
                    ' matches from any branch and company.
                    If Usa_Controle_Conta_Corrente = 0 Then
                        SQL = "SELECT DS_CONTA_CORRENTE " &
                              "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                              "WHERE (X_ATIVO = 1) " &
                               "And (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                               "And (CD_FILIAL = " & Codigo_Filial & " And CD_EMPRESA = " & Codigo_Empresa &
                                    " Or X_EXIBIR_TODAS_FILIAIS = 1)"
                    Else
                        ' With access control on, a numeric Cod_Grupo_Usuario filters through the
                        ' group access table; otherwise the per-user table keyed by Codigo_Usuario
                        ' is used. Neither query has the show-all-branches exception, so the
                        ' account must belong to the current branch and company.
                        If IsNumeric(Cod_Grupo_Usuario) Then
                            SQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                                     "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                          "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                   "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") " &
                                     "And (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                                     "And (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) " &
                                     "And (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") " &
                                     "And (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            SQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                                     "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                          "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                   "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") " &
                                     "And (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                                     "And (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) " &
                                     "And (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") " &
                                     "And (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If
                    End If
                Else
                    SQL = "SELECT DS_CONTA_CORRENTE " &
                          "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                          "WHERE (X_ATIVO = 1) " &
                           "And (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                           "And (CD_FILIAL = " & Codigo_Filial & ") " &
                           "And (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If

                ' The recordset is opened on Rst, and the rows are then read through Rst_Cmd,
                ' which points to the same object.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                SQL = vbNullString

                ' No matching row sets e.Cancel, which keeps focus in the box until a valid code
                ' is typed. A match copies the description to the label and clears the icon by
                ' passing an empty message.
                If Rst_Cmd.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_Corrente.Text = Rst_Cmd.Fields("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed and both references are dropped before the
                ' document-number lookup opens its own recordset.
                Rst_Cmd.Close()
                Rst = Nothing
                Rst_Cmd = Nothing

                ' Reached after every numeric lookup, even one that found no row, so the document
                ' number is refreshed whenever a numeric code is entered.
                Call Busca_Numero_Cheque()

            Else
                ' Non-empty, non-numeric text opens the account search form. The box is checked
                ' again once Centra_Pesquisa returns. If it is still not numeric, the box, label
                ' and icon are cleared, so free text does not stay in the field.
                If txt_Conta_Corrente.Text <> vbNullString Then

                    frm_Nome = Me.Name

                    Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

                    If Not IsNumeric(txt_Conta_Corrente.Text) Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If

                Else
                    lbl_Conta_Corrente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sets frm_Nome to this form's name, then opens the account search form.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Corrente.Click

        frm_Nome = Me.Name

        Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

    End Sub

    Private Sub txt_Historico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Historico.GotFocus
        ' The hint text passed to ComFocus is shown while the box has focus; SemFocus is the
        ' matching call when focus leaves.
        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)

    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)

    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' Same shortcut as the account box: the search key opens the history search form.
                btn_Historico_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    ''' <summary>
    ''' Unlike the account, the history is optional: an empty box only clears the label and icon.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try
            If txt_Historico.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset, SQL As String, Rst_Cmd As ADODB.Recordset = Rst
                With Rst_Cmd
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only active histories match, so a code that exists but has X_ATIVO other than 1
                ' is reported as not found.
                SQL = "SELECT DS_HISTORICO " &
                      "FROM DBO.TBL_CONTABIL_HISTORICO " &
                      "WHERE CD_HISTORICO = " & txt_Historico.Text & " AND " &
                            "X_ATIVO = 1"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                SQL = vbNullString

                ' An unknown code sets e.Cancel to keep focus in the box; a match fills the label
                ' and clears the icon.
                If Rst_Cmd.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Historico.Text = Rst_Cmd.Fields("DS_HISTORICO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Cmd.Close()
                Rst = Nothing
                Rst_Cmd = Nothing

            Else
                If txt_Historico.Text <> vbNullString Then

                    ' The "_Historicos" suffix sets frm_Nome to a different value from the one
                    ' used for the account search.
                    frm_Nome = Me.Name & "_Historicos"

                    Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

                    ' Re-checked after the search form returns: text that is still not numeric is
                    ' cleared along with the label and icon.
                    If Not IsNumeric(txt_Historico.Text) Then
                        txt_Historico.Text = ""
                        lbl_Historico.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                Else
                    lbl_Historico.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Historico_Click(sender As Object, e As System.EventArgs) Handles btn_Historico.Click

        ' Must match the frm_Nome value used in the Validating handler, because both open the same
        ' standard search form.
        frm_Nome = Me.Name & "_Historicos"

        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

    End Sub

    Private Sub txt_DtBomPara_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtBomPara.GotFocus
        Try
            Call ComFocus(Me, txt_DtBomPara, "Data de Lançamento Contábil.", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_DtBomPara_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtBomPara.LostFocus
        Try
            Call SemFocus(Me, txt_DtBomPara, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_DtBomPara_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtBomPara.KeyPress
        ' The character is converted to its code, passed through Numeros, and converted back; the
        ' character Numeros returns replaces the typed one.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtBomPara_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtBomPara.Validating
        Try
            ' An empty date is accepted. Otherwise Format_Data receives the box and its text, and
            ' a False result sets e.Cancel so focus stays until the date is valid.
            If Trim(txt_DtBomPara.Text) <> "" Then
                If Not Format_Data(txt_DtBomPara, txt_DtBomPara.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The document number is required, but, as with the account, only the error icon is set, never
    ''' e.Cancel.
    ''' </summary>
    Private Sub txt_Documento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Documento.Validating
        Try
            If txt_Documento.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_Documento.Text) = vbNullString Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Proposes the next cheque number in txt_Documento. Nothing happens while btn_Salvar is
    ''' disabled, so the number already in the box is not overwritten.
    ''' </summary>
    Private Sub Busca_Numero_Cheque()
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            Dim Rst As New ADODB.Recordset, SQL As String, Rst_Cmd As ADODB.Recordset = Rst
            With Rst_Cmd
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Buscando Número do Cheque."
            Application.DoEvents()

            ' Both the account and branch boxes must be numeric before the query runs; otherwise
            ' txt_Documento is left as it was and only the status text changes.
            If IsNumeric(txt_Conta_Corrente.Text) And IsNumeric(txt_Filial.Text) Then

                ' The query takes the highest number already used for this company, branch and
                ' account. Example: stored numbers 15, 16 and 18 give MAX 18, and the box shows
                ' 19. With no rows, MAX returns NULL.
                SQL = "SELECT MAX(ISNULL(NR_DOCUMENTO, 0)) AS NR_DOCUMENTO " &
                       "FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS " &
                       "WHERE CD_EMPRESA = " & Codigo_Empresa &
                        " AND CD_FILIAL = " & CStr(txt_Filial.Text) &
                        "  AND CD_CONTA_CORRENTE  = " & CStr(txt_Conta_Corrente.Text)

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                SQL = vbNullString

                ' A SQL NULL comes back from ADO as DBNull rather than Nothing, so this test
                ' passes and IsNumeric decides. DBNull is not numeric, so an account with no
                ' cheques gets 1.
                If Rst_Cmd.Fields("NR_DOCUMENTO").Value IsNot Nothing Then

                    If IsNumeric(Rst_Cmd.Fields("NR_DOCUMENTO").Value) Then
                        ' Value + 1 is evaluated late-bound on the field value, and the sum is
                        ' converted to text when assigned to the box.
                        txt_Documento.Text = Rst_Cmd.Fields("Nr_Documento").Value + 1
                    Else
                        txt_Documento.Text = 1
                    End If

                End If

                ' The recordset is closed here only because it is opened only inside this If; the
                ' references are dropped in both cases.
                Rst_Cmd.Close()

            End If

            Rst = Nothing
            Rst_Cmd = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Utilizacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Utilizacao.GotFocus
        ' Same focus hint and restore pattern as the other boxes.
        Call ComFocus(Me, txt_Utilizacao, "Cheque Utilizado Para.", 0)

    End Sub

    Private Sub txt_Utilizacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Utilizacao.LostFocus
        Call SemFocus(Me, txt_Utilizacao, 1)

    End Sub

    Private Sub btn_Copia_Cheque_Click(sender As Object, e As System.EventArgs) Handles btn_Copia_Cheque.Click
        Try
            ' Exceptions from Copiar_Registro are caught here and reported through Trata_Erros.
            Call Copiar_Registro()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' As with the date boxes, only the characters Numeros lets through reach the search-code
        ' box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)

    End Sub

    ''' <summary>
    ''' The code box only looks up existing entries: an existing CD_LANCAMENTO loads the record, and
    ''' an unknown one resets the form.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric text, including an empty box, skips the lookup; only the status text is
            ' reset.
            If IsNumeric(txt_Codigo.Text) Then
                Dim Rst As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim SQL As String
                Dim Rst_Cmd As ADODB.Recordset = Rst
                With Rst_Cmd
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT CD_LANCAMENTO " &
                      "FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS " &
                      "WHERE (CD_LANCAMENTO = " & txt_Codigo.Text & ")"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                SQL = vbNullString

                If Rst_Cmd.RecordCount > 0 Then
                    ' The found code is stored in Codigo_Pesquisado before Localizar is called.
                    Codigo_Pesquisado = Rst_Cmd.Fields("CD_LANCAMENTO").Value
                    Call Localizar()

                Else
                    ' After the message, focus goes back to the box when it is enabled. The box is
                    ' then cleared and Novo(0) is called, so what is typed here never becomes the
                    ' code of a new record.
                    MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If txt_Codigo.Enabled Then
                        txt_Codigo.Focus()
                    End If

                    txt_Codigo.Text = ""
                    Call Novo(0)
                End If

                Rst_Cmd.Close()
                Rst = Nothing
                Rst_Cmd = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change log opens only when the code box holds a number, so a record must be
        ' identified first.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

    Private Sub btn_Movimentacao_Click(sender As Object, e As System.EventArgs) Handles btn_Movimentacao.Click
        ' Unlike the change-log button, this one checks lbl_Cod rather than txt_Codigo before
        ' opening the movement detail.
        If IsNumeric(lbl_Cod.Text) Then
            Call Centra_Detalhamento(frm_Financeiro_Cheques_Emitidos_Movimentacao, 0)
        End If

    End Sub

    Private Sub txt_DtBaixa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtBaixa.GotFocus
        Call ComFocus(Me, txt_DtBaixa, "Data de Lançamento Contábil.", 0)

    End Sub

    Private Sub txt_DtBaixa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtBaixa.LostFocus
        Call SemFocus(Me, txt_DtBaixa, 1)

    End Sub

    Private Sub txt_DtBaixa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtBaixa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty payment date is accepted and its icon cleared; a non-empty one must pass
    ''' Format_Data, or e.Cancel keeps focus in the box.
    ''' </summary>
    Private Sub txt_DtBaixa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtBaixa.Validating
        Try
            If Trim(txt_DtBaixa.Text) <> "" Then
                If Not Format_Data(txt_DtBaixa, txt_DtBaixa.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else

                Provider_Erro(frm_Principal.ErrorProvider, txt_DtBaixa, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub cmb_Baixado_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cmb_Baixado.SelectedValueChanged
        ' Index 0 disables the payment-date box and clears its text, so no date stays behind when
        ' that option is chosen again. Any other index re-enables the box with the normal window
        ' colour.
        If cmb_Baixado.SelectedIndex = 0 Then
            txt_DtBaixa.Enabled = False
            lab_DtBaixa.Enabled = False
            txt_DtBaixa.Text = ""
            txt_DtBaixa.BackColor = SystemColors.ButtonFace
        Else
            txt_DtBaixa.Enabled = True
            lab_DtBaixa.Enabled = True
            txt_DtBaixa.BackColor = SystemColors.Window
        End If

    End Sub

    Private Sub txt_Conta_Corrente_Transferencia_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Transferencia.GotFocus
        ' Unlike the other boxes, this ComFocus call passes 1 as the last argument.
        Call ComFocus(Me, txt_Conta_Corrente_Transferencia, "Código da Conta Corrente.", 1)

    End Sub

    Private Sub txt_Conta_Corrente_Transferencia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Transferencia.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente_Transferencia, 1)

    End Sub

    Private Sub txt_Conta_Corrente_Transferencia_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Transferencia.KeyPress
        ' Only the characters Numeros lets through reach the transfer-account box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Conta_Corrente_Transferencia_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente_Transferencia.KeyDown
        Try
            ' The search key opens the transfer-account search through that button's Click
            ' handler.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Transferencia_Click(sender, e)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

End Class
