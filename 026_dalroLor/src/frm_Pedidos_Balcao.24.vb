' Event handlers for an order-entry form: field focus and keystroke filtering, validation with
' database lookups, lookup dialogs, and the save prompt shown when the form closes. Most text
' boxes follow one pattern: GotFocus calls ComFocus with a help text, LostFocus calls SemFocus,
' KeyPress filters characters through Numeros or NumerosD, and Validating checks the value, sets
' or clears an icon through Provider_Erro, and reformats values through Formata_Campos. Lookup
' buttons set frm_Nome to this form's name plus a suffix and then open a shared search form
' through Centra_Pesquisa. Saving goes through Verifica_Minimo_Pedido and then Gravar(0), both
' from the closing prompt and from Enter in the observations box. Every handler catches exceptions
' and reports them to Trata_Erros with the current method name.
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports System.Reflection
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Domain
Imports Mivorio.Empresarial.Entities.Pedidos

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Eventos do Form"

#Region "Pesquisas"

#Region "Formas de Pagamento"

    ''' <summary>
    ''' A client code must be present before a payment method can be chosen. A non-numeric
    ''' txt_Cliente marks that field and stops here without opening the search.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs)

        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Dim Codigo As String

            Codigo = txt_FrPagto.Text

            ' The suffix "_FrPagto" is set before the shared search form opens. Vendedor and Moeda
            ' use "_Vendedor" and "_Moeda" in the same way.
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                ' ValidarRegrasFormaPagamento runs before ExcluirPagamentos, so a method it
                ' rejects raises ValidarFormaPagamentoExcecao before the existing payments are
                ' deleted and the discount percentage is rechecked.
                Me.ValidarRegrasFormaPagamento()
                Me.ExcluirPagamentos()
                Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
            End If

        Catch ex As ValidarFormaPagamentoExcecao
            ' A rejected payment method is shown as an information message, not through
            ' Trata_Erros. The field is flagged and its description label is emptied.
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            lbl_FrPagto.Text = ""

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

#Region "FormClosing"

    ''' <summary>
    ''' The prompt appears only for users whose permission record has X_Alterar true, and only while
    ''' btn_Editar is disabled. Other users close without any prompt or error-provider check.
    ''' </summary>
    Private Sub frm_Pedidos_Balcao_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            'Verifica se Pode Alterar
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    ' MsgBox returns 2 for Cancel, 6 for Yes and 7 for No. DefaultButton3 makes
                    ' Cancel the default choice, so pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case 2
                            e.Cancel = True

                            Exit Sub
                        Case 6
                            ' Saving on close goes through the same minimum-order check as the
                            ' Enter key in txt_OBS. A failed check keeps the form open instead of
                            ' closing without saving.
                            If Not Verifica_Minimo_Pedido() Then
                                e.Cancel = True

                                Exit Sub
                            End If

                            Call Gravar(0)
                        Case 7
                            'Limpa o Provider
                            frm_Principal.ErrorProvider.Clear()

                            'Verifica se For Fechar o Form
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' The form is disposed directly only when the close comes from the
                                ' MDI parent. A plain No lets the normal close continue.
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' This runs after any of the Yes or No branches and overwrites e.Cancel. Any error
                ' icon still set on the form's controls can therefore block closing, even after a
                ' save.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Textbox's"

#Region "Frete"

    Private Sub txt_VlFrete_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlFrete.GotFocus
        Call ComFocus(Me, txt_VlFrete, "Valor do Frete da Nota Fiscal.", 0)
    End Sub

    Private Sub txt_VlFrete_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete.KeyPress
        ' When Verifica_Itens returns True, the keystroke is marked handled and discarded.
        ' Otherwise the character is replaced by whatever NumerosD returns for its code and the
        ' active control's current text.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlFrete.LostFocus
        Call SemFocus(Me, txt_VlFrete, 1)
    End Sub

    Private Sub txt_VlFrete_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete.Validating

        Try

            ' When the box still holds the txt_DescCampo text, reformatting is skipped.
            If txt_VlFrete.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlFrete_TextChanged(sender As Object, e As System.EventArgs) Handles txt_VlFrete.TextChanged
        ' Any edit of the freight value raises X_Alterou_Valores. txtValorFreteFOB raises the same
        ' flag below.
        X_Alterou_Valores = True
    End Sub

#End Region

    Private Sub txtValorFreteFOB_GotFocus(sender As Object, e As System.EventArgs) Handles txtValorFreteFOB.GotFocus
        Call ComFocus(Me, txtValorFreteFOB, "Valor do Frete FOB.", 0)
    End Sub

    Private Sub txtValorFreteFOB_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorFreteFOB.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txtValorFreteFOB_LostFocus(sender As Object, e As System.EventArgs) Handles txtValorFreteFOB.LostFocus
        Call SemFocus(Me, txtValorFreteFOB, 1)
    End Sub

    Private Sub txtValorFreteFOB_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtValorFreteFOB.Validating

        Try

            If txtValorFreteFOB.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtValorFreteFOB_TextChanged(sender As Object, e As System.EventArgs) Handles txtValorFreteFOB.TextChanged
        X_Alterou_Valores = True
    End Sub

#Region "Data Emissão"

    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Procedures.ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Procedures.SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating

        Try
            ' An empty emission date is flagged but focus is not held. Only a date that
            ' Format_Data rejects sets e.Cancel.
            If txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            End If

            If Trim(txt_DtEmissao.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' The currency rate is fetched again only after the emission date has passed
            ' Format_Data. The empty and rejected cases return before reaching this call.
            Call Get_Cotacao_Moeda()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Data Entrega"

    Private Sub txt_DtEntrega_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEntrega.GotFocus
        Call ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
    End Sub

    Private Sub txt_DtEntrega_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEntrega.LostFocus
        Call SemFocus(Me, txt_DtEntrega, 1)
    End Sub

    Private Sub txt_DtEntrega_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same checks as the emission date, but a valid delivery date triggers no further lookup.
    ''' </summary>
    Private Sub txt_DtEntrega_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrega.Validating

        Try
            If txt_DtEntrega.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            End If

            If Trim(txt_DtEntrega.Text) <> "" Then
                If Not Format_Data(txt_DtEntrega, txt_DtEntrega.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Cotação"

    Private Sub txt_VlCotacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlCotacao.GotFocus
        Procedures.ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

    Private Sub txt_VlCotacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlCotacao.LostFocus
        Procedures.SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    Private Sub txt_VlCotacao_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating

        Try
            If txt_VlCotacao.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The late-bound comparison converts the text to a number, so any text that converts
            ' to zero is replaced by 1. This keeps the division in txt_Moeda_Validating from
            ' dividing by a zero rate typed here.
            If txt_VlCotacao.Text = 0 Then
                txt_VlCotacao.Text = 1
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Observação"

    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown

        Try
            ' Key combinations with Control are left to the text box's default behaviour.
            If e.Modifiers = Keys.Control Then
                Exit Sub
            End If

            If e.KeyCode = Keys.Enter Then
                ' Enter is suppressed, so it never inserts a line break into the observations. It
                ' acts as a save shortcut instead.
                e.SuppressKeyPress = True

                ' A non-numeric lbl_Cod is treated as a record without a code yet. It is saved
                ' without a confirmation prompt, after the minimum-order check.
                If IsNumeric(lbl_Cod.Text) = False Then
                    If Not Verifica_Minimo_Pedido() Then
                        Exit Sub
                    End If

                    Call Gravar(0)

                    If IsNumeric(lbl_Cod.Text) = False Then
                        Exit Sub
                    End If
                Else
                    ' A record that already has a code is saved only with change permission, while
                    ' btn_Editar is disabled, and after a Yes/No prompt that defaults to No.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If Not btn_Editar.Enabled Then

                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                If Not Verifica_Minimo_Pedido() Then
                                    Exit Sub
                                End If

                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

#End Region

#Region "Vendedor"

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        ' This call runs before the Try block, so an exception here is not passed to Trata_Erros
        ' by this handler.
        Call ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

        Try
            Dim MyRecordSet As ADODB.Recordset
            Dim Filtro As String

            ' An empty seller code is flagged and its name cleared, but focus is not held, unlike
            ' an unknown code below.
            If txt_Vendedor.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Vendedor.Text = ""

                Exit Sub
            End If

            If txt_Vendedor.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The query concatenates the typed code directly into the SQL text, so it is built
            ' only after IsNumeric succeeds. Non-numeric text takes the Else branch, which clears
            ' the name and flags the field.
            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                MyRecordSet = New ADODB.Recordset
                With MyRecordSet

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The seller must be flagged X_VENDEDOR and either have no branch restriction
                    ' or list the current branch in DS_FILIAIS_ACESSO as a semicolon-separated
                    ' list. With branch 3, the four tests match "3", "1;3;5", "3;5" and "1;3", one
                    ' pattern each. Get_Filtro_Entidade_Filial appends further conditions.
                    Filtro = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES " _
                        & "WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " " _
                        & "AND X_VENDEDOR = 1 " _
                        & "AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' " _
                        & "OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" _
                        & Get_Filtro_Entidade_Filial(Me)

                End With

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, MyRecordSet, Filtro)
                Filtro = String.Empty

                ' An unknown code keeps focus in the box. Execution still continues to the
                ' warehouse lookup below before the recordset is closed.
                If MyRecordSet.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_Vendedor.Text = MyRecordSet.Fields("DS_ENTIDADE").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                    ' Atualiza_Vendedor_Item runs only when the seller was found, after the name
                    ' label and error icon are updated.
                    Atualiza_Vendedor_Item()
                End If
                Dim CodigoAlmoxarifado As Integer

                ' Non-numeric product or seller codes are passed as 0. A positive result fills
                ' both the warehouse code and its description, read with a separate query.
                CodigoAlmoxarifado = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0),
                                                                                            If(IsNumeric(txt_Vendedor.Text), txt_Vendedor.Text, 0),
                                                                                            Codigo_Empresa,
                                                                                            Codigo_Filial)
                If CodigoAlmoxarifado > 0 Then
                    txt_Almoxarifado.Text = CodigoAlmoxarifado
                    lbl_Almoxarifado.Text = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {0}", CodigoAlmoxarifado))
                Else
                    ' With no positive result from the repository, the form falls back to the
                    ' global default warehouse. This happens only if Cod_Almoxarifado_Padrao is
                    ' numeric; otherwise the warehouse fields keep their current values.
                    If IsNumeric(Cod_Almoxarifado_Padrao) Then
                        txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                        lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                    End If
                End If

                MyRecordSet.Close()
                MyRecordSet = Nothing
            Else
                lbl_Vendedor.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Pesquisa Vendedor"

    ''' <summary>
    ''' The search form's caption is set before it opens, because the same entity search form serves
    ''' other entity kinds.
    ''' </summary>
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs)

        Try
            frm_Nome = Me.Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

#Region "Moeda"

    Private Sub txt_Moeda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Moeda.GotFocus
        Procedures.ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Moeda_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating

        Try
            If txt_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' A numeric currency code enables the foreign-currency unit price before the lookup. A
            ' non-numeric or empty code disables it in the Else branch.
            If IsNumeric(txt_Moeda.Text) Then
                txt_VlUnitario_Moeda.Enabled = True
                lab_VlUnitario_Moeda.Enabled = True


                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim MyRecordSet As ADODB.Recordset

                MyRecordSet = New ADODB.Recordset
                With MyRecordSet

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                End With

                Dim Filtro As String

                Filtro = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS " _
                    & "WHERE CD_MOEDA = " & txt_Moeda.Text

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, MyRecordSet, Filtro)
                Filtro = String.Empty

                ' An unknown currency keeps focus. The unit-price reset and formatting at the end
                ' of this handler still run.
                If MyRecordSet.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else

                    lbl_Moeda.Text = MyRecordSet.Fields("DS_MOEDA").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)

                    txt_VlUnitario_Moeda.Enabled = True

                    'Pega Valor da Cotação
                    Call Get_Cotacao_Moeda()

                    ' The foreign-currency unit price is the local unit price divided by the rate.
                    ' For example, a unit price of 10 at a rate of 2 gives 5. Both texts are
                    ' converted by late binding, and the rate is the value left after
                    ' Get_Cotacao_Moeda.
                    txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / txt_VlCotacao.Text

                End If

                MyRecordSet.Close()
                MyRecordSet = Nothing
            Else
                ' A non-numeric code clears the currency name and any error icon, and disables
                ' both the unit-price box and its label.
                lbl_Moeda.Text = ""

                txt_VlUnitario_Moeda.Enabled = False


                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)

                txt_VlUnitario_Moeda.Enabled = False

                lab_VlUnitario_Moeda.Enabled = False

            End If

            ' txt_ValorUnitarioSt is reset to "0" on every validated pass before
            ' ControlarValoresUnitarios runs, whether or not the currency was found. This path is
            ' skipped only when the text equals txt_DescCampo.
            txt_ValorUnitarioSt.Text = "0"
            ControlarValoresUnitarios(txt_VlUnitario, txt_VlUnitario_Moeda, txt_ValorUnitarioSt, txt_Moeda.Text)

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Pesquisa Moeda"

    ''' <summary>
    ''' The currency search uses the generic search form with the "frm_Financeiro_Moedas" key and
    ''' the "_Moeda" suffix on frm_Nome.
    ''' </summary>
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs)

        Try
            frm_Nome = Me.Name & "_Moeda"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

#Region "Status"

    Private Sub txt_Status_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Status.GotFocus
        Call ComFocus(Me, txt_Status, "Código do Status.", 0)
    End Sub

    Private Sub txt_Status_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Status.LostFocus
        Call SemFocus(Me, txt_Status, 1)
    End Sub

    Private Sub txt_Status_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Status.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cliente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
