' Handles editing on a service billing note form: code lookups for the management account, the
' work and the accounting table, the discount pair, the minimum sale price check, item deletion
' and unlocking a blocked record. Each lookup box follows the same chain. The configured search
' key, or the button beside it, opens a search form, and on Validating the typed code is queried
' through the shared connection CnBanco to fill a description label. The handlers share state
' through module-wide variables: frm_Nome and frm_Chamou tell the opened dialogs which field or
' purpose called them, X_Autorizou_Credito carries the authorization dialog's answer back, and
' txt_DescCampo is the skip test at the top of each Validating handler.
Imports System.Reflection
Imports ADODB
Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the button's click handler when the pressed key equals the configured search key
    ''' Variaveis.Cd_Campo_Pesq, so the keyboard and the mouse open the same search.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial_Saida.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_Conta_Gerencial_Saida_Click(sender, e)

            End If

        Catch ex As Exception

            ' Errors are not rethrown; Trata_Erros gets the message with the failing handler's
            ' name appended, and every handler in this file follows this pattern.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial_Saida.KeyPress
        ' The typed character is replaced with whatever Numeros returns for its code, so that
        ' function alone decides what can reach this box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Turns the typed account code into its description, rejecting unknown codes and accounts
    ''' whose type is "S".
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Saida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Saida.Validating
        Try

            ' When the text equals the shared txt_DescCampo value, the lookup is skipped.
            ' Elsewhere in this class that variable is set to a field's earlier content, so an
            ' unchanged entry is not queried again.
            If txt_Conta_Gerencial_Saida.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, clears the label and any error icon and
            ' does not cancel, so the field may be left blank.
            If IsNumeric(txt_Conta_Gerencial_Saida.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."

                ' Lets the status bar repaint with the waiting message before the blocking query
                ' runs.
                Application.DoEvents()

                Dim Rst_Pesquisa As New Recordset
                ' Both variables point to the same Recordset, so the With block reads the rows
                ' that Abrir_RecordSet opens through Rst_Pesquisa.
                Dim RsConsulta As Recordset = Rst_Pesquisa
                Dim Str_Sql As String

                With RsConsulta

                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount, which the zero
                    ' test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is concatenated straight into the SQL, and only the IsNumeric test
                    ' above keeps non-numeric text out of it. Rows must also belong to the current
                    ' company and have X_ATIVO = 1.
                    Str_Sql = "SELECT DS_CONTA_GERENCIAL, X_TIPO_CONTA FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Saida.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, Str_Sql)

                    Str_Sql = String.Empty

                    ' No matching row shows the error icon and sets e.Cancel, which keeps focus in
                    ' the box until a valid code or a non-numeric value is entered.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Saida, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' An "S" account is refused with a message, and both the code and the
                        ' label are cleared. Cancel is not set, so focus can leave with the field
                        ' empty. The recordset is closed here because Exit Sub skips the Close
                        ' further down.
                        If .Fields("X_TIPO_CONTA").Value = "S" Then

                            MsgBox("Não é Possível Selecionar Conta do Tipo Sintética!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            lbl_Conta_Gerencial_Saida.Text = ""
                            txt_Conta_Gerencial_Saida.Text = ""

                            .Close()

                            Exit Sub

                        Else

                            lbl_Conta_Gerencial_Saida.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Saida, "", ErrorIconAlignment.MiddleLeft)

                        End If

                    End If

                    .Close()

                    ' Drops both references to the closed recordset; they were the only holders
                    ' created in this handler.
                    Rst_Pesquisa = Nothing
                    RsConsulta = Nothing

                End With

            Else

                lbl_Conta_Gerencial_Saida.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Saida, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Sets frm_Nome to the plain form name before opening the account search; the other search
    ''' buttons use suffixed values, so each search is told apart by this string.
    ''' </summary>
    Private Sub btn_Conta_Gerencial_Saida_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial_Saida.Click
        Try

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the price table search for the current service and revalidates the unit price when the
    ''' search changed it.
    ''' </summary>
    Private Sub btn_TabelaPreco_Click(sender As Object, e As EventArgs) Handles btn_TabelaPreco.Click
        Try

            Dim Str_VlVenda As String

            ' Keeps the unit value from before the search; comparing it afterwards is the only way
            ' this handler knows whether a price was picked.
            Str_VlVenda = txt_VlUnitario.Text

            ' Without a numeric service code no price table can apply, so nothing is opened.
            If Not IsNumeric(txt_Servico.Text) Then

                Exit Sub

            End If

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqTabela_Precos_Itens, "frm_Tabela_Precos_Itens", False, False)

            If Str_VlVenda <> txt_VlUnitario.Text Then

                Dim Str_Tabela As String = ""
                Dim Canc As New System.ComponentModel.CancelEventArgs

                ' The table code in the label is saved because the validation below may change it,
                ' and it is written back afterwards when it was numeric.
                If IsNumeric(lbl_Tabela_Preco.Text) Then

                    Str_Tabela = lbl_Tabela_Preco.Text

                End If

                ' Putting the old price into txt_DescCampo makes it differ from the new text, so
                ' the unit price validator's skip test does not stop it.
                txt_DescCampo = Str_VlVenda

                ' A fresh CancelEventArgs is passed and then discarded, so a Cancel set by the
                ' validator has no effect here.
                Call txt_VlUnitario_Validating(Me, Canc)

                If IsNumeric(Str_Tabela) Then

                    lbl_Tabela_Preco.Text = Str_Tabela

                End If

            End If

            ' Runs whether or not the price changed, so the fields are reformatted after every
            ' search.
            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub
    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        ' NumerosD also gets the active control's current text, so its decision can depend on what
        ' is already typed in the box, not only on the new key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, txt_PrDesconto, 1)
    End Sub
    ''' <summary>
    ''' Recomputes the discount value from the percentage so the two discount fields stay
    ''' consistent.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        If txt_PrDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub

        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)

        ' Fields are formatted before the text is compared as a number.
        Call Formata_Campos()

        ' The text is converted implicitly for the comparison. A value such as 150 shows the
        ' message, zeroes both discount fields and returns focus to the percentage.
        If txt_PrDesconto.Text > 100 Then

            MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0

            txt_PrDesconto.Focus()

            Call Formata_Campos()

            Exit Sub

        End If

        ' Value equals total times percentage over 100; for example, total 200 and 15 percent give
        ' a discount of 30.
        txt_VlDesconto.Text = ed_VlTotal.Text * (txt_PrDesconto.Text / 100)

        Call Formata_Campos()

    End Sub
    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        Call ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub
    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        Call SemFocus(Me, txt_VlDesconto, 1)
    End Sub
    ''' <summary>
    ''' The mirror of the percentage handler: it recomputes the percentage from the discount value.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating
        If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub

        Call Formata_Campos()

        ' Both texts go through CDbl. With a total of 200, a discount of 250 is refused, and both
        ' discount fields are reset to zero.
        If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then

            MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            txt_VlDesconto.Text = 0
            txt_PrDesconto.Text = 0

            txt_VlDesconto.Focus()

            Call Formata_Campos()

            Exit Sub

        End If

        ' A zero total would make the division below fail, so the percentage is set to 0 instead.
        If CDbl(ed_VlTotal.Text) = 0 Then
            txt_PrDesconto.Text = 0
        Else
            ' Percentage equals discount over total times 100; for example, 30 on a total of 200
            ' gives 15, the reverse of the percentage handler.
            txt_PrDesconto.Text = ((txt_VlDesconto.Text / ed_VlTotal.Text) * 100)
        End If

        Call Formata_Campos()

    End Sub
    Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus
        Call ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub
    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus
        Call SemFocus(Me, txt_Obra, 1)
    End Sub
    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_Obra_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Looks up the work code like the other lookups, but opens the recordset itself inside a retry
    ''' loop instead of through Abrir_RecordSet.
    ''' </summary>
    Private Sub txt_Obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Try

            If txt_Obra.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Obra.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."

                Application.DoEvents()

                Dim Str_Sql As String
                Dim Rst_Pesquisa As New Recordset
                Dim RsConsulta As Recordset = Rst_Pesquisa

                With RsConsulta

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only the work code filters this query; there is no company or active-flag
                    ' condition.
                    Str_Sql = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text

                    ' On a failed Open, Get_DeadLock decides: True loops and tries the same SQL
                    ' again, and False stops. After a stop the recordset is still closed, the
                    ' RecordCount read raises, and the outer Catch reports it.
                    While True

                        Try

                            .Open(Str_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly, -1)

                            Exit While

                        Catch ex As Exception

                            If Get_DeadLock(MethodBase.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Str_Sql) = False Then

                                Exit While

                            End If

                        End Try

                    End While

                    Str_Sql = String.Empty

                    ' An unknown code sets the error icon and cancels, keeping focus in the box,
                    ' as in the account lookup.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Obra.Text = .Fields("DS_OBRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    Rst_Pesquisa = Nothing
                    RsConsulta = Nothing

                End With

            Else

                lbl_Obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)

            End If


        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
        Try

            ' The "_Obras" suffix and the "frm_Obras" argument make the generic search form
            ' frm_PesqPadrao serve works.
            frm_Nome = Me.Name & "_Obras"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Motivo_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        Call ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub
    Private Sub txt_Motivo_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        Call SemFocus(Me, txt_Motivo_VlUnitario, 1)
    End Sub
    ''' <summary>
    ''' Checks that the reason field, which Get_Valor_Minimo_Venda shows for prices under the
    ''' minimum, is filled in.
    ''' </summary>
    Private Sub txt_Motivo_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating
        If txt_Motivo_VlUnitario.Text = Variaveis.txt_DescCampo Then Exit Sub

        ' A blank reason only shows the error icon; focus is not held, and Get_Valor_Minimo_Venda
        ' is where a blank reason blocks the item.
        If Trim(txt_Motivo_VlUnitario.Text) = "" Then

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        Else

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub
    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try

            ' Simulates the key configured as Cd_Excluir, with its name from Busca_Descricao_Tecla
            ' inside braces as SendKeys expects, so the form's own key handling deletes the item.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' After the multiple-deletion dialog closes, the grid, apportionment, current item, withheld
    ''' income tax and totals are refreshed in that order, and then the item area is reset.
    ''' </summary>
    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try

            frm_Nome = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            Call Carrega_Grid_Itens()

            Call Zerar_Valores_Rateio(False)

            Call Atualiza_Item()

            If X_Reprocessar_IRRF_NF = True Then

                ' Both withheld income tax columns of the note are zeroed before
                ' Reprocessar_IRRF_Retido runs, so the reprocess starts from zero for this launch
                ' code.
                CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO_SERVICOS SET VL_IRRF_RETIDO = 0, VL_IRRF_RETIDO_CALCULADO = 0 WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text))

                Call Reprocessar_IRRF_Retido(ed_Lancamento.Text)

            End If

            ' Clearing txt_DescCampo stops a stale value from making the next Validating skip its
            ' work.
            txt_DescCampo = Nothing

            Call Carrega_Totais_Itens()

            ' Novo(2) runs after the totals reload.
            Call Novo(2)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the item may proceed, and False when its net price is under the minimum
    ''' without both an authorization and a reason. An exception returns the Boolean default, False.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda(Optional X_Credito As Boolean = True) As Boolean
        Try

            Call Formata_Campos()

            ' With no numeric service code there is nothing to check, so the item may proceed.
            If Not IsNumeric(txt_Servico.Text) Then

                Get_Valor_Minimo_Venda = True

                Exit Function

            End If

            ' The price tested is the unit value less the discount spread over the quantity; for
            ' example, unit 50, discount 20 and quantity 4 give 45.
            If Not Verifica_Valor_Minimo(txt_Servico.Text, (txt_VlUnitario.Text - (txt_VlDesconto.Text / txt_NrQuantidade.Text)), lbl_Tabela_Preco.Text, Dados_Cabecalho.Cod_Carteira.Text, Dados_Cabecalho.Cod_Forma_Pagamento.Text, False, 0, True) Then

                ' The authorization dialog is opened with this purpose in frm_Chamou, and its
                ' answer is read from the shared X_Autorizou_Credito after it closes.
                frm_Chamou = Me.Name & "_Valor_Minimo_Venda"

                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                If Not X_Autorizou_Credito Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft)

                Else

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' The reason field appears whenever the price is under the minimum, whether or not
                ' authorization was given.
                txt_Motivo_VlUnitario.Visible = True
                lab_Motivo_VlUnitario.Visible = True

                If Trim(txt_Motivo_VlUnitario.Text) = "" Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft)

                Else

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' Visible was set just above, so focus always moves to the reason field on this
                ' path.
                If txt_Motivo_VlUnitario.Visible = True Then

                    txt_Motivo_VlUnitario.Focus()

                End If

                ' Both conditions are required. Otherwise the function returns False early,
                ' leaving X_Autorizou_Credito as the dialog set it.
                If X_Autorizou_Credito = True And Trim(txt_Motivo_VlUnitario.Text) <> "" Then

                    '// Autorizou e digitou motivo, atualiza grid e limpa motivo

                Else
                    '// Não Autorizou  ou não digitou motivo, cancela e abre para correção

                    Get_Valor_Minimo_Venda = False

                    Exit Function

                End If

            Else
                '// venda não para menor que o mínimo

                txt_Motivo_VlUnitario.Text = ""
                ' At or above the minimum, the reason is cleared and hidden and both error icons
                ' are removed.
                txt_Motivo_VlUnitario.Visible = False
                lab_Motivo_VlUnitario.Visible = False

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)

            End If

            ' Resets the shared flag so the next check starts unauthorized.
            X_Autorizou_Credito = False

            Return True

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Unlocking needs the user permission flag and then an authorization through the same dialog,
    ''' this time with frm_Chamou set to "frm_Registro_Bloqueado".
    ''' </summary>
    Private Sub btn_Registro_Bloqueado_Edicao_Click(sender As Object, e As EventArgs) Handles btn_Registro_Bloqueado_Edicao.Click
        Try

            If X_Permitir_Usuario_Desbloquear_Registro = False Then

                MsgBox("Usuário sem Permissão para Desbloquear Registro!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub

            Else

                frm_Chamou = "frm_Registro_Bloqueado"

                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            End If

            If Not X_Autorizou_Credito Then

                Exit Sub

            Else

                ' Once authorized, the configured edit key is simulated so the form enters edit
                ' mode through its normal key handling.
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try
    End Sub

    Private Sub btn_TabelaContabil_Click(sender As Object, e As EventArgs) Handles btn_TabelaContabil.Click
        Try

            frm_Nome = Me.Name & "_Tabela_Contabil"

            ' The "_Tabela_Contabil" suffix marks this search, and "frm_Notas_Faturamento" is
            ' passed as the second argument.
            Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Notas_Faturamento", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_TabelaContabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating
        Try

            If txt_TabelaContabil.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_TabelaContabil.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."

                Application.DoEvents()

                Dim Rst_Pesquisa As New Recordset
                Dim RsConsulta As Recordset = Rst_Pesquisa
                Dim Str_Sql As String

                With RsConsulta

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only tables whose NR_METODO_USO_MULTIPLA_CONTABILIZACAO is 0 or 1 are
                    ' accepted; any other table reports as not found.
                    Str_Sql = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text & " AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 1) "

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, Str_Sql)

                    Str_Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' As in the other lookups, an unknown code cancels validation so focus
                        ' stays in the box.
                        e.Cancel = True

                    Else

                        lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    Rst_Pesquisa = Nothing
                    RsConsulta = Nothing

                End With

            Else

                lbl_TabelaContabil.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_TabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TabelaContabil.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                ' Same search-key shortcut as the account and work boxes.
                btn_TabelaContabil_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_TabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_TabelaContabil_LostFocus(sender As Object, e As EventArgs) Handles txt_TabelaContabil.LostFocus
        Call SemFocus(Me, txt_TabelaContabil, 1)
    End Sub

End Class
