' Manages the installments of one invoice: it renumbers the installment rows in
' Nota_Fiscal_Parcela, formats the value fields as currency, and controls how the screen opens and
' closes. Every toolbar button sends a keystroke, so buttons and keyboard shortcuts both go
' through the KeyDown handler. The recordsets TbNotaFaturamentoParcelas, TbNotaFaturamento_Total
' and TbPermissoes are shared across the form. Shown binds them to CnBanco and loads permissions
' before any lookup, FormClosing reads TbPermissoes, and FormClosed closes all three. Closing is
' blocked when the installments do not add up to the invoice total.
Imports ADODB

Partial Public Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    ''' <summary>
    ''' Numbers the installments of the current invoice in Cd_Parcela order and writes 1..n into
    ''' Mn_Nota_Fiscal_Parcela. For example, rows with Cd_Parcela 4, 7 and 9 get 1, 2 and 3, so gaps
    ''' left by deleted installments close up.
    ''' </summary>
    Private Sub Atualiza_Numero_Parcelas()
        Try
            Dim Tb_Parcelas As Recordset

            Dim Select_Parcelas As String
            Dim Contador As Integer
            Dim Cd_Nota_Fiscal As Long

            Tb_Parcelas = New Recordset

            With Tb_Parcelas
                .ActiveConnection = CnBanco
                ' A client-side cursor gives RecordCount a real row count, which the check below
                ' depends on.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Val reads only the leading number, so "12a" becomes 12 and an empty field
                ' becomes 0.
                Cd_Nota_Fiscal = CLng(Val(ed_Lancamento.Text))

                Select_Parcelas = "Select Cd_Parcela From Nota_Fiscal_Parcela " & _
                                  "Where (Cd_Nota_Fiscal = " & Cd_Nota_Fiscal & ") " & _
                                  "Order By Cd_Parcela"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Parcelas, Select_Parcelas)

                Select_Parcelas = ""

                ' With no installment rows the loop is skipped and nothing is updated.
                If .RecordCount > 0 Then
                    Contador = 1

                    .MoveFirst()

                    Do While .EOF = False
                        ' Each row gets its own UPDATE on CnBanco, keyed by invoice and
                        ' installment code. The values come from the open recordset, not from the
                        ' grid.
                        CnBanco.Execute("Update " & _
                                         "    Nota_Fiscal_Parcela " & _
                                         "Set " & _
                                         "    Mn_Nota_Fiscal_Parcela = " & Contador & " " & _
                                         "Where " & _
                                         "    Cd_Nota_Fiscal = " & Cd_Nota_Fiscal & " " & _
                                         "    And Cd_Parcela = " & .Fields("Cd_Parcela").Value & " ")

                        ' Starts at 1 and goes up by one for each row read, so the numbers follow
                        ' the ORDER BY of the query.
                        Contador = Contador + 1

                        .MoveNext()
                    Loop

                End If

                ' Closed inside the With so the client cursor is released before the reference is
                ' cleared.
                .Close()
                Tb_Parcelas = Nothing
            End With
        Catch ex As Exception
            ' The message and the routine name go to Trata_Erros, and the exception does not reach
            ' the caller.
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Any non-numeric text in either value field becomes 0 before formatting, so both fields
    ''' always end up holding a currency string. For example, "abc" becomes 0 and is then shown as
    ''' zero in currency form.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            ' The status text is set and DoEvents is called so the label repaints before the work
            ' starts. The text is cleared again at the end.
            st_Status.Text = "Formatando valores"
            Application.DoEvents()

            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = 0
            End If

            If Not IsNumeric(txt_VlParcela.Text) Then
                txt_VlParcela.Text = 0
            End If

            ' The value is already formatted as currency when it comes back here, so running the
            ' routine again re-formats the same amount.
            txt_VlParcela.Text = Format(txt_VlParcela.Text, "Currency")
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Currency")

            st_Status.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Column headers are set by position, so the first three columns must stay in this order. The
    ''' third column holds amounts and is right-aligned.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, binding data to the grid shows only the designed
            ' columns.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Formulário"

    ''' <summary>
    ''' A State of 1 means the recordset is open. Each one is closed only in that case, because ADO
    ''' raises an error when Close is called on a closed recordset.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Parcelas_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbNotaFaturamentoParcelas.State = 1 Then TbNotaFaturamentoParcelas.Close()
            TbNotaFaturamentoParcelas = Nothing

            If TbNotaFaturamento_Total.State = 1 Then
                TbNotaFaturamento_Total.Close()
            End If
            TbNotaFaturamento_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me) 'Libera a memória
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for all the form's actions, reached both from shortcut keys and from the
    ''' toolbar buttons through SendKeys. Each branch runs only when Shift is not held.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Parcelas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' After Novo(0) the cursor goes to the installment value, but only if that field
                ' is enabled.
                Call Novo(0)

                If txt_VlParcela.Enabled Then
                    Call txt_VlParcela.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus moves to the value field before Cancelar runs, while the field is still
                ' enabled.
                If txt_VlParcela.Enabled Then
                    Call txt_VlParcela.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes two table names for the information display.
                Call Informacao_Tabelas(Me, "Contas_Receber_Parcelas", "Nota_Fiscal_Parcela")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Parcelas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every keypress that reaches the form goes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Startup order matters here. Permissions are loaded before anything else because FormClosing
    ''' later reads TbPermissoes. The two recordsets get their connection and client cursor here,
    ''' before any routine that loads data.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Parcelas_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Nav_Bar) 'Carrega as descrições dos botões
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me) 'Carrega as configurações predefinidas do formulário
            Call Cria_TxtFoco(Me)

            With TbNotaFaturamentoParcelas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbNotaFaturamento_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Ds_Preferencias As New DataSet

            Ds_Preferencias = Get_Configuracoes_Faturamento()

            ' Only the first row of the first table is read. If the dataset is empty,
            ' X_Validar_Melhor_Forma_Pagamento keeps whatever value it already had.
            If Ds_Preferencias.Tables.Count > 0 Then
                If Ds_Preferencias.Tables(0).Rows.Count > 0 Then
                    X_Validar_Melhor_Forma_Pagamento = Ds_Preferencias.Tables(0).Rows(0).Item("Bo_Validar_Melhor_Forma_Pagamento").ToString
                End If
            End If

            ' The header is loaded before Novo(0). It is loaded again below when the form is not
            ' opened for a specific search.
            Call Carrega_Dados_Cabecalho()

            Call Novo(0)
            Call Alinha_Header()

            ' When the form is opened from frm_Notas_Faturamento with a searched code, Localizar
            ' runs and the Exit Sub skips loading totals, the status check and maximizing the
            ' window.
            Select Case Frm_Nome
                Case "frm_Notas_Faturamento"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()

                        Exit Sub
                    End If
            End Select

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Parcelas()

            ' An invoice still in EmAberto or Pendente status is searched at once by setting
            ' Codigo_Pesquisado to 1 and calling Localizar.
            If (Me.Dados_Cabecalho.Cod_Status = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.EmAberto) Or (Me.Dados_Cabecalho.Cod_Status = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Pendente) Then
                Codigo_Pesquisado = 1
                Call Localizar()
            End If

            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Parcelas_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Load runs before Shown, so frm_Detalhamento already holds the caller's name when the
            ' rest of startup runs.
            frm_Detalhamento = Frm_Nome
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Parcelas_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' With an empty grid the form closes with no checks at all.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The sum check only applies when the invoice status is neither EmAberto nor
            ' Pendente, and only when Verifica_Parcelas accepts the payment form.
            If (Me.Dados_Cabecalho.Cod_Status <> Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.EmAberto) And (Me.Dados_Cabecalho.Cod_Status <> Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Pendente) Then
                If Verifica_Parcelas(ed_FrPagto.Text) Then
                    ' Both texts are converted with CDbl and compared exactly. For example,
                    ' installments adding up to 99,99 against a total of 100,00 show the message
                    ' and keep the form open.
                    If CDbl(ed_VlTotal.Text) <> CDbl(Me.Dados_Cabecalho.Vl_Total.Text) Then
                        MsgBox("O Valor da Soma das Parcelas não está de acordo com o Valor Total da Nota!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        st_Status.Text = ""
                        Application.DoEvents()

                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

            ' The save prompt and the error-provider check run only for users whose permissions
            ' allow editing. The prompt appears only while btn_Editar is disabled.
            If TbPermissoes.Fields("Bo_Editar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & ", deseja gravar suas alterações?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes 'Sim
                            ' After saving, execution goes on to the error-provider check below,
                            ' which can still cancel the close.
                            Call Gravar(0)
                        Case MsgBoxResult.No 'Não
                            'Nğo foi possível identificar a origem destas linhas, nem o porque do seu desenvolvimento, são necessárias para a funcionalidade do sistema.
                            frm_Principal.ErrorProvider.Clear()
                            ' Dispose is called only when the close comes from the MDI parent
                            ' closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' Overwrites e.Cancel, so the close is cancelled whenever Verifica_ErrorProvider
                ' returns True, even after Yes or No.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Botões"

    ''' <summary>
    ''' Each button sends the key text built from Busca_Descricao_Tecla for its action code. The
    ''' KeyDown handler picks it up, so a button and its shortcut run the same code.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("^" & Busca_Descricao_Tecla(Cd_Novo) & "^")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("^" & Busca_Descricao_Tecla(Cd_Editar) & "^")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("^" & Busca_Descricao_Tecla(Cd_Excluir) & "^")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("^" & Busca_Descricao_Tecla(Cd_Imprimir) & "^")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("^" & Busca_Descricao_Tecla(Cd_Salvar) & "^")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("^" & Busca_Descricao_Tecla(Cd_Cancelar) & "^")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Sends the help key code the same way as the other buttons.
            SendKeys.Send("^" & Busca_Descricao_Tecla(Cd_Ajuda) & "^")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("^" & Busca_Descricao_Tecla(Cd_InfoTab) & "^")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("^" & Busca_Descricao_Tecla(Cd_Sair) & "^")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Parcelas"

    Private Sub txt_VlParcela_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlParcela.GotFocus
        ' Calls ComFocus with the "Currency" format when the value field gets focus. SemFocus is
        ' called when it loses focus.
        Call ComFocus(Me, txt_VlParcela, "Currency", 0)
    End Sub
    Private Sub txt_VlParcela_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlParcela.KeyPress
        ' The typed character is replaced by the code NumerosD returns, based on the key and the
        ' active control's current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlParcela_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlParcela.LostFocus
        Call SemFocus(Me, txt_VlParcela, 1)
    End Sub

    Private Sub txt_VlParcela_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlParcela.Validating
        Try
            ' When the field holds txt_DescCampo, formatting and validation are skipped.
            If txt_VlParcela.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            ' A positive amount clears the error on the field by passing an empty message. A zero
            ' amount leaves any existing error in place.
            If CDbl(txt_VlParcela.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela, "") 'Provider de Erro no Controle
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtVencimento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtVencimento.GotFocus
        ' Same focus handling as the value field, but with the "Date" format.
        Call ComFocus(Me, txt_DtVencimento, "Date", 0)
    End Sub
#End Region


End Class
