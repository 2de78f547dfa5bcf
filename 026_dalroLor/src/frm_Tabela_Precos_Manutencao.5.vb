' Handles the code-lookup fields and the row-flagging buttons of the price-table maintenance form.
' The classification, sub-group, group and product code boxes are each checked on Validating. The
' check queries the database through CnBanco and Abrir_RecordSet. A match puts the description in
' a label; no match raises the main form's ErrorProvider and cancels validation. A configured key
' or the matching button opens a search form after setting frm_Nome. The select-all, select-none
' and clear buttons change only the current user's rows in TMP_TABELA_PRECOS_MANUTENCAO, keyed by
' Variaveis.Codigo_Usuario, and then call Carrega_Grid so the grid shows the table's new state.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frm_Tabela_Precos_Manutencao
    Inherits System.Windows.Forms.Form

    ' Mode passed to ComFocus: lookup hint.
    Private Const NumeroDecimalP As Byte = 1

    ' Mode passed to ComFocus/SemFocus: lookup hint / white back colour.
    Private Const NumeroInteiro As Byte = 1

#Region "Pontos de Pesquisa"


    ''' <summary>
    ''' The typed character's code is passed through Funcoes.Numeros, and the character it returns
    ''' replaces the key, so the box receives whatever that function maps the keystroke to.
    ''' </summary>
    Private Sub txt_Classificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_Classificacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, the lookup is skipped and the label
            ' and error icon stay as they are.
            If txt_Classificacao.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Only text that IsNumeric accepts is queried; anything else, including an empty box,
            ' goes to the Else branch, which accepts the field.
            If IsNumeric(txt_Classificacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                ' DoEvents lets the status bar text paint before the query blocks the UI thread.
                Application.DoEvents()
                Dim rs As New ADODB.Recordset
                Dim strSQL As String
                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count after
                    ' opening. A server-side forward-only cursor reports -1, which never equals 0,
                    ' so a missing code would reach the Else branch.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    strSQL = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_MATERIAIS_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text

                    ' Abrir_RecordSet receives the handler's name, the form name, the recordset
                    ' and the SQL; after it returns, the recordset is read through this With
                    ' block.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, strSQL)

                    strSQL = String.Empty
                    ' When no row matches, the error icon is shown and e.Cancel is set, which
                    ' keeps focus in the box until a valid code or a non-numeric value is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' On a match, the description fills the label and the error is cleared by
                        ' passing an empty message to Provider_Erro.
                        lbl_Classificacao.Text = .Fields.Item("DS_CLASSIFICACAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released here, so each validation opens a fresh
                    ' one and nothing is kept between lookups.
                    .Close()
                End With
                rs = Nothing
            Else
                ' Non-numeric input clears the description and the error, then returns without
                ' cancelling, so a blank field is accepted.
                lbl_Classificacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch ex As Exception
            ' Any exception, including a failed query, is reported through Trata_Erros with the
            ' handler name appended; e.Cancel stays unset, so focus may leave the box.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Classificacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Classificacao.Click
        Try
            ' frm_Nome is a shared variable set before the search opens. Its "_Classificacao"
            ' suffix makes it differ from the plain form name used by the group and sub-group
            ' searches and from the "_Produtos" value used by the product search.
            frm_Nome = Me.Name & "_Classificacao"
            ' Centra_Pesquisa receives the search form instance, a form-name string and two False
            ' flags.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Classificacao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", NumeroInteiro)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, NumeroInteiro)
    End Sub


    Private Sub txt_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' This box, like the group and product boxes, filters keystrokes through Funcoes.NumerosP,
        ' while the classification box uses Funcoes.Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_SubGrupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' Pressing the key held in Variaveis.Cd_Campo_Pesq calls the button handler directly,
            ' so the keyboard and the button open the same search with the same frm_Nome value.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_SubGrupo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            If txt_SubGrupo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_SubGrupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()
                Dim rs As New ADODB.Recordset
                Dim strSQL As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' A row must match the code and also have X_ATIVO = 1, so an inactive
                    ' sub-group is reported as not found.
                    strSQL = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO " &
                         "WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, strSQL)
                    strSQL = String.Empty


                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only DS_SUBGRUPO is read; CD_SUBGRUPO is selected but not used in this
                        ' handler.
                        lbl_SubGrupo.Text = .Fields.Item("DS_SUBGRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SubGrupo.Click
        Try
            ' The plain form name, with no suffix, is set before the sub-group search form opens.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, txt_Grupo, "Código do Grupo.", NumeroInteiro)
    End Sub


    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, NumeroInteiro)
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Grupo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()
                Dim rs As New ADODB.Recordset
                Dim strSQL As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Same pattern as the sub-group lookup, here against the group table; an
                    ' inactive group also lands in the not-found branch.
                    strSQL = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO " &
                              "WHERE CD_GRUPO = " & txt_Grupo.Text & " AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, strSQL)
                    strSQL = String.Empty


                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields.Item("DS_GRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Grupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ' The product box passes NumeroDecimalP on focus and NumeroInteiro on leave; both
        ' constants hold 1, so ComFocus and SemFocus receive the same value.
        ComFocus(Me, txt_Produto, "Código do Produto.", NumeroDecimalP)
    End Sub


    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, NumeroInteiro)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Product validation tests for non-empty text instead of IsNumeric, because the box
            ' may hold several codes.
            If txt_Produto.Text <> "" Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                ' The display combo is enabled as soon as the box is non-empty, before the codes
                ' are checked, so it stays enabled even when validation fails.
                cmb_ExibirProduto.Enabled = True
                Application.DoEvents()
                ' The pattern accepts one or more numbers separated by semicolons or commas, with
                ' optional spaces around each. A number is digits with an optional dot and
                ' decimals, or a dot followed by digits. For example " 10; 20,30 " and ".5" pass,
                ' while "10;" and "10-20" fail and are flagged before any query runs.
                If Not System.Text.RegularExpressions.Regex.IsMatch(txt_Produto.Text, "^ *([0-9]+\.?[0-9]*|\.[0-9]+)( *[;,] *([0-9]+\.?[0-9]*|\.[0-9]+))* *$") Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                End If
                Dim rs As New ADODB.Recordset
                Dim strSQL As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Semicolons become commas so the list fits SQL IN: "10; 20,30" becomes "IN
                    ' (10, 20,30 )". Only active materials match.
                    strSQL = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL IN (" & txt_Produto.Text.Replace(";", ",") & " ) AND  X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, strSQL)
                    strSQL = String.Empty

                    ' RecordCount is 0 only when none of the listed codes exists as an active
                    ' material; one match is enough to accept the whole list.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' With several matches, the label shows DS_MATERIAL from the first row
                        ' returned.
                        lbl_Produto.Text = .Fields.Item("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                ' An empty box clears the label, disables the display combo and accepts the field.
                lbl_Produto.Text = ""
                cmb_ExibirProduto.Enabled = False
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            ' The "_Produtos" suffix sets a frm_Nome value distinct from those of the other
            ' searches on this form.
            frm_Nome = Me.Name & "_Produtos"
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try

            ' An empty grid exits before anything is written, so the temporary table is left
            ' untouched.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()
            ' The text of cmb_Campos decides how rows are flagged; text that matches no case
            ' writes nothing, but the grid is still reloaded below.
            Dim selectedOption As String = cmb_Campos.Text

            Select Case selectedOption

                Case "REAJUSTAR EM %",
                         "REAJUSTAR EM VALOR",
                         "REAJUSTAR CUSTO EM %",
                         "REAJUSTAR CUSTO EM VALOR AGREGADO (ADIÇÃO E SUBTRAÇÃO VALOR ATUAL)",
                         "REAJUSTAR CUSTO EM VALOR DE/PARA",
                         "REAJUSTAR CUSTO X LUCRO %",
                         "REAJUSTAR CUSTO X LUCRO (VALOR)",
                         "% COMISSÃO",
                         "REAJUSTAR VALOR PARA",
                         "VL. MARGEM = % LUCRO ESTIMADO [CADASTRO PRODUTOS]",
                         "DESCONTO ADICIONAL [Ex: 10 + 5]",
                         "DESCONTO PROMOCIONAL [Ex: 5 + 10 + 5]"

                    ' For these options, one UPDATE flags every row of the current user, whatever
                    ' the grid currently shows.
                    CnBanco.Execute("UPDATE DBO.TMP_TABELA_PRECOS_MANUTENCAO " &
                                "SET X_ATUALIZAR = 1 " &
                                "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)
                ' This option writes each grid row's edited values back into the temporary table
                ' while flagging the row, so changes made in the grid are stored before the
                ' reload.
                Case "% COMISSÃO, VL. VENDA, VL. BASE TABELA, DESC. ADICIONAL, VL. MARGEM"
                    ' Each row is located by its CD_TABELA_PRECO and CD_ITEM cells plus the user
                    ' code, and each row runs its own UPDATE.
                    For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
                        ' CDbl turns each numeric cell into a number, and Replace swaps a decimal
                        ' comma for a dot, so SQL receives 12.5 whether the culture prints it as
                        ' "12,5" or "12.5". DS_DESCONTO_ADICIONAL has & "" appended so a null cell
                        ' becomes an empty string, and its single quotes are doubled. A null
                        ' numeric cell makes CDbl throw; the Catch reports the error, and rows
                        ' updated before it keep their new values.
                        CnBanco.Execute("UPDATE DBO.TMP_TABELA_PRECOS_MANUTENCAO " &
                                    "SET X_ATUALIZAR = 1, " &
                                         "PR_COMISSAO = " & Replace(CDbl(dgv_Pesquisa.Rows(i).Cells("PR_COMISSAO").Value), ",", ".") & ", " &
                                         "VL_UNITARIO = " & Replace(CDbl(dgv_Pesquisa.Rows(i).Cells("VL_UNITARIO").Value), ",", ".") & ", " &
                                         "VL_BASE_TABELA = " & Replace(CDbl(dgv_Pesquisa.Rows(i).Cells("VL_BASE_TABELA").Value), ",", ".") & ", " &
                                         "VL_MARGEM = " & Replace(CDbl(dgv_Pesquisa.Rows(i).Cells("VL_MARGEM").Value), ",", ".") & ", " &
                                         "DS_DESCONTO_ADICIONAL = '" & Replace(dgv_Pesquisa.Rows(i).Cells("DS_DESCONTO_ADICIONAL").Value & "", "'", "''") & "' " &
                                    "WHERE CD_TABELA_PRECO = " & dgv_Pesquisa.Rows(i).Cells("CD_TABELA_PRECO").Value & " AND " &
                                         "CD_ITEM = " & dgv_Pesquisa.Rows(i).Cells("CD_ITEM").Value & " AND " &
                                         "CD_USUARIO = " & Variaveis.Codigo_Usuario)
                    Next
            End Select
            ' Reloading from the table shows the new flags and values; it runs after every option,
            ' including unmatched ones.
            Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            ' The same empty-grid check as in the select-all handler avoids writing when nothing
            ' is listed.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' One statement clears X_ATUALIZAR on all of the current user's rows; no other column
            ' changes.
            CnBanco.Execute("UPDATE DBO.TMP_TABELA_PRECOS_MANUTENCAO " &
                                "SET X_ATUALIZAR = 0 " &
                                "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Only the current user's rows are deleted, so other users' working data stays in
            ' place.
            CnBanco.Execute("DELETE FROM DBO.TMP_TABELA_PRECOS_MANUTENCAO " &
                            "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)
            ' Type_Cast runs on the whole form before Carrega_Grid reloads from the now-empty user
            ' rows.
            Type_Cast(Me)
            Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_NCM_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NCM.GotFocus
        ' The NCM box passes NumeroDecimalP on focus and NumeroInteiro on leave; both constants
        ' hold 1.
        ComFocus(Me, txt_NCM, "Código NCM - Nomeclatura Comum do Mercosul.", NumeroDecimalP)
    End Sub

    Private Sub txt_NCM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NCM.KeyPress
        ' NCM keystrokes go through Funcoes.Letras with False instead of a number filter, and no
        ' Validating handler is attached to this box, so its text is never looked up.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub


    Private Sub txt_NCM_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NCM.LostFocus
        SemFocus(Me, txt_NCM, NumeroInteiro)
    End Sub


    Private Sub txt_Nome_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nome_Produto.GotFocus
        ComFocus(Me, txt_Nome_Produto, "Nome do Produto.", NumeroDecimalP)
    End Sub

    Private Sub txt_Nome_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nome_Produto.KeyPress
        ' The product-name box uses the same Funcoes.Letras filter as the NCM box and likewise has
        ' no lookup.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub


    Private Sub txt_Nome_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nome_Produto.LostFocus
        SemFocus(Me, txt_Nome_Produto, NumeroInteiro)
    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus
        ' The price-table box has only focus handlers here, with no keystroke filter or
        ' validation.
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", NumeroInteiro)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, NumeroInteiro)
    End Sub

#End Region


End Class
