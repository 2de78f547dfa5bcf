' Handles the cost center and collaborator fields of the cost breakdown form, plus its file import
' button. Link labels open the matching registration form modally, while a search key or button
' opens the entity search. Validation looks up the typed collaborator code in the entities table.
' Shared globals (frm_Nome, frm_Chamou, Codigo_Pesquisado, txt_Provider) pass context to the forms
' opened from here, so they are set before each modal call. Field errors go through the main
' form's ErrorProvider, and caught exceptions go to Trata_Erros together with the event name.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form


    Private Sub lkb_Centro_Custo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Centro_Custo.LinkClicked

        Try

            ' frm_Nome and frm_Chamou are set before the registration form opens, so that form
            ' sees who called it. Codigo_Pesquisado changes only when the box holds a number;
            ' otherwise it keeps its previous value.
            frm_Nome = "CHAMOU_CADASTRO"
            frm_Chamou = Me.Name

            If IsNumeric(txt_Centro_Custo.Text) Then
                Codigo_Pesquisado = CLng(txt_Centro_Custo.Text)
            End If

            ' The field's current error text is saved first so it can be put back if the field is
            ' unchanged after the modal form closes.
            txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(Me.txt_Centro_Custo))

            CentraMDIFilho_Modal(frm_Centro_Custos)

            ' If the text still equals txt_DescCampo, the saved error is shown again with the same
            ' icon alignment.
            If txt_Centro_Custo.Text = txt_DescCampo Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, txt_Provider, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Else

                If IsNumeric(txt_Centro_Custo.Text) Then

                    ' A numeric code calls the Validating handler directly with new
                    ' CancelEventArgs to refresh the field. Its Cancel result is not checked here.
                    Dim args As New System.ComponentModel.CancelEventArgs

                    txt_Centro_Custo_Validating(Me, args)
                    txt_Centro_Custo.Focus()

                End If

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub


    Private Sub lkbColaborador_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkbColaborador.LinkClicked

        Try

            frm_Nome = "CHAMOU_CADASTRO"
            frm_Chamou = Me.Name

            If IsNumeric(txt_Colaborador.Text) Then

                Codigo_Pesquisado = CLng(txt_Colaborador.Text)
            End If

            txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(Me.txt_Colaborador))

            CentraMDIFilho_Modal(frm_Funcionario)

            ' Unlike the cost center link, this handler runs no validation for a numeric code. It
            ' only restores the saved error when the text equals txt_DescCampo.
            If txt_Colaborador.Text = txt_DescCampo Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, txt_Provider, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub


    Private Sub txt_Colaborador_GotFocus(sender As Object, e As EventArgs) Handles txt_Colaborador.GotFocus

        ComFocus(Me, Me.txt_Colaborador, "Código do Colaborador.", 1)

    End Sub


    Private Sub txt_Colaborador_LostFocus(sender As Object, e As EventArgs) Handles txt_Colaborador.LostFocus

        SemFocus(Me, txt_Colaborador, 1)

    End Sub

    Private Sub txt_Colaborador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Colaborador.KeyDown

        Try

            ' Pressing the Cd_Campo_Pesq key does the same as clicking the collaborator search
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btnColaborador_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btnColaborador_Click(sender As Object, e As EventArgs) Handles btnColaborador.Click

        Try

            frm_Nome = Me.Name

            frm_PesqEntidades.Text = "Pesquisa Funcionários"

            ' The search form opens titled for employees, after frm_Nome has been set to this
            ' form's name.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Custos_Desdobramentos", False, False)

        Catch ex As Exception

            Call Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Colaborador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Colaborador.Validating

        Try

            ' Validation is skipped when the text equals txt_DescCampo. Otherwise Cancel is set
            ' whenever validarFuncionario returns False, which keeps focus in the box.
            If Not txt_Colaborador.Text.Equals(Variaveis.txt_DescCampo) Then
                e.Cancel = Not validarFuncionario()
            End If

        Catch ex As Exception

            Call Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Colaborador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Colaborador.KeyPress
        ' Each typed character is passed to Funcoes.Numeros as a character code, and the returned
        ' code replaces the keystroke.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Returns True when the text is not numeric (after clearing field, label and error) or when a
    ''' matching employee is found. Returns False when nothing matches and the box is enabled.
    ''' </summary>
    Private Function validarFuncionario()
        Try

            If IsNumeric(txt_Colaborador.Text) Then

                Dim rs As New Recordset
                Dim sSQL As New System.Text.StringBuilder

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                ' DoEvents lets the status bar text repaint before the query blocks the UI.
                Application.DoEvents()

                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count that the
                    ' branch below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSQL.Append("SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES ")
                    ' CLng parses the text into a number before it goes into the SQL, so "42"
                    ' yields WHERE (CD_ENTIDADE = 42). Only rows with X_FUNCIONARIO = 1 match.
                    sSQL.Append(String.Format("WHERE (CD_ENTIDADE = {0}) AND (X_FUNCIONARIO = 1) ", CLng(txt_Colaborador.Text)))

                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sSQL.ToString)

                    sSQL.Clear()

                    If .RecordCount > 0 Then

                        ' The typed text is replaced by the stored code, the label shows the name,
                        ' and any error icon is cleared.
                        txt_Colaborador.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Colaborador.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        .Close()
                        frm_Principal.st_Status.Text = "Pronto."
                        Return True

                    Else

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "Nenhum Colaborador Localizado!", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' The field is cleared and refocused only while the box is enabled; a
                        ' disabled box keeps its text.
                        If txt_Colaborador.Enabled Then

                            txt_Colaborador.Text = String.Empty
                            lbl_Colaborador.Text = String.Empty
                            txt_Colaborador.Focus()

                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Return False

                        End If

                        .Close()
                        rs = Nothing

                    End If
                End With

            Else

                ' Non-numeric text, including empty text, clears the field, label and error, and
                ' counts as valid.
                txt_Colaborador.Text = String.Empty
                lbl_Colaborador.Text = String.Empty

                Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                Return True

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbCrLf, MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try
    End Function

    Private Sub btn_PesqArquivo_Click(sender As Object, e As EventArgs) Handles btn_PesqArquivo.Click

        Try
            ' Header data is loaded before the dialog opens, so it runs even if the user cancels.
            Call Carrega_Dados_Cabecalho()

            Dim fldr = New OpenFileDialog
            fldr.Title = "Selecione o Arquivo"
            fldr.InitialDirectory = My.Application.Info.DirectoryPath
            ' The filter offers two entries, one for .xls* (which also covers .xlsx) and one for
            ' .csv*. The chosen path goes to ImportarDesdobramento.
            fldr.Filter = "(*.xls*) |*.xls*|(*.csv*)|*.csv*"
            If fldr.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Call ImportarDesdobramento(fldr.FileName)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
