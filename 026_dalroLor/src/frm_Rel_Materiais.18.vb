' Collects the filter values for a materials report and checks each one as the user leaves the
' field. Each code box (sub-group, group, entity, product) filters keystrokes, opens a search form
' when the search key or its button is used, and on Validating looks the code up in the database
' through a client-side ADODB recordset. A match fills the label beside the box; no match sets an
' error icon and cancels the focus change. Search forms are opened only after the shared frm_Nome
' is set, and the product button reads the shared codigos_Pesquisados and Codigo_Pesquisado after
' the search returns. The date boxes are checked by Format_Data, and changing the report combo
' rebuilds the layout list and the filters.
Imports ADODB
Imports System.ComponentModel
Imports Microsoft
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

#Region " Botão Filial "

    ''' <summary>
    ''' Opens the branch search and then resolves the chosen code into lbl_Filial. BuscarNome runs
    ''' only after Centra_Pesquisa returns, so the label shows whatever ed_Filial holds by then.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try

            ' Mid keeps at most 17 characters. When Name equals the class name frm_Rel_Materiais,
            ' which is exactly 17 characters, the value is unchanged; a longer name would be cut
            ' to 17.
            frm_Nome = Mid(Me.Name, 1, 17)

            ' The search form is given the current company text before it is shown.
            frm_PesqFilial.campoEmpresa = ed_Empresa.Text

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

            BuscarNome(ed_Filial, lbl_Filial, "TBL_EMPRESAS_FILIAIS", "CD_FILIAL", "DS_FILIAL", "", "")

        Catch ex As Exception
            ' Errors are reported to Trata_Erros with the handler name appended and are not
            ' rethrown, so the form stays open.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Campo SubGrupo / Botão SubGrupo "

    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus

        ' The hint text and the last argument go to ComFocus. Code boxes pass 1 here, while the
        ' product and date boxes pass 0.
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)

    End Sub

    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus

        SemFocus(Me, txt_SubGrupo, 1)

    End Sub

    Private Sub txt_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress

        ' The typed character is replaced by whatever NumerosP returns for its code, so the box
        ' only receives what NumerosP lets through.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_SubGrupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown

        Try

            ' The search key reuses the button handler, so the keyboard and the mouse follow the
            ' same path.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_SubGrupo_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Resolves the typed sub-group code into lbl_SubGrupo. Setting e.Cancel on an unknown code
    ''' keeps the focus in the box until the code is valid or cleared.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating

        Try

            ' Text equal to txt_DescCampo is left alone and nothing is looked up.
            If txt_SubGrupo.Text = txt_DescCampo Then

                Exit Sub

            End If

            ' Long.TryParse is stricter than the IsNumeric check used by the other boxes. "12"
            ' passes both, but "12.5" fails here and falls to the Else branch, which clears the
            ' label.
            If Long.TryParse(txt_SubGrupo.Text, Nothing) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                ' DoEvents lets the status text paint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst_TBL_MATERIAIS_SUBGRUPO As New Recordset
                Dim sSql As String

                With Rst_TBL_MATERIAIS_SUBGRUPO

                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fill in RecordCount, which the zero test
                    ' below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only active rows (X_ATIVO = 1) are matched, so an inactive code returns no
                    ' row and is reported as not found.
                    sSql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO " & _
                           "FROM DBO.TBL_MATERIAIS_SUBGRUPO " & _
                           "WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & _
                           " AND (X_ATIVO = 1)"

                    ' The Finally makes Fechar_Recordset run even if opening or reading fails; the
                    ' outer Catch then reports the error.
                    Try
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_TBL_MATERIAIS_SUBGRUPO, sSql)

                    sSql = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        ' An empty message clears any error icon left from an earlier failed
                        ' attempt.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    Finally
                        Fechar_Recordset(Rst_TBL_MATERIAIS_SUBGRUPO)
                    End Try

                    Rst_TBL_MATERIAIS_SUBGRUPO = Nothing

                End With

            Else

                ' Empty or non-integer text skips the query, clears the label and any error, and
                ' lets the focus leave.
                lbl_SubGrupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Only opens the sub-group search; no lookup into lbl_SubGrupo happens here.
    ''' </summary>
    Private Sub btn_SubGrupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_SubGrupo.Click

        Try

            ' frm_Nome is set before the search form opens, in every handler of this form that
            ' opens one.
            frm_Nome = Mid(Me.Name, 1, 17)

            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Campo Grupo / Botão Grupo "

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus

        ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)

    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus

        SemFocus(Me, txt_Grupo, 1)

    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Grupo_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Works the same way as the sub-group check, but uses IsNumeric and closes the recordset
    ''' directly with .Close().
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating

        Try

            If txt_Grupo.Text = txt_DescCampo Then

                Exit Sub

            End If

            ' IsNumeric also accepts text such as "12.5", which is then put unquoted into the SQL
            ' condition.
            If IsNumeric(txt_Grupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim Rst_TBL_MATERIAIS_GRUPO As New Recordset
                Dim sSql As String

                With Rst_TBL_MATERIAIS_GRUPO

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Restricted to active groups, as in the sub-group query.
                    sSql = "SELECT CD_GRUPO, DS_GRUPO " & _
                           "FROM DBO.TBL_MATERIAIS_GRUPO " & _
                           "WHERE CD_GRUPO = " & txt_Grupo.Text & _
                           " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_TBL_MATERIAIS_GRUPO, sSql)

                    sSql = String.Empty


                    ' RecordCount is reliable here only because of the client cursor set above.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps the focus in txt_Grupo until the code matches or is
                        ' removed.
                        e.Cancel = True

                    Else

                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    Rst_TBL_MATERIAIS_GRUPO = Nothing

                End With

            Else

                ' Non-numeric or empty text clears the description and error without querying.
                lbl_Grupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the group search form after frm_Nome is set.
    ''' </summary>
    Private Sub btn_Grupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click

        Try

            frm_Nome = Mid(Me.Name, 1, 17)

            Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Campo Entidade / Botão Entidade "

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus

        ' Uses focus level 1, like the other code boxes.
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)

    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus

        SemFocus(Me, txt_Entidade, 1)

    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress

        ' Keystrokes go through Letras instead of NumerosP, so this box can hold non-numeric text,
        ' which the Validating handler sends to the search form.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Entidade_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Numeric text is looked up directly. Other non-empty text opens the entity search, and empty
    ''' text just clears the field state.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try

            If txt_Entidade.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Rst_TBL_ENTIDADES As New Recordset
                Dim sSql As String

                With Rst_TBL_ENTIDADES

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike the group and sub-group queries there is no X_ATIVO condition, so
                    ' inactive entities are accepted.
                    sSql = "SELECT CD_ENTIDADE, DS_ENTIDADE " & _
                           "FROM DBO.TBL_ENTIDADES " & _
                           "WHERE CD_ENTIDADE = " & txt_Entidade.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_TBL_ENTIDADES, sSql)

                    sSql = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    Rst_TBL_ENTIDADES = Nothing

                End With

            ElseIf txt_Entidade.Text <> "" Then

                ' The suffix makes frm_Nome differ from the button path. For a form named
                ' frm_Rel_Materiais it becomes "frm_Rel_Materiais_Entidade".
                frm_Nome = Mid(Me.Name, 1, 17) & "_Entidade"

                Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                ' Checked again after the search returns. If the text is still not numeric, the
                ' search did not replace it, so the text, label and error are cleared.
                If Not IsNumeric(txt_Entidade.Text) Then

                    txt_Entidade.Text = ""
                    lbl_Entidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else

                ' Empty text clears the label and error.
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the entity search using the plain frm_Nome, without the suffix used by Validating.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click

        Try

            frm_Nome = Mid(Me.Name, 1, 17)

            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Botão Executar Relatório "

    Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Executar.Click

        Try

            ' Runs the report by sending the print key through SendKeys, so it takes the same path
            ' as the keyboard shortcut. The braces are the SendKeys syntax for named keys; a
            ' description such as F10 would be sent as "{F10}".
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Campo Produto / Botão Produto "

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus

        ' Passes level 0 to ComFocus, unlike the code boxes, while LostFocus still passes 1.
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus

        SemFocus(Me, txt_Produto, 1)

    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Produto_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress

        ' Uses Letras, so names or lists containing ";" can be typed, which the Validating handler
        ' below treats differently.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    ''' <summary>
    ''' Unlike the other code boxes, there is no txt_DescCampo check here. Numeric text is looked up
    ''' in SEL_MATERIAIS, other single values open the search, and empty text or ";" lists reset the
    ''' shared search results.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try
            If IsNumeric(txt_Produto.Text) Then

                Dim sWhereStatus As String = String.Empty

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."

                Application.DoEvents()

                Dim Rst_TBL_MATERIAIS As New Recordset
                Dim sSql As String

                With Rst_TBL_MATERIAIS

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Status combo index 0 matches only active materials and index 1 only inactive
                    ' ones. Any other index, including -1 when nothing is selected, adds no status
                    ' condition.
                    Select Case cmb_Status_Produto.SelectedIndex
                        Case 0
                            sWhereStatus = " AND (X_ATIVO = 1) "
                        Case 1
                            sWhereStatus = " AND (X_ATIVO = 0) "
                        Case Else
                            sWhereStatus = " "
                    End Select


                    ' When X_Controlar_Estoque_Servicos is False, X_SERVICO = 0 leaves out service
                    ' items; otherwise services are matched too.
                    If Not X_Controlar_Estoque_Servicos Then

                        ' The branch condition accepts materials with no branch list. Otherwise it
                        ' strips spaces, wraps the list in semicolons and matches
                        ' ";Codigo_Filial;". For a list "1; 3" the text becomes ";1;3;", which
                        ' matches branch 3 or branch 1 but not branch 13.
                        sSql = "SELECT DS_MATERIAL " & _
                               "FROM DBO.SEL_MATERIAIS " & _
                               "WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & ") " & _
                               "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%') " & _
                               sWhereStatus
                    Else
                        sSql = "SELECT DS_MATERIAL " & _
                               "FROM DBO.SEL_MATERIAIS " & _
                               "WHERE (CD_MATERIAL = " & txt_Produto.Text & ") " & _
                               "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%') " & _
                               sWhereStatus
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_TBL_MATERIAIS, sSql)

                    sSql = String.Empty

                    ' No row means the code is unknown, or it is excluded by the service, branch
                    ' or status rules above. All of these give the same error.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' Shows the material description for the matched code.
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    Rst_TBL_MATERIAIS = Nothing

                End With

            ElseIf txt_Produto.Text <> "" AndAlso Not txt_Produto.Text.Contains(";") Then

                ' Non-numeric text without ";" is treated as a search term and opens the material
                ' search.
                frm_Nome = Mid(Me.Name, 1, 17)

                Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                ' If the text is still not numeric and has no ";" after the search, it is cleared
                ' along with the label and error.
                If Not IsNumeric(txt_Produto.Text) AndAlso Not txt_Produto.Text.Contains(";") Then

                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else

                ' A ";" list keeps its current label, while empty text clears it.
                lbl_Produto.Text = If(txt_Produto.Text.Contains(";"), lbl_Produto.Text, "")
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                ' The shared search results are reset on this branch, both for empty text and for
                ' ";" lists.
                codigos_Pesquisados = ""
                Codigo_Pesquisado = 0

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' After the material search, copies its result into txt_Produto and resolves the name.
    ''' Multiple codes in codigos_Pesquisados take priority over the single Codigo_Pesquisado.
    ''' </summary>
    Private Sub btn_Produto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Produto.Click

        Try

            frm_Nome = Mid(Me.Name, 1, 17)

            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            ' If codigos_Pesquisados is "5;8", the box gets "5;8". If it is empty and
            ' Codigo_Pesquisado is 12, the box gets "12". If both are empty or 0, the box gets "".
            txt_Produto.Text = If(String.IsNullOrEmpty(codigos_Pesquisados), If(Codigo_Pesquisado = 0, "", Codigo_Pesquisado), codigos_Pesquisados)

            BuscarNome(txt_Produto, lbl_Produto, "TBL_MATERIAIS", "CD_MATERIAL", "DS_MATERIAL", "", "")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

        ' Outside the Try, so the focus moves to txt_SubGrupo even after an error.
        txt_SubGrupo.Focus()

    End Sub

#End Region

#Region " ComboBox relatório "

    ''' <summary>
    ''' Rebuilds the layout list before Configura_Filtros runs, so the filters are set after the new
    ''' report's layouts are in place.
    ''' </summary>
    Private Sub cmb_Relatorio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Relatorio.SelectedIndexChanged

        Configura_Layout_Combo_Relatorios()
        Configura_Filtros()

    End Sub

    Private Sub cmb_Layout_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Layout.SelectedIndexChanged

        ' A layout change alone also re-applies the filters.
        Configura_Filtros()

    End Sub

#End Region

#Region " Campo Data Inicial "

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus

        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)

    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus

        SemFocus(Me, txt_DtInicial, 1)

    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress

        ' Dates go through Numeros, a different filter from the NumerosP used on the code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' An empty date shows the required-field icon but does not cancel, so the focus can still
    ''' leave. A malformed date cancels and keeps the focus.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            If txt_DtInicial.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub

            ElseIf Not Trim(txt_DtInicial.Text) = "" Then

                ' Format_Data receives the box and its text, and a False result blocks leaving the
                ' field.
                If Not (Format_Data(txt_DtInicial, txt_DtInicial.Text)) Then

                    e.Cancel = True
                    Exit Sub

                End If

            End If

            ' For the "Inventário" report the final date is overwritten with the initial date once
            ' it passes Format_Data, giving a single-day range.
            Select Case cmb_Relatorio.Text
                Case "Inventário"

                    txt_DtFinal.Text = txt_DtInicial.Text

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Campo Data Final "

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus

        ComFocus(Me, txt_DtFinal, "Data Final.", 0)

    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus

        SemFocus(Me, txt_DtFinal, 1)

    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same rules as the initial date, but nothing is copied back into txt_DtInicial.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try

            If txt_DtFinal.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub

            ElseIf Not Trim(txt_DtFinal.Text) = "" Then

                If Not (Format_Data(txt_DtFinal, txt_DtFinal.Text)) Then

                    e.Cancel = True
                    Exit Sub

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
