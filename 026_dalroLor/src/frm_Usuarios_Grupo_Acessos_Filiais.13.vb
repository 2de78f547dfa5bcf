' Manages the access lists of one user group: stock natures (CME), companies and branches. Each is
' entered by code, checked against its lookup table, then inserted into or deleted from a
' per-group access table. Each code box's Validating handler queries the lookup table through the
' shared connection CnBanco and copies the description into a matching label. The save handlers
' later read that label into the DS_ column, so validation has to run before saving for the stored
' description to match the code. Every insert, delete and duplicate check uses the group code in
' frm_Usuarios_Grupo.lbl_Cod.Text, and each change reloads its grid through the matching
' Carrega_Grid_ method.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed stock nature code and shows its description in lbl_CME. Only an unknown
    ''' numeric code sets e.Cancel, which keeps focus in the box. An empty or non-numeric entry
    ''' shows the error icon but still lets focus leave.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            ' The empty case clears the label so a stale description from an earlier code cannot
            ' be saved by btn_Grava_Natureza_Click.
            If txt_CME.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_CME.Text = ""
            Else
                ' When the text equals txt_DescCampo the handler returns before any query, leaving
                ' the label and error icon as they were.
                If txt_CME.Text = txt_DescCampo Then Exit Sub
                ' IsNumeric guards the query below, because the code is concatenated into the
                ' WHERE clause without quotes.
                If IsNumeric(txt_CME.Text) Then

                    ' The status text is set and DoEvents is called so the message paints before
                    ' the blocking database call.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                    Application.DoEvents()

                    Dim Rst As Recordset = New Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        ' A client-side cursor is used so that RecordCount below holds the real
                        ' row count; ADO server-side cursors can report -1.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' For example, input 12 produces "... WHERE CD_CME = 12", which returns
                        ' zero or one description row.
                        Dim Sql As String = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text
                        ' Abrir_RecordSet receives the current method name, the form name and 0
                        ' along with the recordset and query, and opens Rst on CnBanco.
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty
                        ' A zero count means no nature has this code.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling the validation keeps the user in the box until a valid
                            ' code is entered or the text is cleared.
                            e.Cancel = True
                        Else
                            ' Only the first row is read, so if CD_CME were duplicated in TBL_CME,
                            ' the first returned description would be shown.
                            lbl_CME.Text = .Fields("DS_CME").Value
                            ' An empty message replaces any earlier error on txt_CME once the code
                            ' is found.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()

                    End With
                    Rst = Nothing

                Else
                    ' Non-numeric text gets the same "required" message as an empty box, and the
                    ' label is cleared.
                    lbl_CME.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If
        Catch ex As System.Exception
            ' The exception text is combined with the handler name, taken by reflection, before it
            ' goes to Trata_Erros.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_Click(sender As Object, e As EventArgs)
        ' frm_Nome is set to this form's name before the search form opens, so frm_PesqCME can
        ' tell which form opened it.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

    ''' <summary>
    ''' Adds the validated nature to the current group. The description written to DS_CME comes from
    ''' lbl_CME, not from a new query.
    ''' </summary>
    Private Sub btn_Grava_Natureza_Click(sender As Object, e As EventArgs)
        Try
            ' Non-numeric or empty text exits silently, with no message and no insert.
            If IsNumeric(txt_CME.Text) Then
                ' Busca_Count checks the per-group table for a row with the same CD_CME and
                ' CD_GRUPO, so the same nature cannot be added twice to one group.
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE", "CD_CME = " & txt_CME.Text & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text) > 0 Then
                    MsgBox("Já Existe uma Natureza Configurada com o Código Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Gravando Natureza de Estoque."
                Application.DoEvents()
                With CnBanco
                    ' Single quotes in the description are doubled so it fits inside the SQL
                    ' string literal. For example, D'Água becomes D''Água.
                    .Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE " &
                             "(    CD_GRUPO,                                CD_CME,                   DS_CME)" &
                             "VALUES                                                      (" & frm_Usuarios_Grupo.lbl_Cod.Text & ", " & txt_CME.Text & ", '" & lbl_CME.Text.Replace("'", "''") & "')")
                    ' The grid is reloaded after the insert so it shows the new row.
                    Carrega_Grid_Natureza_Estoque()
                End With
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Handles clicks only on the delete-button column. Other cell clicks fall through without
    ''' effect.
    ''' </summary>
    Private Sub dgv_Natureza_Estoque_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Natureza_Estoque.CellContentClick
        Try
            If dgv_Natureza_Estoque.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_NATUREZA_ESTOQUE" Then
                ' Answering No leaves the row in place. The nature code shown in the prompt is
                ' read from the first cell of the current row.
                If MsgBox("Confirma Remover Natureza " & dgv_Natureza_Estoque.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Natureza de Estoque."
                Application.DoEvents()
                With CnBanco
                    ' The delete takes the nature code from cell 0 of the current row and limits
                    ' the delete to the current group, so other groups that share the nature keep
                    ' it.
                    .Execute("DELETE FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE " &
                             "WHERE CD_CME = " & dgv_Natureza_Estoque.CurrentRow.Cells(0).Value & " " &
                             "AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text)
                    ' The grid is reloaded so the removed row disappears.
                    Carrega_Grid_Natureza_Estoque()
                End With
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' DataGridView reuses its editing control between cells, so the KeyPress handler is always
    ''' removed first. Without that step, column 9's filter would follow the control into other
    ''' columns, and re-entering column 9 would attach it again each time.
    ''' </summary>
    Private Sub dgv_Acessos_Faturamento_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Faturamento.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            ' Only column index 9 gets the Grid_Numeros key filter. Every other column edits with
            ' no filter.
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Same handler-reset logic as the billing grid: remove Grid_Numeros, then attach it again only
    ''' for column 9.
    ''' </summary>
    Private Sub dgv_Acessos_Administracao_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Administracao.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same column 9 key-filter logic as the grids above.
    ''' </summary>
    Private Sub dgv_Acessos_Agricola_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Agricola.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same column 9 key-filter logic as the grids above.
    ''' </summary>
    Private Sub dgv_Acessos_Compras_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Compras.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same column 9 key-filter logic as the grids above.
    ''' </summary>
    Private Sub dgv_Acessos_Contabilidade_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Contabilidade.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same column 9 key-filter logic as the grids above.
    ''' </summary>
    Private Sub dgv_Acessos_CTE_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_CTE.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same column 9 key-filter logic as the grids above.
    ''' </summary>
    Private Sub dgv_Acessos_Estoque_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Estoque.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same column 9 key-filter logic as the grids above.
    ''' </summary>
    Private Sub dgv_Acessos_Exportacao_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Exportacao.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same column 9 key-filter logic as the grids above.
    ''' </summary>
    Private Sub dgv_Acessos_Financeiro_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Financeiro.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same column 9 key-filter logic as the grids above.
    ''' </summary>
    Private Sub dgv_Acessos_Gerenciador_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Gerenciador.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Same column 9 key-filter logic as the grids above.
    ''' </summary>
    Private Sub dgv_Acessos_NFE_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_NFE.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        'Tratar Grid para Aceitar somente Números
        Select Case DirectCast(sender, DataGridView).CurrentCell.ColumnIndex
            Case 9
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
            Case Else
        End Select
    End Sub
    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        ' ComFocus is given the form, the box, the hint text and 1. SemFocus on LostFocus receives
        ' the same form, box and 1.
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Each typed character is converted to its integer code, passed through Numeros, and the
        ' result replaces the key. Whatever Numeros returns is what the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' Pressing the key whose code equals Cd_Campo_Pesq opens the company search, the same
            ' as clicking the search button.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Empresa_Click(sender, e)

            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the nature validation: empty or non-numeric input shows the error without
    ''' cancelling, and only an unknown numeric code sets e.Cancel.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If txt_Empresa.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa.Text = ""
            Else
                ' Matching txt_DescCampo skips the lookup and leaves lbl_Empresa unchanged.
                If txt_Empresa.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txt_Empresa.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                    Application.DoEvents()

                    Dim Rst As Recordset = New Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' CD_EMPRESA is selected but not read below; only DS_EMPRESA is copied to
                        ' the label.
                        Dim Sql As String = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty
                        ' A client-side cursor makes this count reliable; zero rows means the
                        ' company code does not exist.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' This label value is what btn_Grava_Empresa_Click later stores in
                            ' DS_EMPRESA.
                            lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()

                    End With
                    Rst = Nothing

                Else
                    lbl_Empresa.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs)
        Try

            ' frm_Nome is set to this form's name before frm_PesqEmpresa opens, the same as in the
            ' other search buttons.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ' Same focus handling as the company box, with the branch hint text.
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Branch codes go through the same Numeros key filter as company codes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The key matching Cd_Campo_Pesq opens the branch search through btn_Filial_Click.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Filial_Click(sender, e)

            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the branch code against TBL_EMPRESAS_FILIAIS using only CD_FILIAL, so the query
    ''' does not look at the company entered in txt_Empresa.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
            Else
                ' Matching txt_DescCampo skips the query and leaves lbl_Filial unchanged.
                If txt_Filial.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txt_Filial.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    Application.DoEvents()

                    Dim Rst As Recordset = New Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' For example, input 3 queries "... WHERE CD_FILIAL = 3". If several rows
                        ' came back, only the first description would be shown.
                        Dim Sql As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            ' An unknown branch code keeps focus in txt_Filial until it is
                            ' corrected or cleared.
                            e.Cancel = True
                        Else
                            lbl_Filial.Text = .Fields("DS_FILIAL").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()

                    End With
                    Rst = Nothing

                Else
                    ' Non-numeric text clears the label and shows the "required" message, without
                    ' cancelling.
                    lbl_Filial.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs)
        Try

            ' frm_Nome is set before the branch search opens, so frm_PesqFilial can tell which
            ' form opened it.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the branch in txt_Filial to the current group's branch access list, storing the
    ''' description from lbl_Filial.
    ''' </summary>
    Private Sub btn_Grava_Filial_Click(sender As Object, e As EventArgs) Handles btn_Grava_Filial.Click
        Try
            If IsNumeric(txt_Filial.Text) Then
                ' The duplicate check is per group and per branch code. The same branch can still
                ' be granted to other groups.
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text) > 0 Then
                    MsgBox("Já Existe uma Filial Configurada com o Código Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Gravando Acesso da Filial."
                Application.DoEvents()
                With CnBanco
                    ' Quotes in the branch description are doubled so the string literal stays
                    ' well formed.
                    .Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS " &
                             "(    CD_GRUPO,                                CD_FILIAL,                   DS_FILIAL              )" &
                             "VALUES                                             (" & frm_Usuarios_Grupo.lbl_Cod.Text & ", " & txt_Filial.Text & ", '" & lbl_Filial.Text.Replace("'", "''") & "')")
                    ' Reloads the branch grid so the inserted row appears.
                    Carrega_Grid_Filial()
                End With
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Removes a branch from the group only when the delete-button column is clicked and the user
    ''' confirms.
    ''' </summary>
    Private Sub dgv_Filial_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Filial.CellContentClick
        Try
            If dgv_Filial.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_FILIAL" Then
                ' The prompt shows cell 0 of the current row, while the delete below reads the
                ' CD_FILIAL column by name.
                If MsgBox("Confirma Remover Acesso a Filial " & dgv_Filial.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Acesso a Filial."
                Application.DoEvents()
                With CnBanco
                    ' The delete is limited to the current group, so the same branch stays granted
                    ' to other groups.
                    .Execute("DELETE FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS " &
                             "WHERE CD_FILIAL = " & dgv_Filial.CurrentRow.Cells("CD_FILIAL").Value & " " &
                             "AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text)
                    Carrega_Grid_Filial()
                End With
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the company in txt_Empresa to the current group's company access list, with its
    ''' description taken from lbl_Empresa.
    ''' </summary>
    Private Sub btn_Grava_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Grava_Empresa.Click
        Try
            If IsNumeric(txt_Empresa.Text) Then
                ' A company already linked to this group is refused with a warning, and nothing is
                ' inserted.
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text) > 0 Then
                    MsgBox("Já Existe uma Empresa Configurada com o Código Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Gravando Acesso Empresa."
                Application.DoEvents()
                With CnBanco
                    ' The group code and company code go into the statement unquoted, as numbers,
                    ' while the description is quoted with its apostrophes doubled.
                    .Execute("INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS " &
                             "(    CD_GRUPO,                                CD_EMPRESA,                   DS_EMPRESA)" &
                             "VALUES                                              (" & frm_Usuarios_Grupo.lbl_Cod.Text & ", " & txt_Empresa.Text & ", '" & lbl_Empresa.Text.Replace("'", "''") & "')")
                    ' Reloads the company grid after the insert so the list matches the table.
                    Carrega_Grid_Empresa()
                End With
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
