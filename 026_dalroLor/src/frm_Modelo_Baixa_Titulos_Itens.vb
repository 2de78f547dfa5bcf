' Maintains the item rows of a title-settlement model. Each item ties a currency, an accounting
' account, a current account, an accounting history and a percentage to the model whose code is
' read from frm_Modelo_Baixa_Titulos. Toolbar buttons only send the matching shortcut key, so
' KeyDown dispatches to Novo, Gravar, Alterar, Excluir and Cancelar. Gravar writes through
' TbModeloBaixaItens and then calls Localizar, which reloads the row by CD_ID, refills the fields,
' runs each Validating handler to fill the description labels, and switches to view mode with
' Controla_Botoes(4). After each change the grid and the remaining-percentage label are
' re-queried. TbPermissoes must be loaded at Load before any handler reads its X_ flags.
Imports ADODB

Public Class frm_Modelo_Baixa_Titulos_Itens

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recordset shared by Gravar and Localizar. Localizar opens it on the view filtered by CD_ID,
    ''' so a later Gravar updates that loaded row in place. If it is closed, Gravar opens an empty
    ''' table query to add rows. Novo(2) closes it after a deletion so the next save starts from a
    ''' fresh cursor.
    ''' </summary>
    Dim TbModeloBaixaItens As New Recordset
    Dim TbEntidades As New Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled at Load by Get_Permissao_Usuario. Its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR fields gate the buttons in Controla_Botoes, the save
    ''' prompt in FormClosing and the Enter-to-save path of the percentage field.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Index of the grid row last opened by double-click. Carrega_Grid_Itens reselects it when it
    ''' is greater than zero. Excluir decrements it after a delete, so deleting the item at index 3
    ''' leaves row 2 selected once the grid reloads.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Set from the branch configuration by Carrega_Configuracoes_Filial. It is 2 when the stored
    ''' value isn't numeric, and it keeps its default when no branch row is found.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Scratch SQL text shared by Atualiza_Vl_Percentual_Restante, Carrega_Grid_Itens and
    ''' Atualiza_Item. Each of them clears it right after opening its query.
    ''' </summary>
    Dim SqlPesq As String = ""
    ''' <summary>
    ''' Screen snapshots used for the change log. Controla_Botoes(1) shrinks both to a single
    ''' element. Each Controla_Botoes(4) takes a fresh snapshot and logs the difference only when
    ''' the previous one holds more than one element, so the first view after a new record just
    ''' stores a baseline.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Read only by txt_Conta_Corrente_Validating: 0 selects the plain current-account lookup, any
    ''' other value restricts the lookup through the user or group access tables.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte
    Protected Formato_Padrao As String = ""

#Region "Eventos do Formulário"
    ''' <summary>
    ''' Releases the form's recordsets when the window closes. State 1 is adStateOpen, so only open
    ''' recordsets are closed before their references are dropped; Libera_Form runs last.
    ''' </summary>
    Private Sub frm_Modelo_Baixa_Titulos_Itens_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbModeloBaixaItens.State = 1 Then
                TbModeloBaixaItens.Close()
            End If
            TbModeloBaixaItens = Nothing
            If TbEntidades.State = 1 Then
                TbEntidades.Close()
            End If
            TbEntidades = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for the form's shortcut keys. Each branch matches only when Shift isn't
    ''' held, runs one action and exits, so one keystroke never triggers two actions. The toolbar
    ''' buttons reach these same branches by sending the keys.
    ''' </summary>
    Private Sub frm_Modelo_Baixa_Titulos_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Novo(0) first offers to save a record still in insert or edit mode, then clears
                ' the fields for a new item.
                Novo(0)
                If txt_Moeda.Enabled Then
                    txt_Moeda.Focus()
                End If
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus goes to the first field before Cancelar reloads or clears the screen.
                If txt_Moeda.Enabled Then
                    txt_Moeda.Focus()
                End If
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows metadata for the item table and for the view the form reads from.
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS", "SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Modelo_Baixa_Titulos_Itens_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form, including keys already filtered by
            ' the per-field KeyPress handlers.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When a cadastro screen opened this form with a pending item code, the item is loaded at
    ''' once. That path exits before maximizing, so the window is maximized only when it opens
    ''' empty.
    ''' </summary>
    Private Sub frm_Modelo_Baixa_Titulos_Itens_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The order of these steps matters. Permissions load before anything that calls
    ''' Controla_Botoes. Both recordsets get the connection and client cursors before any query.
    ''' Alinha_Header turns off AutoGenerateColumns before the grid is first bound.
    ''' Carrega_Dados_Cabecalho fills ed_ModeloBaixa before Carrega_Totais_Itens uses it to filter
    ''' items. Novo(0) runs last to put the form in insert mode.
    ''' </summary>
    Private Sub frm_Modelo_Baixa_Titulos_Itens_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ListaTS As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            ' Monta a Ordem de Tabulação das variáveis
            Dim TSA As nMivorio.TabOrder.TabOrderManager.TabScheme = Nothing
            ' Tab order runs across each row of controls before moving down.
            TSA = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            ListaTS.SetTabOrder(TSA)
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, Me.bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Filial()
            Cria_TxtFoco(Me)
            ' Client-side cursors let RecordCount be read right after Open, which Localizar relies
            ' on.
            TbModeloBaixaItens.ActiveConnection = CnBanco
            TbModeloBaixaItens.CursorLocation = CursorLocationEnum.adUseClient
            TbEntidades.ActiveConnection = CnBanco
            TbEntidades.CursorLocation = CursorLocationEnum.adUseClient
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only for users with alter permission. A disabled Editar button means Controla_Botoes
    ''' left the form in insert or edit mode, so there may be unsaved input. Cancel keeps the form
    ''' open, Yes saves and No clears the error icons, disposing the form when the MDI parent is
    ''' closing.
    ''' </summary>
    Private Sub frm_Modelo_Baixa_Titulos_Itens_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." + vbCr + "Salvar Registro?", MsgBoxStyle.Question + vbOKCancel + vbAbortRetryIgnore + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' If any field still carries an error icon, for example after a save that failed
                ' validation, closing is cancelled and the form stays open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Controle deste Formulário"
    ''' <summary>
    ''' Queries the permission view for this form name and the current user code into TbPermissoes.
    ''' It marks the title as read-only when insert, delete and alter are all denied.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Dim SQL_Permissoes As String
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                SQL_Permissoes = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL_Permissoes)
                SQL_Permissoes = String.Empty
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text + " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Button icons come by fixed index from the main form's shared ImageList. An index the list
    ''' doesn't hold raises an exception, which is reported through Trata_Erros and leaves the
    ''' following buttons without images.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button state for a mode: 1 is a new record, 3 is editing and 4 is viewing a
    ''' saved record. When insert, delete and alter are all denied, every field and edit button is
    ''' locked whatever the mode. Any other Comando value only reloads the header.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 ' Novo Registro
                        ' Without insert permission the new-record mode still opens, but with
                        ' locked fields and no save or delete.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Both snapshots are reset so that the view mode reached after saving a
                        ' new record has no earlier state to compare against.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_Moeda.Enabled Then
                            txt_Moeda.Focus()
                        End If
                        ' Refreshes the percentage format and the remaining-percentage label for
                        ' the empty record.
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 ' Alterar Registro
                        ' Without alter permission nothing changes here, so the fields stay locked
                        ' and Editar keeps its state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        ' View mode locks the fields. New and Edit follow the permissions, while
                        ' Save, Delete and Cancel are turned off until a mode change.
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' The screen is captured after the fields were filled by Localizar. If an
                        ' earlier snapshot of real data exists, both are sent to
                        ' Grava_Vetor_Dados_Tela keyed by lbl_ID, and the current one becomes the
                        ' baseline for the next comparison.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            ' Header fields are refreshed from the parent model form on every mode change.
            Carrega_Dados_Cabecalho()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()

    End Sub
    Private Sub Alterar()
        Try
            ' Editar is enabled only in view mode and only with alter permission, so this guard
            ' also covers the shortcut key.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Moeda.Enabled Then
                txt_Moeda.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' For a saved record, reloads it from the database, which discards unsaved edits and returns
    ''' to view mode. For an unsaved one, clears the fields and stays in insert mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the item by model code plus item number rather than by CD_ID, then renumbers the
    ''' remaining items. For an unsaved record it only asks to abandon it. Both paths end by
    ''' reloading the grid and opening a blank record.
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A numeric lbl_ID means the record exists in the database; otherwise only the screen
            ' holds it.
            If IsNumeric(Me.lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Item do Modelo de Baixa: " + Me.ed_Item.Text + _
                        "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                            My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                ' CLng rejects a non-numeric item number before it is placed in the filter; the
                ' resulting exception is reported and nothing is deleted.
                Deleta_Dados("TBL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS", "(CD_MODELO = " + Codigo_Modelo_Baixa() + ") AND (CD_ITEM = " + CStr(CLng(Me.ed_Item.Text)) + ")")
                Linha_Atual = Linha_Atual - 1
                ' Closes the gap left by the deleted item. Items 1, 2, 3, 4 with 2 deleted become
                ' 1, 2, 3.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Carrega_Totais_Itens()
            ' Novo(2) skips the save prompt and closes TbModeloBaixaItens, so the next save
            ' reopens it.
            Novo(2)
            If txt_Moeda.Enabled Then
                txt_Moeda.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the form, checks that all items of the model add up to at most 100%, then inserts
    ''' or updates the row. It finishes by reloading the row through Localizar, which switches to
    ''' view mode and disables Save. Novo uses that disabled state to detect success.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Dim SQL As String = ""
        Dim RTS_Itens As Object = New Object
        ' Running percentage sum kept as text and re-parsed with CDbl at each step.
        Dim Total_Percentual As String = 0
        Try
            If Not btn_Salvar.Enabled Then Exit Sub
            ' Queues a Tab keystroke so focus leaves the field being edited.
            SendKeys.Send("{TAB}")
            ' After this call the percentage text is always numeric, with non-numeric text turned
            ' into 0.00, so the CDbl calls below can parse it.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(txt_Moeda.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Conta_Contabil.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Conta Contábil é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Conta_Corrente.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Conta Corrente é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Historico.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Since the text was already normalized, a blank entry arrives here as zero and is
            ' caught by the zero test.
            If (Trim(txt_NrPercentual.Text) = "") Or (CDbl(txt_NrPercentual.Text) = 0) Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrPercentual, "Percentual é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Adds the percentages of every other item in the grid, skipping the row being edited
            ' by matching CD_ID (0 for a new record). Example: saved items of 30 and 50, with the
            ' 50 row edited to 60, give 30 + 60 = 90 and pass; editing it to 80 gives 110 and is
            ' flagged.
            For i As Integer = 0 To dgv_Detalhamento.RowCount - 1 Step 1
                If Not IsDBNull(dgv_Detalhamento.Rows(i).Cells("NR_PERCENTUAL").Value) Then
                    If (dgv_Detalhamento.Rows(i).Cells("CD_ID").Value <> IIf(Trim(Me.lbl_ID.Text) <> "", Me.lbl_ID.Text, 0)) Then 'Fora da Linha Atual
                        Total_Percentual = CDbl(Total_Percentual) + CDbl(dgv_Detalhamento.Rows(i).Cells("NR_PERCENTUAL").Value)
                    End If
                End If
            Next
            Total_Percentual = CDbl(Total_Percentual) + CDbl(txt_NrPercentual.Text)
            If CDbl(Total_Percentual) > 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrPercentual, "O Percentual dos Custos NÃO pode ultrapassar 100%.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon on the form stops the save, whether it came from these checks or from
            ' an earlier Validating handler.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbModeloBaixaItens
                ' With no open cursor, a query that returns no rows (CD_ID = 0) opens an updatable
                ' table cursor on which AddNew can append.
                If .State = 0 Then
                    SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS WHERE (CD_ID = 0)"  ' SQL da Tabela
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic) ' Abre o RecordSet 
                    SQL = String.Empty
                End If
                ' A new row gets the creating user, the creation time and the next item number
                ' within this model from Busca_MaxItem.
                If Not IsNumeric(Me.lbl_ID.Text) Then           'Adiciona Novo
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(5)
                    Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS", "CD_MODELO = " + Codigo_Modelo_Baixa())
                End If
                .Fields("CD_MODELO").Value = Me.ed_ModeloBaixa.Text
                .Fields("CD_ITEM").Value = Me.ed_Item.Text
                .Fields("CD_MOEDA").Value = Me.txt_Moeda.Text
                .Fields("CD_CONTA_CONTABIL").Value = Me.txt_Conta_Contabil.Text
                .Fields("CD_CONTA_CORRENTE").Value = Me.txt_Conta_Corrente.Text
                .Fields("CD_HISTORICO").Value = Me.txt_Historico.Text
                ' The percentage is written as text with any decimal comma replaced by a dot. For
                ' example, an entry of 12,50 under a comma culture parses to 12.5, prints as 12,5
                ' and is stored as 12.5.
                .Fields("NR_PERCENTUAL").Value = Replace(CDbl(Me.txt_NrPercentual.Text), ",", ".")
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Busca_Identity supplies the CD_ID of the row just inserted. Both branches then
            ' reload through Localizar, so the screen shows stored values and the change-log
            ' snapshot is taken.
            If IsNumeric(Me.lbl_ID.Text) = False Then   ' Pega o Código do Novo Registro
                Me.lbl_ID.Text = Busca_Identity("TBL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS")
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            End If
            Carrega_Totais_Itens()
            ' When the user setting asks for it, the New key is queued so entry continues straight
            ' into another item.
            If Variaveis.X_Novo_Registro_Item = True Then
                SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
            End If
            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On failure, pending field changes are cancelled, but only when the cursor is open
            ' and positioned on a record.
            If TbModeloBaixaItens.State = 1 AndAlso Not TbModeloBaixaItens.BOF AndAlso Not TbModeloBaixaItens.EOF Then TbModeloBaixaItens.CancelUpdate()
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the item whose CD_ID is in the shared Codigo_Pesquisado, fills the fields and puts the
    ''' form in view mode. A code of zero does nothing. The code is reset to 0 right after the query
    ''' so that a later call cannot reload a stale item.
    ''' </summary>
    Private Sub Localizar()
        Dim SQL As String
        Dim Codigo_Entidade As New Object
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' Fields are cleared first, so any column that is null or non-numeric leaves its field
            ' blank rather than keeping old text.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbModeloBaixaItens
                If .State = 1 Then .Close()
                SQL = "SELECT * FROM DBO.SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic) ' Abre o RecordSet 
                Codigo_Pesquisado = 0
                SQL = String.Empty
                ' With no matching row the fields stay cleared, yet the code below still refreshes
                ' the grid and switches to view mode.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ID").Value) Then
                        Me.lbl_ID.Text = .Fields("CD_ID").Value
                    End If
                    If IsNumeric(.Fields("CD_ITEM").Value) Then
                        Me.ed_Item.Text = .Fields("CD_ITEM").Value
                    End If
                    If IsNumeric(.Fields("CD_MOEDA").Value) Then                                                        ' código Moeda
                        Me.txt_Moeda.Text = .Fields("CD_MOEDA").Value
                    End If
                    ' Calls the Validating handler directly so the description label is filled. A
                    ' fresh CancelEventArgs is passed, so a failed lookup only sets the error
                    ' icon.
                    txt_Moeda_Validating(Codigo_Entidade, New System.ComponentModel.CancelEventArgs())
                    If IsNumeric(.Fields("CD_CONTA_CONTABIL").Value) Then                                                        ' Código da Conta Contábil
                        Me.txt_Conta_Contabil.Text = .Fields("CD_CONTA_CONTABIL").Value
                    End If
                    txt_Conta_Contabil_Validating(Codigo_Entidade, New System.ComponentModel.CancelEventArgs())

                    If IsNumeric(.Fields("CD_CONTA_CORRENTE").Value) Then                                                        ' Código da Conta Corrente
                        Me.txt_Conta_Corrente.Text = .Fields("CD_CONTA_CORRENTE").Value
                    End If
                    txt_Conta_Corrente_Validating(Codigo_Entidade, New System.ComponentModel.CancelEventArgs())

                    If IsNumeric(.Fields("CD_HISTORICO").Value) Then                                                        ' código Histórico
                        Me.txt_Historico.Text = .Fields("CD_HISTORICO").Value
                    End If
                    txt_Historico_Validating(Codigo_Entidade, New System.ComponentModel.CancelEventArgs())

                    If IsNumeric(.Fields("NR_PERCENTUAL").Value) Then                                                        ' NR_PERCENTUAL
                        Me.txt_NrPercentual.Text = .Fields("NR_PERCENTUAL").Value
                    End If
                    txt_NrPercentual_Validating(Codigo_Entidade, New System.ComponentModel.CancelEventArgs())
                    If IsDate(.Fields("DT_CADASTRO").Value) Then                                                     ' Data de Cadastramento
                        Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then                                                  ' Data de Atualização
                        Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If
                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then                                                  ' Nome do usuário que cadastrou
                        Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then                                                  ' Nome do usuário que atualizou
                        Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If
                End If
            End With
            ' Variaveis.txt_DescCampo receives the focused control's text. The Validating handlers
            ' skip their lookup when the text matches txt_DescCampo, so a field reloaded with the
            ' same value is not looked up again.
            If Me.ActiveControl Is Nothing Then
            Else
                Variaveis.txt_DescCampo = Me.ActiveControl.Text
            End If
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it honors the New button state and offers to save a record
    ''' still in insert or edit mode (Editar disabled). Comando 2 follows a deletion and closes the
    ''' recordset instead. Every path that gets this far clears the fields and enters insert mode.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then        ' Chama Gravação
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' A successful save ends in view mode with Save disabled. Save still
                        ' enabled means validation failed, so the unsaved record stays on screen.
                        If btn_Salvar.Enabled Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbModeloBaixaItens.State = 1 Then
                    TbModeloBaixaItens.Close()
                End If
            End If

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Normalizes the percentage text to two decimals with group separators, for example 12.5
    ''' becomes 12.50 under a dot culture and non-numeric text becomes 0.00, then refreshes the
    ''' remaining-percentage label. It runs on almost every mode change, so each call queries the
    ''' database once.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If Not IsNumeric(txt_NrPercentual.Text) Then
                txt_NrPercentual.Text = 0
            End If
            txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,##0.00")

            Atualiza_Vl_Percentual_Restante()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Controle deste(s) DataGrid(s)"
    ''' <summary>
    ''' Copies the model code and name from the default instance of frm_Modelo_Baixa_Titulos. That
    ''' form must already hold the model being edited, because every item query here filters by this
    ''' code.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            Me.ed_ModeloBaixa.Text = frm_Modelo_Baixa_Titulos.txt_Codigo.Text
            Me.lbl_ModeloRateio.Text = frm_Modelo_Baixa_Titulos.txt_Nome_Baixa.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The model code as canonical integer text, for example 007 becomes 7, ready to put into SQL
    ''' filters. Empty or non-numeric text raises, and the calling method reports the error.
    ''' </summary>
    Private Function Codigo_Modelo_Baixa() As String
        Return CStr(CLng(Me.ed_ModeloBaixa.Text))
    End Function
    ''' <summary>
    ''' Computes 100 minus the sum of the saved percentages of this model. With no items SUM is
    ''' null, so the CASE returns 100. Items of 30 and 45 show "% Restante: 25,00" under a comma
    ''' culture. A value typed but not yet saved doesn't count.
    ''' </summary>
    Private Sub Atualiza_Vl_Percentual_Restante()
        Dim TbTotal As New Recordset
        Dim Total_Percentual As Decimal = 0
        Try
            With TbTotal
                If .State = 0 Then
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End If
                SqlPesq = "SELECT " +
                            "CASE WHEN (100 - SUM(NR_PERCENTUAL)) IS NULL THEN 100 " +
                            "ELSE (100 - SUM(NR_PERCENTUAL)) END AS NR_PERCENTUAL_RESTANTE " +
                        "FROM SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS WHERE  (CD_MODELO = " & Codigo_Modelo_Baixa() & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbTotal, SqlPesq)
                SqlPesq = String.Empty
                ' The remaining value can be negative when saved items exceed 100, and the label
                ' shows it as is.
                Total_Percentual = CDec(.Fields("NR_PERCENTUAL_RESTANTE").Value)
                lbl_NrPercentual.Text = "% Restante: " & Format(Convert.ToDouble(Total_Percentual), "#,##0.00")
                .Close()
            End With
            TbTotal = Nothing
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid, then reformats the fields, which also refreshes the remaining-percentage
    ''' label, so both reflect the latest saved data.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Carrega_Grid_Itens()
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Re-queries all items of the model ordered by item number into a new DataSet and binds it to
    ''' the grid through a new BindingSource. This replaces the previous binding on each call.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Dim DS_Itens As DataSet
        Dim BS_Itens As BindingSource
        Try
            DS_Itens = New DataSet
            BS_Itens = New BindingSource
            SqlPesq = "SELECT * FROM DBO.SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS WHERE (CD_MODELO = " + Codigo_Modelo_Baixa() + ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)
            Set_Data_Pesquisa(SqlPesq, DS_Itens, "SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS", 0)
            BS_Itens.DataSource = DS_Itens
            BS_Itens.DataMember = DS_Itens.Tables("SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS").TableName
            Me.dgv_Detalhamento.DataSource = BS_Itens
            ' Restores the selection to the row last opened. The default selection on row 0 is
            ' cleared first, so only one row stays highlighted. Linha_Atual is expected to be a
            ' valid row index here.
            If Linha_Atual > 0 Then
                Me.dgv_Detalhamento.Rows(0).Selected = False
                Me.dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If
            Loading_Fim(False)
            SqlPesq = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the model's items 1, 2, 3… in their current order. Rows are read once into a
    ''' client cursor, then one UPDATE is issued per row, keyed by its old item number. Each new
    ''' number is never greater than the old one, and rows go in ascending order, so the target
    ''' number is always free or already vacated. Example: 1, 3, 4 becomes 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim Tb_Atualiza As New Recordset
        Try
            With Tb_Atualiza
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                SqlPesq = "SELECT * FROM DBO.TBL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS WHERE (CD_MODELO = " + Codigo_Modelo_Baixa() + ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Atualiza, SqlPesq)
                SqlPesq = String.Empty
                If .RecordCount > 0 Then
                    Dim i As Integer = 1
                    .MoveFirst()
                    Do While .EOF = False
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS SET CD_ITEM = " & CStr(i) & " WHERE (CD_MODELO = " + Codigo_Modelo_Baixa() + ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        i = i + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            Tb_Atualiza = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centers the first column header. Disabling AutoGenerateColumns means that binding shows only
    ''' the designer-defined columns, which must name the view's fields (CD_ID, NR_PERCENTUAL).
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the unit-value decimal count for the current company and branch. A non-numeric stored
    ''' value falls back to 2, and no matching row leaves the field unchanged.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Dim TbConfigFilial As New Recordset
        Dim SQL As String
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            With TbConfigFilial
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                SQL = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE " & _
                               "CD_FILIAL = " & CStr(Codigo_Filial) & " " & _
                               "AND CD_EMPRESA = " + CStr(Codigo_Empresa)
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbConfigFilial, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = CInt(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value)
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If
                .Close()
            End With
            TbConfigFilial = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Click do botão da Barra de Menu"
    ''' <summary>
    ''' Each toolbar button sends its shortcut key rather than calling the action, so clicks and
    ''' keys run the same KeyDown path and the same button-state guards.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the change-log search only for a saved item; frm_Nome tells that search which form's
    ''' history to list.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If Not IsNumeric(lbl_ID.Text) Then Exit Sub
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub
#End Region

#Region "Formulário do DataGrid de Itens"
    ''' <summary>
    ''' Opens the double-clicked item by its CD_ID and remembers the row index so the selection is
    ''' restored after reloads.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick_1(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If (dgv_Detalhamento.RowCount <= 0) Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value()
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index()
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Formulário do Tipo de Moeda da Baixa"
    ''' <summary>
    ''' ComFocus shows the field hint when entering. The matching LostFocus handler calls SemFocus
    ''' on leaving.
    ''' </summary>
    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        Try
            ComFocus(Me, txt_Moeda, "Moeda.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' The search key in the field opens the same lookup as its button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Moeda_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' Numeros maps each typed character to the character the field should receive, so the
        ' field only ever receives what it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub
    ''' <summary>
    ''' Skips the lookup when the text matches txt_DescCampo. A numeric code is looked up in the
    ''' currency view: no match sets an error and cancels validation, keeping focus here, while a
    ''' match fills the description. Non-numeric or empty text clears label and error; Gravar
    ''' enforces the required value.
    ''' </summary>
    Private Sub txt_Moeda_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Dim RS_ValidaCampo As New Recordset
        Dim SQL_Pesquisa As String
        Try
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()
                With RS_ValidaCampo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL_Pesquisa = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RS_ValidaCampo, SQL_Pesquisa)
                    SQL_Pesquisa = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RS_ValidaCampo = Nothing
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            ' The "_Moeda" suffix on frm_Nome tells the shared search form which list to show;
            ' btn_Historico_Click uses "_Historicos" for the same form.
            frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Modelo_Baixa_Titulos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Formulário da Conta Contábil"
    Private Sub txt_Conta_Contabil_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.GotFocus
        Try
            ComFocus(Me, txt_Conta_Contabil, "Nome da Conta Contábil.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Contabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Contabil.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Contabil_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Contabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Conta_Contabil_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.LostFocus
        SemFocus(Me, txt_Conta_Contabil, 1)
    End Sub
    ''' <summary>
    ''' Same pattern as the currency field, but the account must also belong to the current company.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil.Validating
        Dim RS_ValidaCampo As New Recordset
        Dim SQL_Pesquisa As String
        Try
            If txt_Conta_Contabil.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Contabil.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()
                With RS_ValidaCampo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL_Pesquisa = String.Format("SELECT DS_CONTA FROM DBO.SEL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = {0} AND CD_EMPRESA = {1}", txt_Conta_Contabil.Text, Codigo_Empresa)
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RS_ValidaCampo, SQL_Pesquisa)
                    SQL_Pesquisa = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Conta Contábil com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Contabil.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RS_ValidaCampo = Nothing
            Else
                lbl_Conta_Contabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Contabil_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil.Click
        Try
            ' frm_Nome is set to this form's name so the chart-of-accounts search knows which form
            ' to return its choice to.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Modelo_Baixa_Titulos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Formulário da Conta Corrente"
    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        Try
            ComFocus(Me, txt_Conta_Corrente, "Nome da Conta Corrente.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub
    ''' <summary>
    ''' Validates the current account against one of three queries. With Codigo_Usuario 0, only
    ''' active accounts of the exact current branch and company qualify. Otherwise, when
    ''' Usa_Controle_Conta_Corrente is nonzero, the account must also be granted to the user's group
    ''' (when Cod_Grupo_Usuario is numeric) or to the user. Unlike the other lookups, an empty field
    ''' is flagged as required here.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Dim RS_ValidaCampo As New Recordset
        Dim SQL_Pesquisa As String
        Try
            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Corrente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()
                With RS_ValidaCampo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            ' An account flagged X_EXIBIR_TODAS_FILIAIS passes regardless of
                            ' its CD_FILIAL, but CD_EMPRESA must still match.
                            SQL_Pesquisa = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " + txt_Conta_Corrente.Text + ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' A numeric group code selects the group's access list; otherwise the
                            ' user's own list is used.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                SQL_Pesquisa = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, " & _
                                          "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " & _
                                          "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                          "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                          "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " + Cod_Grupo_Usuario + ")" & _
                                          " AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " + txt_Conta_Corrente.Text + ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1)" & _
                                          " AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " + CStr(Codigo_Filial) + " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1)" & _
                                          " AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " + CStr(Codigo_Empresa) + ") "

                            Else
                                SQL_Pesquisa = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, " & _
                                          "dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " & _
                                          "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                          "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                          "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " + CStr(Codigo_Usuario) + ")" & _
                                          " AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " + txt_Conta_Corrente.Text + ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1)" & _
                                          " AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " + CStr(Codigo_Filial) + " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1)" & _
                                          " AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " + CStr(Codigo_Empresa) + ") "

                            End If
                        End If
                    Else
                        ' This path lacks the all-branches flag, so the account must belong to the
                        ' current branch itself.
                        SQL_Pesquisa = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " + txt_Conta_Corrente.Text + ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RS_ValidaCampo, SQL_Pesquisa)
                    SQL_Pesquisa = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RS_ValidaCampo = Nothing
            Else
                ' Non-numeric text opens the current-account search. If the field still isn't
                ' numeric afterwards, it is emptied and its error cleared.
                If txt_Conta_Corrente.Text <> "" Then
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                    If Not IsNumeric(txt_Conta_Corrente.Text) Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                Else
                    ' An empty field gets an error icon, but validation isn't cancelled, so focus
                    ' may move on; Gravar then refuses to save.
                    lbl_Conta_Corrente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        Try
            ' Sets frm_Nome to this form's name before opening the current-account search.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Modelo_Baixa_Titulos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Formulário do Histórico Contábil"
    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        Try
            ComFocus(Me, txt_Historico, "Nome do Histórico Contábil.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Historico_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub
    ''' <summary>
    ''' Same pattern as the currency field, restricted to active history entries.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Dim RS_ValidaCampo As New Recordset
        Dim SQL_Pesquisa As String
        Try
            If txt_Historico.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()
                With RS_ValidaCampo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL_Pesquisa = "SELECT DS_HISTORICO FROM DBO.SEL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RS_ValidaCampo, SQL_Pesquisa)
                    SQL_Pesquisa = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico Contábil com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RS_ValidaCampo = Nothing
            Else
                lbl_Historico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        Try
            ' Reuses the shared search form, with the "_Historicos" suffix selecting the history
            ' list.
            frm_Nome = Me.Name & "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Modelo_Baixa_Titulos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Formulário do Percentual"
    Private Sub txt_NrPercentual_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPercentual.GotFocus
        ComFocus(Me, txt_NrPercentual, "Informe o Percentual da Baixa.", 0)
    End Sub
    ''' <summary>
    ''' Enter in this last field offers to save instead of tabbing on; SuppressKeyPress keeps the
    ''' Enter from reaching the KeyPress handlers. A new record is always offered a save, while a
    ''' saved one is offered only with alter permission and while in edit mode. Control-key
    ''' combinations are ignored.
    ''' </summary>
    Private Sub txt_NrPercentual_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrPercentual.KeyDown
        Try
            If e.Modifiers = Keys.Control Then Exit Sub
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                If Not IsNumeric(Me.lbl_ID.Text) Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrPercentual_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPercentual.KeyPress
        ' NumerosD receives the key and the current text, so decimal entry can depend on what is
        ' already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrPercentual_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPercentual.LostFocus
        SemFocus(Me, txt_NrPercentual, 1)
    End Sub
    ''' <summary>
    ''' An unchanged positive value only clears the error and reformats. Otherwise non-numeric text
    ''' becomes 0, and a positive value clears the error. A zero leaves any existing error as it is;
    ''' Gravar flags zero as missing. Formata_Campos then updates the remaining-percentage label.
    ''' </summary>
    Private Sub txt_NrPercentual_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_NrPercentual.Validating
        Try
            If txt_NrPercentual.Text = txt_DescCampo And Not String.IsNullOrEmpty(txt_NrPercentual.Text) Then
                If CDbl(txt_NrPercentual.Text) > 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrPercentual, "", ErrorIconAlignment.MiddleLeft)
                    Formata_Campos()
                    Exit Sub
                End If
            End If
            If Not IsNumeric(txt_NrPercentual.Text) Then
                txt_NrPercentual.Text = 0
            End If
            If CDbl(txt_NrPercentual.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrPercentual, "", ErrorIconAlignment.MiddleLeft)
            End If
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.CrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
