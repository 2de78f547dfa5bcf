' Shows current-account balances on a chosen date for one or more account codes, and prints the
' same balances as a report. Load applies the user's permissions, sets the date to the server date
' and records in Usa_Controle_Conta_Corrente whether explicit account-access rows exist for the
' user's group or for the user. The account box's Validating and Get_Saldos both read that flag to
' decide how to restrict which accounts can be seen. Get_Saldos validates the inputs, clears this
' user's rows in TMP_SALDO_CONTA_CORRENTE and calls Calcula_Saldo_Conta_Corrente. It then queries
' the balances view and binds the result to both the grid and the navigation bar. Relatorio needs
' a grid that already has rows, and builds its report formula from the user code and the typed
' account codes.
Imports System.Windows.Forms
Imports ADODB

Public Class frm_Financeiro_Saldos_Conta_Corrente
    ''' <summary>
    ''' Recordset filled by Get_Permissao_Usuario during Load and reused by Get_Permissao_User_OLD.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Holds 1 when access rows exist for the group (or the user when there is no numeric group),
    ''' otherwise 0. It is set in Load and read when a code is validated and when balances are
    ''' searched.
    ''' </summary>
    Private Usa_Controle_Conta_Corrente As Byte
    'Permissões de Usuários
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            'Permissões de Usuários
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim comando As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, comando)
                comando = String.Empty
                ' Only the first record of the recordset is tested.
                If ((TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False) And TbPermissoes.Fields("X_ALTERAR").Value = False) Then Me.Text = Me.Text & " - SOMENTE LEITURA"
            End With
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    'Carrega as Imagens
    Private Sub Carrega_Imagens()
        Try
            ' The buttons take images by fixed index from the main form's shared image list, so
            ' reordering that list changes these icons.
            Nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alinha_Header()
        Try
            ' Column 0 is centred and column 2, the VL_SALDO position in the Get_Saldos query, is
            ' right-aligned. Turning off AutoGenerateColumns keeps binding to the designer columns
            ' instead of adding one per field.
            dgv_Pesquisa.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Saldos_Conta_Corrente_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Call Libera_Form(Me)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Form-level shortcuts act only when Shift is not held. Cd_Pesquisar, Cd_InfoTab and Cd_Sair
    ''' are the configured key codes.
    ''' </summary>
    Private Sub frm_Financeiro_Saldos_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Get_Saldos()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows table information for the balances view that Get_Saldos queries.
                Call Informacao_Tabelas(Me, "", "SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' The Sair button also ends here, because btn_Sair_Click sends the Cd_Sair key.
                Me.Close()
                Exit Sub
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Saldos_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab handles Enter key presses for the whole form.
            Call Enter_Tab(Me, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Saldos_Conta_Corrente_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Permissions and configuration are applied before the date and the combo default are
            ' set, and before the access flag is computed.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, Nav_Bar)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' The starting date comes from the server, not from the local clock.
            txt_DtInicial.Text = Busca_DataHora_Servidor(1)
            cmb_Exibir_Cheque_Extrato_Conta_Corrente.SelectedIndex = Nr_Padrao_Exibir_Cheques_Recebidos

            Call Alinha_Header()

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            ' A numeric Cod_Grupo_Usuario selects the group access table, and anything else falls
            ' back to the per-user table. For example, group 3 with two rows in
            ' TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE gives 1, and group 3 with none gives 0.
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

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        ' ComFocus shows the hint text for the field while it has focus.
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub
    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub
    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the account lookup in the same way as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            ' Leaves without validating when the box holds the same text as txt_DescCampo.
            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub

            ' Only a single numeric code takes this branch. A list such as "4;7" is not numeric
            ' and goes to the Else branch.
            If IsNumeric(txt_Conta_Corrente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()
                Dim Tabela As New ADODB.Recordset
                Dim Comando As String

                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' A user code of 0 matches only accounts of the current branch. Other users
                    ' also see accounts flagged X_EXIBIR_TODAS_FILIAIS, and when access control is
                    ' on, only accounts joined to their group or user access rows.
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            Comando = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text &
                                      ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        ElseIf IsNumeric(Cod_Grupo_Usuario) Then
                            Comando = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE" &
                                      " FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON" &
                                      " dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" &
                                      " WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text &
                                      ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1)" &
                                      " AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                        Else
                            Comando = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE" &
                                      " FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON" &
                                      " dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" &
                                      " WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text &
                                      ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1)" &
                                      " AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                        End If
                    Else
                        Comando = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    ' The client-side cursor set above is what gives RecordCount a real value for
                    ' the test below.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, Comando)
                    Comando = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a valid code is typed.
                        e.Cancel = True
                    Else
                        ' The description is shown next to the box and the error icon is cleared
                        ' before the search runs.
                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)

                        ' A valid code starts the balance search at once, without the search
                        ' button.
                        Call Get_Saldos()
                    End If

                    .Close()
                End With
                Tabela = Nothing
            Else
                If txt_Conta_Corrente.Text <> "" Then
                    ' If any piece of a semicolon list is not numeric, the lookup form opens. The
                    ' text is checked again afterwards and cleared if it still fails. A list like
                    ' "4;7" passes both checks: it is kept, the label is left unchanged and the
                    ' error is cleared.
                    If Not Array.TrueForAll(Split(txt_Conta_Corrente.Text, ";"), Function(vpConta) IsNumeric(vpConta)) Then
                        frm_Nome = Me.Name
                        Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
                    End If
                    If Not Array.TrueForAll(Split(txt_Conta_Corrente.Text, ";"), Function(vpConta) IsNumeric(vpConta)) Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                    End If
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                Else
                    lbl_Conta_Corrente.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        Try
            ' frm_Nome is set to this form's name before Centra_Pesquisa opens the account lookup
            ' form.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data para Pesquisa do Saldo das Contas.", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Numeros filters each key by its character code and returns the character to keep.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtInicial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_DtInicial.KeyDown
        ' Enter runs the search directly from the date box.
        If e.KeyCode = Keys.Enter Then Call Get_Saldos()
    End Sub
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            ' A blank date is reset to the server date. Text that Format_Data rejects cancels
            ' validation and keeps focus in the box.
            If Trim(txt_DtInicial.Text) <> "" Then
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                txt_DtInicial.Text = Busca_DataHora_Servidor(1)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Get_Saldos()
        Try
            Dim vpFtConta_Corrente As String = ""
            Dim vpDataSet As New DataSet
            Dim vpBinding As New BindingSource

            ' Input errors are only flagged on the ErrorProvider here. Verifica_ErrorProvider then
            ' blocks the search if any field, including ones flagged earlier by Validating, still
            ' has an error.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)

            If txt_Conta_Corrente.Text <> "" Then
                For Each vpConta As String In Split(txt_Conta_Corrente.Text, ";")
                    ' Each piece of the list is checked. For "10;x" the "x" sets the error, so the
                    ' search stops below.
                    If Not IsNumeric(vpConta) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código de Conta Corrente inválido.", ErrorIconAlignment.MiddleLeft)
                Next
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()

            ' The user's old temporary rows are removed before recalculating, because both the
            ' query below and the report filter on CD_USUARIO.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_SALDO_CONTA_CORRENTE WHERE (CD_USUARIO = " & CStr(Codigo_Usuario) & ")")

            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldo da Conta."
            System.Windows.Forms.Application.DoEvents()
            ' The date passed is one day after the typed date. Typing 10/05 passes 11/05 to
            ' Calcula_Saldo_Conta_Corrente, together with the raw account list.
            Call Calcula_Saldo_Conta_Corrente(CDate(txt_DtInicial.Text).AddDays(1), Me.Name, txt_Conta_Corrente.Text, 1)

            ' Every filter starts from the current user's rows. The branches below add company,
            ' branch and access restrictions.
            vpFtConta_Corrente = "CD_USUARIO = " & Codigo_Usuario
            ' A user code of 0, or a call from frm_Usuarios_Acessos, gets the plain company/branch
            ' filter. Otherwise access control decides between that filter and the access-table
            ' subqueries.
            If Codigo_Usuario <> 0 And frm_Chamou <> "frm_Usuarios_Acessos" Then
                If Usa_Controle_Conta_Corrente = 0 Then
                    vpFtConta_Corrente = vpFtConta_Corrente & " AND ((CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & ")" & _
                                         " OR (X_EXIBIR_TODAS_FILIAIS = 1)) AND (X_ATIVO = 1 ) "
                Else
                    If IsNumeric(Cod_Grupo_Usuario) Then
                        ' Builds two IN subqueries. The second one is left open so that the line
                        ' after the If can add X_ATIVO inside it and close both parentheses.
                        vpFtConta_Corrente = vpFtConta_Corrente & " AND (CD_CONTA_CORRENTE IN (SELECT CD_CONTA_CORRENTE FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE WHERE CD_GRUPO = " & Cod_Grupo_Usuario & "))" & _
                                             " AND (CD_CONTA_CORRENTE IN (SELECT CD_CONTA_CORRENTE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE" & _
                                             " (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1)"

                    Else
                        vpFtConta_Corrente = vpFtConta_Corrente & " AND (CD_CONTA_CORRENTE IN (SELECT CD_CONTA_CORRENTE FROM DBO.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE WHERE CD_CODUSUARIO = " & Codigo_Usuario & "))" & _
                                                             " AND (CD_CONTA_CORRENTE IN (SELECT CD_CONTA_CORRENTE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE" & _
                                                             " (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1)"
                    End If

                    ' Adds one opening parenthesis and three closing ones. That closes the X_ATIVO
                    ' test, the inner WHERE's IN and the outer group, so X_ATIVO applies to
                    ' TBL_FINANCEIRO_CONTA_CORRENTE inside the subquery.
                    vpFtConta_Corrente = vpFtConta_Corrente & " AND (X_ATIVO = 1)))"
                End If
            Else
                vpFtConta_Corrente = vpFtConta_Corrente & " AND ((CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & ")" & _
                                     " OR (X_EXIBIR_TODAS_FILIAIS = 1)) AND (X_ATIVO = 1 ) "
            End If

            If txt_Conta_Corrente.Text <> "" Then
                ' Turns the semicolon list into OR terms. For example, "5;8" becomes " AND
                ' (CD_CONTA_CORRENTE = 5 OR CD_CONTA_CORRENTE = 8)".
                vpFtConta_Corrente = vpFtConta_Corrente & " AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
            End If

            ' The balance is computed as entry minus exit. The whole filter is wrapped in
            ' parentheses so its OR terms cannot escape the WHERE clause.
            Dim Comando As String = "SELECT CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, (VL_ENTRADA - VL_SAIDA) AS VL_SALDO FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS WHERE (" & vpFtConta_Corrente & ")  " &
                                    "ORDER BY CD_CONTA_CORRENTE"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Call Loading_Inicia(False)
            ' Fills the dataset table named after the view. One BindingSource then feeds both the
            ' navigation bar and the grid, so they move through the same rows.
            Call Set_Data_Pesquisa(Comando, vpDataSet, "SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS", 0)
            vpBinding.DataSource = vpDataSet
            vpBinding.DataMember = vpDataSet.Tables("SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS").TableName
            Nav_Bar.BindingSource = vpBinding

            dgv_Pesquisa.DataSource = vpBinding
            ' An empty result only shows a message, and the grid is still bound to the empty
            ' table.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If
            Call Loading_Fim(False)

            vpFtConta_Corrente = String.Empty
            Comando = String.Empty
            ' Focus goes back to the account box for the next search when that box is enabled.
            If txt_Conta_Corrente.Enabled Then txt_Conta_Corrente.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Call Get_Saldos()
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the Sair shortcut key instead of closing directly, so closing goes through the
            ' form's KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
        Try
            ' The report is available only after a search has filled the grid.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa para o Relatório.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                System.Windows.Forms.Application.DoEvents()
                ' The print configuration form is opened before the report formula is built.
                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                ' The report formula repeats the user filter used by the search, so the report
                ' reads the same temporary rows.
                Ds_Formula_Relatorio = "{SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS.CD_CONTA_CORRENTE} > 0"
                Ds_Formula_Relatorio = Ds_Formula_Relatorio & " AND {SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS.CD_USUARIO} = " & Codigo_Usuario & ""
                If Trim(txt_Conta_Corrente.Text) <> "" Then
                    Dim vpFtContas As String = ""
                    For Each vpConta As String In Split(txt_Conta_Corrente.Text, ";")
                        ' Any non-numeric piece stops the report and moves focus to the field in
                        ' error.
                        If Not IsNumeric(vpConta) Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código de Conta Corrente inválido.", ErrorIconAlignment.MiddleLeft)
                            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                            Exit Sub
                        End If
                        If vpFtContas <> "" Then vpFtContas = vpFtContas & " OR "
                        ' Formats with the invariant culture so decimals use a dot. For example,
                        ' "1,5" typed under a comma-decimal culture becomes "= 1.5", and "7"
                        ' becomes "= 7".
                        vpFtContas = vpFtContas & "{SEL_FINANCEIRO_CONTA_CORRENTE_SALDOS.CD_CONTA_CORRENTE} = " & CDec(vpConta).ToString(System.Globalization.CultureInfo.InvariantCulture)
                    Next
                    Ds_Formula_Relatorio = Ds_Formula_Relatorio & " AND (" &
                                                                  " " & vpFtContas & ")"
                End If

                ' Opens the saldo layout with the formula in Ds_Formula_Relatorio and the given
                ' report titles.
                Call Centra_Relatorio("rel_Financeiro_Saldo_Conta_Corrente.lay", "RELAÇÃO FINANCEIRA DE SALDO DE CONTA CORRENTE.",
                                      "Relatório Financeiro de Saldo de Conta Corrente Cadastradas", Nothing, "", 0)

            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        ' Printing runs the same checks as Relatorio, so an empty grid shows a message instead of
        ' a report.
        Call Relatorio()
    End Sub
End Class
