' Windows form that exports accounting entries of the Mivorio business system for one company and
' date period to the tax side through Mivorio_Tributario. On load it copies the current company
' and branch codes and the period shown on frm_Principal into its fields and looks up their names.
' Each export routine asks for confirmation, flags bad fields with the shared ErrorProvider,
' queries a database view for the company and period, and hands each row's data column to a
' Mivorio_Tributario method. While doing so it updates the caption, a status text box and the
' progress bar. The remaining handlers filter keystrokes, validate the dates, open the company
' search from a key, and open generated files chosen in the tree.
Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Images and saved form settings are applied first, then the global Codigo_Empresa and
    ''' Codigo_Filial are copied into the fields. The branch name is looked up only inside the
    ''' company check, so it also needs a numeric company code.
    ''' </summary>
    Private Sub frm_Integracao_WS_Mivorio_Tributario_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            txt_Empresa.Text = Codigo_Empresa
            txt_Filial.Text = Codigo_Filial

            If IsNumeric(txt_Empresa.Text) Then
                ' The numeric check keeps the concatenated filter a plain number before it reaches
                ' Busca_Campo_Tabela.
                lbl_Empresa.Text = Busca_Campo_Tabela(Me.Name, "EMPRESA", "nm_Empresa", "Cd_Empresa = " & txt_Empresa.Text, "")

                If IsNumeric(txt_Filial.Text) Then
                    ' Branch codes are filtered together with the company code, so the same branch
                    ' code under another company is not matched.
                    lbl_Filial.Text = Busca_Campo_Tabela(Me.Name, "FILIAL", "nm_Filial", "Cd_Filial = " & txt_Filial.Text & " AND Cd_Empresa = " & txt_Empresa.Text, "")
                End If
            End If

            ' The main form's period text holds two 10-character dates around a 3-character
            ' separator. Characters 1–10 give the start date, and Mid from position 14 gives the
            ' end date; the length of 24 runs past the end, so Mid just returns the rest of the
            ' text.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

        Catch ex As Exception
            ' Every handler here reports the exception message joined with the running method's
            ' name to Trata_Erros.
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar icons are picked by position in img_Menus, so reordering that image list changes
    ''' which icon each button shows.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = img_Menus
            btn_Ajuda.Image = img_Menus.Images.Item(7)
            btn_Executar.Image = img_Menus.Images.Item(20)
            btn_Sair.Image = img_Menus.Images.Item(9)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, validates the dates and company, and reads the daily entries for the
    ''' company and period. Each row's Dados value is then passed to Mivorio_Tributario while
    ''' progress is shown.
    ''' </summary>
    Private Sub Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Diarios()
        ' Declared outside the Try so that the Catch block can still close the recordset if it was
        ' opened.
        Dim RsT_Tmp As ADODB.Recordset = Nothing
        Try

            Dim SQL As String
            Dim Sql_Tmp As String

            Dim Rst As ADODB.Recordset

            Dim xlq_Tributario As Mivorio_Tributario

            If MsgBox("Esta rotina irá gerar os Arquivos Referente os Lançamentos Diários do Sistema Mivorio Empresarial com o período dos documentos para o tributario, para futura integração." & vbCrLf &
                  "Deseja continuar esta rotina ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' All three checks run before any exit, so every invalid field is marked at once;
            ' Verifica_ErrorProvider then decides whether to stop.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(ErrorProvider, txt_DtInicial, msg_001)

            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(ErrorProvider, txt_DtFinal, msg_002)

            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(ErrorProvider, txt_Empresa, "Informe a Empresa.")

            If Verifica_ErrorProvider(Me, ErrorProvider) = True Then
                MsgBox(msg_012, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(ErrorProvider, Me)
                Exit Sub
            End If

            Sql_Tmp = vbNullString
            Sql_Tmp = Sql_Tmp & "WHERE a.Cd_Empresa = " & txt_Empresa.Text & vbCrLf
            ' CDate parses the typed dates and Format rewrites them as MM/dd/yyyy literals for the
            ' SQL text. The company text is inserted unquoted, which relies on the numeric check
            ' above.
            Sql_Tmp = Sql_Tmp & "  AND a.Dt_Lancamento_Contabil BETWEEN '" & Format(CDate(txt_DtInicial.Text), "MM/dd/yyyy") & "' AND '" & Format(CDate(txt_DtFinal.Text), "MM/dd/yyyy") & "';"

            RsT_Tmp = New ADODB.Recordset
            With RsT_Tmp
                .ActiveConnection = CnBanco
                ' 3 is the ADO client-side cursor; with it, RecordCount returns the real row count
                ' used for the progress bar instead of -1.
                .CursorLocation = 3
            End With

            SQL = "Select * from Recordset_Lancamentos_Diarios_Mivorio_Tributario a " & Sql_Tmp

            RsT_Tmp.Open(SQL, , 2, 1)

            SQL = String.Empty

            ' An empty result only shows msg_009. No Mivorio_Tributario is created and no
            ' progress is shown.
            If RsT_Tmp.RecordCount > 0 Then

                ' Nr_Registro and Nr_Registro_Atual are not declared in this method, so they are
                ' state shared outside it. The counter starts at 1 so the caption already counts
                ' the row being processed: with 4 rows, the first pass shows 25.00% and the last
                ' shows 100.00%.
                Nr_Registro = RsT_Tmp.RecordCount
                Nr_Registro_Atual = 1
                ProgressBar.Visible = True
                ProgressBar.Value = 0
                ProgressBar.Maximum = RsT_Tmp.RecordCount
                Application.DoEvents()

                xlq_Tributario = New Mivorio_Tributario

                RsT_Tmp.MoveFirst()

                Call Loading_Inicia()

                While Not RsT_Tmp.EOF

                    ' Format "00.00" gives two decimals; for example, 1 of 3 rows gives 33.33.
                    Me.Text = "Integração para Arquivamento Tributario (Empresarial) - " & Format(Nr_Registro_Atual / Nr_Registro * 100, "00.00") & "% " & " Processados..."
                    txt_Processados.Text = "Processando Registro " & Nr_Registro_Atual & " de " & Nr_Registro & " - " & RsT_Tmp.Fields("Dados").Value

                    ' DoEvents lets the caption and status text repaint before the possibly slow
                    ' export call. It also lets the form handle other input while the loop runs.
                    Application.DoEvents()

                    ' One call per row, passing that row's Dados value unchanged.
                    xlq_Tributario.LctoCtb_Lancamentos_Diarios(RsT_Tmp.Fields("Dados").Value, False, True)

                    ' The bar reaches its Maximum, which equals RecordCount, exactly after the
                    ' last row.
                    ProgressBar.Value += 1
                    Nr_Registro_Atual += 1

                    Application.DoEvents()

                    RsT_Tmp.MoveNext()

                End While

                ' Ends the loading indicator started by Loading_Inicia before the loop.
                Call Loading_Fim()

                MsgBox("Processo Concluido com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)

            Else
                MsgBox(msg_009, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            ' Closes the recordset on both the found and empty paths.
            RsT_Tmp.Close()

            Rst = Nothing
            RsT_Tmp = Nothing

        Catch ex As Exception
            ' Bit 1 of State is ADO's open flag, so Close is called only on a recordset that
            ' actually opened.
            If RsT_Tmp IsNot Nothing AndAlso (RsT_Tmp.State And 1) = 1 Then
                RsT_Tmp.Close()
            End If
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the daily-entries export, but it reads the transfers view, filters on
    ''' Dt_Lancamento_Transferencia, and passes each row's Dados_Transferencia to
    ''' LctoCtb_Lancamentos_Diarios_Transferencias. Here the recordset is declared inside the Try,
    ''' and the Catch block does not close it.
    ''' </summary>
    Private Sub Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Transferencias()
        Try

            Dim SQL As String
            Dim Sql_Tmp As String

            Dim Rst As ADODB.Recordset
            Dim RsT_Tmp As ADODB.Recordset

            Dim xlq_Tributario As Mivorio_Tributario

            If MsgBox("Esta rotina irá gerar os Arquivos Referente aos Lançamentos Manuais de Transferência do Sistema Mivorio Empresarial com o período dos documentos para o tributario, para futura integração." & vbCrLf &
                  "Deseja continuar esta rotina ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(ErrorProvider, txt_DtInicial, msg_001)

            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(ErrorProvider, txt_DtFinal, msg_002)

            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(ErrorProvider, txt_Empresa, "Informe a Empresa.")

            If Verifica_ErrorProvider(Me, ErrorProvider) = True Then
                MsgBox(msg_012, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(ErrorProvider, Me)
                Exit Sub
            End If

            Sql_Tmp = vbNullString
            Sql_Tmp = Sql_Tmp & "WHERE a.Cd_Empresa = " & txt_Empresa.Text & vbCrLf
            ' Dates are rewritten as MM/dd/yyyy literals, as in the daily-entries query.
            Sql_Tmp = Sql_Tmp & "  AND a.Dt_Lancamento_Transferencia BETWEEN '" & Format(CDate(txt_DtInicial.Text), "MM/dd/yyyy") & "' AND '" & Format(CDate(txt_DtFinal.Text), "MM/dd/yyyy") & "';"

            RsT_Tmp = New ADODB.Recordset
            With RsT_Tmp
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            SQL = "Select * from Recordset_Lancamentos_Transferencias_Mivorio_Tributario a " & Sql_Tmp

            RsT_Tmp.Open(SQL, , 2, 1)

            SQL = String.Empty

            If RsT_Tmp.RecordCount > 0 Then

                Nr_Registro = RsT_Tmp.RecordCount
                Nr_Registro_Atual = 1
                ProgressBar.Visible = True
                ProgressBar.Value = 0
                ProgressBar.Maximum = RsT_Tmp.RecordCount
                Application.DoEvents()

                xlq_Tributario = New Mivorio_Tributario

                RsT_Tmp.MoveFirst()

                Call Loading_Inicia()

                While Not RsT_Tmp.EOF

                    Me.Text = "Integração para Arquivamento Tributario (Empresarial) - " & Format(Nr_Registro_Atual / Nr_Registro * 100, "00.00") & "% " & " Processados..."
                    txt_Processados.Text = "Processando Registro " & Nr_Registro_Atual & " de " & Nr_Registro & " - " & RsT_Tmp.Fields("Dados_Transferencia").Value

                    Application.DoEvents()

                    ' Each row's Dados_Transferencia value is passed unchanged, one call per row.
                    xlq_Tributario.LctoCtb_Lancamentos_Diarios_Transferencias(RsT_Tmp.Fields("Dados_Transferencia").Value, False, True)

                    ProgressBar.Value += 1
                    Nr_Registro_Atual += 1

                    Application.DoEvents()

                    RsT_Tmp.MoveNext()

                End While

                Call Loading_Fim()

                MsgBox("Processo Concluido com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)

            Else
                MsgBox(msg_009, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            RsT_Tmp.Close()

            Rst = Nothing
            RsT_Tmp = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the text of the root-level node at the selected node's index. It acts only when that
    ''' text starts with the 16 characters "Arquivos_Gerados" and opens the rest of the text through
    ''' the shell.
    ''' </summary>
    Private Sub TreeView_DoubleClick(sender As Object, e As System.EventArgs) Handles TreeView.DoubleClick
        Dim Lista() As String
        Dim Path As String

        If TreeView.SelectedNode Is Nothing Then Exit Sub

        If Mid(TreeView.Nodes.Item(TreeView.SelectedNode.Index).Text, 1, 16) <> "Arquivos_Gerados" Then Exit Sub

        ' Split on the marker: element 1 is the text after the first marker up to any second one.
        ' For "Arquivos_Gerados x.txt" that is " x.txt", including the leading space.
        Lista = Split(TreeView.Nodes.Item(TreeView.SelectedNode.Index).Text, "Arquivos_Gerados")

        Path = Lista(1)

        Try
            ' Process.Start hands the path to the shell, so the file opens in whatever program is
            ' associated with it.
            Call System.Diagnostics.Process.Start(Path)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Instead of closing directly, the button sends the key named by
            ' Busca_Descricao_Tecla(Cd_Sair), wrapped in braces for SendKeys. The form's key
            ' handling for that key then performs the exit.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.GotFocus
        ' ComFocus on entry and SemFocus on exit form the focus pair used by each input field
        ' here.
        Call ComFocus(txt_DtInicial)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' The typed character is replaced by whatever Numeros returns for its code, so Numeros
        ' decides which keys reach the date box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            ' An empty date is flagged but validation is not cancelled, so focus can still leave.
            ' Text made only of spaces reaches the inner Else branch and clears the end date
            ' instead.
            If txt_DtInicial.Text = "" Then
                Call Provider_Erro(ErrorProvider, txt_DtInicial, "Informe a Data Inicial.")
                Exit Sub
            Else
                If Trim(txt_DtInicial.Text) <> "" Then
                    ' When Format_Data rejects the text, Cancel keeps focus in the field until it
                    ' is corrected.
                    If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' After a valid start date, an end date that is missing or invalid is set
                    ' equal to it, giving a one-day period.
                    If Not IsDate(txt_DtFinal.Text) Then txt_DtFinal.Text = txt_DtInicial.Text
                Else
                    txt_DtFinal.Text = ""
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(txt_DtFinal)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            ' Same checks as the start date. Text made only of spaces clears this field itself.
            If txt_DtFinal.Text = "" Then
                Call Provider_Erro(ErrorProvider, txt_DtFinal, "Informe a Data Final.")
                Exit Sub
            Else
                If Trim(txt_DtFinal.Text) <> "" Then
                    If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    If Not IsDate(txt_DtFinal.Text) Then txt_DtFinal.Text = txt_DtFinal.Text
                Else
                    txt_DtFinal.Text = ""
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.GotFocus
        Try
            ' Unlike the date fields, the company field passes 1 as ComFocus's third argument.
            Call ComFocus(txt_Empresa, , 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.LostFocus
        Try
            Call SemFocus(txt_Empresa, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The same Numeros filter used on the date boxes is applied to the company code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' Pressing the key configured in Cd_Campo_Pesq opens the company search by calling
            ' btn_Empresa_Click directly with this KeyEventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Empresa_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & "." & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
