' Handles the field-level events of the finance settings form: input prompts, keystroke filtering,
' code lookups against the database and opening search dialogs. Each code box follows the same
' chain of handlers. GotFocus calls ComFocus with a prompt text. KeyPress passes each character
' through Numeros. KeyDown opens the matching search when the key equals Cd_Campo_Pesq. Validating
' looks the code up through the shared CnBanco connection and fills the description label, and
' LostFocus calls SemFocus. Search buttons assign the shared frm_Nome before calling
' Centra_Pesquisa, and each handler that has a Try sends exceptions to Trata_Erros instead of
' letting them propagate.
Imports System.ComponentModel

Partial Public Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' frm_Nome is not read in this file; it is assigned before Centra_Pesquisa so that it already
    ''' holds this form's name when the agreement search opens.
    ''' </summary>
    Private Sub btn_Convenio_Click(sender As Object, e As EventArgs) Handles btn_Convenio.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenios", False, False)
        Catch ex As Exception
            ' The current method name is appended through reflection, so the error report
            ' identifies which handler failed without a hand-written label per handler.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrFatura_Agrupada_GotFocus(sender As Object, e As EventArgs) Handles txt_NrFatura_Agrupada.GotFocus
        ComFocus(Me, txt_NrFatura_Agrupada, "Número Inicial Agrupamento de Faturas.", 0)
    End Sub

    Private Sub txt_NrFatura_Agrupada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrFatura_Agrupada.KeyPress
        ' The typed character's code goes through Numeros and back, and whatever Numeros returns
        ' replaces the keystroke, so which keys survive is decided entirely inside Numeros; the
        ' same line is repeated for every code and day box below.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrFatura_Agrupada_LostFocus(sender As Object, e As EventArgs) Handles txt_NrFatura_Agrupada.LostFocus
        SemFocus(Me, txt_NrFatura_Agrupada, 1)
    End Sub

    ''' <summary>
    ''' Wired to txt_Risco_Medio, whatever the method name says; the prompt shown for that box is
    ''' the text passed here.
    ''' </summary>
    Private Sub txt_Risco_Alto_GotFocus(sender As Object, e As EventArgs) Handles txt_Risco_Medio.GotFocus
        ComFocus(Me, txt_Risco_Medio, "Dias para Risco Alto.", 0)
    End Sub

    Private Sub txt_Risco_Alto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Risco_Medio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Risco_Alto_LostFocus(sender As Object, e As EventArgs) Handles txt_Risco_Medio.LostFocus
        SemFocus(Me, txt_Risco_Medio, 1)
    End Sub

    ''' <summary>
    ''' Wired to txt_Risco_Medio; it never sets e.Cancel, so focus is always allowed to leave this
    ''' box.
    ''' </summary>
    Private Sub txt_Risco_Alto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Risco_Medio.Validating
        Try
            ' When the text equals txt_DescCampo, reformatting is skipped; any other value, empty
            ' text included, runs Formata_Campos.
            If txt_Risco_Medio.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Risco_Baixo_GotFocus(sender As Object, e As EventArgs) Handles txt_Risco_Baixo.GotFocus
        ComFocus(Me, txt_Risco_Baixo, "Dias para Risco Baixo.", 0)
    End Sub

    Private Sub txt_Risco_Baixo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Risco_Baixo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Risco_Baixo_LostFocus(sender As Object, e As EventArgs) Handles txt_Risco_Baixo.LostFocus
        SemFocus(Me, txt_Risco_Baixo, 1)
    End Sub

    ''' <summary>
    ''' Same pattern as the medium-risk box: Formata_Campos runs only when the text differs from
    ''' txt_DescCampo, and validation never blocks focus.
    ''' </summary>
    Private Sub txt_Risco_Baixo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Risco_Baixo.Validating
        Try
            If txt_Risco_Baixo.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to txt_Risco_Alto, so the three risk boxes are Medio, Baixo and Alto even though these
    ''' handlers are named Alto, Baixo and Perigo.
    ''' </summary>
    Private Sub txt_Risco_Perigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Risco_Alto.GotFocus
        ComFocus(Me, txt_Risco_Alto, "Dias para Risco de Perigo.", 0)
    End Sub

    Private Sub txt_Risco_Perigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Risco_Alto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Risco_Perigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Risco_Alto.LostFocus
        SemFocus(Me, txt_Risco_Alto, 1)
    End Sub

    ''' <summary>
    ''' Handles txt_Risco_Alto.Validating with the same skip-or-reformat rule as the other two risk
    ''' boxes.
    ''' </summary>
    Private Sub txt_Risco_Perigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Risco_Alto.Validating
        Try
            If txt_Risco_Alto.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub

    ''' <summary>
    ''' KeyDown is used instead of KeyPress because the check needs KeyCode, which KeyPress does not
    ''' provide.
    ''' </summary>
    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The KeyEventArgs is passed on as plain EventArgs; the click handler does not
                ' read either argument, so the key and the button open the same search.
                Call btn_Moeda_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Accepts an empty or non-numeric box, rejects a numeric code with no matching currency, and
    ''' fills lbl_Moeda otherwise.
    ''' </summary>
    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        Try
            Dim Cd_Moeda As String

            ' Matching txt_DescCampo leaves the label and error icon as they are and runs no
            ' query.
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text is concatenated into the SQL. For example, "12" queries CD_MOEDA =
            ' 12, while "" or "AB" take the Else branch, clear the label and icon, and are
            ' accepted.
            If IsNumeric(txt_Moeda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                ' DoEvents lets the status bar text repaint before the synchronous query blocks
                ' the UI thread.
                Application.DoEvents()

                Dim Moedas As New ADODB.Recordset
                With Moedas
                    .ActiveConnection = CnBanco
                    ' 3 is the ADO adUseClient cursor location; a client-side cursor gives the
                    ' real RecordCount instead of -1, and the zero test below depends on that.
                    .CursorLocation = 3

                    Cd_Moeda = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text

                    ' Abrir_RecordSet opens Moedas with the SQL text; the calling method and form
                    ' names are passed along with it.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Moedas, Cd_Moeda)
                    Cd_Moeda = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the box until a valid code or
                        ' non-numeric text is entered, and the Provider_Erro icon stays visible
                        ' meanwhile.
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        ' An empty message removes any icon left by an earlier failed lookup of
                        ' this box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Moedas = Nothing
                End With
            Else

                ' Clearing both the label and the icon keeps a stale description from staying next
                ' to a box that no longer holds a code.
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            ' The "_Moeda" suffix separates this call from the Histórico search, which opens the
            ' same frm_PesqPadrao with "_Historicos".
            frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Baixa_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Baixa.GotFocus
        ComFocus(Me, txt_Conta_Corrente_Baixa, "Código da Conta Corrente para Baixa.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_Baixa_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Baixa.LostFocus
        SemFocus(Me, txt_Conta_Corrente_Baixa, 1)
    End Sub

    ''' <summary>
    ''' Wired to txt_Conta_Corrente_Baixa.KeyDown; the key equal to Cd_Campo_Pesq opens the
    ''' current-account search.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Baixa_Baixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Baixa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Baixa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Baixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente_Baixa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the write-off current account within Codigo_Filial and Codigo_Empresa, optionally
    ''' restricted to the accounts the user or the user's group may access.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Baixa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente_Baixa.Validating
        Try
            Dim Cd_Conta_Corrente As String

            If txt_Conta_Corrente_Baixa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente_Baixa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Baixa."
                Application.DoEvents()
                Dim Conta_Corrente As New ADODB.Recordset
                With Conta_Corrente
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Three query shapes are chosen here. With Codigo_Usuario 0 or
                    ' Usa_Controle_Conta_Corrente 0, only branch and company filter the view.
                    ' Otherwise the account must also appear in an access table, chosen by whether
                    ' Cod_Grupo_Usuario is numeric.
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then

                            Cd_Conta_Corrente = "SELECT DS_CONTA_CORRENTE" & _
                                                " FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE" & _
                                                " WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' A numeric Cod_Grupo_Usuario selects the group access table. For
                            ' example, user 5 with control on and an empty group value fails
                            ' IsNumeric and gets the per-user query keyed on CD_CODUSUARIO = 5.
                            If IsNumeric(Cod_Grupo_Usuario) = True Then

                                Cd_Conta_Corrente = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else

                                Cd_Conta_Corrente = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            End If
                        End If
                    Else

                        ' Codigo_Usuario 0 gets the same unrestricted view query as when access
                        ' control is off.
                        Cd_Conta_Corrente = "SELECT DS_CONTA_CORRENTE" & _
                                            " FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE" & _
                                            " WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Conta_Corrente, Cd_Conta_Corrente)
                    Cd_Conta_Corrente = String.Empty

                    ' In the two join cases, an account that exists but is not granted to this
                    ' user or group also returns no rows, so it gets the same not-found message
                    ' and the cancel.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The field is read by name because the join queries return
                        ' CD_CONTA_CORRENTE first and DS_CONTA_CORRENTE second, while the view
                        ' query returns only DS_CONTA_CORRENTE.
                        lbl_Conta_Corrente_Baixa.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Conta_Corrente = Nothing
                End With
            Else

                lbl_Conta_Corrente_Baixa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Baixa_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Baixa.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome gets the bare form name here, with no suffix, because this search uses its
            ' own dedicated form.
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The history search opens from the same key code as the other lookups.
                Call btn_Historico_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Historico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico.Validating
        Try
            Dim Cd_Historicos As String

            If txt_Historico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico."
                Application.DoEvents()
                Dim Historico As New ADODB.Recordset
                With Historico
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' The X_ATIVO = 1 filter makes a code whose row has any other X_ATIVO value
                    ' report "Nenhum Registro" and cancel, exactly like a code that does not
                    ' exist.
                    Cd_Historicos = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Historico, Cd_Historicos)
                    Cd_Historicos = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Focus stays in txt_Historico until the code resolves or the text is no
                        ' longer numeric.
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Historico = Nothing
                End With
            Else

                lbl_Historico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        Try
            ' The "_Historicos" suffix pairs with the "_Moeda" one, since both searches share
            ' frm_PesqPadrao.
            frm_Nome = Me.Name & "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB.GotFocus
        ' The last argument is 1 here, while the other code boxes in this file pass 0.
        ComFocus(Me, txt_Conta_CTB, "Código da Conta Contábil.", 1)
    End Sub

    Private Sub txt_Conta_CTB_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB.LostFocus
        SemFocus(Me, txt_Conta_CTB, 1)
    End Sub

    Private Sub txt_Conta_CTB_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_CTB_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the accounting account code using the same accept, reject and fill rules as the
    ''' currency and history boxes.
    ''' </summary>
    Private Sub txt_Conta_CTB_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_CTB.Validating
        Try
            Dim Cd_Conta_Contabil As String

            If txt_Conta_CTB.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_CTB.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()
                Dim Conta_Contabil As New ADODB.Recordset
                With Conta_Contabil
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Unlike the history lookup, this one is scoped to Codigo_Empresa and to rows
                    ' with X_TIPO = 0; a code outside either filter is reported as not found.
                    Cd_Conta_Contabil = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Conta_Contabil, Cd_Conta_Contabil)
                    Cd_Conta_Contabil = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' DS_CONTA fills lbl_Conta_CTB only after the row count confirms a match,
                        ' so .Fields is never read on an empty recordset.
                        lbl_Conta_CTB.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Conta_Contabil = Nothing
                End With
            Else

                lbl_Conta_CTB.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB.Click
        Try
            frm_Nome = Me.Name
            ' An empty string is passed where the other searches pass a form name, and frm_Nome
            ' carries the bare form name.
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_CP_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda_CP.GotFocus
        ' Prompt for the default currency used in accounts-payable write-offs, kept separate from
        ' txt_Moeda.
        ComFocus(Me, txt_Moeda_CP, "Código da Moeda Padrão Baixa do Contas a Pagar.", 0)
    End Sub

    Private Sub txt_Moeda_CP_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda_CP.LostFocus
        SemFocus(Me, txt_Moeda_CP, 1)
    End Sub

    ''' <summary>
    ''' Mirrors txt_Moeda_KeyDown but opens the accounts-payable currency search through
    ''' btn_Moeda_CP_Click.
    ''' </summary>
    Private Sub txt_Moeda_CP_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda_CP.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Moeda_CP_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_CP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda_CP.KeyPress
        ' Applies the same Numeros filtering as txt_Moeda, so both currency boxes accept the same
        ' keystrokes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
