' Event handlers for the form's date, management account and vehicle entry boxes and for the
' buttons that open search forms. The text boxes share one pattern: ComFocus and SemFocus on
' entering and leaving, KeyPress filtering through Numeros, and a Validating handler that sets or
' clears an icon on frm_Principal's ErrorProvider. The lookup buttons set frm_Nome to this form's
' name before calling Centra_Pesquisa, and the account lookup reads its choice back from the
' shared CodigoContaGerencial. Vehicle validation queries TBL_ENTIDADES_VEICULOS, copies the
' vehicle's default cost centre and account into their boxes, and runs those boxes' Validating
' handlers directly. Exceptions go to Trata_Erros together with the handler's name.
Imports ADODB
Imports System.Reflection
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine.ReportDocument
Imports Microsoft
Imports System.ComponentModel
Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The prompt text goes to ComFocus with a trailing flag: 0 for the three date boxes here and 1
    ''' for the code boxes.
    ''' </summary>
    Private Sub txt_DtLancamento_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtLancamento.GotFocus
        Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' The typed character code is passed through Numeros and replaced by the code it returns,
        ' so Numeros decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLancamento_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            ' An empty box is accepted without any check, and an error icon left from an earlier
            ' attempt is not cleared on this path.
            If Trim(txt_DtLancamento.Text) <> "" Then
                ' Format_Data receives the control as well as its text; a False result cancels
                ' validation, which keeps focus here until the date is accepted.
                If Format_Data(txt_DtLancamento, txt_DtLancamento.Text) = False Then
                    e.Cancel = True
                Else
                    ' Competence is always overwritten with the launch date's month and year. A
                    ' date in month 3 gives "03/" followed by the four-digit year, whatever was
                    ' typed before.
                    txt_DtCompetencia.Text = Format(CDate(txt_DtLancamento.Text), "MM/yyyy")
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' The reflected method name tells Trata_Erros which handler failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtCompetencia_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtCompetencia.GotFocus
        Call ComFocus(Me, txt_DtCompetencia, "Mês/Ano de Competência.", 0)
    End Sub

    Private Sub txt_DtCompetencia_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtCompetencia.LostFocus
        Call SemFocus(Me, txt_DtCompetencia, 1)
    End Sub

    Private Sub txt_DtCompetencia_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtCompetencia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtCompetencia_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtCompetencia.Validating
        Try
            If Trim(txt_DtCompetencia.Text) <> "" Then
                ' This uses the same Format_Data check as the launch date. The accepted text is
                ' then parsed with CDate and cut back to month/year, so any day part is dropped.
                If Format_Data(txt_DtCompetencia, txt_DtCompetencia.Text) = False Then
                    e.Cancel = True
                Else
                    txt_DtCompetencia.Text = Format(CDate(txt_DtCompetencia.Text), "MM/yyyy")
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtPagamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento.GotFocus
        Call ComFocus(Me, txt_DtPagamento, "Data de Pagamento.", 0)
    End Sub

    Private Sub txt_DtPagamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtPagamento.LostFocus
        Call SemFocus(Me, txt_DtPagamento, 1)
    End Sub

    Private Sub txt_DtPagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtPagamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtPagamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtPagamento.Validating
        Try
            If Trim(txt_DtPagamento.Text) <> "" Then
                ' The payment date is only checked. No other field is derived from it.
                If Format_Data(txt_DtPagamento, txt_DtPagamento.Text) = False Then
                    e.Cancel = True
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtPagamento, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            ' The search key held in Cd_Campo_Pesq opens the same lookup as the button beside the
            ' box.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Gerencial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to the management account box's KeyPress event.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Gerencial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            ' When the box text equals txt_DescCampo, validation is skipped entirely.
            If txt_Conta_Gerencial.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' ValidarContaGerencial always runs first, because of AndAlso ordering. The
            ' required-field message appears only when it returns False and the box is empty.
            ' Cancel is never set here, so focus can still leave the box.
            If Not ValidarContaGerencial() AndAlso String.IsNullOrEmpty(txt_Conta_Gerencial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Código da Conta Gerencial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Conta_Gerencial.Text = ""
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            ' The shared result is cleared first, so an empty value after the search means nothing
            ' was picked.
            CodigoContaGerencial = ""

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "frm_Plano_Contas_Gerencial", False, False)

            ' When nothing was chosen, the box and focus stay as they were.
            If Not CodigoContaGerencial.Equals("") Then
                txt_Conta_Gerencial.Text = CodigoContaGerencial

                If ValidarContaGerencial() Then
                    ' A valid code moves focus on with a simulated TAB. An invalid one returns
                    ' focus to the box.
                    SendKeys.Send("{TAB}")
                Else
                    txt_Conta_Gerencial.Select()
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when lbl_ID holds a number, meaning a record is loaded.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Pesq_OrdemDeServico_Click(sender As Object, e As EventArgs) Handles btn_Pesq_OrdemDeServico.Click
        frm_Nome = Me.Name

        Call Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)

        ' Tag is set to "8" just before Pesquisa, which runs after the order search closes whether
        ' or not anything was picked.
        Me.Tag = "8"
        Call Pesquisa()
    End Sub

    Private Sub txt_Veiculo_GotFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.GotFocus
        Call ComFocus(Me, txt_Veiculo, "Código do Veículo.", 1)
    End Sub

    Private Sub txt_Veiculo_LostFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.LostFocus
        Call SemFocus(Me, txt_Veiculo, 1)
    End Sub

    Private Sub txt_Veiculo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Veiculo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Veiculo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Veiculo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Veiculo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Veiculo.Validating
        Dim Registro As ADODB.Recordset = Nothing
        Try
            If txt_Veiculo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric text, including an empty box, clears the description and the error icon
            ' without cancelling.
            If IsNumeric(txt_Veiculo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Call Application.DoEvents()

                Registro = New ADODB.Recordset
                Dim SQL As String

                With Registro
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so that RecordCount returns the real row count
                    ' rather than -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only active vehicles (X_ATIVO = 1) match. The three columns feed the
                    ' description label and the default cost centre and account.
                    SQL = "SELECT DS_VEICULO, CD_CENTRO_CUSTO_SAIDA, CD_CONTA_GERENCIAL_SAIDA FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = " & txt_Veiculo.Text & " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Registro, SQL)

                    SQL = String.Empty

                    ' No match cancels validation and keeps focus in the vehicle box with the
                    ' message shown.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)

                        ' A null default leaves the current cost centre untouched. Otherwise the
                        ' value replaces it and is validated at once.
                        If Not IsDBNull(.Fields("CD_CENTRO_CUSTO_SAIDA").Value) Then
                            txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO_SAIDA").Value

                            ' A fresh CancelEventArgs is passed, and its Cancel value is not read
                            ' afterwards. A rejected cost centre does not stop the vehicle from
                            ' being accepted.
                            Dim ee As New System.ComponentModel.CancelEventArgs
                            txt_Centro_Custo_Validating(Me, ee)
                        End If

                        If Not IsDBNull(.Fields("CD_CONTA_GERENCIAL_SAIDA").Value) Then
                            txt_Conta_Gerencial.Text = .Fields("CD_CONTA_GERENCIAL_SAIDA").Value

                            Dim ff As New System.ComponentModel.CancelEventArgs
                            ' The account is validated the same way, so its description label
                            ' follows the vehicle's default.
                            txt_Conta_Gerencial_Validating(Me, ff)
                        End If
                    End If

                    ' On the normal path the recordset is closed here. On an exception,
                    ' Fechar_Recordset in the Catch releases it instead.
                    .Close()

                    Registro = Nothing
                End With
            Else
                lbl_Veiculo.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(Registro)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Veiculo_Click(sender As Object, e As EventArgs) Handles btn_Veiculo.Click
        Try
            frm_Nome = Me.Name

            ' This button only opens the vehicle search. Unlike the account button, it reads no
            ' result back here.
            Call Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
