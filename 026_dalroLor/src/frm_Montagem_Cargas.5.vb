' Event handlers for a cargo-assembly screen's filter fields, grid actions and print buttons.
' Numeric code fields (responsible entity, vehicle, status) share one pattern: GotFocus and
' LostFocus go through ComFocus and SemFocus, KeyPress rewrites each typed character, the
' Cd_Campo_Pesq key opens the lookup, and Validating queries CnBanco through an ADO recordset and
' shows the description in a label or an error through frm_Principal.ErrorProvider. Lookups opened
' by buttons first set Variaveis.frm_Nome and then call Centra_Pesquisa. The Finalizar and
' CancelaNF buttons change CD_STATUS of the selected grid rows in TBL_CARGAS and then call
' Pesquisar to reload. Every handler routes exceptions to Trata_Erros with the method name
' attached.
Partial Public Class frm_Montagem_Cargas
    Inherits System.Windows.Forms.Form

    Private Sub txt_DtEmissao_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try
            ' A blank final date skips formatting and the range check and goes to the ElseIf
            ' branch below.
            If Trim(txt_DtEmissao_Final.Text) <> "" Then
                ' When Format_Data reports failure, e.Cancel keeps focus in the field and the
                ' range check is skipped.
                If Not Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' Only the initial date needs an IsDate guard, because the final text has just
                ' passed Format_Data. A final date earlier than the initial one shows the error
                ' but does not set e.Cancel, so focus may still leave the field.
                If IsDate(txt_DtEmissao_Inicial.Text) AndAlso CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    ' Both fields get an empty message because a range error may have been shown
                    ' on either of them earlier.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                End If

            ElseIf Not IsDate(txt_DtEmissao_Final.Text) Then
                txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
            End If

        Catch ex As Exception
            ' The same catch pattern appears in every handler: the exception message is joined
            ' with the running method's name and passed to Trata_Erros with the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Responsavel_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Responsavel.GotFocus
        ComFocus(Me, txt_Responsavel, "Código do Responsável.", 0)
    End Sub

    Private Sub txt_Responsavel_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Responsavel.LostFocus
        SemFocus(Me, txt_Responsavel, 1)
    End Sub

    Private Sub txt_Responsavel_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Responsavel.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key runs the same lookup as clicking the button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Responsavel_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Responsavel_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Responsavel.KeyPress
        ' The typed character is turned into its integer code, passed through Numeros, and the
        ' result is converted back into the character the TextBox receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Responsavel_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Responsavel.Validating
        Try
            ' When the text equals txt_DescCampo, the handler returns at once, leaving the label
            ' and error untouched.
            If txt_Responsavel.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Responsavel.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Responsável."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst_Rs As New ADODB.Recordset
                Dim Qry As String

                With Rst_Rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount, which the zero
                    ' test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is concatenated into the SQL text; the IsNumeric guard above is the
                    ' only check on it.
                    Qry = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Responsavel.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Rs, Qry)
                    Qry = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Responsavel, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown code cancels validation, so the user cannot leave the field
                        ' until the code is fixed or cleared.
                        e.Cancel = True
                    Else
                        lbl_Responsavel.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Responsavel, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst_Rs = Nothing
            Else
                ' Non-numeric text, including an empty field, clears the label and error without
                ' cancelling, so the field can be left blank.
                lbl_Responsavel.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Responsavel, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Responsavel_Click(sender As Object, e As System.EventArgs) Handles btn_Responsavel.Click
        Try
            ' The "_Responsavel" suffix on Variaveis.frm_Nome is set before Centra_Pesquisa; each
            ' lookup in this form uses its own suffix.
            Variaveis.frm_Nome = Me.Name & "_Responsavel"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Veiculo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Veiculo.GotFocus
        ComFocus(Me, txt_Veiculo, "Código do Veiculo.", 0)
    End Sub

    Private Sub txt_Veiculo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Veiculo.LostFocus
        SemFocus(Me, txt_Veiculo, 1)
    End Sub

    Private Sub txt_Veiculo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Veiculo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Veiculo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Veiculo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        ' Unlike the other code fields, this one filters keys through Letras with False, so
        ' non-numeric text can reach Validating and trigger the search branch.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Veiculo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Veiculo.Validating
        Try
            If txt_Veiculo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Veiculo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()

                Dim Rst_Rs As New ADODB.Recordset
                Dim Qry As String

                With Rst_Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Both the description and the gross weight are read, because the label can
                    ' show the weight after the name.
                    Qry = "SELECT DS_VEICULO, NR_PESO_BRUTO FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = " & txt_Veiculo.Text

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Rs, Qry)

                    Qry = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                        ' The weight is appended only when positive; for example DS_VEICULO
                        ' "Truck" with NR_PESO_BRUTO 15000 gives "Truck [ Peso Bruto - 15000 ]",
                        ' while 0 leaves just "Truck".
                        If CDbl(.Fields("NR_PESO_BRUTO").Value) > 0 Then lbl_Veiculo.Text = lbl_Veiculo.Text & " [ Peso Bruto - " & .Fields("NR_PESO_BRUTO").Value & " ]"
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst_Rs = Nothing
            ElseIf (txt_Veiculo.Text <> "") Then
                Variaveis.frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)

                ' This reads the text as it stands when Centra_Pesquisa returns; if it is still
                ' not a numeric code, field, label and error are all reset.
                If Not IsNumeric(txt_Veiculo.Text) Then
                    txt_Veiculo.Text = ""
                    lbl_Veiculo.Text = ""

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Veiculo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Veiculo_Click(sender As Object, e As System.EventArgs) Handles btn_Veiculo.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Finalizar_Click(sender As Object, e As System.EventArgs) Handles btn_Finalizar.Click
        Try
            ' With an empty grid nothing is updated and Pesquisar is not called.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim strCargasFaturada As New System.Text.StringBuilder

            ' Rows are visited by index and only selected ones are acted on; the rows are not
            ' reloaded until Pesquisar runs after the loop.
            For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                If dgv_Pesquisa.Rows(i).Selected Then

                    ' Rows already at status 2 are not updated again; their CD_CARGA values are
                    ' collected, comma-separated, for the warning. For example, selected cargas 10
                    ' (status 2), 11 (status 1) and 12 (status 2) update only 11 and report
                    ' "Carga(s) 10,12 já faturada".
                    If dgv_Pesquisa.Rows(i).Cells("CD_STATUS").Value = 2 Then
                        If strCargasFaturada.Length = 0 Then
                            strCargasFaturada.Append(dgv_Pesquisa.Rows(i).Cells("CD_CARGA").Value)
                        Else
                            strCargasFaturada.Append(String.Format(",{0}", dgv_Pesquisa.Rows(i).Cells("CD_CARGA").Value))
                        End If
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status."
                        Application.DoEvents()

                        ' Each row is updated by its own Execute call, so an exception partway
                        ' through leaves earlier rows already changed and skips both Pesquisar and
                        ' the warning.
                        CnBanco.Execute("UPDATE DBO.TBL_CARGAS SET CD_STATUS = 2 WHERE CD_CARGA = " & dgv_Pesquisa.Rows(i).Cells("CD_CARGA").Value)
                    End If
                End If
            Next

            ' Pesquisar runs once per click, after every selected row has been handled, even when
            ' nothing was updated.
            Pesquisar()

            If strCargasFaturada.Length <> 0 Then MsgBox(String.Format("Carga(s) {0} já faturada", strCargasFaturada.ToString), MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors btn_Finalizar_Click, but the target status is 4: rows already at 4 are listed in the
    ''' warning and every other selected row is set to 4.
    ''' </summary>
    Private Sub btn_CancelaNF_Click(sender As Object, e As System.EventArgs) Handles btn_CancelaNF.Click
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Dim strRomaneioCancelado As New System.Text.StringBuilder

            For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                If dgv_Pesquisa.Rows(i).Selected Then

                    ' Same collect-or-update split as in btn_Finalizar_Click, keyed on status 4
                    ' instead of 2.
                    If (dgv_Pesquisa.Rows(i).Cells("CD_STATUS").Value = 4) Then
                        If strRomaneioCancelado.Length = 0 Then
                            strRomaneioCancelado.Append(dgv_Pesquisa.Rows(i).Cells("CD_CARGA").Value)
                        Else
                            strRomaneioCancelado.Append(String.Format(",{0}", dgv_Pesquisa.Rows(i).Cells("CD_CARGA").Value))
                        End If
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status."
                        Application.DoEvents()

                        CnBanco.Execute("UPDATE DBO.TBL_CARGAS SET CD_STATUS = 4 WHERE CD_CARGA = " & dgv_Pesquisa.Rows(i).Cells("CD_CARGA").Value)
                    End If
                End If
            Next

            Pesquisar()

            ' The warning lists the cargas that were skipped because they were already at status
            ' 4, e.g. "Carga(s) 7,9 já cancelada".
            If strRomaneioCancelado.Length <> 0 Then MsgBox(String.Format("Carga(s) {0} já cancelada", strRomaneioCancelado.ToString), MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Status_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Status.GotFocus
        ' This field passes 1 as the last ComFocus argument, where the responsible and vehicle
        ' fields pass 0.
        ComFocus(Me, txt_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Status.LostFocus
        SemFocus(Me, txt_Status, 1)
    End Sub

    Private Sub txt_Status_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Status.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Status_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Status_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status.Validating
        Try
            ' There is no txt_DescCampo early exit here, unlike the responsible and vehicle
            ' fields.
            If IsNumeric(txt_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()

                Dim Rst_Rs As New ADODB.Recordset
                Dim Qry As String

                With Rst_Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The query only accepts codes 1, 2 and 4, the two written by the Finalizar
                    ' and CancelaNF buttons plus 1; typing 3 finds no row even if TBL_STATUS has
                    ' one.
                    Qry = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & txt_Status.Text & " AND (CD_STATUS = 1 OR CD_STATUS = 2 OR CD_STATUS = 4)"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Rs, Qry)
                    Qry = String.Empty
                    ' An unknown status clears the label and shows an error but does not set
                    ' e.Cancel, so focus can still leave the field.
                    If .RecordCount = 0 Then
                        lbl_Status.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst_Rs = Nothing
            Else
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Status_Click(sender As Object, e As System.EventArgs) Handles btn_Status.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Status"
            ' Opens the generic lookup form with an empty second argument, identified only by the
            ' "_Status" suffix on Variaveis.frm_Nome.
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Todas_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir_Todas.Click
        Try
            ' Instead of printing directly, this sends the key whose description
            ' Busca_Descricao_Tecla returns for Variaveis.Cd_Imprimir, wrapped in braces as
            ' SendKeys requires, so whatever handles that key does the work.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Rota_Selecionada_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir_Rota_Selecionada.Click
        ' Each print button passes its own code, 1 to 4, to Relatorio; this one passes 1.
        Relatorio(1)
    End Sub

    Private Sub btn_Imprimir_Selecionada_Somente_NF_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir_Selecionada_Somente_NF.Click
        Relatorio(2)
    End Sub

    Private Sub btn_Imprimir_Selecionada_Somente_Produtos_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir_Selecionada_Somente_Produtos.Click
        Relatorio(3)
    End Sub

    Private Sub btn_Imprimir_Selecionada_Somente_Produtos_Agrupado_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir_Selecionada_Somente_Produtos_Agrupado.Click
        Relatorio(4)
    End Sub

    Private Sub lkb_Rota_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Rota.LinkClicked
        ' These shared variables are set before opening frm_Rotas: frm_Nome gets a fixed marker
        ' and frm_Chamou records this form.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        ' Codigo_Pesquisado is assigned only for a numeric route code; otherwise it keeps whatever
        ' value it already had.
        If IsNumeric(txt_Rota.Text) Then Codigo_Pesquisado = CLng(txt_Rota.Text)
        ' frm_Rotas is opened as an MDI child of frm_Principal, with 1 as the last argument.
        CentraMDIFilho(frm_Principal, frm_Rotas, 1)
    End Sub

    Private Sub txtDtCarregamentoInicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDtCarregamentoInicio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDtCarregamentoFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDtCarregamentoFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Shared by both loading-date fields and returns True only when the given field is non-blank
    ''' and Format_Data accepts it. A blank field returns False without cancelling, so an empty date
    ''' is allowed.
    ''' </summary>
    Private Function ValidarDataCarregamento(ByVal txtInicial As TextBox, ByVal e As System.ComponentModel.CancelEventArgs) As Boolean
        If Trim(txtInicial.Text) = "" Then
            ValidarDataCarregamento = False
        ElseIf Not Format_Data(txtInicial, txtInicial.Text) Then
            ' A date that Format_Data rejects cancels validation and returns False, so the caller
            ' leaves the error markers as they are.
            e.Cancel = True
            ValidarDataCarregamento = False
        Else
            ' An empty final date is filled from the validated field; when the field being
            ' validated is the final one, it is already non-empty, so this assignment does
            ' nothing.
            If txtDtCarregamentoFinal.Text = "" Then txtDtCarregamentoFinal.Text = txtInicial.Text
            ValidarDataCarregamento = True
        End If
    End Function

    Private Sub txtDtCarregamentoInicio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDtCarregamentoInicio.Validating
        Try
            If ValidarDataCarregamento(txtDtCarregamentoInicio, e) Then
                ' Both loading-date errors are cleared here because a valid start date may also
                ' have filled the final field; unlike the emission dates, no order check between
                ' start and end is made.
                Provider_Erro(frm_Principal.ErrorProvider, txtDtCarregamentoInicio, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txtDtCarregamentoFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDtCarregamentoFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDtCarregamentoFinal.Validating
        Try
            If ValidarDataCarregamento(txtDtCarregamentoFinal, e) Then
                ' Only the final field's error is cleared, since validating it never changes the
                ' start field.
                Provider_Erro(frm_Principal.ErrorProvider, txtDtCarregamentoFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtSituacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtSituacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtSituacao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSituacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btnSituacao_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnSituacao_Click(sender As Object, e As System.EventArgs) Handles btnSituacao.Click
        Try
            ' This lookup sets the "_Status_Situacao_OS" suffix and names frm_Status_Ordem_Servico
            ' as the second Centra_Pesquisa argument.
            Variaveis.frm_Nome = Me.Name & "_Status_Situacao_OS"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Ordem_Servico", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtSituacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSituacao.Validating
        Try
            ' Non-numeric text puts the SQL literal NULL in the query, and CD_STATUS = NULL
            ' matches no row, so any non-numeric input yields an empty result. Only statuses
            ' flagged X_UTILIZA_MONTAGEM_CARGA = 1 can match.
            Dim strQuery As String = String.Format("SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {0} AND X_UTILIZA_MONTAGEM_CARGA = 1", If(IsNumeric(txtSituacao.Text), txtSituacao.Text, "NULL"))

            ' The lookup itself is left to ValidarCampoTextoPesquisa with the label and the
            ' DS_STATUS column; when it returns False, the label is emptied and the field gets an
            ' empty error message.
            If Not ValidarCampoTextoPesquisa(txtSituacao, lbl_Situacao, strQuery, {"DS_STATUS"}) Then
                lbl_Situacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
