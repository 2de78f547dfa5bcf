' Drives a record-maintenance screen over TBL_LOTES, where every command goes through the
' keyboard. Each toolbar button sends its configured key with SendKeys, so a click and a key press
' both reach frm_Lotes_KeyDown. That handler calls Novo, Gravar, Localizar, Alterar, Excluir,
' Cancelar or Relatorio. Load must fill TbPermissoes and bind TbLotes to the shared connection
' before any of those run. The closing handlers read the permission row and btn_Editar's state to
' decide whether to offer a save, and release both recordsets. Get_Caracteristica_Quimica copies a
' material's characteristics into the lot's chemical-analysis table, but only once per lot.
Imports System.ComponentModel
Imports System.Text
Imports nMivorio.TabOrder

Partial Public Class frm_Lotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Seeds the analysis rows for the current lot (lbl_Cod) from the characteristics registered
    ''' for the material typed in txt_Produto, numbering them from 1.
    ''' </summary>
    Private Sub Get_Caracteristica_Quimica()
        Try
            ' A blank or non-numeric product code ends the routine, because the code is spliced
            ' unquoted into the SQL below.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Características."
            ' DoEvents lets the status bar repaint before the database calls block the UI thread.
            Application.DoEvents()

            ' If any analysis row already exists for this lot, nothing is copied, so repeated
            ' calls never duplicate or renumber existing items.
            If Busca_Count("TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS", "CD_LOTE = " & lbl_Cod.Text) > 0 Then Exit Sub

            Dim TbItens As New ADODB.Recordset
            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                ' The client-side cursor is what lets RecordCount below report the real row count
                ' instead of an unknown value.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Sql As String = "SELECT * FROM DBO.TBL_MATERIAIS_CARACTERISTICAS WHERE CD_MATERIAL = " & txt_Produto.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, Sql)

                Sql = ""

                If .RecordCount > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Características Químicas."
                    Application.DoEvents()

                    ' Sequential item number within the lot; a material with three characteristics
                    ' produces CD_ITEM 1, 2 and 3 in recordset order.
                    Dim NrItem As Long = 1
                    .MoveFirst()
                    While Not .EOF
                        ' Each text field is concatenated with "" so a database Null becomes an
                        ' empty string, and its single quotes are doubled so it stays inside the
                        ' SQL literal. For example, O'Brien becomes O''Brien.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS (" &
                                                  "    CD_LOTE," &
                                                  "                 CD_ITEM," &
                                                  "           CD_CARACTERISTICA," &
                                                  "                         CD_USUARIO," &
                                                  "             CD_USUARIOAT," &
                                                  "             DS_UNIDADE," &
                                                  "                            DS_ESPECIFICACAO," &
                                                  "                            DS_RESULTADO," &
                                                  "                            DS_METODO) VALUES " &
                                                  "                                                    (" & lbl_Cod.Text & ", " & NrItem & ", " &
                                                  .Fields("CD_CARACTERISTICA").Value & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                                  "'" & Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                  "'" & Replace(.Fields("DS_ESPECIFICACAO").Value & "", "'", "''") & "', " &
                                                  "'" & Replace(.Fields("DS_RESULTADO").Value & "", "'", "''") & "', " &
                                                  "'" & Replace(.Fields("DS_METODO").Value & "", "'", "''") & "')")
                        NrItem += 1

                        .MoveNext()
                    End While
                End If
                ' Closing here happens only on the normal path; an exception jumps straight to the
                ' handler and leaves the recordset to be released by garbage collection.
                .Close()
            End With
            TbItens = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Every handler in this form reports through Trata_Erros, passing the message plus the
            ' running method's name, so failures are logged rather than thrown to the caller.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the form has closed. It releases the lot and permission recordsets and then hands
    ''' the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Lotes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' A State of 1 means the recordset is open; closing only in that case avoids the error
            ' ADO raises when Close is called on a closed recordset.
            If TbLotes.State = 1 Then
                TbLotes.Close()
            End If
            TbLotes = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save when the user may edit and the form is in edit mode. It then keeps the form
    ''' open while validation errors remain.
    ''' </summary>
    Private Sub frm_Lotes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Users without edit permission skip the whole check and the form closes
            ' unconditionally.
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' A disabled Edit button marks a record being edited, so there may be unsaved
                ' changes.
                If btn_Editar.Enabled = False Then
                    ' The OkCancel and AbortRetryIgnore flags add up to the Yes/No/Cancel button
                    ' set, which is why exactly those three results are handled. DefaultButton3
                    ' makes Cancel the default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Setting Cancel keeps the form open; the Exit Sub also skips the
                            ' error-provider check below.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the child is disposed explicitly
                            ' after the changes are discarded.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Any error icon still set, for example after a failed Gravar, cancels the close
                ' so the user can correct the field.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher: the configurable key codes Cd_* select the action, and the
    ''' button click handlers reach this method by sending those same keys.
    ''' </summary>
    Private Sub frm_Lotes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each branch requires Shift to be up, so a Shift-modified command key does nothing
            ' here. Handled stays False, so the key also continues to other handlers.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Lote.Enabled Then
                    txt_Lote.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before leaving an edited record for a search, the user is asked whether to save.
                ' The prompt appears only if they have edit rights, are in edit mode, and
                ' Verifica_Localizar reports the current code.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_LOTES", "CD_LOTE", 0) = True Then
                            If MsgBox("Salvar Registro?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' An outstanding validation error blocks the search, so an invalid record is never
                ' silently abandoned.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome tells the search form which screen opened it; Localizar then loads
                ' whatever was chosen there.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqLotes, "frm_Lotes", False, False)
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the lot name before Cancelar runs, so the cursor lands on the
                ' first field once the form resets.
                If txt_Lote.Enabled Then
                    txt_Lote.Focus()
                End If
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_LOTES", "SEL_LOTES")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Lotes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press at form level goes to Enter_Tab, which receives the form and the
            ' event arguments.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Initialization order matters: tab order and permissions come first, and TbLotes is bound
    ''' before Novo(0) uses it. The prefill from the calling invoice runs last.
    ''' </summary>
    Private Sub frm_Lotes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tabScheme As TabOrderManager.TabScheme
        Dim tabManager As New TabOrderManager(Me)

        Try

            ' tabScheme is set from the literal 1 and passed to TabOrderManager, which reorders
            ' the form's controls.
            tabScheme = 1
            tabManager.SetTabOrder(tabScheme)

            ' Fills TbPermissoes, which later handlers read for X_Alterar; if it is skipped those
            ' reads fail.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Empresa()

            Cria_TxtFoco(Me)

            ' TbLotes shares the application-wide connection and uses a client-side cursor, as the
            ' other recordsets in this form do.
            With TbLotes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Novo(0)

            ' Runs after Novo(0), so the values copied from the calling invoice are written on top
            ' of the blank record Novo prepares.
            CarregarInformacoesBasicas()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prefills a new lot when the screen was opened from an invoice item form, reading that
    ''' invoice's open form directly. Any other caller leaves the fields as Novo set them.
    ''' </summary>
    Private Sub CarregarInformacoesBasicas()
        If Variaveis.frm_Chamou = "frm_NotaFiscal_Entrada_Itens" Then
            ' The lot name is the truncated supplier name, " - ", and the invoice code. For
            ' example, supplier "ACME" on invoice 512 gives "ACME - 512".
            txt_Lote.Text = $"{RetornarNomeEntidade(CInt(frm_NotaFiscal_Entrada.txt_Fornecedor.Text))} - {frm_NotaFiscal_Entrada.lbl_Cod.Text}"
            txt_DtEntrada.Text = frm_NotaFiscal_Entrada.txt_DtEntrada.Text
            ' The tax-suspension due date is the entry date plus one year, in dd/MM/yyyy. AddYears
            ' keeps the day and month, except that 29 February becomes 28 February in a non-leap
            ' year.
            txtVencimentoSuspensaoTributos.Text = CDate(frm_NotaFiscal_Entrada.txt_DtEntrada.Text).AddYears(1).ToString("dd/MM/yyyy")
        ElseIf Variaveis.frm_Chamou = "frm_Outras_Notas_Itens" Then
            ' Same prefill for the other-notes screen, with its entity and posting date standing
            ' in for supplier and entry date.
            txt_Lote.Text = $"{RetornarNomeEntidade(CInt(frm_Outras_Notas.txt_Entidade.Text))} - {frm_Outras_Notas.lbl_Cod.Text}"
            txt_DtEntrada.Text = frm_Outras_Notas.txt_DtLancamento.Text
            txtVencimentoSuspensaoTributos.Text = CDate(frm_Outras_Notas.txt_DtLancamento.Text).AddYears(1).ToString("dd/MM/yyyy")
        End If
    End Sub

    ''' <summary>
    ''' Looks up DS_ENTIDADE for the given code and caps it at 60 characters, so the name plus the
    ''' invoice suffix fits in the lot name.
    ''' </summary>
    Private Function RetornarNomeEntidade(codigoEntidade As Integer) As String
        Dim Sql As New StringBuilder
        Sql.AppendLine("SELECT DS_ENTIDADE ")
        Sql.AppendLine("FROM TBL_ENTIDADES")
        Sql.AppendLine($"WHERE CD_ENTIDADE = {codigoEntidade}")

        Dim nomeFornecedor As String = retornarValorConsulta(Of String)(Sql.ToString(), Nothing, False)

        ' Math.Min keeps Substring in range for short names: a 25-character name is returned
        ' whole, and an 80-character one is cut to its first 60.
        Return nomeFornecedor.Substring(0, Math.Min(nomeFornecedor.Length, 60))
    End Function

    Private Sub txt_Lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus
        Try
            ComFocus(Me, txt_Lote, "Nome do Lote.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' Letras filters or replaces each typed character, called with False as its second
        ' argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Marks the lot name as required through the shared ErrorProvider; the icon left here is what
    ''' Verifica_ErrorProvider later detects.
    ''' </summary>
    Private Sub txt_Lote_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Try
            ' When the box holds exactly the value in txt_DescCampo, validation is skipped and any
            ' existing error icon is left as it is.
            If txt_Lote.Text = txt_DescCampo Then
                Exit Sub
            ElseIf Trim(txt_Lote.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "O Nome do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears a previously set error icon for this field.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button just sends its command key in SendKeys brace syntax, so clicks and
    ''' keyboard shortcuts share the single KeyDown path.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search key is sent, so the search screen
            ' knows where to return its result.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Lote.TextChanged

    End Sub

    ''' <summary>
    ''' When the form was opened from another registration screen, the caller is kept in
    ''' frm_Detalhamento. The pre-selected record is loaded only if Codigo_Pesquisado is positive;
    ''' otherwise the blank record from Load stays.
    ''' </summary>
    Private Sub frm_Lotes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus
        Try
            ' SemFocus receives 1 for every field in this form, while ComFocus gets 0 except for
            ' the sub-group field.
            SemFocus(Me, txt_Lote, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Try
            ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Try
            SemFocus(Me, txt_OBS, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtValidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtValidade.GotFocus
        ComFocus(Me, txt_DtValidade, "Data de Validade.", 0)
    End Sub

    Private Sub txt_DtValidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtValidade.LostFocus
        SemFocus(Me, txt_DtValidade, 1)
    End Sub

    Private Sub txt_DtValidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtValidade.KeyPress
        ' Numeros receives the character code and returns a code that replaces the typed
        ' character, limiting what can be entered in the date box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty validity date is accepted. A non-empty one that Format_Data rejects cancels
    ''' validation, so focus stays on the box until it is corrected or cleared.
    ''' </summary>
    Private Sub txt_DtValidade_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtValidade.Validating
        Try
            If Trim(txt_DtValidade.Text) <> "" Then
                If Format_Data(txt_DtValidade, txt_DtValidade.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFabricacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFabricacao.GotFocus
        ComFocus(Me, txt_DtFabricacao, "Data de Fabricação.", 0)
    End Sub

    Private Sub txt_DtFabricacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFabricacao.LostFocus
        SemFocus(Me, txt_DtFabricacao, 1)
    End Sub

    Private Sub txt_DtFabricacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFabricacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same rule as the validity date: blank passes, and a date Format_Data rejects holds the
    ''' focus.
    ''' </summary>
    Private Sub txt_DtFabricacao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFabricacao.Validating
        Try
            If Trim(txt_DtFabricacao.Text) <> "" Then
                If Format_Data(txt_DtFabricacao, txt_DtFabricacao.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrPrazo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPrazo.GotFocus
        ComFocus(Me, txt_NrPrazo, "Meses de Validade.", 0)
    End Sub

    Private Sub txt_NrPrazo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPrazo.LostFocus
        SemFocus(Me, txt_NrPrazo, 1)
    End Sub

    ''' <summary>
    ''' The month count goes through the same Numeros filter as the date fields.
    ''' </summary>
    Private Sub txt_NrPrazo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPrazo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        ' This is the only field here whose ComFocus call passes 1 rather than 0 as the last
        ' argument.
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' The sub-group code goes through the same Numeros filter as the other numeric fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
