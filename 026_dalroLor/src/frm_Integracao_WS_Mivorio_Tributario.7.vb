' A form runs the export routines chosen in a checked list and validates the invoice series field
' it uses. The Execute click clears the tree view and walks the checked items by index, calling
' one or two generation routines for each. Afterwards it colors the tree nodes whose text starts
' with "PROCESSANDO ÁRVORE". The coupon routine checks the form fields through the shared
' ErrorProvider and runs a stored procedure followed by a SELECT from one of two views. It then
' sends each row's key to Mivorio_Tributario.LctoFisSai_CupomFiscal. Queries run on the shared
' CnBanco connection, and progress is tracked in the shared Nr_Registro and Nr_Registro_Atual
' counters.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Management

Partial Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

#Region " INTEGRAÇÃO MIVORIO P/ WEB SERVICE "


    ''' <summary>
    ''' Checked items run in list order, so several checked options run one after another in a
    ''' single click.
    ''' </summary>
    Private Sub btn_Executar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        ' Clearing first means the final coloring pass only sees nodes added during this run.
        TreeView.Nodes.Clear()

        ' The option-to-routine mapping is purely by index: reordering ckd_Opcoes items changes
        ' which routine runs, and items past index 8 do nothing.
        For I = 0 To ckd_Opcoes.Items.Count - 1
            If ckd_Opcoes.GetItemChecked(I) Then

                '1
                If I = 0 Then
                    Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Diarios()
                    Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Transferencias()
                End If

                '2
                If I = 1 Then
                    Gerar_Arquivo_Saidas_Vendas()
                End If

                '3
                If I = 2 Then
                    Gerar_Arquivo_Saidas_Outras()
                End If

                '4
                If I = 3 Then
                    Gerar_Arquivo_Entradas_Compras()
                End If

                '5
                If I = 4 Then
                    Gerar_Arquivo_Entrada_Outras()
                End If

                '6
                If I = 5 Then
                    ' The REDUCAO_Z file is generated before the individual coupon file.
                    Gerar_Arquivo_Saidas_Cupom_Fiscal_REDUCAO_Z()
                    Gerar_Arquivo_Saidas_Cupom_Fiscal()
                End If

                '7
                If I = 6 Then
                    Gerar_Arquivo_Pessoa_Conta_Ctb_Cliente()
                End If

                '8
                If I = 7 Then
                    Gerar_Arquivo_Pessoa_Conta_Ctb_Fornecedor()
                End If

                '9
                If I = 8 Then
                    Gerar_Arquivo_Inventario()
                End If

            End If
        Next

        '---------------------------------------------------------------------------------------------------
        'PINTAR
        For I = 0 To TreeView.Nodes.Count - 1
            ' The first 18 characters are compared, which is exactly the length of "PROCESSANDO
            ' ÁRVORE"; shorter node texts never match.
            If Mid(TreeView.Nodes(I).Text, 1, 18) = "PROCESSANDO ÁRVORE" Then
                TreeView.Nodes(I).BackColor = Color.Lavender
            End If
        Next
    End Sub

    Private Sub txt_SerieNF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.GotFocus
        ComFocus(Me, txt_SerieNF, "Sér", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.LostFocus
        SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        ' The typed character is converted to its code, passed through Numeros, and the returned
        ' code replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            ' The search key reuses the button's click handler, with the text box as sender.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SerieNF_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_SerieNF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        Dim ssql As String

        Try
            ' When the box still holds the txt_DescCampo text, validation is skipped and the label
            ' and error provider are left as they were.
            If txt_SerieNF.Text = txt_DescCampo Then Exit Sub

            '--------------------------------------------------------------------------------------------------------------
            If IsNumeric(txt_SerieNF.Text) = True Then
                ' Only numeric text is looked up; any other text, including empty, clears the
                ' label and the error and is accepted.
                Dim RSet As New ADODB.Recordset
                With RSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3 'CursorLocationEnum.adUseClient

                    ' The series is compared as a quoted string; the client-side cursor set above
                    ' gives a usable RecordCount.
                    ssql = "SELECT DESC_SERIE FROM SERIES_NOTA_FISCAL WHERE NUMERO_SERIE = " & "'" & txt_SerieNF.Text & "'"
                    .Open(ssql, , 2, 1) 'CursorTypeEnum.adOpenDynamic , LockTypeEnum.adLockOptimistic

                    ssql = String.Empty
                    ' No matching series sets the error and cancels validation, so focus stays in
                    ' the box; otherwise the first row's DESC_SERIE fills the label.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série não cadastrada.")
                        e.Cancel = True
                    Else
                        lbl_SerieNF.Text = CStr(.Fields("DESC_SERIE").Value)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "")
                    End If

                    .Close()
                    RSet = Nothing
                End With
            Else
                lbl_SerieNF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "")

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_SerieNF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_SerieNF.Click
        Try
            ' Stores this form's name in the shared frm_Nome before Centra_Pesquisa opens the
            ' series search form.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "Série de Notas Fiscais")

        Catch ex As Exception
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


#End Region

#Region " 6"

    Private Sub Gerar_Arquivo_Saidas_Cupom_Fiscal()
        Dim ssql As String
        Dim ssql_Consulta As String
        Try

            ' Answering No exits before any field is checked.
            If MsgBox("Confirma GERAÇÃO do arquivo de Cupom Fiscal ? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' None of these checks exits on its own, so every invalid field gets its message
            ' before the single check below.
            If IsDate(txt_DtInicial.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data não informada.")

            If IsDate(txt_DtFinal.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data não informada.")

            If IsNumeric(txt_Empresa.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código não informado.")

            If IsNumeric(txt_Filial.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código não informado.")

            ' The entity code is required when grouping index 1 is selected or the entity box is
            ' enabled.
            If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 1 Or txt_Entidade.Enabled = True Then
                If IsNumeric(txt_Entidade.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código não informado.")
            End If

            ' Any error registered on this form stops the export and sends focus through
            ' Seta_Foco_Erro.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem erros que deverão ser corrigidos antes de CONTINUAR.", 48, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------
            ssql = "EXEC SP_SPED_LCTOFISSAI_CUPOMFISCAL "
            ' All parameters are sent as quoted strings, with dates reformatted to yyyyMMdd.
            ssql = ssql & " @CODIGO_FILIAL = " & "'" & txt_Filial.Text & "'" & "," & _
                          " @CODIGO_EMPRESA = " & "'" & txt_Empresa.Text & "'"
            ssql = ssql & ", @DT_INICIAL = " & "'" & Format(CDate(txt_DtInicial.Text), "yyyyMMdd") & "'" & "," & _
                          " @DT_FINAL = " & "'" & Format(CDate(txt_DtFinal.Text), "yyyyMMdd") & "' "

            ' The document range is sent only when the final number is numeric; the initial number
            ' goes as typed, quotes doubled, even if blank.
            If IsNumeric(txt_NrDocumento_Final.Text) = True Then
                ssql = ssql & ", @NR_NOTA_INICIAL = " & "'" & Replace(txt_NrDocumento_Inicial.Text, "'", "''") & "'" & "," & _
                              " @NR_NOTA_FINAL = " & "'" & txt_NrDocumento_Final.Text & "'"
            End If

            '-----------------------------------------------------------------------------------
            'BUSCAR INFORMACOES P/ GRAVAR                
            Dim RSet As New ADODB.Recordset
            With RSet
                .ActiveConnection = CnBanco
                .CursorLocation = 3 'CursorLocationEnum.adUseClient
                ' SET NOCOUNT ON keeps the procedure's row-count messages from becoming extra
                ' results, so the recordset opens on the SELECT. Index 0 reads the detailed view;
                ' any other index reads the summarized REDZ view. Both sort by their second
                ' column.
                If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
                    ssql_Consulta = "SET NOCOUNT ON " & ssql & " SELECT *, ORDER_BY = 1 FROM VIEW_LCTOFISSAI_CUPOMFISCAL ORDER BY 2"
                Else
                    ssql_Consulta = "SET NOCOUNT ON " & ssql & " SELECT *, ORDER_BY = 2 FROM VIEW_SPED_LCTOFISSAI_CUPOMFISCAL_RESUMIDO_REDZ ORDER BY 2"
                End If

                .Open(ssql_Consulta, , 2, 1) 'CursorTypeEnum.adOpenDynamic , LockTypeEnum.adLockOptimistic
                Try

                    ssql_Consulta = String.Empty
                    ' With the client-side cursor RecordCount is exact; zero rows shows the
                    ' no-data message instead of processing.
                    If .RecordCount > 0 Then
                        Nr_Registro = .RecordCount
                        Nr_Registro_Atual = 1

                        ProgressBar.Visible = True
                        ProgressBar.Value = 0
                        ' The maximum equals the row count and the loop adds one per row, so Value
                        ' ends exactly at Maximum.
                        ProgressBar.Maximum = .RecordCount

                        System.Windows.Forms.Application.DoEvents()
                        ' One Mivorio_Tributario instance is reused for every row.
                        Dim wsaida As New Mivorio_Tributario
                        .MoveFirst()
                        Do While Not .EOF
                            ' The percentage is computed before the row is processed: on row 3 of
                            ' 8 the title shows 3/8*100 = 37.50%, and it reads 100.00% while the
                            ' last row is still running.
                            Me.Text = "Informações de Web Service Mivorio -> " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "#,##0.00") & "%"
                            If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
                                txt_Processados.Text = "Registro " & Nr_Registro_Atual & " de " & Nr_Registro & " - " & .Fields("CODIGO_LCTO").Value
                            Else
                                txt_Processados.Text = "Registro " & Nr_Registro_Atual & " de " & Nr_Registro & " - REDUÇÃO Z - " & .Fields("ORDER_BY").Value
                            End If
                            ' DoEvents lets the title, text box and progress bar repaint during
                            ' the long loop.
                            System.Windows.Forms.Application.DoEvents()

                            ' Detailed mode passes CODIGO_LCTO with False, False and an empty
                            ' string; summarized mode passes the row's ORDER_BY with True and the
                            ' entity code.
                            If cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
                                wsaida.LctoFisSai_CupomFiscal(CInt(.Fields("CODIGO_LCTO").Value), False, False, "")
                            Else
                                wsaida.LctoFisSai_CupomFiscal(CInt(.Fields("ORDER_BY").Value), False, True, txt_Entidade.Text)
                            End If

                            ProgressBar.Value = ProgressBar.Value + 1

                            Nr_Registro_Atual += 1

                            System.Windows.Forms.Application.DoEvents()
                            .MoveNext()
                        Loop
                        MsgBox("Processamento Concluído", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        MsgBox("Não há dados a serem processados.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If

                Finally
                ' Finally closes the recordset even when a call throws; the outer Catch then
                ' reports the error and the remaining rows are not processed.
                .Close()
                End Try
                RSet = Nothing
            End With

        Catch ex As Exception
            ' The reported message carries the method name so the failing routine can be
            ' identified.
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
