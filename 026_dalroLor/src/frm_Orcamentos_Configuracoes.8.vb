' Handlers for the budget-settings form's lookup boxes: payment method, carteira, default budget
' type, freight and transfer origin branch. Each box gets focus helpers, a key filter, and a
' shortcut key that runs its search button. Its Validating handler looks the typed code up through
' ADODB and either shows the description in the paired label or flags the box and keeps focus
' there. Search buttons and link labels write shared globals (frm_Nome, frm_Chamou,
' Codigo_Pesquisado) before opening another form. That value is therefore already set when the
' opened form starts.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Orcamentos_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Numero de Ultimas Vendas"
    ''' <summary>
    ''' Each typed character is replaced by whatever Letras returns for it with the False flag.
    ''' </summary>
    Private Sub txt_NrRegistros_Ultimas_Vendas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrRegistros_Ultimas_Vendas_Orcamentos.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrRegistros_Ultimas_Vendas_Orcamentos_LostFocus(sender As Object, e As EventArgs) Handles txt_NrRegistros_Ultimas_Vendas_Orcamentos.LostFocus
        ' SemFocus receives the form, the box and mode 1, the same mode every LostFocus handler in
        ' this file passes.
        SemFocus(Me, txt_NrRegistros_Ultimas_Vendas_Orcamentos, 1)
    End Sub
#End Region

#Region "Pesquisar Documento"

#Region "Forma de Pagamento"
    ''' <summary>
    ''' The text passed to ComFocus is the hint for this field. Every lookup region pairs this call
    ''' with a SemFocus call in LostFocus.
    ''' </summary>
    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    ''' <summary>
    ''' When the pressed key equals Cd_Campo_Pesq, the button's Click handler is called directly
    ''' with the same sender and arguments. The keyboard shortcut and the mouse therefore open the
    ''' same search.
    ''' </summary>
    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch Ex As Exception
            ' Errors are reported through Trata_Erros with the handler's own name added, so the
            ' message shows which event failed.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' The character is converted to its integer code and passed through Numeros. The returned
        ' code is converted back and replaces the typed key, so any filtering happens inside
        ' Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The lookup runs only when focus leaves the box. Setting e.Cancel keeps focus in the box
    ''' until the code resolves or the text stops being numeric.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            Dim Obj_FrPagto As ADODB.Recordset
            Dim SQL As String

            ' Text equal to txt_DescCampo leaves at once, with no query and no change to the label
            ' or error icon.
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, skips the database and only clears the
            ' label. e.Cancel stays False, so focus can move on.
            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                ' DoEvents lets the status bar repaint before the blocking query starts.
                Application.DoEvents()

                Obj_FrPagto = New ADODB.Recordset
                SQL = ""
                With Obj_FrPagto
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The flag picks the query source. The helper builds the SQL from the code as
                    ' an Integer, with arguments True and False. The inline query accepts only
                    ' rows flagged both sale-only and active. A value such as 99999999999 passes
                    ' IsNumeric but overflows CInt, so it ends in the Catch instead of the error
                    ' icon.
                    If validarFiliaisCarteiraPagamento Then
                        SQL = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                    Else
                        SQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                    End If
                    ' Abrir_RecordSet opens the recordset with the built SQL and receives the
                    ' method and form names for its own reporting.
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Obj_FrPagto, SQL)
                    SQL = String.Empty

                    ' With no row, the box gets an error icon and message and keeps focus. With a
                    ' row, the label takes DS_FORMA_PAGAMENTO and the empty message clears any
                    ' earlier icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and its reference dropped on every path that reaches
                    ' this point.
                    .Close()
                End With

                Obj_FrPagto = Nothing
            Else
                lbl_FrPagto.Text = ""

            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            ' The suffix added to the form name is stored in frm_Nome before the search opens, so
            ' it identifies which field the search was opened for.
            frm_Nome = Me.Name & "_FrPagto"

            ' The standard search form is opened with "frm_Forma_Pagamento" as its second
            ' argument.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Carteira"
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The digit filter works the same way as in the payment method box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the payment method lookup, but for carteira codes and the
    ''' DS_CARTEIRA column.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            Dim Obj_Carteira As ADODB.Recordset
            Dim SQL As String

            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Obj_Carteira = New ADODB.Recordset
                With Obj_Carteira
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' With the flag set, ValidarFiliaisCarteira receives the code with False and
                    ' False. Otherwise only active carteiras (X_ATIVO = 1) match.
                    If validarFiliaisCarteiraPagamento Then
                        SQL = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                    Else
                        SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                    End If
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Obj_Carteira, SQL)
                    SQL = String.Empty

                    ' Zero rows cancel validation and show the message. A match fills lbl_Carteira
                    ' and clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Obj_Carteira = Nothing
            Else
                lbl_Carteira.Text = ""

            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' frm_Nome gets the "_Carteira" suffix so the search is tied to this box.
            frm_Nome = Me.Name & "_Carteira"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Pedido Padrão"
    Private Sub txt_Tipo_Orcamento_Padrao_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Orcamento_Padrao.GotFocus
        ComFocus(Me, txt_Tipo_Orcamento_Padrao, "Código do Pedido.", 1)
    End Sub

    Private Sub txt_Tipo_Orcamento_Padrao_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Orcamento_Padrao.LostFocus
        SemFocus(Me, txt_Tipo_Orcamento_Padrao, 1)
    End Sub

    Private Sub txt_Tipo_Orcamento_Padrao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Orcamento_Padrao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Orcamento_Padrao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Orcamento_Padrao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Tipo_Orcamento_Padrao_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This lookup opens the recordset itself instead of calling Abrir_RecordSet. The query filters
    ''' only on CD_TIPO_ORCAMENTO, with no active flag.
    ''' </summary>
    Private Sub txt_Tipo_Orcamento_Padrao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Orcamento_Padrao.Validating
        Try
            Dim Obj_Pedido As ADODB.Recordset
            Dim SQL As String

            If txt_Tipo_Orcamento_Padrao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo_Orcamento_Padrao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Orçamento."
                Application.DoEvents()

                Obj_Pedido = New ADODB.Recordset
                With Obj_Pedido
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    SQL = "SELECT DS_TIPO_ORCAMENTO FROM DBO.TBL_TIPO_ORCAMENTO WHERE CD_TIPO_ORCAMENTO = " & txt_Tipo_Orcamento_Padrao.Text
                    ' Open is retried for as long as Get_DeadLock returns True for the error,
                    ' which gets the message and SQL text. A False result leaves the loop with the
                    ' recordset still closed. The RecordCount read that follows then raises, and
                    ' the outer Catch reports it.
                    Do While True
                        Try
                            ' The recordset is opened read-only. Missing.Value leaves the
                            ' connection argument unset, so the ActiveConnection assigned above is
                            ' used.
                            .Open(SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch Ex As Exception
                            If Not Get_DeadLock(MethodBase.GetCurrentMethod.Name, Name, Ex.Message & vbNewLine & "Comando: " & SQL) Then Exit Do
                        End Try
                    Loop
                    SQL = String.Empty

                    ' Zero rows keep focus in the box with the message. A match writes
                    ' DS_TIPO_ORCAMENTO to the label and clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento_Padrao, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tipo_Orcamento_Padrao.Text = .Fields("DS_TIPO_ORCAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento_Padrao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Obj_Pedido = Nothing
            Else
                ' This branch clears the error icon as well as the label, unlike the other lookups
                ' in this file.
                lbl_Tipo_Orcamento_Padrao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento_Padrao, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_Orcamento_Padrao_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Orcamento_Padrao.Click
        Try
            ' frm_Nome uses the "_Tipo_Orcamento" suffix, and the search is opened with
            ' "frm_Tipo_Pedido".
            frm_Nome = Me.Name & "_Tipo_Orcamento"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Pedido", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Frete"
    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus
        ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus
        SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Frete_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The freight code is looked up in TBL_FRETES by CD_FRETE alone, with no active filter, and
    ''' the description fills lbl_Frete.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_Frete.Validating
        Try
            Dim Obj_Carteira As ADODB.Recordset
            Dim SQL As String

            ' The same txt_DescCampo early exit as in the other lookups applies here.
            If txt_Frete.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Frete.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Obj_Carteira = New ADODB.Recordset
                With Obj_Carteira
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Obj_Carteira, SQL)
                    SQL = String.Empty

                    ' Zero rows cancel the move and show the message. A match fills the label and
                    ' clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Obj_Carteira = Nothing
            Else
                lbl_Frete.Text = ""

            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Frete_Click(sender As Object, e As EventArgs) Handles btn_Frete.Click
        Try
            ' frm_Nome gets the "_Frete" suffix before the standard search opens.
            frm_Nome = Me.Name & "_Frete"

            ' The second argument passed to Centra_Pesquisa here is an empty string.
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "FilialOrigemTransferencia"
    Private Sub txt_filialOrigemTransferencia_GotFocus(sender As Object, e As EventArgs) Handles txt_filialOrigemTransferencia.GotFocus
        ComFocus(Me, txt_filialOrigemTransferencia, "Código da Filial Origem da Transferência.", 1)
    End Sub

    Private Sub txt_filialOrigemTransferencia_LostFocus(sender As Object, e As EventArgs) Handles txt_filialOrigemTransferencia.LostFocus
        SemFocus(Me, txt_filialOrigemTransferencia, 1)
    End Sub

    Private Sub txt_filialOrigemTransferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_filialOrigemTransferencia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_filialOrigemTransferencia_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_filialOrigemTransferencia.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_filialOrigemTransferencia_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The branch lookup filters on CD_FILIAL and on Codigo_Empresa. A branch code that exists only
    ''' under another company counts as not found.
    ''' </summary>
    Private Sub txt_filialOrigemTransferencia_Validating(sender As Object, e As CancelEventArgs) Handles txt_filialOrigemTransferencia.Validating
        Try
            Dim Obj_Filial As ADODB.Recordset
            Dim SQL As String

            If txt_filialOrigemTransferencia.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_filialOrigemTransferencia.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Obj_Filial = New ADODB.Recordset
                With Obj_Filial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Codigo_Empresa is concatenated as is, so it must already hold the current
                    ' company's code when validation runs.
                    SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_filialOrigemTransferencia.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Obj_Filial, SQL)
                    SQL = String.Empty

                    ' Zero rows keep focus in the box with the message. A match fills
                    ' lbl_filialOrigemTransferencia and clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_filialOrigemTransferencia, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_filialOrigemTransferencia.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_filialOrigemTransferencia, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Obj_Filial = Nothing
            Else
                lbl_filialOrigemTransferencia.Text = ""

            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This search uses frm_PesqFilial instead of frm_PesqPadrao, with the "_Origem_Transferencia"
    ''' suffix in frm_Nome.
    ''' </summary>
    Private Sub btn_filialOrigemTransferencia_Click(sender As Object, e As EventArgs) Handles btn_filialOrigemTransferencia.Click
        Try
            frm_Nome = Me.Name & "_Origem_Transferencia"

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

#Region "Cadastros"
    ''' <summary>
    ''' frm_Nome is set to "CHAMOU_CADASTRO" before the registration form opens as an MDI child of
    ''' frm_Principal.
    ''' </summary>
    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        ' Codigo_Pesquisado is assigned only for numeric text. Otherwise it keeps whatever value
        ' an earlier call left in it.
        If IsNumeric(txt_Filial.Text) Then
            Codigo_Pesquisado = CLng(txt_Filial.Text)
        End If

        Call CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    ''' <summary>
    ''' Follows the same steps as the branch link, using txt_Empresa and frm_Empresa.
    ''' </summary>
    Private Sub lkb_Empresa_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Empresa.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Empresa.Text) Then
            Codigo_Pesquisado = CLng(txt_Empresa.Text)
        End If

        Call CentraMDIFilho(frm_Principal, frm_Empresa, 0)
    End Sub

    ''' <summary>
    ''' Passes the carteira code to frm_Carteira through the same shared globals.
    ''' </summary>
    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Carteira.Text) Then
            Codigo_Pesquisado = CLng(txt_Carteira.Text)
        End If

        Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    ''' <summary>
    ''' Passes the payment method code to frm_Forma_Pagamento the same way.
    ''' </summary>
    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_FrPagto.Text) Then
            Codigo_Pesquisado = CLng(txt_FrPagto.Text)
        End If

        Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub
#End Region

#Region "Regra"
    ''' <summary>
    ''' These buttons write frm_Chamou instead of frm_Nome. The suffix tells the profit rule from
    ''' the margin rule, since both open frm_Regra without maximizing it.
    ''' </summary>
    Private Sub btn_Regra_Lucro_Click(sender As Object, e As EventArgs) Handles btn_Regra_Lucro.Click
        frm_Chamou = Me.Name & "_Regra_Lucro"

        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    ''' <summary>
    ''' Differs from the profit rule button only in its "_Regra_Margem" suffix.
    ''' </summary>
    Private Sub btn_Regra_Margem_Click(sender As Object, e As EventArgs) Handles btn_Regra_Margem.Click
        frm_Chamou = Me.Name & "_Regra_Margem"

        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
#End Region
End Class
