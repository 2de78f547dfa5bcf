' Backs the invoice button and four lookup fields of the contracts form (carteira, forma de
' pagamento, equipamento), plus two free-text boxes. Each code field follows the same cycle:
' ComFocus and SemFocus run on focus changes, KeyPress sends every key through Numeros, and the
' Cd_Campo_Pesq key opens the same search as the field's button. Validating looks the code up over
' CnBanco with an ADODB recordset and either shows the description in the matching label or flags
' the box through frm_Principal.ErrorProvider and cancels. The invoice button makes sure the
' record exists, or offers to save it, before opening the invoice child form.
Imports ADODB
Imports System.ComponentModel
Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A non-numeric lbl_Cod means the contract has no code yet, so Gravar(0) runs without asking.
    ''' Otherwise a save is offered only when the permission row allows changes and btn_Editar is
    ''' disabled. Answering No still opens the invoice form.
    ''' </summary>
    Private Sub btn_Detalhamento_Gerar_NF_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Gerar_NF.Click
        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                ' lbl_Cod is checked again because Gravar can leave it without a numeric code; in
                ' that case the invoice form is not opened.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' This line is reached on every path that did not exit above, including when the user
            ' declined to save.
            Call CentraMDIFilho(frm_Principal, frm_Contratos_Gestao_Gerar_Nota_Fiscal, 1)

        Catch ex As Exception
            ' Every handler here sends exceptions to Trata_Erros with the current method name
            ' appended, so a failure shows up as a message instead of escaping the event.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    ''' <summary>
    ''' The key configured in Cd_Campo_Pesq gives keyboard access to the same search the button
    ''' opens.
    ''' </summary>
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The typed character goes to Numeros as its integer code and is replaced by the code it
        ' returns, so Numeros decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' When the text equals txt_DescCampo, the lookup is skipped and the label and error
            ' icon are left unchanged.
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric text, including an empty box, does not cancel validation; it only clears
            ' the description and any error, so the field can be left blank.
            If IsNumeric(txt_Carteira.Text) Then
                'conecta com o banco de dados
                Dim Tb1 As New Recordset
                Dim SQL As String = ""

                Tb1.ActiveConnection = CnBanco
                ' A client-side cursor makes ADO fetch the result, so RecordCount below holds the
                ' real row count that the zero-row test relies on.
                Tb1.CursorLocation = CursorLocationEnum.adUseClient

                If validarFiliaisCarteiraPagamento Then
                    SQL = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA " & _
                      "WHERE CD_CARTEIRA = " & CLng(txt_Carteira.Text) & _
                      " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, SQL)

                SQL = String.Empty

                ' No match leaves the error icon on the box, and e.Cancel keeps focus there until
                ' a valid code or non-numeric text is entered.
                If Tb1.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only the first returned row is read; any further rows are ignored.
                    lbl_Carteira.Text = Tb1.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                Tb1.Close()
                Tb1 = Nothing
            Else
                ' The label is cleared here so a description from an earlier valid code does not
                ' stay beside a blank or non-numeric entry.
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' frm_Nome is set just before the search opens. Here it gets the form name plus
            ' "_Carteira", btn_FrPagto uses "_FrPagto" and btn_Equipamento the bare name, so each
            ' lookup sets a distinct value.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The FrPagto handlers mirror the Carteira ones field for field.
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then
                'conecta com o banco de dados
                Dim Tb1 As New Recordset
                Dim SQL As String = ""

                Tb1.ActiveConnection = CnBanco
                Tb1.CursorLocation = CursorLocationEnum.adUseClient

                ' The same flag that governs the carteira lookup also decides here between
                ' ValidarFiliaisFormaPagamento and the fixed query on active payment forms. Either
                ' query must return DS_FORMA_PAGAMENTO.
                If validarFiliaisCarteiraPagamento Then
                    SQL = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    SQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                        "WHERE CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text) & _
                        " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, SQL)

                SQL = String.Empty

                ' A zero count cancels validation and keeps focus on txt_FrPagto. Otherwise the
                ' description is shown and the icon cleared.
                If Tb1.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = Tb1.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                Tb1.Close()
                Tb1 = Nothing
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Equipamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.GotFocus
        Call ComFocus(Me, txt_Equipamento, "Código do Equipamento.", 0)
    End Sub

    Private Sub txt_Equipamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.LostFocus
        Call SemFocus(Me, txt_Equipamento, 1)
    End Sub

    Private Sub txt_Equipamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Equipamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Equipamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Equipamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Equipamento_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Equipamento_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Equipamento.Validating
        Try
            If txt_Equipamento.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Equipamento.Text) Then
                ' Setting the status text and then calling Application.DoEvents lets the message
                ' paint before the query runs, since the UI thread is blocked until the lookup
                ' returns.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Equipamento."
                Application.DoEvents()

                'conecta com o banco de dados
                Dim Tb1 As New Recordset
                Dim SQL As String

                With Tb1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike the other two lookups, this query has no X_ATIVO condition and does
                    ' not consult validarFiliaisCarteiraPagamento, so any CD_MATERIAL in
                    ' TBL_MATERIAIS is accepted.
                    SQL = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS " & _
                          "WHERE CD_MATERIAL = " & CLng(txt_Equipamento.Text)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, SQL)

                    SQL = String.Empty

                    ' Same rule as the other fields: no row cancels validation and shows "Nenhum
                    ' Registro com este Código.", while a row fills lbl_Equipamento and clears the
                    ' icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Equipamento.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed inside the With block, before the reference is
                    ' released on the line after End With.
                    .Close()
                End With

                Tb1 = Nothing

            Else
                lbl_Equipamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Equipamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Equipamento_Click(sender As Object, e As EventArgs) Handles btn_Equipamento.Click
        Try
            frm_Nome = Me.Name
            ' The materials search uses frm_PesqMateriais rather than the shared frm_PesqPadrao
            ' used by the carteira and payment buttons.
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_Interna_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS_Interna.GotFocus
        Call ComFocus(Me, txt_OBS_Interna, "Observações Interna.", 0)
    End Sub

    Private Sub txt_OBS_Interna_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS_Interna.LostFocus
        Call SemFocus(Me, txt_OBS_Interna, 1)
    End Sub

    Private Sub txt_OBS_Interna_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBS_Interna.KeyPress
        ' Each key is passed to Letras with False and replaced by its result. The local-of-service
        ' box below uses the same call.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Local_Prestacao_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Local_Prestacao_Servico.GotFocus
        Call ComFocus(Me, txt_Local_Prestacao_Servico, "Local da Prestação.", 0)
    End Sub

    Private Sub txt_Local_Prestacao_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Local_Prestacao_Servico.LostFocus
        Call SemFocus(Me, txt_Local_Prestacao_Servico, 1)
    End Sub

    Private Sub txt_Local_Prestacao_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Local_Prestacao_Servico.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

End Class
