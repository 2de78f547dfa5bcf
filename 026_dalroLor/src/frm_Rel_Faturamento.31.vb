' Drives the filter boxes of a report form. Each code box (classification, state, freight payer,
' indicating seller, employee, route) has a KeyPress that routes every character through
' Funcoes.Numeros and a search key or button that opens a shared search form. Most of them also
' have a Validating handler that looks the typed code up over the ADODB connection CnBanco and
' shows its description in the matching label. A failed lookup sets an icon on
' frm_Principal.ErrorProvider and cancels the focus change, and an exception is reported through
' Trata_Erros and cancels too. A branch combo fills ed_Filial either with every branch of the
' current company, joined by semicolons, or with the single default branch.
Imports ADODB

Partial Public Class frm_Rel_Faturamento
    Inherits Form

    ' Mode passed to ComFocus/SemFocus: lookup hint / white back colour.
    Private Enum eTipoFocusNumerico As Byte
        Inteiro = 1
    End Enum

    ''' <summary>
    ''' Pressing the key whose code equals Cd_Campo_Pesq opens the same search as the button. The
    ''' KeyEventArgs is passed on as the EventArgs parameter, which it derives from.
    ''' </summary>
    Private Sub txt_Classificacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Classificacao.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Classificacao_Click(sender, e)

            End If

        Catch ex As Exception

            ' The reported text is the exception message followed by this handler's own name, read
            ' by reflection, so the report shows which event failed. Every handler below repeats
            ' this pattern.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Classificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Classificacao.KeyPress

        ' The typed character's code goes through Funcoes.Numeros, and the returned code replaces
        ' the key, so the box receives whatever that function maps each key to. Every code box in
        ' this class uses the same line.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Validating runs when focus leaves the box, and setting e.Cancel keeps focus in the box. Text
    ''' equal to txt_DescCampo changes nothing, a numeric code is looked up, and anything else
    ''' clears the label and the error icon.
    ''' </summary>
    Private Sub txt_Classificacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating

        Dim _Tabela As New Recordset
        Try

            ' When the text equals txt_DescCampo, no query runs and the label and error icon keep
            ' whatever they showed before.
            If txt_Classificacao.Text = txt_DescCampo Then

                Exit Sub

            End If

            ' IsNumeric gates the lookup, so an empty box (IsNumeric("") is False) clears the
            ' description instead of querying. It also keeps the text that is concatenated into
            ' the WHERE clause a plain number.
            If IsNumeric(txt_Classificacao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                ' DoEvents lets the status-bar text paint before the query blocks the UI thread.
                Application.DoEvents()

                Dim _Str As String

                With _Tabela

                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount below reliable. An ADO
                    ' server-side forward-only cursor reports -1, which never equals 0, so the
                    ' not-found branch would be skipped.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    _Str = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_ENTIDADES_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Tabela, _Str)
                    _Str = String.Empty

                    ' Zero rows means the code does not exist. For example, typing 999 when no
                    ' classification 999 exists shows the message icon, and e.Cancel holds focus
                    ' in the box.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' On a match, the first row's description fills the label and the empty
                        ' message clears any icon left by an earlier failure.
                        lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                ' The normal path closes the recordset itself and then drops the reference. The
                ' Catch path hands it to Fechar_Recordset instead, because the failure may come
                ' before Close or inside Abrir_RecordSet.
                _Tabela = Nothing

            Else

                lbl_Classificacao.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Fechar_Recordset(_Tabela)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' Cancelling after an error keeps focus in the box, just as a not-found code does.
            e.Cancel = True

        End Try

    End Sub

    Private Sub btn_Classificacao_Click(sender As Object, e As EventArgs) Handles btn_Classificacao.Click

        Try

            ' frm_Nome is a shared string made of the first 19 characters of this form's Name plus
            ' a per-field suffix. A Name of "frm_Rel_Faturamento" (exactly 19 characters) gives
            ' "frm_Rel_Faturamento_Classificacao", while a longer Name is cut to 19 characters
            ' first. It is assigned before Centra_Pesquisa runs, so it is already set when the
            ' search opens.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Classificacao"

            ' Classification uses frm_PesqPadrao, states use frm_PesqPadrao_Tres_Colunas, and the
            ' people searches use frm_PesqEntidades, each with its own form-name string as the
            ' second argument.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Classificacao", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each box here passes the same mode value to ComFocus on entry and to SemFocus on exit, so a
    ''' change to one call belongs in the other as well.
    ''' </summary>
    Private Sub txt_UF_GotFocus(sender As Object, e As EventArgs) Handles txt_UF.GotFocus

        ' The literal 1 is the same value as eTipoFocusNumerico.Inteiro, which the later boxes
        ' pass by name.
        Call ComFocus(Me, Me.txt_UF, "Código do Estado / UF.", 1)

    End Sub

    Private Sub txt_UF_LostFocus(sender As Object, e As EventArgs) Handles txt_UF.LostFocus

        Call SemFocus(Me, Me.txt_UF, 1)

    End Sub

    Private Sub txt_UF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UF.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_UF_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same flow as the classification check, run against the states table keyed by CD_ESTADO. The
    ''' label receives DS_ESTADO.
    ''' </summary>
    Private Sub txt_UF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating

        Dim _Tabela As New Recordset
        Try

            ' Single-line form of the same txt_DescCampo early exit.
            If txt_UF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_UF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                Application.DoEvents()

                Dim _Str As String

                With _Tabela

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    _Str = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & Me.txt_UF.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Tabela, _Str)
                    _Str = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_UF.Text = .Fields("DS_ESTADO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                _Tabela = Nothing

            Else

                lbl_UF.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Fechar_Recordset(_Tabela)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True

        End Try

    End Sub

    Private Sub btn_UF_Click(sender As Object, e As EventArgs) Handles btn_UF.Click

        Try

            ' The "_Estados" suffix distinguishes this search's frm_Nome from the other fields'
            ' searches.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Estados"

            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    Private Sub txt_tomador_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_tomador_Frete.GotFocus

        Call ComFocus(Me, Me.txt_tomador_Frete, "Código do Tomador do Frete.", 1)

    End Sub

    Private Sub txt_tomador_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_tomador_Frete.LostFocus

        Call SemFocus(Me, Me.txt_tomador_Frete, 1)

    End Sub

    Private Sub txt_tomador_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_tomador_Frete.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_tomador_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_tomador_Frete.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_tomador_Frete_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The code is looked up in TBL_ENTIDADES with no further condition, so any existing entity
    ''' code is accepted here, unlike the employee check, which adds a flag and a branch filter.
    ''' </summary>
    Private Sub txt_tomador_Frete_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_tomador_Frete.Validating

        Dim _Tabela As New Recordset
        Try

            If txt_tomador_Frete.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_tomador_Frete.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tomador do Frete."
                System.Windows.Forms.Application.DoEvents()

                Dim _Str As String = ""

                With _Tabela

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    _Str = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_tomador_Frete.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Tabela, _Str)
                    _Str = String.Empty

                    If .RecordCount = 0 Then

                        ' This message has no final period, unlike the other boxes' not-found
                        ' text.
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_tomador_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_tomador_Frete.Text = .Fields("DS_ENTIDADE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_tomador_Frete, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                _Tabela = Nothing

            Else

                lbl_tomador_Frete.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_tomador_Frete, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Fechar_Recordset(_Tabela)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True

        End Try

    End Sub

    Private Sub btn_tomador_Frete_Click(sender As Object, e As EventArgs) Handles btn_tomador_Frete.Click

        Try

            frm_Nome = Mid(Me.Name, 1, 19) & "_Tomador_Frete"

            ' The freight-payer search opens frm_PesqEntidades with "frm_Transportador" as the
            ' form-name argument.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Changing the combo rewrites both ed_Filial and lbl_Filial. Index 1 loads every branch of the
    ''' company in Codigo_Empresa, and any other index falls back to the single branch in
    ''' Codigo_Filial.
    ''' </summary>
    Private Sub cmb_Exibir_Todas_Filiais_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Exibir_Todas_Filiais.SelectedValueChanged

        Try

            frm_Principal.st_Status.Text = "Aguarde... Validando Filtro Filial."
            Application.DoEvents()

            ' The index-1 path uses the global Codigo_Empresa, while the other path reads the
            ' company from ed_Empresa.Text.
            If Me.cmb_Exibir_Todas_Filiais.SelectedIndex = 1 Then

                Dim _Tabela As New Recordset
                Dim _Str As String = ""

                With _Tabela

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    _Str = "SELECT CD_FILIAL, DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Tabela, _Str)
                    _Str = String.Empty

                    ' With more than one branch, ed_Filial becomes a semicolon-separated list and
                    ' the label shows the fixed text "SELEÇÃO MULTIPLA" instead of a name.
                    If .RecordCount > 1 Then

                        ed_Filial.Text = ""
                        lbl_Filial.Text = "SELEÇÃO MULTIPLA"

                        Do While Not .EOF

                            ' Each row appends its code and a separator, so the text always ends
                            ' with one extra ";".
                            ed_Filial.Text = ed_Filial.Text & .Fields("CD_FILIAL").Value & ";"
                            .MoveNext()

                        Loop

                        ' Mid drops the trailing separator. Codes 1, 2 and 5 build "1;2;5;" (6
                        ' characters), and Mid(text, 1, 5) gives "1;2;5".
                        ed_Filial.Text = Mid(ed_Filial.Text, 1, Len(ed_Filial.Text) - 1)

                    Else

                        ' With a single row, that branch's code and description are shown
                        ' directly.
                        ed_Filial.Text = .Fields("CD_FILIAL").Value
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                    End If

                    .Close()


                End With

                _Tabela = Nothing

            Else

                ' Without a numeric company code, the default branch is not applied and both boxes
                ' keep their current contents.
                If Not IsNumeric(ed_Empresa.Text) Then

                    Exit Sub

                End If

                ed_Filial.Text = Codigo_Filial

                ' The description is fetched only when Codigo_Filial yields numeric text. The
                ' filter pairs the branch code with the company code, so the same branch number
                ' under another company is not matched.
                If IsNumeric(ed_Filial.Text) Then

                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & ed_Empresa.Text, "", "")

                End If

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus

        ' The hint text and mode are shown on entry, and SemFocus below undoes the focus styling
        ' on exit.
        Call ComFocus(Me, Me.txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", eTipoFocusNumerico.Inteiro)

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus

        Call SemFocus(Me, Me.txt_Vendedor_Indicador_Venda, 1)

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown

        Try

            ' Inverted form of the same key check: any other key returns at once.
            If Not (e.KeyCode = Cd_Campo_Pesq) Then Exit Sub

            Call btn_Vendedor_Indicador_Venda_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The Handles clause, not the doubled method name, binds this to the seller box's Validating
    ''' event.
    ''' </summary>
    Private Sub txt_Vendedor_Indicador_Venda_Indicador_Venda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating

        Dim _Tabela As New Recordset
        Try

            If txt_Vendedor_Indicador_Venda.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim _Str As String

                With _Tabela

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Any entity code passes, because this WHERE clause has no seller flag.
                    _Str = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Tabela, _Str)
                    _Str = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_ENTIDADE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                ' The success path ends here, and the status text set above is left as is.
                _Tabela = Nothing

            Else

                ' A non-numeric or empty code clears the description and the error icon.
                lbl_Vendedor_Indicador_Venda.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Fechar_Recordset(_Tabela)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True

        End Try

    End Sub

    Private Sub btn_Vendedor_Indicador_Venda_Click(sender As Object, e As EventArgs) Handles btn_Vendedor_Indicador_Venda.Click

        Try

            ' The "_Vendedor_Indicador_Venda" suffix gives this search its own frm_Nome, separate
            ' from the freight-payer search that opens the same form.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Vendedor_Indicador_Venda"

            ' The caption is set on the shared frm_PesqEntidades instance before it opens. The
            ' freight-payer and employee buttons open that same instance without setting a
            ' caption.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Funcionario_GotFocus(sender As Object, e As EventArgs) Handles txt_Funcionario.GotFocus

        ' The hint text here refers to a helper, while the label and lookup below use the employee
        ' fields.
        Call ComFocus(Me, Me.txt_Funcionario, "Código do Ajudante Um.", eTipoFocusNumerico.Inteiro)

    End Sub

    Private Sub txt_Funcionario_LostFocus(sender As Object, e As EventArgs) Handles txt_Funcionario.LostFocus

        Call SemFocus(Me, Me.txt_Funcionario, 1)

    End Sub

    Private Sub txt_Funcionario_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Funcionario.KeyDown

        Try

            If Not (e.KeyCode = Cd_Campo_Pesq) Then Exit Sub

            Call btn_Funcionario_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Funcionario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Funcionario.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same flow as the other checks, with a stricter query that accepts only flagged employees.
    ''' </summary>
    Private Sub txt_Funcionario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Funcionario.Validating

        Dim _Tabela As New Recordset
        Try

            If txt_Funcionario.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Funcionario.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ajudante Um."
                Application.DoEvents()

                Dim _Str As String = ""

                With _Tabela

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only entities with X_FUNCIONARIO = 1 match, further narrowed by the text
                    ' from Get_Filtro_Entidade_Filial(Me). That text is appended straight after "=
                    ' 1", so it must be empty or begin with its own " AND". For example, an
                    ' existing entity 12 without the flag is reported as not found.
                    _Str = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Funcionario.Text & " AND X_FUNCIONARIO = 1" & Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Tabela, _Str)
                    _Str = String.Empty

                    ' A code that exists but fails the flag or branch condition lands here just
                    ' like an unknown code.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Funcionario.Text = .Fields("DS_ENTIDADE").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                _Tabela = Nothing

            Else

                lbl_Funcionario.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Fechar_Recordset(_Tabela)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True

        End Try

    End Sub

    Private Sub btn_Funcionario_Click(sender As Object, e As EventArgs) Handles btn_Funcionario.Click

        Try

            ' The suffix includes an accented character, and the search opens with "frm_Clientes"
            ' as the form-name argument.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Ajudante_Funcionário"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The route box follows the same focus, key and KeyPress pattern as the other code boxes.
    ''' </summary>
    Private Sub txt_Rota_GotFocus(sender As Object, e As EventArgs) Handles txt_Rota.GotFocus

        Call ComFocus(Me, Me.txt_Rota, "Código da Rota.", eTipoFocusNumerico.Inteiro)

    End Sub

    Private Sub txt_Rota_LostFocus(sender As Object, e As EventArgs) Handles txt_Rota.LostFocus

        Call SemFocus(Me, Me.txt_Rota, 1)

    End Sub

    Private Sub txt_Rota_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Rota.KeyDown

        Try

            ' Only the search key continues to btn_Rota_Click.
            If Not (e.KeyCode = Cd_Campo_Pesq) Then Exit Sub

            Call btn_Rota_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Rota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Rota.KeyPress

        ' Same character mapping through Funcoes.Numeros as the other code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

End Class
