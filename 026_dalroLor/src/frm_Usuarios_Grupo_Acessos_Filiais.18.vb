' Validates the company and branch codes typed into the permission fields of a user-group access
' form, checking each against its own table over the shared connection CnBanco. When a code
' matches a row, its description fills the matching label and Pesquisar(True) runs. When no row
' matches, focus stays in the box. The search buttons store this form's name in frm_Nome before
' Centra_Pesquisa opens a lookup form, and the branch box sends the Cd_Campo_Pesq key to its
' button. Each handler passes exceptions to Trata_Erros along with the event name.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    Private Sub txt_Empresa_Permissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa_Permissao.Validating

        Try
            With Me

                ' An empty code stops here without setting e.Cancel, so focus can still leave the
                ' box. The description label is blanked so it shows no name left from an earlier
                ' lookup.
                If .txt_Empresa_Permissao.Text = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, .txt_Empresa_Permissao, "Código da Empresa é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    .lbl_Empresa_Permissao.Text = ""
                    Exit Sub
                Else
                    ' Text equal to txt_DescCampo ends validation with no lookup, and the label is
                    ' left as it is.
                    If .txt_Empresa_Permissao.Text = txt_DescCampo Then Exit Sub
                End If

                If IsNumeric(.txt_Empresa_Permissao.Text) Then
                    ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                    Application.DoEvents()

                    Dim rsBanco As New ADODB.Recordset
                    Dim SQL As String

                    With rsBanco
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount hold the real row count, which
                        ' the zero test below depends on.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' CLng turns the checked text into a whole number, so "12" gives WHERE
                        ' CD_EMPRESA = 12. Text that IsNumeric accepts but that is too large for a
                        ' Long, such as "1e20", makes CLng throw, and control lands in the outer
                        ' Catch.
                        SQL = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text)
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsBanco, SQL)
                        Try
                        SQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Permissao, "Nenhuma Empresa com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            ' Cancelling keeps focus in the box until a code that exists is typed.
                            e.Cancel = True
                        Else
                            lbl_Empresa_Permissao.Text = .Fields("DS_EMPRESA").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Permissao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                            ' Pesquisar(True) runs only after the company row has been found and
                            ' its description shown.
                            Call Pesquisar(True)
                        End If

                        Finally
                            ' Finally closes the recordset even when reading the field throws,
                            ' before the error reaches the outer Catch.
                            Call Fechar_Recordset(rsBanco)
                        End Try
                        rsBanco = Nothing
                    End With
                Else
                    ' Non-numeric text blanks the label and shows the required message but does
                    ' not set e.Cancel, so focus may still move on.
                    .lbl_Empresa_Permissao.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, .txt_Empresa_Permissao, "Código da Empresa é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Empresa_Permissao_Click(sender As Object, e As EventArgs) Handles btn_Empresa_Permissao.Click

        Try
            ' frm_Nome is set first, so this form's name is already in place while Centra_Pesquisa
            ' runs.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

            ' After Centra_Pesquisa returns, Pesquisar(True) runs only when the branch box holds a
            ' numeric value.
            If IsNumeric(txt_Filial_Permissao.Text) Then Call Pesquisar(True)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_Permissao_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial_Permissao.GotFocus
        Call ComFocus(Me, txt_Filial_Permissao, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_Permissao_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial_Permissao.LostFocus
        Call SemFocus(Me, txt_Filial_Permissao, 1)
    End Sub

    Private Sub txt_Filial_Permissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial_Permissao.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original key's code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_Permissao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial_Permissao.KeyDown

        Try
            ' Pressing the Cd_Campo_Pesq key acts like a click on the branch search button, with
            ' the same sender and event arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Permissao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_Permissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial_Permissao.Validating

        Try
            With Me
                If .txt_Filial_Permissao.Text = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, .txt_Filial_Permissao, "Código da Filial é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    .lbl_Filial_Permissao.Text = ""
                    Exit Sub
                Else
                    If .txt_Filial_Permissao.Text = txt_DescCampo Then Exit Sub
                End If

                If IsNumeric(.txt_Filial_Permissao.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    Application.DoEvents()

                    Dim rsBanco As New ADODB.Recordset
                    Dim SQL As String

                    With rsBanco
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' The query filters on CD_FILIAL alone and reads only DS_FILIAL. For
                        ' example, "7" gives WHERE CD_FILIAL = 7.
                        SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & CLng(txt_Filial_Permissao.Text)
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsBanco, SQL)
                        Try
                        SQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial_Permissao, "Nenhuma Filial com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            ' Cancelling holds focus here while the code matches no branch.
                            e.Cancel = True
                        Else
                            lbl_Filial_Permissao.Text = .Fields("DS_FILIAL").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial_Permissao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                            Call Pesquisar(True)
                        End If

                        Finally
                            ' Closing in Finally runs whether or not reading DS_FILIAL succeeds.
                            Call Fechar_Recordset(rsBanco)
                        End Try
                        rsBanco = Nothing
                    End With
                Else
                    .lbl_Filial_Permissao.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, .txt_Filial_Permissao, "Código da Filial é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Filial_Permissao_Click(sender As Object, e As EventArgs) Handles btn_Filial_Permissao.Click

        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

            ' Pesquisar(True) follows the lookup only when the branch box holds a numeric value.
            If IsNumeric(txt_Filial_Permissao.Text) Then Call Pesquisar(True)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
