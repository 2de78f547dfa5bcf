' Checks the department code typed on this form against the departments the logged-in user may
' access. A configured key opens the department search, and each keystroke is passed through
' Numeros. On validation, a found department fills the label and clears the error icon; otherwise
' the field is flagged and keeps focus. The import button opens the file import form only when
' lbl_Cod holds a number.
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Compras_Solicitacao
    Inherits System.Windows.Forms.Form

#Region " Validação dos Campos "
    Private Sub txt_Departamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Departamento.Validating
        Try
            ' Leave validation early when the box holds the Variaveis.txt_DescCampo text.
            If txt_Departamento.Text = Variaveis.txt_DescCampo Then Exit Sub
            Dim departamento As Departamento

            If IsNumeric(txt_Departamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
                ' Lets the status bar repaint before the blocking lookup runs.
                Application.DoEvents()

                departamento = New Usuario(GetConnectionString) _
                .ValidarPermissaoDepartamentoUsuario( _
                Variaveis.Codigo_Usuario, CInt(txt_Departamento.Text))

                If Not departamento Is Nothing Then
                    lbl_Departamento.Text = departamento.dsDepartamento
                    ' Replaces the typed text with the code the lookup returns.
                    txt_Departamento.Text = departamento.cdDepartamento
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "",
                             ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento,
                    "Nenhum Registro com este Código",
                     ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus here until a permitted code is entered or the box is
                    ' made non-numeric.
                    e.Cancel = True
                End If
            Else
                ' Empty or non-numeric text clears the label and error without blocking focus.
                lbl_Departamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento,
                              "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' An exception is reported with the handler name, and the validation is not cancelled.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " &
                        Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Teclas Pressionadas "
    Private Sub txt_Departamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Departamento.KeyDown
        Try
            ' Reuses the button's click handler, passing the key event as its arguments.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Departamento_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " &
                        Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Departamento_KeyPress(ByVal sender As Object, _
                                          ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Departamento.KeyPress
        ' Each typed character is swapped for the character whose code Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

#Region " Posição dos Campos (Focus) "
    Private Sub txt_Departamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Departamento.GotFocus
        ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)
    End Sub
    Private Sub txt_Departamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Departamento.LostFocus
        SemFocus(Me, txt_Departamento, 1)
    End Sub
#End Region

    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click

        ' Nothing opens unless lbl_Cod holds a number.
        If Not IsNumeric(Me.lbl_Cod.Text) Then Return

        Variaveis.frm_Chamou = Me.Name
        Centra_Detalhamento(frm_Importar_Arquivos, 0L)

    End Sub
End Class
