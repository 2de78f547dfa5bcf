' Shows and edits, for one form of the application, the permission rows of every user except user
' code 0, and writes them back to TBL_USUARIOS_PERMISSOES. Load splits txt_DescCampo into a form
' name and a caption. Verifica_Permissao then decides whether the grid and action buttons are
' usable, Alinha_Header fixes the grid columns, and Pesquisar fills a DataSet through a
' parameterized OleDbDataAdapter and binds it to the grid and navigator through one BindingSource.
' Saving reads every grid row back and sends one UPDATE per row. The bulk buttons build a batch of
' UPDATE statements from the row keys, execute it through CnBanco and call Pesquisar to reload.
' The DataSet, BindingSource and adapter fields are shared by the search and the save.
Imports ADODB
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms.DataGridViewContentAlignment

Public Class frm_Usuarios_Visualiza_Permissoes
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Holds the rows loaded by Pesquisar. It is cleared and refilled on every search, so any grid
    ''' edit not yet saved is discarded by a reload.
    ''' </summary>
    Private Ds_Permissoes_Usuarios As DataSet = New DataSet
    ''' <summary>
    ''' Connects the DataSet table to both the grid and the navigator bar so they share one current
    ''' row. btn_Salvar inspects its Current row to detect an edit still open.
    ''' </summary>
    Dim Bs_Permissoes_Usuarios As New BindingSource
    ''' <summary>
    ''' Replaced by a new adapter on every Pesquisar call. btn_Salvar builds its OleDbCommandBuilder
    ''' on whichever adapter the last search left here.
    ''' </summary>
    Private Dt_Adapter_Permissoes_Usuarios As OleDbDataAdapter
    ''' <summary>
    ''' Form name taken from the first part of txt_DescCampo in Load. It is the value bound to the
    ''' single ? parameter of the search query and is matched against DS_NOMEFORM.
    ''' </summary>
    Dim Formulario As String = ""
    ''' <summary>
    ''' Assigns button and menu images by fixed position in the main form's shared image list. If an
    ''' index is beyond the list, the exception ends the method and the buttons after it get no
    ''' image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Menus
            nav_Bar_Acessos_Usuarios.ImageList = frm_Principal.img_Menus
            bar_Menu.ImageList = frm_Principal.img_Menus

            'Botões
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Incluir.Image = frm_Principal.img_Menus.Images.Item(155)
            btn_Alterar.Image = frm_Principal.img_Menus.Images.Item(156)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(157)
            btn_Visualizar.Image = frm_Principal.img_Menus.Images.Item(158)
            btn_Acesso.Image = frm_Principal.img_Menus.Images.Item(159)
            btn_Metodo.Image = frm_Principal.img_Menus.Images.Item(160)
            btn_Oculta_Pesquisa.Image = frm_Principal.img_Menus.Images.Item(161)
            btn_Habilita_Campos.Image = frm_Principal.img_Menus.Images.Item(162)
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Centers the header of each permission column, looked up by name, and then turns off
    ''' AutoGenerateColumns. A name missing from the grid makes Columns(name) return Nothing. The
    ''' resulting NullReferenceException skips every later line, including the AutoGenerateColumns
    ''' setting.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Acessos_Usuarios.Columns("CD_CODUSUARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Usuarios.Columns("X_ACESSO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Usuarios.Columns("X_VISUALIZAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Usuarios.Columns("X_INCLUIR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Usuarios.Columns("X_ALTERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Usuarios.Columns("X_EXCLUIR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Usuarios.Columns("X_METODO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Usuarios.Columns("X_OCULTA_PESQUISA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Usuarios.Columns("X_HABILITA_CAMPOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Usuarios.Columns("CD_CAMPO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Acessos_Usuarios.Columns("NR_DIAS_ALTERAR_DADOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' This must run before Pesquisar sets DataSource, and Load calls Alinha_Header first
            ' for that reason. With the setting left on, query columns that the designed grid
            ' lacks would be appended as generated columns.
            dgv_Acessos_Usuarios.AutoGenerateColumns = False
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every path that closes the window: Escape, the exit key, btn_Sair, and the close
    ''' after a save. It empties the shared frm_Nome.
    ''' </summary>
    Private Sub frm_Usuarios_Visualiza_Permissoes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Acts on the two configured keys only when Shift is up, because comparing e.Shift to 0 is
    ''' True when Shift is not pressed. Cd_InfoTab shows table information for
    ''' TBL_USUARIOS_PERMISSOES and SEL_USUARIOS_PERMISSOES, and Cd_Sair closes the form.
    ''' </summary>
    Private Sub frm_Usuarios_Visualiza_Permissoes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If CBool(e.KeyCode = Cd_InfoTab And e.Shift = 0) Then
                e.Handled = False : Call Informacao_Tabelas(Me, "TBL_USUARIOS_PERMISSOES", "SEL_USUARIOS_PERMISSOES")
            ElseIf CBool(e.KeyCode = Cd_Sair And e.Shift = 0) Then
                e.Handled = False : Me.Close()
            End If
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter (13) is handed to Enter_Tab with the event args. Escape (27) closes the form at once,
    ''' so unsaved grid edits are lost.
    ''' </summary>
    Private Sub frm_Usuarios_Visualiza_Permissoes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case 13 : Call Enter_Tab(Me, e)
                Case 27 : Me.Close()
            End Select
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Formulario must be set before Pesquisar uses it as the query parameter,
    ''' Verifica_Permissao fixes the grid edit mode before data appears, and Alinha_Header turns off
    ''' column generation before the grid is bound.
    ''' </summary>
    Private Sub frm_Usuarios_Visualiza_Permissoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, nav_Bar_Acessos_Usuarios)
            Call Carrega_Configuracoes_Formulario(Me)
            ' txt_DescCampo is expected as name|caption. For example, FORM_X|TITULO gives
            ' Formulario = FORM_X and the caption PERMISSÕES - TITULO. Without a |, reading
            ' Valores(1) throws, Trata_Erros is called, and the permission check, header setup and
            ' search are all skipped.
            Dim Valores As String() = Split(txt_DescCampo, "|")
            Formulario = Valores(0)
            Me.Text = "PERMISSÕES - " & Valores(1)
            Call Verifica_Permissao()
            Call Alinha_Header()
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Visualiza_Permissoes_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

    End Sub

    ''' <summary>
    ''' Calls Pesquisar, which has its own error handling. Because the reload clears the DataSet,
    ''' any edits not yet saved are dropped.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Call Pesquisar()
    End Sub

    ''' <summary>
    ''' Closes by sending the key that Busca_Descricao_Tecla names for Cd_Sair, so the exit relies
    ''' on the same key handling as the keyboard shortcut. Changing Cd_Sair changes both the
    ''' shortcut and this button.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads X_PERMITE_EDITAR_PERMISSOES_JANELAS from the logged-in user's TBL_USUARIOS row. When
    ''' it is True, the grid opens an editor on a keystroke or F2. Otherwise every action button is
    ''' hidden and the grid is set to EditProgrammatically, which leaves the form read-only for the
    ''' user.
    ''' </summary>
    Private Sub Verifica_Permissao()
        Dim xPermissao As Boolean = False
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil a Vista."
            ' Lets the status bar text paint before the database lookup blocks the UI thread.
            Application.DoEvents()
            ' This inner Try reports a failed lookup but leaves xPermissao False, so the form
            ' falls back to the read-only layout instead of leaving the method early.
            Try
                ' The filter concatenates Codigo_Usuario, so a user code of 7 gives CD_CODUSUARIO
                ' = 7. The returned value goes through Visual Basic's implicit conversion to
                ' Boolean.
                xPermissao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITE_EDITAR_PERMISSOES_JANELAS", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
            Catch exPermissao As Exception
                Call Trata_Erros(exPermissao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            End Try
            If xPermissao = True Then
                dgv_Acessos_Usuarios.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            Else
                btn_Acesso.Visible = False
                btn_Incluir.Visible = False
                btn_Alterar.Visible = False
                btn_Excluir.Visible = False
                btn_Cancelar.Visible = False
                btn_Habilita_Campos.Visible = False
                btn_Metodo.Visible = False
                btn_Oculta_Pesquisa.Visible = False
                btn_Visualizar.Visible = False
                btn_Salvar.Visible = False
                btn_Nenhum.Visible = False
                btn_Todos.Visible = False
                dgv_Acessos_Usuarios.EditMode = DataGridViewEditMode.EditProgrammatically
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every permission row for the form named by Formulario, joined with the form, user and
    ''' module tables. The INNER joins drop permission rows whose form or user row is absent. The
    ''' LEFT join keeps rows whose form has no module, with DS_MODULO null. Rows for user code 0 are
    ''' excluded, and rows come ordered by login.
    ''' </summary>
    Private Sub Pesquisar()
        Dim pesquisa As String = ""
        Try
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Call Loading_Inicia(False)

            pesquisa = "SELECT dbo.TBL_USUARIOS_PERMISSOES.CD_FORMULARIO, dbo.TBL_USUARIOS_PERMISSOES.NR_DIAS_ALTERAR_DADOS, dbo.TBL_FORMULARIOS.DS_FORMULARIO, dbo.TBL_USUARIOS_PERMISSOES.X_HABILITA_CAMPOS, dbo.TBL_USUARIOS_PERMISSOES.CD_CODUSUARIO, " & _
                       "dbo.TBL_USUARIOS_PERMISSOES.X_ACESSO, dbo.TBL_USUARIOS_PERMISSOES.X_VISUALIZAR, dbo.TBL_USUARIOS_PERMISSOES.X_EXCLUIR, dbo.TBL_USUARIOS_PERMISSOES.X_ALTERAR, dbo.TBL_USUARIOS_PERMISSOES.X_INCLUIR, dbo.TBL_USUARIOS_PERMISSOES.X_OCULTA_PESQUISA, " & _
                       "dbo.TBL_USUARIOS_PERMISSOES.X_METODO, dbo.TBL_USUARIOS_PERMISSOES.CD_CAMPO, dbo.TBL_FORMULARIOS_MODULOS.DS_MODULO, dbo.TBL_USUARIOS.DS_LOGIN, dbo.TBL_USUARIOS.DS_USUARIO " & _
                       "FROM dbo.TBL_FORMULARIOS INNER JOIN dbo.TBL_USUARIOS_PERMISSOES ON dbo.TBL_FORMULARIOS.CD_FORMULARIO = dbo.TBL_USUARIOS_PERMISSOES.CD_FORMULARIO INNER JOIN dbo.TBL_USUARIOS ON " & _
                       "dbo.TBL_USUARIOS_PERMISSOES.CD_CODUSUARIO = dbo.TBL_USUARIOS.CD_CODUSUARIO LEFT OUTER JOIN dbo.TBL_FORMULARIOS_MODULOS ON dbo.TBL_FORMULARIOS.CD_MODULO = dbo.TBL_FORMULARIOS_MODULOS.CD_MODULO " & _
                       "WHERE dbo.TBL_FORMULARIOS.DS_NOMEFORM = ? AND dbo.TBL_USUARIOS_PERMISSOES.CD_CODUSUARIO <> 0 ORDER BY dbo.TBL_USUARIOS.DS_LOGIN"

            ' Clear keeps the table schema but removes the rows, so a repeated search replaces the
            ' data instead of appending a second copy of every row.
            Ds_Permissoes_Usuarios.Clear()

            ' A new adapter is created on each search. Its SelectCommand is what the
            ' OleDbCommandBuilder in btn_Salvar later works from.
            Dt_Adapter_Permissoes_Usuarios = New OleDbDataAdapter(pesquisa, CnBanco.ConnectionString)
            ' OleDb binds parameters by position, so the name "?" is only a label and this one
            ' value fills the one ? in the WHERE clause.
            Dt_Adapter_Permissoes_Usuarios.SelectCommand.Parameters.AddWithValue("?", Formulario)
            Dt_Adapter_Permissoes_Usuarios.Fill(Ds_Permissoes_Usuarios, 0)

            Bs_Permissoes_Usuarios.DataSource = Ds_Permissoes_Usuarios
            ' DataMember uses whatever name Fill gave the first table, so the binding stays
            ' correct however that table is named.
            Bs_Permissoes_Usuarios.DataMember = Ds_Permissoes_Usuarios.Tables(0).TableName
            ' The navigator and the grid bind to the same BindingSource, so navigator position and
            ' grid selection move together.
            nav_Bar_Acessos_Usuarios.BindingSource = Bs_Permissoes_Usuarios
            dgv_Acessos_Usuarios.DataSource = Bs_Permissoes_Usuarios

            ' An empty result only shows an information box (style 64), and the grid stays bound
            ' to the empty table.
            If dgv_Acessos_Usuarios.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & _
                       "Verifique seus Critérios de Pesquisa.", 64, My.Application.Info.Title)
            Else
                dgv_Acessos_Usuarios.Focus()
            End If
            Call Loading_Fim(False)
            pesquisa = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves by reading every grid row back and sending one UPDATE per row, keyed by CD_FORMULARIO
    ''' and CD_CODUSUARIO, rather than only the rows that changed. The success message and the close
    ''' sit outside the If, so they happen whether or not anything was pending.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Dim Indice As Integer
        Dim xUpdates As OleDbCommandBuilder
        Try
            ' IsCurrentCellDirty is checked before EndEdit because EndEdit clears it. That is the
            ' way a cell edit still in progress is detected here; a row still in edit is detected
            ' through its DataRowView.
            If dgv_Acessos_Usuarios.IsCurrentCellDirty = True Or Ds_Permissoes_Usuarios.HasChanges Or (TypeOf Bs_Permissoes_Usuarios.Current Is DataRowView AndAlso DirectCast(Bs_Permissoes_Usuarios.Current, DataRowView).IsEdit) Then
                ' The grid's pending cell value is committed first, then the BindingSource commits
                ' the row, so the cells read below hold the edited values.
                dgv_Acessos_Usuarios.EndEdit()
                Bs_Permissoes_Usuarios.EndEdit()
                xUpdates = New OleDbCommandBuilder(Dt_Adapter_Permissoes_Usuarios)
                Ds_Permissoes_Usuarios.Tables(0).GetChanges()
                Indice = 0

                ' Each UPDATE is executed on its own. An exception in one row stops the loop, and
                ' the earlier rows stay updated.
                For Indice = 0 To dgv_Acessos_Usuarios.RowCount - 1

                    ' A blank or non-numeric field code or day count is written back as 0 before
                    ' it is concatenated, so the SQL never gets an empty value there. For example,
                    ' a blank NR_DIAS_ALTERAR_DADOS becomes NR_DIAS_ALTERAR_DADOS = 0.
                    If Not IsNumeric(dgv_Acessos_Usuarios.Rows(Indice).Cells("CD_CAMPO").Value) Then
                        dgv_Acessos_Usuarios.Rows(Indice).Cells("CD_CAMPO").Value = 0
                    End If

                    If Not IsNumeric(dgv_Acessos_Usuarios.Rows(Indice).Cells("NR_DIAS_ALTERAR_DADOS").Value) Then
                        dgv_Acessos_Usuarios.Rows(Indice).Cells("NR_DIAS_ALTERAR_DADOS").Value = 0
                    End If

                    ' Check box values go through Convert.ToInt32, which gives 1 for True and 0
                    ' for False; a DBNull cell throws InvalidCastException. For example,
                    ' CD_FORMULARIO 12, CD_CODUSUARIO 5 and X_ACESSO checked give X_ACESSO = 1 ...
                    ' WHERE CD_FORMULARIO = 12 AND CD_CODUSUARIO = 5.
                    Call CnBanco.Execute(" UPDATE TBL_USUARIOS_PERMISSOES SET  " & _
                                     "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Usuarios.Rows(Indice).Cells("NR_DIAS_ALTERAR_DADOS").Value & ", " & _
                                     " CD_CAMPO = " & dgv_Acessos_Usuarios.Rows(Indice).Cells("CD_CAMPO").Value & ", " & _
                                     " X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Usuarios.Rows(Indice).Cells("X_ACESSO").Value) & ", " & _
                                     " X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Usuarios.Rows(Indice).Cells("X_VISUALIZAR").Value) & ", " & _
                                     " X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Usuarios.Rows(Indice).Cells("X_INCLUIR").Value) & ", " & _
                                     " X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Usuarios.Rows(Indice).Cells("X_ALTERAR").Value) & ", " & _
                                     " X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Usuarios.Rows(Indice).Cells("X_EXCLUIR").Value) & ", " & _
                                     " X_METODO = " & Convert.ToInt32(dgv_Acessos_Usuarios.Rows(Indice).Cells("X_METODO").Value) & ", " & _
                                     " X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Usuarios.Rows(Indice).Cells("X_OCULTA_PESQUISA").Value) & ", " & _
                                     " X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Usuarios.Rows(Indice).Cells("X_HABILITA_CAMPOS").Value) & _
                                      " WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(Indice).Cells("CD_FORMULARIO").Value & _
                                      " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(Indice).Cells("CD_CODUSUARIO").Value)
                Next
            End If
            ' Shown even when the If above found nothing to save. The form then closes, and
            ' FormClosed empties frm_Nome.
            MsgBox("DADOS ATUALIZADOS COM SUCESSO!", 64, My.Application.Info.Title)
            Me.Close()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Grants every permission flag to every listed row. One UPDATE per grid row is appended to
    ''' xSQL, separated by newlines, and the whole batch goes to CnBanco in one Execute.
    ''' NR_DIAS_ALTERAR_DADOS and CD_CAMPO are left as they are.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try

            Dim xConta As Integer = 0
            Dim xSQL As String = ""

            ' With no rows the batch would be empty, so the method returns before executing
            ' anything.
            If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub

            For xConta = 0 To dgv_Acessos_Usuarios.RowCount - 1
                If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub
                xSQL = xSQL & "UPDATE TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, " & _
                        "X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_FORMULARIO").Value & _
                        " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_CODUSUARIO").Value & vbNewLine
            Next

            ' With two listed rows, xSQL holds two UPDATE lines joined by a newline, run in one
            ' call. Pesquisar then reloads so the grid shows the stored values, and that reload
            ' drops any unsaved grid edits.
            Call CnBanco.Execute(xSQL)
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same batch pattern as btn_Todos_Click but sets all eight flags to 0, removing every
    ''' permission of every listed user on this form.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try

            Dim xConta As Integer = 0
            Dim xSQL As String = ""

            If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub

            For xConta = 0 To dgv_Acessos_Usuarios.RowCount - 1
                If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub
                xSQL = xSQL & "UPDATE TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, " & _
                        "X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_FORMULARIO").Value & _
                        " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_CODUSUARIO").Value & vbNewLine
            Next

            ' The reload afterwards replaces the grid contents with the cleared flags.
            Call CnBanco.Execute(xSQL)
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets only X_ACESSO to 1 on every listed row through one batched Execute, then reloads. The
    ''' other flags keep their stored values, and among the buttons only btn_Nenhum sets this flag
    ''' back to 0.
    ''' </summary>
    Private Sub btn_Acesso_Click(sender As Object, e As EventArgs) Handles btn_Acesso.Click
        Try

            Dim xConta As Integer = 0
            Dim xSQL As String = ""

            If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub

            For xConta = 0 To dgv_Acessos_Usuarios.RowCount - 1
                If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub
                xSQL = xSQL & "UPDATE TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_FORMULARIO").Value & _
                        " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_CODUSUARIO").Value & vbNewLine
            Next

            Call CnBanco.Execute(xSQL)
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same per-row batch and reload as btn_Acesso_Click, applied to X_VISUALIZAR only.
    ''' </summary>
    Private Sub btn_Visualizar_Click(sender As Object, e As EventArgs) Handles btn_Visualizar.Click
        Try

            Dim xConta As Integer = 0
            Dim xSQL As String = ""

            If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub

            For xConta = 0 To dgv_Acessos_Usuarios.RowCount - 1
                If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub
                xSQL = xSQL & "UPDATE TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_FORMULARIO").Value & _
                        " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_CODUSUARIO").Value & vbNewLine
            Next

            Call CnBanco.Execute(xSQL)
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same per-row batch and reload, setting X_INCLUIR to 1 on every listed row.
    ''' </summary>
    Private Sub btn_Incluir_Click(sender As Object, e As EventArgs) Handles btn_Incluir.Click
        Try

            Dim xConta As Integer = 0
            Dim xSQL As String = ""

            If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub

            For xConta = 0 To dgv_Acessos_Usuarios.RowCount - 1
                If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub
                xSQL = xSQL & "UPDATE TBL_USUARIOS_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_FORMULARIO").Value & _
                        " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_CODUSUARIO").Value & vbNewLine
            Next

            Call CnBanco.Execute(xSQL)
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same per-row batch and reload, setting X_ALTERAR to 1 on every listed row.
    ''' </summary>
    Private Sub btn_Alterar_Click(sender As Object, e As EventArgs) Handles btn_Alterar.Click
        Try

            Dim xConta As Integer = 0
            Dim xSQL As String = ""

            If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub

            For xConta = 0 To dgv_Acessos_Usuarios.RowCount - 1
                If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub
                xSQL = xSQL & "UPDATE TBL_USUARIOS_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_FORMULARIO").Value & _
                        " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_CODUSUARIO").Value & vbNewLine
            Next

            Call CnBanco.Execute(xSQL)
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same per-row batch and reload, setting X_EXCLUIR to 1 on every listed row.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try

            Dim xConta As Integer = 0
            Dim xSQL As String = ""

            If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub

            For xConta = 0 To dgv_Acessos_Usuarios.RowCount - 1
                If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub
                xSQL = xSQL & "UPDATE TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_FORMULARIO").Value & _
                        " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_CODUSUARIO").Value & vbNewLine
            Next

            Call CnBanco.Execute(xSQL)
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same per-row batch and reload, setting X_HABILITA_CAMPOS to 1 on every listed row.
    ''' </summary>
    Private Sub btn_Habilita_Campos_Click(sender As Object, e As EventArgs) Handles btn_Habilita_Campos.Click
        Try

            Dim xConta As Integer = 0
            Dim xSQL As String = ""

            If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub

            For xConta = 0 To dgv_Acessos_Usuarios.RowCount - 1
                If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub
                xSQL = xSQL & "UPDATE TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_FORMULARIO").Value & _
                        " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_CODUSUARIO").Value & vbNewLine
            Next

            Call CnBanco.Execute(xSQL)
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same per-row batch and reload, setting X_OCULTA_PESQUISA to 1 on every listed row.
    ''' </summary>
    Private Sub btn_Oculta_Pesquisa_Click(sender As Object, e As EventArgs) Handles btn_Oculta_Pesquisa.Click
        Try

            Dim xConta As Integer = 0
            Dim xSQL As String = ""

            If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub

            For xConta = 0 To dgv_Acessos_Usuarios.RowCount - 1
                If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub
                xSQL = xSQL & "UPDATE TBL_USUARIOS_PERMISSOES SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_FORMULARIO").Value & _
                        " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_CODUSUARIO").Value & vbNewLine
            Next

            Call CnBanco.Execute(xSQL)
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same per-row batch and reload, setting X_METODO to 1 on every listed row.
    ''' </summary>
    Private Sub btn_Metodo_Click(sender As Object, e As EventArgs) Handles btn_Metodo.Click
        Try

            Dim xConta As Integer = 0
            Dim xSQL As String = ""

            If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub

            For xConta = 0 To dgv_Acessos_Usuarios.RowCount - 1
                If dgv_Acessos_Usuarios.RowCount <= 0 Then Exit Sub
                xSQL = xSQL & "UPDATE TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_FORMULARIO").Value & _
                        " AND CD_CODUSUARIO = " & dgv_Acessos_Usuarios.Rows(xConta).Cells("CD_CODUSUARIO").Value & vbNewLine
            Next

            Call CnBanco.Execute(xSQL)
            Call Pesquisar()
        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The grid reuses its editing controls across cells, so the handler is removed first. Without
    ''' this, Grid_Numeros would be attached again on every edit and would stay attached when a text
    ''' box is reused in another column.
    ''' </summary>
    Private Sub dgv_Acessos_Usuarios_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Usuarios.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Se a digitação da COLUNA (X) for igual a 9 ela deixa somente numeros em tempo de digitação...
        If DirectCast(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then
            ' The column is matched by position, not by name, so reordering the grid's columns
            ' moves this keystroke filter to a different column.
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

End Class
