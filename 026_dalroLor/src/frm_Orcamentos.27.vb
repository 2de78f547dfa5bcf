' Handles the per-field events of the quotation form: hint and focus helpers, keystroke filters,
' database lookups that accept or reject typed codes, search buttons, and link labels that open
' registration forms. Every code lookup follows the same order: an early exit when the text equals
' txt_DescCampo, a status message with DoEvents, an ADODB query on CnBanco, a check of
' RecordCount, then either an ErrorProvider message with e.Cancel or a description label plus a
' cleared error. Search buttons and link labels talk to the forms they open only through shared
' state written just before the call: frm_Nome, Codigo_Pesquisado and frm_Chamou. Numeric fields
' send their final formatting to Formata_Campos. A confirmed currency refreshes the exchange rate,
' and a confirmed price table raises _alterouTabelaPreco.
Imports ADODB
Imports dalroLor.Enumeration
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "Valida Email"
    ''' <summary>
    ''' Each field below pairs ComFocus on entry, with the form, the box and a hint text, with
    ''' SemFocus on exit; some fields also pass 1 as an extra ComFocus argument.
    ''' </summary>
    Private Sub txt_Email_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Email.GotFocus
        ComFocus(Me, txt_Email, "Endereço de Email.")
    End Sub
    Private Sub txt_Email_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus
        SemFocus(Me, txt_Email, 1)
    End Sub
    Private Sub txt_Email_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Email.Validating
        ' Only a non-blank address clears the error indicator. A blank one leaves whatever error
        ' was last set. No format is checked and the event never cancels, so focus can always
        ' leave this box.
        If Trim(txt_Email.Text) <> "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Email, "")
        End If
    End Sub
#End Region

#Region "Valida Moeda"
    Private Sub txt_Moeda_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.")
    End Sub
    Private Sub txt_Moeda_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub
    Private Sub txt_Moeda_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq works like clicking the currency search
            ' button, so the search opens without the mouse.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Moeda_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' The keystroke is replaced by the character code Numeros returns for it, so the box
        ' receives whatever that filter allows, not the raw key.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Accepts or rejects a typed currency code. Non-numeric or empty text clears the label and the
    ''' error and lets focus leave. A numeric code with no row sets an error and cancels. A found
    ''' code, for example 3, fills lbl_Moeda from DS_MOEDA and refreshes the exchange rate.
    ''' </summary>
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Text equal to txt_DescCampo skips every check and leaves the label and the error
            ' indicator as they were.
            If txt_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Moeda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                ' DoEvents pumps pending messages so the status bar repaints before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim Rst_Dados As ADODB.Recordset
                Rst_Dados = New Recordset
                Dim comando As String
                With Rst_Dados
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is set before opening so RecordCount reports the real
                    ' row count; a server-side forward-only cursor can report -1, which would fall
                    ' into the Else branch.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is appended as a bare numeric literal, which is why IsNumeric gates
                    ' this branch.
                    comando = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Dados, comando)
                    comando = String.Empty
                    ' Zero rows means the code does not exist. Setting e.Cancel keeps focus in the
                    ' box until a valid code is typed or the text becomes non-numeric.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.")
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "")
                        ' The rate refresh runs only after the code is confirmed, so
                        ' Get_Cotacao_Moeda is never reached here for an unknown currency.
                        Get_Cotacao_Moeda()
                    End If
                    ' Both branches reach Close. An exception before this line skips it and goes
                    ' straight to the Catch.
                    .Close()
                End With
                Rst_Dados = Nothing
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "")
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Moeda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' frm_Nome is shared state written before the search opens. For a form named
            ' frm_Orcamentos it becomes "frm_Orcamentos_Moeda", so the value carries both the form
            ' and the field suffix.
            frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas")

            ' After the search returns, a numeric code in the box triggers a rate refresh. An
            ' empty or non-numeric box refreshes nothing.
            If IsNumeric(txt_Moeda.Text) Then
                Get_Cotacao_Moeda()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region


#Region "Valida Tipo Orçamento"
    Private Sub txt_Tipo_Orcamento_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tipo_Orcamento.GotFocus
        ComFocus(Me, txt_Tipo_Orcamento, "Código do Tipo de Orçamento.", 1)
    End Sub
    Private Sub txt_Tipo_Orcamento_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tipo_Orcamento.LostFocus
        SemFocus(Me, txt_Tipo_Orcamento, 1)
    End Sub
    Private Sub txt_Tipo_Orcamento_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Orcamento.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Tipo_Orcamento_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Orcamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Orcamento_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same accept-or-reject shape as the currency lookup. It opens the recordset
    ''' itself, inside a retry loop, and also reads VL_FRETE to prefill the freight field.
    ''' </summary>
    Private Sub txt_Tipo_Orcamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Orcamento.Validating
        Try
            If txt_Tipo_Orcamento.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Tipo_Orcamento.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Orçamento."
                Application.DoEvents()

                Dim comando As String
                Dim Rst_Dados As New ADODB.Recordset
                With Rst_Dados
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    comando = "SELECT DS_TIPO_ORCAMENTO, VL_FRETE FROM DBO.TBL_TIPO_ORCAMENTO WHERE CD_TIPO_ORCAMENTO = " & txt_Tipo_Orcamento.Text
                    ' The loop ends only when Open succeeds or Get_DeadLock returns False. Each
                    ' failure passes the error message and the command to Get_DeadLock; True tries
                    ' the same Open again.
                    While True
                        Try
                            .Open(comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                            Exit While
                        Catch ex As Exception
                            If Not Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & comando) Then
                                Exit While
                            End If
                        End Try
                    End While

                    comando = String.Empty
                    ' If the loop gave up without opening, reading RecordCount raises an error.
                    ' The Finally still runs before the outer Catch reports that error.
                    Try
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "Nenhum Registro com este Código")
                        e.Cancel = True
                    Else
                        lbl_Tipo_Orcamento.Text = .Fields("DS_TIPO_ORCAMENTO").Value
                        ' Freight is copied only when positive. VL_FRETE 35.5 puts 35.5 into
                        ' txt_VlFrete_NF; 0 leaves that field holding whatever it had, including a
                        ' value typed by the user.
                        If CDbl(.Fields("VL_FRETE").Value) > 0 Then
                            txt_VlFrete_NF.Text = .Fields("VL_FRETE").Value
                        End If

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "")
                    End If
                    Finally
                        ' The state check matters because calling Close on an ADO recordset that
                        ' is already closed raises an error, which would hide the original one.
                        If .State <> ObjectStateEnum.adStateClosed Then .Close()
                    End Try
                End With
                Rst_Dados = Nothing
            Else
                lbl_Tipo_Orcamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "")
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Tipo_Orcamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Orcamento.Click
        Try
            ' For frm_Orcamentos this becomes "frm_Orcamentos_Tipo_Orcamento". Unlike the currency
            ' button, nothing runs after the search; checking the returned code is left to
            ' Validating.
            frm_Nome = Me.Name & "_Tipo_Orcamento"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Orcamento")

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Tabela de Preço"
    Private Sub txt_Tabela_Preco_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub
    Private Sub txt_Tabela_Preco_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub
    Private Sub txt_Tabela_Preco_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tabela_Preco_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Tabela_Preco_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Only tables with X_ATIVO = 1 match, so an inactive code is rejected with the same message as
    ''' a code that does not exist. A successful lookup also raises _alterouTabelaPreco.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            If txt_Tabela_Preco.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Tabela_Preco.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Application.DoEvents()

                Dim Rst_Dados As ADODB.Recordset
                Rst_Dados = New Recordset
                Dim comando As String
                With Rst_Dados
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    comando = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Dados, comando)
                    comando = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.")
                        e.Cancel = True
                    Else
                        lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "")
                        ' The flag is raised on every successful lookup, even when the same code
                        ' is entered again, and nothing in these handlers lowers it.
                        _alterouTabelaPreco = True
                    End If
                    .Close()
                End With
                Rst_Dados = Nothing
            Else
                lbl_Tabela_Preco.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "")
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Valida VL COTACAO"
    Private Sub txt_VlCotacao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.GotFocus
        ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.")
    End Sub
    Private Sub txt_VlCotacao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' NumerosD also receives the active control's current text, which is this box while it is
        ' being typed in. Its result can therefore depend on what is already in the field as well
        ' as on the key.
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCotacao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.LostFocus
        SemFocus(Me, txt_VlCotacao, 1)
    End Sub
    Private Sub txt_VlCotacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            If txt_VlCotacao.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Formatting is left to Formata_Campos. This event never cancels, so any value that
            ' passed the key filter lets focus leave.
            Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

    Private Sub btn_Tabela_Preco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tabela_Preco.Click
        Try
            ' Mid keeps at most the first 17 characters. The 14-character name frm_Orcamentos
            ' passes unchanged; a longer name would be cut. No field suffix is appended here,
            ' unlike the other search buttons.
            frm_Nome = Mid(Me.Name, 1, 17)
            Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


#Region "Link Label"
    ''' <summary>
    ''' Each link label sets frm_Nome to "CHAMOU_CADASTRO" and copies a numeric code into
    ''' Codigo_Pesquisado before showing the registration form. A blank or non-numeric box leaves
    ''' Codigo_Pesquisado holding its previous value.
    ''' </summary>
    Private Sub lkb_Cliente_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' Only this handler and the price-table handler also record the caller in frm_Chamou. This
        ' one opens its screen through Get_Tela_Padrao(0) instead of CentraMDIFilho.
        frm_Chamou = Me.Name
        If IsNumeric(txt_Cliente.Text) Then
            Codigo_Pesquisado = (txt_Cliente.Text)
        End If
        Get_Tela_Padrao(0)
    End Sub
    Private Sub lkb_Carteira_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Carteira.Text) Then
            Codigo_Pesquisado = (txt_Carteira.Text)
        End If
        ' The same CentraMDIFilho call pattern is used by each handler below; only the target form
        ' and the source textbox change.
        CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub
    Private Sub lkb_Forma_Pagamento_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_FrPagto.Text) Then
            Codigo_Pesquisado = (txt_FrPagto.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub
    Private Sub lkb_Vendedor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor.Text) Then
            Codigo_Pesquisado = (txt_Vendedor.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub
    Private Sub lkb_Veiculo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Veiculo.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Veiculo.Text) Then
            Codigo_Pesquisado = (txt_Veiculo.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Transportador_Veiculos, 0)
    End Sub
    Private Sub lkb_Transportador_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Transportador.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Transportador.Text) Then
            Codigo_Pesquisado = (txt_Transportador.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Transportador, 0)
    End Sub
    Private Sub lkb_Tabela_Preco_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Tabela_Preco.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Tabela_Preco.Text) Then
            Codigo_Pesquisado = (txt_Tabela_Preco.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Tabela_Precos, 0)
    End Sub
    Private Sub lkb_Obra_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Obra.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Obra.Text) Then
            Codigo_Pesquisado = (txt_Obra.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Obras, 0)
    End Sub
    Private Sub lkb_Indicador_Venda_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Indicador_Venda.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' Opens the same frm_Vendedor as the vendor link, but seeds it from the sales-indicator
        ' field instead.
        If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
            Codigo_Pesquisado = (txt_Vendedor_Indicador_Venda.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub
    Private Sub lkb_Moeda_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Moeda.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Moeda.Text) Then
            Codigo_Pesquisado = (txt_Moeda.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Financeiro_Moedas, 0)
    End Sub
    Private Sub lkb_Tipo_Orcamento_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Tipo_Orcamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Tipo_Orcamento.Text) Then
            Codigo_Pesquisado = (txt_Tipo_Orcamento.Text)
        End If
        CentraMDIFilho(frm_Principal, frm_Tipo_Orcamento, 0)
    End Sub

#End Region

#Region "Peso Liquido"
    Private Sub txt_NrPeso_Liquido_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.GotFocus
        ComFocus(Me, txt_NrPeso_Liquido, "Peso Liquido.")
    End Sub
    Private Sub txt_NrPeso_Liquido_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Liquido.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrPeso_Liquido_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.LostFocus
        SemFocus(Me, txt_NrPeso_Liquido, 1)
    End Sub
    Private Sub txt_NrPeso_Liquido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Liquido.Validating
        ' Unlike the exchange-rate field, these three weight and volume handlers call
        ' Formata_Campos with no txt_DescCampo check and no Try, so any exception leaves the
        ' Validating handler unhandled.
        Formata_Campos()
    End Sub
#End Region

#Region "Peso Bruto"
    Private Sub txt_NrPeso_Bruto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.GotFocus
        ComFocus(Me, txt_NrPeso_Bruto, "Peso Bruto.")
    End Sub
    Private Sub txt_NrPeso_Bruto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Bruto.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrPeso_Bruto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.LostFocus
        SemFocus(Me, txt_NrPeso_Bruto, 1)
    End Sub
    Private Sub txt_NrPeso_Bruto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Bruto.Validating
        Formata_Campos()
    End Sub
#End Region

#Region "Numero Volume"
    Private Sub txt_NrVolumes_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrVolumes.GotFocus
        ComFocus(Me, txt_NrVolumes, "Quantidade de Volumes.")
    End Sub
    Private Sub txt_NrVolumes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrVolumes.KeyPress
        e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrVolumes_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrVolumes.LostFocus
        SemFocus(Me, txt_NrVolumes, 1)
    End Sub
    Private Sub txt_NrVolumes_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrVolumes.Validating
        Formata_Campos()
    End Sub
#End Region

#Region "Outras Despesas"
    ''' <summary>
    ''' Only GotFocus is handled for this field, with no key filter or validation.
    ''' </summary>
    Private Sub txt_VlOutras_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlOutras.GotFocus
        ComFocus(Me, txt_VlOutras, "Outros Valores.")
    End Sub
#End Region

#Region "NrOrdemCompra"
    Private Sub txt_NrOrdemCompra_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrOrdemCompra.GotFocus
        ComFocus(Me, txt_NrOrdemCompra, "Número da Ordem de Compra.", 1)
    End Sub
    Private Sub txt_NrOrdemCompra_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrOrdemCompra.LostFocus
        SemFocus(Me, txt_NrOrdemCompra, 1)
    End Sub
    Private Sub txt_NrOrdemCompra_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrOrdemCompra.KeyPress
        ' Letras runs first with False. Its result then goes through Separador, so a character
        ' reaches the box only if it survives both filters.
        e.KeyChar = Letras(e.KeyChar, False)
        e.KeyChar = Separador(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Returns an empty string for the apostrophe, period, comma, backslash and slash, and the
    ''' character itself as a one-character string otherwise. The result is converted back to Char
    ''' when assigned to KeyChar.
    ''' </summary>
    Function Separador(ByVal Texto As Char) As String
        Try
            Select Case Texto
                Case "'"c : Return ""
                Case "."c : Return ""
                Case ","c : Return ""
                Case "\"c : Return ""
                Case "/"c : Return ""
                Case Else : Return Texto
            End Select

        Catch ex As Exception
            ' The error is reported with an empty form name, and the function returns the same
            ' empty string it returns for a rejected character.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return ""
        End Try
    End Function

#End Region

End Class
