' Handles a set of code boxes on the form: each reads a code, looks it up over the shared
' connection CnBanco and shows the matching description in a label beside it. Most boxes follow
' one cycle. GotFocus and LostFocus hand the box to ComFocus and SemFocus, and KeyPress filters
' each typed character. In KeyDown, the Cd_Campo_Pesq key runs the box's search button handler,
' and Validating runs the query. Each search button sets the shared frm_Nome to this form's name,
' plus a field suffix, right before calling Centra_Pesquisa. A failed lookup puts a message on
' frm_Principal.ErrorProvider and cancels validation, so focus stays in the box; a match clears
' the message, and a client match also calls Get_Dados_Padrao_Cliente.
Partial Public Class frm_Importa_Dados_Ultimos_Lancamentos
    Inherits System.Windows.Forms.Form

#Region "Eventos_do_Formulario"


#End Region

#Region "Produto"

#Region "Produtos em Geral"

    'Pesquisa do Controle Produto 
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' frm_Nome gets only the form name here, with no field suffix, unlike every other
            ' search button in this form.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            ' Each Catch in this form passes Trata_Erros the exception text, a line break, and the
            ' running method's name taken by reflection, along with this form's name. Nothing is
            ' rethrown, so the event ends normally after the report.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region                 'OK

#Region "Entidade"

#Region "Entidade_Gerar_Pedido"
    Private Sub txt_Entidade_Gerar_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade_Gerar.GotFocus
        ' The box, a prompt text and the flag 1 go to ComFocus; LostFocus below passes the same
        ' flag to SemFocus.
        ComFocus(Me, txt_Entidade_Gerar, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_Gerar_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade_Gerar.LostFocus
        SemFocus(Me, txt_Entidade_Gerar, 1)
    End Sub

    Private Sub txt_Entidade_Gerar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade_Gerar.KeyPress
        ' The character returned by Letras, called with False, replaces the typed one; every other
        ' box here filters through Numeros instead.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Entidade_Gerar_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade_Gerar.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq opens the same search as a click, by calling the
            ' button handler directly with this event's arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Gerar_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Entidade_Gerar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade_Gerar.Validating
        ' _Cmd starts as Nothing because the Catch passes it to Fechar_Recordset, and the failure
        ' can occur before any recordset has been assigned.
        Dim _Cmd As ADODB.Recordset = Nothing

        Dim _Sql As String

        Try

            ' Text equal to txt_DescCampo skips every check and leaves the label and error icon as
            ' they are.
            If txt_Entidade_Gerar.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' IsNumeric also accepts decimals, separators and signs; such text is marked as not
            ' found and keeps focus, so CLng only gets digits. A value beyond the Long range
            ' throws, and the Catch reports it. Cancel stays False in that case, so focus can
            ' leave the box.
            If IsNumeric(txt_Entidade_Gerar.Text) Then
                ' Like with [!0-9] between wildcards is true when at least one character of the
                ' trimmed text is not a digit. So "0042" passes, while leading and trailing spaces
                ' are ignored by this test.
                If Trim(txt_Entidade_Gerar.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Gerar, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                ' The status text is set first, and DoEvents lets it repaint before the query
                ' blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim _Rst As New ADODB.Recordset
                _Cmd = _Rst
                With _Cmd
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count that the
                    ' test below depends on; a forward-only server cursor reports -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient ' use client-side cursor

                    ' The same text is tried as the entity code and, with single quotes doubled,
                    ' against NR_CPFCNPJ passed through DBO.LIMPAR_CNPJ_ALFANUMERICO; only rows
                    ' with X_CLIENTE = 1 count. For "00123", CLng gives CD_ENTIDADE = 123, while
                    ' the document is compared with '00123', leading zeros kept.
                    _Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & CLng(txt_Entidade_Gerar.Text) & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & Replace(txt_Entidade_Gerar.Text, "'", "''") & "') AND (X_CLIENTE = 1)"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, _Sql)
                    _Sql = String.Empty

                    ' No row for either the code or the document shows the message and sets
                    ' e.Cancel, keeping focus in the box.
                    If .RecordCount = 0 Then    'N Esxite
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Gerar, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        ' When the code matches one entity and the document another, two rows come
                        ' back. There is no ORDER BY, so the database decides which row's
                        ' description is shown.
                        lbl_Entidade_Gerar.Text = .Fields("DS_ENTIDADE").Value()

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Gerar, "", ErrorIconAlignment.MiddleLeft)

                        ' Client defaults are loaded only after a match, once the label is filled
                        ' and the icon cleared.
                        Get_Dados_Padrao_Cliente()

                    End If
                    ' The recordset is closed on both branches; when anything earlier throws, the
                    ' Catch closes it through Fechar_Recordset instead.
                    .Close()
                End With
                _Rst = Nothing
                _Cmd = Nothing
            ElseIf txt_Entidade_Gerar.Text <> "" Then
                ' Non-numeric, non-empty text opens the entity search. Here frm_Nome ends in
                ' "_Entidade", whereas the button uses "_Entidade_Gerar".
                frm_Nome = Me.Name & "_Entidade"
                Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                ' Centra_Pesquisa has returned by now. If the box still holds non-numeric text,
                ' the box, label and icon are cleared; otherwise client defaults load. Validation
                ' is not cancelled on this path.
                If IsNumeric(txt_Entidade_Gerar.Text) = False Then
                    txt_Entidade_Gerar.Text = ""
                    lbl_Entidade_Gerar.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Gerar, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Get_Dados_Padrao_Cliente()
                End If
            Else
                ' Empty text clears the label and icon without cancelling, so the box may be left
                ' blank.
                lbl_Entidade_Gerar.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Gerar, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(_Cmd)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Gerar_Click(sender As Object, e As EventArgs) Handles btn_Entidade_Gerar.Click
        Try
            frm_Nome = Me.Name & "_Entidade_Gerar"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' After the search returns, client defaults load only when the box text is numeric;
            ' empty or other text leaves them untouched.
            If IsNumeric(txt_Entidade_Gerar.Text) = True Then
                Get_Dados_Padrao_Cliente()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#End Region              'OK

#Region "Transportador"

#Region "Transportador_Gerar"

    Private Sub txt_Transportador_Gerar_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador_Gerar.GotFocus
        ComFocus(Me, txt_Transportador_Gerar, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_Gerar_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador_Gerar.LostFocus
        SemFocus(Me, txt_Transportador_Gerar, 1)
    End Sub

    Private Sub txt_Transportador_Gerar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Transportador_Gerar.KeyPress
        ' The character code goes through Numeros, and the code it returns becomes the key
        ' character. The seller, wallet, payment, date and indicating-seller boxes use the same
        ' filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Transportador_Gerar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador_Gerar.Validating
        Dim _Cmd As ADODB.Recordset

        Dim _Sql As String

        Try

            If txt_Transportador_Gerar.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' There is no non-digit check in this handler, so any text IsNumeric accepts goes
            ' straight to CLng. Empty or non-numeric text clears the label and icon in the Else.
            If IsNumeric(txt_Transportador_Gerar.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()
                Dim _Rst As New ADODB.Recordset
                _Cmd = _Rst
                With _Cmd
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient ' use client-side cursor
                    ' Only rows flagged X_Transportador = 1 match, so an entity code without that
                    ' flag is reported as not found.
                    _Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Transportador_Gerar.Text) & " AND X_Transportador = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, _Sql)
                    _Sql = String.Empty

                    If .RecordCount = 0 Then    'N Esxite
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Gerar, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Setting Cancel keeps focus here until a valid carrier code is entered or
                        ' the box is emptied.
                        e.Cancel = True

                    Else
                        lbl_Transportador_Gerar.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Gerar, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed, then both references are dropped before the handler
                    ' ends.
                    .Close()
                End With
                _Rst = Nothing
                _Cmd = Nothing
            Else
                lbl_Transportador_Gerar.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Gerar, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Gerar_Click(sender As Object, e As EventArgs) Handles btn_Transportador_Gerar.Click
        Try
            frm_Nome = Me.Name & "_Transportador_Gerar"
            ' Uses the same frm_PesqEntidades as the client box, told apart by the
            ' "frm_Transportador" argument and the frm_Nome suffix.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_Gerar_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Transportador_Gerar.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Transportador_Gerar_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


#End Region                  'OK

#Region "Vendedores"

#Region "Vendedor_Gerar_Pedido"

    Private Sub txt_Vendedor_Gerar_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Gerar.GotFocus
        ' This box passes 0 to ComFocus where most boxes pass 1, while LostFocus still passes 1.
        ComFocus(Me, txt_Vendedor_Gerar, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_Gerar_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Gerar.LostFocus
        SemFocus(Me, txt_Vendedor_Gerar, 1)
    End Sub

    Private Sub txt_Vendedor_Gerar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor_Gerar.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Gerar_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor_Gerar.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Gerar_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Vendedor_Gerar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Gerar.Validating
        Dim _Cmd As ADODB.Recordset

        Dim _Sql As String

        Try

            If txt_Vendedor_Gerar.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Vendedor_Gerar.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()
                Dim _Rst As New ADODB.Recordset
                _Cmd = _Rst
                With _Cmd
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient ' use client-side cursor
                    ' Only DS_ENTIDADE is selected, and only among rows with X_VENDEDOR = 1.
                    _Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Vendedor_Gerar.Text) & " AND X_VENDEDOR = 1"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, _Sql)
                    _Sql = String.Empty

                    If .RecordCount = 0 Then    'N Esxite
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Gerar, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A missing seller code keeps focus in the box, as in the other lookups.
                        e.Cancel = True

                    Else
                        lbl_Vendedor_Gerar.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Gerar, "", ErrorIconAlignment.MiddleLeft)

                    End If
                    .Close()
                End With
                _Rst = Nothing
                _Cmd = Nothing
            Else
                lbl_Vendedor_Gerar.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Gerar, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Gerar_Click(sender As Object, e As EventArgs) Handles btn_Vendedor_Gerar.Click
        Try
            frm_Nome = Me.Name & "_Vendedor_Gerar"
            ' The caption of frm_PesqEntidades is assigned here before it opens.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

#Region "Carteira"

#Region "Carteira_Gerar_Pedido"

    Private Sub txt_Carteira_Gerar_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira_Gerar.GotFocus
        ComFocus(Me, txt_Carteira_Gerar, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_Gerar_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira_Gerar.LostFocus
        SemFocus(Me, txt_Carteira_Gerar, 1)
    End Sub

    Private Sub txt_Carteira_Gerar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira_Gerar.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_Gerar_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira_Gerar.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Gerar_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_Gerar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira_Gerar.Validating
        Dim _Cmd As ADODB.Recordset

        Dim _Sql As String

        Try
            ' Return here ends the handler just as Exit Sub does in the other Validating handlers.
            If txt_Carteira_Gerar.Text = txt_DescCampo Then Return

            If IsNumeric(txt_Carteira_Gerar.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()
                Dim _Rst As New ADODB.Recordset
                _Cmd = _Rst
                With _Cmd
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient ' use client-side cursor
                    ' Wallet codes come from TBL_FINANCEIRO_CARTEIRA with no flag filter, so any
                    ' stored code is accepted.
                    _Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & CLng(txt_Carteira_Gerar.Text)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, _Sql)
                    _Sql = String.Empty

                    If .RecordCount = 0 Then    'N Esxite
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Gerar, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A wallet code with no row keeps focus in the box.
                        e.Cancel = True

                    Else
                        lbl_Carteira_Gerar.Text = .Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Gerar, "", ErrorIconAlignment.MiddleLeft)

                    End If
                    .Close()
                End With
                _Rst = Nothing
                _Cmd = Nothing
            Else
                ' Empty or non-numeric text clears the wallet label and icon.
                lbl_Carteira_Gerar.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Gerar, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Gerar_Click(sender As Object, e As EventArgs) Handles btn_Carteira_Gerar.Click
        Try
            frm_Nome = Me.Name & "_Carteira_Gerar"
            ' frm_PesqPadrao serves both the wallet and the payment searches; the name argument
            ' selects which.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#End Region          'OK

#Region "Forma Pagto"

    Private Sub txt_FrPagto_Gerar_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto_Gerar.GotFocus
        ComFocus(Me, txt_FrPagto_Gerar, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_Gerar_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto_Gerar.LostFocus
        SemFocus(Me, txt_FrPagto_Gerar, 1)
    End Sub

    Private Sub txt_FrPagto_Gerar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto_Gerar.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_Gerar_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto_Gerar.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Gerar_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_Gerar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto_Gerar.Validating
        Dim _Cmd As ADODB.Recordset

        Dim _Sql As String

        Try
            If txt_FrPagto_Gerar.Text = txt_DescCampo Then Return
            If IsNumeric(txt_FrPagto_Gerar.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()
                Dim _Rst As New ADODB.Recordset
                _Cmd = _Rst
                With _Cmd
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient ' use client-side cursor
                    ' The lookup has the same shape, against TBL_FINANCEIRO_FORMAS_PAGAMENTO and
                    ' its DS_FORMA_PAGAMENTO column.
                    _Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto_Gerar.Text)


                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, _Sql)
                    _Sql = String.Empty

                    If .RecordCount = 0 Then    'N Esxite
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Gerar, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' An unknown payment code keeps focus in the box.
                        e.Cancel = True
                    Else
                        lbl_FrPagto_Gerar.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Gerar, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closing happens on both branches before the references are cleared.
                    .Close()
                End With
                _Rst = Nothing
                _Cmd = Nothing
            Else
                lbl_FrPagto_Gerar.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Gerar, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Gerar_Click(sender As Object, e As EventArgs) Handles btn_FrPagto_Gerar.Click
        Try
            frm_Nome = Me.Name & "_FrPagto_Gerar"
            ' "frm_Forma_Pagamento" picks the payment list in the shared search form.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region             'OK

#Region "Dt_Entrega"

    Private Sub txt_DtEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega_Gerar.GotFocus
        ' The date box also passes 0 to ComFocus, like the seller box.
        ComFocus(Me, txt_DtEntrega_Gerar, "Data de Entrega.", 0)
    End Sub

    Private Sub txt_DtEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega_Gerar.LostFocus
        SemFocus(Me, txt_DtEntrega_Gerar, 1)
    End Sub

    Private Sub txt_DtEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEntrega_Gerar.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEntrega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrega_Gerar.Validating
        Try
            ' Empty text shows the required message but leaves e.Cancel False, so focus can still
            ' leave the box.
            If txt_DtEntrega_Gerar.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega_Gerar, "A Data de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ElseIf Trim(txt_DtEntrega_Gerar.Text) <> "" Then
                ' Format_Data gets the box and its text; a False result cancels validation and
                ' keeps focus in the date box.
                If Format_Data(txt_DtEntrega_Gerar, txt_DtEntrega_Gerar.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Vendedor_Indicador_Venda"
    Private Sub txt_Vendedor_Indicador_Venda_Gerar_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda_Gerar.GotFocus
        ' Prompt for the seller who indicated the sale, with flag 0 like the seller box.
        ComFocus(Me, txt_Vendedor_Indicador_Venda_Gerar, "Código do Vendedor que Indicou a Venda.", 0)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_Gerar_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda_Gerar.LostFocus
        ' SemFocus gets flag 1, as in every LostFocus handler here.
        SemFocus(Me, txt_Vendedor_Indicador_Venda_Gerar, 1)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_Gerar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda_Gerar.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_Gerar_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor_Indicador_Venda_Gerar.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The Cd_Campo_Pesq key runs btn_Vendedor_Indicador_Venda_Gerar_Click, the same
                ' way the other boxes run their search buttons.
                btn_Vendedor_Indicador_Venda_Gerar_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
