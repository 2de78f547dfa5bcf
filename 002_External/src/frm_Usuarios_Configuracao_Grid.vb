' Shows the current user's column-visibility rows from TBL_CONFIGURACOES_GRID for the form named
' in frm_Nome, and writes the X_VISIVEL flags back. Pesquisar fills the DataSet through a
' parameterised adapter and binds it to one BindingSource that the navigation bar and grid share.
' Save, All and None write to the database with statements built from the grid's CD_ID cells. All
' and None then re-query. Load must run Alinha_Header before Pesquisar so the grid keeps its
' designer columns when it is first bound.
Imports System.Data.OleDb
Public Class frm_Usuarios_Configuracao_Grid

#Region " Variaveis Formularios "
    ''' <summary>
    ''' Holds the single table "TBL_CONFIGURACOES_GRID"; the BindingSource and, through it, the grid
    ''' and navigation bar all read from this one instance.
    ''' </summary>
    Private Ds_Faturamento As New DataSet
    Private Bs_Faturamento As New BindingSource
    ''' <summary>
    ''' Replaced on every Pesquisar, so btn_Salvar always works against the adapter from the latest
    ''' query.
    ''' </summary>
    Private Dt_Adapter_Faturamento As OleDbDataAdapter
#End Region

#Region " Procedimentos ao Carregar Formulário "
    ''' <summary>
    ''' Indexes refer to positions in img_Menus; an index past its count throws, and the Catch shows
    ''' the message instead of stopping the form.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'menus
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
#End Region

    Private Sub Pesquisar()
        Try
            Dim Sql As String = ""
            Dim Nome_Grid As String = ""

            sta_Info.Text = "Aguarde... Pesquisando Dados."
            Loading_Inicia()

            Select Case frm_Nome
                Case Is = ""
            End Select

            ' The caller names only the form, so the columns of all its grids are listed, as the layout
            ' reads and the buttons below write them.
            Sql = "SELECT * FROM DBO.TBL_CONFIGURACOES_GRID WHERE DS_FORM_PESQUISA = ? AND CD_CODUSUARIO = ?"

            ' Clearing first stops Fill from appending a second copy of the rows on a repeated
            ' search, since the table has no key to merge on.
            Ds_Faturamento.Clear()

            Dt_Adapter_Faturamento = New OleDbDataAdapter(Sql, CnBanco.ConnectionString)
            ' OLE DB parameters are positional, so they must be added in the same order as the ?
            ' placeholders.
            ' A Nothing form name is sent as an empty string.
            Dt_Adapter_Faturamento.SelectCommand.Parameters.AddWithValue("?", If(frm_Nome, ""))
            Dt_Adapter_Faturamento.SelectCommand.Parameters.AddWithValue("?", Codigo_Usuario)
            Dt_Adapter_Faturamento.Fill(Ds_Faturamento, "TBL_CONFIGURACOES_GRID")

            ' Sharing one BindingSource keeps the navigation bar position and the grid's current
            ' row in step.
            Bs_Faturamento.DataSource = Ds_Faturamento
            Bs_Faturamento.DataMember = Ds_Faturamento.Tables("TBL_CONFIGURACOES_GRID").TableName
            nav_Bar_Faturamento.BindingSource = Bs_Faturamento
            dgv_Pesquisa.DataSource = Bs_Faturamento

            ' Zero rows means the form has no saved column settings for this user; the message is
            ' shown and focus is left where it was.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim()

            Sql = String.Empty
            sta_Info.Text = ("Pronto.")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the first binding. With AutoGenerateColumns off, only designer columns whose
    ''' DataPropertyName matches a field are filled. The buttons read cells by the names "CD_ID" and
    ''' "X_VISIVEL", so those columns must exist in the grid. Columns(0) must also exist, or the
    ''' Catch reports it.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            'alinha headers
            dgv_Pesquisa.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            'evita retirar colunas
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region " Dicas dos Buttons "
    Private Sub frm_Usuarios_Configuracao_Grid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift is Boolean, and False compares equal to 0, so each branch fires only when
            ' its key is pressed without Shift.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CONFIGURACOES_GRID", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " Configurações KeyPress - ESC e Enter "

    Private Sub frm_Usuarios_Configuracao_Grid_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' The numeric values of Keys.Escape (27) and Keys.Enter (13) equal the character codes
            ' of ESC and carriage return, so Asc can be compared to them directly.
            Select Case Asc(e.KeyChar)
                Case Keys.Escape
                    Me.Close()
                Case Keys.Enter
                    Call Enter_Tab(Me, e)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

    Private Sub frm_Usuarios_Configuracao_Grid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Alinha_Header()
        Pesquisar()
    End Sub

    Private Sub frm_Usuarios_Configuracao_Grid_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()

            'add dica de navegação para formulário
            Dicas_BarraMenu(Me, nav_Bar_Faturamento)

            'configurações do formulário
            Carrega_Configuracoes_Formulario(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            ' IsCurrentCellDirty catches a checkbox that was clicked but not yet committed to the
            ' row, which HasChanges cannot see yet; EndEdit then commits it.
            If dgv_Pesquisa.IsCurrentCellDirty Or Ds_Faturamento.HasChanges Then
                dgv_Pesquisa.EndEdit()

                Dim builder As OleDbCommandBuilder
                builder = New OleDbCommandBuilder(Dt_Adapter_Faturamento)
                Ds_Faturamento.Tables(0).GetChanges()

                Dim intAux As Integer = 0
                ' One UPDATE runs per grid row, changed or not. Convert.ToInt32 turns the checkbox
                ' value into 1 or 0; for example, a ticked row with CD_ID 12 sends "SET X_VISIVEL
                ' = 1 WHERE CD_ID = 12 ...". Doubling quotes in the form name keeps it a valid SQL
                ' string literal.
                For intAux = 0 To dgv_Pesquisa.RowCount - 1
                    CnBanco.Execute("UPDATE DBO.TBL_CONFIGURACOES_GRID SET X_VISIVEL = " & Convert.ToInt32(dgv_Pesquisa.Rows(intAux).Cells("X_VISIVEL").Value) & " WHERE CD_ID = " & dgv_Pesquisa.Rows(intAux).Cells("CD_ID").Value & " AND DS_FORM_PESQUISA = '" & Replace(frm_Nome, "'", "''") & "' AND CD_CODUSUARIO = " & Codigo_Usuario)
                Next
            End If

            'fecha formulario após gravação e atualiza ao retornar
            MsgBox("DADOS ATUALIZADOS COM SUCESSO!" & Chr(13) & Chr(10) & "A JANELA DE PESQUISA ATUAL SERÁ FECHADA PARA ATUALIZAÇÃO DAS COLUNAS.", MsgBoxStyle.Information, My.Application.Info.Title)
            ' The ESC is posted before Close, so it is handled after this form has gone, by
            ' whichever window is active then; the message above tells the user that window will
            ' close.
            SendKeys.Send("{ESC}")
            Me.Close()


        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Pesquisar()
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit key as a keystroke, wrapped in braces as SendKeys expects for named
            ' keys, so closing goes through the same Cd_Sair branch of the KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            Dim intAux As Integer = 0
            Dim Sql As String = ""

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            Else
                For intAux = 0 To dgv_Pesquisa.RowCount - 1
                    If dgv_Pesquisa.RowCount <= 0 Then
                        Exit Sub
                    Else
                        ' All statements are joined with CR LF and sent in a single Execute. For
                        ' example, rows with CD_ID 3 and 5 give two UPDATE lines, each setting
                        ' X_VISIVEL to 1 for this form and user.
                        Sql = Sql & "UPDATE DBO.TBL_CONFIGURACOES_GRID SET X_VISIVEL = 1" & _
                              " WHERE CD_ID = " & dgv_Pesquisa.Rows(intAux).Cells("CD_ID").Value & _
                              " AND DS_FORM_PESQUISA = '" & Replace(frm_Nome, "'", "''") & "' AND CD_CODUSUARIO = " & Codigo_Usuario & Chr(13) & Chr(10)
                    End If
                Next
            End If

            ' The re-query clears the DataSet, so any checkbox edits in the grid that were not
            ' saved are replaced by the database values.
            CnBanco.Execute(Sql)

            'a função pesquisar já tem controles de verificação : não repetir código
            Pesquisar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            Dim intAux As Integer = 0
            Dim Sql As String = ""

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            Else
                For intAux = 0 To dgv_Pesquisa.RowCount - 1
                    If dgv_Pesquisa.RowCount <= 0 Then
                        Exit Sub
                    Else
                        ' Same batch as btn_Todos_Click, but it writes 0 so every listed column
                        ' becomes hidden.
                        Sql = Sql & "UPDATE DBO.TBL_CONFIGURACOES_GRID SET X_VISIVEL = 0" & _
                              " WHERE CD_ID = " & dgv_Pesquisa.Rows(intAux).Cells("CD_ID").Value & _
                              " AND DS_FORM_PESQUISA = '" & Replace(frm_Nome, "'", "''") & "' AND CD_CODUSUARIO = " & Codigo_Usuario & Chr(13) & Chr(10)
                    End If
                Next
            End If

            ' Statements run in one call, then Pesquisar reloads the grid to show the new flags.
            CnBanco.Execute(Sql)

            'a função pesquisar já tem controles de verificação : não repetir código
            Pesquisar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' No Handles clause binds this handler; when it is attached to a KeyPress event, it passes the
    ''' typed character's code to NumerosP and replaces the key with the returned code.
    ''' </summary>
    Private Sub Grid_Numeros(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
