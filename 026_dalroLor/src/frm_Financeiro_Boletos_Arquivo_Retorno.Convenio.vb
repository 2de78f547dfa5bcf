' Handles the agreement field of the return-file screen: focus hints, digit-only typing, the
' search shortcut, and a Validating check. That check looks the code up among the current
' company's agreements and shows its description. A code that is not found keeps focus in the
' field. An empty or non-numeric code is only flagged, which leaves Abrir_Arquivo's error check to
' block the import.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

#Region "Convênio"

    Private Sub txt_Convenio_GotFocus(sender As Object, e As EventArgs) Handles txt_Convenio.GotFocus
        ' Kind 1 is TituloPesquisa, so the hint is shown together with the search key.
        Call ComFocus(Me, txt_Convenio, "Código do Convênio.", 1)
    End Sub

    Private Sub txt_Convenio_LostFocus(sender As Object, e As EventArgs) Handles txt_Convenio.LostFocus
        Call SemFocus(Me, txt_Convenio, 1)
    End Sub

    Private Sub txt_Convenio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Convenio.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Convenio_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Convenio.KeyDown
        ' The search key opens the same agreement search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then btn_Convenio_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The agreement is required for importing a return file: a code of the company's agreements
    ''' shows its name, an unknown one keeps focus here.
    ''' </summary>
    Private Sub txt_Convenio_Validating(sender As Object, e As CancelEventArgs) Handles txt_Convenio.Validating
        Try
            ' When the field holds txt_DescCampo and a description is already shown, the lookup is
            ' skipped.
            If txt_Convenio.Text = txt_DescCampo AndAlso lbl_Convenio.Text <> "" Then Exit Sub

            If IsNumeric(txt_Convenio.Text) Then
                ' The code and company are passed as parameters, so only agreements whose
                ' CD_EMPRESA_CONTA_CORRENTE equals the logged company match.
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_CONVENIO FROM DBO.SEL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = ? AND CD_EMPRESA_CONTA_CORRENTE = ?", CLng(txt_Convenio.Text), CLng(Codigo_Empresa))
                If Descricao Is Nothing Then
                    lbl_Convenio.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    txt_Convenio.SelectAll()
                    ' Cancelling the validation keeps focus here until a known code is typed.
                    e.Cancel = True
                Else
                    lbl_Convenio.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank or non-numeric code does not cancel validation, so focus may leave the
                ' field with the error icon still set.
                lbl_Convenio.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Convenio_Click(sender As Object, e As EventArgs) Handles btn_Convenio.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenios", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
