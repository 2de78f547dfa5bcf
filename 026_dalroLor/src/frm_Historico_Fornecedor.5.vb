' Handles the filter fields of a supplier history form and loads two result grids from the
' database. The date and branch boxes are checked as they lose focus: the final date is compared
' with the initial date, and a numeric branch code is looked up so its description shows beside
' it. Adiantamentos and Transferencias each build a WHERE clause from the same filter fields
' (company, branch list, entity, date range). Each fills its own DataSet through Set_Data_Pesquisa
' and binds it to a grid and to the shared navigator bar. Transferencias also fills a second
' DataSet from the same query to show a single summed total row, and every handler passes its
' errors to Trata_Erros with the method name.
Imports ADODB
Imports System.Text.RegularExpressions

Partial Public Class frm_Historico_Fornecedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting e.Cancel in this handler keeps focus in the final date box until its text is
    ''' accepted.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try

            If Trim(Me.txt_DtFinal.Text) <> "" Then

                ' When Format_Data returns False the event is cancelled and the range comparison
                ' below is skipped.
                If Not Format_Data(Me.txt_DtFinal, Me.txt_DtFinal.Text) Then e.Cancel = True : Exit Sub

                '... testar informações dos campos para evitar erro de execução
                If IsDate(Me.txt_DtInicial.Text) AndAlso CDate(Me.txt_DtFinal.Text) < CDate(Me.txt_DtInicial.Text) Then
                    ' Only the error icon is shown here; e.Cancel stays False, so focus can still
                    ' leave the box with an initial date later than the final date.
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)

                Else

                    ' Both boxes are cleared so that an error shown earlier on the initial date
                    ' also goes away once the range is valid.
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else

                ' This branch is reached only for a blank box, so IsDate fails and the final date
                ' copies the initial date, giving a one-day range when the initial date is set.
                If Not IsDate(Me.txt_DtFinal.Text) Then
                    Me.txt_DtFinal.Text = Me.txt_DtInicial.Text
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ComFocus and SemFocus get the same box and the value 1, and ComFocus also gets the hint
    ''' text.
    ''' </summary>
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, Me.txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, Me.txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is passed to NumerosP by its character code, and the code it
        ' returns replaces the key that was pressed.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same branch search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then : btn_Filial_Click(sender, e) : End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' Validation is skipped while the box text equals txt_DescCampo.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text is looked up. Anything else, including a list such as "1;3" that
            ' the searches accept, clears the label and the error without cancelling.
            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                System.Windows.Forms.Application.DoEvents()

                Dim _Recordset As New Recordset
                With _Recordset

                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives a real RecordCount, which the zero-row test below
                    ' depends on.
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    ' The branch must belong to the current company, so a branch code that exists
                    ' only under another company counts as not found.
                    Dim _SQL_Txt As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Recordset, _SQL_Txt)

                    _SQL_Txt = String.Empty

                    ' With no matching row, focus stays in the box and the error icon explains
                    ' why.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        Me.lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed on both the found and not-found paths before it is
                    ' released.
                    .Close()

                    _Recordset = Nothing

                End With

            Else

                Me.lbl_Filial.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' The shared frm_Nome is set to this form's name before Centra_Pesquisa shows
            ' frm_PesqFilial.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub tab_Historicos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab_Historicos.Click
        Try
            ' SendKeys needs braces around named keys, so a description such as F5 from
            ' Busca_Descricao_Tecla is sent as "{F5}".
            If X_Abrir_Pesquisa Then SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the advance filter, reloads Ds_Adiantamentos and binds it to the advances grid and
    ''' the navigator.
    ''' </summary>
    Private Sub Adiantamentos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Adiantamentos."
            System.Windows.Forms.Application.DoEvents()

            Dim _WHR_Centro_Resultado As String = ""

            ' Every later condition is appended with AND, so this base condition limits the result
            ' to rows flagged as supplier advances.
            _WHR_Centro_Resultado = "(CD_ID > 0) AND (X_ADTO_FORNECEDOR = 1)"

            '.. antes de executar o filtro, verificar as condições 
            If Codigo_Usuario <> 0 Then
                ' A user code of 0 skips the company condition, so rows from every company are
                ' returned.
                _WHR_Centro_Resultado = _WHR_Centro_Resultado & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If

            If Trim(txt_Filial.Text) <> "" Then
                ' The pattern accepts only digits, semicolons and whitespace, so the text spliced
                ' into the clause below can only be a list of numbers.
                If Not Regex.IsMatch(txt_Filial.Text, "^[0-9;\s]+$") Then Throw New ArgumentException("Código de Filial inválido.")
                ' Each semicolon becomes another OR term, so "1;3" gives "(CD_FILIAL = 1 OR
                ' CD_FILIAL = 3)". The outer parentheses keep the OR terms from escaping the AND
                ' chain.
                _WHR_Centro_Resultado = _WHR_Centro_Resultado & " AND (CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            ' A non-numeric or empty entity box adds no entity condition.
            If IsNumeric(txt_Entidade.Text) Then
                _WHR_Centro_Resultado = _WHR_Centro_Resultado & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then '... pesquisar entre duas datas
                ' The range applies only when both dates are valid.
                ' Both bounds are midnight, so BETWEEN covers the final day only for values stored
                ' without a time of day.
                _WHR_Centro_Resultado = _WHR_Centro_Resultado & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim _Recordset As New Recordset

            Call Loading_Inicia(False)

            ' Clearing first stops rows from an earlier search from staying next to the new
            ' results.
            Me.Ds_Adiantamentos.Clear()

            Call Set_Data_Pesquisa("SELECT CD_EMPRESA, CD_FILIAL, CD_LCTO_TRANSFERENCIA, DT_LANCAMENTO, DS_CONTA_CORRENTE_ENTRADA, VL_ENTRADA, DS_CONTA_CORRENTE_SAIDA, VL_SAIDA, DS_REFERENTE " & _
                               "FROM DBO.SEL_ENTIDADES_ADIANTAMENTOS " & _
                               "WHERE (" & _WHR_Centro_Resultado & ")", Me.Ds_Adiantamentos, "SEL_ENTIDADES_ADIANTAMENTOS", 0)

            Me.Bs_Adiantamentos.DataSource = Me.Ds_Adiantamentos
            Me.Bs_Adiantamentos.DataMember = Me.Ds_Adiantamentos.Tables("SEL_ENTIDADES_ADIANTAMENTOS").TableName

            ' nav_Bar is shared with the transfers grid, so it follows whichever search ran last.
            Me.nav_Bar.BindingSource = Me.Bs_Adiantamentos

            Me.dgv_Adiantamento.DataSource = Bs_Adiantamentos

            Call Loading_Fim(False)

            Dim _SQL_Txt As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Transferencias()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transferências."
            System.Windows.Forms.Application.DoEvents()

            ' Same filter order as Adiantamentos, but the base condition only needs a positive
            ' CD_TRANSFERENCIA.
            Dim _WHR_ As String = "(CD_TRANSFERENCIA > 0)"

            '.. antes de executar o filtro, verificar as condições 
            If Codigo_Usuario <> 0 Then
                _WHR_ = _WHR_ & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If

            If IsNumeric(txt_Entidade.Text) Then
                _WHR_ = _WHR_ & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            If Trim(txt_Filial.Text) <> "" Then
                If Not Regex.IsMatch(txt_Filial.Text, "^[0-9;\s]+$") Then Throw New ArgumentException("Código de Filial inválido.")
                _WHR_ = _WHR_ & " AND (CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            ' Same rule as for advances: the range applies only when both dates are valid, with
            ' both bounds at midnight.
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then '... pesquisar entre duas datas
                _WHR_ = _WHR_ & " AND (" & "DT_TRANSFERENCIA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim _Recordset As New Recordset
            Dim _SQL_Txt As String = ""

            Call Loading_Inicia(False)

            ' Cleared for the same reason as Ds_Adiantamentos, before the new fill.
            Me.Ds_Transferencias.Clear()

            _SQL_Txt = "SELECT CD_EMPRESA, CD_FILIAL, DS_ORIGEM, CD_TRANSFERENCIA, NR_DOCUMENTO, NR_CHEQUE, DT_TRANSFERENCIA, VL_TRANSFERENCIA, DS_CONTA_CORRENTE_SAIDA, DS_CONTA_CORRENTE_ENTRADA " & _
                       "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " & _
                       "WHERE (" & _WHR_ & ")"

            Call Set_Data_Pesquisa(_SQL_Txt, Me.Ds_Transferencias, "SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", 0)

            Me.Bs_Transferencias.DataSource = Me.Ds_Transferencias
            Me.Bs_Transferencias.DataMember = Me.Ds_Transferencias.Tables("SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS").TableName

            Me.nav_Bar.BindingSource = Me.Bs_Transferencias

            Me.dgv_Tranferencias.DataSource = Me.Bs_Transferencias

            Call Loading_Fim(False)

            Dim _OleDb_Conexao As New OleDb.OleDbDataAdapter(_SQL_Txt, CnBanco.ConnectionString)
            Dim _Ds_Totais As New DataSet
            Dim _Bs_Totais As New BindingSource

            ' The totals come from a separate DataSet, so adding the sum row later leaves the
            ' detail grid's data unchanged.
            Call Set_Data_Pesquisa(_SQL_Txt, _Ds_Totais, "SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", 0)

            _Bs_Totais.DataSource = _Ds_Totais
            _Bs_Totais.DataMember = _Ds_Totais.Tables("SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS").TableName

            Me.dgv_Total_Tranferencias.DataSource = _Bs_Totais

            ' With no rows the sum would be DBNull and CDbl would fail, so the total row is added
            ' only when data exists.
            If Me.dgv_Total_Tranferencias.RowCount > 0 Then

                '... adicionar uma linha no dataset do Totalizador e apresentar abaixo
                Dim _Tabela_Sum As DataTable = _Ds_Totais.Tables("SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS")
                Dim _Linha_Sum As DataRow = _Tabela_Sum.NewRow()

                ' The sum is computed before the new row is added, so the total is not counted in
                ' itself. Every other column of the total row stays empty.
                _Linha_Sum("VL_TRANSFERENCIA") = CDbl(_Ds_Totais.Tables("SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS").Compute("Sum(VL_TRANSFERENCIA)", ""))

                _Tabela_Sum.Rows.Add(_Linha_Sum)

                ' The grid is rebound straight to the table, so the new row appears as its last
                ' row.
                Me.dgv_Total_Tranferencias.DataSource = _Tabela_Sum

                Me.dgv_Total_Tranferencias.CurrentCell = Nothing

                ' Every row but the last is hidden. For example, three detail rows plus the total
                ' make four rows, and indexes 0 to 2 are hidden, leaving only the total.
                For X = 0 To Me.dgv_Total_Tranferencias.Rows.Count - 2
                    Me.dgv_Total_Tranferencias.Rows(X).Visible = False
                Next
                ' Scrolling to the last row keeps the single visible total row in view.
                Me.dgv_Total_Tranferencias.FirstDisplayedScrollingRowIndex = Me.dgv_Total_Tranferencias.RowCount - 1

                _SQL_Txt = String.Empty

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
