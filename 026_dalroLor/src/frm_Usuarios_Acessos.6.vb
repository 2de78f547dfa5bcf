' Writes one user's access settings back to the database when the save button is clicked, all
' inside a single transaction on CnBanco. The user is identified by the code shown in
' frm_Usuarios.lbl_Cod, so that form must hold a numeric code while this one saves. First the
' search options and financial limits go to TBL_USUARIOS, if the Financeiro data has been loaded.
' Then each of the twelve module grids that has pending edits writes every one of its rows to
' TBL_USUARIOS_PERMISSOES, keyed by form code and user. Only when all of these succeed is the
' transaction committed, the user told and the form closed; any exception rolls back everything
' written so far and passes the message to Trata_Erros.
Partial Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The twelve grid blocks below share one shape: detect edits, commit the open cell, coerce the
    ''' two numeric cells, then issue one UPDATE per grid row. They differ only in the grid, the
    ''' data set, the adapter and the suffix of the two named columns. A change to the column layout
    ''' or to the UPDATE therefore has to be repeated in every block, or the grids will be saved
    ''' differently.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        ' Tracks whether BeginTrans has succeeded. The catch block uses it to roll back only a
        ' transaction this handler actually opened and has not yet committed.
        Dim Transacao_Aberta As Boolean = False
        Try
            ' Loading_Inicia here and Loading_Fim after the commit bracket the save; both are
            ' called with False.
            Loading_Inicia(False)

            ' Every UPDATE below runs inside this one transaction, so the financial limits and all
            ' twelve grids are saved together or not at all.
            CnBanco.BeginTrans()
            ' Set only after BeginTrans returns. If opening the transaction throws, the flag is
            ' still False and the catch block skips RollbackTrans.
            Transacao_Aberta = True

            ' The financial limits are saved, whichever tab is showing, once the Financeiro tab has loaded them.
            If Ds_Financeiro.Tables.Count > 0 Then

                ' Formata_Campos runs before any text box is read, so the values converted below
                ' are the ones it leaves in the controls.
                Formata_Campos()

                ' The combo's SelectedIndex is stored as the value, so the order of the items
                ' defines the saved codes. With nothing selected it is -1, and -1 is what gets
                ' written. The user code is concatenated without quotes, so lbl_Cod.Text must hold
                ' a plain number or the statement fails and the save rolls back.
                CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET X_PESQUISA_TITULOS_CP = " & cmb_Pesquisa_TitulosCP.SelectedIndex & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                ' Same rule as the line above, applied to cmb_Pesquisa_TitulosCR: reordering its
                ' items changes the meaning of every value already stored.
                CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET X_PESQUISA_TITULOS_CR = " & cmb_Pesquisa_TitulosCR.SelectedIndex & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                ' CDbl parses the text with the current culture, and the Double is turned back
                ' into text the same way when passed to Replace. Swapping the comma for a dot
                ' gives the decimal point SQL expects. For example, "1.234,56" under a
                ' comma-decimal culture becomes 1234.56, then "1234,56", then "1234.56". Empty or
                ' non-numeric text makes CDbl throw, and the whole save rolls back.
                CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET VL_MAXIMO_BAIXA_TITULOS_CP = " & Replace(CDbl(txt_VlMaximo_BaixaCP.Text), ",", ".") & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                ' Same parse-and-replace path for txt_VlMaximo_BaixaCR; its text must also convert
                ' with CDbl.
                CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET VL_MAXIMO_BAIXA_TITULOS_CR = " & Replace(CDbl(txt_VlMaximo_BaixaCR.Text), ",", ".") & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                ' Both discount limits, the percentage here and the value on the next line, are
                ' stored as plain numbers. Nothing in this handler checks a range, so a negative
                ' or oversized entry is saved as typed once it parses.
                CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET PR_MAXIMO_DESCONTO_FINANCEIRO = " & Replace(CDbl(txt_PrMaximo_Desconto.Text), ",", ".") & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                CnBanco.Execute("UPDATE DBO.TBL_USUARIOS SET VL_MAXIMO_DESCONTO_FINANCEIRO = " & Replace(CDbl(txt_VlMaximo_Desconto.Text), ",", ".") & " WHERE CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

            End If

            ' IsCurrentCellDirty catches an edit still open in a cell, which the data set does not
            ' see yet. HasChanges catches edits already committed to the bound table. Or evaluates
            ' both sides, which is harmless here. When neither is true, the grid is skipped
            ' entirely and its stored permissions stay untouched.
            If dgv_Acessos_Ajuda.IsCurrentCellDirty Or Ds_Ajuda.HasChanges Then

                ' Commits the open cell edit first, so the loop below reads the new value rather
                ' than the one from before the edit.
                dgv_Acessos_Ajuda.EndEdit()
                Dim Ajuda As OleDb.OleDbCommandBuilder
                Ajuda = New OleDb.OleDbCommandBuilder(Dt_Adapter_Ajuda)
                Dim Alterados_1 As DataTable
                ' GetChanges returns Nothing when the table has no pending changes. That can
                ' happen when only the dirty-cell test above was true.
                Alterados_1 = Ds_Ajuda.Tables(0).GetChanges

                Dim II As Integer = 0

                ' Every row of the grid is written, not only the changed ones. Unchanged rows are
                ' rewritten with their current values, and the number of statements equals the
                ' grid's RowCount.
                For II = 0 To dgv_Acessos_Ajuda.RowCount - 1

                    ' Column 9 goes into CD_CAMPO without quotes. An empty, null or non-numeric
                    ' cell is therefore set to 0, in the grid itself, before the SQL is built; an
                    ' empty value there would leave "CD_CAMPO = ," in the statement.
                    If Not IsNumeric(dgv_Acessos_Ajuda.Rows(II).Cells(9).Value) Then dgv_Acessos_Ajuda.Rows(II).Cells(9).Value = 0
                    ' Same coercion for the days column, looked up by name. These names end in a
                    ' suffix that does not always match the grid's own name, so check each block's
                    ' suffix before renaming grid columns.
                    If Not IsNumeric(dgv_Acessos_Ajuda.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_AJUDA").Value) Then dgv_Acessos_Ajuda.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_AJUDA").Value = 0

                    ' One UPDATE per row, keyed by column 0 (CD_FORMULARIO) and the user code.
                    ' DS_CAMPO_ORDENAR is the only quoted value: Convert.ToString turns a null
                    ' cell into an empty string, and Replace doubles apostrophes, so A'B is
                    ' written as 'A''B'. Cells 2 to 8 and 10 pass through Convert.ToInt32, turning
                    ' a Boolean True into 1 and False into 0; a DBNull there throws and rolls back
                    ' the save. Cell 1 is never written. A key with no matching row simply updates
                    ' nothing.
                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_Ajuda.Rows(II).Cells("DS_CAMPO_ORDENAR_AJUDA").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Ajuda.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_AJUDA").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_Ajuda.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Ajuda.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_Ajuda.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Same sequence as the Ajuda block, for dgv_Acessos_Faturamento, whose named columns
            ' end in _FATURAMENTO.
            If dgv_Acessos_Faturamento.IsCurrentCellDirty Or Ds_Faturamento.HasChanges Then

                ' The open cell must be committed before IsNumeric and the UPDATE read the row
                ' values, exactly as in the block above.
                dgv_Acessos_Faturamento.EndEdit()
                Dim Faturamento As OleDb.OleDbCommandBuilder
                Faturamento = New OleDb.OleDbCommandBuilder(Dt_Adapter_Faturamento)
                Dim Alterados_2 As DataTable
                Alterados_2 = Ds_Faturamento.Tables(0).GetChanges

                Dim II As Integer = 0

                For II = 0 To dgv_Acessos_Faturamento.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_Faturamento.Rows(II).Cells(9).Value) Then dgv_Acessos_Faturamento.Rows(II).Cells(9).Value = 0
                    ' A non-numeric days value is replaced with 0 in the grid, so after a failed
                    ' save the grid may show 0 where the user left the cell blank.
                    If Not IsNumeric(dgv_Acessos_Faturamento.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value) Then dgv_Acessos_Faturamento.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value = 0

                    ' Same column positions as the Ajuda grid: 0 is the key, 9 is CD_CAMPO, and 2
                    ' to 8 and 10 are the flags. A grid laid out differently would write the wrong
                    ' columns silently.
                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_Faturamento.Rows(II).Cells("DS_CAMPO_ORDENAR_FATURAMENTO").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Faturamento.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_FATURAMENTO").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_Faturamento.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Faturamento.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_Faturamento.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' This test is independent of the financial-limit updates at the top. Those depend on
            ' the Financeiro table having been loaded; this one depends on pending edits in its
            ' grid. Either can run without the other.
            If dgv_Acessos_Financeiro.IsCurrentCellDirty Or Ds_Financeiro.HasChanges Then

                dgv_Acessos_Financeiro.EndEdit()
                Dim Financeiro As OleDb.OleDbCommandBuilder
                Financeiro = New OleDb.OleDbCommandBuilder(Dt_Adapter_Financeiro)
                Dim Alterados_3 As DataTable
                Alterados_3 = Ds_Financeiro.Tables(0).GetChanges

                Dim II As Integer = 0

                ' Named columns for this grid end in _FINANCEIRO.
                For II = 0 To dgv_Acessos_Financeiro.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_Financeiro.Rows(II).Cells(9).Value) Then dgv_Acessos_Financeiro.Rows(II).Cells(9).Value = 0
                    If Not IsNumeric(dgv_Acessos_Financeiro.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value) Then dgv_Acessos_Financeiro.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value = 0

                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_Financeiro.Rows(II).Cells("DS_CAMPO_ORDENAR_FINANCEIRO").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Financeiro.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_FINANCEIRO").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_Financeiro.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Financeiro.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_Financeiro.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Same sequence for dgv_Acessos_Estoque, with named columns ending in _ESTOQUE.
            If dgv_Acessos_Estoque.IsCurrentCellDirty Or Ds_Estoque.HasChanges Then

                dgv_Acessos_Estoque.EndEdit()
                Dim Estoque As OleDb.OleDbCommandBuilder
                Estoque = New OleDb.OleDbCommandBuilder(Dt_Adapter_Estoque)
                Dim Alterados_4 As DataTable
                Alterados_4 = Ds_Estoque.Tables(0).GetChanges

                Dim II As Integer = 0

                For II = 0 To dgv_Acessos_Estoque.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_Estoque.Rows(II).Cells(9).Value) Then dgv_Acessos_Estoque.Rows(II).Cells(9).Value = 0
                    If Not IsNumeric(dgv_Acessos_Estoque.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value) Then dgv_Acessos_Estoque.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value = 0

                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_Estoque.Rows(II).Cells("DS_CAMPO_ORDENAR_ESTOQUE").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Estoque.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_ESTOQUE").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_Estoque.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Estoque.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_Estoque.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Same sequence for dgv_Acessos_Compras. Its named columns use the suffix _COMPRA,
            ' which is not the grid's own name.
            If dgv_Acessos_Compras.IsCurrentCellDirty Or Ds_Compras.HasChanges Then

                dgv_Acessos_Compras.EndEdit()
                Dim Compras As OleDb.OleDbCommandBuilder
                Compras = New OleDb.OleDbCommandBuilder(Dt_Adapter_Compras)
                Dim Alterados_5 As DataTable
                Alterados_5 = Ds_Compras.Tables(0).GetChanges

                Dim II As Integer = 0

                For II = 0 To dgv_Acessos_Compras.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_Compras.Rows(II).Cells(9).Value) Then dgv_Acessos_Compras.Rows(II).Cells(9).Value = 0
                    ' Looking up a column name the grid does not have throws. Because this suffix
                    ' differs from the grid name, renaming here is easy to get wrong, and the
                    ' exception would roll back every grid.
                    If Not IsNumeric(dgv_Acessos_Compras.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_COMPRA").Value) Then dgv_Acessos_Compras.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_COMPRA").Value = 0

                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_Compras.Rows(II).Cells("DS_CAMPO_ORDENAR_COMPRA").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Compras.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_COMPRA").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_Compras.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Compras.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_Compras.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Same sequence for dgv_Acessos_Gerenciador, but its named columns end in _EMPRESA
            ' rather than the grid's name.
            If dgv_Acessos_Gerenciador.IsCurrentCellDirty Or Ds_Gerenciador.HasChanges Then

                dgv_Acessos_Gerenciador.EndEdit()
                Dim Gerenciador As OleDb.OleDbCommandBuilder
                Gerenciador = New OleDb.OleDbCommandBuilder(Dt_Adapter_Gerenciador)
                Dim Alterados_6 As DataTable
                Alterados_6 = Ds_Gerenciador.Tables(0).GetChanges

                Dim II As Integer = 0

                For II = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_Gerenciador.Rows(II).Cells(9).Value) Then dgv_Acessos_Gerenciador.Rows(II).Cells(9).Value = 0
                    ' Both name lookups in this block, here and in the UPDATE below, must use the
                    ' _EMPRESA suffix.
                    If Not IsNumeric(dgv_Acessos_Gerenciador.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value) Then dgv_Acessos_Gerenciador.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value = 0

                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_Gerenciador.Rows(II).Cells("DS_CAMPO_ORDENAR_EMPRESA").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Gerenciador.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_EMPRESA").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_Gerenciador.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Gerenciador.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_Gerenciador.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Same sequence for dgv_Acessos_Contabilidade, with named columns ending in
            ' _CONTABILIDADE.
            If dgv_Acessos_Contabilidade.IsCurrentCellDirty Or Ds_Contabilidade.HasChanges Then

                dgv_Acessos_Contabilidade.EndEdit()
                Dim Contabilidade As OleDb.OleDbCommandBuilder
                Contabilidade = New OleDb.OleDbCommandBuilder(Dt_Adapter_Contabilidade)
                Dim Alterados_7 As DataTable
                Alterados_7 = Ds_Contabilidade.Tables(0).GetChanges

                Dim II As Integer = 0

                For II = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_Contabilidade.Rows(II).Cells(9).Value) Then dgv_Acessos_Contabilidade.Rows(II).Cells(9).Value = 0
                    If Not IsNumeric(dgv_Acessos_Contabilidade.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value) Then dgv_Acessos_Contabilidade.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value = 0

                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_Contabilidade.Rows(II).Cells("DS_CAMPO_ORDENAR_CONTABILIDADE").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Contabilidade.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_CONTABILIDADE").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_Contabilidade.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Contabilidade.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_Contabilidade.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Same sequence for dgv_Acessos_NFE, with named columns ending in _NFE.
            If dgv_Acessos_NFE.IsCurrentCellDirty Or Ds_NFE.HasChanges Then

                dgv_Acessos_NFE.EndEdit()
                Dim NFE As OleDb.OleDbCommandBuilder
                NFE = New OleDb.OleDbCommandBuilder(Dt_Adapter_NFE)
                Dim Alterados_8 As DataTable
                Alterados_8 = Ds_NFE.Tables(0).GetChanges

                Dim II As Integer = 0

                For II = 0 To dgv_Acessos_NFE.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_NFE.Rows(II).Cells(9).Value) Then dgv_Acessos_NFE.Rows(II).Cells(9).Value = 0
                    If Not IsNumeric(dgv_Acessos_NFE.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_NFE").Value) Then dgv_Acessos_NFE.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_NFE").Value = 0

                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_NFE.Rows(II).Cells("DS_CAMPO_ORDENAR_NFE").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_NFE.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_NFE").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_NFE.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_NFE.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_NFE.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Same sequence for dgv_Acessos_CTE, with named columns ending in _CTE.
            If dgv_Acessos_CTE.IsCurrentCellDirty Or Ds_CTE.HasChanges Then

                dgv_Acessos_CTE.EndEdit()
                Dim CTE As OleDb.OleDbCommandBuilder
                CTE = New OleDb.OleDbCommandBuilder(Dt_Adapter_CTE)
                Dim Alterados_9 As DataTable
                Alterados_9 = Ds_CTE.Tables(0).GetChanges

                Dim II As Integer = 0

                For II = 0 To dgv_Acessos_CTE.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_CTE.Rows(II).Cells(9).Value) Then dgv_Acessos_CTE.Rows(II).Cells(9).Value = 0
                    If Not IsNumeric(dgv_Acessos_CTE.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_CTE").Value) Then dgv_Acessos_CTE.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_CTE").Value = 0

                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_CTE.Rows(II).Cells("DS_CAMPO_ORDENAR_CTE").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_CTE.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_CTE").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_CTE.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_CTE.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_CTE.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Same sequence for dgv_Acessos_Administracao, with named columns ending in
            ' _ADMINISTRACAO.
            If dgv_Acessos_Administracao.IsCurrentCellDirty Or Ds_Administracao.HasChanges Then

                dgv_Acessos_Administracao.EndEdit()
                Dim Administracao As OleDb.OleDbCommandBuilder
                Administracao = New OleDb.OleDbCommandBuilder(Dt_Adapter_Administracao)
                Dim Alterados_10 As DataTable
                Alterados_10 = Ds_Administracao.Tables(0).GetChanges

                Dim II As Integer = 0

                For II = 0 To dgv_Acessos_Administracao.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_Administracao.Rows(II).Cells(9).Value) Then dgv_Acessos_Administracao.Rows(II).Cells(9).Value = 0
                    If Not IsNumeric(dgv_Acessos_Administracao.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value) Then dgv_Acessos_Administracao.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value = 0

                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_Administracao.Rows(II).Cells("DS_CAMPO_ORDENAR_ADMINISTRACAO").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Administracao.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_Administracao.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Administracao.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_Administracao.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Same sequence for dgv_Acessos_Exportacao, whose named columns end in _ARQUIVOS
            ' rather than the grid's name.
            If dgv_Acessos_Exportacao.IsCurrentCellDirty Or Ds_Exportacao.HasChanges Then

                dgv_Acessos_Exportacao.EndEdit()
                Dim Exportacao As OleDb.OleDbCommandBuilder
                Exportacao = New OleDb.OleDbCommandBuilder(Dt_Adapter_Exportacao)
                Dim Alterados_11 As DataTable
                Alterados_11 = Ds_Exportacao.Tables(0).GetChanges

                Dim II As Integer = 0

                For II = 0 To dgv_Acessos_Exportacao.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_Exportacao.Rows(II).Cells(9).Value) Then dgv_Acessos_Exportacao.Rows(II).Cells(9).Value = 0
                    ' The days and sort-field lookups in this block both use the _ARQUIVOS suffix.
                    If Not IsNumeric(dgv_Acessos_Exportacao.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value) Then dgv_Acessos_Exportacao.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value = 0

                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_Exportacao.Rows(II).Cells("DS_CAMPO_ORDENAR_ARQUIVOS").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Exportacao.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_ARQUIVOS").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_Exportacao.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Exportacao.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_Exportacao.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Same sequence for dgv_Acessos_Agricola, whose named columns end in _CEREAIS rather
            ' than the grid's name.
            If dgv_Acessos_Agricola.IsCurrentCellDirty Or Ds_Agricola.HasChanges Then

                dgv_Acessos_Agricola.EndEdit()
                Dim Agricola As OleDb.OleDbCommandBuilder
                Agricola = New OleDb.OleDbCommandBuilder(Dt_Adapter_Agricola)
                Dim Alterados_12 As DataTable
                Alterados_12 = Ds_Agricola.Tables(0).GetChanges

                Dim II As Integer = 0

                For II = 0 To dgv_Acessos_Agricola.RowCount - 1

                    If Not IsNumeric(dgv_Acessos_Agricola.Rows(II).Cells(9).Value) Then dgv_Acessos_Agricola.Rows(II).Cells(9).Value = 0
                    ' The days and sort-field lookups in this block both use the _CEREAIS suffix.
                    If Not IsNumeric(dgv_Acessos_Agricola.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value) Then dgv_Acessos_Agricola.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value = 0

                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET DS_CAMPO_ORDENAR = '" & Replace(Convert.ToString(dgv_Acessos_Agricola.Rows(II).Cells("DS_CAMPO_ORDENAR_CEREAIS").Value), "'", "''") & "', " +
                             "NR_DIAS_ALTERAR_DADOS = " & dgv_Acessos_Agricola.Rows(II).Cells("NR_DIAS_ALTERAR_DADOS_CEREAIS").Value & ", " +
                             "CD_CAMPO = " & dgv_Acessos_Agricola.Rows(II).Cells(9).Value & ", " +
                             "X_ACESSO = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(II).Cells(2).Value) & ", " +
                             "X_VISUALIZAR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(II).Cells(3).Value) & ", " +
                             "X_INCLUIR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(II).Cells(4).Value) & ", " +
                             "X_ALTERAR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(II).Cells(5).Value) & ", " +
                             "X_EXCLUIR = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(II).Cells(6).Value) & ", " +
                             "X_METODO = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(II).Cells(7).Value) & ", " +
                             "X_OCULTA_PESQUISA = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(II).Cells(8).Value) & ", " +
                             "X_HABILITA_CAMPOS = " & Convert.ToInt32(dgv_Acessos_Agricola.Rows(II).Cells(10).Value) & " WHERE " +
                             "CD_FORMULARIO = " & dgv_Acessos_Agricola.Rows(II).Cells(0).Value & " AND CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)

                Next

            End If

            ' Reached only when every block that ran completed without an exception. All the
            ' updates become permanent together at this point.
            CnBanco.CommitTrans()
            ' Cleared right after the commit. If Loading_Fim, the message box or Close throws
            ' afterwards, the catch block will not call RollbackTrans on a transaction that is
            ' already committed.
            Transacao_Aberta = False

            ' Loading_Fim runs after the commit, so the data is already saved when the success
            ' message appears.
            Loading_Fim(False)
            ' The message box uses the application title from My.Application.Info.Title as its
            ' caption.
            MsgBox("DADOS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            ' The form closes only on this success path. When the save fails, the form stays open
            ' with the user's edits, including any cells forced to 0 above.
            Me.Close()

        Catch ex As Exception
            ' Rolls back only while the flag shows an open transaction. It does nothing if
            ' BeginTrans itself failed or if the commit already happened.
            If Transacao_Aberta Then CnBanco.RollbackTrans()
            ' Trata_Erros receives the exception message, then a new line naming this handler,
            ' read through reflection as btn_Salvar_Click. The form's Name and Nothing are passed
            ' alongside.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
