' Drives a contract maintenance screen. Show and clear reset the fields through shared helpers,
' and the exit and search buttons work by sending keyboard keys. The all and none buttons tick or
' untick the update column of the grid on the visible tab. After the user confirms, the execute
' button walks dgv_Nota and writes each ticked row's readjustment year and new service value to
' the database, with a log row and a history row for each changed value. Values such as
' Codigo_Usuario, Codigo_Filial, Codigo_Empresa, frm_Nome, Codigo_Pesquisado and the CnBanco
' connections are read or set here but live outside this class.
Partial Public Class frm_Contratos_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once the form is first displayed. Formata_Campos is called before Habilita_Campo(1,
    ''' Me), the same order btn_Limpar_Click ends with, so both paths finish with the same pair of
    ''' calls.
    ''' </summary>
    Private Sub frm_Contratos_Manutencao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Formata_Campos()
            Call Habilita_Campo(1, Me)

        Catch ex As Exception
            ' Every handler reports errors the same way: the exception text, plus the name of the
            ' running method found through reflection (here "frm_Contratos_Manutencao_Shown"),
            ' plus the form name, all passed to Trata_Erros.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                                                          Me.Name,
                                                                                                          Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Does not run exit logic directly. It sends the key that Busca_Descricao_Tecla
            ' describes for Cd_Sair, wrapped in braces as SendKeys needs for named keys (a
            ' description such as ESC becomes "{ESC}"). Whatever handles that key on the form then
            ' does the work.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                                                          Me.Name,
                                                                                                          Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try

            ' Reset order matters: Type_Cast and Formata_Campos run first, so the branch default
            ' written below is not overwritten by them.
            Type_Cast(Me)
            Formata_Campos()

            ' The branch code comes back from Codigo_Filial. The description lookup runs only when
            ' that text is numeric, because it is joined unquoted into the WHERE clause. For
            ' example, branch 3 with company 1 gives "CD_FILIAL = 3 AND CD_EMPRESA = 1". With
            ' empty or non-numeric text, lbl_Filial keeps whatever the earlier calls left in it.
            txt_Filial.Text = Codigo_Filial
            If IsNumeric(txt_Filial.Text) Then
                lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

            Call Habilita_Campo(1, Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                                                          Me.Name,
                                                                                                          Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This handler is wired to btn_Faturar.Click. DefaultButton2 makes No the default, so pressing
    ''' Enter on the prompt cancels. Only a Yes answer reaches Atualizar_Contrato.
    ''' </summary>
    Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Faturar.Click
        Try

            If MsgBox("Confirma Executar a Atualização dos Contratos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Atualizar_Contrato()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                                                          Me.Name,
                                                                                                          Nothing)
        End Try
    End Sub

    Private Sub dgv_Nota_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Nota.DoubleClick

        If dgv_Nota.RowCount <= 0 Then Exit Sub

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Same key-forwarding approach as btn_Sair_Click, using the key for Cd_Pesquisar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                                                          Me.Name,
                                                                                                          Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try

            ' Acts only on the grid of the selected tab. Index 0 uses dgv_Nota and its X_ATUALIZAR
            ' column, and index 1 uses dgvHorasContrato and its xAtualizar column. Any other tab
            ' does nothing, and each column name must match its grid exactly.
            If tab_Principal.SelectedIndex = 0 Then
                If dgv_Nota.RowCount <= 0 Then Exit Sub

                'Marca ou desmarca grid
                frm_Principal.st_Status.Text = "Aguarde... Marcando Registros."
                ' DoEvents lets the status bar repaint with the waiting message before the loop
                ' holds the UI thread.
                Application.DoEvents()
                ' The RowCount guard above means this loop always starts with at least one row;
                ' each row's check cell is set to True.
                For intLin As Int32 = 0 To dgv_Nota.RowCount - 1
                    dgv_Nota.Rows(intLin).Cells("X_ATUALIZAR").Value = True
                Next
                Application.DoEvents()
            ElseIf tab_Principal.SelectedIndex = 1 Then
                If dgvHorasContrato.RowCount <= 0 Then Exit Sub

                'Marca ou desmarca grid
                frm_Principal.st_Status.Text = "Aguarde... Marcando Registros."
                Application.DoEvents()
                For intLin As Int32 = 0 To dgvHorasContrato.RowCount - 1
                    dgvHorasContrato.Rows(intLin).Cells("xAtualizar").Value = True
                Next
                Application.DoEvents()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try

            ' Mirrors btn_Todos_Click on the same tabs and columns, writing False to clear every
            ' tick.
            If tab_Principal.SelectedIndex = 0 Then
                If dgv_Nota.RowCount <= 0 Then Exit Sub

                'Marca ou desmarca grid
                frm_Principal.st_Status.Text = "Aguarde... Desmarcando Registros."
                Application.DoEvents()
                For intLin As Int32 = 0 To dgv_Nota.RowCount - 1
                    dgv_Nota.Rows(intLin).Cells("X_ATUALIZAR").Value = False
                Next
                Application.DoEvents()
            ElseIf tab_Principal.SelectedIndex = 1 Then
                If dgvHorasContrato.RowCount <= 0 Then Exit Sub

                'Marca ou desmarca grid
                frm_Principal.st_Status.Text = "Aguarde... Desmarcando Registros."
                Application.DoEvents()
                For intLin As Int32 = 0 To dgvHorasContrato.RowCount - 1
                    dgvHorasContrato.Rows(intLin).Cells("xAtualizar").Value = False
                Next
                Application.DoEvents()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Reads only dgv_Nota, so ticks on the dgvHorasContrato tab are not used here. For each ticked
    ''' row it may update the readjustment year. Then, by service type, and only when the value
    ''' changed, it updates the value table, writes an audit log row and adds a history row. Each
    ''' statement is executed on its own.
    ''' </summary>
    Private Sub Atualizar_Contrato()
        Try
            ' Holds the form code for the log row; it is looked up again for every row that
            ' changes.
            Dim lsCD_FORMULARIO As String = String.Empty

            ' EndEdit commits the cell being edited, such as a checkbox just clicked or a value
            ' just typed. Without it, the loop below could read that cell's old value.
            dgv_Nota.EndEdit()
            Ds_Nota.Tables(0).GetChanges()

            ' The loading indicator started here is closed by Loading_Fim on both the success and
            ' the error path.
            Call Loading_Inicia(False)

            For lxz As Int32 = 0 To dgv_Nota.RowCount - 1

                ' An untouched check cell can hold DBNull. Those rows are skipped, like rows whose
                ' value is False.
                If Not IsDBNull(dgv_Nota.Rows(lxz).Cells("X_ATUALIZAR").Value) Then
                    If dgv_Nota.Rows(lxz).Cells("X_ATUALIZAR").Value = True Then

                        'ATUALIZA NR_ANO_REAJUSTE NO CADASTRO DO CONTRATO
                        If Trim(dgv_Nota.Rows(lxz).Cells("NR_ANO_REAJUSTE_ATUALIZADO").Value) <> "" Then
                            ' The year is written only when the trimmed updated-year cell is not
                            ' blank. CLng converts it, so non-numeric text throws and sends
                            ' control to the outer Catch. That ends the loop while the rows before
                            ' it stay written.
                            CnBanco.Execute(" UPDATE DBO.TBL_CONTRATOS_GESTAO SET NR_ANO_REAJUSTE = " & CLng(dgv_Nota.Rows(lxz).Cells("NR_ANO_REAJUSTE_ATUALIZADO").Value) & ", CD_USUARIOAT = " & Codigo_Usuario & ", DT_ATUALIZACAO = GETDATE()   WHERE CD_CONTRATO = " & dgv_Nota.Rows(lxz).Cells("CD_CONTRATO").Value)
                        End If

                        'ATUALIZA O NOVO VALOR DO SERVICO - FIXO
                        If Trim(dgv_Nota.Rows(lxz).Cells("DS_TIPO_SERVICO").Value) = "FIXO" Then
                            ' Old and new values are compared as Double, so a row whose value did
                            ' not change skips the update, log and history alike. For example, 100
                            ' against 100.0 counts as unchanged.
                            If CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO_ATUALIZADO").Value) <> CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO").Value) Then
                                ' CStr formats the Double with the current culture. Under a
                                ' comma-decimal culture 1234.5 becomes "1234,5", and Replace turns
                                ' it into the SQL literal 1234.5. Both date columns get the
                                ' server's current time, and the row is matched by contract and
                                ' service.
                                CnBanco.Execute(" UPDATE DBO.TBL_CONTRATOS_GESTAO_VALORES_FIXOS" &
                                    " SET VL_VALOR = " & Replace(CStr(CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO_ATUALIZADO").Value)), ",", ".") &
                                    ", CD_USUARIOAT = " & Codigo_Usuario &
                                    " , DT_ATUALIZACAO = GETDATE()," &
                                    " DT_REAJUSTE_VALOR = GETDATE() " &
                                    " WHERE CD_CONTRATO =" & dgv_Nota.Rows(lxz).Cells("CD_CONTRATO").Value &
                                    " AND CD_SERVICO =  " & dgv_Nota.Rows(lxz).Cells("CD_SERVICO").Value)

                                ' Fetches the form code registered for the fixed-values screen, so
                                ' the log row is credited to that screen instead of this one.
                                lsCD_FORMULARIO = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                         "",
                                                         "CD_FORMULARIO",
                                                         "TBL_FORMULARIOS",
                                                         "DS_NOMEFORM = 'frm_Contratos_Gestao_Valores_Fixos'",
                                                         "", "")

                                ' The log insert has its own Try with an empty Catch. A failure on
                                ' the log connection is ignored, and the history insert below
                                ' still runs; the value update above has already run. The new
                                ' value goes into DS_DADOS_ATUAIS and the old into
                                ' DS_DADOS_ANTERIORES, both quoted and without comma replacement.
                                ' The login text has its single quotes doubled.
                                Try
                                    CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG (    CD_USUARIO,            CD_CHAVE_TABELA, " &
                                                        "                         CD_FORMULARIO,       DS_FORMULARIO, " &
                                                        "                         DS_NOMEFORM, " &
                                                        "                         DS_DATABASE_LOG, " &
                                                        "                         DT_LOG,        DS_CAMPO, " &
                                                        "                         DS_DADOS_ATUAIS, " &
                                                        "                         DS_DADOS_ANTERIORES, " &
                                                        "                         DS_TABELA, " &
                                                        "                         DS_LOGIN)VALUES                  (" & Codigo_Usuario & "," &
                                                        dgv_Nota.Rows(lxz).Cells("CD_ID_SERVICO_FIXO").Value & "," &
                                                        lsCD_FORMULARIO & ", " &
                                                        "'frm_Contratos_Gestao_Valores_Fixos', " &
                                                        "'frm_Contratos_Gestao_Valores_Fixos', " &
                                                        "'" & CnBanco_Log.DefaultDatabase & "', " &
                                                        "GETDATE(), " &
                                                        "'VL_VALOR'," &
                                                        "'" & CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO_ATUALIZADO").Value) & "'," &
                                                        "'" & CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO").Value) & "', " &
                                                        "'TBL_CONTRATOS_GESTAO_VALORES_FIXOS', " &
                                                        "'" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
                                Catch ex As System.Exception
                                End Try

                                ' The history row records origin 'FIXO', the old value, then the
                                ' new one, with point decimals. For example, going from 1500 to
                                ' 1650.75 ends with "...,'FIXO', <user>,1500,1650.75)".
                                CnBanco.Execute("INSERT INTO dbo.TBL_CONTRATOS_HISTORICO_VALORES ( CD_CONTRATO," &
                                                "                                                 CD_SERVICO," &
                                                "                                                DS_ORIGEM_MUDANCA, " &
                                                "  CD_USUARIOAT, " &
                                                "       VL_ANTERIOR," &
                                                "                                                                          VL_NOVO) " &
                                                "                                       VALUES (" & dgv_Nota.Rows(lxz).Cells("CD_CONTRATO").Value &
                                                ", " & dgv_Nota.Rows(lxz).Cells("CD_SERVICO").Value &
                                                ",'FIXO',          " & Codigo_Usuario &
                                                "," & Replace(CStr(CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO").Value)), ",", ".") &
                                                "," & Replace(CStr(CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO_ATUALIZADO").Value)), ",", ".") & ")")
                            End If
                        End If

                        'ATUALIZA O NOVO VALOR DO SERVICO - VARIAVEL
                        If Trim(dgv_Nota.Rows(lxz).Cells("DS_TIPO_SERVICO").Value) = "VARIAVEL" Then
                            ' Same flow for 'VARIAVEL'. A row whose trimmed type is neither 'FIXO'
                            ' nor 'VARIAVEL' gets only the year update above.
                            If CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO_ATUALIZADO").Value) <> CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO").Value) Then
                                ' Writes VL_UNITARIO and matches the contract through
                                ' CD_CONTRATO_VINCULADO, unlike the fixed-value table, which uses
                                ' CD_CONTRATO.
                                CnBanco.Execute(" UPDATE DBO.TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS " &
                                    " SET VL_UNITARIO = " & Replace(CStr(CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO_ATUALIZADO").Value)), ",", ".") &
                                    ", CD_USUARIOAT = " & Codigo_Usuario &
                                    " , DT_ATUALIZACAO = GETDATE(), " &
                                    " DT_REAJUSTE_VALOR = GETDATE() " &
                                    "WHERE CD_CONTRATO_VINCULADO =" & dgv_Nota.Rows(lxz).Cells("CD_CONTRATO").Value &
                                    " AND CD_SERVICO =  " & dgv_Nota.Rows(lxz).Cells("CD_SERVICO").Value)

                                ' Fetches the form code registered for the variable-values screen,
                                ' for the log row below.
                                lsCD_FORMULARIO = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                         "",
                                                         "CD_FORMULARIO",
                                                         "TBL_FORMULARIOS",
                                                         "DS_NOMEFORM = 'frm_Contratos_Gestao_Valores_Variaveis'",
                                                         "", "")

                                ' Kept in its own Try for the same reason as the fixed-value log:
                                ' a log failure does not stop the history insert that follows.
                                Try
                                    CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG (    CD_USUARIO,            CD_CHAVE_TABELA, " &
                                                        "                         CD_FORMULARIO,       DS_FORMULARIO, " &
                                                        "                          DS_NOMEFORM, " &
                                                        "                         DS_DATABASE_LOG, " &
                                                        "                         DT_LOG,        DS_CAMPO, " &
                                                        "                         DS_DADOS_ATUAIS, " &
                                                        "                         DS_DADOS_ANTERIORES, " &
                                                        "                         DS_TABELA, " &
                                                        "                         DS_LOGIN)VALUES                  (" & Codigo_Usuario & "," &
                                                        dgv_Nota.Rows(lxz).Cells("CD_ID_SERVICO_FIXO").Value & "," &
                                                        lsCD_FORMULARIO & ", " &
                                                        "'frm_Contratos_Gestao_Valores_Variaveis', " &
                                                        "'frm_Contratos_Gestao_Valores_Variaveis', " &
                                                        "'" & CnBanco_Log.DefaultDatabase & "', " &
                                                        "GETDATE(), " &
                                                        "'VL_VALOR'," &
                                                        "'" & CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO_ATUALIZADO").Value) & "'," &
                                                        "'" & CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO").Value) & "', " &
                                                        "'TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS', " &
                                                        "'" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
                                Catch ex As System.Exception
                                End Try

                                ' History row for the variable case, with origin 'VARIAVEL' and
                                ' the same old-then-new order with point decimals.
                                CnBanco.Execute("INSERT INTO dbo.TBL_CONTRATOS_HISTORICO_VALORES ( CD_CONTRATO," &
                                                "                                                 CD_SERVICO," &
                                                "                                                DS_ORIGEM_MUDANCA, " &
                                                "  CD_USUARIOAT, " &
                                                "       VL_ANTERIOR," &
                                                "                                                                          VL_NOVO) " &
                                                "                                        VALUES (" & dgv_Nota.Rows(lxz).Cells("CD_CONTRATO").Value &
                                                ", " & dgv_Nota.Rows(lxz).Cells("CD_SERVICO").Value &
                                                ",'VARIAVEL',      " & Codigo_Usuario &
                                                "," & Replace(CStr(CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO").Value)), ",", ".") &
                                                "," & Replace(CStr(CDbl(dgv_Nota.Rows(lxz).Cells("VL_SERVICO_ATUALIZADO").Value)), ",", ".") & ")")
                            End If
                        End If

                    End If
                End If
            Next

            ' Shown after the loop even when no row was ticked. Because it comes before
            ' Loading_Fim, the loading indicator stays until the user closes the message.
            MsgBox("Contratos atualizados com sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Call Loading_Fim(False)

        Catch ex As Exception
            ' Ends the loading indicator before reporting the error, so it does not stay open
            ' after a failure.
            Call Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        ' Sets frm_Nome to "CHAMOU_CADASTRO" and, when the typed code is numeric, sets
        ' Codigo_Pesquisado to that code. CentraMDIFilho then opens frm_Carteira under
        ' frm_Principal. Non-numeric text leaves Codigo_Pesquisado at its previous value.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Carteira.Text) Then
            Codigo_Pesquisado = CLng(txt_Carteira.Text)
        End If
        Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        ' Same sequence as the wallet link, using the payment-method code and frm_Forma_Pagamento.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_FrPagto.Text) Then
            Codigo_Pesquisado = CLng(txt_FrPagto.Text)
        End If
        Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ' Passes the hint text "Código da Carteira." with mode 1, and SemFocus gets the same mode
        ' when focus leaves.
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' When the key pressed equals Cd_Campo_Pesq, this calls btn_Carteira_Click directly,
            ' passing on this handler's sender and KeyEventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                                                          Me.Name,
                                                                                                          Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Each typed character is swapped for the character whose code Numeros returns for the
        ' original code. Assigning e.KeyChar changes what the textbox receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
