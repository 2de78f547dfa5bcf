' Runs a form that records movements of issued cheques between an entry current account and an
' exit current account, reading data through ADODB recordsets on the shared connection CnBanco.
' Load reads the user's permissions into TbPermissoes and binds the item and total recordsets to
' CnBanco. It then calls Novo(0) and sets Usa_Controle_Conta_Corrente according to whether the
' user's group, or the user, has account restriction rows. Shown either goes straight to Localizar
' when the form was opened from a register, or loads the header and totals. The Validating handler
' of each account textbox picks one of three lookup queries from Codigo_Usuario and that flag, so
' Load must have run first. FormClosed closes the three form-level recordsets.
Imports ADODB
Partial Public Class frm_Financeiro_Cheques_Emitidos_Movimentacao
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Releases the form-level recordsets. A State of 1 is the ADO open state, so only open
    ''' recordsets are closed before each reference is dropped, and Libera_Form runs last.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Emitidos_Movimentacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            TbSolicitacaoItens = Nothing

            If TbSolicitacao_Total.State = 1 Then TbSolicitacao_Total.Close()
            TbSolicitacao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            ' Every handler reports failures the same way: the exception message plus the current
            ' method name goes to Trata_Erros with the form name, instead of letting the exception
            ' escape the event.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the shortcut keys held in the Cd_* values to toolbar actions, and only when Shift is
    ''' not held, since e.Shift is Boolean and 0 compares as False. Handled stays False in every
    ''' branch, so the key is not consumed.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Emitidos_Movimentacao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Focus goes to the entry account field before Novo and Cancelar, but only if it
                ' is enabled, because a disabled control cannot take focus.
                If txt_Conta_Corrente.Enabled Then txt_Conta_Corrente.Focus()
                Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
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
                If txt_Conta_Corrente.Enabled Then txt_Conta_Corrente.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table name and the view name for the table information feature.
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO", "SEL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Emitidos_Movimentacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Emitidos_Movimentacao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When frm_Nome is "CHAMOU_CADASTRO" and Codigo_Pesquisado is positive, Localizar
            ' loads that record and the header alignment, data loading and maximizing below are
            ' skipped. With any other frm_Nome, or a code of 0 or less, the normal path runs.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Emitidos_Movimentacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' Both recordsets get the connection and a client-side cursor once here, so whenever
            ' they are opened later RecordCount gives a real row count.
            TbSolicitacaoItens.ActiveConnection = CnBanco
            TbSolicitacaoItens.CursorLocation = CursorLocationEnum.adUseClient
            TbSolicitacao_Total.ActiveConnection = CnBanco
            TbSolicitacao_Total.CursorLocation = CursorLocationEnum.adUseClient

            Novo(0)

            ' DoEvents lets the status bar repaint before the count queries run.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            System.Windows.Forms.Application.DoEvents()
            ' A numeric Cod_Grupo_Usuario means the group's access table decides; otherwise the
            ' user's own table is counted by Codigo_Usuario. Any count above zero turns
            ' restriction on. For example, group 3 with two rows gives 2 > 0, so the flag is 1 and
            ' later lookups only accept accounts listed for that group.
            If IsNumeric(Cod_Grupo_Usuario) Then
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The save prompt appears only for users whose X_Alterar permission is True. A disabled
    ''' btn_Editar is taken as the sign that a record is being edited.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Emitidos_Movimentacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel keeps the form open and leaves at once. Yes runs Gravar(0). No clears
                    ' the error markers, and disposes the form when the parent MDI form is
                    ' closing.
                    Select Case MsgBox(Me.Text & " não salvo." + vbCr + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' After every answer except Cancel, which has already exited, the final decision
                ' comes from Verifica_ErrorProvider over frm_Principal.ErrorProvider. Its result
                ' overrides the choice made above.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        ' Supplies the hint text for the entry account field. LostFocus below undoes it through
        ' SemFocus.
        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' Each typed character is turned into its code, passed through Numeros, and replaced by
        ' the returned code. That lets Numeros decide which keys reach the field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            ' The lookup key Cd_Campo_Pesq opens the same search as clicking the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            ' Empty text only shows the required-field marker and does not set e.Cancel, so focus
            ' may still leave the field. Text equal to txt_DescCampo skips the lookup entirely.
            If txt_Conta_Corrente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Conta_Corrente.Text <> txt_DescCampo Then
                ' Non-numeric text is never put into the query. It clears the description and
                ' marks the field as required, again without cancelling.
                If IsNumeric(txt_Conta_Corrente.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Tb1 As New Recordset
                    With Tb1
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Dim Consulta As String
                        ' Query choice: a Codigo_Usuario of 0 matches only accounts of the current
                        ' branch. A nonzero user with the flag at 0 also accepts accounts marked
                        ' to show in all branches. A flag of 1 joins the group or user access
                        ' table. For example, user 5 with no numeric group who types 12 gets a row
                        ' only if the pair (5, 12) is listed and the account is active in that
                        ' branch or visible to all, and in that company.
                        If Codigo_Usuario <> 0 Then
                            If Usa_Controle_Conta_Corrente = 0 Then
                                Consulta = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                If IsNumeric(Cod_Grupo_Usuario) Then
                                    Consulta = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                                Else
                                    Consulta = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                                End If
                            End If
                        Else
                            Consulta = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If

                        ' The query text is cleared as soon as the recordset is open, since it is
                        ' built fresh on every validation.
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, Tb1, Consulta) : Consulta = String.Empty
                        ' Zero rows means the account is unknown, inactive, in another branch or
                        ' company, or not allowed for this user. The marker is set and e.Cancel
                        ' keeps focus in the field.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Shows the first row's description, and an empty message removes any
                            ' earlier error marker.
                            lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        ' The lookup recordset is local, so it is closed and released after every
                        ' validation and nothing stays open between edits.
                        .Close()
                    End With
                    Tb1 = Nothing
                Else
                    lbl_Conta_Corrente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Click(sender As System.Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        Try
            ' Writes the shared frm_Nome, the same variable Shown tests for "CHAMOU_CADASTRO",
            ' with this form's name plus "_Entrada" before opening the account search.
            frm_Nome = Name & "_Entrada"
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Saida.GotFocus
        ' Uses the same hint and focus handling as the entry field, applied to the exit account
        ' textbox.
        ComFocus(Me, txt_Conta_Corrente_Saida, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Saida.LostFocus
        SemFocus(Me, txt_Conta_Corrente_Saida, 1)
    End Sub

    Private Sub txt_Conta_Corrente_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente_Saida.KeyPress
        ' Filters keys through Numeros in the same way as the entry field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Corrente_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Saida.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The lookup key opens the search for the exit account instead of the entry one.
                btn_Conta_Corrente_Saida_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the entry account validation, reading txt_Conta_Corrente_Saida and filling
    ''' lbl_Conta_Corrente_Saida. The same empty, non-numeric and txt_DescCampo rules apply, and
    ''' only the messages differ.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Saida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Saida.Validating
        Try
            If txt_Conta_Corrente_Saida.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Conta_Corrente_Saida.Text <> txt_DescCampo Then
                If IsNumeric(txt_Conta_Corrente_Saida.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Tb1 As New Recordset
                    With Tb1
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Dim Consulta As String
                        ' Uses the same three-way query choice as the entry field, so a change to
                        ' the access rules must be made in both handlers.
                        If Codigo_Usuario <> 0 Then
                            If Usa_Controle_Conta_Corrente = 0 Then
                                Consulta = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                If IsNumeric(Cod_Grupo_Usuario) Then
                                    Consulta = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                                Else
                                    Consulta = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                                End If
                            End If
                        Else
                            Consulta = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If

                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, Tb1, Consulta) : Consulta = String.Empty
                        ' No matching row sets the marker and cancels validation, which keeps
                        ' focus on the exit field until a valid code is entered.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Shows the exit account's description from the first row and clears
                            ' the marker with an empty message.
                            lbl_Conta_Corrente_Saida.Text = .Fields("DS_CONTA_CORRENTE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        ' Closes and releases the local recordset just as the entry lookup does.
                        .Close()
                    End With
                    Tb1 = Nothing
                Else
                    lbl_Conta_Corrente_Saida.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
End Class
