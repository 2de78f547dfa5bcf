Imports ADODB

Public Class frm_Usuarios_Configuracao_Pesquisas

    ''' <summary>
    ''' The same DataSet instance is reused on every search (Clear, then Fill), so the BindingSource
    ''' and grid bound to it stay attached; Salvar reads HasChanges from it.
    ''' </summary>
    Dim Ds_Faturamento As New DataSet
    Dim Bs_Faturamento As New BindingSource
    ''' <summary>
    ''' Recreated on every Pesquisar call; Salvar builds a command builder over it, so a search must
    ''' have run before saving.
    ''' </summary>
    Dim Dt_Adapter_Faturamento As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Image indexes are fixed positions in img_Menus; if the list holds fewer images, Item throws
    ''' and the catch shows the error description.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar_Faturamento.ImageList = img_Menus
            bar_Menu.ImageList = img_Menus

            btn_Pesquisar.Image = img_Menus.Images.Item(3)
            btn_Imprimir.Image = img_Menus.Images.Item(4)
            btn_Salvar.Image = img_Menus.Images.Item(5)
            btn_Cancelar.Image = img_Menus.Images.Item(6)
            btn_Ajuda.Image = img_Menus.Images.Item(7)
            btn_Informacao.Image = img_Menus.Images.Item(8)
            btn_Sair.Image = img_Menus.Images.Item(9)
            btn_Todos.Image = img_Menus.Images.Item(58)
            btn_Nenhum.Image = img_Menus.Images.Item(17)

        Catch Erro As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reads rows for the current form name and user, rebinds grid and navigator, and tells the
    ''' user when nothing matched.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            sta_Info.Text = "Aguarde... Pesquisando Dados."
            Loading_Inicia()

            Dim strSql As String

            strSql = "SELECT * FROM DBO.TBL_CONFIGURACOES_PESQUISAS WHERE DS_FORM_PESQUISA = ? AND CD_CODUSUARIO = ?"


            ' Clearing before Fill stops a repeated search from appending duplicate rows to the
            ' existing table.
            Ds_Faturamento.Clear()
            Dt_Adapter_Faturamento = New OleDb.OleDbDataAdapter(strSql, CnBanco.ConnectionString)
            ' OleDb binds "?" placeholders by the order parameters are added, not by name, so form
            ' name must be added before user code.
            Dt_Adapter_Faturamento.SelectCommand.Parameters.AddWithValue("DS_FORM_PESQUISA", Variaveis.frm_Nome & "")
            Dt_Adapter_Faturamento.SelectCommand.Parameters.AddWithValue("CD_CODUSUARIO", Variaveis.Codigo_Usuario)
            Dt_Adapter_Faturamento.Fill(Ds_Faturamento, "TBL_CONFIGURACOES_PESQUISAS")
            Bs_Faturamento.DataSource = Ds_Faturamento
            Bs_Faturamento.DataMember = Ds_Faturamento.Tables("TBL_CONFIGURACOES_PESQUISAS").TableName
            nav_Bar_Faturamento.BindingSource = Bs_Faturamento
            dgv_Pesquisa.DataSource = Bs_Faturamento

            If dgv_Pesquisa.RowCount = 0 Then
                '  Caso não exista nenhum registro...
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim()

            strSql = String.Empty

            sta_Info.Text = "Pronto."
        Catch Erro As Exception
            Trata_Erros(Erro.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before Pesquisar in Load: Columns(0) must already exist from the designer, and turning
    ''' off AutoGenerateColumns before binding keeps the SELECT * result from adding every table
    ''' field as a column.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch Erro As Exception
            Trata_Erros(Erro.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Both shortcuts apply only without Shift; Exit Try stops the second test from also running
    ''' once one key has matched.
    ''' </summary>
    Private Sub frm_Usuarios_Configuracao_Pesquisas_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If (e.KeyCode = Variaveis.Cd_InfoTab) And (e.Shift = False) Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CONFIGURACOES_PESQUISAS", "")
                Exit Try
            End If
            If (e.KeyCode = Cd_Sair) And (e.Shift = False) Then
                e.Handled = False
                Me.Close()
                Exit Try
            End If
        Catch Erro As Exception
            Trata_Erros(Erro.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Usuarios_Configuracao_Pesquisas_KeyPress(ByVal sender As System.Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Keys.Escape is 27 and Keys.Enter is 13, the same numbers as the ESC and
            ' carriage-return character codes, so the enum can be compared with Asc of the typed
            ' char.
            Select Case Asc(e.KeyChar)
                Case CInt(Keys.Escape) ' Fecha formulario
                    Me.Close()
                Case CInt(Keys.Enter)  ' Substitui o ENTER por TAB
                    Enter_Tab(Me, e)
            End Select
        Catch Erro As Exception
            Trata_Erros(Erro.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Usuarios_Configuracao_Pesquisas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Header setup must precede the search so the binding sees AutoGenerateColumns already
        ' off.
        Alinha_Header()
        Pesquisar()
    End Sub

    Private Sub frm_Usuarios_Configuracao_Pesquisas_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Images, menu tips and saved form settings are applied on Shown, after the data was
            ' loaded in Load.
            Carrega_Imagens()
            Dicas_BarraMenu(Me, nav_Bar_Faturamento)
            Carrega_Configuracoes_Formulario(Me)
        Catch Erro As Exception
            Trata_Erros(Erro.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            ' A checkbox click stays uncommitted while the cell keeps focus, so IsCurrentCellDirty
            ' catches it and EndEdit pushes it into the row before the values are read.
            If dgv_Pesquisa.IsCurrentCellDirty Or Ds_Faturamento.HasChanges() Then
                dgv_Pesquisa.EndEdit()
                Dim cb As New OleDb.OleDbCommandBuilder(Dt_Adapter_Faturamento)
                Dim dt As DataTable
                dt = Ds_Faturamento.Tables(0).GetChanges
                Dim I As Integer = 0
                ' Every grid row is written, not only changed ones: with 10 rows, 10 UPDATEs run
                ' even if one box changed. Convert.ToInt32 turns True into 1 and False into 0 for
                ' X_VISIVEL.
                For I = 0 To dgv_Pesquisa.RowCount - 1
                    CnBanco.Execute("UPDATE DBO.TBL_CONFIGURACOES_PESQUISAS SET X_VISIVEL = " & _
                                    Convert.ToInt32(dgv_Pesquisa.Rows.Item(I).Cells("X_VISIVEL").Value) & _
                                    " WHERE CD_ID = " & dgv_Pesquisa.Rows.Item(I).Cells("CD_ID").Value & _
                                    " AND DS_FORM_PESQUISA = '" & Replace(frm_Nome, "'", "''") & "' AND CD_CODUSUARIO = " & _
                                    Codigo_Usuario)
                Next

            End If
            ' The success message and close happen even when no change was detected and no UPDATE
            ' ran.
            MsgBox("DADOS ATUALIZADOS COM SUCESSO!" & Chr(13) & Chr(10) & "A JANELA DE PESQUISA ATUAL SERÁ FECHADA PARA ATUALIZAÇÃO DAS COLUNAS.", MsgBoxStyle.Information, My.Application.Info.Title)

            SendKeys.Send("{ESC}")
            Me.Close()

        Catch Erro As Exception
            Trata_Erros(Erro.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Pesquisar()
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the keystroke configured as Cd_Sair, so the button reuses the KeyDown shortcut
            ' path to close the form, provided the form receives that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch Erro As Exception
            Trata_Erros(Erro.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one UPDATE per grid row setting X_VISIVEL to 1, joined by CR/LF, and executes them as
    ''' a single batch before refreshing. With 3 rows the batch holds 3 statements.
    ''' </summary>
    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            Dim cont As Integer = 0
            Dim Comando As String = ""

            ' An empty grid exits before building anything, so Execute is never called with an
            ' empty command.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            For cont = 0 To dgv_Pesquisa.RowCount - 1

                If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

                Comando &= "UPDATE DBO.TBL_CONFIGURACOES_PESQUISAS SET X_VISIVEL = 1 WHERE CD_ID = " & dgv_Pesquisa.Rows.Item(cont).Cells("CD_ID").Value & _
                           " AND DS_FORM_PESQUISA = '" & Replace(frm_Nome, "'", "''") & "' AND CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & Chr(13) & Chr(10)


            Next

            '  Executa os comandos do SQL
            CnBanco.Execute(Comando)

            '  Atualiza os dados da DataGrid
            Pesquisar()

        Catch Erro As Exception
            Trata_Erros(Erro.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            Dim cont As Integer = 0
            Dim Comando As String = ""

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            For cont = 0 To dgv_Pesquisa.RowCount - 1

                If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

                Comando &= "UPDATE DBO.TBL_CONFIGURACOES_PESQUISAS SET X_VISIVEL = 0 WHERE CD_ID = " & dgv_Pesquisa.Rows.Item(cont).Cells("CD_ID").Value & _
                           " AND DS_FORM_PESQUISA = '" & Replace(frm_Nome, "'", "''") & "' AND CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & Chr(13) & Chr(10)

            Next

            '  Executa os comandos do SQL
            CnBanco.Execute(Comando)

            '  Atualiza os dados da DataGrid
            Pesquisar()

        Catch Erro As Exception
            Trata_Erros(Erro.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the typed character with the character whose code NumerosP returns for the typed
    ''' character's code.
    ''' </summary>
    Private Sub Grid_Numeros(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
