' Builds the inventory text export, launches each export chosen in the option list, and handles
' the invoice-series field. Gerar_Arquivo_Inventario checks the date range, company and branch
' fields. It then copies the matching accounting entries into the user's TMP_LCTOCONTABIL table
' and passes each row's Post_Cd to Mivorio_Tributario.Inventario. btn_Executar_Click_1 clears
' TreeView, runs the routine tied to each checked option index, and shades the nodes marked as
' non-conformities. The txt_SerieNF handlers and btn_SerieNF_Click let the user type or search for
' a series and check it against EMPRESAS.
Partial Public Class frm_Integracao_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    Private Sub Gerar_Arquivo_Inventario()

        Dim Recordset_Aux001 As ADODB.Recordset
        Dim Texto_RecordSet_Aux001 As String

        Try

            ' Answering No leaves the routine before any field is checked or any table is touched.
            If MsgBox("Confirma a criação do Arquivo Textos do Inventário ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Sub

            End If

            'Validação dos Campos ...

            If Not IsDate(txt_DtInicial.Text) Then

                ' Each failed check only flags its control through Provider_Erro and does not
                ' leave, so every invalid field is marked before the single check below.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Inválida ...")

            End If

            If Not IsDate(txt_DtFinal.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data Inválida ...")

            End If

            If Not IsNumeric(txt_Empresa.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código Inválido ...")

            End If

            If Not IsNumeric(txt_Filial.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código Inválido ...")

            End If

            ' When Verifica_ErrorProvider returns True, the user is warned and focus goes to a
            ' flagged field through Seta_Foco_Erro before the routine returns.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Campos Obrgatórios não Informados ...", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Leitura dos Dados ..."

            Application.DoEvents()

            Dim Exclui_Tabela As ADODB.Recordset

            ' The TMP_LCTOCONTABIL table under the Codigo_Usuario schema is emptied first, so the
            ' insert below leaves only rows for this run.
            Exclui_Tabela = CnBanco.Execute("DELETE FROM " & Codigo_Usuario & ".TMP_LCTOCONTABIL")

            ' Copies LANCAMENTOSCONTABEIS rows whose DATALCTO lies in the inclusive range, with
            ' both bounds formatted as yyyy-MM-dd text, and whose FILIAL and EMPRESA match the
            ' typed codes.
            Exclui_Tabela = CnBanco.Execute("INSERT INTO " & Codigo_Usuario & ".TMP_LCTOCONTABIL " & _
                                            "SELECT * FROM LANCAMENTOSCONTABEIS WHERE " & _
                                            "DATALCTO  >= '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "' And " & _
                                            "DATALCTO  <= '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "' And " & _
                                            "FILIAL     = " & txt_Filial.Text & " And " & _
                                            "EMPRESA    = " & txt_Empresa.Text & " ")

            Dim Texto_RecordSetAux001 As String = ""

            Recordset_Aux001 = New ADODB.Recordset : With Recordset_Aux001

                .ActiveConnection = CnBanco

                ' A client-side cursor makes RecordCount available before the loop, and that count
                ' sets Nr_Registro and the progress bar maximum.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Rows whose DOCUMENTO is 'ABE' are left out of the export.
                Texto_RecordSetAux001 = "SELECT TMP_LCTOCONTABIL.* " & _
                                        "FROM " & Codigo_Usuario & ".TMP_LCTOCONTABIL " & _
                                        "WHERE TMP_LCTOCONTABIL.DOCUMENTO <> 'ABE' "

                .Open(Texto_RecordSetAux001, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                Texto_RecordSetAux001 = String.Empty

                ' An empty result skips generation and shows a warning instead.
                If .RecordCount > 0 Then

                    Nr_Registro = .RecordCount
                    ' The counter starts at 1, so the title shows the share of rows reached so
                    ' far. With 4 rows the first pass shows 25.00 % and the last shows 100.00 %.
                    Nr_Registro_Atual = 1

                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount

                    Application.DoEvents()

                    frm_Principal.st_Status.Text = "Gerando Arquivo do Inventário ..."

                    Application.DoEvents()

                    ' The extension is read once per run from
                    ' PARAMETROS_INTEGRACAO.EXTENSAO_INVENTARIO for the chosen company and branch,
                    ' and is reused for every row.
                    Dim Extencao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PARAMETROS_INTEGRACAO", "EXTENSAO_INVENTARIO", "EMPRESA = " & txt_Empresa.Text & " And FILIAL = " & txt_Filial.Text)

                    ' One Mivorio_Tributario instance serves every row of the loop.
                    Dim Mivorio_Arquivos_TXT As New Mivorio_Tributario

                    .MoveFirst()

                    Do While Not .EOF

                        Me.Text = "Gerando Arquivo ... " & Format((CDbl(Nr_Registro_Atual) / CDbl(Nr_Registro)) * 100, "###,##0.00") & " %..."

                        txt_Processados.Text = "Processando..." & CStr(Nr_Registro_Atual) & " de " & CStr(Nr_Registro) & " Alunos..." & _
                                               .Fields("Post_Cd").Value

                        ' DoEvents lets the title, label and progress bar repaint during a long
                        ' loop.
                        Application.DoEvents()

                        ' Each row leads to one call with no grouping, so a Post_Cd that appears
                        ' on several rows is passed several times.
                        Call Mivorio_Arquivos_TXT.Inventario(.Fields("Post_Cd").Value, txt_Empresa.Text, txt_Filial.Text, Extencao, False)

                        ProgressBar.Value = ProgressBar.Value + 1
                        Nr_Registro_Atual = Nr_Registro_Atual + 1

                        Application.DoEvents()


                        .MoveNext()

                    Loop

                    Dim Registro = MsgBox("Fim do Processo Gerou o Arquivo Textos do Inventário ... ", MsgBoxStyle.Information, My.Application.Info.Title)

                Else

                    MsgBox("Não Existem dados a serem Processados na 'Outras Saídas' ...", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                End If

                ' Close runs in both branches, before the recordset reference is cleared.
                .Close()

            End With

            Recordset_Aux001 = Nothing
            Recordset_Aux001 = Nothing

        Catch exception As Exception

            ' An error closes the recordset only if it is still open, then passes the message and
            ' the method name to Trata_Erros.
            If Recordset_Aux001 IsNot Nothing AndAlso Recordset_Aux001.State = ADODB.ObjectStateEnum.adStateOpen Then Recordset_Aux001.Close()

            Call Trata_Erros(exception.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the routine for each checked item of ckd_Opcoes in list order. Indexes 0 and 5 each run
    ''' two routines, and any index above 8 does nothing, so the mapping depends on the order of the
    ''' list items.
    ''' </summary>
    Private Sub btn_Executar_Click_1(sender As System.Object, e As System.EventArgs) Handles btn_Executar.Click

        ' Clearing first means the highlighting below applies only to nodes added during this run.
        TreeView.Nodes.Clear()

        For i As Integer = 0 To ckd_Opcoes.Items.Count - 1

            If ckd_Opcoes.GetItemChecked(i) = True Then

                If i = 0 Then

                    Call Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Diarios()
                    Call Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Transferencias()
                End If

                If i = 1 Then

                    Call Gerar_Arquivo_Saidas_Vendas()

                End If

                If i = 2 Then

                    Call Gerar_Arquivo_Saidas_Outras()

                End If

                If i = 3 Then

                    Call Gerar_Arquivo_Entradas_Compras()

                End If

                If i = 4 Then

                    Call Gerar_Arquivo_Entrada_Outras()

                End If

                If i = 5 Then

                    Call Gerar_Arquivo_Saidas_Cupom_Fiscal_REDUCAO_Z()
                    Call Gerar_Arquivo_Saidas_Cupom_Fiscal()

                End If

                If i = 6 Then

                    Call Gerar_Arquivo_Pessoa_Conta_Ctb_Cliente()

                End If

                If i = 7 Then

                    Call Gerar_Arquivo_Pessoa_Conta_Ctb_Fornecedor()

                End If

                If i = 8 Then

                    Call Gerar_Arquivo_Inventario()

                End If

            End If

        Next

        ' Only top-level nodes are checked. A node whose text begins with the 16 characters "Não
        ' Conformidade" gets a lavender background.
        For i As Integer = 0 To TreeView.Nodes.Count - 1

            If Mid(TreeView.Nodes(i).Text, 1, 16) = "Não Conformidade" Then

                TreeView.Nodes(i).BackColor = Color.Lavender

            End If

        Next

    End Sub

    Private Sub txt_SerieNF_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_SerieNF.GotFocus

        Call ComFocus(Me, txt_SerieNF, "Série da Nota Fiscal", 1)

    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_SerieNF.LostFocus

        Call SemFocus(Me, txt_SerieNF, 1)

    End Sub

    Private Sub txt_SerieNF_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress

        ' Numeros receives the key's character code and returns the code to keep. That code is
        ' converted back into the character that replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_SerieNF_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown

        Try

            ' Pressing the Cd_Campo_Pesq key opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then

                Me.btn_SerieNF_Click(sender, e)

            End If

        Catch exception As Exception

            Call Trata_Erros(exception.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    Private Sub txt_SerieNF_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating

        Try

            ' When the text equals txt_DescCampo, validation is skipped entirely.
            If txt_SerieNF.Text = txt_DescCampo Then

                Exit Sub

            End If
            ' Only numeric text is looked up, because it is placed unquoted in the query.
            ' Non-numeric or empty text clears the label and the error without cancelling.
            If IsNumeric(txt_SerieNF.Text) Then

                Dim TextoSQL As String
                Dim Recordset_Aux01 As New ADODB.Recordset : With Recordset_Aux01

                    .ActiveConnection = CnBanco

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    TextoSQL = "SELECT NOME, NF_SERIE " & _
                               "FROM EMPRESAS " & _
                               "WHERE NF_SERIE = " & txt_SerieNF.Text & " "

                    .Open(TextoSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                    TextoSQL = String.Empty

                    ' With no matching series the field is flagged, and e.Cancel keeps focus in
                    ' it.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_SerieNF, "Série Inválida ...")

                        e.Cancel = True

                    Else

                        ' The first matching row's NOME is shown, and passing an empty message
                        ' clears the flag.
                        lbl_SerieNF.Text = .Fields("Nome").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_SerieNF, "")

                    End If

                    .Close()

                End With

                Recordset_Aux01 = Nothing
                Recordset_Aux01 = Nothing

            Else

                lbl_SerieNF.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_SerieNF, "")

            End If

        Catch exception As Exception

            Call Trata_Erros(exception.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    Private Sub btn_SerieNF_Click(sender As System.Object, e As System.EventArgs) Handles btn_SerieNF.Click

        Try

            ' frm_Nome is set to this form's name before Centra_Pesquisa opens
            ' frm_PesqFilial_Serie_NF with "NF_SERIE".
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "NF_SERIE")

        Catch exception As Exception

            Call Trata_Erros(exception.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

End Class
