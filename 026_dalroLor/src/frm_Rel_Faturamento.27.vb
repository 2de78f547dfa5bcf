' Lets the user fill code filters for region, product, service, subgroup, city and brand on this
' form, plus a seller search. Each code box follows one pattern. GotFocus and LostFocus hand the
' box to ComFocus and SemFocus. KeyPress replaces each typed character with what Numeros or Letras
' returns. A KeyDown matching Cd_Campo_Pesq reroutes to the box's search button handler.
' Validating runs a lookup over CnBanco and either writes the description into the box's label, or
' flags the box through frm_Principal.ErrorProvider and cancels. Search buttons set the shared
' frm_Nome before calling Centra_Pesquisa, and every handler reports exceptions through
' Trata_Erros.
Imports ADODB
Partial Public Class frm_Rel_Faturamento
    Inherits Form

#Region "Vendedor"

    ''' <summary>
    ''' The seller filter has only a search button here. It sets the title of frm_PesqEntidades
    ''' before Centra_Pesquisa shows it.
    ''' </summary>
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            ' Mid keeps at most the first 19 characters of the form's Name, and a suffix is
            ' appended. With a Name of "frm_Rel_Faturamento", which is exactly 19 characters,
            ' frm_Nome becomes "frm_Rel_Faturamento_Vendedor". The suffix sets this lookup apart
            ' from the buttons that store only the bare prefix.
            frm_Nome = Mid(Name, 1, 19) & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            ' Every Centra_Pesquisa call in this form passes the same two False flags. Only the
            ' search form and the name string differ.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            ' The message includes the name of the running method, here btn_Vendedor_Click, so the
            ' report shows which event failed. Every handler below builds its error message the
            ' same way.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Região"

    Private Sub txt_Regiao_GotFocus(sender As Object, e As EventArgs) Handles txt_Regiao.GotFocus
        ' The text argument is the hint for this box. The last flag is 1 for the region, subgroup
        ' and city boxes and 0 for the product, service and brand boxes.
        ComFocus(Me, txt_Regiao, "Código da Região.", 1)
    End Sub
    Private Sub txt_Regiao_LostFocus(sender As Object, e As EventArgs) Handles txt_Regiao.LostFocus
        SemFocus(Me, txt_Regiao, 1)
    End Sub
    Private Sub txt_Regiao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Regiao.KeyDown
        Try
            ' The key code is compared as an integer with Cd_Campo_Pesq. On a match the click
            ' handler is called directly, with the text box as sender, so the key and the button
            ' open the same search.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_Regiao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Regiao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regiao.KeyPress
        ' The character is passed to Numeros as its integer code, and the returned code is turned
        ' back into a character. Whatever Numeros returns therefore replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Turns a typed region code into its description. Text equal to txt_DescCampo is left alone. A
    ''' numeric code that is found fills lbl_Regiao and clears the error. A numeric code that is not
    ''' found shows an error and cancels, so focus stays here. Anything IsNumeric rejects, including
    ''' a blank box, clears the label and the error and lets focus leave.
    ''' </summary>
    Private Sub txt_Regiao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Regiao.Validating

        ' The recordset is created before Try so the Catch block can pass it to Fechar_Recordset,
        ' whichever step failed.
        Dim Tabela As New Recordset
        Try

            ' Returning here leaves the label, the error icon and e.Cancel unchanged.
            If txt_Regiao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Regiao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Região."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim SQL As String

                With Tabela
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count. Without it
                    ' the count can be -1, and the zero test below would not catch an empty
                    ' result.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed code goes into the SQL as a bare number. For example, the text 12
                    ' gives "WHERE CD_REGIAO = 12".
                    SQL = "SELECT CD_REGIAO, DS_REGIAO FROM DBO.TBL_REGIAO " & _
                          "WHERE CD_REGIAO = " & txt_Regiao.Text

                    ' Tabela is opened through Abrir_RecordSet, which also receives this method's
                    ' name and the form's Name.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, SQL)
                    SQL = String.Empty

                    ' Zero rows is the only not-found case. Cancelling Validating keeps focus in
                    ' the box until its text passes.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the current row, which is the first one after opening, is read. If
                        ' several rows match, the first row's description is shown.
                        lbl_Regiao.Text = .Fields("DS_REGIAO").Value
                        ' An empty message clears any error icon left on the box by an earlier
                        ' failed check.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Tabela = Nothing

            Else
                ' This branch also covers a blank box, so erasing a code clears its description
                ' and its error as well.
                lbl_Regiao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The recordset is released before the error is reported. e.Cancel then keeps focus in
            ' the box after any failure, including a failed query.
            Fechar_Recordset(Tabela)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            e.Cancel = True
        End Try

    End Sub
    Private Sub btn_Regiao_Click(sender As Object, e As EventArgs) Handles btn_Regiao.Click
        Try
            ' Region searches store a suffixed name, "_Regiao", just as the seller button stores
            ' "_Vendedor". The product, service, subgroup and city buttons store only the prefix.
            frm_Nome = Mid(Name, 1, 19) & "_Regiao"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Produto"

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Unlike the other code boxes, this box passes keys through Letras(..., False) instead of
        ' Numeros. Validating must therefore handle non-numeric text, and it sends such text to
        ' the materials search.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Numeric text and a blank box are handled as in the region check. Non-empty text that
    ''' IsNumeric rejects opens the materials search first. If the box still does not hold a number
    ''' after the search, the box and its label are emptied.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Dim Tabela As New Recordset
        Try

            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim SQL As String

                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' X_SERVICO = 0 keeps services out, because services live in the same
                    ' materials data. Only active materials pass. A material with no
                    ' CD_FILIAL_MATERIAL is valid for every branch. Otherwise it must name
                    ' Codigo_Filial exactly or inside a ';'-separated list. With Codigo_Filial
                    ' "5", the value "5" matches the exact test, "2;5" matches '%;5' and "5;8"
                    ' matches '5;%'.
                    SQL = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS " & _
                          "WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & ") AND (X_ATIVO = 1)" &
                          " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
                          "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, SQL)
                    SQL = String.Empty

                    ' An inactive material, a service, or a material limited to other branches all
                    ' end here, with the same message as an unknown code.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Tabela = Nothing

            Else
                ' This opens the same search as btn_Produto_Click, with the same frm_Nome.
                If txt_Produto.Text <> "" Then
                    frm_Nome = Mid(Name, 1, 19)
                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                    ' The box is tested again after Centra_Pesquisa returns. Text that is still
                    ' not numeric is discarded rather than kept as a filter. If the box now holds
                    ' a number, the label and the error are left as they are.
                    If Not IsNumeric(txt_Produto.Text) Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Fechar_Recordset(Tabela)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            e.Cancel = True
        End Try

    End Sub
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' No suffix is added here, unlike the seller and region buttons.
            frm_Nome = Mid(Name, 1, 19)
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Serviço"

    Private Sub txt_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Servico.GotFocus
        ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub
    Private Sub txt_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Servico.LostFocus
        SemFocus(Me, txt_Servico, 1)
    End Sub
    Private Sub txt_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_Servico_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Services are rows of TBL_MATERIAIS with X_SERVICO = 1, the opposite of the product lookup's
    ''' X_SERVICO = 0. A product code typed here is therefore rejected as not found, and a service
    ''' code typed in the product box is rejected too.
    ''' </summary>
    Private Sub txt_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Servico.Validating

        Dim Tabela As New Recordset
        Try

            If txt_Servico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Servico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."
                Application.DoEvents()

                Dim SQL As String

                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' DS_MATERIAL is renamed DS_SERVICO, and the label below reads it by that
                    ' alias.
                    SQL = "SELECT CD_MATERIAL, DS_MATERIAL AS DS_SERVICO, VL_VENDA FROM DBO.TBL_MATERIAIS " & _
                          "WHERE X_SERVICO = 1 AND CD_MATERIAL = " & txt_Servico.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, SQL)
                    SQL = String.Empty

                    ' Not found and found are handled as in the region check: an error plus
                    ' cancel, or the description plus a cleared icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Servico.Text = .Fields("DS_SERVICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Tabela = Nothing

            Else
                lbl_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(Tabela)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            e.Cancel = True
        End Try

    End Sub
    Private Sub btn_Servico_Click(sender As Object, e As EventArgs) Handles btn_Servico.Click
        Try
            frm_Nome = Mid(Name, 1, 19)
            Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "SubGrupo"

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub
    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub
    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The search key works here as in the other boxes; only the order of the handlers in this
    ''' region differs.
    ''' </summary>
    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating

        Dim Tabela As New Recordset
        Try

            If txt_SubGrupo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_SubGrupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()

                Dim SQL As String

                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only active subgroups pass. An inactive code fails X_ATIVO = 1 and gets the
                    ' same not-found message as an unknown code.
                    SQL = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO " & _
                          "WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Tabela = Nothing

            Else
                lbl_SubGrupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(Tabela)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            e.Cancel = True
        End Try

    End Sub
    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            frm_Nome = Mid(Name, 1, 19)
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Cidade"

    Private Sub txt_Cidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Cidade.GotFocus
        ComFocus(Me, txt_Cidade, "Código da Cidade do Cliente.", 1)
    End Sub
    Private Sub txt_Cidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_Cidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Cidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade.LostFocus
        SemFocus(Me, txt_Cidade, 1)
    End Sub
    ''' <summary>
    ''' Follows the same outcomes as the region check, but the label combines two columns.
    ''' </summary>
    Private Sub txt_Cidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
        Dim Tabela As New Recordset
        Try
            ' This one-line If ends at Exit Sub. The IsNumeric block below runs for every other
            ' text, despite its deeper indent.
            If txt_Cidade.Text = txt_DescCampo Then Exit Sub

                If IsNumeric(txt_Cidade.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                    Application.DoEvents()

                    Dim SQL As String

                    With Tabela
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        SQL = "SELECT CD_CIDADE, DS_CIDADE, DS_UF, X_ESTRANGEIRA FROM DBO.SEL_ENDERECO_CIDADES " & _
                              "WHERE CD_CIDADE = " & txt_Cidade.Text

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, SQL)
                        SQL = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' City and state are joined with a slash: a city "A" in state "B" is
                            ' shown as "A/B".
                            lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()

                    End With

                    Tabela = Nothing

                Else
                    lbl_Cidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                End If

        Catch ex As Exception
            Fechar_Recordset(Tabela)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            e.Cancel = True
        End Try
    End Sub
    Private Sub btn_Cidade_Click(sender As Object, e As EventArgs) Handles btn_Cidade.Click
        Try
                ' As with the product, service and subgroup buttons, frm_Nome gets only the
                ' prefix.
                frm_Nome = Mid(Name, 1, 19)
                Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Marca"

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub
    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub
    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' Brand codes go through Numeros like the region, service, subgroup and city boxes; only
        ' the product box uses Letras.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Marca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating

        Dim Tabela As New Recordset
        Try

            If txt_Marca.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Marca.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents()

                Dim SQL As String

                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' As with subgroups, only active brands pass, so an inactive brand code is
                    ' reported as not found.
                    SQL = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA " & _
                          "WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, SQL)
                    SQL = String.Empty

                    ' A missing brand cancels validation, so focus cannot leave the box until the
                    ' code is fixed or erased.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Tabela = Nothing

            Else
                lbl_Marca.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' As in every Validating handler in this form, any exception releases the recordset,
            ' is reported, and keeps focus in the box.
            Fechar_Recordset(Tabela)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

#End Region

End Class
