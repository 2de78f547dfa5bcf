''' <summary>
''' Lists the current branch's purchase quotations that have a positive code, status 1 and no
''' authorizing user, and shows the items of the highlighted quotation in a second grid. Load reads
''' the company purchase settings and the user's refresh period; when that period is positive it
''' arms a timer whose ticks call Pesquisar, which reloads only when the pending count no longer
''' matches the grid. Selection changes and cell clicks call Pesquisar_Itens, which fills the item
''' grid and moves the navigator to it. Double-click or Enter opens the quotation through shared
''' globals. The authorize button needs at least one ticked X_AUTORIZAR row, then opens the credit
''' authorization form and reloads when the global X_Autorizou_Credito is True.
''' </summary>
Public Class frm_Busca_Cotacao_Compra_Pendentes

    ''' <summary>
    ''' Takes the icons from the main form's shared image list by fixed index, so reordering that
    ''' list changes these buttons. An index out of range throws, and buttons after the failing line
    ''' keep no image. Shown calls this, not Load.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Autorizar.Image = frm_Principal.img_Menus.Images(20)
            btn_Refresh.Image = frm_Principal.img_Menus.Images(83)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' User refresh period in seconds, read in Load. At 0 this form never sets the timer interval
    ''' or enables it.
    ''' </summary>
    Private Nr_Segundos_Pesquisa As Long = 0
    ''' <summary>
    ''' Starts True and is replaced in Load by the setting column's text, implicitly converted to
    ''' Boolean. Text that cannot convert throws, which also skips the user settings that follow.
    ''' </summary>
    Private X_Gerar_Ordem_Compra_Cotacao_SEM_Autorizacao As Boolean = True

    ''' <summary>
    ''' Pesquisar replaces this DataSet and BindingSource on every real reload, so the authorize
    ''' button's HasChanges test always sees the latest load.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource
    Private Dt_Adapter As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' The filter is built by concatenating Codigo_Filial into the text, and X_AUTORIZAR comes back
    ''' as the constant 0, so every real reload clears all ticks. Example: 5 rows on screen and a
    ''' count of 5 return early; a count of 6 rebuilds the grid. With no pending quotations and an
    ''' empty grid, 0 equals 0 and the grid stays unbound.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            ' The reload is skipped while the pending count equals the rows on screen, so ticks in
            ' X_AUTORIZAR survive timer refreshes. The count uses the same CD_FILIAL filter as the
            ' query below.
            If Busca_Count("TBL_COMPRAS_COTACAO", "(CD_COTACAO > 0) AND (CD_STATUS  = 1) AND (CD_USUARIO_AUTORIZOU IS NULL) AND (CD_FILIAL = " & Codigo_Filial & ")") = Me.dgv_Pesquisa.RowCount Then
                Exit Sub
            End If

            Dim Sql_Select As String = ""
            Dim Sql_Order As String = ""

            Ds_Pesquisa = New DataSet
            Bs_Pesquisa = New BindingSource


            Sql_Select = "(CD_COTACAO > 0) AND (CD_STATUS  = 1) AND (CD_USUARIO_AUTORIZOU IS NULL) "
            Sql_Select = Sql_Select & " AND (CD_FILIAL = " & Codigo_Filial & ")"


            Dim SQLQuery As String = "SELECT CD_COTACAO, CD_FILIAL, CD_STATUS, DT_EMISSAO, DS_FORNECEDOR, 0 AS X_AUTORIZAR FROM DBO.SEL_COMPRAS_COTACAO WHERE (" & Sql_Select & ") ORDER BY CD_COTACAO DESC"

            Me.st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text paint before the query blocks the UI thread.
            Application.DoEvents()

            ' Fills Ds_Pesquisa under the given table name, which the DataMember below looks up.
            Set_Data_Pesquisa(SQLQuery, Ds_Pesquisa, "SEL_COMPRAS_COTACAO")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_COMPRAS_COTACAO").TableName

            ' The navigator follows this list until Pesquisar_Itens rebinds it to the items, so it
            ' tracks whichever grid loaded last.
            Me.Nav_Bar.BindingSource = Bs_Pesquisa
            Me.dgv_Pesquisa.DataSource = Bs_Pesquisa
            If Me.dgv_Pesquisa.RowCount <> 0 Then
                Me.dgv_Pesquisa.Focus()
            End If

            Sql_Select = String.Empty
            Sql_Order = String.Empty

            Me.st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads cell 0 of the current row as CD_COTACAO, so the quotation code must stay the first
    ''' column. Its own local DataSet and BindingSource keep item loads away from the quotation data
    ''' the authorize button checks.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Try

            If Me.dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            If Me.dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
            ' Falls back to frm_Nome when no caller has been recorded.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            Dim Ds_Pesquisa As New DataSet
            Dim Bs_Pesquisa As New BindingSource

            Dim Sql_Select As String = ""
            Dim Sql_Order As String = ""

            Sql_Select = "(CD_COTACAO = " & Me.dgv_Pesquisa.CurrentRow.Cells(0).Value & ")"

            Dim SQLQuery As String = "SELECT * FROM DBO.SEL_COMPRAS_COTACAO_ITENS WHERE (" & Sql_Select & ") ORDER BY CD_COTACAO"
            Me.st_Pesquisa.Text = "Aguarde... Pesquisando Itens."

            Set_Data_Pesquisa(SQLQuery, Ds_Pesquisa, "SEL_COMPRAS_COTACAO_ITENS")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_COMPRAS_COTACAO_ITENS").TableName

            Me.Nav_Bar.BindingSource = Bs_Pesquisa
            Me.dgv_Detalhamento.DataSource = Bs_Pesquisa

            Sql_Select = String.Empty
            Sql_Order = String.Empty

            Me.st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Multi_Selecao()
        Try


            If Me.dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Me.st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            If Me.dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Me.st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Select Case frm_Chamou
                Case "frm_Rel_Materiais"

            End Select

            Me.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes frm_Compras_Ordem_Compra and hands the code over through Codigo_Pesquisado, with
    ''' frm_Nome set to "CHAMOU_CADASTRO". Both are set before CentraMDIFilho opens
    ''' frm_Compras_Cotacao, so that form can read them. This form stays open. A missing current row
    ''' throws and is reported by Trata_Erros.
    ''' </summary>
    Private Sub Selecionar()
        Try
            If Me.dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            Me.st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            frm_Compras_Ordem_Compra.Close()
            Codigo_Pesquisado = Me.dgv_Pesquisa.CurrentRow.Cells(0).Value
            frm_Nome = "CHAMOU_CADASTRO"
            CentraMDIFilho(frm_Principal, frm_Compras_Cotacao, 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#Region "PARA FUNCIONAR COM DESIGN"

    ''' <summary>
    ''' Columns are looked up by name, so they must already exist in the designer. Load calls this
    ''' first.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            Me.dgv_Pesquisa.Columns("CD_COTACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Pesquisa.Columns("DS_FORNECEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Pesquisa.Columns("X_AUTORIZAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Turning AutoGenerateColumns off keeps binding from adding grid columns for query
            ' fields that have no designer column, such as the SELECT * item fields.
            Me.dgv_Pesquisa.AutoGenerateColumns = False


            Me.dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            Me.dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "ROTINAS PADRÕES"

    ''' <summary>
    ''' Clearing frm_Chamou lets the next form that checks it fall back to frm_Nome.
    ''' </summary>
    Private Sub frm_Busca_Cotacao_Compra_Pendentes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Chamou = ""
            Dispose()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Busca_Cotacao_Compra_Pendentes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Asc gives 13 for Enter and 27 for Escape, the same values as Keys.Enter and
            ' Keys.Escape. Enter is swallowed, and Escape closes the form.
            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    e.Handled = True
                Case Keys.Escape
                    Me.Close()
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each setting is read only when its DataSet holds a table with at least one row, so missing
    ''' configuration leaves the field defaults in place.
    ''' </summary>
    Private Sub frm_Busca_Cotacao_Compra_Pendentes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Alinha_Header()

            ''Configurações de Sistema
            Dim Ds_Configuracao_Sistemas As New DataSet
            Ds_Configuracao_Sistemas = Get_Configuracoes_Compras()

            If Ds_Configuracao_Sistemas.Tables.Count > 0 Then
                If Ds_Configuracao_Sistemas.Tables(0).Rows.Count > 0 Then
                    X_Gerar_Ordem_Compra_Cotacao_SEM_Autorizacao = Ds_Configuracao_Sistemas.Tables(0).Rows(0)("X_GERAR_ORDEM_COMPRA_COTACAO_SEM_AUTORIZACAO").ToString
                End If
            End If

            ''Configurações do Usuário
            Dim Ds_Configuracao_Sistemas_Usuarios As New DataSet
            Ds_Configuracao_Sistemas_Usuarios = Get_Configuracoes_Usuario()
            If Ds_Configuracao_Sistemas_Usuarios.Tables.Count > 0 Then
                If Ds_Configuracao_Sistemas_Usuarios.Tables(0).Rows.Count > 0 Then
                    ' The text is implicitly converted to Long, so a non-numeric value throws and
                    ' leaves the timer untouched.
                    Nr_Segundos_Pesquisa = Ds_Configuracao_Sistemas_Usuarios.Tables(0).Rows(0)("NR_SEGUNDOS_PESQUISA_ORDEMCOMPRA_PENDENTES").ToString
                End If
            End If

            If Nr_Segundos_Pesquisa > 0 Then
                ' The setting is multiplied by 1000 to give milliseconds, so 30 gives 30000 ms. When
                ' the setting is 0 or absent, the designer's 10000 ms interval stays in effect.
                Me.time_Pendencias.Interval = Nr_Segundos_Pesquisa * 1000
                Me.time_Pendencias.Enabled = True
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Load: it sets the icons, toolbar hints and saved form settings, records the
    ''' caller, then maximizes the form.
    ''' </summary>
    Private Sub frm_Busca_Cotacao_Compra_Pendentes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "BOTÕES DA TOOLBAR"

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "EVENTOS DIVERSOS"

    ''' <summary>
    ''' Double-click opens the current quotation; a keyboard Enter on the grid does the same below.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    Selecionar()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick costs one count query, and the full reload happens only when the count differs
    ''' from the grid's row count.
    ''' </summary>
    Private Sub time_Pendencias_Tick(sender As Object, e As EventArgs) Handles time_Pendencias.Tick
        Pesquisar()
    End Sub

#End Region

    ''' <summary>
    ''' Content clicks, such as on the X_AUTORIZAR checkbox, also reload the items for the current
    ''' row.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        Pesquisar_Itens()
    End Sub

    ''' <summary>
    ''' Clearing DataSource drops RowCount to 0, so Pesquisar's count guard matches only when
    ''' nothing is pending. Example: 4 pending and 0 rows forces a reload that also clears any
    ''' ticks.
    ''' </summary>
    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        Me.dgv_Pesquisa.DataSource = Nothing
        Loading_Inicia()
        Pesquisar()
        Loading_Fim()
    End Sub

    ''' <summary>
    ''' Authorization needs at least one row whose X_AUTORIZAR value equals 1. Example: with 3 rows
    ''' and only row 2 ticked, the loop stops at index 1. Rows holding DBNull are skipped.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Autorizar.Click
        Try

            If Me.dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            If Me.dgv_Pesquisa.IsCurrentCellDirty Or Ds_Pesquisa.HasChanges Then
                ' Commits a checkbox still in edit mode, so the loop below reads its new value
                ' rather than the old one.
                Me.dgv_Pesquisa.EndEdit()
                Dim objCmdBLD As New OleDb.OleDbCommandBuilder(Dt_Adapter)
                Dim dtsMudancas As DataTable = Ds_Pesquisa.Tables(0).GetChanges
            End If

            Dim Tem_Selecionado As Boolean = False

            Dim Count As Int32 = 0
            For Count = 0 To Me.dgv_Pesquisa.RowCount - 1

                If IsDBNull(Me.dgv_Pesquisa.Rows(Count).Cells("X_AUTORIZAR").Value) = False Then

                    If Me.dgv_Pesquisa.Rows(Count).Cells("X_AUTORIZAR").Value = 1 Then
                        Tem_Selecionado = True
                        Exit For
                    End If

                End If


            Next

            If Tem_Selecionado = True Then
                ' Records this form as the caller before opening the authorization form.
                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                ' Reloads only after an authorization, and Pesquisar still returns early if the
                ' pending count equals the grid's row count.
                If X_Autorizou_Credito = True Then
                    Pesquisar()
                End If

            Else
                MsgBox("Nenhuma Cotação de Compra Selecianda para Autorizar!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Fires during grid rebinding as well as user moves. Pesquisar_Itens exits when there are no
    ''' rows or no current row.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        Pesquisar_Itens()
    End Sub
End Class
