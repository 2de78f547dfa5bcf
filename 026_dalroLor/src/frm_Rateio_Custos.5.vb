' Moves invoices between an available temporary table and a selected temporary table, then spreads
' the value typed in txt_VlRatear over the selected ones. Either grid can move a single row by
' double-click, and btn_Todos and btn_Nenhum move every row at once. Each handler copies rows into
' the target table and then deletes them from the source. It reloads the selected grid, builds one
' UPDATE per remaining row that sets VL_RATEADO, and runs them as one batch before reloading both
' grids. A row is always identified by the pair CD_ENTRADA and DS_ORIGEM.
#Region "Imports"
Imports dalroLor.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports System.ComponentModel
#End Region

Partial Public Class frm_Rateio_Custos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves every available row to the selected table and shares the value out in proportion to
    ''' each row's quantity cell rather than its value.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados."
            ' DoEvents lets the status bar repaint before the blocking database calls start.
            Application.DoEvents()

            Dim vl_Rateio As Double = 0.00

            ' Copying before deleting means the rows are already in the selected table when the
            ' source table is emptied.
            Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_RATEIO_FRETE_SELECIONADAS (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM)" &
                                           "SELECT                                         CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM FROM DBO.TMP_RATEIO_FRETE")
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE")

            ' The grid is reloaded before the loop so that the loop walks the rows now stored in
            ' the selected table.
            Call Carrega_Grid_Notas_Selecionadas()

            ' Per row, the share is txt_VlRatear / lbl_NrQuantidade × the cell at index 8: 300
            ' over a quantity of 30 gives 10 per unit, so a row holding 4 gets 40. Replace turns a
            ' culture decimal comma into the point SQL expects (12,5 becomes 12.5). DS_ORIGEM has
            ' its single quotes doubled.
            Dim nr_Linha As Integer = 0
            ' Gathers one UPDATE per row, separated by CRLF, so that a single Execute sends the
            ' whole batch.
            Dim ds_Sql_Update As String = ""

            'Atualiza Custo Variável
            For nr_Linha = 0 To dgv_Notas_Selecionadas.RowCount - 1

                'Seto Vl_Unitario e Quantidade Original
                Dim vl_Preco_Unitario As String = dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(8).Value

                'Calcula Una Coluna Diferente na maioria das Vezes
                vl_Rateio = ((CDbl(txt_VlRatear.Text) / CDbl(lbl_NrQuantidade.Text)) * CDbl(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(8).Value))

                'Monta Condições
                ds_Sql_Update = ds_Sql_Update & "UPDATE DBO.TMP_RATEIO_FRETE_SELECIONADAS SET VL_RATEADO = " & Replace(vl_Rateio, ",", ".") & " WHERE CD_ENTRADA = " & CLng(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(0).Value) & " AND DS_ORIGEM = '" & Replace(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(2).Value & "", "'", "''") & "'" & vbCrLf
            Next

            ' An empty grid leaves the string blank, and the Execute is then skipped.
            If Trim(ds_Sql_Update) <> "" Then
                Call ConexaoBd.CnBanco.Execute(ds_Sql_Update)
            End If
            ' Reloaded again so that the grid shows the VL_RATEADO values just written.
            Call Carrega_Grid_Notas_Selecionadas()

            'Limpa Variavel
            ds_Sql_Update = String.Empty

            Call Carrega_Grid_Notas()

        Catch ex As Exception
            ' A failed conversion or database call ends up here with the handler's name attached,
            ' and any later steps in the handler do not run.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of btn_Todos: every selected row goes back to the available table and the
    ''' selected table is emptied.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click

        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Dados."
            Application.DoEvents()

            Dim vl_Rateio As Double = 0.00

            Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_RATEIO_FRETE (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM)" &
                                           "SELECT                            CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM FROM DBO.TMP_RATEIO_FRETE_SELECIONADAS")
            ' The delete runs only after the copy, so the rows are never absent from both tables.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE_SELECIONADAS")

            ' After this reload, the loop below runs once for each row the selected grid still
            ' shows, with the same quantity-based formula as btn_Todos.
            Call Carrega_Grid_Notas_Selecionadas()

            Dim nr_Linha As Integer = 0
            Dim ds_Sql_Update As String = ""

            'Atualiza Custo Variável
            For nr_Linha = 0 To dgv_Notas_Selecionadas.RowCount - 1

                'Seto Vl_Unitario e Quantidade Original
                Dim vl_Preco_Unitario As String = dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(8).Value

                'Calcula Una Coluna Diferente na maioria das Vezes
                vl_Rateio = ((CDbl(txt_VlRatear.Text) / CDbl(lbl_NrQuantidade.Text)) * CDbl(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(8).Value))

                'Monta Condições
                ds_Sql_Update = ds_Sql_Update & "UPDATE DBO.TMP_RATEIO_FRETE_SELECIONADAS SET VL_RATEADO = " & Replace(vl_Rateio, ",", ".") & " WHERE CD_ENTRADA = " & CLng(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(0).Value) & " AND DS_ORIGEM = '" & Replace(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(2).Value & "", "'", "''") & "'" & vbCrLf
            Next

            ' With no rows, nothing is appended, and this check keeps a blank command from being
            ' executed.
            If Trim(ds_Sql_Update) <> "" Then
                Call ConexaoBd.CnBanco.Execute(ds_Sql_Update)
            End If
            Call Carrega_Grid_Notas_Selecionadas()

            ' Refreshes the available grid so that the returned rows appear.
            Call Carrega_Grid_Notas()

            'Limpa Variavel
            ds_Sql_Update = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Moves only the current row of the available grid into the selected table, then shares the
    ''' value again across all selected rows in proportion to their value.
    ''' </summary>
    Private Sub dgv_Notas_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Notas.DoubleClick
        Try

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados."
            Application.DoEvents()

            Dim vl_Rateio As Double = 0.00

            'Move Registros
            Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_RATEIO_FRETE_SELECIONADAS (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM)" &
                                           "SELECT                                         CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM FROM DBO.TMP_RATEIO_FRETE WHERE CD_ENTRADA = " & CLng(dgv_Notas.CurrentRow.Cells("CD_ENTRADA").Value) & " AND DS_ORIGEM = '" & Replace(dgv_Notas.CurrentRow.Cells("DS_ORIGEM").Value & "", "'", "''") & "'")
            ' The delete uses the same CD_ENTRADA and DS_ORIGEM filter as the insert, so only the
            ' row that was just copied is removed.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE WHERE CD_ENTRADA = " & CLng(dgv_Notas.CurrentRow.Cells("CD_ENTRADA").Value) & " AND DS_ORIGEM = '" & Replace(dgv_Notas.CurrentRow.Cells("DS_ORIGEM").Value & "", "'", "''") & "'")

            ' Each selected row is then recalculated, including rows that were selected earlier.
            Call Carrega_Grid_Notas_Selecionadas()

            Dim nr_Linha As Integer = 0
            Dim ds_Sql_Update As String = ""

            'Atualiza Custo Variável
            For nr_Linha = 0 To dgv_Notas_Selecionadas.RowCount - 1

                'Calcula Una Coluna Igual em todas as vezes

                vl_Rateio = CDbl(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(7).Value) / lbl_VlTotal_Selecionado.Text
                ' The line above takes the row's share of lbl_VlTotal_Selecionado, whose text VB
                ' converts to a number. With a row worth 200 and a total of 1000, the share is
                ' 0.2, and with 50 to share the row gets 10.
                vl_Rateio = CDbl(txt_VlRatear.Text) * vl_Rateio

                'Monta Condições
                ds_Sql_Update = ds_Sql_Update & "UPDATE DBO.TMP_RATEIO_FRETE_SELECIONADAS SET VL_RATEADO = " & Replace(vl_Rateio, ",", ".") & " WHERE CD_ENTRADA = " & CLng(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(0).Value) & " AND DS_ORIGEM = '" & Replace(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(2).Value & "", "'", "''") & "'" & vbCrLf
            Next

            ' Skips the batch when no selected rows remain.
            If Trim(ds_Sql_Update) <> "" Then
                Call ConexaoBd.CnBanco.Execute(ds_Sql_Update)
            End If

            ' Reloaded so that VL_RATEADO shows the new amounts.
            Call Carrega_Grid_Notas_Selecionadas()

            Call Carrega_Grid_Notas()

            'Limpa Variavel
            ds_Sql_Update = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ComFocus gets the form, the box and a prompt text.
    ''' </summary>
    Private Sub txt_VlRatear_GotFocus(sender As Object, e As EventArgs) Handles txt_VlRatear.GotFocus
        Call ComFocus(Me, txt_VlRatear, "Valor a Ratear.", 0)
    End Sub

    Private Sub txt_VlRatear_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlRatear.KeyPress
        ' The typed character is replaced by the code NumerosD returns, given the character and
        ' the text already in the box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlRatear_LostFocus(sender As Object, e As EventArgs) Handles txt_VlRatear.LostFocus
        Call SemFocus(Me, txt_VlRatear, 1)
    End Sub

    ''' <summary>
    ''' Checks the value to share whenever the box loses validation focus. It does not set e.Cancel,
    ''' so focus is always allowed to leave.
    ''' </summary>
    Private Sub txt_VlRatear_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlRatear.Validating
        Try

            ' CDbl throws on text that is not numeric, and the Catch handles that instead of the
            ' error provider.
            If CDbl(txt_VlRatear.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlRatear, "Valor a Ratear deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears the error icon set by an earlier invalid value.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlRatear, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Runs after both branches, so the fields are reformatted even when the value is zero
            ' or negative.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the current selected row back to the available table, then shares the value again by
    ''' value share over the rows still selected.
    ''' </summary>
    Private Sub dgv_Notas_Selecionadas_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Notas_Selecionadas.DoubleClick
        Try

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados."
            Application.DoEvents()

            Dim vl_Rateio As Double = 0.00

            'Move Registros
            Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_RATEIO_FRETE (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM)" &
                                           "SELECT                            CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM FROM DBO.TMP_RATEIO_FRETE_SELECIONADAS WHERE CD_ENTRADA = " & CLng(dgv_Notas_Selecionadas.CurrentRow.Cells(0).Value) & " AND DS_ORIGEM = '" & Replace(dgv_Notas_Selecionadas.CurrentRow.Cells(2).Value & "", "'", "''") & "'")
            ' Rows are addressed by grid index here: index 0 holds CD_ENTRADA and index 2 holds
            ' DS_ORIGEM, the same indexes the update loop uses.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE_SELECIONADAS WHERE CD_ENTRADA = " & CLng(dgv_Notas_Selecionadas.CurrentRow.Cells(0).Value) & " AND DS_ORIGEM = '" & Replace(dgv_Notas_Selecionadas.CurrentRow.Cells(2).Value & "", "'", "''") & "'")

            Call Carrega_Grid_Notas_Selecionadas()

            Dim nr_Linha As Integer = 0
            Dim ds_Sql_Update As String = ""

            'Atualiza Custo Variável
            For nr_Linha = 0 To dgv_Notas_Selecionadas.RowCount - 1

                'Calcula Una Coluna Igual em todas as vezes
                vl_Rateio = CDbl(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(7).Value) / lbl_VlTotal_Selecionado.Text
                ' Same proportion as in dgv_Notas_DoubleClick: the row's cell at index 7 divided
                ' by lbl_VlTotal_Selecionado, multiplied by the value to share.
                vl_Rateio = CDbl(txt_VlRatear.Text) * vl_Rateio

                'Monta Condições
                ds_Sql_Update = ds_Sql_Update & "UPDATE DBO.TMP_RATEIO_FRETE_SELECIONADAS SET VL_RATEADO = " & Replace(vl_Rateio, ",", ".") & " WHERE CD_ENTRADA = " & CLng(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(0).Value) & " AND DS_ORIGEM = '" & Replace(dgv_Notas_Selecionadas.Rows(nr_Linha).Cells(2).Value & "", "'", "''") & "'" & vbCrLf
            Next

            ' When the last selected row has just been removed, no UPDATE is built and this call
            ' is skipped.
            If Trim(ds_Sql_Update) <> "" Then
                Call ConexaoBd.CnBanco.Execute(ds_Sql_Update)
            End If

            ' Both grids are reloaded so that the moved row and the new amounts are shown.
            Call Carrega_Grid_Notas_Selecionadas()

            Call Carrega_Grid_Notas()

            'Limpa Variavel
            ds_Sql_Update = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
End Class
