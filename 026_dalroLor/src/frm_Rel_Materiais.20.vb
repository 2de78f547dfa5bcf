' Looks up codes typed into the filter text boxes of a materials report form against database
' tables (service materials, status, stock location, item type, active price table, product type),
' then shows the matching description in the paired label and flags unknown codes. Each field uses
' the same set of handlers: GotFocus and LostFocus pass a hint and a flag to the shared
' ComFocus/SemFocus helpers, KeyPress filters keys, KeyDown on the Cd_Campo_Pesq key runs the
' field's search button, and Validating runs the lookup. The lookups share the open connection
' CnBanco and report through frm_Principal's status bar and ErrorProvider. The search buttons
' write the shared frm_Nome before calling Centra_Pesquisa, so that assignment must stay ahead of
' the call.
Imports ADODB

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the lookup for the service code when focus leaves the box. Numeric text queries
    ''' TBL_MATERIAIS, limited to rows with X_SERVICO = 1. When no row is found the error icon is
    ''' set and e.Cancel keeps focus in the box. When a row is found its description goes into
    ''' lbl_Servico. Non-numeric text, including an empty box, clears the label and the error and
    ''' lets focus move on.
    ''' </summary>
    Private Sub txt_Servico_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Servico.Validating

        Try
            ' Text equal to txt_DescCampo skips the lookup completely, so the label and any error
            ' icon keep their previous state.
            If txt_Servico.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Servico.Text) Then
                    ' The status text is set and DoEvents is called so the status bar repaints
                    ' before the query blocks the UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."
                    Application.DoEvents()
                    Dim rs As Recordset = New Recordset
                    With rs
                        .ActiveConnection = CnBanco
                        ' A client-side cursor is needed because the RecordCount test below relies
                        ' on it: ADO reports -1 for the count on a forward-only server cursor, so
                        ' a missing row would not be detected.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The code is appended without quotes and compared as a number. For
                        ' example, typing 12 produces WHERE X_SERVICO = 1 AND CD_MATERIAL = 12.
                        ' The DS_SERVICO alias is the field name read back below.
                        Dim Consulta As String = ("SELECT " +
                                                  "CD_MATERIAL, " +
                                                  "DS_MATERIAL AS DS_SERVICO, " +
                                                  "VL_VENDA " +
                                                  "FROM DBO.TBL_MATERIAIS " +
                                                  "WHERE X_SERVICO = 1 AND CD_MATERIAL = " & txt_Servico.Text)
                        Try
                        ' Passes the current method name and the form name to Abrir_RecordSet
                        ' along with the recordset and the query text.
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name,
                                        0, rs, Consulta)
                        Consulta = String.Empty

                        ' Zero rows means the code does not exist or is not flagged as a service.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' !DS_SERVICO is the default-member shorthand for the field of the
                            ' With recordset. A DBNull description would fail the conversion to
                            ' String and end up in the outer Catch.
                            lbl_Servico.Text = !DS_SERVICO.Value
                            ' An empty message removes any earlier error on this box after a
                            ' successful lookup.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        Finally
                            ' Finally closes the recordset even if the open or the field read
                            ' throws. The exception then still reaches the outer Catch.
                            Fechar_Recordset(rs)
                        End Try
                    End With
                    rs = Nothing
                Else
                    lbl_Servico.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Any exception is reported with the handler's name and then swallowed, so validation
            ' ends normally. e.Cancel keeps whatever value it had before the throw.
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the service search form. frm_Nome gets the first 17 characters of the form's Name (Mid
    ''' is 1-based). For "frm_Rel_Materiais", which is exactly 17 characters, that is the whole
    ''' name; a longer name would be cut to 17.
    ''' </summary>
    Private Sub btn_Servico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Servico.Click

        Try
            frm_Nome = Mid(Name, 1, 17)
            ' Centra_Pesquisa receives the search form, a form name string and two False flags. It
            ' runs only after frm_Nome has been set.
            Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the field hint through ComFocus. This field passes 0 as the last argument, while
    ''' several others pass 1.
    ''' </summary>
    Private Sub txt_CodIdentificacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodIdentificacao.GotFocus

        ComFocus(Me, txt_CodIdentificacao, "Código de Identificação do Material.", 0)

    End Sub

    Private Sub txt_CodIdentificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodIdentificacao.KeyPress

        ' Letras may replace the typed character. The False argument differs from the True used
        ' for the supplier field.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_CodIdentificacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodIdentificacao.LostFocus

        SemFocus(Me, txt_CodIdentificacao, 1)

    End Sub

    Private Sub txt_Status_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Status.GotFocus

        ComFocus(Me, txt_Status, "Código do Status.", 1)

    End Sub

    Private Sub txt_Status_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Status.LostFocus

        SemFocus(Me, txt_Status, 1)

    End Sub

    Private Sub txt_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status.KeyPress

        ' The character is converted to its code, passed to Numeros, and the returned code is
        ' converted back to a character. The result replaces the typed key in KeyChar.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Status_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Status.KeyDown

        Try
            ' Pressing the Cd_Campo_Pesq key runs the search button handler directly. KeyEventArgs
            ' is passed where EventArgs is expected, which works because it derives from it.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Status_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Status lookup. Unlike the other lookups it has no txt_DescCampo check, so that text is
    ''' treated as non-numeric and clears the label. A code that is not found shows the error icon
    ''' but does not set e.Cancel, so focus can still leave the box.
    ''' </summary>
    Private Sub txt_Status_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Status.Validating

        Try
            If IsNumeric(txt_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()
                Dim rs As Recordset = New Recordset
                With rs
                    .ActiveConnection = CnBanco
                    ' A client cursor is again required for RecordCount to reflect the real row
                    ' count.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' A numeric code such as 3 yields WHERE CD_STATUS = 3.
                    Dim Consulta As String = ("SELECT " +
                                              "CD_STATUS, " +
                                              "DS_STATUS " +
                                              "FROM DBO.TBL_STATUS " +
                                              "WHERE CD_STATUS = " & txt_Status.Text)
                    Try
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name,
                                    0, rs, Consulta)
                    Consulta = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' Reads DS_STATUS from the With recordset, so it must run before the
                        ' Finally closes it.
                        lbl_Status.Text = !DS_STATUS.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                        ' Runs on both the found and not-found paths and also when an exception is
                        ' thrown.
                        Fechar_Recordset(rs)
                    End Try
                End With
                rs = Nothing
            Else
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the generic search form for status codes. The suffix makes frm_Nome
    ''' "frm_Rel_Materiais_Status" when the form keeps its current name. An empty string is passed
    ''' as the form name argument.
    ''' </summary>
    Private Sub btn_Status_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Status.Click

        Try
            frm_Nome = Mid(Name, 1, 17) + "_Status"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    '*** Campos Componentes ***
    Private Sub txt_NrLivro_Inventario_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrLivro_Inventario.GotFocus

        ' Hint for the inventory book number field, using flag 1.
        ComFocus(Me, txt_NrLivro_Inventario, "Número do Livro de Registro de Inventário.", 1)

    End Sub

    Private Sub txt_NrLivro_Inventario_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrLivro_Inventario.LostFocus

        SemFocus(Me, txt_NrLivro_Inventario, 1)

    End Sub

    Private Sub txt_NrLivro_Inventario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrLivro_Inventario.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' No database lookup and no Try block. Text equal to txt_DescCampo is left alone. Any other
    ''' non-numeric text, including an empty box, is replaced by 1, so this field never stays blank
    ''' after validation.
    ''' </summary>
    Private Sub txt_NrLivro_Inventario_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrLivro_Inventario.Validating

        If txt_NrLivro_Inventario.Text = txt_DescCampo Then
            Exit Sub
        Else
            If Not IsNumeric(txt_NrLivro_Inventario.Text) Then
                ' The Integer 1 is converted implicitly to the string "1" on assignment to Text.
                txt_NrLivro_Inventario.Text = 1
            End If
        End If

    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Localizacao_Estoque_Cadastro.GotFocus

        ComFocus(Me, txt_Localizacao_Estoque_Cadastro, "Código da Localização no Estoque.", 0)

    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Localizacao_Estoque_Cadastro.LostFocus

        SemFocus(Me, txt_Localizacao_Estoque_Cadastro, 1)

    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyDown

        Try
            ' The search key opens the stock location search in the same way a click on its button
            ' does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Localizacao_Estoque_Cadastro_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Stock location lookup by CD_LOCALIZACAO in TBL_MATERIAIS_LOCALIZACAO_ESTOQUE. It follows the
    ''' service lookup step for step: an unknown code cancels validation, and non-numeric text
    ''' clears the label.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_Cadastro_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Localizacao_Estoque_Cadastro.Validating

        Try
            If txt_Localizacao_Estoque_Cadastro.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Localizacao_Estoque_Cadastro.Text) Then
                    ' The message is shown before the query because the lookup runs synchronously
                    ' on the UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Localização Estoque."
                    Application.DoEvents()
                    Dim rs As Recordset = New Recordset
                    With rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Only DS_LOCALIZACAO is selected because only the description is shown.
                        ' For example, typing 4 yields WHERE CD_LOCALIZACAO = 4.
                        Dim Consulta As String = ("SELECT " +
                                                  "DS_LOCALIZACAO " +
                                                  "FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE " +
                                                  "WHERE CD_LOCALIZACAO = " & txt_Localizacao_Estoque_Cadastro.Text)
                        Try
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name,
                                        0, rs, Consulta)
                        Consulta = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling keeps focus in the box until a valid code, txt_DescCampo,
                            ' or non-numeric text is entered.
                            e.Cancel = True
                        Else
                            lbl_Localizacao_Estoque_Cadastro.Text = !DS_LOCALIZACAO.Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        Finally
                            ' Closes the recordset before the method releases its reference.
                            Fechar_Recordset(rs)
                        End Try
                    End With
                    rs = Nothing
                Else
                    lbl_Localizacao_Estoque_Cadastro.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Localizacao_Estoque_Cadastro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Localizacao_Estoque_Cadastro.Click

        Try
            ' frm_Nome is set without a suffix here, unlike the status and type buttons.
            frm_Nome = Mid(Name, 1, 17)
            ' Opens the stock location search form and passes the name of the related maintenance
            ' form.
            Centra_Pesquisa(frm_PesqMateriais_Localizacao_Estoque, "frm_Materiais_Localizacao_Estoque", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tipo_Item_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tipo_Item.GotFocus

        ComFocus(Me, txt_Tipo_Item, "Código do Tipo de Item.", 0)

    End Sub

    Private Sub txt_Tipo_Item_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tipo_Item.LostFocus

        SemFocus(Me, txt_Tipo_Item, 1)

    End Sub

    Private Sub txt_Tipo_Item_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Item.KeyDown

        Try
            ' Pressing the search key runs the item type search button handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tipo_Item_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tipo_Item_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Item.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Item type lookup. It cancels validation on an unknown code and clears the label on
    ''' non-numeric text.
    ''' </summary>
    Private Sub txt_Tipo_Item_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Item.Validating

        Try
            If txt_Tipo_Item.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Tipo_Item.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Item."
                    Application.DoEvents()
                    Dim rs As Recordset = New Recordset
                    With rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Unlike the other lookups, the code is wrapped in single quotes and sent
                        ' as a string literal. For example, typing 7 gives WHERE CD_TIPOITEM =
                        ' '7'.
                        Dim Consulta As String = "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = '" & txt_Tipo_Item.Text & "'"
                        Try
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name,
                                        0, rs, Consulta)
                        Consulta = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Keeps focus in the box while the item type code matches no row.
                            e.Cancel = True
                        Else
                            ' Reads DS_TIPOITEM from the open recordset before the Finally closes
                            ' it.
                            lbl_Tipo_Item.Text = !DS_TIPOITEM.Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        Finally
                            Fechar_Recordset(rs)
                        End Try
                    End With
                    rs = Nothing
                Else
                    lbl_Tipo_Item.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Tipo_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Item.Click

        Try
            ' frm_Nome is set before the item type search form opens.
            frm_Nome = Mid(Name, 1, 17)
            Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus

        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)

    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus

        SemFocus(Me, txt_Tabela_Preco, 1)

    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown

        Try
            ' Pressing the search key runs the price table search button handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tabela_Preco_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Price table lookup. Only active tables are accepted.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating

        Try
            If txt_Tabela_Preco.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Tabela_Preco.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                    Application.DoEvents()
                    Dim rs As Recordset = New Recordset
                    With rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' X_ATIVO = 1 limits the match to active tables. An inactive table code
                        ' counts as not found. For example, typing 2 gives WHERE CD_TABELA_PRECO =
                        ' 2 AND X_ATIVO = 1.
                        Dim Consulta As String = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "
                        Try
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name,
                                        0, rs, Consulta)
                        Consulta = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Focus stays in the box for codes that are unknown or belong to an
                            ' inactive table.
                            e.Cancel = True
                        Else
                            ' Shows the description of the active table that was found.
                            lbl_Tabela_Preco.Text = !DS_TABELA_PRECO.Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        Finally
                            Fechar_Recordset(rs)
                        End Try
                    End With
                    rs = Nothing
                Else
                    lbl_Tabela_Preco.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Tabela_Preco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tabela_Preco.Click

        Try
            ' frm_Nome gets the first 17 characters of the form name before the price table search
            ' opens.
            frm_Nome = Mid(Name, 1, 17)
            Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tipo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tipo.GotFocus

        ' Hint for the product type field, using flag 0.
        ComFocus(Me, txt_Tipo, "Código do Tipo de Produto.", 0)

    End Sub

    Private Sub txt_Tipo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tipo.LostFocus

        SemFocus(Me, txt_Tipo, 1)

    End Sub

    Private Sub txt_Tipo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo.KeyDown

        Try
            ' Pressing the search key runs btn_Tipo_Click, which opens the generic search form.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tipo_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tipo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Product type lookup in TBL_MATERIAIS_TIPOS by numeric CD_TIPO. It follows the same flow as
    ''' the service lookup.
    ''' </summary>
    Private Sub txt_Tipo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo.Validating

        Try
            If txt_Tipo.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Tipo.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo."
                    Application.DoEvents()
                    Dim rs As Recordset = New Recordset
                    With rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The code is compared unquoted. For example, typing 9 gives WHERE CD_TIPO
                        ' = 9.
                        Dim Consulta As String = ("SELECT " +
                                                  "DS_TIPO " +
                                                  "FROM DBO.TBL_MATERIAIS_TIPOS " +
                                                  "WHERE CD_TIPO = " & txt_Tipo.Text)
                        Try
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name,
                                        0, rs, Consulta)
                        Consulta = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Keeps focus in the box while the type code is unknown.
                            e.Cancel = True
                        Else
                            lbl_Tipo.Text = !DS_TIPO.Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        Finally
                            Fechar_Recordset(rs)
                        End Try
                    End With
                    rs = Nothing
                Else
                    lbl_Tipo.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Tipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo.Click

        Try
            ' The "_Tipos" suffix yields "frm_Rel_Materiais_Tipos" under the current form name.
            ' This value is written before frm_PesqPadrao is opened.
            frm_Nome = Mid(Name, 1, 17) + "_Tipos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Tipos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Fornecedor_Principal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Fornecedor_Principal.GotFocus

        ' Hint for the main supplier field. This field has a KeyPress filter but no KeyDown,
        ' Validating or search handler in this class.
        ComFocus(Me, txt_Fornecedor_Principal, "Código do Fornecedor Principal do Produot.", 1)

    End Sub

    Private Sub txt_Fornecedor_Principal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Fornecedor_Principal.LostFocus

        SemFocus(Me, txt_Fornecedor_Principal, 1)

    End Sub

    Private Sub txt_Fornecedor_Principal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor_Principal.KeyPress

        ' Passes True to Letras, while the identification code field passes False, so the two
        ' fields can filter keys differently.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

End Class
