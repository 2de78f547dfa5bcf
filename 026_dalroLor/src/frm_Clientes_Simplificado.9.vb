' Validates the form's mobile operator code field and opens a search for it. Keystrokes pass
' through Funcoes.Numeros. Leaving the field calls Procedures.SemFocus. Validation looks the typed
' code up in TBL_OPERADORAS_CELULAR and either fills lbl_Operadora_Celular or sets an error
' through the main form's ErrorProvider. Pressing the key in Cd_Campo_Pesq does the same as
' clicking the button: it sets Variaveis.frm_Nome and opens frm_PesqPadrao. Exceptions go to
' Trata_Erros with the current method's name.
Partial Public Class frm_Clientes_Simplificado
    Inherits System.Windows.Forms.Form

    Public Delegate Sub ObterDadosClienteEventHandler(ByRef DadosCliente As DadosClienteSimplificado)

    ''' <summary>
    ''' True only when both city controls hold text and the address has at least four characters, so
    ''' "Rua" (3 characters) gives False.
    ''' </summary>
    Private Function ValidarCamposBuscaCep() As Boolean
        Return Not String.IsNullOrEmpty(txt_Cidade.Text) AndAlso
               Not String.IsNullOrEmpty(lbl_Cidade.Text) AndAlso
               txt_Endereco.Text.Length > 3
    End Function

#Region "FUNÇÕES DO CAMPO OPERADORA CELULAR"
    Private Sub txt_Operadora_Celular_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operadora_Celular.KeyPress
        ' The typed character's code goes to Funcoes.Numeros, and the character for the returned
        ' code replaces the key.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Operadora_Celular_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Operadora_Celular.LostFocus
        Procedures.SemFocus(Me, txt_Operadora_Celular, 1)
    End Sub

    Private Sub txt_Operadora_Celular_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Operadora_Celular.Validating
        Try

            ' A field still holding the Variaveis.txt_DescCampo text is left unvalidated.
            If txt_Operadora_Celular.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Operadora_Celular.Text) Then
                DalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operadora Celular."

                ' Lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is converted through CDbl and written with invariant culture, so
                    ' "012" becomes 12 and any decimal separator is a dot.
                    Sql = "SELECT DS_OPERADORA FROM DBO.TBL_OPERADORAS_CELULAR WHERE CD_OPERADORA = " & CDbl(txt_Operadora_Celular.Text).ToString(Globalization.CultureInfo.InvariantCulture)
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = ""
                    ' RecordCount is read from a client-side cursor.
                    If .RecordCount = 0 Then
                        Provider_Erro(DalroLor.frm_Principal.ErrorProvider, txt_Operadora_Celular, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the field until a known code is entered.
                        e.Cancel = True
                    Else
                        lbl_Operadora_Celular.Text = .Fields("DS_OPERADORA").Value
                        Provider_Erro(DalroLor.frm_Principal.ErrorProvider, txt_Operadora_Celular, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric or empty input clears the description and any error icon without
                ' querying.
                lbl_Operadora_Celular.Text = ""
                Provider_Erro(DalroLor.frm_Principal.ErrorProvider, txt_Operadora_Celular, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operadora_Celular_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Operadora_Celular.KeyDown
        Try
            ' The search key reuses the button handler.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Operadora_Celular_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Operadora_Celular_Click(sender As Object, e As System.EventArgs) Handles btn_Operadora_Celular.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Operadora_Celular"
            Centra_Pesquisa(dalroLor.frm_PesqPadrao, "frm_Clientes_Simplificado_Operadora_Celular", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
