' Lets the user set or clear the consumption state code (UF) on one record in one of three note
' tables, chosen by the form that opened this one. Load copies the caller's name from the shared
' frm_Nome before anything else can change it. Validating txt_UF looks the numeric code up in the
' states table and shows the state name in lbl_UF or flags an error. Confirm calls Atualizar_UF(0)
' to write the code and Limpar calls Atualizar_UF(1) to write NULL. Both read the record key from
' the caller form's lbl_Cod and then dispose this form.
Imports ADODB

Public Class frm_UF_Consumo_Produto_NF
    ''' <summary>
    ''' Name of the form that opened this one. Atualizar_UF uses it to choose the table and key
    ''' column, so it must keep the value from load time.
    ''' </summary>
    Dim frm_Chamou_Detalhamento As String = ""

    Private Sub frm_UF_Consumo_Produto_NF_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frm_UF_Consumo_Produto_NF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frm_UF_Consumo_Produto_NF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' This copy must happen at load. btn_UF_Click later sets frm_Nome to
            ' "frm_UF_Consumo_Produto_NF_Estados", and reading frm_Nome at update time would then
            ' match none of the three cases.
            frm_Chamou_Detalhamento = frm_Nome

            Dim String_Splitada() As String = Split(txt_DescCampo, ";")

            Call Carrega_Configuracoes_Formulario(Me)

            Call Habilita_Campo(1, Me)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 writes the text of txt_UF to CD_ESTADO_CONSUMO_MATERIAL, and any other value
    ''' writes NULL. Each branch asks for confirmation first, and answering No leaves the database
    ''' untouched.
    ''' </summary>
    Private Sub Atualizar_UF(ByVal Comando As Integer)
        Try
            If Comando = 0 Then

                If MsgBox("CONFIRMA ATUALIZAR UF DE CONSUMO DO LANÇAMENTO?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
                ' DoEvents repaints the status bar before the update runs on this thread.
                Application.DoEvents()

                Select Case frm_Chamou_Detalhamento
                    Case "frm_Notas_Faturamento"
                        ' Single quotes in the UF text are doubled so the value stays inside its
                        ' SQL literal. The key is appended unquoted from the caller's lbl_Cod, so
                        ' that label must hold a numeric code. GravarMD5 then gets the same WHERE
                        ' condition and table name.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_ESTADO_CONSUMO_MATERIAL = '" & txt_UF.Text.Replace("'", "''") & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        GravarMD5($"CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
                    Case "frm_Outras_Notas"
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_ESTADO_CONSUMO_MATERIAL = '" & txt_UF.Text.Replace("'", "''") & "' WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)
                        GravarMD5($"CD_NOTA = {frm_Outras_Notas.lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS", "")
                    Case "frm_NotaFiscal_Entrada"
                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET CD_ESTADO_CONSUMO_MATERIAL = '" & txt_UF.Text.Replace("'", "''") & "' WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text)
                End Select


            Else

                If MsgBox("CONFIRMA LIMPAR UF DE CONSUMO DO LANÇAMENTO?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
                Application.DoEvents()

                Select Case frm_Chamou_Detalhamento
                    Case "frm_Notas_Faturamento"
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_ESTADO_CONSUMO_MATERIAL = NULL WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        GravarMD5($"CD_LANCAMENTO = {frm_Notas_Faturamento.lbl_Cod.Text}", "TBL_NOTAS_FATURAMENTO", "")
                    Case "frm_Outras_Notas"
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_ESTADO_CONSUMO_MATERIAL = NULL WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)
                        GravarMD5($"CD_NOTA = {frm_Outras_Notas.lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS", "")
                    Case "frm_NotaFiscal_Entrada"
                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET CD_ESTADO_CONSUMO_MATERIAL = NULL WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text)
                End Select

            End If

            MsgBox("DADOS ATUALIZADOS COM SUCESSO!", vbInformation, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."
            ' The form is disposed only after a successful update. If an exception occurs,
            ' Trata_Erros runs and the form stays open.
            MyBase.Dispose()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_UF_Click(sender As Object, e As System.EventArgs) Handles btn_Limpar_UF.Click
        Atualizar_UF(1)
    End Sub

    Private Sub cmd_Confirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Confirmar.Click
        Try

            ' Only a numeric code is written. An empty or non-numeric box makes the click do
            ' nothing, so clearing must go through btn_Limpar_UF.
            If Not IsNumeric(txt_UF.Text) Then
                Exit Sub
            End If

            Call Atualizar_UF(0)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Cancelar.Click
        Close()
    End Sub

    Private Sub txt_UF_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_UF.GotFocus
        Call ComFocus(Me, txt_UF, "Código do Estado / UF do Veiculo.", 1)
    End Sub

    Private Sub txt_UF_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_UF.LostFocus
        Call SemFocus(Me, txt_UF, 1)
    End Sub

    Private Sub txt_UF_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_UF.KeyDown
        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same state lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_UF_Click(sender, e)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF.KeyPress
        ' Each typed character is passed by its code through Numeros, and the returned code
        ' replaces the keystroke before the box sees it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_UF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating
        Try

            ' When the box holds exactly txt_DescCampo, validation is skipped and the label and
            ' error icon are left as they are.
            If txt_UF.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_UF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                System.Windows.Forms.Application.DoEvents()

                Dim Pesquisa_RecordSet As New ADODB.Recordset
                With Pesquisa_RecordSet

                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives a true RecordCount for the zero-row test below. A
                    ' server-side cursor can report -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code goes in unquoted, so typing 35 produces "... WHERE CD_ESTADO = 35".
                    ' The IsNumeric check above keeps this a number.
                    Dim txt_SQL As String = "SELECT DS_ESTADO FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & txt_UF.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Pesquisa_RecordSet, txt_SQL)

                    txt_SQL = String.Empty

                    ' With no matching state, the error icon is shown and e.Cancel keeps focus in
                    ' txt_UF until a valid code is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_UF.Text = .Fields("DS_ESTADO").Value

                        ' An empty message removes any error icon left by an earlier failed
                        ' lookup.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Pesquisa_RecordSet = Nothing
            Else
                ' Non-numeric or empty text clears the state name and the error, so the field can
                ' be left without a lookup.
                lbl_UF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_UF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_UF.Click
        Try
            ' The lookup form receives its caller through the shared frm_Nome. This overwrites
            ' that value, which is why Load saved it in frm_Chamou_Detalhamento.
            frm_Nome = Me.Name & "_Estados"

            ' Opens the generic three-column search form with "frm_Estados" as its target.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
