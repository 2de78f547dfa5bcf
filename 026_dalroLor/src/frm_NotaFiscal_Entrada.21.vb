' Runs the field-level events of the incoming invoice form: required-field checks, turning the
' species into a Sintegra code, keystroke filtering for value and date boxes, and the buttons that
' open the parcel and item detail forms. Validating handlers use the form-wide txt_DescCampo value
' as a skip marker, report problems through Provider_Erro on frm_Principal.ErrorProvider, and hand
' any exception to Trata_Erros with the handler's name. The species and document handlers can both
' call Verif_Duplicidade. The detail buttons save first when needed, open their form and reload
' with Localizar. Depending on the X_Detalhar_*_Automatico flags, they can chain from items to
' parcels and then to retained taxes or costs.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    Private Sub txt_NFE_Validating(sender As Object, e As CancelEventArgs) Handles txt_NFE.Validating
        ' The old message is cleared first, so an empty or placeholder key ends with no error
        ' shown. This handler never sets e.Cancel, so focus can leave even when the key is wrong.
        Provider_Erro(frm_Principal.ErrorProvider, txt_NFE, "", ErrorIconAlignment.MiddleLeft)
        If txt_NFE.Text <> txt_DescCampo AndAlso Trim(txt_NFE.Text) <> "" Then
            ' Only the character count is tested. A 43-character key sets the message, while any
            ' 44-character text clears it.
            If Len(txt_NFE.Text) <> 44 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NFE, "Número da Chave da NF-e deve conter 44 números.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NFE, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub txt_Especie_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Especie.Validating

        Try

            ' The duplicate check runs before the placeholder test, so it runs even when the
            ' species box still holds txt_DescCampo. It needs a document number, unless the
            ' species is NFSE.
            If Trim(txt_Documento.Text) <> "" OrElse txt_Especie.Text = "NFSE" Then
                Verif_Duplicidade()
            End If

            If txt_Especie.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_Especie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "A Espécie da Nota Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "", ErrorIconAlignment.MiddleLeft)
                ' Maps the typed species to the Sintegra model code. For example, "CTE" gives
                ' "57", and "NFS" or "NFSE" give "99". Any species not listed falls back to "1",
                ' the same as "NF".
                Select Case txt_Especie.Text
                    Case "NF", "NFF", "NFFS"
                        txt_Sintegra.Text = "1"
                    Case "NFE"
                        txt_Sintegra.Text = "55"
                    Case "CTRC"
                        txt_Sintegra.Text = "8"
                    Case "CTAC"
                        txt_Sintegra.Text = "9"
                    Case "CTE"
                        txt_Sintegra.Text = "57"
                    Case "NFSE", "NFS"
                        txt_Sintegra.Text = "99"
                    Case "CUP", "CP", "CF"
                        txt_Sintegra.Text = "60"
                    Case "MDFE"
                        txt_Sintegra.Text = "58"
                    Case "SAT"
                        txt_Sintegra.Text = "59"
                    Case "CTE OS"
                        txt_Sintegra.Text = "67"
                    Case "NFCE"
                        txt_Sintegra.Text = "65"

                    Case Else
                        txt_Sintegra.Text = "1"

                End Select
                ' These steps run only after a non-empty species has set txt_Sintegra, so the
                ' enabled fields and the CT-e number/type field follow the new code.
                ControlarCamposHabilitadosSintegraSped(True)
                Habilita_Desabilita_Campo_Nr_Tipo_CTe()
                ' txt_DescCampo is emptied before the chained call, so a comparison against it in
                ' the Sintegra handler no longer sees the old value.
                txt_DescCampo = ""
                ' The same CancelEventArgs is passed on, so if the Sintegra handler cancels, the
                ' species box keeps its focus.
                txt_Sintegra_Validating(Me, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try

            ' frm_Nome is shared state that other code reads. It is set to this form's name before
            ' the branch search opens. The item-detail handler below tests the same variable for
            ' "GERAR_RETIDOS".
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Documento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Documento.Validating

        Try

            If txt_Documento.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_Documento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", ErrorIconAlignment.MiddleLeft)
                ' A document number alone does not trigger the duplicate check. The series must
                ' also be filled in, unless the species is NFSE, which is checked without a
                ' series.
                If Trim(txt_Serie.Text) <> "" OrElse txt_Especie.Text = "NFSE" Then
                    Verif_Duplicidade()
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_NotaFiscal_Entrada_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' The save prompt and the error check only run for users whose X_Alterar permission is
            ' True. Other users close without either step.
            If TbPermissoes("X_Alterar").Value = True Then
                ' A disabled btn_Editar is taken to mean the record is being edited and not yet
                ' saved.
                If Not btn_Editar.Enabled Then
                    ' AbortRetryIgnore (2) plus OkCancel (1) adds up to 3, which is YesNoCancel.
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' The form is disposed here only when the MDI parent is closing.
                                ' In other cases the normal close goes ahead.
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Runs after Yes or No, and also when nothing was being edited. The close is
                ' cancelled whenever Verifica_ErrorProvider returns True, for example when a
                ' required field still shows its message after Gravar.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " txt_AliquotaICMS_Conhecimento_Frete "

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.GotFocus
        ' Each value box below follows the same pattern: ComFocus with mode 0 shows the hint on
        ' entry, and SemFocus with mode 1 runs on exit.
        ComFocus(Me, txt_AliquotaICMS_Conhecimento_Frete, "Aliquota de ICMS do Frete a Pagar.", 0)
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.KeyPress
        ' Verifica_Itens decides whether the key is dropped. NumerosD then maps the character
        ' using the box's current text. ActiveControl is the focused box here, because KeyPress
        ' reaches the control that has focus.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.LostFocus
        SemFocus(Me, txt_AliquotaICMS_Conhecimento_Frete, 1)
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.Validating
        Try
            ' The placeholder test stops Formata_Campos from running on a box that still shows
            ' txt_DescCampo.
            If txt_AliquotaICMS_Conhecimento_Frete.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_TextChanged(sender As Object, e As EventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.TextChanged
        ' Any change to the text sets X_Alterou_Valores, including text set from code, not only
        ' typing. The flag is never reset in these handlers.
        X_Alterou_Valores = True
    End Sub

#End Region

#Region " txt_VlFrete_Conhecimento "

    Private Sub txt_VlFrete_Conhecimento_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_Conhecimento.GotFocus
        ComFocus(Me, txt_VlFrete_Conhecimento, "Valor do Frete a Pagar.", 0)
    End Sub

    Private Sub txt_VlFrete_Conhecimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_Conhecimento.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_Conhecimento_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_Conhecimento.LostFocus
        SemFocus(Me, txt_VlFrete_Conhecimento, 1)
    End Sub

    Private Sub txt_VlFrete_Conhecimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFrete_Conhecimento.Validating
        Try
            If txt_VlFrete_Conhecimento.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos is a shared routine. Leaving any one of the value boxes runs the same
            ' formatting, not only for this box.
            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFrete_Conhecimento_TextChanged(sender As Object, e As EventArgs) Handles txt_VlFrete_Conhecimento.TextChanged
        X_Alterou_Valores = True
    End Sub

#End Region

#Region " txt_VlFrete_NF "

    Private Sub txt_VlFrete_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.GotFocus
        ComFocus(Me, txt_VlFrete_NF, "Valor do Frete da Nota Fiscal.", 0)
    End Sub

    Private Sub txt_VlFrete_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.LostFocus
        SemFocus(Me, txt_VlFrete_NF, 1)
    End Sub

    Private Sub txt_VlFrete_NF_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFrete_NF.Validating
        Try
            If txt_VlFrete_NF.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFrete_NF_TextChanged(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.TextChanged
        X_Alterou_Valores = True
    End Sub

#End Region

#Region " txt_VlOutras "

    Private Sub txt_VlOutras_GotFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.GotFocus
        ComFocus(Me, txt_VlOutras, "Outros Valores.", 0)
    End Sub

    Private Sub txt_VlOutras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_LostFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.LostFocus
        SemFocus(Me, txt_VlOutras, 1)
    End Sub

    Private Sub txt_VlOutras_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            If txt_VlOutras.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlOutras_TextChanged(sender As Object, e As EventArgs) Handles txt_VlOutras.TextChanged
        X_Alterou_Valores = True
    End Sub

#End Region

#Region " txt_VlDesconto "

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto, 1)
    End Sub

    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            If txt_VlDesconto.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDesconto_TextChanged(sender As Object, e As EventArgs) Handles txt_VlDesconto.TextChanged
        X_Alterou_Valores = True
    End Sub

#End Region

#Region " txt_VlSeguro "

    Private Sub txt_VlSeguro_GotFocus(sender As Object, e As EventArgs) Handles txt_VlSeguro.GotFocus
        ComFocus(Me, txt_VlSeguro, "Valor do Seguro.", 0)
    End Sub

    Private Sub txt_VlSeguro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlSeguro.KeyPress
        ' As in the other value fields, Verifica_Itens decides whether the keystroke is discarded.
        ' It also runs on validation here, where its result is not used.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlSeguro_LostFocus(sender As Object, e As EventArgs) Handles txt_VlSeguro.LostFocus
        SemFocus(Me, txt_VlSeguro, 1)
    End Sub

    Private Sub txt_VlSeguro_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlSeguro.Validating
        Try
            If txt_VlSeguro.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()
            ' Runs after Formata_Campos, so it sees the values as formatted.
            Call Verifica_Itens()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlSeguro_TextChanged(sender As Object, e As EventArgs) Handles txt_VlSeguro.TextChanged
        X_Alterou_Valores = True
    End Sub

#End Region

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same payment-method search as the
            ' button. The KeyEventArgs is passed along as the button's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Detalhamento_Parcelas_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Parcelas.Click

        Try

            ' The handler stops when Set_Registro_Bloqueado returns True for TbNFEntrada, so no
            ' detail form opens on that record.
            If Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) Then
                Exit Sub
            End If

            ' A record without a numeric code has not been stored yet. It is saved first, and if
            ' Gravar still leaves no code, the detail form is not opened, because parcels need a
            ' code to attach to.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' For a stored record, the user is asked to save only when they have X_ALTERAR
                ' permission and the form is in edit mode. Answering No opens the details without
                ' saving.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' Mode 0 is passed for parcels, while the item detail below uses 4.
            Centra_Detalhamento(frm_NotaFiscal_Entrada_Parcelas, 0)

            ' Localizar finds the record through the shared Codigo_Pesquisado, so the code is
            ' copied there first to reload the current note after the detail form call.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            ' e0 is a fresh CancelEventArgs used only as the EventArgs for the chained click
            ' handlers.
            Dim e0 As New CancelEventArgs
            ' Sintegra code "99" comes from species NFS or NFSE. For those, when
            ' X_Detalhar_Imposto_Retido_Automatico is set, the retained-tax detail opens before
            ' costs. Every branch opens costs under the same test: btn_Custos enabled and
            ' X_Detalhar_Custos_Automatico set.
            If txt_Sintegra.Text = CStr(99) Then
                If X_Detalhar_Imposto_Retido_Automatico Then
                    btn_ImpostoRetido_Click(Me, e0)
                    If btn_Custos.Enabled Then
                        If X_Detalhar_Custos_Automatico Then
                            Call btn_Custos_Click(Me, e0)
                        End If
                    End If
                Else
                    If btn_Custos.Enabled Then
                        If X_Detalhar_Custos_Automatico Then
                            Call btn_Custos_Click(Me, e0)
                        End If
                    End If
                End If
            Else
                If btn_Custos.Enabled Then
                    If X_Detalhar_Custos_Automatico Then
                        Call btn_Custos_Click(Me, e0)
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Itens.Click

        Try

            ' Same gate as the parcel button: stop on a blocked record, and save before continuing
            ' when there is no numeric code.
            If Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) Then
                Exit Sub
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' Mode 4 is passed for the item detail form.
            Centra_Detalhamento(frm_NotaFiscal_Entrada_Itens, 4)

            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            ' frm_Nome equals "GERAR_RETIDOS" only if code run during the item detail step set it.
            ' In that case the retained-tax form opens next and the note totals are reloaded with
            ' Carrega_Totais_NF.
            If frm_Nome = "GERAR_RETIDOS" Then
                Centra_Detalhamento(frm_NotaFiscal_Entrada_Imposto_Retido, 4)
                Call Carrega_Totais_NF()
            End If

            Dim e0 As New CancelEventArgs
            ' Both branches run the same test, so the Sintegra code does not change the result
            ' here. Parcels open automatically only when X_Detalhar_Parcelas_Automatico is set,
            ' and that can in turn chain into retained taxes and costs.
            If txt_Sintegra.Text = CStr(99) Then
                If X_Detalhar_Parcelas_Automatico Then
                    Call btn_Detalhamento_Parcelas_Click(Me, e0)
                End If
            Else
                If X_Detalhar_Parcelas_Automatico Then
                    Call btn_Detalhamento_Parcelas_Click(Me, e0)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus
        ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus
        SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        ' Unlike the value boxes, dates use Numeros without the current text, and there is no
        ' Verifica_Itens gate.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao.Validating

        Try

            ' Only a truly empty box gets the required message. Text made only of spaces passes
            ' neither test, so it gets no message and no formatting.
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(txt_DtEmissao.Text) <> "" Then
                    ' When Format_Data returns False, the Validating event is cancelled, so focus
                    ' stays on the emission date until it is fixed.
                    If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEntrada_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEntrada.GotFocus
        ComFocus(Me, txt_DtEntrada, "Data de Entrada.", 0)
    End Sub

    Private Sub txt_DtEntrada_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEntrada.LostFocus
        SemFocus(Me, txt_DtEntrada, 1)
    End Sub

    Private Sub txt_DtEntrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEntrada.KeyPress
        ' Same keystroke filter as the emission date: each character goes through Numeros with no
        ' check against the current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
