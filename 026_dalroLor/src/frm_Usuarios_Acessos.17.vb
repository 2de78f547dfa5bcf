' Handles the events of the form that edits one user's access rights. Each of eight access grids
' limits typing in its column 9 to the Grid_Numeros key filter. The company, branch and
' current-account code boxes are each looked up in the database through the shared CnBanco
' connection, and the name found is shown in the matching label. The add buttons then insert the
' user code from frm_Usuarios.lbl_Cod, the typed code and that label text, and the grid-cell
' buttons delete the row. Both actions reload the matching grid. A code must therefore pass its
' Validating lookup before its add button is used, or the stored description is whatever the label
' last held.
Imports ADODB

Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DataGridView reuses one editing control across cells, so the handler is always removed first
    ''' and only re-attached when the cell being edited is in column 9. Without the removal, the
    ''' filter would stay on after moving to another column, or be attached twice. Removing a
    ''' handler that is not attached does nothing.
    ''' </summary>
    Private Sub dgv_Acessos_Compras_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Compras.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        ' The column is chosen by position, not by name, so reordering the grid's columns changes
        ' which column gets the filter.
        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then ' index of column
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If

    End Sub

    ''' <summary>
    ''' Same column-9 rule as the handler above. Each grid repeats the hard-coded index, so a change
    ''' to one grid's layout needs a change in its own handler.
    ''' </summary>
    Private Sub dgv_Acessos_Contabilidade_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Contabilidade.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then ' index of column
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If

    End Sub

    ''' <summary>
    ''' Same column-9 key-filter rule, applied to this grid's editing control.
    ''' </summary>
    Private Sub dgv_Acessos_CTE_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_CTE.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then ' index of column
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If

    End Sub

    Private Sub dgv_Acessos_Estoque_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Estoque.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then ' index of column
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If

    End Sub

    Private Sub dgv_Acessos_Exportacao_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Exportacao.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then ' index of column
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If

    End Sub

    Private Sub dgv_Acessos_Financeiro_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Financeiro.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then ' index of column
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If

    End Sub

    ''' <summary>
    ''' Same pattern again; the eight grid handlers differ only in the grid they are bound to.
    ''' </summary>
    Private Sub dgv_Acessos_Gerenciador_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Gerenciador.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then ' index of column
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If

    End Sub

    Private Sub dgv_Acessos_NFE_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_NFE.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then ' index of column
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If

    End Sub

    ''' <summary>
    ''' ComFocus and SemFocus are called in pairs on enter and leave. The text passed here is the
    ''' hint for this field.
    ''' </summary>
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The typed character is swapped for whatever character Numeros returns for its character
        ' code, so the box receives Numeros' result, not the raw key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same search window as the button.
            ' The KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If

        Catch ex As Exception
            ' Every handler reports failures through Trata_Erros with the exception text plus the
            ' running method's name, read by reflection, and this form's name. The exception goes
            ' no further.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Confirms the company code exists and copies its name into lbl_Empresa, which the add button
    ''' later stores as DS_EMPRESA.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            ' An empty box shows the error icon and clears the label, but e.Cancel stays False, so
            ' focus may still leave the field.
            If txt_Empresa.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa.Text = ""
                Exit Sub
            ElseIf txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only text that IsNumeric accepts is looked up. The text goes into the query
            ' unquoted, so "12" becomes "WHERE CD_EMPRESA = 12".
            If IsNumeric(txt_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status-bar text paint before the blocking database call.
                Application.DoEvents()

                Dim Rst_Busca As New Recordset
                Dim Ds_Sql As String

                With Rst_Busca

                    .ActiveConnection = CnBanco
                    ' A client-side cursor is needed for RecordCount below to hold the real row
                    ' count. A server-side forward-only cursor reports -1, which would fall into
                    ' the "found" branch.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Ds_Sql = "SELECT CD_EMPRESA, " &
                             "DS_EMPRESA " &
                             "FROM DBO.TBL_EMPRESAS " &
                             "WHERE CD_EMPRESA = " & txt_Empresa.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Busca, Ds_Sql)
                    Ds_Sql = ""

                    ' No matching row sets the error and cancels validation, so focus stays in the
                    ' box until a valid code is typed.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        ' On a match, the first row's name fills the label and an empty message
                        ' clears the error icon.
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst_Busca = Nothing

            Else
                ' Non-numeric text clears the label and flags the field but does not cancel,
                ' unlike the not-found case.
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click

        Try

            ' Records this form's name in the shared frm_Nome before Centra_Pesquisa opens the
            ' company search window.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the company check, but it reads DS_FILIAL from the branch table and fills
    ''' lbl_Filial.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating


        Try

            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            ElseIf txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If


            If IsNumeric(txt_Filial.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()


                Dim Rst_Busca As New Recordset
                Dim Ds_Sql As String

                With Rst_Busca

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only DS_FILIAL is selected and the filter is on CD_FILIAL alone, with no
                    ' company condition.
                    Ds_Sql = "SELECT DS_FILIAL " &
                             "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                             "WHERE CD_FILIAL = " & txt_Filial.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Busca, Ds_Sql)
                    Ds_Sql = ""

                    ' Not found cancels validation. Found fills lbl_Filial and clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Rst_Busca = Nothing

            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try

            ' Sets frm_Nome to this form's name before opening the branch search window, as the
            ' company button does.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one branch access row for the user whose code is in frm_Usuarios.lbl_Cod. Nothing
    ''' happens unless the branch box holds numeric text.
    ''' </summary>
    Private Sub btn_Grava_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grava_Filial.Click

        Try

            If IsNumeric(txt_Filial.Text) = True Then

                ' Duplicate guard: if a row with this branch and user already exists, Busca_Count
                ' returns more than 0, a message is shown and no insert is run.
                If Busca_Count("TBL_USUARIOS_ACESSOS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND " &
                                                               "CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text) > 0 Then
                    MsgBox("Já Existe uma Filial Configurada com o Código Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Gravando Acesso da Filial."
                Application.DoEvents()


                Dim cnTemp As ADODB.Connection
                ' cnTemp refers to the shared CnBanco connection, so the insert runs on the same
                ' connection as the lookups.
                cnTemp = CnBanco
                Dim Ds_Sql As String

                ' Both codes are written as numeric literals. The description comes from
                ' lbl_Filial, with each single quote doubled so it stays inside the SQL string:
                ' O'Neil becomes 'O''Neil'.
                Ds_Sql = "INSERT INTO DBO.TBL_USUARIOS_ACESSOS_FILIAIS " &
                         "(    CD_USUARIO,                        " &
                         "CD_FILIAL,                   " &
                         "DS_FILIAL              " &
                         ")" &
                         "VALUES                                       " &
                         "(" & frm_Usuarios.lbl_Cod.Text & ", " & txt_Filial.Text & ", '" & Replace(lbl_Filial.Text, "'", "''") & "')"

                cnTemp.Execute(Ds_Sql)

                ' The grid is reloaded from the database after the insert so it shows the new row.
                Call Carrega_Grid_Filial()


            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Cell clicks outside the BTN_EXCLUIR_FILIAL column are ignored.
    ''' </summary>
    Private Sub dgv_Filial_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Filial.CellContentClick

        Try

            If dgv_Filial.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_FILIAL" Then
                ' The code shown and deleted is read from cell 0 of the grid's current row.
                ' Answering No leaves the data untouched.
                If MsgBox("CONFIRMA REMOVER ACESSO A FILIAL " & dgv_Filial.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Acesso a Filial."
                Application.DoEvents()

                Dim cnTemp As ADODB.Connection
                cnTemp = CnBanco
                Dim Ds_Sql As String

                ' The delete is limited to both the branch code and the current user, so the same
                ' branch stays granted to other users.
                Ds_Sql = "DELETE FROM DBO.TBL_USUARIOS_ACESSOS_FILIAIS WHERE CD_FILIAL = " & dgv_Filial.CurrentRow.Cells(0).Value & " AND CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text


                cnTemp.Execute(Ds_Sql)

                ' Reloading the grid drops the deleted row from view.
                Call Carrega_Grid_Filial()


            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the branch add: numeric check, duplicate guard on company and user, insert of
    ''' the code and lbl_Empresa's name, then a grid reload.
    ''' </summary>
    Private Sub btn_Grava_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grava_Empresa.Click

        Try

            If IsNumeric(txt_Empresa.Text) = True Then

                If Busca_Count("TBL_USUARIOS_ACESSOS_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text) > 0 Then
                    MsgBox("Já Existe uma Empresa Configurada com o Código Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Gravando Acesso Empresa."
                Application.DoEvents()

                Dim cnTemp As ADODB.Connection
                cnTemp = CnBanco
                Dim Ds_Sql As String

                ' The description is escaped by doubling single quotes; both codes go in unquoted.
                Ds_Sql = "INSERT INTO DBO.TBL_USUARIOS_ACESSOS_EMPRESAS " &
                         "(    CD_USUARIO,                        " &
                         "CD_EMPRESA,                   " &
                         "DS_EMPRESA" &
                         ")" &
                         "VALUES                                        " &
                         "(" & frm_Usuarios.lbl_Cod.Text & ", " & txt_Empresa.Text & ", '" & Replace(lbl_Empresa.Text, "'", "''") & "')"

                cnTemp.Execute(Ds_Sql)

                Call Carrega_Grid_Empresa()


            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the clicked company access after confirmation, matching on cell 0 of the current row
    ''' and the current user.
    ''' </summary>
    Private Sub dgv_Empresas_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Empresas.CellContentClick

        Try

            If dgv_Empresas.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_EMPRESA" Then
                If MsgBox("CONFIRMA REMOVER ACESSO A EMPRESA " & dgv_Empresas.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Acesso para Empresa."
                Application.DoEvents()

                Dim cnTemp As ADODB.Connection
                cnTemp = CnBanco
                Dim Ds_Sql As String

                ' Cell 0 must hold the company code, since it is concatenated straight into the
                ' WHERE clause.
                Ds_Sql = "DELETE FROM DBO.TBL_USUARIOS_ACESSOS_EMPRESAS WHERE CD_EMPRESA = " & dgv_Empresas.CurrentRow.Cells(0).Value & " AND CD_USUARIO = " & frm_Usuarios.lbl_Cod.Text


                cnTemp.Execute(Ds_Sql)

                Call Carrega_Grid_Empresa()


            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Corrente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus
        ' The last argument here is 0, while the other boxes pass 1 on focus. The leave handler
        ' still passes 1.
        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup flow as company and branch, reading DS_CONTA_CORRENTE and filling
    ''' lbl_Conta_Corrente.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating

        Try

            ' Unlike the other two empty-text branches, this one leaves lbl_Conta_Corrente
            ' unchanged, so an earlier name can remain and later be inserted.
            If txt_Conta_Corrente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_Conta_Corrente.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Corrente.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                Dim Rst_Busca As New Recordset
                Dim Ds_Sql As String

                With Rst_Busca

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The name is read from SEL_FINANCEIRO_CONTA_CORRENTE, with the code filter in
                    ' parentheses.
                    Ds_Sql = "SELECT DS_CONTA_CORRENTE " &
                             "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                             "WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Busca, Ds_Sql)
                    Ds_Sql = ""

                    ' Not found cancels validation and keeps focus. Found fills the label and
                    ' clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Rst_Busca = Nothing

            Else
                lbl_Conta_Corrente.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente.Click

        Try

            ' frm_Nome is set to this form's name before the current-account search window opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a current-account access row for the user, with the same numeric check, duplicate
    ''' guard, insert and reload as the other add buttons.
    ''' </summary>
    Private Sub btn_Adiciona_Conta_Corrente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Adiciona_Conta_Corrente.Click

        Try

            If IsNumeric(txt_Conta_Corrente.Text) = True Then

                ' In this table the user column is CD_CODUSUARIO, not CD_USUARIO. The duplicate
                ' check and the insert both use that name.
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text) > 0 Then
                    MsgBox("Já Existe uma Conta Corrente Configurada com o Código Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Gravando Conta Corrente."
                Application.DoEvents()


                Dim cnTemp As ADODB.Connection
                cnTemp = CnBanco
                Dim Ds_Sql As String

                ' The description comes from lbl_Conta_Corrente with single quotes doubled. The
                ' user and account codes are written unquoted.
                Ds_Sql = "INSERT INTO DBO.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE " &
                         "(    CD_CODUSUARIO,                     " &
                         "CD_CONTA_CORRENTE,                   " &
                         "DS_CONTA_CORRENTE" &
                         ")" &
                         "VALUES                                              " &
                         "(" & frm_Usuarios.lbl_Cod.Text & ", " & txt_Conta_Corrente.Text & ", '" & Replace(lbl_Conta_Corrente.Text, "'", "''") & "')"

                cnTemp.Execute(Ds_Sql)

                ' The current-account grid is reloaded so the new access appears at once.
                Call Carrega_Grid_Conta_Corrente()


            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
