' Manages a user group's access settings: it flags form permissions for removal, and it adds and
' removes the stock natures (CME codes) linked to the group. Every SQL statement is built from the
' group code shown in frm_Usuarios_Grupo.lbl_Cod.Text and runs on the shared connection
' ConexaoBd.CnBanco. The delete button reads the grid of whichever tab is selected, runs the
' statements and then refreshes with Pesquisar(True). The txt_CME validation looks up the
' description and fills lbl_CME, and the save routine then stores that label text, so validation
' must succeed before saving. Each grid's EditingControlShowing handler attaches Grid_Numeros to
' keystrokes only while column 9 is being edited.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports ADODB
Imports Mivorio.Empresarial.Parametros
Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one UPDATE per row of the active tab's grid, setting X_EXCLUIR = 1 for that form code
    ''' and group. It sends them all in a single Execute. For example, rows with codes 10 and 12 and
    ''' group 3 give two UPDATE lines joined by vbNewLine. Every row is included, not only the
    ''' selected ones.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try

            ' Rst_Exc is the row index and Txt_Exc collects the batch of statements.
            Dim Rst_Exc As Integer = 0
            Dim Txt_Exc As String = ""

            ' The grid is chosen by the tab's visible caption, so renaming a tab means changing
            ' its Case string too. If no caption matches, nothing is updated but Pesquisar still
            ' runs.
            Select Case tab_Acessos.SelectedTab.Text

                Case "Ajuda"

                    ' Exit Sub leaves the whole handler, so an empty grid also skips the refresh.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Cell 0 holds the form code and is concatenated as it stands. vbNewLine
                        ' keeps each statement on its own line inside the batch.
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                         & dgv_Acessos_Ajuda.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ' All statements go to the database in one call; any error from the batch
                    ' lands in the Catch block.
                    ConexaoBd.CnBanco.Execute(Txt_Exc)

                Case "Faturamento"

                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                    For Rst_Exc = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                         & dgv_Acessos_Faturamento.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)

                Case "Financeiro"

                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                         & dgv_Acessos_Financeiro.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)

                Case "Estoque"

                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_Estoque.RowCount - 1
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                         & dgv_Acessos_Estoque.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)


                Case "Compras"

                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_Compras.RowCount - 1
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                         & dgv_Acessos_Compras.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)

                ' The "Gerenciador Empresa" tab maps to dgv_Acessos_Gerenciador.
                Case "Gerenciador Empresa"

                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                         & dgv_Acessos_Gerenciador.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)

                Case "Contabilidade"

                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                         & dgv_Acessos_Contabilidade.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)

                Case "NF-e"

                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_NFE.RowCount - 1
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                         & dgv_Acessos_NFE.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)

                Case "Administração"

                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_Administracao.RowCount - 1
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                        & dgv_Acessos_Administracao.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)

                ' The "Arquivos" tab maps to dgv_Acessos_Exportacao, not to a grid named after the
                ' tab.
                Case "Arquivos"

                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                        & dgv_Acessos_Exportacao.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)

                Case "CT-e"

                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_CTE.RowCount - 1
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                        & dgv_Acessos_CTE.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)

                ' The "Cereais" tab maps to dgv_Acessos_Agricola.
                Case "Cereais"

                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub

                    For Rst_Exc = 0 To dgv_Acessos_Agricola.RowCount - 1
                        Txt_Exc = Txt_Exc & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " _
                                        & dgv_Acessos_Agricola.Rows(Rst_Exc).Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Txt_Exc)

            End Select

            ' Reloads the data after any branch that did not exit early, so the flagged
            ' permissions show up.
            Pesquisar(True)

        Catch ex As Exception
            ' Errors are reported through Trata_Erros together with the method name and this
            ' form's name, instead of being raised to the caller.
            Trata_Erros(ex.Message & vbNewLine & _
          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Shows the hint text while the box has focus; SemFocus in LostFocus is the matching call.
    ''' </summary>
    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus
        ComFocus(Me, txt_CME, "Código da Natureza.", 0)
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus
        SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' When the pressed key equals Cd_Campo_Pesq, this opens the nature search by calling
            ' btn_CME_Click directly.
            If e.KeyCode = Cd_Campo_Pesq Then btn_CME_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty text shows an error and clears lbl_CME but does not cancel, so focus can still leave.
    ''' Numeric text is looked up in TBL_CME. An unknown code cancels validation, and a known one
    ''' fills lbl_CME and clears the error. Non-numeric text shows an error without cancelling.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating

        Try

            If txt_CME.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_CME,
                                      "Código da Natureza é Obrigatório.",
                                      ErrorIconAlignment.MiddleLeft)

                lbl_CME.Text = ""

                Exit Sub

            End If


            ' Text equal to Variaveis.txt_DescCampo skips the lookup and leaves the label and
            ' error state unchanged.
            If txt_CME.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rst_Campos As New ADODB.Recordset

                With rst_Campos

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount, which the check
                    ' below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim Txt_Consulta As String = ""

                    ' CLng turns the text into a Long, so "0042" is queried as 42. A value outside
                    ' the Long range throws and is handled by the Catch.
                    Txt_Consulta = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & CLng(txt_CME.Text).ToString()

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                      Me.Name, 0, rst_Campos, Txt_Consulta)

                    Txt_Consulta = String.Empty

                    ' Setting e.Cancel keeps focus in txt_CME until an existing code is entered.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider,
                        txt_CME,
                        "Nenhum Registro com este Código.",
                        ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' This label text is what btn_Grava_Natureza_Click later saves as DS_CME.
                        lbl_CME.Text = .Fields("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_CME,
                                      "",
                                      ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed before the reference is dropped.
                    .Close()

                    rst_Campos = Nothing

                End With

            Else

                lbl_CME.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_CME,
                                      "Código da Natureza é Obrigatório.",
                                      ErrorIconAlignment.MiddleLeft)


            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Stores this form's Name in frm_Nome, then opens frm_PesqCME through Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_CME_Click(sender As Object, e As EventArgs)

        frm_Nome = Name
        Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

    End Sub

    ''' <summary>
    ''' Links the validated nature to the group. Non-numeric text exits silently, and a code already
    ''' linked to the group triggers a warning and stops. Otherwise it inserts the group, the code
    ''' and the lbl_CME description, then reloads the grid.
    ''' </summary>
    Private Sub btn_Grava_Natureza_Click(sender As Object, e As EventArgs)

        Try

            Dim Txt_Rst As String = ""

            If Not IsNumeric(txt_CME.Text) Then Exit Sub

            ' Normalising through CLng makes the duplicate check and the INSERT use the same
            ' number, so "07" and "7" count as one code.
            Dim Cd_CME As String = CLng(txt_CME.Text).ToString()

            ' Busca_Count filters by both code and group, so the same code can still be linked to
            ' other groups.
            If Funcoes.Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE",
                                   "CD_CME = " & Cd_CME & " AND " & _
                                  "CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text) > 0 Then

                MsgBox("Já Existe uma Natureza Configurada com o Código Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub

            End If

            ' Status text and DoEvents give visible feedback before the INSERT runs.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Natureza de Estoque."
            Application.DoEvents()

            ' Quotes in the description are doubled for the SQL literal, so D'Agua is written as
            ' 'D''Agua'. Txt_Rst starts empty, so += leaves only this statement.
            Txt_Rst += "INSERT INTO DBO.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE " & _
                       "(    CD_GRUPO, " & _
                       "                               CD_CME, " & _
                       "                  DS_CME)" & _
                       "VALUES " & _
                       "                                                     (" & frm_Usuarios_Grupo.lbl_Cod.Text + ", " + Cd_CME & ", '" & Replace(lbl_CME.Text, "'", "''") & "')"

            ConexaoBd.CnBanco.Execute(Txt_Rst)

            ' Reloads the grid so the new link shows at once.
            Carrega_Grid_Natureza_Estoque()


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Acts only when the clicked cell is in the BTN_EXCLUIR_NATUREZA_ESTOQUE column; clicks in
    ''' other cells do nothing. The code to delete is taken from cell 0 of CurrentRow.
    ''' </summary>
    Private Sub dgv_Natureza_Estoque_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Natureza_Estoque.CellContentClick

        Try

            If dgv_Natureza_Estoque.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_NATUREZA_ESTOQUE" Then

                ' Answering No leaves the row untouched.
                If MsgBox("Confirma Remover Natureza " & dgv_Natureza_Estoque.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                            My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Natureza de Estoque."
                Application.DoEvents()

                ' The group condition limits the DELETE to this group's link, so other groups
                ' using the same CME keep theirs.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE WHERE CD_CME = " & dgv_Natureza_Estoque.CurrentRow.Cells(0).Value & " AND CD_GRUPO = " & frm_Usuarios_Grupo.lbl_Cod.Text)

                ' Reloads the grid so the removed row disappears.
                Carrega_Grid_Natureza_Estoque()

            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' The grid can reuse one editing control across columns. Removing Grid_Numeros first stops it
    ''' from being attached twice, or lingering after moving away from column 9. RemoveHandler does
    ''' nothing when the handler is not attached.
    ''' </summary>
    Private Sub dgv_Acessos_Faturamento_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Faturamento.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        Dim dgvXX As DataGridView = CType(sender, DataGridView)

        With dgvXX

            ' Only column 9 gets the Grid_Numeros key filter; other columns edit freely.
            If .CurrentCell.ColumnIndex = 9 Then

                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros

            End If

        End With

    End Sub

    ''' <summary>
    ''' Same column 9 filtering as in the Faturamento grid, applied to dgv_Acessos_Administracao.
    ''' </summary>
    Private Sub dgv_Acessos_Administracao_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Administracao.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        Dim dgvXX As DataGridView = CType(sender, DataGridView)

        With dgvXX

            If .CurrentCell.ColumnIndex = 9 Then

                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros

            End If

        End With

    End Sub

    ''' <summary>
    ''' Same column 9 filtering, applied to dgv_Acessos_Agricola.
    ''' </summary>
    Private Sub dgv_Acessos_Agricola_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Agricola.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        Dim dgvXX As DataGridView = CType(sender, DataGridView)

        With dgvXX

            If .CurrentCell.ColumnIndex = 9 Then

                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros

            End If

        End With

    End Sub

    ''' <summary>
    ''' Same column 9 filtering, applied to dgv_Acessos_Compras.
    ''' </summary>
    Private Sub dgv_Acessos_Compras_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Compras.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros

        Dim dgvXX As DataGridView = CType(sender, DataGridView)

        With dgvXX

            If .CurrentCell.ColumnIndex = 9 Then

                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros

            End If

        End With

    End Sub

    ''' <summary>
    ''' Same column 9 filtering, applied to dgv_Acessos_Contabilidade.
    ''' </summary>
    Private Sub dgv_Acessos_Contabilidade_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Acessos_Contabilidade.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        Dim dgvXX As DataGridView = CType(sender, DataGridView)

        With dgvXX

            If .CurrentCell.ColumnIndex = 9 Then

                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros

            End If

        End With
    End Sub
End Class
