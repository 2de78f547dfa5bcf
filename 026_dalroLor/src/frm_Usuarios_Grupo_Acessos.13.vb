' Manages a user group's access lists for companies, branches and checking accounts, and limits
' typing in column index 9 of six access grids through Grid_Numeros. Each code field follows the
' same cycle: a search key opens a lookup window, Validating queries the database by the typed
' code and writes the found description into a label, and the add button inserts the group, the
' code and that label text into the matching access table after a duplicate count check. Delete
' buttons inside the grids remove a row by code and group, and both adding and deleting then
' reload the grid. Every count, insert and delete reads the group code from
' frm_Usuarios_Grupo.lbl_Cod, so that form must hold the group being edited.
Imports System.ComponentModel
Imports System.Windows.Forms.ComboBox
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The same pattern repeats in the five handlers below, one per grid: keystrokes typed while a
    ''' cell of column index 9 is being edited go through Grid_Numeros.
    ''' </summary>
    Private Sub dgv_Acessos_CTE_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_CTE.EditingControlShowing
        ' DataGridView hands back the same editing TextBox for many cells, so detaching first
        ' keeps the handler from being attached twice and stops it from filtering other columns;
        ' RemoveHandler for a handler that isn't attached does nothing.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

    ''' <summary>
    ''' Same detach-then-attach step as the CTE grid, for the stock grid.
    ''' </summary>
    Private Sub dgv_Acessos_Estoque_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Estoque.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

    ''' <summary>
    ''' Same detach-then-attach step, for the export grid.
    ''' </summary>
    Private Sub dgv_Acessos_Exportacao_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Exportacao.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

    ''' <summary>
    ''' Same detach-then-attach step, for the finance grid.
    ''' </summary>
    Private Sub dgv_Acessos_Financeiro_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Financeiro.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

    ''' <summary>
    ''' Same detach-then-attach step, for the manager grid.
    ''' </summary>
    Private Sub dgv_Acessos_Gerenciador_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Gerenciador.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

    ''' <summary>
    ''' Same detach-then-attach step, for the NFE grid.
    ''' </summary>
    Private Sub dgv_Acessos_NFE_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_NFE.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 9 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

#Region "Empresas"

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus

        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)

    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus

        Call SemFocus(Me, txt_Empresa, 1)

    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress

        ' Each typed character is passed to Numeros by its character code, and the code it returns
        ' replaces the key, so that helper decides what the field accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            ' Only the key equal to Cd_Campo_Pesq opens the company search; every other key passes
            ' through to normal editing.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the typed company code against TBL_EMPRESAS and shows its name in lbl_Empresa; only
    ''' an unknown numeric code sets e.Cancel, which holds focus in the field.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            Dim ssql As String
            Dim AdoRst As ADODB.Recordset

            ' An empty field gets an error mark and a cleared label but no e.Cancel, so focus can
            ' still leave it; the add button's IsNumeric test then blocks saving.
            If txt_Empresa.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Empresa.Text = ""
                Exit Sub
            End If

            ' Text equal to txt_DescCampo ends validation before any lookup, leaving the label and
            ' the error mark as they were.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status text paint before the blocking query runs.
                Application.DoEvents()

                AdoRst = New ADODB.Recordset
                With AdoRst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows; ADO
                    ' can return -1 for some server-side cursors, which would skip the = 0 test
                    ' and read Fields from an empty set.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The text is concatenated directly after the IsNumeric check; for "12" the query
                ' ends in "WHERE CD_EMPRESA = 12".
                ssql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " + txt_Empresa.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, AdoRst, ssql)

                ssql = String.Empty

                With AdoRst

                    Try
                        ' With no match the label keeps its previous text; with a match it takes
                        ' DS_EMPRESA, and Provider_Erro receives an empty message instead of the
                        ' error text.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If

                    Finally
                        ' The Finally closes the recordset even if reading the field throws; the
                        ' outer Catch then reports the error.
                        Call Fechar_Recordset(AdoRst)
                    End Try
                    AdoRst = Nothing
                End With
            Else
                ' Non-numeric text clears the label and marks the field, but without e.Cancel, so
                ' focus can move on.
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' It has no Handles clause and, in this file, is invoked from the KeyDown handler.
    ''' </summary>
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs)

        Try

            ' The form's name goes into frm_Nome before Centra_Pesquisa opens frm_PesqEmpresa, so
            ' it is already set when the search window is shown.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Filiais"

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus

        ' Focus entry and exit are passed to ComFocus and SemFocus, with the field's hint text on
        ' entry.
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus

        Call SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress

        ' Same Numeros character filter as the company field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            ' The search key opens the branch lookup through btn_Filial_Click.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the company validation, against TBL_EMPRESAS_FILIAIS, with the result shown in
    ''' lbl_Filial.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            Dim ssql As String
            Dim AdoRst As ADODB.Recordset

            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            End If
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                AdoRst = New ADODB.Recordset
                With AdoRst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The lookup filters on CD_FILIAL alone; the company typed in txt_Empresa plays no
                ' part in it.
                ssql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " + txt_Filial.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, AdoRst, ssql)

                ssql = String.Empty

                With AdoRst

                    Try
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            ' Cancelling keeps focus in txt_Filial until a known code or other
                            ' accepted text is entered.
                            e.Cancel = True
                        Else
                            lbl_Filial.Text = .Fields("DS_FILIAL").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If

                    Finally
                        Call Fechar_Recordset(AdoRst)
                    End Try
                    AdoRst = Nothing
                End With
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs)

        Try

            ' Sets frm_Nome before opening frm_PesqFilial, as in the company search.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Grava_Filial_Click(sender As Object, e As EventArgs) Handles btn_Grava_Filial.Click

        Try

            Dim ssql As String
            Dim CnTemp As ADODB.Connection

            ' Non-numeric input returns silently, with no message.
            If IsNumeric(txt_Filial.Text) = False Then Exit Sub
            ' For branch 5 in group 3 this counts rows matching "CD_FILIAL = 5 AND CD_GRUPO = 3";
            ' any count above zero stops with a warning, so a group holds at most one row per
            ' branch through this button.
            If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text) > 0 Then
                MsgBox("Já Existe uma Filial Configurada com o Código Atual.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Acesso da Filial."
            ' The status text is painted before the insert blocks the form.
            Application.DoEvents()

            CnTemp = CnBanco
            ' DS_FILIAL is taken from lbl_Filial as Validating left it, and single quotes are
            ' doubled so that a name like A'B becomes 'A''B' inside the SQL literal.
            ssql = "INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS " & _
                   "(    CD_GRUPO," & _
                   "                                CD_FILIAL," & _
                   "                   DS_FILIAL              )" & _
                   "VALUES                                             (" & frm_Usuarios_Grupo.lbl_Cod.Text & ", " & _
                                                                           txt_Filial.Text & ", '" & _
                                                                           Replace(lbl_Filial.Text, "'", "''") & "')"
            ' CnTemp refers to the same connection object as CnBanco.
            CnTemp.Execute(ssql)

            ' Reloading the grid after the insert makes the new row visible.
            Call Carrega_Grid_Filial()

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Filial_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Filial.CellContentClick

        Try

            Dim ssql As String
            Dim CnTemp As ADODB.Connection

            ' Only clicks in the BTN_EXCLUIR_FILIAL column act; clicks in any other cell fall
            ' through and do nothing.
            If dgv_Filial.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_FILIAL" Then

                ' The branch code comes from the first cell of the current row; answering No
                ' returns before anything is changed.
                If MsgBox("Confirma Remover Acesso a Filial " & dgv_Filial.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Acesso a Filial."
                Application.DoEvents()

                CnTemp = CnBanco
                ' The delete is limited to the current group, so the same branch granted to other
                ' groups is left in place.
                ssql = "DELETE FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS WHERE CD_FILIAL = " & _
                       dgv_Filial.CurrentRow.Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text
                CnTemp.Execute(ssql)

                Call Carrega_Grid_Filial()

            End If

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    Private Sub btn_Grava_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Grava_Empresa.Click

        Try

            Dim ssql As String
            Dim CnTemp As ADODB.Connection

            ' Same guard as the branch save: non-numeric input returns silently.
            If IsNumeric(txt_Empresa.Text) = False Then Exit Sub
            ' One row per company per group: a count above zero for "CD_EMPRESA = n AND CD_GRUPO =
            ' g" stops the insert with a warning.
            If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text) > 0 Then
                MsgBox("Já Existe uma Empresa Configurada com o Código Atual.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Acesso Empresa."
            Application.DoEvents()

            CnTemp = CnBanco
            ' DS_EMPRESA comes from lbl_Empresa, filled by Validating, with single quotes doubled
            ' for the SQL literal.
            ssql = "INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS " & _
                   "(    CD_GRUPO," & _
                   "                                CD_EMPRESA," & _
                   "                   DS_EMPRESA)" & _
                   "VALUES                                              (" & frm_Usuarios_Grupo.lbl_Cod.Text & ", " & _
                                                                            txt_Empresa.Text & ", '" & _
                                                                            Replace(lbl_Empresa.Text, "'", "''") & "')"
            CnTemp.Execute(ssql)

            ' The company grid is reloaded so it shows the new row.
            Call Carrega_Grid_Empresa()

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Empresas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Empresas.CellContentClick

        Try

            Dim ssql As String
            Dim CnTemp As ADODB.Connection

            ' Only the BTN_EXCLUIR_EMPRESA column triggers removal.
            If dgv_Empresas.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_EMPRESA" Then

                If MsgBox("Confirma Remover Acesso a Empresa " & dgv_Empresas.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Acesso para Empresa."
                Application.DoEvents()

                CnTemp = CnBanco
                ' The company code comes from the first cell of the current row, and the delete is
                ' limited to the current group.
                ssql = "DELETE FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_EMPRESAS WHERE CD_EMPRESA = " & _
                       dgv_Empresas.CurrentRow.Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text
                CnTemp.Execute(ssql)

                Call Carrega_Grid_Empresa()

            End If

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Conta Corrente"

    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus

        ' The hint is passed with 0 as the last argument, where the company and branch fields pass
        ' 1.
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)

    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus

        Call SemFocus(Me, txt_Conta_Corrente, 1)

    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown

        Try

            ' The search key opens the checking-account lookup.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Corrente_Click(sender, e)

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress

        ' Same Numeros character filter as the other code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same lookup flow as the company field, against the SEL_FINANCEIRO_CONTA_CORRENTE view, with
    ''' the result shown in lbl_Conta_Corrente.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente.Validating

        Try

            Dim ssql As String
            Dim AdoRst As ADODB.Recordset

            ' Unlike the company and branch fields, an empty code here leaves lbl_Conta_Corrente
            ' unchanged.
            If txt_Conta_Corrente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                AdoRst = New ADODB.Recordset
                With AdoRst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ssql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " + txt_Conta_Corrente.Text + ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, AdoRst, ssql)

                ssql = String.Empty

                With AdoRst

                    ' No match cancels validation and keeps focus; a match copies
                    ' DS_CONTA_CORRENTE into the label and passes an empty message to
                    ' Provider_Erro.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed directly here rather than through Fechar_Recordset
                    ' in a Finally.
                    .Close()
                    AdoRst = Nothing
                End With
            Else
                ' Non-numeric text clears the label and marks the field, without cancelling.
                lbl_Conta_Corrente.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs)

        Try

            ' Sets frm_Nome before Centra_Pesquisa opens frm_PesqFinanceiro_Conta_Corrente.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Adiciona_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Adiciona_Conta_Corrente.Click

        Try

            Dim ssql As String
            Dim CnTemp As ADODB.Connection

            ' Non-numeric input returns silently.
            If IsNumeric(txt_Conta_Corrente.Text) = False Then Exit Sub
            ' A count above zero for the same account and group stops the insert with a warning.
            If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text) > 0 Then
                MsgBox("Já Existe uma Conta Corrente Configurada com o Código Atual.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Conta Corrente."
            Application.DoEvents()

            CnTemp = CnBanco
            ' DS_CONTA_CORRENTE is copied from lbl_Conta_Corrente with single quotes doubled, so
            ' the stored description is whatever the last validation showed.
            ssql = "INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " & _
                   "(    CD_GRUPO," & _
                   "                                CD_CONTA_CORRENTE," & _
                   "                   DS_CONTA_CORRENTE)" & _
                   "VALUES                                                    (" & frm_Usuarios_Grupo.lbl_Cod.Text & ", " & _
                                                                                   txt_Conta_Corrente.Text & ", '" & _
                                                                                   Replace(lbl_Conta_Corrente.Text, "'", "''") & "')"
            CnTemp.Execute(ssql)

            ' Reloads the checking-account grid so the added row appears.
            Call Carrega_Grid_Conta_Corrente()

        Catch oErro As Exception

            Call Trata_Erros(oErro.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
