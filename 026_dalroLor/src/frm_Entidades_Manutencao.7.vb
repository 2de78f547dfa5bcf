' Handles the lookup and date fields of the entity maintenance form: the group, state and delivery
' city code boxes and an initial/final date range. Each code box runs the same Validating pattern.
' It queries one row by the typed number through the shared ConexaoBd connection and shows its
' description in the matching label. When no row exists it cancels the focus change and shows an
' error icon. Search buttons, also fired by the search key inside the boxes, store a name in the
' shared Variaveis.frm_Nome before opening a search form, and the date fields keep the final date
' filled from the initial one.
Imports System.Reflection.MethodBase
Imports dalroLor.Funcoes

Partial Public Class frm_Entidades_Manutencao
    Inherits System.Windows.Forms.Form

#Region "Procedimentos para Grupo de Entidades"

    ''' <summary>
    ''' Runs when focus leaves the group box. A numeric code is looked up in TBL_ENTIDADES_GRUPO: a
    ''' match writes DS_GRUPO into lbl_Grupo and clears the error icon, while no match shows an
    ''' error and sets e.Cancel so focus stays. Any text IsNumeric rejects, blank included, clears
    ''' the label and icon without querying.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating

        ' Declared outside the Try so the Catch block can still reach it and hand it to
        ' Fechar_Recordset.
        Dim Rst As ADODB.Recordset = Nothing
        Try
            ' Text equal to the shared Variaveis.txt_DescCampo skips validation entirely, leaving
            ' the label and error icon as they are.
            If txt_Grupo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                ' Lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Rst = New ADODB.Recordset
                Dim Cmd As ADODB.Recordset
                Dim StrSQL As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows; with
                    ' a server cursor ADO can return -1, which would never match the zero test
                    ' below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Cmd is a second reference to the same Recordset object, so closing Cmd closes
                ' Rst.
                Cmd = Rst

                ' The typed text is appended as the filter value, so a code of 12 gives WHERE
                ' CD_GRUPO = 12.
                StrSQL = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text
                Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rst, StrSQL)
                StrSQL = String.Empty

                ' Zero rows means the code does not exist; e.Cancel keeps focus in the box until a
                ' matching code or non-numeric text is entered.
                If Cmd.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Reads the description from the current, first row of the result.
                    lbl_Grupo.Text = Cmd.Fields("DS_GRUPO").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                End If

                Cmd.Close()
                Rst = Nothing
                Cmd = Nothing
            Else
                ' Non-numeric text is treated as no group: label and error icon are cleared and
                ' focus may move.
                lbl_Grupo.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Fechar_Recordset(Rst)
            Call Trata_Erros(ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Grupo_Click(sender As Object, e As System.EventArgs) Handles btn_Grupo.Click

        Try
            ' Stored in shared state before the search form opens; the state and city buttons
            ' store different values, so this suffix marks the group lookup.
            Variaveis.frm_Nome = Me.Name & "_Grupos"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False,
                False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Procedimentos para UF"

    Private Sub txt_UF_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_UF.GotFocus

        Call ComFocus(Me, txt_UF, "Sigla da UF.", 1)

    End Sub

    Private Sub txt_UF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_UF.KeyDown

        Try
            ' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the same search as clicking
            ' btn_UF.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_UF_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_UF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF.KeyPress

        ' Whatever Letras returns for the typed character replaces it before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_UF_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_UF.LostFocus

        Call SemFocus(Me, txt_UF, 1)

    End Sub

    ''' <summary>
    ''' Same lookup pattern as the group box, against TBL_ENDERECO_ESTADOS filtered by CD_ESTADO,
    ''' with DS_ESTADO written into lbl_UF.
    ''' </summary>
    Private Sub txt_UF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating

        Dim Rst As ADODB.Recordset = Nothing
        Try
            If txt_UF.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_UF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF."
                Application.DoEvents()

                Rst = New ADODB.Recordset
                Dim Cmd As ADODB.Recordset
                Dim StrSQL As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Cmd = Rst

                ' A code of 35 gives WHERE CD_ESTADO = 35; the query runs only for text IsNumeric
                ' accepts.
                StrSQL = "SELECT CD_ESTADO, DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & txt_UF.Text
                Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rst, StrSQL)
                StrSQL = String.Empty

                If Cmd.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_UF.Text = Cmd.Fields("DS_ESTADO").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                End If

                Cmd.Close()
                Rst = Nothing
                Cmd = Nothing
            Else
                lbl_UF.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Fechar_Recordset(Rst)
            Call Trata_Erros(ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_UF_Click(sender As Object, e As System.EventArgs) Handles btn_UF.Click

        Try
            Variaveis.frm_Nome = Me.Name & "_Estados"

            ' Opens the three-column search form, unlike the group lookup, which uses
            ' frm_PesqPadrao.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Procedimentos para DATAS"

    Private Sub txt_DtInicial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus

        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)

    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus

        Call SemFocus(Me, txt_DtInicial, 1)

    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress

        ' The character code is passed to Numeros and its result converted back to a character,
        ' replacing the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' A valid initial date is copied into the final date, so the range defaults to a single day;
    ''' blanking the initial date blanks the final one too.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                ' Format_Data receives both the box and its text; a False result cancels, so focus
                ' stays until a valid date or a blank is entered.
                If Not Format_Data(Me.txt_DtInicial, Me.txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                txt_DtFinal.Text = ""
            End If

            'Provider de Erro para Data
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            ' Both icons are cleared because a new initial date resets the range, removing any
            ' earlier warning on the final date.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus

        Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)

    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus

        Call SemFocus(Me, txt_DtFinal, 1)

    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress

        ' Same Numeros filtering as the initial date box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Not Format_Data(Me.txt_DtFinal, Me.txt_DtFinal.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Compares CDate values, so days are ordered as dates rather than as text.
                    If CDate(Me.txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                        ' Only a warning icon is set here; e.Cancel stays False, so focus can
                        ' still leave with the final date earlier than the initial one.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        'Provider de Erro para Data
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' A blank final date is refilled from the initial date, restoring the single-day
                ' default.
                If Not IsDate(Me.txt_DtFinal.Text) Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & _
                            "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Procedimentos para CIDADE DE ENTREGA"

    Private Sub txt_Cidade_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Cidade.GotFocus

        Call ComFocus(Me, txt_Cidade, "Código da Cidade do Cliente.", 1)

    End Sub

    Private Sub txt_Cidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade.KeyDown

        Try
            ' The search key opens the city search exactly as btn_Cidade does.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Cidade_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Cidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Cidade_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Cidade.LostFocus

        Call SemFocus(Me, txt_Cidade, 1)

    End Sub

    Private Sub txt_Cidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating

        Try
            If txt_Cidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Zero is excluded along with non-numeric text, so 0 clears the label like a blank;
            ' the test is on exact text, so 00 still reaches the query.
            If IsNumeric(txt_Cidade.Text) And txt_Cidade.Text <> "0" Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade Entrega."
                Application.DoEvents()

                ' Declared inside the Try, so this recordset is local to the lookup branch.
                Dim Rst As New ADODB.Recordset
                Dim Cmd As ADODB.Recordset
                Dim StrSQL As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Cmd = Rst

                StrSQL = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade.Text
                Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rst, StrSQL)
                StrSQL = String.Empty

                If Cmd.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label joins city and state with a slash, DS_CIDADE then DS_UF.
                    lbl_Cidade.Text = (Cmd.Fields("DS_CIDADE").Value & "/" & Cmd.Fields("DS_UF").Value)

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                End If

                Cmd.Close()
                Rst = Nothing
                ' Returning here skips the reset of Variaveis.txt_DescCampo below, which runs only
                ' after the non-query branch or a caught exception.
                Exit Sub
            Else
                lbl_Cidade.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

        ' Clears the shared value read by the skip test at the top, so a later validation is not
        ' skipped just because the text matches it.
        Variaveis.txt_DescCampo = String.Empty

    End Sub

    Private Sub btn_Cidade_Click(sender As Object, e As System.EventArgs) Handles btn_Cidade.Click

        Try
            ' Stores the plain form name, unlike the group and state buttons, then opens the
            ' dedicated city search form.
            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
