' Handles the input, validation and grid-editing events of a commission maintenance form. Typed
' characters are passed through shared filter helpers. The date and seller boxes are checked on
' Validating. Edits in the grid keep each row's commission percentage and amount consistent and
' write both to a temporary table keyed by the current user. Choosing an item in cmb_Campos sets
' the form-level Tipo_Dados from the column's DATA_TYPE in INFORMATION_SCHEMA, and txt_Para's
' KeyPress picks its filter from that value, so a field should be chosen before typing in
' txt_Para. The search and print buttons store this form's name in shared variables before opening
' the shared dialogs.
Imports System.ComponentModel
Imports ADODB
Partial Public Class frm_Comissao_Manutencao
    Inherits System.Windows.Forms.Form

    Private Sub txt_Para_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Para.KeyPress
        Try
            ' Tipo_Dados comes from cmb_Campos_SelectedIndexChanged. "varchar" leaves the key
            ' unchanged, while any type not listed gets the same Letras call as "bit".
            Select Case Tipo_Dados
                Case "varchar"
                Case "decimal", "numeric"
                    ' Only the decimal filter also receives the focused control's current text, so
                    ' NumerosD can judge the key against what is already typed; the other filters
                    ' get only the key code.
                    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
                Case "bit"
                    e.KeyChar = Letras(e.KeyChar, False)
                Case "int"
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Para_LostFocus(sender As Object, e As EventArgs) Handles txt_Para.LostFocus
        SemFocus(Me, txt_Para, 1)
    End Sub

    Private Sub txt_Para_Validating(sender As Object, e As CancelEventArgs) Handles txt_Para.Validating
        Formata_Campos()
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        ' Cleared first so a value typed for the previous field is not kept under a new data type
        ' and length limit.
        txt_Para.Text = ""

        Dim Campo As String = cmb_Campos.Text
        ' Captions are mapped to column names, and a caption that matches no case is used as the
        ' column name itself. Each "em"/"Para" pair maps to one column, so both captions get the
        ' same data type.
        Select Case cmb_Campos.Text
            Case "Vendedor"
                Campo = "CD_VENDEDOR"
            Case "Percentual Comissão em"
                Campo = "PR_COMISSAO"
            Case "Percentual Comissão Para"
                Campo = "PR_COMISSAO"
            Case "Valor da Comissão em "
                Campo = "VL_COMISSAO"
            Case "Valor da Comissão Para"
                Campo = "VL_COMISSAO"
        End Select

        ' Single quotes are doubled so the column name stays inside the SQL string literal. The
        ' type is read from TBL_NOTAS_FATURAMENTO_ITENS' schema.
        Tipo_Dados = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DATA_TYPE", "INFORMATION_SCHEMA.COLUMNS", "TABLE_NAME = 'TBL_NOTAS_FATURAMENTO_ITENS' AND COLUMN_NAME = '" + Replace(Campo, "'", "''") + "'", "", "")

        ' A bit field takes a single character; every other type gets 32767, which is the TextBox
        ' default maximum.
        Select Case Tipo_Dados
            Case "bit"
                txt_Para.MaxLength = 1
            Case Else
                txt_Para.MaxLength = 32767
        End Select
    End Sub

    Private Sub cmb_Campos_SelectedCommited(sender As Object, e As EventArgs) Handles cmb_Campos.SelectionChangeCommitted
        ' Committing a choice moves focus to the next control as if Tab had been pressed.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub dgv_Pesquisa_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit
        Try
            ' Only rows flagged X_ATUALIZAR are recalculated; on any other row the edit is left as
            ' typed and nothing is written.
            If dgv_Pesquisa.CurrentRow.Cells("X_ATUALIZAR").Value = False Then
                Exit Sub
            End If

            ' The values are held as strings that default to "0". A null cell keeps the default
            ' and non-numeric text is reset to 0 below, so the CDbl calls that follow never see
            ' DBNull.
            Dim Vl_Comissao As String = "0", Pr_Comissao As String = "0", Vl_Total As String = "0"

            If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("VL_COMISSAO").Value) Then
                Vl_Comissao = dgv_Pesquisa.CurrentRow.Cells("VL_COMISSAO").Value
            End If

            If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("PR_COMISSAO").Value) Then
                Pr_Comissao = dgv_Pesquisa.CurrentRow.Cells("PR_COMISSAO").Value
            End If

            If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("VL_TOTAL").Value) Then
                Vl_Total = dgv_Pesquisa.CurrentRow.Cells("VL_TOTAL").Value
            End If

            If Not IsNumeric(Vl_Comissao) Then Vl_Comissao = 0
            If Not IsNumeric(Pr_Comissao) Then Pr_Comissao = 0
            If Not IsNumeric(Vl_Total) Then Vl_Total = 0

            ' Both branches can run on one edit, except an edit to PR_COMISSAO, which skips the
            ' second. Vl_Comissao still holds the value read before
            ' this branch rewrote the cell, so when both are positive the second UPDATE is the one
            ' left in the table.
            If CDbl(Pr_Comissao) > 0 Then
                ' Amount is percentage times total, rounded to two places: Pr_Comissao 5 and
                ' Vl_Total 1234.56 give 61.728, stored as 61.73.
                dgv_Pesquisa.CurrentRow.Cells("VL_COMISSAO").Value = Math.Round(CDbl(Pr_Comissao) / 100 * CDbl(Vl_Total), 2)

                ' Replace swaps a comma decimal separator for a dot so the number forms a valid
                ' SQL literal under a culture that writes commas. The row is matched on CD_ID
                ' together with the current user's code, so only this user's copy of the row is
                ' changed.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO SET" &
                                          " VL_COMISSAO = " + Replace(CDbl(dgv_Pesquisa.CurrentRow.Cells("VL_COMISSAO").Value), ",", ".") +
                                          ", PR_COMISSAO = " + Replace(CDbl(Pr_Comissao), ",", ".") +
                                          ",X_ATUALIZAR = 1" &
                                          " WHERE CD_ID = " & dgv_Pesquisa.CurrentRow.Cells("CD_ID").Value &
                                          " AND CD_USUARIO  = " & Codigo_Usuario)
            End If

            ' Percentage is amount over total times 100: Vl_Comissao 50 and Vl_Total 1000 give 5.
            ' A zero total gives 0 instead of dividing by zero.
            If CDbl(Vl_Comissao) > 0 AndAlso dgv_Pesquisa.Columns(e.ColumnIndex).Name <> "PR_COMISSAO" Then
                dgv_Pesquisa.CurrentRow.Cells("PR_COMISSAO").Value = If(CDbl(Vl_Total) = 0, 0, Math.Round(CDbl(Vl_Comissao) / CDbl(Vl_Total) * 100, 2))

                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MANUTENCAO_COMISSAO_FATURAMENTO SET" &
                                          " VL_COMISSAO = " + Replace(CDbl(Vl_Comissao), ",", ".") +
                                          ", PR_COMISSAO = " + Replace(CDbl(dgv_Pesquisa.CurrentRow.Cells("PR_COMISSAO").Value), ",", ".") +
                                          ",X_ATUALIZAR = 1" &
                                          " WHERE CD_ID = " & dgv_Pesquisa.CurrentRow.Cells("CD_ID").Value &
                                          " AND CD_USUARIO  = " & Codigo_Usuario)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        ' The date boxes filter keys with the same Numeros call used for numeric fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try
            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then
                ' An invalid date cancels validation, so focus stays in the box.
                If Not Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' An empty final date takes the initial date. If the final date is already
                    ' filled, the final box's own validation compares the two and sets the error
                    ' icons. It returns straight away so the icons are not cleared below.
                    If Trim(txt_DtEmissao_Final.Text) = "" Then
                        txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                    Else
                        txt_DtEmissao_Final_Validating(Me, e)
                        Exit Sub
                    End If
                End If
            Else
                ' Clearing the initial date also clears the final date, so the range is removed as
                ' a whole.
                txt_DtEmissao_Final.Text = ""
            End If

            ' Reached only when the initial date is empty or the final date was just copied from
            ' it, so no range error can remain.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.GotFocus
        ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.LostFocus
        SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Final_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try
            If Trim(txt_DtEmissao_Final.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    If Trim(txt_DtEmissao_Inicial.Text) = "" Then
                        ' An empty initial date is filled from the final one before they are
                        ' compared, so CDate always gets two dates.
                        txt_DtEmissao_Inicial.Text = txt_DtEmissao_Final.Text
                    End If

                    ' Equal dates are accepted. An inverted range only shows the error icon and
                    ' does not set e.Cancel, so focus may still leave the box.
                    If CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' If the box holds only blanks, it takes the initial date's text, which may itself
                ' be empty.
                If Not IsDate(txt_DtEmissao_Final.Text) Then txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            ' Non-numeric text, including empty, clears the seller name and the error instead of
            ' querying.
            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim Rst_Vendedor As New Recordset
                Dim Sql As String

                With Rst_Vendedor
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is used so RecordCount reports the real row count. A
                    ' server-side forward-only cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' CLng then CStr turns the code into a plain integer literal, for example
                    ' "007" becomes 7. DS_FILIAIS_ACESSO passes if it is null, equals the branch
                    ' code, or holds that code as the first, middle or last item of a
                    ' semicolon-separated list. Get_Filtro_Entidade_Filial appends further
                    ' conditions.
                    Sql = "SELECT DS_ENTIDADE, PR_COMISSAO, CD_ALMOXARIFADO, DS_ALMOXARIFADO" &
                          " FROM DBO.SEL_VENDEDORES_PESQUISA_SIMPLIFICADA" &
                          " WHERE CD_ENTIDADE = " & CStr(CLng(txt_Vendedor.Text)) &
                          " AND X_VENDEDOR = 1" &
                          " AND (DS_FILIAIS_ACESSO IS NULL" &
                          " OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "'" &
                          " OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%'" &
                          " OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" &
                          Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Vendedor, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a valid seller code is entered.
                        e.Cancel = True
                    Else
                        ' The first returned row supplies the seller's name; the other selected
                        ' columns are not used here.
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst_Vendedor = Nothing
                End With
            Else
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            ' frm_Nome records this form as the caller, so the shared search form knows where to
            ' return its selection.
            frm_Nome = Me.Name

            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Espelho_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Espelho.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            frm_Chamou = Me.Name

            ' The print-settings dialog is shown before the report formula is set and the report
            ' is opened.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to the current user's rows in the temporary table, using the same
            ' CD_USUARIO key as the grid's UPDATE statements.
            Ds_Formula_Relatorio = "{SRE_TMP_MANUTENCAO_COMISSAO_FATURAMENTO.CD_USUARIO} = " & Codigo_Usuario

            Centra_Relatorio("rel_ComissaoManutencao.lay", "Manutenção de Comissões.", "Manutenção de Comissão", Nothing, "", 0)

            ' The status text is reset only after the report call returns; an exception leaves the
            ' "Aguarde..." text in place.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Servico_Click(sender As Object, e As EventArgs) Handles btn_Servico.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            Select Case e.KeyCode
                ' Pressing the key held in Cd_Campo_Pesq opens the service search, the same as
                ' clicking the button.
                Case Cd_Campo_Pesq
                    btn_Servico_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Servico.KeyPress
        ' Service codes go through NumerosP, a different filter from the one used by the seller
        ' and date boxes.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
