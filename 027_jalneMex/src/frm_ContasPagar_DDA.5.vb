' Looks up a carteira code typed into txt_Carteira_LiquidacaoEletronica or txt_Carteira_Boleto and
' shows its description in the matching label. Pressing the Cd_Campo_Pesq key in either box runs
' that box's search-button handler. The boleto button stores a handler name in frm_Nome and then
' calls Centra_Pesquisa. On Validating, numeric text is appended to Cmd_Sql_Carteira and queried
' through an ADODB recordset on CnBanco. No match flags the box and keeps focus there, while a
' match fills the label.
Imports ADODB


Partial Public Class frm_ContasPagar_DDA
    Inherits System.Windows.Forms.Form

#Region " Liquidação Eletrõnica "
    Private Sub txt_Carteira_LiquidacaoEletronica_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira_LiquidacaoEletronica.KeyDown
        Try
            ' Any other key is ignored here; sender and e are passed on unchanged, so the button
            ' handler runs as if clicked.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CarteiraLiquidacaoEletronica_Click(sender, e)
            End If
        Catch ex As Exception
            ' The method name is read by reflection, so the logged text ends with
            ' "txt_Carteira_LiquidacaoEletronica_KeyDown".
            Trata_Erros(ex.Message & Erro_Mensagem & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Carteira_LiquidacaoEletronica_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira_LiquidacaoEletronica.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo skips validation entirely, leaving the label
            ' and error state as they were.
            If txt_Carteira_LiquidacaoEletronica.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Carteira_LiquidacaoEletronica.Text) Then

                st_Status.Text = "Pesquisando registro..."
                ' Lets the status text repaint before the blocking query runs.
                Application.DoEvents()

                Dim rst_Pesquisa As New Recordset

                With rst_Pesquisa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count, which the
                    ' zero test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim st_Sql As String

                    st_Sql = Cmd_Sql_Carteira & txt_Carteira_LiquidacaoEletronica.Text

                    .Open(st_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                    st_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(ErrorProvider, txt_Carteira_LiquidacaoEletronica, Provider_Msg_Registro_Invalido)

                        ' Cancelling keeps focus in the box until a valid code is entered or the
                        ' text stops being numeric.
                        e.Cancel = True
                    Else
                        ' The description comes from the first row returned.
                        lbl_Carteira_LiquidacaoEletronica.Text = .Fields(Cmp_Pesq_Des_Generico).Value

                        Provider_Erro(ErrorProvider, txt_Carteira_LiquidacaoEletronica, "")
                    End If

                    .Close()
                End With

                rst_Pesquisa = Nothing
            Else
                ' Non-numeric text, including a cleared box, is accepted without a query: for
                ' example "abc" blanks the label and clears any earlier error instead of
                ' cancelling.
                lbl_Carteira_LiquidacaoEletronica.Text = ""
                Provider_Erro(ErrorProvider, txt_Carteira_LiquidacaoEletronica, "")
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & Erro_Mensagem & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region " Boleto "
    Private Sub btn_Carteira_Boleto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira_Boleto.Click
        Try

            ' Assigned before Centra_Pesquisa so the value is already set when that call runs.
            frm_Nome = Me.Name & "_txt_Carteira_Boleto_Validating"

            Centra_Pesquisa(frm_PesqPadrao, Cmd_Sql_Carteira)
        Catch ex As Exception
            Trata_Erros(ex.Message & Erro_Mensagem & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Carteira_Boleto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira_Boleto.GotFocus
        ComFocus(txt_Carteira_Boleto)
    End Sub
    Private Sub txt_Carteira_Boleto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira_Boleto.LostFocus
        SemFocus(txt_Carteira_Boleto, 1)
    End Sub
    Private Sub txt_Carteira_Boleto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira_Boleto.KeyPress
        ' The typed character's code goes through Numeros, and the character it returns replaces
        ' the one typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_Boleto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira_Boleto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Boleto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & Erro_Mensagem & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Carteira_Boleto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira_Boleto.Validating
        Try
            If txt_Carteira_Boleto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira_Boleto.Text) Then

                st_Status.Text = "Pesquisando registro..."

                Application.DoEvents()

                Dim rst_Pesquisa As New Recordset

                With rst_Pesquisa
                    .ActiveConnection = CnBanco
                    ' 3 is adUseClient, matching the other handler, so RecordCount is reliable.
                    .CursorLocation = 3


                    Dim st_Sql As String

                    st_Sql = Cmd_Sql_Carteira & txt_Carteira_Boleto.Text

                    ' 2 and 1 are adOpenDynamic and adLockReadOnly, the same options used for the
                    ' other box.
                    .Open(st_Sql, , 2, 1)

                    st_Sql = String.Empty

                    ' For example, "7" with no matching carteira row gives zero rows, so the box
                    ' is flagged with Provider_Msg_Registro_Invalido.
                    If .RecordCount = 0 Then
                        Provider_Erro(ErrorProvider, txt_Carteira_Boleto, Provider_Msg_Registro_Invalido)

                        e.Cancel = True
                    Else
                        lbl_Carteira_Boleto.Text = .Fields(Cmp_Pesq_Des_Generico).Value

                        Provider_Erro(ErrorProvider, txt_Carteira_Boleto, "")
                    End If

                    .Close()
                End With

                rst_Pesquisa = Nothing
            Else
                lbl_Carteira_Boleto.Text = ""
                Provider_Erro(ErrorProvider, txt_Carteira_Boleto, "")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Erro_Mensagem & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
