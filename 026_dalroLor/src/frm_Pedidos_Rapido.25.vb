' Handles keyboard, focus and validation events for the freight, date, notes, seller, currency,
' delivery-time, status and client fields of the quick order form. Most fields follow one pattern:
' GotFocus calls Procedures.ComFocus with a hint text, LostFocus calls Procedures.SemFocus, and
' KeyPress passes each character through a Funcoes filter that returns the character to keep.
' Validating handlers check the text and look up codes in the database through ADODB recordsets
' opened by Abrir_RecordSet. A found code puts its description in the matching label, a missing
' one shows a message on frm_Principal.ErrorProvider and sets e.Cancel to keep focus. Shared form
' state such as X_Alterou_Valores, frm_Nome, Codigo_Filial and the warehouse defaults is read and
' written here, and any exception is passed to Trata_Erros with the handler's name appended.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    Private Sub txt_VlFrete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete.KeyPress
        ' The key is swallowed whenever Verifica_Itens returns True; the KeyChar replacement below
        ' still runs but cannot bring the key back.
        e.Handled = Verifica_Itens()

        ' NumerosD gets the key code and the field's current text, so the allowed character can
        ' depend on what is already typed; the text is read through Me.ActiveControl, so this
        ' assumes the focused control is the one receiving the key.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete.LostFocus
        Call Procedures.SemFocus(Me, txt_VlFrete, 1)
    End Sub

    Private Sub txt_VlFrete_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFrete.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo is left alone, so Formata_Campos only runs on
            ' text that differs from it.
            If (txt_VlFrete.Text = Variaveis.txt_DescCampo) Then
                Exit Sub
            End If
            ' Formata_Campos runs every time the freight passes this check, not only when the
            ' value changed.
            Call Formata_Campos()
        Catch EX As Exception
            ' Exceptions are reported through Trata_Erros rather than thrown, and e.Cancel stays
            ' False, so focus can still leave the field after an error.
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFrete_TextChanged(sender As Object, e As EventArgs) Handles txt_VlFrete.TextChanged
        ' Only ever set to True here; code elsewhere on the form reads and resets
        ' X_Alterou_Valores.
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlFrete_Unitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_Unitario.GotFocus
        Call Procedures.ComFocus(Me, txt_VlFrete_Unitario, "Valor do Frete Unitário.", 0)
    End Sub

    Private Sub txt_VlFrete_Unitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_Unitario.KeyPress
        ' Unlike txt_VlFrete and txtValorFreteFOB, this field has no Verifica_Itens check, so keys
        ' are never blocked by it, and it has no TextChanged handler, so editing it does not set
        ' X_Alterou_Valores.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_Unitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_Unitario.LostFocus
        Call Procedures.SemFocus(Me, txt_VlFrete_Unitario, 1)
    End Sub

    Private Sub txt_VlFrete_Unitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFrete_Unitario.Validating
        Try
            If (txt_VlFrete_Unitario.Text = Variaveis.txt_DescCampo) Then
                Exit Sub
            End If
            Call Formata_Campos()
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtValorFreteFOB_GotFocus(sender As Object, e As EventArgs) Handles txtValorFreteFOB.GotFocus
        Call Procedures.ComFocus(Me, txtValorFreteFOB, "Valor do Frete FOB.", 0)
    End Sub

    Private Sub txtValorFreteFOB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorFreteFOB.KeyPress
        ' Same rule as txt_VlFrete: keys are swallowed when Verifica_Itens returns True.
        e.Handled = Verifica_Itens()

        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtValorFreteFOB_LostFocus(sender As Object, e As EventArgs) Handles txtValorFreteFOB.LostFocus
        Call Procedures.SemFocus(Me, txtValorFreteFOB, 1)
    End Sub

    Private Sub txtValorFreteFOB_Validating(sender As Object, e As CancelEventArgs) Handles txtValorFreteFOB.Validating
        Try
            ' Return and Exit Sub behave the same here; Formata_Campos is skipped for the
            ' Variaveis.txt_DescCampo text.
            If (txtValorFreteFOB.Text = Variaveis.txt_DescCampo) Then
                Return
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtValorFreteFOB_TextChanged(sender As Object, e As EventArgs) Handles txtValorFreteFOB.TextChanged
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus
        Call Procedures.ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus
        Call Procedures.SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        ' Dates are typed through the Funcoes.Numeros filter; the typed text is turned into a date
        ' later by Funcoes.Format_Data in Validating.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            ' An empty date shows the error icon but does not set e.Cancel, so the user can still
            ' leave the field with it blank.
            If (txt_DtEmissao.Text = "") Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Whitespace-only text passes the empty check above and then fails the Trim test here,
            ' so for "  " no date check runs and Get_Cotacao_Moeda is still called.
            If ((Trim(txt_DtEmissao.Text) <> "") AndAlso Not Funcoes.Format_Data(txt_DtEmissao, txt_DtEmissao.Text)) Then
                ' A date that Format_Data rejects keeps focus in the field and skips the
                ' Get_Cotacao_Moeda call below.
                e.Cancel = True
                Exit Sub
            End If
            ' Get_Cotacao_Moeda runs again each time a non-blank emission date passes Format_Data,
            ' as well as after a currency is chosen or validated.
            Call Get_Cotacao_Moeda()
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.GotFocus
        Call Procedures.ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
    End Sub

    Private Sub txt_DtEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.LostFocus
        Call Procedures.SemFocus(Me, txt_DtEntrega, 1)
    End Sub

    Private Sub txt_DtEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEntrega.Validating
        Try
            If (txt_DtEntrega.Text = "") Then
                ' Same rule as the emission date: a blank delivery date shows the error icon but
                ' does not cancel, so focus can still leave.
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Unlike the emission date, a valid delivery date triggers nothing further.
            If ((Trim(txt_DtEntrega.Text) <> "") AndAlso Not Funcoes.Format_Data(txt_DtEntrega, txt_DtEntrega.Text)) Then
                e.Cancel = True
                Exit Sub
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call Procedures.SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_Observacoes_Internas_GotFocus(sender As Object, e As EventArgs) Handles txt_Observacoes_Internas.GotFocus
        Call Procedures.ComFocus(Me, txt_Observacoes_Internas, "Observações Internas.", 0)
    End Sub

    Private Sub txt_Observacoes_Internas_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Observacoes_Internas.KeyDown
        Try
            ' A key pressed with exactly Ctrl held is ignored here, so Ctrl+Enter does not save;
            ' with Shift or no modifier, Enter goes on to the save logic.
            If (e.Modifiers = Keys.Control) Then
                Exit Sub
            End If
            If (e.KeyCode = Keys.Enter) Then
                ' Suppressing the key stops Enter from adding a line break to the notes before
                ' saving.
                e.SuppressKeyPress = True
                ' A non-numeric lbl_Cod is treated as a new order: it is saved at once after the
                ' minimum check, with no confirmation.
                If (Not IsNumeric(lbl_Cod.Text)) Then
                    If Not Verifica_Minimo_Pedido() Then
                        Return
                    End If

                    Call Gravar(0)
                Else
                    ' Existing orders are saved only when the user's X_ALTERAR permission is True
                    ' and btn_Editar is disabled, and then only after a Yes answer.
                    If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                        If (Not btn_Editar.Enabled) Then
                            ' vbDefaultButton2 makes No the default, so pressing Enter again on
                            ' the dialog does not save.
                            If MsgBox("Salvar Registro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                ' Verifica_Minimo_Pedido is checked after the confirmation; when
                                ' it returns False, Gravar is never called.
                                If Not Verifica_Minimo_Pedido() Then
                                    Return
                                End If
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Observacoes_Internas_LostFocus(sender As Object, e As EventArgs) Handles txt_Observacoes_Internas.LostFocus
        Call Procedures.SemFocus(Me, txt_Observacoes_Internas, 1)
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        Call Procedures.ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        Call Procedures.SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            ' The key stored in Variaveis.Cd_Campo_Pesq opens the seller search, just as the
            ' button does.
            If (e.KeyCode = Variaveis.Cd_Campo_Pesq) Then
                Call btn_Vendedor_Click(sender, e)
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Verifica se foi digitado o vendedor, se foi digitado, verifica se ele existe no Banco de Dados.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs)

        ' Runs before the Try and before any check, so the balance label updates even for empty or
        ' invalid codes, and an exception here is not sent to Trata_Erros.
        Procedures.ConfigurarLabelToolTipSaldoFlex(Me.txt_Vendedor.Text, Me.lbkSaldoVendedor, toolTipParaLabel)

        Try
            ' A blank seller clears the name label and shows the error icon but does not cancel,
            ' so focus can still leave.
            If (txt_Vendedor.Text = "") Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
                Exit Sub
            End If
            If (txt_Vendedor.Text = Variaveis.txt_DescCampo) Then
                Exit Sub
            End If
            ' Only numeric text reaches the query, where it is joined into the SQL as a number.
            If (IsNumeric(txt_Vendedor.Text)) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status bar message paint before the query blocks the UI
                ' thread.
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim StrSql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                    ' A seller matches when DS_FILIAIS_ACESSO is NULL, equals the branch, or holds
                    ' it in a semicolon list; with Codigo_Filial 3, "1;3;5" matches '%;3;%', "3;7"
                    ' matches '3;%' and "2;3" matches '%;3'. Get_Filtro_Entidade_Filial(Me) then
                    ' appends more conditions.
                    StrSql = ("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')") & Get_Filtro_Entidade_Filial(Me)
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StrSql)
                    StrSql = String.Empty
                    ' An unknown seller shows the error icon and cancels, so focus stays until a
                    ' valid code is entered.
                    If (.RecordCount = 0) Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                        ' Atualiza_Vendedor_Item is called only after a seller is found, so item
                        ' lines only pick up valid sellers.
                        Call Atualiza_Vendedor_Item()
                    End If

                    'Busca almoxarifado padrão do vendedor, para preencher corretamente na tabela de produtos
                    Dim CodigoAlmoxarifadoPadrao As Integer = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(If(IsNumeric(Me.txt_Produto.Text), Me.txt_Produto.Text, 0), If(IsNumeric(Me.txt_Vendedor.Text), Me.txt_Vendedor.Text, 0), Codigo_Empresa, Codigo_Filial)

                    ' The warehouse lookup above runs whether or not the seller was found;
                    ' non-numeric product or seller text is passed as 0. A positive result fills
                    ' both the code and its description from TBL_MATERIAIS_ALMOXARIFADO.
                    If CodigoAlmoxarifadoPadrao > 0 Then
                        Me.txt_Almoxarifado.Text = CodigoAlmoxarifadoPadrao
                        Me.lbl_Almoxarifado.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {CodigoAlmoxarifadoPadrao}")
                    ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
                        ' The form-level default warehouse is used when the lookup gives 0 or less
                        ' and Cod_Almoxarifado_Padrao is numeric; otherwise both warehouse fields
                        ' keep their current values.
                        Me.txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                        Me.lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                    End If

                    ' The recordset is closed only here, after the warehouse step.
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Text that is not numeric clears the name and shows the mandatory message without
                ' cancelling.
                lbl_Vendedor.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs)
        Try
            ' frm_Nome must be set before the search opens; it holds this form's name with a
            ' _Vendedor suffix, distinct from the _Moeda suffix used for the currency search.
            frm_Nome = Me.Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            ' The shared entity search form gets its title set to sellers before Centra_Pesquisa
            ' shows it.
            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        Call Procedures.ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        Call Procedures.SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If (e.KeyCode = Variaveis.Cd_Campo_Pesq) Then
                Call btn_Moeda_Click(sender, e)
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If (txt_Moeda.Text = Variaveis.txt_DescCampo) Then
                Exit Sub
            End If
            ' Currency is optional: any non-numeric text, including blank, disables the foreign
            ' unit price field and clears the error instead of blocking.
            If (IsNumeric(txt_Moeda.Text)) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()
                ' The foreign unit price field is enabled before the lookup, so it stays enabled
                ' even when the code is not found.
                txt_VlUnitario_Moeda.Enabled = True
                label_VlUnitario_Moeda.Enabled = True
                Dim Rst As New ADODB.Recordset
                Dim StrSql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                    ' Currency descriptions are read from SEL_FINANCEIRO_MOEDAS by code.
                    StrSql = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StrSql)
                    StrSql = String.Empty
                    ' An unknown currency code cancels validation and keeps focus in the field.
                    If (.RecordCount = 0) Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                        txt_VlUnitario_Moeda.Enabled = True
                        ' Get_Cotacao_Moeda runs only for a currency found in the table.
                        Call Get_Cotacao_Moeda()
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Moeda.Text = ""
                txt_VlUnitario_Moeda.Enabled = False
                label_VlUnitario_Moeda.Enabled = False
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs)
        Try
            frm_Nome = Me.Name & "_Moeda"
            ' The currency search uses frm_PesqPadrao with the "frm_Financeiro_Moedas" key, unlike
            ' the seller search, which uses frm_PesqEntidades.
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
            ' Once Centra_Pesquisa returns with a numeric code in txt_Moeda, the rate is refreshed
            ' here without waiting for txt_Moeda's Validating to run.
            If (IsNumeric(txt_Moeda.Text)) Then
                Call Get_Cotacao_Moeda()
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_HrEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_HrEntrega.GotFocus
        Call Procedures.ComFocus(Me, txt_HrEntrega, "Hora para Entrega.", 0)
    End Sub

    Private Sub txt_HrEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_HrEntrega.LostFocus
        Call Procedures.SemFocus(Me, txt_HrEntrega, 1)
    End Sub

    Private Sub txt_HrEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_HrEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrEntrega.Validating
        Try
            ' The delivery time is optional: blank text is accepted, and only non-blank text that
            ' Format_Hora rejects cancels.
            If ((Trim(txt_HrEntrega.Text) <> "") AndAlso Not Funcoes.Format_Hora(txt_HrEntrega, txt_HrEntrega.Text)) Then
                e.Cancel = True
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        Call Procedures.ComFocus(Me, ed_Status, "Código do Status.", 0)
    End Sub

    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        Call Procedures.SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Status_Validating(sender As Object, e As CancelEventArgs) Handles ed_Status.Validating
        Try
            ' Status is mandatory like the seller: blank shows the error icon and clears the label
            ' but does not cancel.
            If (ed_Status.Text = "") Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Status.Text = ""
                Exit Sub
            End If
            If (ed_Status.Text = Variaveis.txt_DescCampo) Then
                Exit Sub
            End If
            If (IsNumeric(ed_Status.Text)) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim StrSql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                    ' The status text is joined into the SQL as a number, which the IsNumeric
                    ' check above requires.
                    StrSql = ("SELECT DS_STATUS FROM DBO.TBL_STATUS_GLOBAL WHERE CD_STATUS = " & ed_Status.Text)
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StrSql)
                    StrSql = String.Empty
                    ' An unknown status code cancels so focus stays; a found one clears the error
                    ' icon.
                    If (.RecordCount = 0) Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric status text clears the label and shows the mandatory message without
                ' cancelling.
                lbl_Status.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente.GotFocus
        ' Unlike the other fields in this file, ComFocus is called here with 1 as its last
        ' argument instead of 0.
        Call Procedures.ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus
        Call Procedures.SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' The client code uses Funcoes.Letras with True, not the numeric filters used for other
        ' codes, so its allowed characters are whatever Letras keeps.
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, True))
    End Sub

    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            ' The search key opens the client search through btn_Client_Click in the same way as
            ' for sellers and currencies.
            If (e.KeyCode = Variaveis.Cd_Campo_Pesq) Then
                Call btn_Cliente_Click(sender, e)
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
