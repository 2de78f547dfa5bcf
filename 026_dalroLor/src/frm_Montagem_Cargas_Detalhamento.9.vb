' Handles the input fields and the load grid of a load-detail form. Each code field is checked on
' Validating against its database table through the shared CnBanco connection; the matching
' description label is filled or an error message is passed to Provider_Erro. A button, or the
' search key, opens a lookup form tagged through frm_Nome. Both route handlers store
' X_VALIDAR_ROTA_MONTAGEM_CARGA in the form field X_Valida_Rota. In the load grid, a button click
' removes a document or toggles its delivery, reloads the grid with Carrega_Grid_Cargas and then
' recomputes the load's CD_STATUS, so the reload must come first.
Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

#Region "Campos de Dados/Botões"
    ''' <summary>
    ''' An empty or non-numeric route only shows a message and clears the description without
    ''' cancelling, so focus can still leave. An unknown numeric code cancels validation and keeps
    ''' focus on the field.
    ''' </summary>
    Private Sub txt_Rota_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Rota.Validating
        Try
            If txt_Rota.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "Código da Rota é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Rota.Text = ""
            ElseIf txt_Rota.Text = txt_DescCampo Then
                'Não tratar Evento
            ElseIf IsNumeric(txt_Rota.Text) Then
                ' DoEvents lets the status bar repaint before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Rota."
                Application.DoEvents()

                Dim Reg_Rota As ADODB.Recordset = New ADODB.RecordsetClass
                Dim sQuery As String = ""

                With Reg_Rota
                    .ActiveConnection = CnBanco
                    ' A CursorLocation of 3 is ADO's client-side cursor, which makes RecordCount
                    ' report the real row count that the check below relies on.
                    .CursorLocation = 3

                    ' The code is placed straight into the SQL text; this branch is only reached
                    ' after IsNumeric accepted it.
                    sQuery = "SELECT DS_ROTA, X_VALIDAR_ROTA_MONTAGEM_CARGA FROM DBO.TBL_ROTAS WHERE CD_ROTA = " & txt_Rota.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Reg_Rota, sQuery)
                    sQuery = String.Empty

                    Try
                    ' Zero rows means the code does not exist in TBL_ROTAS.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Rota.Text = .Fields("DS_ROTA").Value
                        ' X_Valida_Rota is form state; btn_Rota_Click writes the same field from
                        ' its own query.
                        X_Valida_Rota = .Fields("X_VALIDAR_ROTA_MONTAGEM_CARGA").Value

                        ' An empty message is passed once the route is found, where the failure
                        ' paths pass their error text.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "", ErrorIconAlignment.MiddleLeft)

                    End If
                    Finally
                        ' The Finally closes the recordset even when reading a field throws,
                        ' before the outer Catch reports the error.
                        .Close()
                    End Try
                    Reg_Rota = Nothing
                End With
            Else
                ' Non-numeric text such as "12a" lands here: the description is blanked and the
                ' same message as for an empty field is shown.
                lbl_Rota.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "Código da Rota é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the route lookup, then re-reads the validation flag for whatever code txt_Rota holds
    ''' once the lookup call returns. Non-numeric text leaves X_Valida_Rota unchanged.
    ''' </summary>
    Private Sub btn_Rota_Click(sender As System.Object, e As System.EventArgs) Handles btn_Rota.Click
        Try
            ' frm_Nome tags the lookup with this form's name plus a suffix ("_Rotas" here), so
            ' each lookup button on the form gets a distinct tag.
            frm_Nome = Name & "_Rotas"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Rotas", False, False)

            If IsNumeric(txt_Rota.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Valida Rota."
                Application.DoEvents()

                ' Busca_Campo_Tabela gets the column, the table and a condition built from the
                ' code, e.g. "CD_ROTA = 15" for code 15.
                X_Valida_Rota = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_VALIDAR_ROTA_MONTAGEM_CARGA", "TBL_ROTAS", "CD_ROTA = " & txt_Rota.Text, "", "")

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The hint text and the trailing number go to ComFocus; LostFocus hands the same control to
    ''' SemFocus.
    ''' </summary>
    Private Sub txt_Responsavel_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Responsavel.GotFocus
        Call ComFocus(Me, txt_Responsavel, "Código do Responsável.", 0)
    End Sub
    Private Sub txt_Responsavel_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Responsavel.LostFocus
        Call SemFocus(Me, txt_Responsavel, 1)
    End Sub
    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the button.
    ''' </summary>
    Private Sub txt_Responsavel_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Responsavel.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Responsavel_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Responsavel_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Responsavel.KeyPress
        ' Each typed character is replaced by what Numeros returns for its character code, the
        ' same filter used on the date and payment fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The responsible code is optional: empty or non-numeric text blanks the description and
    ''' passes an empty message, and only an unknown numeric code cancels.
    ''' </summary>
    Private Sub txt_Responsavel_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Responsavel.Validating
        Try
            ' Text equal to txt_DescCampo is skipped with no query and no label change.
            If txt_Responsavel.Text = txt_DescCampo Then
                'Não tratar Evento
            ElseIf IsNumeric(txt_Responsavel.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Responsável."
                Application.DoEvents()

                Dim Reg_Responsavel As ADODB.Recordset = New ADODB.RecordsetClass
                Dim sQuery As String = ""

                With Reg_Responsavel
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    sQuery = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Responsavel.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Reg_Responsavel, sQuery)
                    sQuery = String.Empty

                    ' No matching CD_ENTIDADE cancels validation, so focus stays on the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Responsavel, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Responsavel.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Responsavel, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both branches before the reference is dropped.
                    .Close()
                    Reg_Responsavel = Nothing
                End With
            Else
                lbl_Responsavel.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Responsavel, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Responsavel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Responsavel.Click
        Try
            frm_Nome = Name & "_Responsavel"
            ' This lookup uses frm_PesqEntidades with "frm_Clientes", not the frm_PesqPadrao used
            ' for routes and payment methods.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicio_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicio.GotFocus
        Call ComFocus(Me, txt_DtInicio, "Data Emissão Inicial.", 0)
    End Sub
    Private Sub txt_DtInicio_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicio.LostFocus
        Call SemFocus(Me, txt_DtInicio, 1)
    End Sub
    Private Sub txt_DtInicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty start date passes an empty message to both the start and the end date fields. A
    ''' non-empty value must pass Format_Data, or focus stays.
    ''' </summary>
    Private Sub txt_DtInicio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicio.Validating
        Try
            ' Trim makes a field of spaces count as empty.
            If Trim(txt_DtInicio.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "", ErrorIconAlignment.MiddleLeft)
            ElseIf Not Format_Data(txt_DtInicio, txt_DtInicio.Text) Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtFim_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFim.GotFocus
        Call ComFocus(Me, txt_DtFim, "Data Emissão Final.", 0)
    End Sub
    Private Sub txt_DtFim_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFim.LostFocus
        Call SemFocus(Me, txt_DtFim, 1)
    End Sub
    Private Sub txt_DtFim_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFim.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The end date mirrors the start date but touches only its own field when empty. No order
    ''' between the two dates is checked here.
    ''' </summary>
    Private Sub txt_DtFim_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFim.Validating
        Try
            If Trim(txt_DtFim.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "", ErrorIconAlignment.MiddleLeft)
            ElseIf Not Format_Data(txt_DtFim, txt_DtFim.Text) Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub
    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub
    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The issue date is required, yet an empty field only shows a message and does not cancel, so
    ''' focus can still move on.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtEmissao.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then e.Cancel = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the search: unticks X_INCLUIR on every row, clears Ds_Pesquisa and runs Type_Cast on
    ''' the whole form, keeping the filter combo selection.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click
        Try
            Dim X_Indice As Long

            ' The ticks are cleared before Ds_Pesquisa.Clear(), while the rows are still in the
            ' grid.
            For i As Integer = 0 To dgv_Pesquisa.RowCount - 1 Step 1
                dgv_Pesquisa.Rows(i).Cells("X_INCLUIR").Value = False
            Next

            ' The index is saved here and written back after Type_Cast, so the combo ends on the
            ' entry it had before the reset.
            X_Indice = cmb_Filtrar_Dados.SelectedIndex

            Ds_Pesquisa.Clear()

            Call Type_Cast(Me)

            cmb_Filtrar_Dados.SelectedIndex = X_Indice
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Handles clicks on the two button columns of the load grid. It always acts on CurrentRow and
    ''' on the load code in lbl_Codigo_Carga.
    ''' </summary>
    Private Sub dgv_Carga_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Carga.CellContentClick
        Try
            ' An empty grid skips everything, including the status messages.
            If dgv_Carga.RowCount > 0 Then

                ' This status is set for any content click, even outside the button columns, and
                ' is replaced by "Pronto." at the end.
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If dgv_Carga.Columns.Item(e.ColumnIndex).Name = "BTN_REMOVER_NOTA_CARGA" Then

                    If MsgBox("Confirma Remover Documento " & dgv_Carga.CurrentRow.Cells.Item("NR_DOCUMENTO_CARGA").Value & " ?",
                              MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                              My.Application.Info.Title) = vbNo Then

                        ' Answering No leaves the status text set above in place, because the
                        ' final "Pronto." is skipped.
                        Exit Sub

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Nota Fiscal da Carga."
                    Application.DoEvents()

                    ' The document row is identified by the load code plus its CD_ID.
                    CnBanco.Execute("DELETE FROM DBO.TBL_CARGAS_NOTAS_FISCAIS WHERE CD_CARGA = " & lbl_Codigo_Carga.Text & " AND CD_ID = " & dgv_Carga.CurrentRow.Cells.Item("CD_ID").Value)

                    ' The grid is reloaded before the loop below, so the load status is computed
                    ' from the rows left after the delete.
                    Call Carrega_Grid_Cargas()

                    ' The load counts as fully delivered unless some row still shows "Entregar".
                    ' With three rows, one showing "Entregar", the flag ends False and CD_STATUS
                    ' becomes 1; with none it becomes 2.
                    Dim X_Entrega_Completa_Remocao As Boolean = True
                    For i As Integer = 0 To dgv_Carga.RowCount - 1
                        If dgv_Carga.Rows(i).Cells("BTN_ENTREGUE").Value = "Entregar" Then X_Entrega_Completa_Remocao = False
                    Next
                    ' A load left without documents keeps its status.
                    If dgv_Carga.RowCount > 0 Then
                        Dim Cmd_Status As New ADODB.Command
                        With Cmd_Status
                            .ActiveConnection = CnBanco
                            .CommandType = ADODB.CommandTypeEnum.adCmdText
                            .CommandText = "UPDATE DBO.TBL_CARGAS SET CD_STATUS = ? WHERE CD_CARGA = ?"
                            ' Status 2 is written when the flag is True, 1 otherwise.
                            .Parameters.Append(.CreateParameter("CD_STATUS", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, If(X_Entrega_Completa_Remocao, 2, 1)))
                            ' CInt converts the label text; a non-integer label makes it throw
                            ' into the outer Catch.
                            .Parameters.Append(.CreateParameter("CD_CARGA", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(lbl_Codigo_Carga.Text)))
                            .Execute()
                        End With
                    End If

                ElseIf dgv_Carga.Columns.Item(e.ColumnIndex).Name = "BTN_ENTREGUE" Then

                    ' The current row's button text decides the direction: "Devolver" undoes a
                    ' delivery, and any other text records one.
                    If dgv_Carga.CurrentRow.Cells.Item("BTN_ENTREGUE").Value = "Devolver" Then
                        If MsgBox("Confirma Cancelar Entrega do Documento " & dgv_Carga.CurrentRow.Cells.Item("NR_DOCUMENTO_CARGA").Value & " ?",
                                  MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                                  My.Application.Info.Title) = vbNo Then
                            Exit Sub
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Entrega."
                        Application.DoEvents()

                        ' Setting the document's CD_STATUS to 1 returns it to undelivered.
                        CnBanco.Execute("UPDATE DBO.TBL_CARGAS_NOTAS_FISCAIS SET CD_STATUS = 1 WHERE CD_CARGA = " & lbl_Codigo_Carga.Text & " AND CD_ID = " & dgv_Carga.CurrentRow.Cells.Item("CD_ID").Value)
                    Else
                        If MsgBox("Confirma Entrega do Documento " & dgv_Carga.CurrentRow.Cells.Item("NR_DOCUMENTO_CARGA").Value & " ?",
                                  MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                                  My.Application.Info.Title) = vbNo Then
                            Exit Sub
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Entrega."
                        Application.DoEvents()

                        ' CD_STATUS 2 marks the document as delivered.
                        CnBanco.Execute("UPDATE DBO.TBL_CARGAS_NOTAS_FISCAIS SET CD_STATUS = 2 WHERE CD_CARGA = " & lbl_Codigo_Carga.Text & " AND CD_ID = " & dgv_Carga.CurrentRow.Cells.Item("CD_ID").Value)

                    End If

                    ' The grid is reloaded before counting, so the recomputation sees the status
                    ' just written.
                    Call Carrega_Grid_Cargas()

                    ' This uses the same rule as after a removal. Here the load status is written
                    ' even if the reloaded grid is empty; the flag then stays True and the load
                    ' gets status 2.
                    Dim X_Entrega_Completa As Boolean = True

                    For i As Integer = 0 To dgv_Carga.RowCount - 1
                        If dgv_Carga.Rows(i).Cells("BTN_ENTREGUE").Value = "Entregar" Then
                            X_Entrega_Completa = False
                        End If
                    Next

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Carga."
                    Application.DoEvents()

                    ' Any undelivered document puts the load back to status 1; only a load with
                    ' every document delivered gets 2.
                    If X_Entrega_Completa = False Then
                        CnBanco.Execute("UPDATE DBO.TBL_CARGAS SET CD_STATUS = 1 WHERE CD_CARGA = " & lbl_Codigo_Carga.Text)
                    Else
                        CnBanco.Execute("UPDATE DBO.TBL_CARGAS SET CD_STATUS = 2 WHERE CD_CARGA = " & lbl_Codigo_Carga.Text)
                    End If

                End If

                ' Not reached when a confirmation is refused, since Exit Sub returns earlier.
                frm_Principal.st_Status.Text = "Pronto."

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' This field and txt_Carteira pass 1 as the last ComFocus argument, where the fields above
    ''' pass 0.
    ''' </summary>
    Private Sub txt_Forma_Pagamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Forma_Pagamento.GotFocus
        Call ComFocus(Me, txt_Forma_Pagamento, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_Forma_Pagamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Forma_Pagamento.LostFocus
        Call SemFocus(Me, txt_Forma_Pagamento, 1)
    End Sub
    Private Sub txt_Forma_Pagamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Forma_Pagamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Forma_Pagamento_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Forma_Pagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Forma_Pagamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same pattern as the responsible field: empty or non-numeric text is allowed, and only an
    ''' unknown numeric code cancels.
    ''' </summary>
    Private Sub txt_Forma_Pagamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Forma_Pagamento.Validating
        Try
            If txt_Forma_Pagamento.Text = txt_DescCampo Then
                'Não tratar Evento
            ElseIf IsNumeric(txt_Forma_Pagamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Reg_Forma_Pagamento As ADODB.Recordset = New ADODB.RecordsetClass
                Dim sQuery As String = ""

                Reg_Forma_Pagamento.ActiveConnection = CnBanco
                Reg_Forma_Pagamento.CursorLocation = 3

                ' validarFiliaisCarteiraPagamento picks the query: ValidarFiliaisFormaPagamento
                ' builds it from the code, otherwise a plain query limited to X_ATIVO = 1 is used.
                ' Either one must return DS_FORMA_PAGAMENTO, which is read below.
                If validarFiliaisCarteiraPagamento Then
                    ' CType to Integer throws for numeric text outside the Integer range, such as
                    ' "99999999999", and the outer Catch reports it.
                    sQuery = ValidarFiliaisFormaPagamento(CType(txt_Forma_Pagamento.Text, Integer), False, False)
                Else
                    sQuery = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_Forma_Pagamento.Text & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Reg_Forma_Pagamento, sQuery)
                sQuery = String.Empty

                If Reg_Forma_Pagamento.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Forma_Pagamento.Text = Reg_Forma_Pagamento.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed on both branches before the reference is dropped.
                Reg_Forma_Pagamento.Close()
                Reg_Forma_Pagamento = Nothing
            Else
                lbl_Forma_Pagamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The payment lookup reuses frm_PesqPadrao, tagged with the "_FrPagto" suffix.
    ''' </summary>
    Private Sub btn_Forma_Pagamento_Click(sender As Object, e As EventArgs) Handles btn_Forma_Pagamento.Click
        Try
            frm_Nome = Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The wallet field's focus, key and filter handlers follow the same pattern as the payment
    ''' method field.
    ''' </summary>
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    ''' <summary>
    ''' The search key calls btn_Carteira_Click, so the same lookup opens from the keyboard or the
    ''' button.
    ''' </summary>
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Characters are filtered through Numeros, like the other code fields.
    ''' </summary>
    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region


End Class
