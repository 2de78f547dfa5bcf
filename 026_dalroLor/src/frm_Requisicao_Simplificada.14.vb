' Handles a simplified requisition form: removing products or services from the detail grid, and
' validating the code fields for requisition lookup, carteira, forma de pagamento, obra and tabela
' contábil. Validating handlers query the database through ConexaoBd.CnBanco with client-side
' ADODB recordsets, copy the found description into the matching label, and set e.Cancel when a
' numeric code has no match so focus stays on the field. The carteira and forma de pagamento
' checks need a numeric txt_Cliente first, then pass the description through an authorization
' helper for that client. Search buttons set frm_Nome before calling Centra_Pesquisa, and every
' handler reports failures to Trata_Erros with its own name.
Imports System.ComponentModel
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Utilitarios
Imports nMivorio.Feed

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

#Region "Rotinas Form"

    ''' <summary>
    ''' Removes the clicked grid row from the requisition, then refreshes the item grid and the
    ''' totals from the database.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick

        Try

            ' Removal only runs while btn_Editar is disabled; with the button enabled, clicks on
            ' the grid change nothing.
            If btn_Editar.Enabled Then

                Exit Sub

            End If

            ' With no rows there is no CurrentRow to read the item and material codes from.
            If dgv_Detalhamento.RowCount <= 0 Then

                Exit Sub

            End If

            ' The status is set before the column check, so the Else branch below must put it back
            ' to "Pronto." when the click was on any other column.
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            ' Only a click in the BTN_EXCLUIR_PRODUTO column deletes anything. Cells(0) holds the
            ' item key used by both deletes, and Cells(2) holds the text shown in the confirmation
            ' prompt.
            If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_PRODUTO" Then

                ' The row's X_SERVICO flag in TBL_MATERIAIS picks the table. False means a
                ' product, deleted from TBL_REQUISICAO_ITENS; True means a service, deleted from
                ' TBL_REQUISICAO_SERVICOS.
                If CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value, "", "")) = False Then

                    ' Answering No restores the status and leaves before any database change.
                    If MsgBox("Confirma Remover Produto " & dgv_Detalhamento.CurrentRow.Cells(2).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then

                        frm_Principal.st_Status.Text = "Pronto."

                        Exit Sub

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto da Requisição."

                    Application.DoEvents()
                    ' Both keys are joined straight into the statement: the requisition code from
                    ' lbl_Cod and the item code from Cells(0) of the current row.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_REQUISICAO_ITENS WHERE CD_REQUISICAO = " & lbl_Cod.Text & " AND CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells(0).Value)

                Else

                    ' Same confirmation as the product branch; No leaves the service row
                    ' untouched.
                    If MsgBox("Confirma Remover Produto " & dgv_Detalhamento.CurrentRow.Cells(2).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then

                        frm_Principal.st_Status.Text = "Pronto."

                        Exit Sub

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Serviço do Requisição."

                    Application.DoEvents()
                    ' Service rows carry their own CD_ITEM within the requisition, so the delete
                    ' uses the same two-key filter on the services table.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_REQUISICAO_SERVICOS WHERE CD_REQUISICAO = " & lbl_Cod.Text & " AND CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells(0).Value)

                End If

                ' The grid now has one row fewer, so Linha_Atual steps back by one before
                ' Atualiza_Item runs. For example, 5 becomes 4.
                Linha_Atual -= 1

                Call Atualiza_Item()

                frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."

                Application.DoEvents()
                ' The stored procedure recalculates the requisition totals after the row is gone.
                ' Carrega_Totais reads those totals below, so this call has to come first.
                ConexaoBd.CnBanco.Execute("SP_TOTAL_REQUISICAO " & lbl_Cod.Text)

            Else

                frm_Principal.st_Status.Text = "Pronto."

                Exit Sub

            End If

            ' Rebuilds the grid from the database rather than removing the row locally.
            ' Novo_Itens(2) then resets the item entry fields.
            Call Carrega_Grid_Itens()

            Call Carrega_Totais()

            Call Novo_Itens(2)

            ' Focus returns to the product field only when it can accept input, ready for the next
            ' item.
            If txt_Produto.Enabled Then

                txt_Produto.Focus()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Shows the hint text for the lookup code. The last argument is 0 here and 1 for every other
    ''' field in this file.
    ''' </summary>
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus

        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress

        ' Each typed character is replaced by what Numeros returns for its character code, so
        ' Numeros decides which keys reach the box. The other code fields reuse this filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus

        Call SemFocus(Me, txt_Codigo, 1)

    End Sub

    ''' <summary>
    ''' Looks up a requisition by the typed code and loads it, or clears the form when nothing
    ''' matches.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' Text equal to txt_DescCampo skips the lookup.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text skips the query and only resets the status bar.
            If IsNumeric(txt_Codigo.Text) = True Then

                Dim RsAux As New Recordset
                Dim StrAux As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                Application.DoEvents()
                With RsAux

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Limits the match to the current company and branch, so a code from another
                    ' filial counts as not found.
                    Dim condicaoFiltro As String = "(CD_REQUISICAO = " & txt_Codigo.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                    StrAux = "SELECT CD_REQUISICAO FROM DBO.TBL_REQUISICAO WHERE (" & condicaoFiltro & ")"
' Retry point: when Open throws and Get_DeadLock returns True, control jumps back and runs the
' same StrAux again. When it returns False, execution continues to the RecordCount check.
Donovo:
                    Try
                        .Open(StrAux, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    Catch ex As Exception
                        If Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, (ex.Message & vbNewLine & "Comando: " & StrAux)) = True Then
                            GoTo Donovo
                        End If
                    End Try

                    StrAux = ""
                    ' On a match, the code is stored in Codigo_Pesquisado before Localizar runs,
                    ' and Localizar loads the record from it.
                    If .RecordCount > 0 Then

                        Codigo_Pesquisado = .Fields("CD_REQUISICAO").Value

                        Call Localizar()

                    Else

                        ' With no match, the field is cleared and Novo(0) resets the form; the
                        ' message tells the user the code is only for searching.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If txt_Codigo.Enabled = True Then

                            txt_Codigo.Focus()

                        End If

                        ' Validation is not cancelled here, so focus can still leave the empty
                        ' field.
                        txt_Codigo.Text = ""

                        Call Novo(0)

                    End If

                    .Close()

                End With

                RsAux = Nothing

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus

        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus

        Call SemFocus(Me, txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress

        ' Same Numeros key filter as txt_Codigo.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try

            ' Pressing the key whose code equals Cd_Campo_Pesq opens the same search as
            ' btn_Carteira.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the carteira code against the database and fills lbl_Carteira with the description
    ''' authorized for the current client.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            ' A numeric client code is required first. Without one, the carteira is cleared and
            ' e.Cancel stays False, so the user can go back to the client field.
            If IsNumeric(txt_Cliente.Text) = False Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                txt_Carteira.Text = ""

                Exit Sub

            End If

            ' An empty code shows the required error and clears the label, but does not hold
            ' focus.
            If txt_Carteira.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Carteira.Text = ""

                Exit Sub

            End If

            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."

                Application.DoEvents()

                Dim RsAux As New Recordset
                Dim StrAux As String

                With RsAux

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' When validarFiliaisCarteiraPagamento is set, ValidarFiliaisCarteira builds
                    ' the query; otherwise only active carteiras match. Either query must return
                    ' DS_CARTEIRA, because that field is read below.
                    If validarFiliaisCarteiraPagamento Then
                        StrAux = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                    Else
                        StrAux = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND X_ATIVO = 1"
                    End If
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RsAux, StrAux)
                    StrAux = ""
                    ' No row means an unknown or inactive code. e.Cancel keeps focus in the field
                    ' until it is corrected.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' The description read here is passed to Get_Carteira_Autorizada with the
                        ' client code, and its return value replaces the label. The error icon is
                        ' cleared in between.
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                        lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

                    End If

                    .Close()

                End With

                RsAux = Nothing

            Else

                ' Non-numeric text never reaches CInt above. The label is cleared and the required
                ' error shown, without cancelling.
                lbl_Carteira.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the carteira search, but only once a numeric client code exists.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click

        Try

            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' The suffix in frm_Nome is set before Centra_Pesquisa runs.
            frm_Nome = Me.Name & "_Carteira"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

            ' When Centra_Pesquisa returns, the label is recomputed for the current client from
            ' whatever is now in txt_Carteira.
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus

        ' Shows the hint text for the forma de pagamento field.
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus

        Call SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        ' Same Numeros key filter as the other code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Validates the forma de pagamento code against the database, following the same steps as the
    ''' carteira check.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            ' The client code is required first. Without it, the field is cleared and focus may
            ' leave.
            If IsNumeric(txt_Cliente.Text) = False Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                txt_FrPagto.Text = ""

                Exit Sub

            End If

            If txt_FrPagto.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_FrPagto.Text = ""

                Exit Sub

            End If

            ' Text equal to txt_DescCampo skips the database check.
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."

                Application.DoEvents()

                Dim RsAux As New Recordset
                Dim StrAux As String = ""

                With RsAux

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The builder receives the code with True and False flags. The direct query
                    ' accepts only rows flagged X_SOMENTE_VENDA = 1 and X_ATIVO = 1, and either
                    ' query must return DS_FORMA_PAGAMENTO.
                    If validarFiliaisCarteiraPagamento Then
                        StrAux = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                    Else
                        StrAux = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_SOMENTE_VENDA = 1 AND X_ATIVO = 1"
                    End If
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RsAux, StrAux)
                    StrAux = ""
                    ' A code that fails those filters cancels validation and keeps focus in the
                    ' field.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                        ' The label ends up as whatever Get_Forma_Pagamento_Autorizada returns for
                        ' this code, this description and this client.
                        lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)

                    End If

                    .Close()

                End With

                RsAux = Nothing

            Else

                lbl_FrPagto.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the forma de pagamento search once a numeric client code exists.
    ''' </summary>
    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click

        Try

            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Nome = Me.Name & "_FrPagto"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            ' Recomputes the authorized description from the field's value after the search
            ' returns.
            lbl_FrPagto.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Obra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obra.GotFocus

        Call ComFocus(Me, txt_Obra, "Código do Obra.", 1)

    End Sub

    Private Sub txt_Obra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obra.LostFocus

        Call SemFocus(Me, txt_Obra, 1)

    End Sub

    Private Sub txt_Obra_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress

        ' Same Numeros key filter as the other code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Obra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Obra.KeyDown

        Try

            ' Pressing the key whose code equals Cd_Campo_Pesq opens the obra search.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Obra_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the obra description. There is no client requirement and no active-flag filter.
    ''' </summary>
    Private Sub txt_Obra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating

        Try

            ' Text equal to txt_DescCampo skips the lookup.
            If txt_Obra.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Obra.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."

                Application.DoEvents()

                Dim StrAux As String
                Dim RsAux As New Recordset

                With RsAux

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    StrAux = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text
' Same deadlock retry as the requisition lookup: jumps back only while Get_DeadLock returns True.
Donovo:
                    Try
                        .Open(StrAux, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    Catch ex As Exception
                        If Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, (ex.Message & vbNewLine & "Comando: " & StrAux)) = True Then
                            GoTo Donovo
                        End If
                    End Try
                    StrAux = ""
                    ' An unknown obra code cancels validation so focus stays in the field.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Obra.Text = .Fields("DS_OBRA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                RsAux = Nothing

            Else

                ' Empty or non-numeric text clears the label and the error icon, so the obra can
                ' be left blank.
                lbl_Obra.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Unlike the carteira and forma de pagamento buttons, no client code is checked before the
    ''' search opens.
    ''' </summary>
    Private Sub btn_Obra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Obra.Click

        Try

            frm_Nome = Me.Name & "_Obras"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Uses its own search form, frm_PesqTabela_Contabil, and passes "frm_NotaFiscal_Entrada" as
    ''' the second argument.
    ''' </summary>
    Private Sub btn_TabelaContabil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_TabelaContabil.Click

        Try

            frm_Nome = Me.Name & "_Tabela_Contabil"

            Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_NotaFiscal_Entrada", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_TabelaContabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.GotFocus

        ' Shows the hint text for the tabela contábil field.
        Call ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)

    End Sub

    Private Sub txt_TabelaContabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaContabil.LostFocus

        Call SemFocus(Me, txt_TabelaContabil, 1)

    End Sub

    Private Sub txt_TabelaContabil_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress

        ' Same Numeros key filter as the other code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_TabelaContabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown

        Try

            ' Pressing the key whose code equals Cd_Campo_Pesq opens the tabela contábil search.
            If e.KeyCode = Cd_Campo_Pesq Then btn_TabelaContabil_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
