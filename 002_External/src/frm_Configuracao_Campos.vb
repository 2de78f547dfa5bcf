Public Class frm_Configuracao_Campos
    '//SET DATA
    '//SET OLEDB
    Dim Ds_Faturamento As New DataSet
    ''' <summary>
    ''' Shared by Pesquisar, which binds it, and btn_Salvar, which ends its edit, so the grid and
    ''' the navigator bar always point at the same current row.
    ''' </summary>
    Dim Bs_Faturamento As New BindingSource
    ''' <summary>
    ''' A new adapter is made on every Pesquisar, and btn_Salvar builds its command builder on the
    ''' one made by the last search, so a search must run first; Load makes sure of that.
    ''' </summary>
    Dim Dt_Adapter_Faturamento As OleDb.OleDbDataAdapter

#Region " SUB/FUNCTIONS "

    ''' <summary>
    ''' Each index is a position in img_Menus, so reordering that list changes which icon each
    ''' button shows; errors here go to MsgBox rather than Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar_Faturamento.ImageList = img_Menus
            bar_Menu.ImageList = img_Menus
            btn_Pesquisar.Image = img_Menus.Images(3)
            btn_Imprimir.Image = img_Menus.Images(4)
            btn_Salvar.Image = img_Menus.Images(5)
            btn_Cancelar.Image = img_Menus.Images(6)
            btn_Ajuda.Image = img_Menus.Images(7)
            btn_Informacao.Image = img_Menus.Images(8)
            btn_Sair.Image = img_Menus.Images(9)
            btn_Todos.Image = img_Menus.Images(58)
            btn_Nenhum.Image = img_Menus.Images(17)
        Catch
            MsgBox(Err.Description)
        End Try
    End Sub
    Private Sub Pesquisar()
        Try
            sta_Info.Text = "Aguarde... Pesquisando Dados."
            Loading_Inicia()

            Dim query As String
            ' Quotes inside frm_Nome are doubled so they stay part of the string literal: A'B
            ' becomes A''B. Only rows of type 'Label' are listed, sorted by DS_CAMPO_TEXT.
            query = "SELECT * FROM DBO.TBL_CONFIGURACOES_CAMPOS WHERE DS_TIPO_CAMPO = 'Label' AND DS_FORM_PESQUISA = '" & Replace(frm_Nome, "'", "''") & "' AND CD_EMPRESA = " & Codigo_Empresa & " ORDER BY DS_CAMPO_TEXT"

            ' Clearing before Fill makes a repeated search replace the rows rather than add them
            ' again as duplicates.
            Ds_Faturamento.Clear()
            Dt_Adapter_Faturamento = New OleDb.OleDbDataAdapter(query, CnBanco.ConnectionString)
            Dt_Adapter_Faturamento.Fill(Ds_Faturamento, "TBL_CONFIGURACOES_CAMPOS")
            Bs_Faturamento.DataSource = Ds_Faturamento
            Bs_Faturamento.DataMember = Ds_Faturamento.Tables("TBL_CONFIGURACOES_CAMPOS").TableName
            nav_Bar_Faturamento.BindingSource = Bs_Faturamento
            dgv_Pesquisa.DataSource = Bs_Faturamento

            ' Counted after binding, so zero means no row matched the form and company.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." + Chr(13) + "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim()
            query = String.Empty
            sta_Info.Text = "Pronto."

        Catch ex As Exception
            ' Trata_Erros ends the loading indicator itself; the form's own status text is reset here.
            sta_Info.Text = "Pronto."
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Alinha_Header runs before Pesquisar binds data, so turning off AutoGenerateColumns
            ' keeps the grid to its predefined columns; Columns(0) must already exist here.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " FORM "

    Private Sub frm_Usuarios_Configuracao_Pesquisas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Shift is a Boolean here, so comparing it with 0 means the key acts only while Shift
            ' is not held.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CONFIGURACOES_CAMPOS", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Usuarios_Configuracao_Pesquisas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' The character code is compared with Keys values; Escape (27) and Enter (13) have the
            ' same numbers as their ASCII characters.
            Select Case Asc(e.KeyChar)
                ' Enter moves focus through Enter_Tab.
                Case Keys.Escape
                    Me.Close()
                Case Keys.Enter
                    Enter_Tab(Me, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Usuarios_Configuracao_Pesquisas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must come before Pesquisar so that column generation is off when the data is bound.
        Alinha_Header()
        Pesquisar()
    End Sub
    Private Sub frm_Usuarios_Configuracao_Pesquisas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Runs on Shown, after the form is visible, so images, tooltips and saved form
            ' settings are applied to controls that are already created.
            Carrega_Imagens()
            Dicas_BarraMenu(Me, nav_Bar_Faturamento)
            Carrega_Configuracoes_Formulario(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "BOTOES"

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Dim cmdBuilder As OleDb.OleDbCommandBuilder
        Try
            ' The grid's EndEdit commits a checkbox that was clicked but not yet committed, and
            ' the binding source's EndEdit ends the row's edit, so that HasChanges sees the
            ' change even after the user has moved to another cell of the same row.
            dgv_Pesquisa.EndEdit()
            Bs_Faturamento.EndEdit()
            ' Either a cell edit that is still pending or a change in the DataSet is enough to
            ' start writing.
            If dgv_Pesquisa.IsCurrentCellDirty Or Ds_Faturamento.HasChanges Then
                cmdBuilder = New OleDb.OleDbCommandBuilder(Dt_Adapter_Faturamento)
                Ds_Faturamento.Tables(0).GetChanges()
                Dim linha As Integer = 0
                ' Every grid row is written, not just the changed ones, so each row's current
                ' X_ENABLE value reaches the table with its own Execute call.
                For linha = 0 To dgv_Pesquisa.RowCount - 1
                    ' Convert.ToInt32 turns the checkbox value True into 1 and False into 0 before
                    ' it goes into the SQL text.
                    CnBanco.Execute("UPDATE DBO.TBL_CONFIGURACOES_CAMPOS SET X_ENABLE = " & Convert.ToInt32(dgv_Pesquisa.Rows(linha).Cells("X_ENABLE").Value) & " WHERE DS_TAG_CAMPO = '" & Replace(Convert.ToString(dgv_Pesquisa.Rows(linha).Cells("DS_TAG_CAMPO").Value), "'", "''") & "' AND DS_FORM_PESQUISA = '" & Replace(frm_Nome, "'", "''") & "' AND CD_EMPRESA = " & Codigo_Empresa)
                Next
            End If
            ' This message and the close come after the If block, so they happen whether or not
            ' anything was written.
            MsgBox("DADOS ATUALIZADOS COM SUCESSO!" & Chr(13) & Chr(10) & "A JANELA DE PESQUISA ATUAL SERÁ FECHADA PARA ATUALIZAÇÃO DAS COLUNAS.", MsgBoxStyle.Information, My.Application.Info.Title)
            SendKeys.Send("{ESC}")
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Pesquisar()
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the key named for Cd_Sair, which the KeyDown handler turns into Close, so the
            ' button and the shortcut take the same path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            Dim linha As Integer = 0
            Dim atualiza As String = ""
            ' With an empty grid nothing is built and no empty batch is run.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            For linha = 0 To dgv_Pesquisa.RowCount - 1
                If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
                ' Statements are joined with newlines and run as one batch; a row whose
                ' DS_TAG_CAMPO is empty becomes an empty string literal.
                atualiza &= "UPDATE DBO.TBL_CONFIGURACOES_CAMPOS SET X_ENABLE = 1 WHERE DS_TAG_CAMPO = '" & Replace(Convert.ToString(dgv_Pesquisa.Rows(linha).Cells("DS_TAG_CAMPO").Value), "'", "''") & "' AND DS_FORM_PESQUISA = '" & Replace(frm_Nome, "'", "''") & "' AND CD_EMPRESA = " & Codigo_Empresa & vbNewLine
            Next
            CnBanco.Execute(atualiza)
            ' Searching again reloads the grid from the table, so the checkboxes show the new
            ' values; any grid edits not yet saved are dropped by the reload.
            Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Same as btn_Todos_Click, except that every listed row gets X_ENABLE = 0.
    ''' </summary>
    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            Dim linha As Integer = 0
            Dim atualiza As String = ""
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            For linha = 0 To dgv_Pesquisa.RowCount - 1
                If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
                atualiza &= "UPDATE DBO.TBL_CONFIGURACOES_CAMPOS SET X_ENABLE = 0 WHERE DS_TAG_CAMPO = '" & Replace(Convert.ToString(dgv_Pesquisa.Rows(linha).Cells("DS_TAG_CAMPO").Value), "'", "''") & "' AND DS_FORM_PESQUISA = '" & Replace(frm_Nome, "'", "''") & "' AND CD_EMPRESA = " & Codigo_Empresa & vbNewLine
            Next
            CnBanco.Execute(atualiza)
            Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

    'EVENTOS
    Private Sub Grid_Numeros(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Replaces the typed character with the character whose code Funcoes.NumerosP returns for
        ' the original code.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
