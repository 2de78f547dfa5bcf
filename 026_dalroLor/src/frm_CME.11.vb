' Handles the events of a form where a nature name and several CFOP codes are entered. The toolbar
' buttons do no work themselves: each looks up a key name and replays that key with SendKeys, so a
' click and a keyboard shortcut end up in the same key handling. Each CFOP text box has focus
' helpers, a KeyPress filter and a KeyDown hotkey that opens the shared frm_PesqCFOP search, and
' three of them also have a Validating handler that looks up the code in TBL_CFOP over CnBanco.
' Shared state (frm_Nome, frm_Chamou, Codigo_Pesquisado) carries context between this form, the
' search form and the Shown handler, and most handlers send exceptions to Trata_Erros tagged with
' the current method name.
Imports ADODB

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    Private Sub txt_CME_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Natureza.KeyPress
        ' Every typed character in the nature box is replaced by whatever Letras returns for it
        ' with False as the second argument, converted back to a single Char.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Natureza.Validating
        Try
            ' When the text equals the shared txt_DescCampo value, validation is skipped entirely
            ' and any error icon already shown stays as it is.
            If txt_Natureza.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Trim makes a box holding only spaces count as empty. The message is shown through
            ' the main form's ErrorProvider, but e.Cancel is never set, so focus may still leave
            ' the box.
            If Trim(txt_Natureza.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "O Nome da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Passing an empty message clears an error icon left by an earlier failed check.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The text inside braces is SendKeys syntax for a named key, so if
            ' Busca_Descricao_Tecla returned "F2" for Cd_Novo the string sent would be "{F2}". The
            ' same pattern is repeated for each toolbar button below with its own key code.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent so that whatever handles the search key can
            ' tell which form started the search. It is the only button that sets shared state
            ' first.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_CME_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Only the "CHAMOU_CADASTRO" value of frm_Nome triggers any work when the form is
            ' first shown. Any other value leaves the form as it opened.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou
                    ' A positive searched code makes the form load that record through Localizar.
                    ' A code of 0 or below only copies frm_Chamou into frm_Detalhamento.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Natureza.LostFocus
        Try
            SemFocus(Me, txt_Natureza, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " CFOP Serviço "
    Private Sub btn_CFOP_Servico_Click(sender As System.Object, e As System.EventArgs) Handles btn_CFOP_Servico.Click
        Try
            ' The three CFOP buttons differ only in this suffix. For a form named frm_CME this
            ' sets "frm_CME_Servico", and that value is what tells the calls to the shared search
            ' form apart.
            frm_Nome = Me.Name & "_Servico"
            Centra_Pesquisa(frm_PesqCFOP, "frm_CFOP", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CFOP_Servico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CFOP_Servico.GotFocus
        ComFocus(Me, txt_CFOP_Servico, "Código do CFOP para Serviço.", 1)
    End Sub

    Private Sub txt_CFOP_Servico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CFOP_Servico.LostFocus
        SemFocus(Me, txt_CFOP_Servico, 1)
    End Sub

    Private Sub txt_CFOP_Servico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CFOP_Servico.KeyPress
        ' The character is turned into its code (for example '5' becomes 53), passed through
        ' Numeros, and the returned code is converted back into the character that reaches the
        ' box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CFOP_Servico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CFOP_Servico.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq calls the button handler directly, so the
            ' keyboard and the button open the search the same way.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CFOP_Servico_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CFOP_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CFOP_Servico.Validating
        ' The recordset is created outside the Try so that the Catch block can still pass it to
        ' Fechar_Recordset.
        Dim Rst_CFOP_Servico As New ADODB.Recordset
        Try
            If txt_CFOP_Servico.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' IsNumeric gates the database lookup, so empty or non-numeric text never reaches the
            ' query and instead clears the label and the error icon.
            If IsNumeric(txt_CFOP_Servico.Text) Then
                ' The status text is set and DoEvents is called so the message is painted before
                ' the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando CFOP Serviço."
                Application.DoEvents()

                Dim SQL As String

                With Rst_CFOP_Servico
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO's RecordCount report the real row count,
                    ' which the check below depends on to tell "not found" from "found".
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' ISNULL turns missing inside-state and outside-state codes into '0.000', so the
                ' label never joins a null. The typed text is appended to the WHERE clause as a
                ' number.
                SQL = "SELECT ISNULL(DS_CFOP_DENTRO, '0.000') AS DS_CFOP_DENTRO, " & _
                    "ISNULL(DS_CFOP_FORA, '0.000') AS DS_CFOP_FORA, " & _
                    "DS_NATUREZA_OPERACAO FROM DBO.TBL_CFOP WHERE CD_CFOP = " & txt_CFOP_Servico.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_CFOP_Servico, SQL)
                SQL = String.Empty

                With Rst_CFOP_Servico
                    ' No matching row shows the error and sets e.Cancel, which keeps focus in the
                    ' box until a valid code is typed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_Servico, "Nenhum CFOP com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        ' Only the first row is read. For example, a nature of "Venda" with a null
                        ' inside code and an outside code of "6.102" produces "Venda - 0.000 -
                        ' 6.102".
                        lbl_CFOP_Servico.Text = .Fields("DS_NATUREZA_OPERACAO").Value & " - " & .Fields("DS_CFOP_DENTRO").Value & " - " & .Fields("DS_CFOP_FORA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_Servico, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' Closes the recordset before the reference is dropped.
                    .Close()

                End With

                Rst_CFOP_Servico = Nothing

            Else
                lbl_CFOP_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_Servico, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            ' Any exception, whether from the connection, the query or a field read, closes the
            ' recordset here before the error is reported.
            Fechar_Recordset(Rst_CFOP_Servico)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " CFOP ECF "
    Private Sub txt_CFOP_ECF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CFOP_ECF.GotFocus
        ComFocus(Me, txt_CFOP_ECF, "Código do CFOP para ECF.", 1)
    End Sub

    Private Sub txt_CFOP_ECF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CFOP_ECF.LostFocus
        SemFocus(Me, txt_CFOP_ECF, 1)
    End Sub

    Private Sub txt_CFOP_ECF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CFOP_ECF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CFOP_ECF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CFOP_ECF.KeyDown
        Try
            ' The same hotkey rule applies here, with the ECF button handler as the target.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CFOP_ECF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CFOP_ECF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CFOP_ECF.Validating
        Dim Rst_CFOP_ECF As New ADODB.Recordset
        Try
            If txt_CFOP_ECF.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' As with the service code, an empty or non-numeric entry skips the query and clears
            ' the description label and the error icon.
            If IsNumeric(txt_CFOP_ECF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando CFOP ECF."
                Application.DoEvents()

                Dim SQL As String

                With Rst_CFOP_ECF
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT ISNULL(DS_CFOP_DENTRO, '0.000') AS DS_CFOP_DENTRO, " & _
                    "ISNULL(DS_CFOP_FORA, '0.000') AS DS_CFOP_FORA, " & _
                    "DS_NATUREZA_OPERACAO FROM DBO.TBL_CFOP WHERE CD_CFOP = " & txt_CFOP_ECF.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_CFOP_ECF, SQL)
                SQL = String.Empty

                With Rst_CFOP_ECF
                    ' An unknown ECF code cancels validation, so the user cannot leave the box
                    ' with a code that has no row in TBL_CFOP.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_ECF, "Nenhum CFOP com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        ' The label shows the nature, the inside-state code and the outside-state
                        ' code joined by " - ", with nulls already replaced by '0.000' in the
                        ' query.
                        lbl_CFOP_ECF.Text = .Fields("DS_NATUREZA_OPERACAO").Value & " - " & .Fields("DS_CFOP_DENTRO").Value & " - " & .Fields("DS_CFOP_FORA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_ECF, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst_CFOP_ECF = Nothing

            Else
                lbl_CFOP_ECF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_ECF, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Fechar_Recordset(Rst_CFOP_ECF)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CFOP_ECF_Click(sender As System.Object, e As System.EventArgs) Handles btn_CFOP_ECF.Click
        Try
            ' The "_ECF" suffix is what the shared CFOP search receives in frm_Nome for this
            ' field.
            frm_Nome = Me.Name & "_ECF"
            Centra_Pesquisa(frm_PesqCFOP, "frm_CFOP", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " CFOP Contribuinte "
    Private Sub txt_CFOP_Contribuinte_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CFOP_Contribuinte.GotFocus
        ComFocus(Me, txt_CFOP_Contribuinte, "Código do CFOP para Contribuintes.", 1)
    End Sub

    Private Sub txt_CFOP_Contribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CFOP_Contribuinte.LostFocus
        SemFocus(Me, txt_CFOP_Contribuinte, 1)
    End Sub

    Private Sub txt_CFOP_Contribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CFOP_Contribuinte.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CFOP_Contribuinte_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CFOP_Contribuinte.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CFOP_Contribuinte_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CFOP_Contribuinte_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CFOP_Contribuinte.Validating
        Dim Rst_CFOP_Contribuinte As New ADODB.Recordset
        Try
            If txt_CFOP_Contribuinte.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Unlike the service and ECF fields, this field treats a non-numeric or empty entry as
            ' an error rather than clearing it.
            If IsNumeric(txt_CFOP_Contribuinte.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando CFOP Contribuinte."
                Application.DoEvents()

                Dim SQL As String

                With Rst_CFOP_Contribuinte
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT ISNULL(DS_CFOP_DENTRO, '0.000') AS DS_CFOP_DENTRO, " & _
                    "ISNULL(DS_CFOP_FORA, '0.000') AS DS_CFOP_FORA, " & _
                    "DS_NATUREZA_OPERACAO FROM DBO.TBL_CFOP WHERE CD_CFOP = " & txt_CFOP_Contribuinte.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_CFOP_Contribuinte, SQL)
                SQL = String.Empty

                With Rst_CFOP_Contribuinte
                    ' An unknown contributor code both shows an error and cancels validation.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_Contribuinte, "Nenhum CFOP com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        lbl_CFOP_Contribuinte.Text = .Fields("DS_NATUREZA_OPERACAO").Value & " - " & .Fields("DS_CFOP_DENTRO").Value & " - " & .Fields("DS_CFOP_FORA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_Contribuinte, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst_CFOP_Contribuinte = Nothing

            Else
                lbl_CFOP_Contribuinte.Text = ""
                ' For empty or non-numeric text the required-field message is shown, but e.Cancel
                ' stays false, so focus can still move on.
                Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_Contribuinte, "Código do CFOP para Contribuinte é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Fechar_Recordset(Rst_CFOP_Contribuinte)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CFOP_Contribuinte_Click(sender As System.Object, e As System.EventArgs) Handles btn_CFOP_Contribuinte.Click
        Try
            ' The "_Contribuinte" suffix marks this field in frm_Nome for the shared CFOP search.
            frm_Nome = Me.Name & "_Contribuinte"
            Centra_Pesquisa(frm_PesqCFOP, "frm_CFOP", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " CFOP Não Contribuinte "
    ''' <summary>
    ''' The non-contributor box follows the same focus, key filter and hotkey pattern as the other
    ''' CFOP boxes.
    ''' </summary>
    Private Sub txt_CFOP_NContribuinte_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CFOP_NContribuinte.GotFocus
        ComFocus(Me, txt_CFOP_NContribuinte, "Código do CFOP para Não Contribuintes.", 1)
    End Sub

    Private Sub txt_CFOP_NContribuinte_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CFOP_NContribuinte.LostFocus
        SemFocus(Me, txt_CFOP_NContribuinte, 1)
    End Sub

    Private Sub txt_CFOP_NContribuinte_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CFOP_NContribuinte.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CFOP_NContribuinte_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CFOP_NContribuinte.KeyDown
        Try
            ' The hotkey routes to btn_CFOP_NContribuinte_Click in the same way the other CFOP
            ' boxes route to their buttons.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CFOP_NContribuinte_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
