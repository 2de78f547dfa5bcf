' Event handlers for a purchase-suggestion form. Two buttons set or clear the X_GERAR check in
' every grid row. Other buttons open lookup forms through Centra_Pesquisa after writing the shared
' frm_Nome value, or send a keystroke so the search and exit actions run through the keyboard.
' Validating handlers turn codes typed for branch, supplier, carteira, payment form and product
' into descriptive labels. Each one queries the shared CnBanco connection through a client-side
' ADODB recordset opened by Abrir_RecordSet, sets or clears the ErrorProvider message, and cancels
' validation when no row matches. The date fields are checked by Format_Data.
Imports dalroLor.Funcoes
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            'Desabilita Todas as Opções
            dgv_Detalhamento.EndEdit()
            ' EndEdit just above commits any cell still in edit mode, so a checkbox the user is
            ' toggling does not keep its pending value over the False written here; an empty grid
            ' skips the loop.
            For X As Int64 = 0 To dgv_Detalhamento.RowCount - 1
                dgv_Detalhamento.Rows(X).Cells("X_GERAR").Value = False
            Next
        Catch ex As Exception
            ' Every handler here reports failures the same way: the exception message, the running
            ' method's name taken by reflection and the form name go to Trata_Erros, and the event
            ' then ends without rethrowing.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The key name returned by Busca_Descricao_Tecla is wrapped in braces, the SendKeys
            ' syntax for a named key, so clicking runs the search through the same keyboard path
            ' as pressing the key held in Cd_Pesquisar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' frm_Nome is shared state, so it must be assigned before Centra_Pesquisa opens the
            ' material lookup; any later lookup opened from anywhere overwrites it.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Exit works like the search button: the key held in Cd_Sair is sent instead of
            ' closing the form here.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            frm_Nome = Me.Name
            ' The subgroup lookup uses the plain form name in frm_Nome, the same value the product
            ' lookup uses.
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            'Habilita Todas as Opções
            dgv_Detalhamento.EndEdit()
            ' Mirror of btn_Nenhum: after the same EndEdit step, every row's X_GERAR is set to
            ' True.
            For X As Int64 = 0 To dgv_Detalhamento.RowCount - 1
                dgv_Detalhamento.Rows(X).Cells("X_GERAR").Value = True
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Fornecedor_Click(sender As Object, e As EventArgs) Handles btn_Fornecedor.Click
        Try
            ' The shared campoFornecedorDestinoPrincipal flag is reset to False before the entity
            ' lookup opens. The "_Fornecedor" suffix gives frm_Nome a value that differs from the
            ' plain form name used by the product and subgroup lookups.
            campoFornecedorDestinoPrincipal = False
            frm_Nome = Me.Name & "_Fornecedor"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            frm_Nome = Me.Name & "_Carteira"
            ' Carteira and payment-form lookups share frm_PesqPadrao; only the second argument and
            ' the frm_Nome suffix ("_Carteira" or "_FrPagto") tell the two uses apart.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '##############################################################################################################################
    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        ' ComFocus receives the hint text and a trailing 1; the LostFocus handler below undoes it
        ' with SemFocus.
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq in the branch field runs the same handler as
            ' the branch button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts one branch code or several separated by ';'. Each code is checked against the
    ''' current company, and the label shows the single branch name or "SELEÇÃO MULTIPLA".
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        '===============================================================================================================
        'Cancela Validação
        'Ao receber foco nas condições abaixo
        '===============================================================================================================
        Try
            ' An empty field shows the required-field error and clears the label but leaves
            ' e.Cancel False, so focus can still leave an empty branch field.
            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            End If

            ' Text equal to txt_DescCampo ends the check with no lookup and no change to the label
            ' or error.
            If ed_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Example: "3;7" gives two codes, each queried in turn. "3;" gives "3" and an empty
            ' string, and the empty piece fails IsNumeric and shows the required-field error.
            Dim vStr() As String = ed_Filial.Text.Split(";"c)

            For Each strCodigo As String In vStr

                ' Once a code has been reported missing and Cancel set, the remaining codes are
                ' not queried.
                If e.Cancel Then Exit For

                If IsNumeric(strCodigo) Then

                    st_Status.Text = "Aguarde... Pesquisando Filial."
                    ' DoEvents lets the status text paint before the blocking query runs.
                    Application.DoEvents()

                    Dim CmdBanco As New ADODB.Recordset
                    Dim sSql As String

                    With CmdBanco
                        .ActiveConnection = CnBanco
                        ' A client-side cursor is used so RecordCount holds the real row count
                        ' that the not-found test relies on.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' The filter uses both the branch code and Codigo_Empresa, so a branch code
                    ' from another company counts as not found.
                    sSql = String.Format("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", strCodigo, Codigo_Empresa)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, CmdBanco, sSql)
                    sSql = String.Empty

                    With CmdBanco

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            lbl_Filial.Text = ""
                            ' Not found: the error is shown and Cancel keeps focus in the field.
                            e.Cancel = True
                        Else
                            ' With more than one code, each one must still exist, but the label
                            ' shows "SELEÇÃO MULTIPLA" instead of a name.
                            If vStr.Count > 1 Then
                                Me.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            Else
                                lbl_Filial.Text = .Fields("DS_FILIAL").Value
                                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            End If
                        End If

                        .Close()
                    End With

                    ' The recordset is closed and released inside the loop, so each code gets a
                    ' fresh one.
                    CmdBanco = Nothing

                Else

                    lbl_Filial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    ' A non-numeric piece clears the label, shows the error and stops the loop
                    ' without setting Cancel. For "3;x" the first code's lookup runs, then the
                    ' error icon appears while focus is still free to move.
                    Exit For

                End If

            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a supplier typed either as its entity code or as CPF/CNPJ digits without
    ''' formatting, then shows name, document, state registration and city.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Fornecedor.Validating
        '===============================================================================================================
        'Cancela Validação
        'Ao receber foco nas condições abaixo
        '===============================================================================================================
        Try
            If txt_Fornecedor.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Empty or non-numeric text only clears the label. Any earlier error icon stays, and
            ' validation is not cancelled.
            If IsNumeric(txt_Fornecedor.Text) Then

                ' The status text goes to frm_Principal's bar here, while the branch and product
                ' checks write to this form's st_Status.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()

                Dim CmdBanco As New ADODB.Recordset
                Dim sSql As String

                With CmdBanco
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The typed text is compared both as CD_ENTIDADE and as NR_CPFCNPJ_SEM_FORMATO.
                ' Only active suppliers qualify, and Get_Filtro_Entidade_Filial appends a further
                ' clause built for this form. ISNULL turns a missing NR_IE into an empty string
                ' for the label.
                sSql = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS FROM DBO.SEL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Fornecedor.Text & " OR NR_CPFCNPJ_SEM_FORMATO = '" & txt_Fornecedor.Text & "') AND X_FORNECEDOR = 1 AND X_ATIVO = 1" & Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, CmdBanco, sSql)
                sSql = String.Empty

                With CmdBanco

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The box is rewritten with CD_ENTIDADE, so a CNPJ typed in ends up as the
                        ' entity code. When several rows match, the first one is used.
                        txt_Fornecedor.Text = .Fields("CD_ENTIDADE").Value
                        ' The label reads as name, "  CNPJ: " and document, "  INSC. ESTADUAL: "
                        ' and registration, then "  -  " with city "/" state.
                        lbl_Fornecedor.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                CmdBanco = Nothing

            Else

                lbl_Fornecedor.Text = ""

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a carteira code and shows its description; validarFiliaisCarteiraPagamento decides
    ''' which query does the check.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim CmdBanco As New ADODB.Recordset
                CmdBanco.ActiveConnection = CnBanco
                CmdBanco.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim sSql As String

                ' Whichever query is chosen, the result must expose a DS_CARTEIRA column, because
                ' the found branch reads it.
                If validarFiliaisCarteiraPagamento Then
                    sSql = ValidarFiliaisCarteira(Me.txt_Carteira.Text, True, False)
                Else
                    ' Without the flag, only active carteiras marked X_SOMENTE_COMPRA qualify.
                    sSql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_COMPRA = 1) AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, CmdBanco, sSql)
                sSql = String.Empty

                If CmdBanco.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' No row: error shown and Cancel keeps focus in the field.
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = CmdBanco.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                CmdBanco.Close()

                CmdBanco = Nothing

            Else

                ' Empty or non-numeric text clears the label only, without cancelling.
                lbl_Carteira.Text = ""

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the carteira check, applied to payment forms and the DS_FORMA_PAGAMENTO column.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim CmdBanco As New ADODB.Recordset
                CmdBanco.ActiveConnection = CnBanco
                CmdBanco.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim sSql As String

                If validarFiliaisCarteiraPagamento Then
                    ' The two Boolean arguments here are False, True, the reverse of the carteira
                    ' call. The query returned must still yield DS_FORMA_PAGAMENTO.
                    sSql = ValidarFiliaisFormaPagamento(Me.txt_FrPagto.Text, False, True)
                Else
                    ' The fallback query keeps only active payment forms flagged X_SOMENTE_COMPRA.
                    sSql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_COMPRA = 1) AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, CmdBanco, sSql)
                sSql = String.Empty

                If CmdBanco.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = CmdBanco.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                CmdBanco.Close()

                CmdBanco = Nothing

            Else

                lbl_FrPagto.Text = ""

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    '##############################################################################################################################
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ' The trailing argument to ComFocus is 0 here, where the branch and subgroup fields pass
        ' 1.
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it with True.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq opens the material lookup, just like the product
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a product by material code or barcode. Free text opens the material lookup instead
    ''' of failing.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Produto.Validating
        '===============================================================================================================
        'Cancela Validação
        'Ao receber foco nas condições abaixo
        '===============================================================================================================
        Try
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Produto.Text) Then

                st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim CmdBanco As New ADODB.Recordset
                Dim sSql As String

                With CmdBanco
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The same text goes into a numeric comparison with CD_MATERIAL and a quoted
                ' comparison with CD_CODBARRA, restricted to active materials.
                sSql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "') AND (X_ATIVO = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, CmdBanco, sSql)
                sSql = String.Empty

                With CmdBanco

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        ' The box is rewritten with CD_MATERIAL, so a scanned barcode that matches
                        ' ends up as the material code.
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                CmdBanco = Nothing

            ElseIf txt_Produto.Text <> "" Then

                ' Non-numeric, non-empty text is treated as a search and opens the material
                ' lookup.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                ' When Centra_Pesquisa returns, text that is still not numeric is cleared along
                ' with its label and error, so no unresolved product remains.
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                ' An empty product field is allowed: the label and error are cleared and
                ' validation passes.
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '##############################################################################################################################
    Private Sub txt_DtEmissao_Inicio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Inicio.GotFocus
        ' The date fields pass 0 as the last ComFocus argument, like the product field.
        Call ComFocus(Me, txt_DtEmissao_Inicio, "Data de Início Sugestão de Compra.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Inicio.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Inicio, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicio.KeyPress
        ' The typed character is converted to its code, passed through Numeros, and the returned
        ' code becomes the character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Inicio_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtEmissao_Inicio.Validating
        '===============================================================================================================
        'Cancela Validação
        'Ao receber foco nas condições abaixo
        '===============================================================================================================
        Try
            ' Only a non-blank start date is checked by Format_Data. A False result cancels
            ' validation so focus stays on the date.
            If Trim(txt_DtEmissao_Inicio.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao_Inicio, txt_DtEmissao_Inicio.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' Clearing the start date also clears the end date, so the range is never left
                ' with only an end.
                txt_DtEmissao_Fim.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Fim_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Fim.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Fim, "Data do Fim Sugestão de Compra.", 0)
    End Sub

    Private Sub txt_DtEmissao_Fim_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Fim.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Fim, 1)
    End Sub

    Private Sub txt_DtEmissao_Fim_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Fim.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Fim_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtEmissao_Fim.Validating
        '===============================================================================================================
        'Cancela Validação
        'Ao receber foco nas condições 
        '===============================================================================================================
        Try
            ' The end date is optional and is checked only for format; it is not compared with the
            ' start date.
            If Trim(txt_DtEmissao_Fim.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao_Fim, txt_DtEmissao_Fim.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '##############################################################################################################################
    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' The subgroup field filters keys through NumerosP instead of the Numeros used by the date
        ' fields.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq opens the subgroup lookup through the button handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_SubGrupo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
