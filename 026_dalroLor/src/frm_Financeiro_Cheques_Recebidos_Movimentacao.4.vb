' Drives a data-entry window whose record takes an entry and an exit checking account, handling
' its keyboard shortcuts, its opening and closing, and the checking of both account codes. Load
' reads the user's permissions into TbPermissoes, gives the item and total recordsets the shared
' connection, starts a new record and sets Usa_Controle_Conta_Corrente from the account access
' tables. Shown then either goes straight to Localizar for a code set in the shared Variaveis, or
' loads the header and totals. Both account fields work the same way: keys are filtered through
' Numeros, a search key opens the account search form, and a Validating handler picks its query
' from Codigo_Usuario, Usa_Controle_Conta_Corrente and Cod_Grupo_Usuario. When the window closes,
' an unsaved edit brings up a save prompt and a remaining error mark can keep the window open;
' FormClosed then closes any recordset still open before Libera_Form runs.
Partial Public Class frm_Financeiro_Cheques_Recebidos_Movimentacao
    Inherits System.Windows.Forms.Form

#Region "Variaveis Locais"

#End Region

#Region "Controle Formulario"

    ''' <summary>
    ''' Runs after the window has closed. ADO state 1 is adStateOpen, so each recordset is closed
    ''' only while it is still open, because closing one that is already closed raises an error; its
    ''' reference is then dropped.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_Movimentacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            TbSolicitacaoItens = Nothing

            If TbSolicitacao_Total.State = 1 Then TbSolicitacao_Total.Close()
            TbSolicitacao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            ' Every handler in this form reports failures the same way: the exception text and the
            ' name of the running method, found by reflection, go to Trata_Erros with the form
            ' name, and the handler then returns normally.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the key codes held in Variaveis to the form's actions. Each branch matches only while
    ''' Shift is not held, and it leaves e.Handled False, so the key is not marked as consumed.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_Movimentacao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' New and Cancel move focus to the entry account field before their action runs,
                ' but only when that field is enabled.
                If txt_Conta_Corrente.Enabled Then txt_Conta_Corrente.Focus()
                Call Novo(0)
            ElseIf e.KeyCode = Variaveis.cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Variaveis.cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Variaveis.cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Variaveis.cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Variaveis.cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Conta_Corrente.Enabled Then txt_Conta_Corrente.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Variaveis.cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table and view names this form works on to Informacao_Tabelas.
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO", "SEL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO")
            ElseIf e.KeyCode = Variaveis.cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press that reaches the form is handed to Enter_Tab together with the form itself.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_Movimentacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Recebidos_Movimentacao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When the shared frm_Nome holds "CHAMOU_CADASTRO" and Codigo_Pesquisado is positive,
            ' the record is located directly and everything below is skipped, including
            ' maximizing. A code of 0 or less falls through to the normal path.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Load order matters here. Permissions are read into TbPermissoes first because FormClosing
    ''' reads its X_Alterar field, and both recordsets get their connection before Novo(0) runs.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_Movimentacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me) 'Verificar Permissão do Usuario
            Call Dicas_BarraMenu(Me, bar_Menu) 'Dicas de Barra de Menu
            Call Carrega_Imagens() 'Carrega Imagens

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            TbSolicitacaoItens.ActiveConnection = ConexaoBd.CnBanco
            ' CursorLocation 3 is adUseClient. A client-side cursor gives a real RecordCount and
            ' lets the fetched rows be browsed freely.
            TbSolicitacaoItens.CursorLocation = 3

            TbSolicitacao_Total.ActiveConnection = ConexaoBd.CnBanco
            TbSolicitacao_Total.CursorLocation = 3

            Call Novo(0)

            ' Setting the status text and calling DoEvents lets the main window repaint before the
            ' access-count query blocks the thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            ' Usa_Controle_Conta_Corrente becomes 1 when any access row exists for the user's
            ' group, or for the user alone when Cod_Grupo_Usuario is not numeric; otherwise it is
            ' 0. Both Validating handlers read it to choose their query. For example, group "7"
            ' with three rows in the group table gives 1, while a user with no group and no rows
            ' gives 0.
            If IsNumeric(Cod_Grupo_Usuario) Then 'Usuario com Grupo Atrelado
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else 'Usuario Individual
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Cheques_Recebidos_Movimentacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The prompt and the error check below run only for users whose X_Alterar permission
            ' is true. All other users close without either.
            Select Case TbPermissoes.Fields("X_Alterar").Value
                Case True
                    ' A disabled Edit button is treated as an edit in progress, so the user is
                    ' asked whether to save before closing.
                    If Not btn_Editar.Enabled Then
                        Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbAbortRetryIgnore + vbQuestion + vbOKCancel + vbDefaultButton3, My.Application.Info.Title)
                            ' Cancel keeps the window open. Yes saves through Gravar(0). No clears
                            ' the error marks and, when the MDI parent is itself closing, disposes
                            ' the form at once. Any other answer falls through to the check below.
                            Case vbCancel
                                e.Cancel = True
                                Exit Sub
                            Case vbYes
                                Call Gravar(0)
                            Case vbNo
                                frm_Principal.ErrorProvider.Clear()
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                        End Select
                    End If
                    ' Runs for every outcome except Cancel, and also when nothing was being
                    ' edited. The close is cancelled whenever Verifica_ErrorProvider returns True,
                    ' for example after a save that left a field marked.
                    e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "ComboBox Conta Corrente"

    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        ' ComFocus shows this hint text while the field has focus; the matching SemFocus call runs
        ' when focus leaves.
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' Each typed character is passed to Numeros by its character code and replaced by the code
        ' it returns, so Numeros decides what this field accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            ' The search key opens the account search exactly as the button beside the field does.
            If e.KeyCode = Variaveis.cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the entry account code when focus leaves the field. It fills lbl_Conta_Corrente with
    ''' the account description and sets or clears the field's error mark.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            ' An empty field is marked as required, but e.Cancel stays False, so focus may still
            ' leave. The mark is left for Verifica_ErrorProvider to find in FormClosing.
            If txt_Conta_Corrente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text equal to txt_DescCampo is left alone: no query runs and the mark does not
            ' change.
            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the query, because the code is joined into the SQL as a
            ' bare number. Non-numeric text clears the description and marks the field, again
            ' without cancelling.
            If IsNumeric(txt_Conta_Corrente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                'Conexao
                Dim TbRegistro As New ADODB.Recordset
                Dim Str_Sql As String
                Dim TbRegistro_BD As ADODB.Recordset

                ' TbRegistro_BD and TbRegistro refer to the same Recordset object. The connection
                ' and cursor set here, and the RecordCount read below, therefore apply to the
                ' recordset that Abrir_RecordSet opens.
                TbRegistro_BD = TbRegistro
                TbRegistro_BD.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes the RecordCount below the real number of rows.
                TbRegistro_BD.CursorLocation = 3

                ' For a nonzero user with access rows, the query joins either the group access
                ' table, when the group code is numeric, or the user access table. Both joins keep
                ' only linked accounts and require the account's own branch. So with Codigo_Filial
                ' 2, an account of branch 5 flagged X_EXIBIR_TODAS_FILIAIS passes the unrestricted
                ' query but not a joined one.
                If Variaveis.Codigo_Usuario <> 0 Then
                    ' With no access rows, every active account may be used. The filter is
                    ' (branch OR X_EXIBIR_TODAS_FILIAIS = 1) AND company, so a flagged account
                    ' passes only for the current company.
                    If Usa_Controle_Conta_Corrente = 0 Then
                        'Totas as contas
                        Str_Sql = "SELECT DS_CONTA_CORRENTE" & _
                                    " FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE" & _
                                    " WHERE (X_ATIVO = 1)" & _
                                    " AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")" & _
                                    " AND (CD_FILIAL = " & Variaveis.Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1)" & _
                                    " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    ElseIf IsNumeric(Cod_Grupo_Usuario) Then
                        'Somente por Grupo
                        Str_Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE" & _
                                " FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN" & _
                                " dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" & _
                                " WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ")" & _
                                " AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")" & _
                                " AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                    Else
                        'Somente Usuario
                        Str_Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE" & _
                                " FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN" & _
                                " dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" & _
                                " WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ")" & _
                                " AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")" & _
                                " AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If
                Else
                    ' When Codigo_Usuario is 0, the account must be active and belong to exactly
                    ' the current branch and company; the all-branches flag is not consulted.
                    Str_Sql = "SELECT DS_CONTA_CORRENTE" & _
                                " FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE" & _
                                " WHERE (X_ATIVO = 1)" & _
                                " AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")" & _
                                " AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")" & _
                                " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                End If
                'Abrindo RecordSet
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbRegistro, Str_Sql)
                Str_Sql = String.Empty

                ' No row means the code is unknown or not allowed for this user, branch or
                ' company. Setting e.Cancel = True then holds focus in the field.
                If TbRegistro_BD.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' On a match, DS_CONTA_CORRENTE is read from the current row, and passing an
                    ' empty message clears the error mark.
                    lbl_Conta_Corrente.Text = TbRegistro_BD.Fields("DS_CONTA_CORRENTE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed whether or not a row was found, and then both references
                ' are dropped.
                TbRegistro_BD.Close() : TbRegistro = Nothing
                TbRegistro_BD = Nothing
            Else
                lbl_Conta_Corrente.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        Try
            ' Sets frm_Nome to the form name plus "_Entrada" before opening the shared account
            ' search form. The suffix is what tells this request apart from the exit field's
            ' request, which uses "_Saida" with the same search form.
            Variaveis.frm_Nome = Me.Name & "_Entrada"
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "ComboBox Conta Corrente Saida"

    Private Sub txt_Conta_Corrente_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Saida.GotFocus
        ' Uses the same focus hint handling as the entry account field.
        Call ComFocus(Me, txt_Conta_Corrente_Saida, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Saida.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente_Saida, 1)
    End Sub

    Private Sub txt_Conta_Corrente_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente_Saida.KeyPress
        ' Filters keys through Numeros exactly as the entry field does.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Corrente_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Saida.KeyDown
        Try
            If e.KeyCode = Variaveis.cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Saida_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the exit account in the same way as the entry field, filling
    ''' lbl_Conta_Corrente_Saida and using its own required-field message.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Saida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Saida.Validating
        Try
            If txt_Conta_Corrente_Saida.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Conta_Corrente_Saida.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente_Saida.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                'Conexao
                Dim TbRegistro As New ADODB.Recordset
                Dim Str_Sql As String
                Dim TbRegistro_BD As ADODB.Recordset

                TbRegistro_BD = TbRegistro
                TbRegistro_BD.ActiveConnection = ConexaoBd.CnBanco
                TbRegistro_BD.CursorLocation = 3

                If Variaveis.Codigo_Usuario <> 0 Then
                    ' Unlike the entry field, the group and user joins here read
                    ' SEL_FINANCEIRO_CONTA_CORRENTE and accept either the account's own branch or
                    ' X_EXIBIR_TODAS_FILIAIS. So with Codigo_Filial 2, a flagged account of branch
                    ' 5 passes every query for a nonzero user, but not the query used when
                    ' Codigo_Usuario is 0.
                    If Usa_Controle_Conta_Corrente = 0 Then
                        ' Same rule as the entry field: (branch OR
                        ' X_EXIBIR_TODAS_FILIAIS = 1) AND company.
                        Str_Sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA" & _
                                    " FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE" & _
                                    " WHERE (X_ATIVO = 1)" & _
                                    " AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ")" & _
                                    " AND (CD_FILIAL = " & Variaveis.Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1)" & _
                                    " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    ElseIf IsNumeric(Cod_Grupo_Usuario) Then
                        'Somente por Grupo
                        Str_Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA" & _
                                " FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN" & _
                                " dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" & _
                                " WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ")" & _
                                " AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ")" & _
                                " AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                    Else
                        'Somente Usuário
                        Str_Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA" & _
                                " FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN" & _
                                " dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" & _
                                " WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ")" & _
                                " AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ")" & _
                                " AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                    End If
                Else
                    ' When Codigo_Usuario is 0, this applies the same strict branch and company
                    ' filter as the entry field.
                    Str_Sql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA" & _
                                " FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE" & _
                                " WHERE (X_ATIVO = 1)" & _
                                " AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ")" & _
                                " AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")" & _
                                " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"

                End If
                'Abrindo RecordSet
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbRegistro, Str_Sql)
                Str_Sql = String.Empty

                ' An unknown or disallowed code marks the field and cancels validation, so focus
                ' stays in the exit field.
                If TbRegistro_BD.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_Corrente_Saida.Text = TbRegistro_BD.Fields("DS_CONTA_CORRENTE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbRegistro_BD.Close() : TbRegistro = Nothing
                TbRegistro_BD = Nothing
            Else
                lbl_Conta_Corrente_Saida.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Saida_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Saida.Click
        Try
            ' Works like the entry button, but uses the "_Saida" suffix so that this request is
            ' told apart when the same search form opens.
            Variaveis.frm_Nome = Me.Name & "_Saida"
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
