' Handles the field-level events of the price-table item form. It screens keystrokes, recalculates
' prices from the cost and percentage fields, looks up wallet and currency descriptions in the
' database, and opens the import, search, registration and exclusion forms. Most numeric fields
' share one Validating sequence: Formata_Campos first, then ValidarDescontoAdicionalPromocional
' with the visibility of the grid's NR_MARGEM_SITUACAO_TRIBUTARIA and AL_IPI columns, then any
' price derived from ed_VlCusto. Before opening another form, handlers write shared variables such
' as frm_Nome. Caught exceptions go to Trata_Erros with the current method name and the form name.
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Tabela_Precos_Itens
    Inherits System.Windows.Forms.Form

    Private Sub txt_VlMargem_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlMargem.LostFocus
        ' Passes 1 as the third argument, as every LostFocus handler in this form does, while the
        ' GotFocus calls differ between 0 and 1.
        Call SemFocus(Me, txt_VlMargem, 1)
    End Sub

    Private Sub txt_VlMargem_KeyPress(ByVal sender As Object,
                                      ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMargem.KeyPress
        ' Replaces the typed character with the code NumerosD returns for it, given the active
        ' control's current text. Some other fields here use Numeros, which takes only the key
        ' code.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMargem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlMargem.Validating
        Try
            ' When the text equals the shared Variaveis.txt_DescCampo value, nothing is formatted
            ' or recalculated. Every text-field Validating handler here starts this way, except
            ' the two discount handlers.
            If txt_VlMargem.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formatting runs before the discount check and the price calculation, so both read
            ' the text as Formata_Campos leaves it.
            Call Formata_Campos()

            ValidarDescontoAdicionalPromocional(dgv_Detalhamento.Columns.Item("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible, dgv_Detalhamento.Columns.Item("AL_IPI").Visible)

            ' Only a positive margin rewrites the unit price. A zero margin leaves txt_VlUnitario
            ' as it was rather than resetting it to the cost.
            If CDbl(txt_VlMargem.Text) > 0 Then
                ' Unit price is cost plus margin percent of cost, e.g. cost 50 and margin 20 give
                ' 50 + (50 / 100) * 20 = 60. The Double result is converted implicitly back to
                ' text.
                txt_VlUnitario.Text = CDbl(ed_VlCusto.Text) + ((CDbl(ed_VlCusto.Text) / 100) * CDbl(txt_VlMargem.Text))
                ' An empty message clears any error icon left on the margin field, but only after
                ' a positive margin has been applied.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlMargem, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            ' A non-numeric margin or cost makes CDbl throw, and that failure is reported here.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrComissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrComissao.GotFocus
        Call ComFocus(Me, txt_PrComissao, "Percentual de Comissão.", 0)
    End Sub

    Private Sub txt_PrComissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrComissao.LostFocus
        Call SemFocus(Me, txt_PrComissao, 1)
    End Sub

    Private Sub txt_PrComissao_KeyPress(ByVal sender As Object,
                                        ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrComissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        Try
            If txt_PrComissao.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            ValidarDescontoAdicionalPromocional(dgv_Detalhamento.Columns.Item("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible, dgv_Detalhamento.Columns.Item("AL_IPI").Visible)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlBase_Tabela_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlBase_Tabela.GotFocus
        Call ComFocus(Me, txt_VlBase_Tabela, "Valor Base Tabela.", 0)
    End Sub

    Private Sub txt_VlBase_Tabela_KeyPress(ByVal sender As Object,
                                          ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_Tabela.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_Tabela_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlBase_Tabela.LostFocus
        Call SemFocus(Me, txt_VlBase_Tabela, 1)
    End Sub

    Private Sub txt_VlBase_Tabela_Validating(sender As Object,
                                             e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_Tabela.Validating
        Try
            If txt_VlBase_Tabela.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            ValidarDescontoAdicionalPromocional(dgv_Detalhamento.Columns.Item("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible, dgv_Detalhamento.Columns.Item("AL_IPI").Visible)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_LocalizarArquivo_Click(sender As Object, e As System.EventArgs) Handles btn_LocalizarArquivo.Click
        Try
            ' A new dialog is created on each click, so the title, start folder and filter are set
            ' every time.
            Dim ofd_ArquivoTexto As New OpenFileDialog

            ofd_ArquivoTexto.Title = "Selecione o Arquivo"
            ofd_ArquivoTexto.InitialDirectory = My.Application.Info.DirectoryPath
            ' The filter pattern "*.txt*" also matches extensions that only begin with .txt.
            ofd_ArquivoTexto.Filter = "Arquivo Materiais (*.txt*) |*.txt*"

            ' Importar_Produtos runs only when the user confirms a file; cancelling the dialog
            ' does nothing.
            If ofd_ArquivoTexto.ShowDialog = DialogResult.OK Then
                Call Importar_Produtos(ofd_ArquivoTexto.FileName)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ExemploLayout_Click(sender As Object, e As System.EventArgs) Handles btn_ExemploLayout.Click
        ' Shows the expected import layout: six semicolon-separated fields with their maximum
        ' lengths, and a sale value that uses a comma as the decimal separator.
        MsgBox("Layout Importação Tabela de Preços" & vbNewLine & vbNewLine &
               "1º Campo: Código da Tabela de Preço (Máximo de Nove [ 9 ] Dígitos)." & vbNewLine &
               "2º Campo: Código do Produto (Máximo de Nove [ 9 ] Dígitos)." & vbNewLine &
               "3º Campo: Descrição/Nome do Produto (Máximo de Duzentos [ 200 ] Caracteres)." & vbNewLine &
               "4º Campo: Unidade de Venda do Produto (Máximo de Cinco [ 5 ] Caracteres)." & vbNewLine &
               "5º Campo: Código da Forma de Pagamento se Utilizar(Máximo de Nove [ 9 ] Dígitos)." & vbNewLine &
               "6º Campo: Valor de Venda (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ])." & vbNewLine & vbNewLine &
               "Os Campos Devem Ser Separados por Ponto e Vírgula [ ; ]." & vbNewLine & vbNewLine &
               "Exemplo: " & vbNewLine &
               "1111111;2222222,NOME DO PRODUTO;UND;3333333;4444,44", MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub

    Private Sub btn_Exclusao_Multipla_Click(sender As Object, e As System.EventArgs) Handles btn_Exclusao_Multipla.Click
        ' Stores this form's name in the shared frm_Nome before the modal exclusion form is shown.
        frm_Nome = Me.Name
        Call CentraMDIFilho_Modal(frm_Tabela_Precos_Exclusao_Multipla)
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same wallet search as the button.
            ' The KeyEventArgs is passed on as a plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object,
                                      ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Wallet codes go through Numeros, which is not given the field text, unlike the decimal
        ' fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the query, so the code concatenated into the SQL below is
            ' numeric. Empty or other non-numeric text takes the Else branch and clears the
            ' description.
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' Lets the status bar repaint with the waiting message before the database call
                ' blocks the UI thread.
                Application.DoEvents()

                Dim rec_Tabela As ADODB.Recordset = New ADODB.Recordset
                Dim SQL As String

                With rec_Tabela
                    .ActiveConnection = CnBanco
                    ' 3 is ADO's client-side cursor location, which makes RecordCount reliable for
                    ' the zero-row test below.
                    .CursorLocation = 3
                End With

                ' With validarFiliaisCarteiraPagamento set, the query text comes from
                ' Funcoes.ValidarFiliaisCarteira. Otherwise only an active wallet (X_ATIVO = 1)
                ' with this code matches. Both branches must return a DS_CARTEIRA column, because
                ' it is read below.
                If validarFiliaisCarteiraPagamento Then
                    ' CInt throws for a numeric value outside the Integer range, such as a
                    ' ten-digit code. The Catch block then reports it.
                    SQL = Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rec_Tabela, SQL)
                SQL = String.Empty

                ' No matching row shows the message and sets e.Cancel, which keeps focus in the
                ' wallet field until a valid code or non-numeric text is entered.
                If rec_Tabela.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = rec_Tabela.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed only on the normal path; an exception after it opens
                ' goes straight to the Catch block.
                rec_Tabela.Close()
                rec_Tabela = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The "_Carteira" suffix on the form name tells the shared search form which field of
            ' this form it is serving.
            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Desconto_Adicional_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Desconto_Adicional.GotFocus
        Call ComFocus(Me, txt_Desconto_Adicional, "Desconto Adicional.", 0)
    End Sub

    Private Sub txt_Desconto_Adicional_KeyPress(ByVal sender As Object,
                                                ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Desconto_Adicional.KeyPress
        ' "+" and "," pass through unchanged, so the discount text can hold several values joined
        ' by "+" and decimal commas. Every other key goes through Numeros.
        If Not e.KeyChar = "+" And Not e.KeyChar = "," Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_Desconto_Adicional_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Desconto_Adicional.LostFocus
        Call SemFocus(Me, txt_Desconto_Adicional, 1)
    End Sub

    Private Sub txt_Desconto_Adicional_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Desconto_Adicional.Validating
        ' Unlike the other Validating handlers, there is no txt_DescCampo check and no Try block
        ' here. Formatting and the discount check run on every validation.
        Call Formata_Campos()

        ValidarDescontoAdicionalPromocional(dgv_Detalhamento.Columns.Item("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible, dgv_Detalhamento.Columns.Item("AL_IPI").Visible)
    End Sub

    Private Sub txt_Desconto_Promocional_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Desconto_Promocional.GotFocus
        Call ComFocus(Me, txt_Desconto_Promocional, "Desconto Promocional.", 0)
    End Sub

    Private Sub txt_Desconto_Promocional_KeyPress(ByVal sender As Object,
                                                  ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Desconto_Promocional.KeyPress
        ' Same key rule as the additional discount: "+" and "," are kept, everything else is
        ' filtered by Numeros.
        If Not e.KeyChar = "+" And Not e.KeyChar = "," Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_Desconto_Promocional_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Desconto_Promocional.LostFocus
        Call SemFocus(Me, txt_Desconto_Promocional, 1)
    End Sub

    Private Sub txt_Desconto_Promocional_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Desconto_Promocional.Validating
        ' Runs the same formatting and discount check as the additional-discount field, also
        ' without an early exit or error handler.
        Call Formata_Campos()

        ValidarDescontoAdicionalPromocional(dgv_Detalhamento.Columns.Item("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible, dgv_Detalhamento.Columns.Item("AL_IPI").Visible)
    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' The search key reuses btn_Moeda_Click, so the key and the button open the same
            ' currency search.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Moeda_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object,
                                   ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric currency codes are queried. Anything else clears the description and
            ' the error icon without cancelling.
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()
                Dim rec_Tabela As ADODB.Recordset = New ADODB.Recordset
                With rec_Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                ' Unlike the wallet lookup, this query has no active-record filter. Any currency
                ' code present in SEL_FINANCEIRO_MOEDAS is accepted.
                Dim SQL As String = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rec_Tabela, SQL)
                SQL = String.Empty

                ' An unknown code keeps focus in the field through e.Cancel and shows an error
                ' icon. A found code fills lbl_Moeda and clears the icon.
                If rec_Tabela.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Moeda.Text = rec_Tabela.Fields("DS_MOEDA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                End If

                rec_Tabela.Close()
                rec_Tabela = Nothing

            Else
                lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(sender As Object, e As System.EventArgs) Handles btn_Moeda.Click
        Try
            ' The "_Moeda" suffix marks the currency field as the target of the shared search
            ' form.
            Variaveis.frm_Nome = Me.Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlMinimo_Tabela_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlMinimo_Tabela.GotFocus
        Call ComFocus(Me, txt_VlMinimo_Tabela, "Valor Mínimo da Tabela de Preço.", 0)
    End Sub

    Private Sub txt_VlMinimo_Tabela_KeyPress(ByVal sender As Object,
                                             ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMinimo_Tabela.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMinimo_Tabela_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlMinimo_Tabela.LostFocus
        Call SemFocus(Me, txt_VlMinimo_Tabela, 1)
    End Sub

    Private Sub txt_VlMinimo_Tabela_Validating(sender As Object,
                                               e As System.ComponentModel.CancelEventArgs) Handles txt_VlMinimo_Tabela.Validating
        Try
            ' The minimum value gets the standard sequence of early exit, formatting and discount
            ' check, but no price is derived from it. It is itself the target of
            ' txt_PrLucroMinimoEstimado_Validating.
            If txt_VlMinimo_Tabela.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            ValidarDescontoAdicionalPromocional(dgv_Detalhamento.Columns.Item("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible, dgv_Detalhamento.Columns.Item("AL_IPI").Visible)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' Sends the key that Busca_Descricao_Tecla names for Cd_Excluir, wrapped in braces as
            ' SendKeys expects. The button therefore follows the same path as pressing the delete
            ' key on whichever control has focus.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            ' Stores this form's name in the shared frm_Nome before the multiple-item exclusion
            ' form opens.
            frm_Nome = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            ' After Centra_Pesquisa_Sem_Maximizar returns, the grid is reloaded first, so
            ' Atualiza_Item and Carrega_Totais_Itens work from the current rows. Novo(2) then
            ' resets the entry state.
            Call Carrega_Grid_Itens()

            Call Atualiza_Item()
            Call Carrega_Totais_Itens()
            Call Novo(2)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills ed_VlCusto with the cost basis chosen in frm_Tabela_Precos.cmb_Calculo. The margin and
    ''' profit handlers read that field to derive prices.
    ''' </summary>
    Private Sub Valida_Custo()
        Try
            ' A non-numeric product code, including an empty one, sets the cost to 0, so any later
            ' percentage-based price also comes out as 0.
            If IsNumeric(txt_Produto.Text) Then
                ' Index 0 is average cost and index 2 is last purchase value, both per
                ' Codigo_Filial. Indexes 1 and 3 read the VL_CUSTO_REPOSICAO and VL_CUSTO_FINAL
                ' columns of TBL_MATERIAIS. Any other index, such as -1 with nothing selected,
                ' leaves ed_VlCusto unchanged.
                Select Case frm_Tabela_Precos.cmb_Calculo.SelectedIndex

                    Case 0 '***** Custo Médio
                        ed_VlCusto.Text = Funcoes.Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)
                    Case 1 '***** Custo Reposição
                        ed_VlCusto.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_CUSTO_REPOSICAO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                    Case 2 '***** Última Compra
                        ed_VlCusto.Text = Funcoes.Busca_Valor_Ultima_Compra(txt_Produto.Text, Codigo_Filial)
                    Case 3 ''***** Custo Final
                        ed_VlCusto.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_CUSTO_FINAL", "TBL_MATERIAIS", $"CD_MATERIAL = {txt_Produto.Text}", "", "")
                End Select
            Else
                ed_VlCusto.Text = 0
            End If
            ' Formatting runs on every path that does not throw, after the cost has been set.
            Call Formata_Campos()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Produto_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        ' *** Seta a variável de controle para chamar o próprio cadastro de materiais
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Produto.Text) Then
            Codigo_Pesquisado = txt_Produto.Text
        End If
        ' The product field's current error text is saved before the modal form opens, so it can
        ' be put back if no product comes back.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))
        Call CentraMDIFilho_Modal(frm_Materiais)

        ' If the field holds the txt_DescCampo value after the registration form closes, the saved
        ' error icon is restored and nothing is validated.
        If txt_Produto.Text = Variaveis.txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        If IsNumeric(txt_Produto.Text) Then
            ' Runs the product validation directly with a new CancelEventArgs. Its Cancel result
            ' is not checked, and focus is returned to the product field afterwards.
            Dim _Cancel As New System.ComponentModel.CancelEventArgs
            Call txt_Produto_Validating(Me, _Cancel)
            txt_Produto.Focus()
        End If
    End Sub

    Private Sub txt_PrLucroMinimoEstimado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrLucroMinimoEstimado.Validating
        ' Neither profit-percentage handler has a Try block. A conversion error from CDbl below is
        ' not routed to Trata_Erros.
        If txt_PrLucroMinimoEstimado.Text = Variaveis.txt_DescCampo Then Exit Sub
        Call Formata_Campos()
        ValidarDescontoAdicionalPromocional(dgv_Detalhamento.Columns.Item("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible, dgv_Detalhamento.Columns.Item("AL_IPI").Visible)

        ' Only a positive percentage rewrites the minimum table value, so zero keeps the previous
        ' minimum.
        If CDbl(txt_PrLucroMinimoEstimado.Text) > 0 Then
            ' Minimum value is cost plus the percentage of cost, e.g. cost 80 and 10 percent give
            ' 80 + 80 * 0.10 = 88.
            txt_VlMinimo_Tabela.Text = CDbl(ed_VlCusto.Text) + (CDbl(ed_VlCusto.Text) * (CDbl(txt_PrLucroMinimoEstimado.Text) / 100))
        End If
    End Sub

    Private Sub txt_PrLucroEstimado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrLucroEstimado.Validating
        If txt_PrLucroEstimado.Text = Variaveis.txt_DescCampo Then Exit Sub
        Call Formata_Campos()
        ValidarDescontoAdicionalPromocional(dgv_Detalhamento.Columns.Item("NR_MARGEM_SITUACAO_TRIBUTARIA").Visible, dgv_Detalhamento.Columns.Item("AL_IPI").Visible)

        ' A positive estimated profit overwrites txt_VlUnitario, the same field the margin handler
        ' sets. Whichever of the two validates last determines the unit price.
        If CDbl(txt_PrLucroEstimado.Text) > 0 Then
            ' For example, cost 80 and 25 percent give 80 + 80 * 0.25 = 100, the same formula the
            ' margin handler expresses as cost / 100 * percent.
            txt_VlUnitario.Text = CDbl(ed_VlCusto.Text) + (CDbl(ed_VlCusto.Text) * (CDbl(txt_PrLucroEstimado.Text) / 100))
        End If
    End Sub

    Private Sub txt_PrLucroEstimado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrLucroEstimado.KeyPress
        ' Both profit percentages accept keys through NumerosD, with the active control's text,
        ' like the other decimal fields.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrLucroMinimoEstimado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrLucroMinimoEstimado.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrLucroEstimado_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrLucroEstimado.GotFocus
        ' Passes 0 as the last argument, as the price and percentage fields do, while the wallet
        ' field passes 1.
        Call ComFocus(Me, txt_PrLucroEstimado, "Percentual de lucro estimado.", 0)
    End Sub

    Private Sub txt_PrLucroEstimado_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrLucroEstimado.LostFocus
        Call SemFocus(Me, txt_PrLucroEstimado, 1)
    End Sub

    Private Sub txt_PrLucroMinimoEstimado_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrLucroMinimoEstimado.GotFocus
        Call ComFocus(Me, txt_PrLucroMinimoEstimado, "Percentual de lucro mínimo Estimado.", 0)
    End Sub

    Private Sub txt_PrLucroMinimoEstimado_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrLucroMinimoEstimado.LostFocus
        Call SemFocus(Me, txt_PrLucroMinimoEstimado, 1)
    End Sub

End Class
