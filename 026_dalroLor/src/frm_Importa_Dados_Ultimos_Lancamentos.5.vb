' Resolves the typed codes of the product, entity, transporter, seller, wallet and payment-form
' boxes on this import form into their descriptions. Each box follows the same path: focus events
' call ComFocus and SemFocus, KeyPress filters keys, and the Cd_Campo_Pesq key is routed to the
' matching button's Click handler, which sets the shared frm_Nome and opens a search form through
' Centra_Pesquisa. On Validating, a numeric code is looked up over CnBanco through
' Abrir_RecordSet, and the result fills the description label. A missing row sets an error on
' frm_Principal.ErrorProvider and cancels the focus change. Every handler reports exceptions
' through Trata_Erros instead of letting them escape.
Imports System.ComponentModel
Partial Public Class frm_Importa_Dados_Ultimos_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each box that has a GotFocus handler here pairs it with a LostFocus handler: ComFocus runs
    ''' on entry with the box's hint text, and SemFocus runs on exit.
    ''' </summary>
    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus

        ComFocus(Me, Me.txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus

        SemFocus(Me, Me.txt_Produto, 1)

    End Sub

    ''' <summary>
    ''' The KeyEventArgs is passed on as the click handler's EventArgs, which is valid because
    ''' KeyEventArgs derives from EventArgs, so the key and the button reach one shared search path.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception

            ' The reflected method name makes the report name the failing handler, for example
            ' "txt_Produto_KeyDown", together with the form name.
            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " &
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress

        ' The product box filters keys through Letras with False, while the transporter, seller,
        ' wallet and payment boxes use Numeros, which is why product validation has a separate
        ' branch for non-numeric text.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    ''' <summary>
    ''' Three outcomes: numeric text is looked up against active, non-service materials of the
    ''' current branch; other non-empty text opens the material search; empty text clears the label
    ''' and the error.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try

            ' When the box holds exactly txt_DescCampo, validation stops here, and the label and
            ' error icon keep whatever state they had.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            Dim cmd As String
            If IsNumeric(txt_Produto.Text) Then
                ' IsNumeric also accepts text such as "-3" or "1.5". Matching the trimmed text
                ' against a pattern for any non-digit rejects these and cancels before a query
                ' runs, so only plain digit strings like "125" reach the SQL.
                If Trim(txt_Produto.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                ' DoEvents lets the status bar repaint with the waiting message before the
                ' blocking database call.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                System.Windows.Forms.Application.DoEvents()

                Dim rst As New ADODB.Recordset

                With rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer

                    ' The branch filter accepts a material with no branch, or a
                    ' semicolon-separated list that contains Codigo_Filial as a whole item. With
                    ' Codigo_Filial "3", the values "3", "1;3", "3;5" and "1;3;5" match, but
                    ' "13;5" does not, because every pattern bounds the code by a semicolon or by
                    ' the end of the string.
                    cmd = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS " &
                          "WHERE (X_SERVICO = 0) AND " &
                          "(CD_MATERIAL = " & txt_Produto.Text & ") AND " &
                          "(X_ATIVO = 1) AND " &
                          "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    ' The helper receives this handler's name and the form name along with the
                    ' recordset and SQL, so the same call shape recurs in every lookup below.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                         Me.Name, 0, rst, cmd)

                    cmd = String.Empty

                    ' On a miss the label is not cleared, so it can still show the description
                    ' from an earlier valid code while the error icon is displayed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Produto,
                                      "Nenhum Registro com este Código.",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the current (first) row is read, so if several materials matched,
                        ' only one description is shown.
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        ' An empty message removes the error icon that an earlier failed
                        ' validation may have set.
                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Produto,
                                      "",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed and released in both the found and not-found cases
                    ' before the handler returns.
                    .Close()

                End With

                rst = Nothing

            Else
                If txt_Produto.Text <> "" Then
                    frm_Nome = Me.Name
                    ' frm_Nome is set to the bare form name for the product, while every other
                    ' button here appends a field suffix, so each field gives the shared variable
                    ' a distinct value.
                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                    ' The text is tested again after the search call. Only a numeric text survives
                    ' this check, and anything else is cleared together with the label and the
                    ' error icon.
                    If IsNumeric(txt_Produto.Text) = False Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Produto,
                                      "",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' Empty input is accepted without a query: the description is blanked and no
                    ' cancel is raised.
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Produto,
                                      "",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " &
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " &
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' This follows the product pattern, but the lookup restricts to entities flagged as clients.
    ''' The typed text may be either the entity code or a CPF/CNPJ number.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating

        Try

            If (txt_Entidade.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then
                ' The non-digit check also forces a CPF/CNPJ to be typed without punctuation:
                ' "12.345.678/0001-99" fails here, while "12345678000199" goes on to the query.
                If Trim(txt_Entidade.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim rst As New ADODB.Recordset
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                    Dim cmd As String

                    ' The same text is compared twice, as a numeric CD_ENTIDADE and as the quoted
                    ' result of DBO.LIMPAR_CNPJ_ALFANUMERICO over NR_CPFCNPJ. Either match returns
                    ' the row, provided X_CLIENTE is 1.
                    cmd = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Entidade.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Entidade.Text & "') AND (X_CLIENTE = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, cmd)

                    cmd = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' If one entity's code equals another client's cleaned document number,
                        ' both rows return and only the first description is displayed.
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rst = Nothing
            Else
                If (txt_Entidade.Text = "") = False Then
                    ' The "_Entidade" suffix marks this field in frm_Nome. The same value is used
                    ' by the button handler, so typing text and clicking reach the search in the
                    ' same state.
                    frm_Nome = Me.Name & "_Entidade"
                    Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                    If IsNumeric(txt_Entidade.Text) = False Then
                        txt_Entidade.Text = ""
                        lbl_Entidade.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Entidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If


        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click

        Try
            ' frm_PesqEntidades is shared with the transporter and seller buttons; the suffix and
            ' the second argument are what differ between the three.
            frm_Nome = Me.Name & "_Entidade"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus

        ComFocus(Me, Me.txt_Transportador, "Código do Transportador.", 1)

    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus

        SemFocus(Me, Me.txt_Transportador, 1)

    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress

        ' The key code is converted to an Int32, passed through Numeros, and the returned number
        ' is converted back to the character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Unlike the product and entity boxes, this handler has no non-digit pattern check and no
    ''' search for non-numeric text. Non-numeric input only blanks the label and the error and is
    ''' never cancelled.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try

            If (txt_Transportador.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(txt_Transportador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                System.Windows.Forms.Application.DoEvents()
                Dim rst As New ADODB.Recordset
                Dim cmd As String
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer

                    ' The result of Get_Filtro_Entidade_Filial is joined directly after
                    ' "X_Transportador = 1" with no space, so its text becomes part of the same
                    ' WHERE clause as returned.
                    cmd = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                          "WHERE CD_ENTIDADE = " & txt_Transportador.Text & " " &
                          "AND X_Transportador = 1" &
                          Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, cmd)

                    cmd = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Transportador,
                                      "Nenhum Registro com este Código",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Setting Cancel keeps focus in the box until a code that exists as a
                        ' transporter is entered or the box is emptied.
                        e.Cancel = True
                    Else
                        lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With
                rst = Nothing
            Else
                lbl_Transportador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If


        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Transportador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click

        Try
            frm_Nome = Me.Name & "_Transportador"
            ' The search form is the same as for entities; "frm_Transportador" and the
            ' "_Transportador" suffix distinguish this request.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Transportador_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " &
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub



    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus

        ComFocus(Me, Me.txt_Vendedor, "Código do Vendedor.", 0)

    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus

        SemFocus(Me, Me.txt_Vendedor, 1)

    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress

        ' This uses the same Numeros round trip as the transporter box: char to Int32 code,
        ' filter, then back to char.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " &
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' This mirrors the transporter lookup, but requires X_VENDEDOR = 1 and applies the same branch
    ''' filter from Get_Filtro_Entidade_Filial.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try

            If (txt_Vendedor.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                System.Windows.Forms.Application.DoEvents()
                Dim rst As New ADODB.Recordset
                Dim cmd As String

                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer

                    cmd = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                          "WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " " &
                          "AND X_VENDEDOR = 1" &
                          Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, cmd)

                    cmd = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Vendedor,
                                      "Nenhum Registro com este Código.",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else

                        ' Only DS_ENTIDADE is selected here, unlike the transporter query, which
                        ' also returns CD_ENTIDADE.
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Vendedor,
                                      "",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rst = Nothing

            Else

                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Vendedor,
                              "",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If


        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " &
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
        Try

            frm_Nome = Me.Name & "_Vendedor"
            ' Only this button sets the shared search form's caption in this code, so the caption
            ' is assigned before Centra_Pesquisa opens the form.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " &
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus

        ComFocus(Me, Me.txt_Carteira, "Código da Carteira.", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus

        SemFocus(Me, Me.txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " &
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The wallet lookup matches on CD_CARTEIRA alone, with no active flag or branch condition,
    ''' unlike the material, transporter, seller and payment queries.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try

            If (txt_Carteira.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                System.Windows.Forms.Application.DoEvents()
                Dim rst As New ADODB.Recordset
                Dim cmd As String
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer

                    cmd = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                          "WHERE CD_CARTEIRA = " & txt_Carteira.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, cmd)

                    cmd = String.Empty

                    If .RecordCount = 0 Then

                        ' Any miss cancels validation in the same way as the other lookups; the
                        ' icon text is the only difference.
                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Carteira,
                                      "Nenhuma Registro com este Código.",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else

                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value

                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Carteira,
                                      "",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                End With

                rst = Nothing
            Else
                ' Empty or non-numeric text is accepted and only clears the description and error.
                ' No search is opened from validation for this box.
                lbl_Carteira.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_Carteira,
                                      "",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try

            frm_Nome = Me.Name & "_Carteira"
            ' The wallet uses the generic frm_PesqPadrao with "frm_Carteira", not the entity
            ' search form.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " &
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus

        ComFocus(Me, Me.txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus

        SemFocus(Me, Me.txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        ' The same Numeros filter applies here as to the transporter, seller and wallet boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " &
            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The payment-form code is resolved through one of two SQL sources chosen by
    ''' validarFiliaisCarteiraPagamento; both paths share the same not-found and found handling.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try

            If (txt_FrPagto.Text = txt_DescCampo) Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                System.Windows.Forms.Application.DoEvents()
                Dim rst As New ADODB.Recordset
                Dim cmd As String
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer

                    ' When the flag is set, ValidarFiliaisFormaPagamento builds the SQL from the
                    ' code as an integer. Otherwise the inline query accepts only active forms of
                    ' payment.
                    If validarFiliaisCarteiraPagamento = True Then
                        ' CInt raises OverflowException for text beyond the Int32 range, such as
                        ' "99999999999". The exception lands in the Catch, so Cancel is never set
                        ' and focus can leave the box.
                        cmd = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                    Else
                        cmd = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                              "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " " &
                              "AND X_ATIVO = 1"
                    End If


                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, cmd)

                    cmd = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider,
                                      txt_FrPagto,
                                      "Nenhum Registro com este Código",
                                      System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Both query sources must return a DS_FORMA_PAGAMENTO column, because this
                        ' line reads it by name whichever branch built the SQL.
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                rst = Nothing

            Else

                ' Non-numeric or empty text is accepted without a query and only blanks the
                ' description and error icon.
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If


        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try

            frm_Nome = Me.Name & "_FrPagto"
            ' The payment button, like the wallet button, opens frm_PesqPadrao; the
            ' "frm_Forma_Pagamento" argument and the "_FrPagto" suffix tell the two requests
            ' apart.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
End Class
