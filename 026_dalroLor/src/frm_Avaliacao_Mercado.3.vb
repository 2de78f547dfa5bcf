' Drives the market-evaluation form's record lifecycle from the keyboard. Each toolbar button
' sends the key assigned to its action, and the form's KeyDown handler turns that key into new,
' save, search, print, edit, delete, cancel, table info or exit. Search and first display both end
' in Localizar, which reads the shared Codigo_Pesquisado id, reopens the TbAvaliacao recordset for
' that id and copies its columns into the text boxes and relationship labels. Closing the form
' closes and drops TbAvaliacao and TbPermissoes. Each handler sends exceptions to Trata_Erros with
' the message and its own method name.
Imports ADODB
Imports Mivorio.Empresarial
Partial Public Class frm_Avaliacao_Mercado
    Inherits System.Windows.Forms.Form

#Region "Pesquisar"

    ''' <summary>
    ''' Loads the single evaluation whose CD_ID equals Codigo_Pesquisado into the form. A zero id
    ''' returns at once without changing the screen. The id is reset to 0 right after the query is
    ''' opened, so a second call without a new search also returns at the first test.
    ''' </summary>
    Private Sub Localizar()
        Try
            'ACESSA O PONTO CHAMADO COM BASE NA PESQUISA REALIZADA
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Gives the status bar a chance to repaint before the query blocks the UI thread.
            Application.DoEvents()

            Call Loading_Inicia(False)

            'CARREGO O PONTO CLICADO DO GRID DE PESQUISA PADRÃO
            With TbAvaliacao
                ' An ADO recordset cannot be opened while it is already open, so any earlier
                ' result is closed before the same object is reused for the new query.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' The id is joined straight into the text; for Codigo_Pesquisado = 42 the command
                ' reads SELECT * FROM DBO.SEL_AVALIACAO_MERCADO WHERE (CD_ID = 42).
                Dim ssql As String = "SELECT * FROM DBO.SEL_AVALIACAO_MERCADO WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(ssql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Clearing the shared id here means Localizar or the Shown handler will not reload
                ' this record unless a new id is set.
                Codigo_Pesquisado = 0
                ssql = String.Empty

                ' When no row comes back, the buttons still move to state 4 and loading ends, but
                ' no field is written, so the controls keep whatever Type_Cast left in them.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Numeric columns are copied only when IsNumeric accepts them, so a NULL column
                ' leaves its box unchanged rather than raising a conversion error.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_Cod.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ID").Value) Then txt_Codigo.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("VL_VENDA").Value) Then txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                If IsNumeric(.Fields("VL_MINIMO_VENDA").Value) Then txt_VlMinVenda.Text = .Fields("VL_MINIMO_VENDA").Value
                If IsNumeric(.Fields("VL_CUSTO_MEDIO").Value) Then txt_VlCustoMedio.Text = .Fields("VL_CUSTO_MEDIO").Value
                If IsNumeric(.Fields("VL_CUSTO_REPOSICAO").Value) Then txt_VlReposicao.Text = .Fields("VL_CUSTO_REPOSICAO").Value
                ' The evaluation date is reformatted as day/month/year, e.g. a stored 2 March
                ' value shows as 02/03/yyyy; the register and update dates below are copied in
                ' their default string form instead.
                If IsDate(.Fields("DT_AVALIACAO").Value) Then txt_DtAvaliacao.Text = Format(CDate(.Fields("DT_AVALIACAO").Value), "dd/MM/yyyy")
                If IsNumeric(.Fields("CD_AVALIADOR").Value) Then txt_Cd_Avaliador.Text = .Fields("CD_AVALIADOR").Value
                ' Free-text and competitor columns are guarded only against DBNull, so any
                ' non-null value, numeric or not, is copied as text.
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("CD_CONCORRENTE_1").Value) Then txt_CdConcorrente1.Text = .Fields("CD_CONCORRENTE_1").Value
                If Not IsDBNull(.Fields("CD_CONCORRENTE_2").Value) Then txt_CdConcorrente2.Text = .Fields("CD_CONCORRENTE_2").Value
                If Not IsDBNull(.Fields("CD_CONCORRENTE_3").Value) Then txt_CdConcorrente3.Text = .Fields("CD_CONCORRENTE_3").Value
                If Not IsDBNull(.Fields("CD_CONCORRENTE_4").Value) Then txt_CdConcorrente4.Text = .Fields("CD_CONCORRENTE_4").Value
                If Not IsDBNull(.Fields("CD_CONCORRENTE_5").Value) Then txt_CdConcorrente5.Text = .Fields("CD_CONCORRENTE_5").Value
                If Not IsDBNull(.Fields("VL_VENDA_CONCORRENTE_1").Value) Then txt_VlUnit_Concorrente1.Text = .Fields("VL_VENDA_CONCORRENTE_1").Value
                If Not IsDBNull(.Fields("VL_VENDA_CONCORRENTE_2").Value) Then txt_VlUnit_Concorrente2.Text = .Fields("VL_VENDA_CONCORRENTE_2").Value
                If Not IsDBNull(.Fields("VL_VENDA_CONCORRENTE_3").Value) Then txt_VlUnit_Concorrente3.Text = .Fields("VL_VENDA_CONCORRENTE_3").Value
                If Not IsDBNull(.Fields("VL_VENDA_CONCORRENTE_4").Value) Then txt_VlUnit_Concorrente4.Text = .Fields("VL_VENDA_CONCORRENTE_4").Value
                If Not IsDBNull(.Fields("VL_VENDA_CONCORRENTE_5").Value) Then txt_VlUnit_Concorrente5.Text = .Fields("VL_VENDA_CONCORRENTE_5").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                'CARREGO OS LABLES DOS RELACIONAMENTOS

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' These description columns come from the same view row, so the labels for
                ' evaluator, product, competitors and users need no extra lookups.
                If Not IsDBNull(.Fields("DS_AVALIADOR").Value) Then lbl_Avaliador.Text = .Fields("DS_AVALIADOR").Value
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                If Not IsDBNull(.Fields("DS_CONCORRENTE_1").Value) Then lbl_Concorrente1.Text = .Fields("DS_CONCORRENTE_1").Value
                If Not IsDBNull(.Fields("DS_CONCORRENTE_2").Value) Then lbl_Concorrente2.Text = .Fields("DS_CONCORRENTE_2").Value
                If Not IsDBNull(.Fields("DS_CONCORRENTE_3").Value) Then lbl_Concorrente3.Text = .Fields("DS_CONCORRENTE_3").Value
                If Not IsDBNull(.Fields("DS_CONCORRENTE_4").Value) Then lbl_Concorrente4.Text = .Fields("DS_CONCORRENTE_4").Value
                If Not IsDBNull(.Fields("DS_CONCORRENTE_5").Value) Then lbl_Concorrente5.Text = .Fields("DS_CONCORRENTE_5").Value
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Stores the text of whichever control has focus once loading is done, if any control
            ' has focus.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Controla_Botoes(4)

            ' Runs only after every value box is filled, so the cost figures are worked out from
            ' the loaded record.
            Call Calcula_Custos()

            'PERMITO O CADASTRO DA AVALIAÇÃO DE CONCORRENTES
            lkb_Concorrente1.Enabled = True
            ' The five competitor links are enabled only here, after a record has loaded; the
            ' empty-result path above returns before reaching them.
            lkb_Concorrente2.Enabled = True
            lkb_Concorrente3.Enabled = True
            lkb_Concorrente4.Enabled = True
            lkb_Concorrente5.Enabled = True

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Appends the current method name to the message so the handler can report where the
            ' exception was raised.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Botões"

    ''' <summary>
    ''' Prepares the form for a new record. With Comando 0, it does nothing if btn_Novo is disabled,
    ''' and it offers to save first when btn_Editar is disabled. With Comando 2, it closes
    ''' TbAvaliacao. Other values skip both checks and go straight to clearing and resetting the
    ''' buttons.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                'SALVO O PONTO CLICADO ANTERIORMENTE CASO O BOTÃO NOVO SEJA CLICADO
                If Not btn_Editar.Enabled Then
                    ' Answering Yes calls Gravar(0) before the form is cleared; answering No
                    ' discards the pending values.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                'CASO ESTIVER EDITANDO, SE FECHA A ROTINA TOTALMENTE, E SE PREPARA PARA NOVO SALVAMENTO
                If TbAvaliacao.State = ObjectStateEnum.adStateOpen Then TbAvaliacao.Close()
            End If

            ' Runs after any save or close above, so the record being left is handled before the
            ' controls are reset.
            Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Objeto"

    ''' <summary>
    ''' Releases the form's two ADODB recordsets and then passes the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Avaliacao_Mercado_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbAvaliacao.State = ObjectStateEnum.adStateOpen Then TbAvaliacao.Close()
            ' Setting the field to Nothing after Close drops the form's reference to the recordset
            ' object.
            TbAvaliacao = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher for every form action, reached both by real key presses and by the
    ''' toolbar buttons through SendKeys. Each branch fires only when Shift is not held.
    ''' </summary>
    Private Sub frm_Avaliacao_Mercado_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' Handled is left False, so the key is not marked as consumed by this handler.
                e.Handled = False
                Call Novo(0)
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                'VERIFICO SE O USUÁRIO NÃO PODE ALTERAR O REGISTRO
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' Runs only for users whose permission row allows changes. A disabled Edit
                    ' button with a record that Verifica_Localizar confirms exists means unsaved
                    ' edits may be pending, so the user is asked to save; the default button is
                    ' No.
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_AVALIACAO_MERCADO", "CD_ID", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call [Gravar](0)
                            Else
                                ' Declining the save clears the shared error provider so stale
                                ' validation marks do not block the search below.
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any error still shown on this form stops the search before the search screen
                ' opens.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Avaliacao_Mercado", False, False)
                ' Loads whatever id the search left in Codigo_Pesquisado; if it is still 0,
                ' Localizar returns without changes.
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Produto.Enabled = True Then txt_Produto.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the main table name and the TMP_ table name for this screen.
                Call Informacao_Tabelas(Me, "TBL_AVALIACAO_MERCADO", "TMP_AVALIACAO_MERCADO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing raises FormClosed, which releases the recordsets.
                Close()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Avaliacao_Mercado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes to Enter_Tab along with the form itself.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "KeyDown e Click"

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each button turns its action into the configured key so clicks and shortcuts follow
            ' the same KeyDown path. The braces make SendKeys read the returned key name as a
            ' named key rather than literal characters.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Only the button path records this form in frm_Chamou before the search key is sent;
            ' pressing the key directly skips this assignment.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' Sends the key assigned to Cd_Ajuda; the KeyDown handler above has no branch for it.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Outros Eventos"

    ''' <summary>
    ''' Loads a record automatically only when frm_Nome is CHAMOU_CADASTRO and a positive id is
    ''' already set. Any other frm_Nome, or an id of 0, leaves the form blank.
    ''' </summary>
    Private Sub frm_Avaliacao_Mercado_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO" 'CASO O CADASTRO TENHA DISPARADO A ABERTURA DESSA TELA
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
