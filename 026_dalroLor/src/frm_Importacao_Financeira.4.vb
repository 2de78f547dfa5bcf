' Checks the codes typed into the import form's lookup fields (management account, branch,
' currency, checking account and accounting history) by querying each one through an ADO
' client-side recordset on CnBanco, then shows the found description in the field's label or marks
' the textbox through the main form's ErrorProvider. Each field uses the same set of handlers:
' GotFocus and LostFocus pass the textbox to ComFocus and SemFocus, KeyPress filters keys through
' Numeros, and the Cd_Campo_Pesq key calls the field's button handler. That handler sets the
' shared frm_Nome and opens a search window through Centra_Pesquisa. Validating cancels the focus
' change when a numeric code matches no row. The branch lookup also stores
' Nr_Regime_Apuracao_Custo before calling Controla_ContaGerencial. Every exception is passed to
' Trata_Erros along with the handler's name.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Importacao_Financeira
    Inherits System.Windows.Forms.Form


#Region "Contas Gerenciais - Conta Gerencial"
    ''' <summary>
    ''' Non-numeric text, including an empty box, skips the lookup and leaves both the label and any
    ''' error mark as they were. The currency and history fields clear both in that case instead.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(sender As System.Object, e As CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try

            ' Text equal to txt_DescCampo is accepted without a lookup, so the value is never sent
            ' to the query.
            If txt_Conta_Gerencial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Gerencial.Text) Then
                ' The status text is set first and DoEvents lets the status bar repaint before the
                ' synchronous query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()

                Dim dr As New Recordset
                Dim SQL As String

                With dr
                    .ActiveConnection = CnBanco
                    ' With a client-side cursor, ADO fills RecordCount with the real row count,
                    ' which the zero test below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The numeric text goes unquoted into the WHERE clause, and the lookup is
                    ' limited to the current company, Codigo_Empresa.
                    SQL = "SELECT DS_CONTA_GERENCIAL " & _
                          "FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL " & _
                          "WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " " & _
                          "AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, dr, SQL)

                    SQL = String.Empty

                    ' With no match, setting e.Cancel keeps focus in the textbox, so the user
                    ' cannot move on with an unknown account code.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's description is shown. If the same code appears
                        ' twice for the company, any later rows are ignored.
                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        ' This code clears an earlier error mark by passing an empty message for
                        ' the same control.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed before its reference is dropped, so the cursor is
                    ' not left open on the connection.
                    .Close()
                End With
                dr = Nothing
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other buttons, this one sets frm_Nome to the bare form name with no suffix, and
    ''' it passes an empty second argument to Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Conta_Gerencial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "Empresa Filial"
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ' Shows the help text for the field; each textbox here pairs ComFocus with SemFocus using
        ' the same final argument, 1.
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The key is converted to its character code and passed to Numeros, and the returned code
        ' replaces the typed character. Whatever Numeros maps a key to is what reaches the
        ' textbox.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The search key opens the same lookup as clicking the button and passes this key
            ' event on as the EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' An empty branch is marked as required but not cancelled, so focus can still leave the box.
    ''' Non-numeric text gets the same treatment.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try

            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only a numeric code is queried. The query also reads the branch's
            ' NR_REGIME_APURACAO_CUSTOS, which drives the management-account controls.
            If (IsNumeric(txt_Filial.Text)) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim dr As New Recordset
                Dim SQL As String

                With dr
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch must belong to the current company, Codigo_Empresa, and not to
                    ' whatever is typed in txt_Empresa.
                    SQL = "SELECT DS_FILIAL, NR_REGIME_APURACAO_CUSTOS " & _
                          "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                          "WHERE CD_FILIAL = " & txt_Filial.Text & " " & _
                          "AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, dr, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        ' The regime is stored before Controla_ContaGerencial runs, so that call
                        ' sees the value for the branch just validated.
                        Nr_Regime_Apuracao_Custo = .Fields("NR_REGIME_APURACAO_CUSTOS").Value
                        Controla_ContaGerencial()
                    End If
                    .Close()
                End With
                dr = Nothing

            Else

                ' Clearing the label here keeps a stale description from an earlier valid branch
                ' from staying beside an invalid code.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub

            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try

            ' The "_Filial" suffix on frm_Nome tells this call apart from the other searches on
            ' this form that share the same name prefix.
            frm_Nome = Me.Name & "_Filial"
            Centra_Pesquisa(frm_PesqFilial, Me.Name, False, False)

            ' The filter is built from the texts of txt_Empresa and txt_Filial as they stand after
            ' the lookup window returns, and only when both hold numeric codes.
            If IsNumeric(txt_Empresa.Text) AndAlso IsNumeric(txt_Filial.Text) Then
                ' This path reads the company from txt_Empresa, while the Validating handler uses
                ' Codigo_Empresa. For example, company 2 and branch 5 build the filter "
                ' CD_EMPRESA = 2 AND CD_FILIAL =5".
                Nr_Regime_Apuracao_Custo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "NR_REGIME_APURACAO_CUSTOS", "TBL_EMPRESAS_FILIAIS", " CD_EMPRESA = " & txt_Empresa.Text & " AND CD_FILIAL =" & txt_Filial.Text, "", "")
                Controla_ContaGerencial()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "Moeda"
    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 1)
    End Sub
    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub
    Private Sub txt_Moeda_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Moeda_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub



    ''' <summary>
    ''' The currency lookup has no company filter, and a blank or non-numeric code is accepted: the
    ''' label and the error mark are both cleared.
    ''' </summary>
    Private Sub txt_Moeda_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim dr As New Recordset
                Dim SQL As String

                With dr
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The query reads the SEL_FINANCEIRO_MOEDAS source. Only DS_MOEDA is read back
                    ' into lbl_Moeda.
                    SQL = "SELECT DS_MOEDA " & _
                          "FROM DBO.SEL_FINANCEIRO_MOEDAS " & _
                          "WHERE CD_MOEDA = " & txt_Moeda.Text

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, dr, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        ' An unknown currency code keeps focus in the box, as with the other
                        ' lookups.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                dr = Nothing
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Moeda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            ' Currency and history both open frm_PesqPadrao. Only the frm_Nome suffix, "_Moeda" or
            ' "_Historicos", tells the two uses apart.
            frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, Me.Name, False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "Conta Corrente"
    Private Sub txt_Conta_Corrente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus
        ' Unlike the other GotFocus handlers, this one wraps ComFocus in Try so that any failure
        ' goes to Trata_Erros.
        Try
            ComFocus(Me, txt_Conta_Corrente, "Nome da Conta Corrente.", 1)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Corrente_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Corrente_Click(sender, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Corrente_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Conta_Corrente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub
    ''' <summary>
    ''' dr is created before the Try block, so it exists even on paths that never open it. The query
    ''' is chosen from Codigo_Usuario, Usa_Controle_Conta_Corrente and Cod_Grupo_Usuario.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Dim dr As New Recordset
        Dim SQL As String

        Try

            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                With dr
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' When Codigo_Usuario is 0, the strict branch-only query at the end is used.
                    ' Any other user goes through the access-control checks.
                    If Codigo_Usuario <> 0 Then
                        ' When Usa_Controle_Conta_Corrente is 0, no per-user or per-group access
                        ' table is joined.
                        If Usa_Controle_Conta_Corrente = 0 Then
                            ' An active account flagged X_EXIBIR_TODAS_FILIAIS = 1 matches here
                            ' for any branch of the current company, as in the two
                            ' access-controlled queries below.
                            SQL = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " &
                                    "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                                    "WHERE (X_ATIVO = 1) " &
                                      "AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                                      "AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' Group access comes first. For example, with user 5 and
                            ' Cod_Grupo_Usuario "3", the join filters CD_GRUPO = 3. If
                            ' Cod_Grupo_Usuario is blank or non-numeric, the per-user table is
                            ' used with CD_CODUSUARIO = 5.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                SQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, " &
                                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, " &
                                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " &
                                        "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                                "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON " &
                                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                        "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") " &
                                             "AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                                             "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) " &
                                             "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) " &
                                             "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                            Else
                                ' This per-user form applies the same active,
                                ' branch-or-all-branches and company conditions as the group form.
                                ' Only the access table and its key column change.
                                SQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                              "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, " &
                                              "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, " &
                                              "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " &
                                        "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                                "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON " &
                                                "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                        "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") " &
                                             "AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                                             "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) " &
                                             "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) " &
                                             "AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "

                            End If
                        End If
                    Else
                        ' Without a user code, only an active account of exactly Codigo_Filial
                        ' matches. The X_EXIBIR_TODAS_FILIAIS flag is not honoured on this path.
                        SQL = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " &
                            "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                            "WHERE (X_ATIVO = 1) " &
                              "AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                              "AND (CD_FILIAL = " & Codigo_Filial & ") " &
                              "AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, dr, SQL)

                    SQL = ""

                    ' The zero-row test covers both unknown accounts and accounts outside the
                    ' user's or group's access, and both get the same message.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Every query variant selects DS_CONTA_CORRENTE, so this shared read works
                        ' whichever SQL was built. CD_CONTA_CTB and DS_CONTA are selected but not
                        ' read here.
                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                dr = Nothing

            Else
                ' Non-empty, non-numeric text opens the account search instead of failing. If the
                ' box still does not hold a number when the search returns, it is emptied. A
                ' number chosen in the search is not looked up during this same validation.
                If txt_Conta_Corrente.Text <> "" Then
                    frm_Nome = Me.Name
                    ' Here frm_Nome has no suffix and the second argument is a fixed form name,
                    ' unlike the button path, which passes "_Conta_Corrente" and Me.Name.
                    Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

                    If IsNumeric(txt_Conta_Corrente.Text) = False Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' An empty account is marked as required, but focus is not held in the box.
                    lbl_Conta_Corrente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Corrente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente.Click
        Try
            ' The "_Conta_Corrente" suffix sets this search apart from the free-text search
            ' started in Validating.
            frm_Nome = Me.Name & "_Conta_Corrente"
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, Me.Name, False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "Historico Contábil"
    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
        ComFocus(Me, txt_Historico, "Código do Histórico.", 1)
    End Sub
    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub
    Private Sub txt_Historico_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Historico_Click(sender, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The history code is optional: an empty box leaves validation at once, with no error mark.
    ''' </summary>
    Private Sub txt_Historico_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try

            If txt_Historico.Text = "" Then Exit Sub
            If txt_Historico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()

                Dim dr As New Recordset
                Dim SQL As String

                With dr
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only active history rows (X_ATIVO = 1) match, and no company filter is
                    ' applied. An inactive code therefore reads as not found.
                    SQL = "SELECT DS_HISTORICO " & _
                          "FROM DBO.TBL_CONTABIL_HISTORICO " & _
                          "WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"


                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, dr, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus on an inactive or unknown history code until it
                        ' is corrected or cleared.
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                dr = Nothing
            Else
                ' Non-numeric text clears the label and any mark without cancelling, so it is
                ' accepted here as it stands.
                lbl_Historico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
        Try

            ' frm_PesqPadrao is shared with the currency search, and the "_Historicos" suffix
            ' selects the history use.
            frm_Nome = Me.Name & "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, Me.Name, False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.GotFocus
        ' Only focus help is attached to the accounting-account box here, with the same ComFocus
        ' and SemFocus pairing as the other fields.
        ComFocus(Me, txt_Conta_Contabil, "Código da Conta Contábil.", 1)
    End Sub

    Private Sub txt_Conta_Contabil_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.LostFocus
        SemFocus(Me, txt_Conta_Contabil, 1)
    End Sub
#End Region


End Class
