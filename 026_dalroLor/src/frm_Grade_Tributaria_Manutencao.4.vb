' Handles input and lookups on a maintenance form made of a field combo, a value box and several
' code boxes, each paired with a description label and a lookup button. Choosing an entry in
' cmb_Campos stores that column's SQL data type in the shared Grade_Atual object, and txt_Para's
' KeyPress reads the type back to choose the helper that filters each keystroke, so the combo must
' be set first for type-specific filtering. The code boxes repeat one pattern: GotFocus and
' LostFocus call ComFocus and SemFocus, KeyPress passes keys through Numeros, and the
' Cd_Campo_Pesq key runs the same handler as the lookup button. Where a Validating handler exists,
' it queries CnBanco to fill the label or cancel validation. Lookup buttons set the shared
' frm_Nome before calling Centra_Pesquisa, and handlers wrapped in Try report errors through
' Trata_Erros instead of rethrowing them.
Partial Public Class frm_Grade_Tributaria_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filters each keystroke typed into txt_Para according to Grade_Atual.Tipo_De_Dado, which
    ''' cmb_Campos_SelectedIndexChanged fills from the DATA_TYPE of the chosen column; assigning
    ''' e.KeyChar replaces the typed character with whatever the chosen helper returns.
    ''' </summary>
    Private Sub txt_Para_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Para.KeyPress
        Try
            ' The strings matched here are DATA_TYPE names as INFORMATION_SCHEMA.COLUMNS reports
            ' them; any type not listed falls to Case Else and gets the same Letras filtering as
            ' an ordinary varchar column.
            Select Case Grade_Atual.Tipo_De_Dado
                Case "varchar"
                    ' Within varchar columns the match is on the combo's displayed text, so only
                    ' the entry shown exactly as "TIPO ITEM" gets numeric filtering; renaming that
                    ' entry would switch it back to Letras.
                    Select Case cmb_Campos.Text
                        Case "TIPO ITEM"
                            ' Numeros works on the integer character code, so the key goes in as
                            ' Int32 and the result comes back as Char; a typed '5', for example,
                            ' is passed as 53.
                            e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
                        Case Else
                            e.KeyChar = Funcoes.Letras(e.KeyChar)
                    End Select
                Case "decimal", "numeric"
                    ' NumerosD also receives the focused control's current text, which while
                    ' typing here is txt_Para, so its result can take the value already entered
                    ' into account and not just the new key.
                    e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
                Case "bit"
                    ' bit columns call Letras with True as a second argument; the combo handler
                    ' also limits txt_Para to one character for this type.
                    e.KeyChar = Funcoes.Letras(e.KeyChar, True)
                Case "int"
                    e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Funcoes.Letras(e.KeyChar)
            End Select
        Catch ex As Exception
            ' Reports the exception message, this method's name taken by reflection and the form
            ' name; if the failure happens before the assignment, e.KeyChar keeps the originally
            ' typed character.
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Para_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Para.LostFocus
        Call SemFocus(Me, txt_Para)
    End Sub
    Private Sub txt_Para_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Para.Validating
        ' Formata_Campos runs on every Validating of txt_Para, and this handler never sets
        ' e.Cancel, so focus is always allowed to leave the box.
        Call Formata_Campos()
    End Sub

#Region "Combobox"

    ''' <summary>
    ''' The data type looked up here drives both txt_Para_KeyPress and the MaxLength below, so
    ''' changing the selection changes how the value box accepts input from then on.
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Campos.SelectedIndexChanged
        ' Clearing the value first drops any text entered under the previous column's type rules.
        txt_Para.Text = ""
        ' Index 0 acts as "no field" and replaces Grade_Atual with a new object; an index of -1
        ' (nothing selected) matches neither branch and leaves Grade_Atual as it was.
        If cmb_Campos.SelectedIndex = 0 Then
            Grade_Atual = New Grade_Tributaria_Manutencao
        ElseIf cmb_Campos.SelectedIndex > 0 Then
            Dim str_Dado As String = cmb_Campos.SelectedValue.ToString()
            ' Round-trips SelectedIndex through a string and back, giving the same integer, e.g. 3
            ' becomes "3" and then 3.
            Grade_Atual.Indice = Convert.ToInt32(cmb_Campos.SelectedIndex.ToString())
            Grade_Atual.Descricao = cmb_Campos.Text
            ' SelectedValue holds the table column name used as the key for the type lookup, while
            ' Text keeps the label the user sees.
            Grade_Atual.Ds_Campo_Tabela = cmb_Campos.SelectedValue.ToString()
            ' pegando o nome do tipo do campo selecionado
            Grade_Atual.Tipo_De_Dado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_GRADE_TRIBUTARIA_ITENS' AND COLUMN_NAME = '" & Grade_Atual.Ds_Campo_Tabela.Replace("'", "''") & "'")
            ' Tipo_De_Dado now holds the DATA_TYPE of this column in TBL_GRADE_TRIBUTARIA_ITENS;
            ' any apostrophe in the column name was doubled so the SQL string literal stays
            ' closed.
            Select Case Grade_Atual.Tipo_De_Dado
                Case "bit"
                    ' A bit value is a single character, so the box accepts only one.
                    txt_Para.MaxLength = 1
                Case Else
                    ' 32767 is the TextBox default MaxLength, restoring the normal limit after a
                    ' bit column had lowered it to 1.
                    txt_Para.MaxLength = 32767
            End Select
        End If
        ' Focus moves to the value box so the new value can be typed straight after choosing the
        ' field.
        txt_Para.Focus()
    End Sub

#End Region

    Private Sub txt_Grade_Tributaria_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grade_Tributaria.GotFocus
        ' ComFocus receives the hint text for this box; txt_Classificacao and txt_TipoDoc pass an
        ' extra argument of 1 that this call leaves out.
        Call ComFocus(Me, txt_Grade_Tributaria, "Código da Grade Tributária.")
    End Sub
    Private Sub txt_Grade_Tributaria_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grade_Tributaria.LostFocus
        Call SemFocus(Me, txt_Grade_Tributaria)
    End Sub
    Private Sub txt_Grade_Tributaria_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grade_Tributaria.KeyDown
        Try
            ' The key whose code equals Cd_Campo_Pesq runs the same lookup as clicking
            ' btn_Grade_Tributaria; the KeyEventArgs is passed on as the EventArgs the click
            ' handler takes.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Grade_Tributaria_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Grade_Tributaria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grade_Tributaria.KeyPress
        ' Every key goes through Numeros by character code, the same conversion used in txt_Para
        ' for int columns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Grade_Tributaria_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grade_Tributaria.Validating
        Try
            ' When the text equals txt_DescCampo the whole lookup is skipped, leaving the label
            ' and error indicator as they were.
            If txt_Grade_Tributaria.Text = txt_DescCampo Then Exit Sub
            ' Empty or non-numeric text goes to the Else branch, which clears the label and the
            ' error, so an empty code passes validation.
            If IsNumeric(txt_Grade_Tributaria.Text) Then
                ' The status text is set and DoEvents runs before the query so the message gets
                ' painted while the database call holds the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
                Application.DoEvents()
                Dim rst_Rst As New ADODB.Recordset
                Dim str_Sql As String
                With rst_Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor lets RecordCount report the real row count; a
                    ' server-side cursor can give -1, which would skip the not-found branch and
                    ' read Fields on an empty recordset.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' IsNumeric has already accepted the text, so it goes into the SQL unquoted as
                    ' a number; "12", for example, gives WHERE CD_GRADE = 12.
                    str_Sql = "SELECT DS_GRADE FROM DBO.TBL_GRADE_TRIBUTARIA WHERE CD_GRADE = " & txt_Grade_Tributaria.Text
                    ' The connection and cursor location are set on the recordset before
                    ' Abrir_RecordSet receives it with the SQL, the method name and the form name.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Rst, str_Sql)
                    str_Sql = String.Empty
                    ' When no row matches, the error provider marks the box and e.Cancel keeps
                    ' focus there until a matching code is typed or the text is cleared.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "Nenhum Registro com este Código.")
                        e.Cancel = True
                    Else
                        ' If the code matched more than one row, only the first row's DS_GRADE is
                        ' shown.
                        lbl_Grade_Tributaria.Text = .Fields("DS_GRADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "")
                    End If
                    .Close()
                End With
                rst_Rst = Nothing
            Else
                lbl_Grade_Tributaria.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region "Botões"
    Private Sub btn_Grade_Tributaria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grade_Tributaria.Click
        Try
            ' frm_Nome is assigned before Centra_Pesquisa runs, so it already holds this form's
            ' name plus "_Grade_Tributaria" during that call.
            frm_Nome = Me.Name & "_Grade_Tributaria"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Grade_Tributaria")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

    Private Sub frm_Grade_Tributaria_Manutencao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Maximizing happens in Shown, after the form is first displayed.
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub txt_CME_Entradas_FUF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_Entradas_FUF.GotFocus
        Call ComFocus(Me, txt_CME_Entradas_FUF, "Código da Natureza de Entrada Fora da UF.")
    End Sub
    Private Sub txt_CME_Entradas_FUF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_Entradas_FUF.LostFocus
        Call SemFocus(Me, txt_CME_Entradas_FUF)
    End Sub
    Private Sub txt_CME_Entradas_FUF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_Entradas_FUF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_Entradas_FUF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_CME_Entradas_FUF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_Entradas_FUF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same lookup cycle as the tax-grid code, but against TBL_CME and restricted to CD_TRANSACAO =
    ''' 1 and the current Codigo_Empresa; the Simples Remessa lookup uses the same filter, while the
    ''' Saidas lookup uses CD_TRANSACAO = 2 plus X_FATURAMENTO = 1.
    ''' </summary>
    Private Sub txt_CME_Entradas_FUF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_Entradas_FUF.Validating
        Try
            If txt_CME_Entradas_FUF.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_CME_Entradas_FUF.Text) Then
                ' This status message is identical to the one used by the Saidas lookup.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF."
                Application.DoEvents()
                Dim rst_Rst As New ADODB.Recordset
                Dim str_Sql As String
                With rst_Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Codigo_Empresa is concatenated unquoted, so it must be numeric text for the
                    ' statement to parse; e.g. code 7 and company 3 give (CD_CME = 7) AND
                    ' (CD_TRANSACAO = 1) AND (CD_EMPRESA = 3).
                    str_Sql = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME_Entradas_FUF.Text & ") AND " & _
                              "(CD_TRANSACAO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Rst, str_Sql)
                    str_Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Entradas_FUF, "Nenhum Registro com este Código.")
                        ' Cancelling keeps focus in the box, so a code that belongs to another
                        ' company or transaction cannot be left in place.
                        e.Cancel = True
                    Else
                        lbl_CME_Entradas_FUF.Text = .Fields("DS_CME").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Entradas_FUF, "")
                    End If
                    .Close()
                End With
                rst_Rst = Nothing
            Else
                lbl_CME_Entradas_FUF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Entradas_FUF, "")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region "Botões"
    Private Sub btn_CME_Entradas_FUF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_Entradas_FUF.Click
        Try
            ' The "_CME_Entradas" suffix is the only value that differs from the Saidas and
            ' Simples Remessa buttons, which pass the same frm_PesqCME and "frm_CME".
            frm_Nome = Me.Name & "_CME_Entradas"
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

    Private Sub txt_CME_Saidas_FUF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_Saidas_FUF.GotFocus
        Call ComFocus(Me, txt_CME_Saidas_FUF, "Código da Natureza de Saída Fora da UF.")
    End Sub
    Private Sub txt_CME_Saidas_FUF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_Saidas_FUF.LostFocus
        Call SemFocus(Me, txt_CME_Saidas_FUF)
    End Sub
    Private Sub txt_CME_Saidas_FUF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_Saidas_FUF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_Saidas_FUF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_CME_Saidas_FUF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_Saidas_FUF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Differs from the entry lookup only in its labels, messages and the WHERE clause below.
    ''' </summary>
    Private Sub txt_CME_Saidas_FUF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_Saidas_FUF.Validating
        Try
            If txt_CME_Saidas_FUF.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_CME_Saidas_FUF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF."
                Application.DoEvents()
                Dim rst_Rst As New ADODB.Recordset
                Dim str_Sql As String
                With rst_Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Besides the code and company, rows must have CD_TRANSACAO = 2 and
                    ' X_FATURAMENTO = 1, so a code accepted by the entry box can be rejected here.
                    str_Sql = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME_Saidas_FUF.Text & ") AND " & _
                              "(CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Rst, str_Sql)
                    str_Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Saidas_FUF, "Nenhum Registro com este Código.")
                        e.Cancel = True
                    Else
                        lbl_CME_Saidas_FUF.Text = .Fields("DS_CME").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Saidas_FUF, "")
                    End If
                    .Close()
                End With
                rst_Rst = Nothing
            Else
                lbl_CME_Saidas_FUF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Saidas_FUF, "")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region "Botões"
    Private Sub btn_CME_Saidas_FUF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_Saidas_FUF.Click
        Try
            ' Uses "_CME_Saidas" as the frm_Nome suffix, with the same search form and name as the
            ' other CME buttons.
            frm_Nome = Me.Name & "_CME_Saidas"
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

    Private Sub txt_CME_Simples_Remessa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_Simples_Remessa.GotFocus
        Call ComFocus(Me, txt_CME_Simples_Remessa, "Código da Natureza de para Simples Remessa.")
    End Sub
    Private Sub txt_CME_Simples_Remessa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_Simples_Remessa.LostFocus
        Call SemFocus(Me, txt_CME_Simples_Remessa)
    End Sub
    Private Sub txt_CME_Simples_Remessa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_Simples_Remessa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_Simples_Remessa_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_CME_Simples_Remessa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_Simples_Remessa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Validates the Simples Remessa code with the same TBL_CME filter as the entry lookup
    ''' (CD_TRANSACAO = 1 and the current company).
    ''' </summary>
    Private Sub txt_CME_Simples_Remessa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_Simples_Remessa.Validating
        Try
            If txt_CME_Simples_Remessa.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_CME_Simples_Remessa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Simples Remessa."
                Application.DoEvents()
                Dim rst_Rst As New ADODB.Recordset
                Dim str_Sql As String
                With rst_Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    str_Sql = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME_Simples_Remessa.Text & ") AND " & _
                              "(CD_TRANSACAO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Rst, str_Sql)
                    str_Sql = String.Empty
                    ' Same not-found handling: the error is shown and focus stays until a matching
                    ' code is typed or the box is emptied.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Simples_Remessa, "Nenhum Registro com este Código.")
                        e.Cancel = True
                    Else
                        lbl_CME_Simples_Remessa.Text = .Fields("DS_CME").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Simples_Remessa, "")
                    End If
                    .Close()
                End With
                rst_Rst = Nothing
            Else
                lbl_CME_Simples_Remessa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Simples_Remessa, "")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region "Botões"
    Private Sub btn_CME_Simples_Remessa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_Simples_Remessa.Click
        Try
            ' Uses "_CME_Simples_Remessa" as the frm_Nome suffix, with the same search form as the
            ' other CME buttons.
            frm_Nome = Me.Name & "_CME_Simples_Remessa"
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

    Private Sub txt_Classificacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.GotFocus
        ' Passes the extra argument 1 to ComFocus, as txt_TipoDoc does, while the grid and CME
        ' boxes call it without that argument.
        Call ComFocus(Me, txt_Classificacao, "Código da Classificação.", 1)
    End Sub
    Private Sub txt_Classificacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.LostFocus
        Call SemFocus(Me, txt_Classificacao)
    End Sub
    Private Sub txt_Classificacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Classificacao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Classificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Classificacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            If txt_Classificacao.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Classificacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()
                Dim rst_Rst As New ADODB.Recordset
                Dim str_Sql As String
                With rst_Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Classification codes are looked up in TBL_ENTIDADES_CLASSIFICACAO with no
                    ' company filter, unlike the CME lookups.
                    str_Sql = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_ENTIDADES_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Rst, str_Sql)
                    str_Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhum Registro com este Código.")
                        ' No matching classification keeps focus in the box and marks it through
                        ' the shared error provider.
                        e.Cancel = True
                    Else
                        lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "")
                    End If
                    .Close()
                End With
                rst_Rst = Nothing
            Else
                lbl_Classificacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region "Botões"
    Private Sub btn_Classificacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Classificacao.Click
        Try
            frm_Nome = Me.Name & "_Classificacao"
            ' Uses frm_PesqPadrao like the tax-grid button, but with the name
            ' "frm_Entidades_Classificacao" and the "_Classificacao" suffix.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Classificacao")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

    Private Sub txt_TipoDoc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.GotFocus
        ' The hint text and the extra argument 1 follow the same form as the classification box.
        Call ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)
    End Sub
    Private Sub txt_TipoDoc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.LostFocus
        Call SemFocus(Me, txt_TipoDoc)
    End Sub
    Private Sub txt_TipoDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoDoc.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' Calls btn_TipoDoc_Click with the KeyEventArgs passed as its EventArgs, as the
                ' other code boxes do with their buttons.
                Call btn_TipoDoc_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_TipoDoc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress
        ' Same Numeros filtering by character code as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
