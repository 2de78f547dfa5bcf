' Manages the items of a loaded accounting table: it validates history and company codes against
' the database, saves an item as an INSERT or an UPDATE, deletes items and moves between them in
' the grid. A table counts as loaded only while lbl_Cod holds a number, and most handlers do
' nothing until then. Whether lbl_Item holds a number decides between inserting and updating.
' Codigo_Pesquisado is always set before Get_Tabela_Configuracoes runs. The navigator buttons only
' record a direction in Calcular_Indice, and the grid's RowValidating handler reads it and then
' clears it.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Repositorio

Partial Public Class frm_Tabela_Contabil
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validating handler for the history code. An empty box gets an error icon but does not
    ''' cancel, so focus can still leave. A code that is not found cancels, so focus stays in the
    ''' box.
    ''' </summary>
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try

            ' With no numeric table code there is nothing to attach the history to, so no check
            ' runs.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If txt_Historico.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "O Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Historico.Text = ""
                Exit Sub
            End If

            ' When the text equals txt_DescCampo, the lookup is skipped and the label and error
            ' icon are left unchanged.
            If txt_Historico.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text is looked up, so the number can be placed straight into the SQL.
            ' Non-numeric text takes the Else branch, which clears the description and the error
            ' without cancelling.
            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rst_Consulta As New Recordset, strSQL As String
                With rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side ADO cursor reports a real RecordCount, which the test below
                    ' depends on; a server-side forward-only cursor would report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only active histories (X_ATIVO = 1) match. An inactive code therefore gets
                    ' the same "not found" result as an unknown one.
                    strSQL = "SELECT DS_HISTORICO" & _
                             " FROM DBO.TBL_CONTABIL_HISTORICO" & _
                             " WHERE CD_HISTORICO = " & txt_Historico.Text & _
                             " AND X_ATIVO = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Consulta, strSQL)
                End With

                strSQL = String.Empty
                If rst_Consulta.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the box until the user enters an active code or
                    ' non-numeric text.
                    e.Cancel = True
                Else
                    lbl_Historico.Text = rst_Consulta.Fields("DS_HISTORICO").Value
                    ' An empty message clears any error icon left by an earlier failed check on
                    ' this box.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If
                rst_Consulta.Close()
                rst_Consulta = Nothing
            Else
                lbl_Historico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
        ' frm_Nome is set before the search form opens, so the value is already in place when that
        ' form is shown.
        frm_Nome = Me.Name & "_Historicos"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
    End Sub

    ''' <summary>
    ''' Prepares the fields for a new item, but only while a table is loaded. Clearing lbl_Item
    ''' makes it non-numeric, so the next SalvarConfiguracao takes the INSERT branch.
    ''' </summary>
    Private Sub ConfigurarCamposNovaConfiguracao()
        If IsNumeric(lbl_Cod.Text) Then
            txt_Conta_Credito.Enabled = True
            cmb_Origem_Credito.Enabled = True
            txt_Conta_Debito.Enabled = True
            cmb_Origem_Debito.Enabled = True
            txt_Historico.Enabled = True
            btn_Historico.Enabled = True
            btn_Conta_Credito.Enabled = True
            btn_Conta_Debito.Enabled = True
            If txt_Conta_Credito.Enabled Then
                lbl_Item.Text = ""
                txt_Conta_Credito.Text = ""
                ' When the origin combos actually change to index 0, their SelectedIndexChanged
                ' handlers run and disable the account boxes again. If an origin was already 0, no
                ' event fires and its box stays enabled.
                cmb_Origem_Credito.SelectedIndex = 0
                txt_Conta_Debito.Text = ""
                cmb_Origem_Debito.SelectedIndex = 0
                txt_Historico.Text = ""
                txt_Conta_Debito.Focus()
            End If
        End If
    End Sub

    Private Sub btn_Novo_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo_Item.Click
        ConfigurarCamposNovaConfiguracao()
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row. The item code and row index are stored first because
    ''' Get_Tabela_Configuracoes reads Codigo_Pesquisado. An empty grid exits before CurrentRow is
    ''' touched.
    ''' </summary>
    Private Sub dgv_Itens_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Get_Tabela_Configuracoes()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order before saving: the other-company check, the required fields,
    ''' then any error icon on the form. After the save, the item and the grid are reloaded.
    ''' </summary>
    Private Sub SalvarConfiguracao()
        Try
            ' When Existe_Cadastro_Outra_Empresa returns True, the save is refused before any
            ' field is checked.
            If Existe_Cadastro_Outra_Empresa() Then
                MsgBox("Alteração de contabilização múltipla não permitida devido há cadastro de outra Empresa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' Account codes are required only when multiple accounting is at index 0 and the
            ' origin is 1. Origin 1 is the only origin that enables an account box.
            If cmb_Multipla_Contabilizacao.SelectedIndex = 0 Then
                If (cmb_Origem_Credito.SelectedIndex = 1 And Not IsNumeric(txt_Conta_Credito.Text)) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Código do Conta Crédito é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
                If (cmb_Origem_Debito.SelectedIndex = 1 And Not IsNumeric(txt_Conta_Debito.Text)) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Código do Conta Débito é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' The history code is required in every mode. Trim makes a box holding only spaces
            ' count as empty.
            If Trim(txt_Historico.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Error icons raised here, or earlier by the Validating handlers, stop the save. Focus
            ' then moves to a field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            Dim str_CdItem As String
            ' Reads the highest CD_ITEM of this table (TOP 1 with ORDER BY CD_ITEM DESC). The
            ' value is fetched on every save, but only the INSERT branch uses it.
            str_CdItem = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ITEM", "TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO", "CD_TABELA_CONTABIL = " & lbl_Cod.Text, "TOP 1 CD_ITEM", "ORDER BY CD_ITEM DESC")
            If Not IsNumeric(lbl_Item.Text) Then
                ' A table with no items returns a non-numeric value, which becomes 0, so the first
                ' item is numbered 1. With items 1, 2 and 5, the result is 5 and the new item
                ' becomes 6.
                If Not IsNumeric(str_CdItem) Then str_CdItem = 0
                ' The column list and the value list are built side by side. An account column
                ' appears only when its box holds a number, so an empty account is left out of the
                ' INSERT rather than written as NULL. Origins are stored as combo indexes.
                ' CD_EMPRESA is filled only when multiple accounting is at index 1. The rule text
                ' has its quotes doubled.
                CnBanco.Execute("INSERT INTO TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO (CD_TABELA_CONTABIL , CD_ITEM,                             " & IIf(IsNumeric(txt_Conta_Debito.Text), "CD_CONTA_DEBITO,", "") & _
                                "           CD_ORIGEM_DEBITO,                          " & IIf(IsNumeric(txt_Conta_Credito.Text), "CD_CONTA_CREDITO,", "") & _
                                "           CD_ORIGEM_CREDITO,                              CD_HISTORICO_PADRAO,          CD_EMPRESA,                                     DS_REGRA) VALUES " & _
                                String.Format("({0} ,", lbl_Cod.Text) & str_CdItem + 1 & "," & _
                                         IIf(IsNumeric(txt_Conta_Debito.Text), (txt_Conta_Debito.Text & ","), "") & cmb_Origem_Debito.SelectedIndex & "," & _
                                         IIf(IsNumeric(txt_Conta_Credito.Text), (txt_Conta_Credito.Text & ","), "") & cmb_Origem_Credito.SelectedIndex & "," & _
                                         IIf(IsNumeric(txt_Historico.Text), txt_Historico.Text, "NULL") & "," & _
                                         IIf(cmb_Multipla_Contabilizacao.SelectedIndex = 1, Codigo_Empresa, "NULL") & "," & _
                                         IIf(Trim(txt_Regra_Contabil.Text).Length > 0, "'" & Replace(txt_Regra_Contabil.Text, "'", "''") & "'", "NULL") & ")")
                ' The item number just inserted, so lbl_Item now holds a number and the next save
                ' of this item takes the UPDATE branch.
                lbl_Item.Text = str_CdItem + 1
            Else
                ' Unlike the INSERT, the UPDATE writes every column and sets NULL explicitly for a
                ' non-numeric account or history. The row is matched on the table code and
                ' lbl_Item.
                CnBanco.Execute("UPDATE TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO " & _
                                "SET CD_CONTA_DEBITO = " & IIf(IsNumeric(txt_Conta_Debito.Text), txt_Conta_Debito.Text, "NULL") & _
                                ", CD_ORIGEM_DEBITO = " & cmb_Origem_Debito.SelectedIndex & _
                                ", CD_CONTA_CREDITO = " & IIf(IsNumeric(txt_Conta_Credito.Text), txt_Conta_Credito.Text, "NULL") & _
                                ", CD_ORIGEM_CREDITO = " & cmb_Origem_Credito.SelectedIndex & _
                                ", CD_HISTORICO_PADRAO = " & IIf(IsNumeric(txt_Historico.Text), txt_Historico.Text, "NULL") & _
                                ", CD_EMPRESA = " & IIf(cmb_Multipla_Contabilizacao.SelectedIndex = 1, Codigo_Empresa, "NULL") & _
                                ", DS_REGRA = " & IIf(Trim(txt_Regra_Contabil.Text).Length > 0, "'" & Replace(txt_Regra_Contabil.Text, "'", "''") & "'", "NULL") & _
                                " WHERE CD_TABELA_CONTABIL = " & lbl_Cod.Text & _
                                " AND CD_ITEM = " & lbl_Item.Text)
            End If
            ' Relies on lbl_Item holding a number; text that does not convert throws and ends in
            ' the handler below. Item 4 reloads item 4.
            Codigo_Pesquisado = lbl_Item.Text
            ' Corrigir_Sequencia runs after a save only when multiple accounting is at index 1.
            If cmb_Multipla_Contabilizacao.SelectedIndex = 1 Then
                Corrigir_Sequencia()
            End If
            ' The saved item is reloaded through Codigo_Pesquisado before the grid is refreshed.
            Get_Tabela_Configuracoes()
            Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar_Item.Click
        ' ValidarRegraCustoAgregadoCamposDeOrigem runs on every click before the save. Its outcome
        ' is not checked here, so SalvarConfiguracao runs either way.
        ValidarRegraCustoAgregadoCamposDeOrigem()
        SalvarConfiguracao()
    End Sub

    ''' <summary>
    ''' Deletes the item whose code is in lbl_Item_Cd_Item. Atualiza_Item, Corrigir_Sequencia and
    ''' Carrega_Grid then run in that order. If rows remain, item code 1 is loaded.
    ''' </summary>
    Private Sub btn_Excluir_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir_Item.Click
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' Answering No leaves the database untouched.
            If MsgBox("Confirma Exclusão do Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO" & _
                            " WHERE CD_TABELA_CONTABIL = " & lbl_Cod.Text & _
                            " AND CD_ITEM = " & lbl_Item_Cd_Item.Text)
            Atualiza_Item()
            Corrigir_Sequencia()
            Carrega_Grid()
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = 1
                Get_Tabela_Configuracoes()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Origin 1 is the only value that enables the debit account. Any other origin clears the code,
    ''' its description and its error icon, then disables the box. A code left over from before is
    ''' therefore never saved.
    ''' </summary>
    Private Sub cmb_Origem_Debito_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Origem_Debito.SelectedIndexChanged
        Select Case cmb_Origem_Debito.SelectedIndex
            Case 1
                txt_Conta_Debito.Enabled = True
                btn_Conta_Debito.Enabled = True
            Case Else
                txt_Conta_Debito.Text = ""
                lbl_Conta_Debito.Text = ""
                txt_Conta_Debito.Enabled = False
                btn_Conta_Debito.Enabled = False
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors the debit handler for the credit side: only origin 1 enables the account, and any
    ''' other origin clears and disables it.
    ''' </summary>
    Private Sub cmb_Origem_Credito_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Origem_Credito.SelectedIndexChanged
        Select Case cmb_Origem_Credito.SelectedIndex
            Case 1
                txt_Conta_Credito.Enabled = True
                btn_Conta_Credito.Enabled = True
            Case Else
                txt_Conta_Credito.Text = ""
                lbl_Conta_Credito.Text = ""
                txt_Conta_Credito.Enabled = False
                btn_Conta_Credito.Enabled = False
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
        End Select
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change log is opened only for a loaded table.
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    Private Sub btn_Regra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Regra_Contabil.Click
        ' frm_Chamou is set before frm_Regra opens, so the value is already in place when that
        ' form is shown.
        frm_Chamou = Me.Name & "_Regra_Valor_Contabil"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub cmb_Multipla_Contabilizacao_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Multipla_Contabilizacao.SelectedIndexChanged
        ' Changes made while btn_Salvar is disabled leave every control's enabled state as it was.
        If Not btn_Salvar.Enabled Then Exit Sub
        ' Index 0 disables the rule box, its button, cmb_PermitirUtilizar and
        ' cbxContabilizarApenasNaBaixa. Any other index enables all four.
        If cmb_Multipla_Contabilizacao.SelectedIndex = 0 Then
            txt_Regra_Contabil.Enabled = False
            btn_Regra_Contabil.Enabled = False
            cmb_PermitirUtilizar.Enabled = False
        Else
            txt_Regra_Contabil.Enabled = True
            btn_Regra_Contabil.Enabled = True
            cmb_PermitirUtilizar.Enabled = True
        End If
        cbxContabilizarApenasNaBaixa.Enabled = Not (cmb_Multipla_Contabilizacao.SelectedIndex = 0)
    End Sub


    Private Sub BindingNavigatorMoveNextItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingNavigatorMoveNextItem.Click
        ' The navigator buttons only record a direction; the grid's RowValidating handler does the
        ' actual loading. "next" is recorded only while the position is below the row count.
        If CInt(BindingNavigatorPositionItem.Text) < dgv_Detalhamento.RowCount Then
            Calcular_Indice = "next"
        End If
    End Sub

    Private Sub BindingNavigatorMovePreviousItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingNavigatorMovePreviousItem.Click
        ' "previous" is recorded only when the position is above 0.
        If CInt(BindingNavigatorPositionItem.Text) > 0 Then
            Calcular_Indice = "previous"
        End If
    End Sub

    Private Sub BindingNavigatorMoveFirstItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingNavigatorMoveFirstItem.Click
        ' The position must be above 0, so an empty grid leaves Calcular_Indice empty.
        If CInt(BindingNavigatorPositionItem.Text) > 0 Then
            Calcular_Indice = "first"
        End If
    End Sub

    Private Sub BindingNavigatorMoveLastItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingNavigatorMoveLastItem.Click
        ' As with "first", "last" is recorded only when the position is above 0.
        If CInt(BindingNavigatorPositionItem.Text) > 0 Then
            Calcular_Indice = "last"
        End If
    End Sub

    ''' <summary>
    ''' Fires as the current row is left. For "next" and "previous", the target is e.RowIndex plus
    ''' or minus one. Leaving row 2 with "next" reads the CD_ITEM of row 3. "first" and "last" read
    ''' rows 0 and RowCount - 1.
    ''' </summary>
    Private Sub dgv_Detalhamento_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles dgv_Detalhamento.RowValidating
        ' A load happens only when a direction was recorded and both the item and the table codes
        ' are numeric. Ordinary row changes in the grid do not reload.
        If Trim(Calcular_Indice) <> "" And IsNumeric(lbl_Item_Cd_Item.Text) And IsNumeric(lbl_Cod.Text) Then
            If Calcular_Indice = "next" Then
                Codigo_Pesquisado = dgv_Detalhamento.Rows(e.RowIndex + 1).Cells("CD_ITEM").Value
            End If
            If Calcular_Indice = "previous" Then
                Codigo_Pesquisado = dgv_Detalhamento.Rows(e.RowIndex - 1).Cells("CD_ITEM").Value
            End If
            If Calcular_Indice = "first" Then
                Codigo_Pesquisado = dgv_Detalhamento.Rows(0).Cells("CD_ITEM").Value
            End If
            If Calcular_Indice = "last" Then
                Codigo_Pesquisado = dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Cells("CD_ITEM").Value
            End If
            Get_Tabela_Configuracoes()
        End If
        ' The direction is cleared on every call, so it applies to one row change only.
        Calcular_Indice = ""
    End Sub

    ' Empresa
    Private Sub btnPesEmpresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPesEmpresa.Click
        Try
            ' frm_Nome is set before the company search opens, so the value is already in place
            ' when that form is shown.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtEmpresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmpresa.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq opens the company search just as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then btnPesEmpresa_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtEmpresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmpresa.KeyPress
        ' Each typed character is passed through Numeros as a character code, and the code it
        ' returns replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The company code is optional. An empty or non-numeric value clears the description without
    ''' raising an error. A numeric code with no matching company cancels, so focus stays in the
    ''' box.
    ''' </summary>
    Private Sub txtEmpresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEmpresa.Validating
        Try
            ' When the text equals txt_DescCampo, the lookup is skipped.
            If txtEmpresa.Text = txt_DescCampo Then Exit Sub
            ' Empresa
            If IsNumeric(txtEmpresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim rst_Consulta As New Recordset, strSQL As String
                With rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor keeps RecordCount accurate for the "not found" test
                    ' below.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    strSQL = "SELECT CD_EMPRESA, DS_EMPRESA" & _
                             " FROM DBO.TBL_EMPRESAS" & _
                             " WHERE CD_EMPRESA = " & txtEmpresa.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Consulta, strSQL)
                End With

                strSQL = String.Empty
                If rst_Consulta.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtEmpresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = rst_Consulta.Fields("DS_EMPRESA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txtEmpresa, "", ErrorIconAlignment.MiddleLeft)
                End If
                rst_Consulta.Close()
                rst_Consulta = Nothing
            Else
                ' This branch does not touch the error icon, so an icon from an earlier failed
                ' lookup remains.
                lbl_Empresa.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function BuscarDescricaoEmpresa(ByVal codigoEmpresa As Integer) As String
        ' The integer parameter is formatted into the query, and the repository returns DS_EMPRESA
        ' as a String.
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT DS_EMPRESA FROM TBL_EMPRESAS WHERE CD_EMPRESA = {0}", codigoEmpresa))
    End Function
    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigo.Validating
        ' A table is looked up only when the typed code differs from the one already loaded, so
        ' leaving the box unchanged does not reload the table.
        If txtCodigo.Text <> lbl_Cod.Text Then
            Codigo_Pesquisado = txtCodigo.Text
            Localizar()
        End If
    End Sub
End Class
