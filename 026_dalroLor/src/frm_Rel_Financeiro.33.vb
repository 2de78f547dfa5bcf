' Handles the filter fields of a financial report form: numeric keystroke filtering, focus entry
' and exit, and validation that looks typed codes up in the database. The cost centre, management
' account and current account handlers each build a SELECT from the typed code and the global
' company and branch codes, then open it through Abrir_RecordSet on the shared CnBanco connection.
' A match shows its description in the matching label; no match marks the box with an error and
' cancels the focus change. Search buttons assign the shared frm_Nome before calling
' Centra_Pesquisa, and the branch combo fills ed_Filial with one code or a semicolon-joined list.
' Handlers wrapped in Try send the exception message, tagged with the current method name, to
' Trata_Erros.
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The key's character code and the focused control's current text go to NumerosD, and the code
    ''' it returns replaces the typed character. Unlike Numeros, NumerosD also receives the text
    ''' already in the box.
    ''' </summary>
    Private Sub txt_NrGrau_Inadimplencia_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrGrau_Inadimplencia.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrGrau_Inadimplencia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrGrau_Inadimplencia.LostFocus
        Call SemFocus(Me, txt_NrGrau_Inadimplencia, 1)
    End Sub

    Private Sub txt_NrGrau_Inadimplencia_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrGrau_Inadimplencia.Validating
        Try

            ' When the box holds the same text as txt_DescCampo, the handler leaves at once and
            ' skips both the Provider_Erro call and Formata_Campos.
            If txt_NrGrau_Inadimplencia.Text = txt_DescCampo Then Exit Sub

            ' Text is compared with a number by implicit conversion. Empty text skips the
            ' comparison. Other non-numeric text raises here, so Formata_Campos is skipped and
            ' the error goes to Trata_Erros. A value of 0 or less leaves any existing error icon
            ' in place.
            If txt_NrGrau_Inadimplencia.Text <> "" AndAlso txt_NrGrau_Inadimplencia.Text > 0 Then
                ' Called with an empty message, the same form the other handlers use after a
                ' successful lookup.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrGrau_Inadimplencia, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Runs on every pass through this handler except the txt_DescCampo exit and a failed
            ' text-to-number comparison.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only indexes 0 and 1 change ed_Filial. Any other index just updates the status text.
    ''' </summary>
    Private Sub cmb_Exibir_Todas_Filiais_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cmb_Exibir_Todas_Filiais.SelectedValueChanged
        Try

            frm_Principal.st_Status.Text = "Aguarde... Validando Filtro Filial."
            ' DoEvents lets the status bar repaint before the database call blocks the UI thread.
            Application.DoEvents()

            ' Index 0 keeps a single branch: cdFilial when it is set, otherwise Codigo_Filial.
            ' lbl_Filial is not updated on this path.
            If cmb_Exibir_Todas_Filiais.SelectedIndex = 0 Then
                If cdFilial <> "" Then
                    ed_Filial.Text = cdFilial
                Else
                    ed_Filial.Text = Codigo_Filial
                End If
            End If

            ' Index 1 gathers every branch registered for Codigo_Empresa.
            If cmb_Exibir_Todas_Filiais.SelectedIndex = 1 Then
                Dim rst As New ADODB.Recordset
                Dim Texto As String = ""

                With rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO's RecordCount return the real row count,
                    ' which the branch test below depends on. A server-side forward-only cursor
                    ' would report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Texto = "SELECT CD_FILIAL, DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Texto)

                    Texto = String.Empty

                    ' With two or more rows, the label shows a fixed text and ed_Filial collects
                    ' all the codes.
                    If .RecordCount > 1 Then
                        ed_Filial.Text = ""
                        lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                        While Not .EOF
                            ' Each code is followed by a semicolon. For branches 1, 3 and 7 the
                            ' text becomes "1;3;7;".
                            ed_Filial.Text = ed_Filial.Text & .Fields("CD_FILIAL").Value & ";"
                            .MoveNext()
                        End While

                        ' Drops the final semicolon. "1;3;7;" has length 6, so Mid(text, 1, 5)
                        ' gives "1;3;7".
                        ed_Filial.Text = Mid(ed_Filial.Text, 1, Len(ed_Filial.Text) - 1)
                    Else
                        ' The single-row case shows that branch's code and description directly.
                        ed_Filial.Text = .Fields("CD_FILIAL").Value
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                    End If

                    .Close()
                End With

                rst = Nothing
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Centro_Custo.GotFocus
        Call ComFocus(Me, txt_Centro_Custo, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Centro_Custo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Centro_Custo.LostFocus
        Call SemFocus(Me, txt_Centro_Custo, 1)
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        ' Numeros receives only the key code, not the box's text, and its result replaces the
        ' typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            ' Text equal to txt_DescCampo skips the lookup and leaves the label and error state
            ' unchanged.
            If txt_Centro_Custo.Text = txt_DescCampo Then Exit Sub

            ' Empty or non-numeric text takes the Else branch. It clears the label and never
            ' cancels focus, so only a numeric code with no match blocks leaving the box.
            If IsNumeric(txt_Centro_Custo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset
                Dim Texto As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The X_ATIVO = 1 condition means a code that exists but is not flagged active
                    ' returns no rows, so it is reported the same way as an unknown code.
                    Texto = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Texto)

                    Texto = String.Empty

                    ' Setting e.Cancel keeps focus in the box until the user enters a matching
                    ' code or non-numeric text.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rst = Nothing
            Else
                lbl_Centro_Custo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(sender As Object, e As System.EventArgs) Handles btn_Centro_Custo.Click
        Try
            ' Mid keeps at most the first 18 characters of Me.Name, and a shorter name passes
            ' whole. frm_Nome is a variable outside this class that is assigned here, ahead of
            ' opening the search.
            frm_Nome = Mid(Me.Name, 1, 18)
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq runs the search button's click handler
            ' directly. The KeyEventArgs is passed as the plain EventArgs that handler expects.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Gerencial_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            If txt_Conta_Gerencial.Text = txt_DescCampo Then Exit Sub

            ' There is no Else here. Unlike the cost centre box, non-numeric text leaves the label
            ' and any error icon as they were.
            If IsNumeric(txt_Conta_Gerencial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset
                Dim Texto As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' This query has no active-flag condition, so any management account of the
                    ' company matches.
                    Texto = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Texto)

                    Texto = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' As in the cost centre lookup, cancelling keeps focus in the box while
                        ' the code has no match.
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rst = Nothing
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 18)
            ' The form name passed is empty here, while the other search buttons pass one.
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCheque_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrCheque.GotFocus
        Call ComFocus(Me, txt_NrCheque, "Número do Cheque.", 0)
    End Sub

    Private Sub txt_NrCheque_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrCheque.LostFocus
        Call SemFocus(Me, txt_NrCheque, 1)
    End Sub

    Private Sub txt_NrCheque_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCheque.KeyPress
        ' Only the keystroke filter applies to the cheque number. No Validating handler for it
        ' appears in this class.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' Both document-number boxes filter keys through NumerosP instead of Numeros.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            ' Every validation of the start number overwrites the end number. Typing 120 as the
            ' start sets the end to 120, even if the end already held 150.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            ' Both boxes get the empty-message Provider_Erro call, because the end box has just
            ' been overwritten.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

    Private Sub txt_NrDocumento_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Final.Validating
        Try
            ' A blank or spaces-only end number falls back to the start number. No check here
            ' compares the two numbers.
            If Trim(txt_NrDocumento_Final.Text) = "" Then
                txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Saida_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Saida.GotFocus
        Call ComFocus(Me, txt_Conta_Corrente_Saida, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_Saida_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Saida.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente_Saida, 1)
    End Sub

    Private Sub txt_Conta_Corrente_Saida_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente_Saida.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Corrente_Saida_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Saida_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Saida.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Corrente_Saida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Saida.Validating
        Try
            ' The blank check runs before the txt_DescCampo check. An empty box therefore always
            ' clears the label and never reaches the database.
            If Trim(txt_Conta_Corrente_Saida.Text) = "" Then
                lbl_Conta_Corrente_Saida.Text = ""
                ' When X_Conta_Corrente_Obrigatorio is set, a blank box gets the mandatory-field
                ' message, but e.Cancel is not set, so focus can still leave.
                If X_Conta_Corrente_Obrigatorio = True Then
                    If IsNumeric(txt_Conta_Corrente_Saida.Text) = False Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Conta Corrente é Obrigatório de Acordo com as Configurações Padrão do Sistema" & vbCrLf & "Verifique as Configurações Padrão do Sistema.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "", ErrorIconAlignment.MiddleLeft)
                End If
                Exit Sub
            End If

            If txt_Conta_Corrente_Saida.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente_Saida.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset
                Dim Texto As String = ""

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' A nonzero Codigo_Usuario selects one of three queries. With zero, the query
                    ' matches only the code in the user's own branch, with no all-branches flag.
                    If Codigo_Usuario <> 0 Then
                        ' With Usa_Controle_Conta_Corrente equal to 0, no access table is
                        ' consulted.
                        If Usa_Controle_Conta_Corrente = 0 Then
                            ' This matches the code in the user's own company, in the user's own
                            ' branch or, when flagged X_EXIBIR_TODAS_FILIAIS = 1, in any branch.
                            Texto = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE " & _
                                    "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' A numeric Cod_Grupo_Usuario checks access through the group table.
                            ' Otherwise access is checked per user through Codigo_Usuario. Both
                            ' joined queries also require the account's branch and company to be
                            ' the user's own.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                Texto = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                              "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                              "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & _
                                              "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                              "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") " & _
                                              "AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ") " & _
                                              "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                Texto = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                              "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                              "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & _
                                              "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                              "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") " & _
                                              "AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ") " & _
                                              "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            End If
                        End If
                    Else
                        ' This query has no X_EXIBIR_TODAS_FILIAIS condition, so accounts outside
                        ' Codigo_Filial do not match.
                        Texto = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Texto)

                    Texto = String.Empty

                    ' RecordCount is reliable here because of the client-side cursor. Zero rows
                    ' means the code is unknown or, for the access queries, not granted to this
                    ' user or group.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Every query shape returns a column named DS_CONTA_CORRENTE, so this read
                        ' by name works whichever query was built.
                        lbl_Conta_Corrente_Saida.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rst = Nothing
            Else
                ' Non-blank, non-numeric text, such as letters pasted in past the key filter,
                ' clears the label without cancelling focus.
                lbl_Conta_Corrente_Saida.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Saida_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Corrente_Saida.Click
        Try
            ' The "_Saida" suffix makes frm_Nome different from the value set by the other
            ' buttons, for example "frm_Rel_Financeiro_Saida".
            frm_Nome = Mid(Me.Name, 1, 18) & "_Saida"
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrBoletim_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrBoletim.GotFocus
        Call ComFocus(Me, txt_NrBoletim, "Número do Boletim.", 0)
    End Sub

    Private Sub txt_NrBoletim_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrBoletim.LostFocus
        Call SemFocus(Me, txt_NrBoletim, 1)
    End Sub

    Private Sub txt_NrBoletim_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrBoletim.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_Abrir_Programa_Click(sender As Object, e As System.EventArgs) Handles btn_Abrir_Programa.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."
            Application.DoEvents()

            Dim CdForm As String
            ' Asks Busca_Campo_Tabela for CD_FORMULARIO from TBL_FORMULARIOS where DS_NOMEFORM
            ' equals this form's runtime name, quoted inside the condition.
            CdForm = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Me.Name & "'", "", "")
            ' Any non-numeric result is replaced by 0, so the comparison below cannot fail on
            ' text. CdForm is a String, so it then holds "0".
            If IsNumeric(CdForm) = False Then CdForm = 0

            ' The string is compared with 0 by implicit numeric conversion. Only a positive code
            ' opens the forms screen.
            If CdForm > 0 Then
                Codigo_Pesquisado = CdForm
                ' Codigo_Pesquisado and frm_Nome are both assigned before CentraMDIFilho, so they
                ' already hold this form's code and the fixed marker when frm_Formularios opens
                ' under frm_Principal.
                frm_Nome = "CHAMOU_CADASTRO"
                Call CentraMDIFilho(frm_Principal, frm_Formularios, 8)
            Else
                ' With no positive code, the user gets a warning and nothing is opened.
                MsgBox("Programa não Encontrado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
