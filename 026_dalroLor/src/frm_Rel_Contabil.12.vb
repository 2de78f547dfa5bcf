' Lookup and date fields on a report form that check user input against the database while the
' user types and leaves each field. Each code field has the same set of handlers. GotFocus and
' LostFocus call ComFocus and SemFocus, and KeyPress passes each key through Numeros. Pressing the
' Cd_Campo_Pesq key runs the field's search button handler. Validating queries CnBanco through an
' ADODB recordset, then either fills the matching description label or shows an error through
' Provider_Erro and keeps focus with e.Cancel. The search buttons set the shared frm_Nome before
' calling Centra_Pesquisa, and every handler sends exceptions to Trata_Erros with its own method
' name.
Imports System.Reflection

Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The field is accepted in three cases: it is empty, it equals txt_DescCampo, or it is not
    ''' numeric. Only a numeric code with no matching row cancels the focus change.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            ' The text is compared exactly, without Trim. Text made only of spaces skips this
            ' block, fails IsNumeric, and is then cleared through the Else branch at the end.
            If txt_Carteira.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                lbl_Carteira.Text = ""

                Exit Sub

            End If

            ' When the text equals txt_DescCampo, validation stops here. The label and the error
            ' icon keep whatever they showed before.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            ' Text that is not numeric is never rejected. The Else branch below clears the label
            ' and the error and leaves e.Cancel False, so focus can move on with the text still in
            ' the box.
            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst_Carteira As New ADODB.Recordset
                With Rst_Carteira
                    .ActiveConnection = CnBanco
                    ' A CursorLocation of 3 is adUseClient. With a client-side cursor, RecordCount
                    ' gives the real row count, so the zero-row test below works.
                    .CursorLocation = 3
                End With


                Dim comando As String

                ' validarFiliaisCarteiraPagamento picks which SQL to run. ValidarFiliaisCarteira
                ' builds the command when it is set. Otherwise, any active carteira with this code
                ' matches, whatever the filial.
                If validarFiliaisCarteiraPagamento Then

                    ' CInt throws OverflowException when the numeric text is outside the Integer
                    ' range. The outer Catch reports it through Trata_Erros, and e.Cancel stays
                    ' False.
                    comando = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)

                Else

                    comando = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                              "WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"

                End If

                ' Opens Rst_Carteira with the built command. The current method name and form name
                ' are passed along with it.
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Carteira, comando)
                comando = vbNullString

                ' The inner Try/Finally makes sure Fechar_Recordset runs even when reading
                ' DS_CARTEIRA throws. The exception then reaches the outer Catch.
                Try
                If Rst_Carteira.RecordCount = 0 Then

                    ' An unknown code leaves the error icon on the field, and e.Cancel keeps focus
                    ' in the box until the code is fixed or cleared.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    ' Only the first row's description is shown when more than one row matches.
                    lbl_Carteira.Text = Rst_Carteira("DS_CARTEIRA").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                End If

                Finally
                Fechar_Recordset(Rst_Carteira)
                Rst_Carteira = Nothing
                End Try

            Else

                lbl_Carteira.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As System.EventArgs) Handles btn_Carteira.Click

        Try

            ' If the form's Name is frm_Rel_Contabil, which is exactly 16 characters, Mid keeps
            ' the whole name and frm_Nome becomes frm_Rel_Contabil_Carteira. A longer name would
            ' be cut to its first 16 characters before the suffix is added.
            frm_Nome = Mid(Me.Name, 1, 16) & "_Carteira"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", 0, 0)

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus

        ' Shows the hint text for the field. The conta corrente, competência and histórico fields
        ' pass 0 as the last argument, while the credit and debit account fields pass 1.
        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)

    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus

        SemFocus(Me, txt_Conta_Corrente, 1)

    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown


        Try

            ' The search key opens the same lookup as the button. The KeyEventArgs is passed on as
            ' the button handler's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Conta_Corrente_Click(sender, e)

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress

        ' Each typed character's code goes through Numeros, and the returned code replaces the
        ' key, so the box receives whatever character Numeros gives back.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating

        Try

            ' Unlike the carteira field, this check trims the text first, so a box holding only
            ' spaces counts as empty and is accepted.
            If Trim(txt_Conta_Corrente.Text) = "" Then

                lbl_Conta_Corrente.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                Exit Sub

            End If

            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Corrente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                Dim Rst_Conta_Corrente As New ADODB.Recordset, Consulta_Sql As String

                With Rst_Conta_Corrente
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                ' Codigo_Usuario selects one of four queries. Zero uses the view limited to the
                ' current filial and empresa. A nonzero value picks between the view with the
                ' all-filiais flag, group-level access or user-level access.
                If Codigo_Usuario <> 0 Then

                    ' When Usa_Controle_Conta_Corrente is 0, no per-user or per-group access table
                    ' is consulted, only the view.
                    If Usa_Controle_Conta_Corrente = 0 Then

                        ' An account passes when it belongs to the current empresa and to the
                        ' current filial, or to any filial when X_EXIBIR_TODAS_FILIAIS = 1.
                        Consulta_Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    ElseIf IsNumeric(Cod_Grupo_Usuario) Then

                        ' Group-level access applies when Cod_Grupo_Usuario is numeric. The
                        ' account must be linked to that group, active, and in the current filial
                        ' and empresa. X_EXIBIR_TODAS_FILIAIS is not consulted here, so accounts
                        ' from other filiais never match.
                        Consulta_Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                       "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                                       "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                       "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON " &
                                       "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                       "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ")" &
                                       " AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                                       "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1)" &
                                       " AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"

                    Else

                        ' User-level access is the fallback when the group code is not numeric. It
                        ' requires a link between Codigo_Usuario and the account in the user
                        ' access table, with the same active, filial and empresa filters as the
                        ' group query.
                        Consulta_Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                       "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                                       "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                                       "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON " &
                                       "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                       "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ")" &
                                       " AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                                       "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1)" &
                                       " AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"

                    End If

                Else

                    ' With Codigo_Usuario equal to 0, the account must belong to exactly the
                    ' current filial. The X_EXIBIR_TODAS_FILIAIS option used above does not apply.
                    Consulta_Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                End If


                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Conta_Corrente, Consulta_Sql)
                Consulta_Sql = vbNullString

                ' Zero rows means the code does not exist or is filtered out by status, filial,
                ' empresa or access rights. All of these cases show the same message.
                If Rst_Conta_Corrente.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_Corrente.Text = Rst_Conta_Corrente("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Conta_Corrente.Close()
                Rst_Conta_Corrente = Nothing
            Else
                lbl_Conta_Corrente.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Corrente.Click

        Try

            ' No suffix is added here, unlike the other search buttons. This search also opens its
            ' own form, frm_PesqFinanceiro_Conta_Corrente, instead of frm_PesqPadrao.
            frm_Nome = Mid(Me.Name, 1, 16)

            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", 0, 0)

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtCompetencia_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtCompetencia.GotFocus

        ComFocus(Me, txt_DtCompetencia, "Mês/Ano de Competência.", 0)

    End Sub

    Private Sub txt_DtCompetencia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtCompetencia.LostFocus

        SemFocus(Me, txt_DtCompetencia, 1)

    End Sub

    Private Sub txt_DtCompetencia_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtCompetencia.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' An empty box is accepted and hides X_Nao_Filtrar_Data. If Format_Data returns False, the
    ''' field keeps focus. Otherwise the text is rewritten as MM/yyyy.
    ''' </summary>
    Private Sub txt_DtCompetencia_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtCompetencia.Validating
        Try

            If Trim(txt_DtCompetencia.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                X_Nao_Filtrar_Data.Visible = False
                Exit Sub
            End If

            ' Format_Data gets the text box itself as well as its text. A False result cancels the
            ' focus change without clearing the error icon here.
            If Format_Data(txt_DtCompetencia, txt_DtCompetencia.Text) = False Then
                e.Cancel = True
                Exit Sub
            End If

            ' CType parses the text with the current culture, and Format keeps only the two-digit
            ' month and four-digit year, dropping the day. If the text cannot be parsed,
            ' InvalidCastException goes to the Catch and the field is not cancelled.
            txt_DtCompetencia.Text = Format(CType(txt_DtCompetencia.Text, Date), "MM/yyyy")

            Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' X_Nao_Filtrar_Data becomes visible only after a valid competência, and only when
            ' X_Custos_Parcelas is set. Clearing the field hides it again.
            If X_Custos_Parcelas Then X_Nao_Filtrar_Data.Visible = True

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtCompetencia_Baixa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtCompetencia_Baixa.GotFocus
        ComFocus(Me, txt_DtCompetencia_Baixa, "Mês/Ano de Competência.", 0)
    End Sub

    Private Sub txt_DtCompetencia_Baixa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtCompetencia_Baixa.LostFocus
        SemFocus(Me, txt_DtCompetencia_Baixa, 1)
    End Sub

    Private Sub txt_DtCompetencia_Baixa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtCompetencia_Baixa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same steps as txt_DtCompetencia_Validating, but never changes the visibility of
    ''' X_Nao_Filtrar_Data.
    ''' </summary>
    Private Sub txt_DtCompetencia_Baixa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtCompetencia_Baixa.Validating
        Try
            If Trim(txt_DtCompetencia_Baixa.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia_Baixa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Format_Data(txt_DtCompetencia_Baixa, txt_DtCompetencia_Baixa.Text) = False Then
                e.Cancel = True
                Exit Sub
            End If
            txt_DtCompetencia_Baixa.Text = Format(CType(txt_DtCompetencia_Baixa.Text, Date), "MM/yyyy")
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia_Baixa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Rel_Contabil_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
    End Sub

    Private Sub btn_Abrir_Programa_Click(sender As Object, e As System.EventArgs) Handles btn_Abrir_Programa.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."
            Application.DoEvents()

            ' Looks up CD_FORMULARIO in TBL_FORMULARIOS by this form's Name. The result comes back
            ' as a String.
            Dim Cd_Formulario As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Me.Name & "'", "", "")

            ' Any result that is not numeric, such as an empty string when no row matches, becomes
            ' 0 and leads to the "not found" message.
            If Not IsNumeric(Cd_Formulario) Then Cd_Formulario = 0

            ' The String is converted to a number for this comparison. Zero or a negative code
            ' also goes to the message branch.
            If Cd_Formulario > 0 Then

                Codigo_Pesquisado = Cd_Formulario

                ' Codigo_Pesquisado and frm_Nome are set before frm_Formularios opens, and
                ' CentraMDIFilho then shows it as a child of frm_Principal.
                frm_Nome = "CHAMOU_CADASTRO"

                CentraMDIFilho(frm_Principal, frm_Formularios, 8)

            Else

                MsgBox("Programa não Encontrado!", vbExclamation + vbOKOnly, My.Application.Info.Title)

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Historico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Historico.GotFocus

        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)

    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Historico.LostFocus

        SemFocus(Me, txt_Historico, 1)

    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Historico_Click(sender, e)

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' There is no empty-text check here. Empty text fails IsNumeric and is cleared through the
    ''' Else branch, so a blank histórico is accepted.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating

        Try

            If txt_Historico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico."
                Application.DoEvents()

                Dim Rst_Historico As New ADODB.Recordset, Consulta_Sql As String

                With Rst_Historico

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                End With

                ' Histórico codes are matched by CD_HISTORICO alone. The query has no active,
                ' empresa or filial filter.
                Consulta_Sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO" & _
                               " WHERE CD_HISTORICO = " & txt_Historico.Text

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Historico, Consulta_Sql)
                Consulta_Sql = vbNullString

                If Rst_Historico.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Historico.Text = Rst_Historico("DS_HISTORICO").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                End If

                Rst_Historico.Close()
                Rst_Historico = Nothing

            Else

                lbl_Historico.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Historico_Click(sender As Object, e As System.EventArgs) Handles btn_Historico.Click

        Try

            ' With the form name at 16 characters, frm_Nome becomes frm_Rel_Contabil_Historicos.
            ' Centra_Pesquisa opens the generic frm_PesqPadrao with frm_Contabil_Historicos as its
            ' second argument.
            frm_Nome = Mid(Me.Name, 1, 16) & "_Historicos"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", 0, 0)

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Credito_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Credito.GotFocus
        ComFocus(Me, txt_Conta_Credito, "Código da Conta Contábil para Crédito.", 1)
    End Sub

    Private Sub txt_Conta_Credito_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Credito.LostFocus
        SemFocus(Me, txt_Conta_Credito, 1)
    End Sub

    Private Sub txt_Conta_Credito_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Credito.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Credito_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Credito.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same accept, skip and reject rules as the histórico field. The account is looked
    ''' up in the plan of accounts and its DS_CONTA fills lbl_Conta_Credito.
    ''' </summary>
    Private Sub txt_Conta_Credito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Credito.Validating
        Try
            If txt_Conta_Credito.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Credito.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Crédito."
                Application.DoEvents()
                Dim Rst_Conta As New ADODB.Recordset, Consulta_Sql As String
                With Rst_Conta
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With
                ' An account matches only with this CD_CONTA, the current Codigo_Empresa and
                ' X_TIPO = 0. No filial filter is applied.
                Consulta_Sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Credito.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND X_TIPO = 0"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Conta, Consulta_Sql)
                Consulta_Sql = vbNullString
                If Rst_Conta.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Nenhuma Conta Contábil com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_Credito.Text = Rst_Conta("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed here only when every step above succeeds. If an earlier
                ' step throws, control jumps straight to the Catch.
                Rst_Conta.Close()
                Rst_Conta = Nothing
            Else
                lbl_Conta_Credito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Credito_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Credito.Click
        Try
            ' frm_Nome gets the _Credito suffix. Centra_Pesquisa opens
            ' frm_PesqContabil_Plano_Contas with an empty second argument.
            frm_Nome = Mid(Me.Name, 1, 16) & "_Credito"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", 0, 0)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Debito_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Debito.GotFocus
        ' Passes 1 as the last argument to ComFocus, the same as the credit account field.
        ComFocus(Me, txt_Conta_Debito, "Código da Conta Contábil para Débito.", 1)
    End Sub

    Private Sub txt_Conta_Debito_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Debito.LostFocus
        SemFocus(Me, txt_Conta_Debito, 1)
    End Sub

End Class
