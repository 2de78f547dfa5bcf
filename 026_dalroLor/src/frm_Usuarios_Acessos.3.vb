' Loads the grids that list a user's granted accounts, companies, branches and CRM email accounts,
' and checks the selected access tab before setting a search status. Each loader builds a query
' from the user code on frm_Usuarios.lbl_Cod, fills a fresh DataSet through
' Procedures.Set_Data_Pesquisa, and binds it through a new BindingSource to both a DataGridView
' and its navigator bar. Status text on frm_Principal is updated before and after each query, and
' Procedures.Loading_Inicia and Loading_Fim bracket the load. Any exception goes to
' Procedures.Trata_Erros with the method name appended.
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports ADODB
Imports System.Threading.Thread

Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

#Region "PROCEDIMENTOS PRIVADOS"

#Region "Conta Corrente"

    ''' <summary>
    ''' Reloads the current-account grid for the user whose code is on frm_Usuarios.lbl_Cod; that
    ''' label must already hold the code, because it is placed unquoted into the WHERE clause, so it
    ''' has to be numeric.
    ''' </summary>
    Private Sub Carrega_Grid_Conta_Corrente()

        Try

            ' A non-numeric code box, empty text included, clears its description label; the grid
            ' query itself does not use this text box.
            If Not IsNumeric(txt_Conta_Corrente.Text) Then lbl_Conta_Corrente.Text = ""

            Dim _DataSet As New DataSet

            Dim _DataSource As New BindingSource

            ' This table filters on CD_CODUSUARIO, while the other three tables use CD_USUARIO.
            ' The constant 'Remover' gives every row the same text in the X_EXCLUIR column.
            Dim Sql As String = "SELECT CD_CODUSUARIO, " & "CD_CONTA_CORRENTE, " & "DS_CONTA_CORRENTE, " & "'Remover' AS X_EXCLUIR FROM DBO.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE " & _
                                "WHERE (CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & ") ORDER BY CD_CONTA_CORRENTE"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."

            ' Lets the form repaint so the new status text shows before the query runs on the UI
            ' thread.
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            ' Set_Data_Pesquisa is expected to add a table with this exact name to _DataSet. The
            ' next lines look it up by that name, so a mismatch makes Tables(...) return Nothing
            ' and the TableName access throws into the Catch.
            Call Procedures.Set_Data_Pesquisa(Sql, _DataSet, "TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", 0)

            _DataSource.DataSource = _DataSet

            ' Setting DataMember after DataSource makes the binding point at the one table rather
            ' than at the DataSet as a whole.
            _DataSource.DataMember = _DataSet.Tables("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE").TableName

            nav_Bar_Natureza_Estoque.BindingSource = _DataSource

            ' The grid and the navigator share one BindingSource, so moving through records in
            ' either keeps them on the same current row.
            dgv_Conta_Corrente.DataSource = _DataSource

            If dgv_Conta_Corrente.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' After binding, the first row starts out selected; this clears that selection so
                ' no access row appears chosen.
                dgv_Conta_Corrente.Rows(0).Selected = False

            End If

            Call Procedures.Loading_Fim(False)

            Dim st_Msg_Box As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Error text is the exception message plus the failing method's name, obtained through
            ' reflection so the same line works unchanged in every routine.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Empresa"

    ''' <summary>
    ''' Same steps as the current-account loader, run against the company access table and the
    ''' company grid and navigator.
    ''' </summary>
    Private Sub Carrega_Grid_Empresa()

        Try

            If Not IsNumeric(txt_Empresa.Text) Then lbl_Empresa.Text = ""

            Dim _DataSet As New DataSet

            Dim _DataSource As New BindingSource

            ' Rows come back ordered by company code, so the grid starts out in code order.
            Dim Sql As String = "SELECT CD_USUARIO, " & "CD_EMPRESA, " & "DS_EMPRESA, " & "'Remover' AS X_EXCLUIR FROM DBO.TBL_USUARIOS_ACESSOS_EMPRESAS " & _
                                "WHERE (CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text & ") ORDER BY CD_EMPRESA"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresas."

            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            Call Procedures.Set_Data_Pesquisa(Sql, _DataSet, "TBL_USUARIOS_ACESSOS_EMPRESAS", 0)

            _DataSource.DataSource = _DataSet

            _DataSource.DataMember = _DataSet.Tables("TBL_USUARIOS_ACESSOS_EMPRESAS").TableName

            nav_Bar_Empresas.BindingSource = _DataSource

            dgv_Empresas.DataSource = _DataSource

            If dgv_Empresas.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

            Else

                dgv_Empresas.Rows(0).Selected = False

            End If

            Call Procedures.Loading_Fim(False)

            Dim st_Msg_Box As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Filial"

    ''' <summary>
    ''' Same steps again for branch access, using the branch text box, label, grid and navigator.
    ''' </summary>
    Private Sub Carrega_Grid_Filial()

        Try

            If Not IsNumeric(txt_Filial.Text) Then lbl_Filial.Text = ""

            Dim _DataSet As New DataSet

            Dim _DataSource As New BindingSource

            ' Filters on CD_USUARIO and orders by CD_FILIAL.
            Dim Sql As String = "SELECT CD_USUARIO, " & "CD_FILIAL, " & "DS_FILIAL, " & "'Remover' AS X_EXCLUIR FROM DBO.TBL_USUARIOS_ACESSOS_FILIAIS " & _
                                "WHERE (CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text & ") ORDER BY CD_FILIAL"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filiais."

            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            Call Procedures.Set_Data_Pesquisa(Sql, _DataSet, "TBL_USUARIOS_ACESSOS_FILIAIS", 0)

            _DataSource.DataSource = _DataSet

            _DataSource.DataMember = _DataSet.Tables("TBL_USUARIOS_ACESSOS_FILIAIS").TableName

            nav_Bar_Filial.BindingSource = _DataSource

            dgv_Filial.DataSource = _DataSource

            If dgv_Filial.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

            Else

                dgv_Filial.Rows(0).Selected = False

            End If

            Call Procedures.Loading_Fim(False)

            Dim st_Msg_Box As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Email CRM"

    ''' <summary>
    ''' Same steps for CRM email accounts, whose rows are keyed by CD_CONTA.
    ''' </summary>
    Private Sub Carrega_Grid_Email_CRM()

        Try

            If Not IsNumeric(txt_Email_CRM.Text) Then lbl_Email_CRM.Text = ""

            Dim _DataSet As New DataSet

            Dim _DataSource As New BindingSource

            ' Table and column names here differ from the grid names; the DataSet table name
            ' passed below must match this FROM table.
            Dim Sql As String = "SELECT CD_USUARIO, " & "CD_CONTA, " & "DS_CONTA, " & "'Remover' AS X_EXCLUIR FROM DBO.TBL_USUARIOS_ACESSOS_CONTAS_CRM " & _
                                "WHERE (CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text & ") ORDER BY CD_CONTA"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas Email CRM."

            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            Call Procedures.Set_Data_Pesquisa(Sql, _DataSet, "TBL_USUARIOS_ACESSOS_CONTAS_CRM", 0)

            _DataSource.DataSource = _DataSet

            _DataSource.DataMember = _DataSet.Tables("TBL_USUARIOS_ACESSOS_CONTAS_CRM").TableName

            nav_Bar_CRM_Email.BindingSource = _DataSource

            dgv_CRM_Email.DataSource = _DataSource

            If dgv_CRM_Email.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

            Else

                dgv_CRM_Email.Rows(0).Selected = False

            End If

            Call Procedures.Loading_Fim(False)

            Dim st_Msg_Box As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Get_Campo_Pesquisa"

    ''' <summary>
    ''' Exits early when the grid behind the selected tab has no rows; otherwise it sets the search
    ''' status to ready.
    ''' </summary>
    Private Sub Get_Campo_Pesquisa_Grid()

        Try

            ' Matching is on the tab's caption text, so renaming a tab means changing its Case
            ' string too. A caption not listed here falls through and still reaches the status
            ' line, and a missing selected tab throws into the Catch.
            Select Case tab_Acessos.SelectedTab.Text

                Case "Ajuda" : If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                Case "Faturamento" : If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                Case "Financeiro" : If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub

                Case "Estoque" : If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub

                Case "Compras" : If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub

                Case "Gerenciador Empresa" : If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub

                Case "Contabilidade" : If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub

                Case "NF-e" : If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub

                Case "CT-e" : If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub

                Case "Administração" : If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub

                Case "Cereais" : If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub

            End Select

            ' Reached only when the selected tab's grid has rows, or when the tab is not one of
            ' the listed captions.
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & _
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#End Region

End Class
