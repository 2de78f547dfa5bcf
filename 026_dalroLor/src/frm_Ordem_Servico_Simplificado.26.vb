' Provides the lookup fields and buttons of a simplified service-order form: currency, quotation
' value, price table, warranty date, contact, third party and indicating vendor. Each code box
' follows the same cycle. ComFocus on focus, SemFocus on leave, a key filter on KeyPress, and a
' Validating handler that looks the code up in the database, fills the matching description label
' and sets or clears an error icon. Search buttons set the shared frm_Nome, with a suffix that
' depends on the field, before calling Centra_Pesquisa. Link labels set frm_Nome to
' "CHAMOU_CADASTRO" and Codigo_Pesquisado, then open the matching registration form. The quotation
' update button rewrites the order's item values through the currency object and reloads the order
' with Localizar.
Imports ADODB
Imports System.ComponentModel
Imports dalroLor.Financeiro.Moedas

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reuses the shared frm_PesqEntidades search form, so both frm_Nome (suffixed "_Terceiro") and
    ''' the window title are set before Centra_Pesquisa runs. The indicating-vendor button sets the
    ''' same form to a different suffix and title.
    ''' </summary>
    Private Sub btn_Terceiro_Click(sender As Object, e As EventArgs) Handles btn_Terceiro.Click
        Try
            frm_Nome = Me.Name & "_Terceiro"

            frm_PesqEntidades.Text = "Pesquisa Entidades"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch exc As Exception
            ' Every handler uses this pattern: the exception message plus the current method name
            ' goes to Trata_Erros with the form name, so no exception leaves the event handler.
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Data de Garantia"

    Private Sub txt_DtGarantia_GotFocus(sender As Object, e As EventArgs) Handles txt_DtGarantia.GotFocus
        ' The last argument is 0 here and 1 for the price table box; it is passed through
        ' unchanged to ComFocus.
        Call ComFocus(Me, txt_DtGarantia, "Data de Garantia.", 0)
    End Sub
    Private Sub txt_DtGarantia_LostFocus(sender As Object, e As EventArgs) Handles txt_DtGarantia.LostFocus
        Call SemFocus(Me, txt_DtGarantia, 1)
    End Sub
    Private Sub txt_DtGarantia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtGarantia.KeyPress
        ' The typed character is replaced by whatever character code Numeros returns for it, so
        ' the filtering rule lives entirely in Numeros; the other code boxes share this filter.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_DtGarantia_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtGarantia.Validating
        Try
            ' A blank or whitespace-only date is accepted without any check, so the warranty date
            ' is optional.
            If Trim(txt_DtGarantia.Text) = "" Then Exit Sub

            ' Format_Data gets both the box and its text; when it returns False, e.Cancel keeps
            ' focus in the box until the date is corrected or cleared.
            If Not Format_Data(txt_DtGarantia, txt_DtGarantia.Text) Then
                e.Cancel = True
                Exit Sub
            End If

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tabela Preço"

    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.GotFocus
        Call ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub
    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.LostFocus
        Call SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub
    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            ' Pressing the key whose code equals Cd_Campo_Pesq behaves like clicking the search
            ' button. The sender and key arguments are forwarded unchanged.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Tabela_Preco_Click(sender, e)
        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try

            ' When the text equals the shared txt_DescCampo value, nothing is looked up and the
            ' label and error icon are left untouched.
            If txt_Tabela_Preco.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, clears the description and the error icon
            ' without cancelling, so the field may be left empty.
            If IsNumeric(txt_Tabela_Preco.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Call System.Windows.Forms.Application.DoEvents()

                Dim Rs As New Recordset
                Dim Qr As String
                With Rs  'Executa SQL
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount, which the check
                    ' below depends on; a server-side cursor may report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only active price tables (X_ATIVO = 1) match. The code is concatenated into
                    ' the query, so only text that passed IsNumeric above reaches it.
                    Qr = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs, Qr)
                    Qr = String.Empty

                    ' No row means an error icon plus e.Cancel, so focus stays in the box;
                    ' otherwise the first row's description fills the label and the icon is
                    ' cleared.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tabela_Preco.Text() = .Fields("DS_TABELA_PRECO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on both branches, before the With block
                    ' ends.
                    .Close()
                End With
                Rs = Nothing
            Else
                lbl_Tabela_Preco.Text() = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            'Configuração Padrão da Pesquisa
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Lkb Links"

    Private Sub lkb_Equipamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Equipamento.LinkClicked
        ' Each link follows the same steps: set frm_Nome to "CHAMOU_CADASTRO", copy the code into
        ' Codigo_Pesquisado only when it is numeric, then open the registration form as an MDI
        ' child of frm_Principal. With a non-numeric code, Codigo_Pesquisado keeps whatever value
        ' it already held.
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Equipamento.Text) Then Codigo_Pesquisado = txt_Equipamento.Text

        Call CentraMDIFilho(frm_Principal, frm_Materiais, 0)
    End Sub
    Private Sub lkb_Obra_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Obra.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Obra.Text) Then Codigo_Pesquisado = txt_Obra.Text

        Call CentraMDIFilho(frm_Principal, frm_Obras, 0)
    End Sub
    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Carteira.Text) Then Codigo_Pesquisado = txt_Carteira.Text

        Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub
    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_FrPagto.Text) Then Codigo_Pesquisado = txt_FrPagto.Text

        Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub
    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Vendedor.Text) Then Codigo_Pesquisado = txt_Vendedor.Text

        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub
    Private Sub lkb_Terceiro_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Terceiro.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' The third-party link is the only one besides the price table link that also records
        ' frm_Chamou. It opens its screen through Get_Tela_Padrao(0) instead of naming a form
        ' directly.
        frm_Chamou = Me.Name

        If IsNumeric(txt_Terceiro.Text) Then Codigo_Pesquisado = txt_Terceiro.Text

        Call Get_Tela_Padrao(0)
    End Sub
    Private Sub lkb_Tabela_Preco_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tabela_Preco.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' frm_Chamou is set to this form's name here as well, unlike the equipment, site,
        ' portfolio, payment and vendor links.
        frm_Chamou = Me.Name

        If IsNumeric(txt_Tabela_Preco.Text) Then Codigo_Pesquisado = txt_Tabela_Preco.Text

        Call CentraMDIFilho(frm_Principal, frm_Tabela_Precos, 0)
    End Sub

#End Region

#Region "Pesquisando Contato"

    Private Sub btn_Contato_Click(sender As System.Object, e As System.EventArgs) Handles btn_Contato.Click
        Try

            ' A contact can only be searched once a numeric client code is present. Otherwise the
            ' error icon goes on the client box and no search opens. A successful call here does
            ' not clear that icon.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente é Obrigatório", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            'Configuração Padrão da Pesquisa
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_Pesq_Contatos, "frm_Contatos", False, False)

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Valor Cotação"

    Private Sub txt_VlCotacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.GotFocus
        Call ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub
    Private Sub txt_VlCotacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' NumerosD also receives the current text of the active control, which during this
        ' KeyPress is the quotation box itself, so the rule can depend on what is already typed.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCotacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.LostFocus
        Call SemFocus(Me, txt_VlCotacao, 1)
    End Sub
    Private Sub txt_VlCotacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            ' Apart from the txt_DescCampo case, every exit from the box runs Formata_Campos,
            ' which recomputes formatting from the new quotation value.
            If txt_VlCotacao.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Moeda"

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub
    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub
    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Moeda_Click(sender, e)
        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        Try
            ' A code of zero or an empty box means "no currency": box and label are both emptied
            ' and validation passes. For example, "0" or "00" is numeric and converts to 0, so it
            ' is cleared. Because Or evaluates both sides, the conversion runs only when IsNumeric
            ' is True, guarded by AndAlso.
            If (IsNumeric(txt_Moeda.Text) AndAlso Convert.ToInt32(txt_Moeda.Text) = 0) Or String.IsNullOrEmpty(txt_Moeda.Text) Then
                txt_Moeda.Text = String.Empty
                lbl_Moeda.Text = String.Empty
                Exit Sub
            End If

            ' This check comes after the zero/empty test, so a placeholder value is never mistaken
            ' for an empty code.
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Call System.Windows.Forms.Application.DoEvents()

                ' Nothing from CarregarMoeda is treated as "code not found", as the next check
                ' shows.
                MoedaCliente = Moeda.CarregarMoeda(txt_Moeda.Text, Vl_Cotacao)

                If IsNothing(MoedaCliente) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    ' The loaded currency's last quotation is fetched and stored on the object
                    ' before being copied into Vl_Cotacao and shown in txt_VlCotacao.
                    MoedaCliente.Vl_Ultima_Cotacao = MoedaCliente.ObterValorUltimaCotacao()
                    Vl_Cotacao = MoedaCliente.Vl_Ultima_Cotacao ' Alteração feita em 25/07/2024 para selecionar e não realizar cálculo automático, para evitar distorções

                    ' A currency that loads without a singular description is rejected: box and
                    ' label are emptied and focus is held. The error icon is still cleared below.
                    If IsNothing(MoedaCliente.Ds_Moeda_Singular) Then
                        txt_Moeda.Text() = ""
                        lbl_Moeda.Text() = ""
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text() = MoedaCliente.Ds_Moeda_Singular
                        txt_VlCotacao.Text() = Vl_Cotacao

                        ' The warning appears only when the quotation list exists and is empty; a
                        ' Nothing list produces no message.
                        If Not IsNothing(MoedaCliente.Cotacoes) AndAlso MoedaCliente.Cotacoes.Count() = 0 Then
                            Call MsgBox("Nenhuma Cotação de Moeda Localizada!", vbExclamation, My.Application.Info.Title)
                        End If
                    End If
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Non-numeric text clears the label and icon without cancelling.
                lbl_Moeda.Text() = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            'Configuração Padrão da Pesquisa
            frm_Nome = Me.Name & "_Moeda"

            ' Currency searches use the generic frm_PesqPadrao form with the "_Moeda" suffix on
            ' frm_Nome.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub btn_Atualizar_Valor_Ultima_Cotacao_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Valor_Ultima_Cotacao.Click
        Try
            ' A status of "2" blocks the update unless X_OBS_Transporte is True.
            If ed_Status.Text = "2" AndAlso Not X_OBS_Transporte Then
                Call MsgBox("Status não Permite Atualização no Valor da Cotação de Moeda!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Without a numeric order code in lbl_Cod or a numeric currency code, the button does
            ' nothing and shows no message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If IsNumeric(txt_Moeda.Text) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Finalização."
            Call System.Windows.Forms.Application.DoEvents()

            ' The currency is reloaded from its code instead of reusing the object from
            ' validation, so the quotation list and last quotation are read fresh.
            MoedaCliente = Moeda.CarregarMoeda(txt_Moeda.Text, Vl_Cotacao)

            If MoedaCliente.Cotacoes.Count() > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
                Call System.Windows.Forms.Application.DoEvents()

                ' A last quotation of zero or less aborts before any table is changed.
                If MoedaCliente.UltimaCotacao.Vl_Cotacao <= 0 Then
                    Call MsgBox("Valor da Última Cotação é Menor ou Igual a Zero!" & vbNewLine &
                                "Atualização não pode ser Realizada", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Confirmation is asked only when the stored last value differs from the latest
                ' quotation; when they match, the update runs with no prompt. The value is shown
                ' with four decimals, so 5.4 appears as 5.4000 with the current locale's
                ' separators.
                If MoedaCliente.Vl_Ultima_Cotacao <> MoedaCliente.UltimaCotacao.Vl_Cotacao Then
                    If MsgBox("Confirma Atualizar o Valor da Cotação " & NomeTela & "?" & vbNewLine &
                              "Data Última Cotação: " & Format(MoedaCliente.UltimaCotacao.Dt_Cotacao, "dd/MM/yyyy") & vbNewLine &
                              "Valor Última Cotação: " & Format(Convert.ToDouble(MoedaCliente.UltimaCotacao.Vl_Cotacao), "#,####0.0000"), vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                End If

                ' The same update runs on two detail tables, items and services. Both share the
                ' header table TBL_ORDEM_SERVICO and the key CD_ORDEM for the order in lbl_Cod.
                Dim Yn_atl_1 As Boolean = MoedaCliente.AtualizarItensComUltimaCotacao(NomeTela, "TBL_ORDEM_SERVICO", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM", lbl_Cod.Text)

                Dim Yn_atl_2 As Boolean = MoedaCliente.AtualizarItensComUltimaCotacao(NomeTela, "TBL_ORDEM_SERVICO", "TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM", lbl_Cod.Text)

                ' One success message covers both tables and appears if either update returned
                ' True.
                If Yn_atl_1 = True Or Yn_atl_2 = True Then
                    Call MsgBox("VALORES DA COTAÇÃO DA ORDEM DE SERVIÇO ATUALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)
                End If
            Else
                Call MsgBox("Nenhuma Cotação de Moeda Localizada!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' After any path that did not exit early, including when both updates returned False,
            ' the order is reloaded so the form shows the rewritten values.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Vendedor Indicador de Venda"

    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus
        Call ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus
        Call SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Vendedor_Indicador_Venda_Click(sender, e)
        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the price table lookup, this query has no active-row filter, so any entity code found
    ''' in TBL_ENTIDADES is accepted.
    ''' </summary>
    Private Sub txt_Vendedor_Indicador_Venda_Indicador_Venda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating
        Try

            If txt_Vendedor_Indicador_Venda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Call System.Windows.Forms.Application.DoEvents()

                Dim Rs As New Recordset
                Dim Qr As String
                With Rs  'Executa SQL
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Qr = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs, Qr)
                    Qr = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor_Indicador_Venda.Text() = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rs = Nothing
            Else
                ' For non-numeric text only the label is cleared; unlike the other lookups, the
                ' error icon is left as it was.
                lbl_Vendedor_Indicador_Venda.Text = ""
            End If
        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Also called from the box's KeyDown handler. It retitles the shared frm_PesqEntidades as a
    ''' vendor search and tags frm_Nome with "_Vendedor_Indicador_Venda".
    ''' </summary>
    Private Sub btn_Vendedor_Indicador_Venda_Click(sender As Object, e As EventArgs) Handles btn_Indicador_Venda.Click
        Try
            frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"

            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub lkb_Indicador_Venda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Indicador_Venda.LinkClicked
        ' Opens the same vendor registration form as the main vendor link, but pre-selects the
        ' indicating vendor's code.
        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then Codigo_Pesquisado = txt_Vendedor_Indicador_Venda.Text

        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

#End Region

End Class
