' Form code behind the order installment screen. When the form is first shown, it binds two ADO
' recordsets to the shared connection, records which order form opened it, resets the screen, and
' loads the header and installment totals. It then looks up the finalization flag, the minimum
' installment value and the delivery-date setting. When the form closes, it checks the installment
' total against the calling order's total and cancels the close if they differ. Toolbar buttons
' only send shortcut keys. The value and due-date fields format and check their input, and
' pressing Enter on the date offers to save.
Partial Public Class frm_Pedidos_Parcelas
    Inherits System.Windows.Forms.Form

#Region "Variaveis e Funcoes"

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a single-quoted SQL literal, for
    ''' example D'Ávila becomes D''Ávila; Nothing comes back as an empty string, so callers never
    ''' concatenate a null.
    ''' </summary>
    Private Function Texto_Sql(ByVal Valor As String) As String
        If Valor Is Nothing Then
            Return String.Empty
        End If
        Return Valor.Replace("'", "''")
    End Function

#End Region

    Private Sub frm_Pedidos_Parcelas_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            ' Permissions are loaded into TbPermissoes first, because FormClosing later reads its
            ' Ver_Passagem_Estoque field.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, Nav_Bar)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Both recordsets get the shared connection and a client-side cursor here, before Novo
            ' and the loads below run.
            With TbPedidosParcelas

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            With TbPedidos_Total

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            ' The global caller name is copied into this form's own field and then cleared, so a
            ' form opened later does not inherit it; this copy drives the Select Case below and
            ' the total check in FormClosing.
            Me.frm_Chamou_Parcelas = frm_Chamou
            frm_Chamou = String.Empty

            Call Novo(0)

            Call Alinha_Header()

            ' When this form itself was the search target and a code was found, Localizar runs and
            ' the method returns early, so the header, totals, minimum value and configuration
            ' flags are not loaded on that path.
            Select Case frm_Nome
                Case Me.Name
                    If Codigo_Pesquisado > 0 Then

                        Call Localizar()

                        Exit Sub

                    End If
            End Select

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Parcelas()

            ' This is the fallback payment-form description, kept when the caller is none of the
            ' three order forms; it is the key for the Vl_Minimo_Parcela lookup below.
            Dim FrPgto As String = "À Vista"

            frm_Principal.st_Status.Text = "Acessando Banco de Dados..."
            Application.DoEvents()

            Select Case Me.frm_Chamou_Parcelas
                Case frm_Pedidos.Name
                    ' All three branches look up X_Finalizacao in the frm_Pedidos table for the
                    ' caller's current status text and convert it to Boolean; they differ only in
                    ' which caller's status and payment-form controls are read.
                    X_Finalizacao = CType(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_Finalizacao", "frm_Pedidos", "Status = '" & Texto_Sql(frm_Pedidos.txt_Status.Text)), Boolean)
                    FrPgto = frm_Pedidos.txt_FrPagto.Text
                Case frm_Pedidos_Rapido.Name
                    X_Finalizacao = CType(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_Finalizacao", "frm_Pedidos", "Status = '" & Texto_Sql(frm_Pedidos_Rapido.ed_Status.Text)), Boolean)
                    FrPgto = frm_Pedidos_Rapido.txt_FrPagto.Text
                Case frm_Pedidos_Balcao.Name
                    X_Finalizacao = CType(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_Finalizacao", "frm_Pedidos", "Status = '" & Texto_Sql(frm_Pedidos_Balcao.txt_Status.Text)), Boolean)
                    FrPgto = frm_Pedidos_Balcao.txt_FrPagto.Text
            End Select

            frm_Principal.st_Status.Text = "Pronto..."
            Application.DoEvents()

            ' The minimum installment value is read from regime_tributario, matching the row by
            ' the payment-form description chosen above.
            Vl_Minimo_Parcela = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "Vl_Minimo_Parcela", "regime_tributario", "Descricao = '" & Texto_Sql(FrPgto))

            ' Only the first row of the first table is read; if there are no tables or no rows,
            ' X_Parcelas_DtEntrega keeps whatever value it already had. The value is converted to
            ' Boolean through its text.
            Dim DsConfiguracao As New DataSet

            DsConfiguracao = Get_Configuracoes_Pedidos()

            If DsConfiguracao.Tables.Count > 0 Then
                If DsConfiguracao.Tables(0).Rows.Count > 0 Then
                    X_Parcelas_DtEntrega = CType(DsConfiguracao.Tables(0).Rows(0)("X_Parcelas_DtEntrega").ToString, Boolean)
                End If
            End If

            ' For a finalized status, Codigo_Pesquisado is forced to 1 and Localizar runs before
            ' the window is maximized.
            If X_Finalizacao Then

                Codigo_Pesquisado = 1
                Call Localizar()

            End If

            ' This line runs only if nothing above threw, because any exception jumps straight to
            ' Trata_Erros.
            Me.WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Pedidos_Parcelas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This handler does nothing; all setup happens in Shown instead.
        Try

        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Pedidos_Parcelas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' With an empty grid the close goes ahead with no total check, no save prompt and no
            ' ErrorProvider check.
            If Me.dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The total check runs only when the status is not finalized and Verifica_Parcelas
            ' accepts the payment form. Totals are compared as exact Doubles, so 100.00 against
            ' 100.00 closes, while 99.99 against 100.00 shows the message and cancels. Non-numeric
            ' text makes CDbl throw, and the Catch reports the error without cancelling the close.
            If X_Finalizacao = False Then

                Dim ResultadoParcelas As Boolean = Verifica_Parcelas(Me.ed_FrPagto.Text)

                If ResultadoParcelas Then

                    If Me.frm_Chamou_Parcelas = frm_Pedidos.Name Then
                        If CDbl(Me.ed_VlTotal.Text) <> CDbl(frm_Pedidos.ed_VlTotalNF.Text) Then
                            MsgBox("Valor das parcelas não confere com o Valor Total do Pedido!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            st_Status.Text = Nothing
                            Application.DoEvents()
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    If Me.frm_Chamou_Parcelas = frm_Pedidos_Rapido.Name Then
                        If CDbl(Me.ed_VlTotal.Text) <> CDbl(frm_Pedidos_Rapido.ed_VlTotalNF.Text) Then
                            MsgBox("Valor das parcelas não confere com o Valor Total do Pedido!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            st_Status.Text = Nothing
                            Application.DoEvents()
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    If Me.frm_Chamou_Parcelas = frm_Pedidos_Balcao.Name Then
                        If CDbl(Me.ed_VlTotal.Text) <> CDbl(frm_Pedidos_Balcao.ed_VlTotalNF.Text) Then
                            MsgBox("Valor das parcelas não confere com o Valor Total do Pedido!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            st_Status.Text = Nothing
                            Application.DoEvents()
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                End If

            End If

            ' The save prompt and the ErrorProvider check apply only to users whose permission
            ' record has Ver_Passagem_Estoque set.
            If TbPermissoes("Ver_Passagem_Estoque").Value = True Then

                ' A disabled Edit button is treated as a record being open. In the prompt, Cancel
                ' keeps the form open, Yes saves through Gravar(0), and No clears the error marks
                ' and disposes the form only when the MDI parent is closing.
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " está aberto, deseja salvar ?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Call Dispose()
                            End If
                        Case MsgBoxResult.Ok
                        Case MsgBoxResult.Retry
                        Case MsgBoxResult.Abort
                        Case MsgBoxResult.Ignore
                    End Select

                End If

                ' The final decision depends on whether Verifica_ErrorProvider still finds error
                ' marks on this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#Region "Botões da Barra de Ferramentas"

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            ' Each toolbar button only sends its shortcut keys wrapped in braces. The action
            ' runs wherever those keys are handled, so changing a shortcut changes the button too.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            ' Closing through this button goes through the same shortcut-key path, so whatever
            ' handles the Sair key decides how the close starts.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub


#End Region

#Region "Cabecalho"

    Private Sub txt_VlParcela_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlParcela.GotFocus

        ' ComFocus is given the field caption shown while the box has focus; SemFocus undoes that
        ' when focus leaves.
        ComFocus(Me, txt_VlParcela, "Valor da Parcela", 0)

    End Sub

    Private Sub txt_VlParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlParcela.KeyPress

        ' Each typed character goes through NumerosD together with the text already in the box,
        ' and the returned code replaces the key. ActiveControl is this box while it has focus.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub

    Private Sub txt_VlParcela_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlParcela.LostFocus

        SemFocus(Me, txt_VlParcela, 1)

    End Sub

    Private Sub txt_VlParcela_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlParcela.Validating

        Try

            ' When the box holds the same text as txt_DescCampo, both formatting and the error
            ' clearing are skipped.
            If Me.txt_VlParcela.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            ' A positive value clears the error mark on this field; a zero or negative value
            ' leaves any existing mark in place.
            If CDbl(Me.txt_VlParcela.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela, "")
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_DtVencimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.GotFocus

        ComFocus(Me, txt_DtVencimento, "Data de Vencimento", 0)

    End Sub

    Private Sub txt_DtVencimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.LostFocus

        SemFocus(Me, txt_DtVencimento, 1)

    End Sub

    Private Sub txt_DtVencimento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_DtVencimento.KeyDown

        ' Pressing Enter checks a non-empty date with Format_Data and stops if it fails. An empty
        ' date still reaches the save prompt, whose default button is No.
        If e.KeyCode = Keys.Enter Then
            If Trim(txt_DtVencimento.Text) <> "" Then
                If Format_Data(txt_DtVencimento, txt_DtVencimento.Text) = False Then
                    Exit Sub
                End If
            End If
            If MsgBox("Essa Opção realiza a Gravação da Parcela. Deseja Salvar ?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then
                Gravar(0)
            End If
        End If

    End Sub

    Private Sub txt_DtVencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtVencimento.KeyPress

        ' Unlike the value field, the date filter gets only the key code, not the current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtVencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating

        Try
            ' An empty date only sets an error mark and does not cancel, so focus may still leave
            ' the box; the mark is what Verifica_ErrorProvider finds when the form closes.
            If txt_DtVencimento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "Data de Vencimento obrigatória!")
                Exit Sub
            End If
            If Trim(txt_DtVencimento.Text) <> "" Then
                ' A date that Format_Data rejects cancels validation, which keeps focus in the
                ' box.
                If Format_Data(txt_DtVencimento, txt_DtVencimento.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' The date picker is synced to the typed date only after it passes the format check.
            dtp_Vencimento.Value = CDate(Me.txt_DtVencimento.Text)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub


#End Region

End Class
