' Handles validation and lookups for fields on a transporter vehicle form. When the cost-center
' box is validated, its numeric code is queried against the current company and the matching
' description is shown, or an error icon is set and focus is held. A button opens a cost-center
' search form after storing this form's name in Variaveis. Two trailer fields pass each keystroke
' through Letras. The CPF box is checked for length and validity and then reformatted.
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Transportador_Veiculos
    Inherits System.Windows.Forms.Form

    Private Sub txt_Centro_Custo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, validation is skipped entirely and the
            ' label and error state stay unchanged.
            If txt_Centro_Custo.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, skips the query and clears the label and
            ' error, so the field can be left blank.
            If IsNumeric(txt_Centro_Custo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Sql As String
                Dim Rst_Sql As New ADODB.Recordset
                Rst_Sql.ActiveConnection = ConexaoBd.CnBanco
                ' With a client-side cursor, RecordCount returns the real row count rather than
                ' -1, which the zero check below relies on.
                Rst_Sql.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT DS_CENTRO_CUSTO " &
                    "FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " &
                    "WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " " &
                    "AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                Rst_Sql.Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Try
                    Sql = String.Empty

                    If Rst_Sql.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Setting Cancel keeps focus in the box until a valid code is entered.
                        e.Cancel = True
                    Else
                        ' If more than one row matches, only the first row's description is shown.
                        lbl_Centro_Custo.Text = CStr(Rst_Sql.Fields("DS_CENTRO_CUSTO").Value)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                Finally
                    ' The recordset is closed even if reading the field throws, and the exception
                    ' then reaches the outer Catch.
                    Rst_Sql.Close()
                End Try
                Rst_Sql = Nothing
            Else
                lbl_Centro_Custo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' Errors are reported with the handler name appended, and e.Cancel is left unset.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(sender As Object, e As System.EventArgs) Handles btn_Centro_Custo.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Placa_Reboque_Extra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Placa_Reboque_Extra.KeyPress
        ' Each keystroke is replaced by the first character of what Letras returns for it.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_AnttReboque_Extra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AnttReboque_Extra.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txtCPF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCPF.Validating
        Try
            Dim aVal As String = Trim(txtCPF.Text)

            If Not String.IsNullOrEmpty(aVal) Then
                If aVal = Variaveis.txt_DescCampo Then Exit Sub
                ' Mask punctuation is stripped so that only the digits are counted.
                aVal = aVal.Replace(".", "").Replace("/", "").Replace("-", "")
                ' A wrong length only sets the error icon and does not cancel, so focus can still
                ' leave the box.
                If Len(aVal) <> 11 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtCPF, "Informe um CNPJ ou CPF Válido..", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ElseIf Len(aVal) = 11 Then
                    If CPF_Valido(aVal) = True Then
                        ' For example, "12345678909" is sliced by Mid into 123, 456, 789 and 09,
                        ' giving "123.456.789-09".
                        txtCPF.Text = String.Format("{0}.{1}.{2}-{3}", Mid(aVal, 1, 3), Mid(aVal, 4, 3), Mid(aVal, 7, 3), Mid(aVal, 10, 2))
                        Provider_Erro(frm_Principal.ErrorProvider, txtCPF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txtCPF, "O Número " & txtCPF.Text & " é um CPF Informado é Inválido.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
