' Looks up and checks the codes typed into this form's header fields: material, service order,
' production order, correction record and company. Each Validating handler queries the database
' through ADODB, shows the matching description in a label, and marks an unknown code with the
' main form's ErrorProvider, setting e.Cancel so focus stays in the box. KeyPress handlers send
' each key through Funcoes.Numeros, and the search key in KeyDown opens the same search form as
' the field's button. The handlers share state with the rest of the program: frm_Nome before a
' search form opens, Variaveis.Codigo_Pesquisado before Localizar, X_Unidade_Inteira after a
' material is found, and the main form's status bar. The insumo detail button saves through Gravar
' first, so the detail form opens only for a record that has a numeric code.
Imports ADODB

Partial Public Class frm_Correcao_Apontamentos_Producao
    Inherits System.Windows.Forms.Form

#Region " Bloco de Variáveis "

#End Region

#Region " Bloco de Eventos das Caixas de Texto "
#Region " Produto "
    ''' <summary>
    ''' Checks the material code when the box loses focus. Empty text clears the error and is
    ''' accepted. Non-numeric text clears the label and error without a query, and validation is not
    ''' cancelled. Numeric text is looked up, first by material code, barcode or identification
    ''' code, and then, if enabled, through the extra identification condition.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text equal to Variaveis.txt_DescCampo returns at once, leaving the label, error icon
            ' and cached values unchanged.
            If txt_Produto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then
                Dim X_Comando As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                ' Força o "Refresh" da Rotina, para Mostrar a Mensagem.
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives RecordCount the real row count, and the checks
                    ' below depend on it. A server-side forward-only ADO cursor can report -1,
                    ' which would pass as "found" in the test further down.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The material may be typed as its own code, its barcode or its identification
                    ' code. The branch filter accepts materials with no branch, exactly this
                    ' branch, or a semicolon list holding it; with Codigo_Filial 3, a
                    ' CD_FILIAL_MATERIAL of "1;3" matches through '%;3'.
                    X_Comando = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA " &
                                "FROM DBO.SEL_MATERIAIS " &
                                "WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (" &
                                "CD_FILIAL_MATERIAL IS NULL OR " &
                                "CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " &
                                "CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR " &
                                "CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                    ' Runs the first query into Rst. Both queries put the typed text into the SQL
                    ' unquoted for CD_MATERIAL, so this branch runs only when IsNumeric accepted
                    ' the text.
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, X_Comando)

                    X_Comando = String.Empty
                    ' Fallback search, used only when X_Pesquisa_Cod_Identificacao_Vinculado is
                    ' True and the first query returned no rows. It repeats the same branch
                    ' filter. The fragment returned by Funcoes.Get_Materiais_Codigo_Identificacao
                    ' is appended directly after the CD_IDENTIFICACAO comparison, inside the OR
                    ' group, so a non-empty fragment has to begin with its own connector for the
                    ' SQL to stay valid.
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True AndAlso
                   .RecordCount = 0 Then
                        ' State 1 is adStateOpen. Rst must be closed before Abrir_RecordSet
                        ' reopens it with the new command, because ADO raises an error when Open
                        ' is called on a recordset that is already open.
                        If .State = 1 Then .Close()
                        X_Comando = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA " &
                                    "FROM DBO.SEL_MATERIAIS " &
                                    "WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Funcoes.Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND (" &
                                    "CD_FILIAL_MATERIAL IS NULL OR " &
                                    "CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " &
                                    "CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR " &
                                    "CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, X_Comando)

                        X_Comando = String.Empty
                    End If

                    ' No row was found by either query. The error text goes on the box, and
                    ' e.Cancel keeps focus there until the code is corrected or cleared.
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the current (first) row is read. If a barcode or identification
                        ' code matches several materials, the first row returned is the one used.
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        ' Replaces the typed text with the material's own code. Typing a barcode
                        ' therefore leaves CD_MATERIAL in the box, and later code reading
                        ' txt_Produto sees the material code.
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value

                        ' Must run after the box holds CD_MATERIAL, so X_Unidade_Inteira is worked
                        ' out from the material code and not from a barcode or identification code
                        ' that was typed.
                        X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(txt_Produto.Text)

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Produto.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            ' Any exception goes to Trata_Erros with the method name added. e.Cancel is not set on
            ' this path, so the field is accepted even though the lookup failed.
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " Ordem de Serviço "
    Private Sub txt_Ordem_Servico_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Ordem_Servico.GotFocus
        Call Procedures.ComFocus(Me, txt_Ordem_Servico, "Código da Ordem de Serviço.", 1)
    End Sub

    Private Sub txt_Ordem_Servico_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Ordem_Servico.LostFocus
        Call Procedures.SemFocus(Me, txt_Ordem_Servico, 1)
    End Sub

    Private Sub txt_Ordem_Servico_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ordem_Servico.KeyPress
        ' The typed character is turned into its character code, passed to Funcoes.Numeros, and
        ' the returned code replaces the keystroke. The same filter is used on every numeric box
        ' in this file.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ordem_Servico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Ordem_Servico.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq does the same as clicking the
            ' search button. KeyEventArgs derives from EventArgs, so it can be passed straight to
            ' the Click handler.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Ordem_Servico_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the material and company fields, this handler has no separate empty-text check. Empty
    ''' text fails IsNumeric and reaches the Else branch, which clears the label and error.
    ''' </summary>
    Private Sub txt_Ordem_Servico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Servico.Validating
        Try
            If txt_Ordem_Servico.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Ordem_Servico.Text) Then
                Dim X_Comando As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço."
                ' Força o "Refresh" da Rotina, para Mostrar a Mensagem.
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only orders with CD_STATUS = 1 are accepted. An order that exists with any
                    ' other status gets the same "Nenhum Registro" error as a code that does not
                    ' exist.
                    X_Comando = "SELECT CD_CLIENTE, DS_CLIENTE, DT_EMISSAO " &
                                "FROM DBO.SEL_ORDEM_SERVICO " &
                                "WHERE CD_ORDEM = " & txt_Ordem_Servico.Text & " AND (CD_STATUS = 1) "
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, X_Comando)

                    X_Comando = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label joins the client description and the emission date with one
                        ' space, for example a client name followed by its order date.
                        lbl_Ordem_Servico.Text = (.Fields("DS_CLIENTE").Value & " " & .Fields("DT_EMISSAO").Value)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Ordem_Servico.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ordem_Servico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ordem_Servico.Click
        Try
            ' Stores this form's name in the shared frm_Nome before Centra_Pesquisa opens the
            ' service-order search form.
            frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " Ordem de Produção "
    Private Sub txt_Ordem_Producao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Ordem_Producao.GotFocus
        Call Procedures.ComFocus(Me, txt_Ordem_Producao, "Código da Ordem de Produção.", 1)
    End Sub

    Private Sub txt_Ordem_Producao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Ordem_Producao.LostFocus
        Call Procedures.SemFocus(Me, txt_Ordem_Producao, 1)
    End Sub

    Private Sub txt_Ordem_Producao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ordem_Producao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ordem_Producao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Ordem_Producao.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Ordem_Producao_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the production order the same way as the service order, but matches on CD_ENTRADA
    ''' and applies no status filter, so any existing entry is accepted.
    ''' </summary>
    Private Sub txt_Ordem_Producao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Producao.Validating
        Try
            If txt_Ordem_Producao.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Ordem_Producao.Text) Then
                Dim X_Comando As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Produção."
                ' Força o "Refresh" da Rotina, para Mostrar a Mensagem.
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    X_Comando = "SELECT DS_ENTIDADE " &
                                "FROM DBO.SEL_ORDEM_PRODUCAO " &
                                "WHERE CD_ENTRADA = " & txt_Ordem_Producao.Text
                    ' Opens the production-order query. A non-empty result fills the label with
                    ' DS_ENTIDADE from the first row.
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, X_Comando)

                    X_Comando = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Producao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Ordem_Producao.Text = (.Fields("DS_ENTIDADE").Value)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Producao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Ordem_Producao.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Producao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ordem_Producao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ordem_Producao.Click
        Try
            ' frm_Nome is set to this form's name before the production-order search form is
            ' opened, in the same order as the other search buttons.
            frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa(frm_PesqOrdem_Producao, "frm_Ordem_Producao", False, False)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Detalhamento de Apontamento de Insumo "
    ''' <summary>
    ''' Opens the insumo detail form for the current correction record, making sure the record is
    ''' saved first.
    ''' </summary>
    Private Sub btn_Detalhamento_Apontamento_Insumos_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Apontamento_Insumos.Click
        Try
            ' lbl_Cod is not numeric while the record has no code yet. Gravar(0) is tried, and if
            ' lbl_Cod is still not numeric afterwards (the save did not produce a code) the method
            ' exits without opening the detail form.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                ' For a record that already has a code, the save prompt appears only when the
                ' permission row allows changes (X_ALTERAR) and btn_Editar is disabled. Answering
                ' No opens the detail form without saving.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' Reached after a successful first save, or for a record that already has a code
            ' whether or not it was saved again.
            Call Procedures.Centra_Detalhamento(frm_Correcao_Apontamentos_Producao_Insumos, 0)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Código do Lançamento "
    Private Sub txt_Codigo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ' The last argument is 0 here, while this box's LostFocus handler and the other boxes pass
        ' 1.
        Call Procedures.ComFocus(Me, txt_Codigo, "Código do Lançamento.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call Procedures.SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Uses the typed code only to load an existing correction record. It never sets e.Cancel, so
    ''' focus may always leave this box. Empty or non-numeric text skips the query and only resets
    ''' the status bar.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                Dim Rst As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' Força o "Refresh" da Rotina, para Mostrar a Mensagem.
                Application.DoEvents()
                Dim X_Comando As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Queries the table directly, not a SEL_ view, and only checks whether the
                    ' code exists. The full load is done by Localizar.
                    X_Comando = "SELECT CD_CORRECAO " &
                                "FROM DBO.TBL_CORRECAO_APONTAMENTOS_PRODUCAO " &
                                "WHERE (CD_CORRECAO = " & txt_Codigo.Text & ")"
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, X_Comando)

                    X_Comando = String.Empty
                    If .RecordCount > 0 Then
                        ' Localizar reads the code from Variaveis.Codigo_Pesquisado, so the value
                        ' must be stored before the call.
                        Variaveis.Codigo_Pesquisado = .Fields("CD_CORRECAO").Value
                        Call Localizar()
                    Else
                        ' The message tells the user the box is for searching only, not for
                        ' choosing a new code. The box is then focused, cleared and the form reset
                        ' through Novo(0).
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
                Rst = Nothing
            End If

            ' Runs on every path that does not throw, including non-numeric input. Among the
            ' Validating handlers in this file, only this one sets the status bar back to
            ' "Pronto.".
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " Empresa "
    Private Sub txt_Empresa_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call Procedures.ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call Procedures.SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Empty text is accepted: the label and error are cleared and validation ends. Numeric text is
    ''' looked up in SEL_EMPRESAS, and an unknown code cancels validation.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If txt_Empresa.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                lab_Empresa.Text = ""
                Exit Sub
            End If

            If txt_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then
                Dim X_Comando As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' Força o "Refresh" da Rotina, para Mostrar a Mensagem.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Closes the recordset if it is already open, so the Open call inside
                    ' Abrir_RecordSet starts from a closed state.
                    If .State = 1 Then .Close()
                    X_Comando = "SELECT CD_EMPRESA, DS_EMPRESA " &
                                "FROM DBO.SEL_EMPRESAS " &
                                "WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, X_Comando)

                    X_Comando = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Shows DS_EMPRESA from the first row. txt_Empresa keeps the typed code,
                        ' because the query matches only on CD_EMPRESA.
                        lab_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            ElseIf txt_Empresa.Text <> "" Then
                frm_Nome = Me.Name
                Call Procedures.Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
                ' After the search form returns, the box is checked again. If it still holds no
                ' numeric code, the box, label and error are all cleared, and validation passes
                ' with the field empty.
                If IsNumeric(txt_Empresa.Text) = False Then
                    txt_Empresa.Text = ""
                    lab_Empresa.Text = ""
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lab_Empresa.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome gets this form's name before Centra_Pesquisa opens frm_PesqEmpresa. The
            ' same call is used when letters are typed into the box.
            frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " Filial "
    Private Sub txt_Filial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call Procedures.ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call Procedures.SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Pressing the Variaveis.Cd_Campo_Pesq key in the branch box runs btn_Filial_Click, the same
    ''' path as the search-key handlers of the other fields.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#End Region

End Class
