' Runs the event handlers of the tax-rate form. On closing, it offers to save unsaved work, but
' only when the permission record allows changes. It also checks the shared ErrorProvider and can
' block the close based on that result. The company code box accepts only keystrokes allowed by
' Numeros and can open a company search. On leaving the box, the code is looked up in TBL_EMPRESAS
' through an ADODB recordset, and the result sets either the description label or an error icon.
' Every rate box follows the same four steps: GotFocus passes a hint to ComFocus, KeyPress filters
' the key through NumerosD, LostFocus calls SemFocus, and Validating calls Formata_Campos unless
' the text equals txt_DescCampo. All of these share state on frm_Principal and the module-level
' frm_Nome.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.FormBase
Partial Public Class frm_Impostos
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Decides whether the form may close, based on the user's answer and then on
    ''' Verify_ErrorProvider. e.Cancel is written on every path inside the Try, so the last value
    ''' written is the one the framework acts on.
    ''' </summary>
    Private Sub frm_Impostos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The prompt and the ErrorProvider check only run when the permission field X_Alterar
            ' is True. Otherwise nothing here touches e.Cancel, and the form closes normally.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' The save prompt appears only while btn_Editar is disabled, so the button's
                ' enabled state is what marks the record as unsaved.
                If Not btn_Editar.Enabled Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open instead of saving or discarding.
                    Select Case MsgBox(Me.Text + " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open. Exit Sub returns before the
                            ' ErrorProvider check, so that check cannot reset e.Cancel to False on
                            ' this path.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' Yes saves through Gravar(0) and then falls through to the
                            ' ErrorProvider check, so whether the form closes after saving depends
                            ' on that check.
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            ' No discards the edit. It clears the shared ErrorProvider first so
                            ' that leftover error icons from this form do not block the close at
                            ' the check below.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the close comes from the MDI parent shutting down, the form
                                ' is also disposed directly.
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Runs on the Yes and No paths and whenever no edit is pending. The form only
                ' closes if Verifica_ErrorProvider returns False for this form and the shared
                ' ErrorProvider.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch
            ' Any exception is swallowed and reported through Trata_Erros. The message joins
            ' Err.Description with the running handler's name, taken from GetCurrentMethod, and
            ' passes the form's Name as the source. Every Catch in this class builds the message
            ' the same way.
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Try
            ' Unlike the rate boxes, the observations box passes 0 to ComFocus and 1 to SemFocus,
            ' the same flags as the rate boxes; the company box instead passes 1 to both.
            Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Try
            Call SemFocus(Me, txt_OBS, 1)
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        ' Passes 1 as the last ComFocus argument, while every other box on the form passes 0.
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub
    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Convert.ToInt32 turns the typed character into its UTF-16 code, for example '5' becomes
        ' 53. Numeros maps that code, and the result replaces the key the TextBox receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' Pressing the key whose code equals Cd_Campo_Pesq opens the company search.
            ' KeyEventArgs derives from EventArgs, so it can be passed to the click handler
            ' unchanged.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating
        Try
            ' When the box holds exactly txt_DescCampo, validation is skipped, leaving the label
            ' and error icon unchanged.
            If txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Only text that IsNumeric accepts reaches the database. An empty box or text such as
            ' "abc" goes to the Else branch instead.
            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                Application.DoEvents()
                Dim rst As New Recordset
                Dim sql As String
                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO return the real row count in RecordCount,
                    ' which the zero test below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The box text is appended directly as the numeric key. For example, "12"
                    ' produces WHERE CD_EMPRESA = 12.
                    sql = "SELECT CD_EMPRESA, DS_EMPRESA" & _
                          " FROM DBO.TBL_EMPRESAS" & _
                          " WHERE CD_EMPRESA = " & txt_Empresa.Text
                    ' Abrir_RecordSet receives this handler's name and the form's Name along with
                    ' the recordset and SQL, and opens rst from that SQL.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, rst, sql)
                    sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown code shows the error icon and sets e.Cancel, so focus stays
                        ' in the company box until the code is corrected.
                        e.Cancel = True
                    Else
                        ' On a match, the first row's DS_EMPRESA is shown next to the code. CStr
                        ' would throw on a DBNull description, and the Catch would report that
                        ' error.
                        lbl_Empresa.Text = CStr(.Fields("DS_EMPRESA").Value)
                        ' Passing an empty message clears any earlier error icon on the box.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed once the label or error has been set. It is used
                    ' only inside this handler.
                    .Close()
                    rst = Nothing
                End With
            Else
                ' A non-numeric or empty code clears the label and shows the "required" message,
                ' but e.Cancel stays False, so focus can still leave the box.
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            ' The form's Name is stored in the shared frm_Nome before the search opens, so that
            ' value is already set when frm_PesqEmpresa is shown.
            frm_Nome = Name
            ' Centra_Pesquisa receives frm_PesqEmpresa with the name "frm_Empresa" and two False
            ' flags.
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Pis_Lucro_Real_GotFocus(sender As Object, e As EventArgs) Handles txt_Pis_Lucro_Real.GotFocus
        ' Each rate box passes its own hint text and 0 to ComFocus. Only the text differs between
        ' the rate boxes.
        Call ComFocus(Me, txt_Pis_Lucro_Real, "Alíquota de PIS Lucro Real.", 0)
    End Sub
    Private Sub txt_Pis_Lucro_Real_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pis_Lucro_Real.KeyPress
        ' NumerosD receives the typed character's code plus ActiveControl.Text. During KeyPress
        ' that is the box being typed in, and its Text does not yet include the new character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Pis_Lucro_Real_LostFocus(sender As Object, e As EventArgs) Handles txt_Pis_Lucro_Real.LostFocus
        ' Every rate box passes the same flag 1 to SemFocus on leaving.
        Call SemFocus(Me, txt_Pis_Lucro_Real, 1)
    End Sub
    Private Sub txt_Pis_Lucro_Real_Validating(sender As Object, e As CancelEventArgs) Handles txt_Pis_Lucro_Real.Validating
        Try
            ' The same txt_DescCampo comparison as the company box. When the text matches,
            ' Formata_Campos is not called.
            If txt_Pis_Lucro_Real.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Formata_Campos takes no arguments, so leaving any single rate box runs the same
            ' form-wide routine.
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Pis_Lucro_Presumido_GotFocus(sender As Object, e As EventArgs) Handles txt_Pis_Lucro_Presumido.GotFocus
        ' Same focus pattern as the Lucro Real box, with the Lucro Presumido hint.
        Call ComFocus(Me, txt_Pis_Lucro_Presumido, "Alíquota de PIS Lucro Presumido.", 0)
    End Sub
    Private Sub txt_Pis_Lucro_Presumido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pis_Lucro_Presumido.KeyPress
        ' Same filter as the other rate boxes. Because ActiveControl is read at key time, it
        ' refers to this box while it has focus.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Pis_Lucro_Presumido_LostFocus(sender As Object, e As EventArgs) Handles txt_Pis_Lucro_Presumido.LostFocus
        Call SemFocus(Me, txt_Pis_Lucro_Presumido, 1)
    End Sub
    Private Sub txt_Pis_Lucro_Presumido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Pis_Lucro_Presumido.Validating
        Try
            If txt_Pis_Lucro_Presumido.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Calls the same form-wide Formata_Campos after the txt_DescCampo check.
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Pis_Recuperar_GotFocus(sender As Object, e As EventArgs) Handles txt_Pis_Recuperar.GotFocus
        ' Same GotFocus pattern, with the hint for the PIS amount to recover.
        Call ComFocus(Me, txt_Pis_Recuperar, "Alíquota de PIS a Recuperar.", 0)
    End Sub
    Private Sub txt_Pis_Recuperar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pis_Recuperar.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Pis_Recuperar_LostFocus(sender As Object, e As EventArgs) Handles txt_Pis_Recuperar.LostFocus
        Call SemFocus(Me, txt_Pis_Recuperar, 1)
    End Sub
    Private Sub txt_Pis_Recuperar_Validating(sender As Object, e As CancelEventArgs) Handles txt_Pis_Recuperar.Validating
        Try
            If txt_Pis_Recuperar.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Leaving this box also runs the form-wide Formata_Campos.
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Pis_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Pis_Servico.GotFocus
        ' Same GotFocus pattern, with the PIS on services hint.
        Call ComFocus(Me, txt_Pis_Servico, "Alíquota de PIS sobre Serviço.", 0)
    End Sub
    Private Sub txt_Pis_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pis_Servico.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Pis_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Pis_Servico.LostFocus
        Call SemFocus(Me, txt_Pis_Servico, 1)
    End Sub
    Private Sub txt_Pis_Servico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Pis_Servico.Validating
        Try
            If txt_Pis_Servico.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cofins_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Cofins_Servico.GotFocus
        ' Same GotFocus pattern, with the COFINS on services hint.
        Call ComFocus(Me, txt_Cofins_Servico, "Alíquota de COFINS sobre Serviço.", 0)
    End Sub
    Private Sub txt_Cofins_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cofins_Servico.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Cofins_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Cofins_Servico.LostFocus
        Call SemFocus(Me, txt_Cofins_Servico, 1)
    End Sub
    Private Sub txt_Cofins_Servico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cofins_Servico.Validating
        Try
            If txt_Cofins_Servico.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cofins_Recuperar_GotFocus(sender As Object, e As EventArgs) Handles txt_Cofins_Recuperar.GotFocus
        Try
            ' Here the ComFocus call sits inside a Try, so an exception from it is reported
            ' through Trata_Erros instead of reaching the GotFocus caller.
            Call ComFocus(Me, txt_Cofins_Recuperar, "Alíquota de COFINS à Recuperar.", 0)
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cofins_Recuperar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cofins_Recuperar.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Cofins_Recuperar_LostFocus(sender As Object, e As EventArgs) Handles txt_Cofins_Recuperar.LostFocus
        Call SemFocus(Me, txt_Cofins_Recuperar, 1)
    End Sub
    Private Sub txt_Cofins_Recuperar_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cofins_Recuperar.Validating
        Try
            If txt_Cofins_Recuperar.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Same check then Formata_Campos as the other rate boxes.
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cofins_Lucro_Presumido_GotFocus(sender As Object, e As EventArgs) Handles txt_Cofins_Lucro_Presumido.GotFocus
        Call ComFocus(Me, txt_Cofins_Lucro_Presumido, "Alíquota de COFINS Lucro Presumido.", 0)
    End Sub
    Private Sub txt_Cofins_Lucro_Presumido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cofins_Lucro_Presumido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Cofins_Lucro_Presumido_LostFocus(sender As Object, e As EventArgs) Handles txt_Cofins_Lucro_Presumido.LostFocus
        Try
            ' SemFocus is wrapped in a Try, so a failure here is reported through Trata_Erros
            ' instead of propagating.
            Call SemFocus(Me, txt_Cofins_Lucro_Presumido, 1)
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cofins_Lucro_Presumido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cofins_Lucro_Presumido.Validating
        Try
            If txt_Cofins_Lucro_Presumido.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cofins_Lucro_Real_GotFocus(sender As Object, e As EventArgs) Handles txt_Cofins_Lucro_Real.GotFocus
        Call ComFocus(Me, txt_Cofins_Lucro_Real, "Alíquota de COFINS Lucro Real.", 0)
    End Sub
    Private Sub txt_Cofins_Lucro_Real_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cofins_Lucro_Real.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Cofins_Lucro_Real_LostFocus(sender As Object, e As EventArgs) Handles txt_Cofins_Lucro_Real.LostFocus
        Try
            ' Same wrapped SemFocus call as the COFINS Lucro Presumido box.
            Call SemFocus(Me, txt_Cofins_Lucro_Real, 1)
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cofins_Lucro_Real_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cofins_Lucro_Real.Validating
        Try
            If txt_Cofins_Lucro_Real.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_INSS_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_INSS_Servico.GotFocus
        ' Same GotFocus pattern, with the INSS on services hint.
        Call ComFocus(Me, txt_INSS_Servico, "Alíquota de INSS sobre Serviço.", 0)
    End Sub
    Private Sub txt_INSS_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_INSS_Servico.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_INSS_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_INSS_Servico.LostFocus
        Call SemFocus(Me, txt_INSS_Servico, 1)
    End Sub
    Private Sub txt_INSS_Servico_Validating(sender As Object, e As CancelEventArgs) Handles txt_INSS_Servico.Validating
        Try
            If txt_INSS_Servico.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_IRRF_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_IRRF_Servico.GotFocus
        ' Same GotFocus pattern, with the IRRF on services hint.
        Call ComFocus(Me, txt_IRRF_Servico, "Alíquota de IRRF sobre Serviço.", 0)
    End Sub
    Private Sub txt_IRRF_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_IRRF_Servico.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_IRRF_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_IRRF_Servico.LostFocus
        Call SemFocus(Me, txt_IRRF_Servico, 1)
    End Sub
    Private Sub txt_IRRF_Servico_Validating(sender As Object, e As CancelEventArgs) Handles txt_IRRF_Servico.Validating
        Try
            If txt_IRRF_Servico.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CSSL_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_CSSL_Servico.GotFocus
        ' Same GotFocus pattern, with the hint text written as it stands in the code.
        Call ComFocus(Me, txt_CSSL_Servico, "Alíquota de CSSL sobre Serviço.", 0)
    End Sub
    Private Sub txt_CSSL_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CSSL_Servico.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_CSSL_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_CSSL_Servico.LostFocus
        Call SemFocus(Me, txt_CSSL_Servico, 1)
    End Sub
    Private Sub txt_CSSL_Servico_Validating(sender As Object, e As CancelEventArgs) Handles txt_CSSL_Servico.Validating
        Try
            If txt_CSSL_Servico.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vl_Minimo_Ret_Servicos_GotFocus(sender As Object, e As EventArgs) Handles txt_Vl_Minimo_Ret_Servicos.GotFocus
        ' The minimum retention value box uses the same NumerosD filter and Formata_Campos call as
        ' the rate boxes.
        Call ComFocus(Me, txt_Vl_Minimo_Ret_Servicos, "Valor Minimo de Retenção Sobre Serviço.", 0)
    End Sub
    Private Sub txt_Vl_Minimo_Ret_Servicos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vl_Minimo_Ret_Servicos.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Vl_Minimo_Ret_Servicos_LostFocus(sender As Object, e As EventArgs) Handles txt_Vl_Minimo_Ret_Servicos.LostFocus
        Call SemFocus(Me, txt_Vl_Minimo_Ret_Servicos, 1)
    End Sub
    Private Sub txt_Vl_Minimo_Ret_Servicos_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vl_Minimo_Ret_Servicos.Validating
        Try
            If txt_Vl_Minimo_Ret_Servicos.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Runs Formata_Campos after the txt_DescCampo check, like the rate boxes.
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Funrural_PJ_GotFocus(sender As Object, e As EventArgs) Handles txt_Funrural_PJ.GotFocus
        ' Same GotFocus pattern, with the Funrural hint.
        Call ComFocus(Me, txt_Funrural_PJ, "Alíquota de Funrural Pessoa Juridíca.", 0)
    End Sub
    Private Sub txt_Funrural_PJ_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Funrural_PJ.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Funrural_PJ_LostFocus(sender As Object, e As EventArgs) Handles txt_Funrural_PJ.LostFocus
        Call SemFocus(Me, txt_Funrural_PJ, 1)
    End Sub
    Private Sub txt_Funrural_PJ_Validating(sender As Object, e As CancelEventArgs) Handles txt_Funrural_PJ.Validating
        Try
            If txt_Funrural_PJ.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_II_GotFocus(sender As Object, e As EventArgs) Handles txt_II.GotFocus
        ' Same GotFocus pattern, with the import duty hint.
        Call ComFocus(Me, txt_II, "Alíquota do Imposto de Importação II.", 0)
    End Sub
    Private Sub txt_II_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_II.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_II_LostFocus(sender As Object, e As EventArgs) Handles txt_II.LostFocus
        Call SemFocus(Me, txt_II, 1)
    End Sub
    Private Sub txt_II_Validating(sender As Object, e As CancelEventArgs) Handles txt_II.Validating
        Try
            If txt_II.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch
            Call Trata_Erros(Err.Description & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PreEmprego_GotFocus(sender As Object, e As EventArgs) Handles txt_PreEmprego.GotFocus
        ' Same GotFocus pattern, with the Pré-Emprego percentage hint.
        Call ComFocus(Me, txt_PreEmprego, "Percentual do Pré-Emprego.", 0)
    End Sub
    Private Sub txt_PreEmprego_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PreEmprego.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_PreEmprego_LostFocus(sender As Object, e As EventArgs) Handles txt_PreEmprego.LostFocus
        Call SemFocus(Me, txt_PreEmprego, 1)
    End Sub
    Private Sub txt_PreEmprego_Validating(sender As Object, e As CancelEventArgs) Handles txt_PreEmprego.Validating
        ' This Validating handler has no Try, so an exception from Formata_Campos reaches the
        ' caller instead of Trata_Erros.
        If txt_PreEmprego.Text = txt_DescCampo Then
            Exit Sub
        End If
        Call Formata_Campos()
    End Sub
    Private Sub txt_PrRoyaltie_GotFocus(sender As Object, e As EventArgs) Handles txt_PrRoyaltie.GotFocus
        ' Same GotFocus pattern, with the royalty percentage hint.
        Call ComFocus(Me, txt_PrRoyaltie, "Percentual de Royaltie.", 0)
    End Sub
    Private Sub txt_PrRoyaltie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrRoyaltie.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_PrRoyaltie_LostFocus(sender As Object, e As EventArgs) Handles txt_PrRoyaltie.LostFocus
        Call SemFocus(Me, txt_PrRoyaltie, 1)
    End Sub
    Private Sub txt_PrRoyaltie_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrRoyaltie.Validating
        ' Like the Pré-Emprego handler, this Validating handler has no Try around the check and
        ' the Formata_Campos call.
        If txt_PrRoyaltie.Text = txt_DescCampo Then
            Exit Sub
        End If
        Call Formata_Campos()
    End Sub
    Private Sub txt_PrCredito_Simples_Nacional_GotFocus(sender As Object, e As EventArgs) Handles txt_PrCredito_Simples_Nacional.GotFocus
        ' Same GotFocus pattern, with the Simples Nacional credit percentage hint.
        Call ComFocus(Me, txt_PrCredito_Simples_Nacional, "Percentual de Crédito Simples Nacional Comércio.", 0)
    End Sub
    Private Sub txt_PrCredito_Simples_Nacional_LostFocus(sender As Object, e As EventArgs) Handles txt_PrCredito_Simples_Nacional.LostFocus
        ' Same SemFocus call with flag 1 as every rate box.
        Call SemFocus(Me, txt_PrCredito_Simples_Nacional, 1)
    End Sub
End Class
