' Manages one user's access settings, keyed by the user code in frm_Usuarios.lbl_Cod.Text, which
' every SQL statement here takes as its CD_CODUSUARIO. The confirm button builds one UPDATE per
' row of the grid on the active tab, setting X_METODO to 1, and sends them to ConexaoBd.CnBanco as
' a single batch before Pesquisar reloads. The stock-nature section links txt_CME and lbl_CME:
' validation looks up the description in TBL_CME and writes it into lbl_CME, and the save handler
' stores that label text. Saving and deleting rows in TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE both
' end by reloading the grid with Carrega_Grid_Natureza_Estoque, and failures go to Trata_Erros
' along with the method and form name.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Usuarios_Acessos
    Inherits Form

#Region "FORMULÁRIO"
    ''' <summary>
    ''' The tab is chosen by its caption text, so each Case string must match the tab's Text
    ''' exactly. If a caption matches no Case, nothing is executed, but the success message still
    ''' appears and Pesquisar still runs.
    ''' </summary>
    Private Sub btn_Metodo_Click(sender As Object, e As EventArgs) Handles btn_Metodo.Click

        Try
            ' DefaultButton2 makes No the default, so pressing Enter on the prompt cancels the
            ' operation.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If
            ' Every path that reaches Loading_Fim (the empty-grid exits and the normal end) pairs
            ' with this call.
            Call Loading_Inicia
            Dim Contador As Integer = 0
            ' SqlStr accumulates the statements of the chosen tab, and it starts empty so that
            ' only that tab's rows are sent.
            Dim SqlStr As String = ""

            Select Case tab_Acessos.SelectedTab.Text
                Case Is = "Ajuda"
                    ' Leaving on an empty grid means Execute is never called with an empty batch.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    ' Cells(0) of each row holds the form code. For example, rows with codes 5 and
                    ' 8 for user 3 produce two UPDATE lines that differ only in CD_FORMULARIO,
                    ' joined by vbNewLine.
                    For Contador = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Ajuda.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ' The whole batch goes out in one Execute call, so all rows of the tab are
                    ' updated in a single round trip.
                    ConexaoBd.CnBanco.Execute(SqlStr)

                Case Is = "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Faturamento.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

                Case Is = "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Financeiro.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

                Case Is = "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_Estoque.RowCount - 1
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Estoque.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

                Case Is = "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_Compras.RowCount - 1
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Compras.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

                ' The "Gerenciador Empresa" tab is backed by dgv_Acessos_Gerenciador.
                Case Is = "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Gerenciador.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

                Case Is = "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Contabilidade.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

                Case Is = "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_NFE.RowCount - 1
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_NFE.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

                Case Is = "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_Administracao.RowCount - 1
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Administracao.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

                ' The "Arquivos" tab is backed by dgv_Acessos_Exportacao, not by a grid named
                ' after the caption.
                Case Is = "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Exportacao.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

                Case Is = "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_CTE.RowCount - 1
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_CTE.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

                ' The "Cereais" tab is backed by dgv_Acessos_Agricola.
                Case Is = "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Loading_Fim() : Exit Sub
                    For Contador = 0 To dgv_Acessos_Agricola.RowCount - 1
                        SqlStr = SqlStr & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_METODO = 1 WHERE CD_FORMULARIO = " & dgv_Acessos_Agricola.Rows(Contador).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(SqlStr)

            End Select
            Call Loading_Fim()
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)
            ' Pesquisar runs after the success message so the grids show the values just written.
            Call Pesquisar()

        Catch ex As Exception
            ' The reflected method name is appended so that the error report says which handler
            ' failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Natureza de Estoque"

#Region "txt_CME"

    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus

        ' ComFocus receives this form, the box and the hint text shown while the box has focus.
        Call ComFocus(Me, txt_CME, "Código da Natureza.")

    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus

        Call SemFocus(Me, txt_CME)

    End Sub

    Private Sub txt_CME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the search button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_CME_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress

        ' Each typed character goes through Numeros as its character code, and the code returned
        ' becomes the key that is actually entered.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Only the "no record found" case sets e.Cancel, so focus can still leave an empty or
    ''' non-numeric box while the error provider shows its message.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating

        Try
            ' An empty code clears lbl_CME, so a later save cannot reuse a stale description.
            If txt_CME.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.")
                lbl_CME.Text = ""
                Exit Sub
            End If

            ' When the text equals txt_DescCampo, the label and the error provider are left as
            ' they were.
            If txt_CME.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim Rst_Objetos As New Recordset
                Dim SqlStr As String
                With Rst_Objetos
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount. A server-side
                    ' forward-only cursor can report -1, which would skip the zero check.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SqlStr = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME.Text
                    ' Abrir_RecordSet receives the method and form name for its error context,
                    ' along with 0, the recordset and the SQL to open.
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Objetos, SqlStr)
                    SqlStr = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.")
                        ' Setting Cancel keeps focus in txt_CME until a code that exists in
                        ' TBL_CME is entered.
                        e.Cancel = True
                    Else
                        ' This description is the value that btn_Grava_Natureza_Click later
                        ' inserts as DS_CME.
                        lbl_CME.Text = .Fields("DS_CME").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "")
                    End If
                    .Close()
                    Rst_Objetos = Nothing
                End With
            Else
                lbl_CME.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.")
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause and is reached from txt_CME_KeyDown.
    ''' </summary>
    Private Sub btn_CME_Click(sender As Object, e As EventArgs)

        ' frm_Nome is set to this form's name before frm_PesqCME is opened.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqCME, "frm_CME")

    End Sub

#End Region

    Private Sub btn_Grava_Natureza_Click(sender As Object, e As EventArgs)

        Try
            ' A non-numeric code exits without a message, so nothing is saved until validation has
            ' produced a numeric code.
            If Not IsNumeric(txt_CME.Text) Then Exit Sub
            ' Busca_Count is given the table and a WHERE-style condition. Any existing row for the
            ' same code and user blocks a duplicate insert.
            If Busca_Count("TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE", "CD_CME = " & txt_CME.Text & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text) > 0 Then
                MsgBox("Já Existe uma Natureza Configurada com o Código Atual.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The status text and DoEvents show progress before the blocking insert.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Natureza de Estoque."
            Application.DoEvents()
            ' The description comes from lbl_CME with each single quote doubled, so a text such as
            ' d'agua is stored as the literal d''agua in the SQL string.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE " &
                                      "(    CD_CODUSUARIO,                     CD_CME,                   DS_CME)" &
                                      "VALUES                                                " &
                                        "(" & frm_Usuarios.lbl_Cod.Text & ", " & txt_CME.Text & ", '" & Replace(lbl_CME.Text, "'", "''") & "')")

            ' Reloading the grid shows the new row together with its delete button.
            Call Carrega_Grid_Natureza_Estoque()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub dgv_Natureza_Estoque_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Natureza_Estoque.CellContentClick

        Try
            ' Only clicks in the BTN_EXCLUIR_NATUREZA_ESTOQUE column act, and clicks in any other
            ' cell are ignored.
            If dgv_Natureza_Estoque.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_NATUREZA_ESTOQUE" Then
                ' Cells(0) of the current row holds the CME code. The same value is shown in the
                ' prompt and used in the DELETE, and No leaves the row untouched.
                If MsgBox("CONFIRMA REMOVER NATUREZA " & dgv_Natureza_Estoque.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Natureza de Estoque."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE " &
                                          "WHERE CD_CME = " & dgv_Natureza_Estoque.CurrentRow.Cells(0).Value &
                                          " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                ' The grid is reloaded so the removed nature disappears from the list.
                Call Carrega_Grid_Natureza_Estoque()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub dgv_Acessos_Faturamento_EditingControlShowing(ByVal sender As Object, _
        ByVal e As DataGridViewEditingControlShowingEventArgs)
        Dim dataGridView As DataGridView
        dataGridView = CType(sender, DataGridView)
        ' The DataGridView reuses its editing control across cells. Removing the handler first
        ' means it is attached at most once, and only while column 9 is being edited, so other
        ' columns accept any key.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        If dataGridView.CurrentCell.ColumnIndex = 9 Then
            ' Adiciona manipulador de evento com KeyPress assim podemos proibir letras
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

    Private Sub dgv_Acessos_Administracao_EditingControlShowing(ByVal sender As Object, _
        ByVal e As DataGridViewEditingControlShowingEventArgs)
        Dim dataGridView As DataGridView
        dataGridView = CType(sender, DataGridView)
        ' Same remove-then-add pattern as the Faturamento grid, limiting column 9 of the
        ' Administração grid to what Grid_Numeros allows.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        If dataGridView.CurrentCell.ColumnIndex = 9 Then
            ' Adiciona manipulador de evento com KeyPress assim podemos proibir letras
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

    Private Sub dgv_Acessos_Agricola_EditingControlShowing(ByVal sender As Object, _
        ByVal e As DataGridViewEditingControlShowingEventArgs)
        Dim dataGridView As DataGridView
        dataGridView = CType(sender, DataGridView)
        ' Same remove-then-add pattern for the grid behind the Cereais tab, again only for column
        ' 9.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        If dataGridView.CurrentCell.ColumnIndex = 9 Then
            ' Adiciona manipulador de evento com KeyPress assim podemos proibir letras
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

#End Region


End Class
