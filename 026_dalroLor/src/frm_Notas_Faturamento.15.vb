' Handles the discount, insurance and notes fields of the billing note form, and the buttons that
' open the installment, item and service detail screens. A discount change flows from
' txt_VlDesconto_Validating into ValidarDescontoItensPromocao. That method queries the note's
' non-promotional items, leaves out those covered by a quantity discount
' (ValidarItensDescontoQuantidade), and splits the discount across the remaining items. If some
' item ends up below its minimum sale value, ExibirMensagemItensDescontoPromocao and
' VerificarAutorizacaoDesconto ask for an authorization. The detail buttons share one sequence:
' check the record lock, save an unsaved record, optionally confirm saving, open the child screen,
' then reload the note with Localizar. State passes through the shared Variaveis members and the
' X_Alterou_Valores flag.
Imports System.Text
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the discount box loses focus. It clears any previous error icon, reformats the
    ''' fields, applies the promotion check when required, and then recalculates the header discount
    ''' percentage.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            '------------------------------------------------------------------------------------------------------------------------------
            'VERIFICA SE ALGUMA COISA MUDOU
            '------------------------------------------------------------------------------------------------------------------------------
            If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then
                ' The text still matches the value held in Variaveis.txt_DescCampo, so no
                ' recalculation or validation is done.
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------------
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
            ' Formata_Campos runs before the checks below, so they read the formatted text of
            ' txt_VlDesconto and ed_VlTotalNF.
            Formata_Campos()
            ' The promotion check runs only when X_Permite_Desconto_Item_Promocao is False. If
            ' that check returns False, both branches are skipped and nothing is recalculated,
            ' leaving the error icon set by the check in place.
            If Not X_Permite_Desconto_Item_Promocao AndAlso Not ValidarDescontoItensPromocao() Then
            Else
                ' Reached when the user may discount promotional items, or when the check accepted
                ' the value.
                Funcoes.Zerar_Desconto_Cabecalho_Item(txt_VlDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 0)
                ' The discount becomes a percentage of the note total. For example, a discount of
                ' 50 on a total of 1000 gives 50 / 1000 * 100 = 5. CDbl parses both texts using
                ' the current culture.
                Pr_Desconto = CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotalNF.Text) * 100
                ' The new percentage is passed on to be checked against the payment form, together
                ' with the True flag and 0.
                Get_Verifica_Percentual_Desconto_FrPagto(Pr_Desconto, True, 0)
            End If
        Catch ex As Exception
            ' Exceptions are reported with the method name and are not rethrown, so focus leaves
            ' the field normally.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the CD_ITEM of each item on the current note whose quantity falls inside a
    ''' quantity-discount range of its material. ValidarDescontoItensPromocao uses this list to
    ''' leave those items out of the minimum-value check.
    ''' </summary>
    Public Function ValidarItensDescontoQuantidade() As List(Of String)
        Try
            ' A client-side cursor makes RecordCount return the real row count, which the check
            ' below relies on.
            Dim rs As New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}

            Dim listaItens As New List(Of String)

            '------------------------------------------------------------------------------------------------------------------------------
            'MONTA A CONSULTA
            '------------------------------------------------------------------------------------------------------------------------------
            Dim comando As New StringBuilder(436)

            comando.AppendLine("SELECT ITEM.CD_ITEM")
            comando.AppendLine("FROM TBL_NOTAS_FATURAMENTO_ITENS ITEM")
            comando.AppendLine("INNER JOIN TBL_MATERIAIS ON ITEM.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL")
            ' The join on the material and the BETWEEN on NR_QUANTIDADE..NR_QUANTIDADE_FINAL
            ' together select only items whose quantity sits inside an inclusive range. For
            ' example, a quantity of 10 matches the range 5..10 but not 11..20.
            comando.AppendLine("INNER JOIN TBL_MATERIAIS_DESCONTO_QUANTIDADE ON TBL_MATERIAIS_DESCONTO_QUANTIDADE.CD_MATERIAL = ITEM.CD_MATERIAL AND")
            comando.AppendLine("ITEM.NR_QUANTIDADE BETWEEN TBL_MATERIAIS_DESCONTO_QUANTIDADE.NR_QUANTIDADE AND TBL_MATERIAIS_DESCONTO_QUANTIDADE.NR_QUANTIDADE_FINAL")
            ' lbl_Cod.Text is inserted directly as the note code, so it must already be numeric
            ' when this runs.
            comando.AppendLine($"WHERE CD_LANCAMENTO = {lbl_Cod.Text}")

            '------------------------------------------------------------------------------------------------------------------------------
            'EXECUTA O SELECT
            '------------------------------------------------------------------------------------------------------------------------------
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, comando.ToString)

            ' With no rows the loop is skipped and an empty list is returned. If a material has
            ' overlapping ranges, the same item can appear more than once.
            If rs.RecordCount > 0 Then
                Do While rs.EOF = False

                    ' The field value is converted implicitly to String as it is added.
                    listaItens.Add(rs.Fields("CD_ITEM").Value)

                    rs.MoveNext()
                Loop
            End If

            rs.Close()
            rs = Nothing
            ' If an exception occurs, the Catch reports it and the function ends without a Return,
            ' so the caller receives Nothing instead of a list.
            Return listaItens

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Decides whether the typed discount may be applied to the note's non-promotional items. It
    ''' returns False when the discount is rejected and True when it is accepted, either directly or
    ''' after authorization.
    ''' </summary>
    Private Function ValidarDescontoItensPromocao() As Boolean
        Try
            ' An unsaved note has no code to query, so the discount is refused.
            If lbl_Cod.Text = "" Then
                Return False

            ElseIf txt_VlDesconto.Text = "0,00" Then
                Return True
            End If

            Dim TbItens As New ADODB.Recordset
            Dim itensValorMenorMinimo As New List(Of String)
            Dim Vl_Total_Desconto As Double

            TbItens.ActiveConnection = ConexaoBd.CnBanco
            TbItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            '------------------------------------------------------------------------------------------------------------------------------
            'MONTA A CONSULTA
            '------------------------------------------------------------------------------------------------------------------------------
            Dim comando As New StringBuilder(215)

            ' VL_TOTAL_PRODUTOS is the sum of VL_TOTAL over every non-promotional item of the same
            ' note. It is repeated on each row and serves as the base for splitting the discount.
            comando.AppendLine("SELECT TBL_MATERIAIS.CD_MATERIAL, VL_MINIMO_VENDA, VL_TOTAL, CD_ITEM,")
            comando.AppendLine("(SELECT SUM(VL_TOTAL) FROM TBL_NOTAS_FATURAMENTO_ITENS FAT")
            comando.AppendLine("WHERE FAT.CD_LANCAMENTO = ITEM.CD_LANCAMENTO AND X_PROMOCAO = 0) AS VL_TOTAL_PRODUTOS ")
            comando.AppendLine("FROM TBL_NOTAS_FATURAMENTO_ITENS ITEM")
            comando.AppendLine("INNER JOIN TBL_MATERIAIS ON ITEM.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL")
            ' Only non-promotional items (X_PROMOCAO = 0) of the current note are evaluated.
            comando.AppendLine($"WHERE X_PROMOCAO = 0 AND CD_LANCAMENTO = {lbl_Cod.Text}")
            ' Items already covered by a quantity discount are excluded. The comma-joined list
            ' produces a clause such as "AND CD_ITEM NOT IN (3,7)".
            If ValidarItensDescontoQuantidade().Count > 0 Then
                comando.AppendLine($"AND CD_ITEM NOT IN ({String.Join(",", ValidarItensDescontoQuantidade())})")
            End If

            '------------------------------------------------------------------------------------------------------------------------------
            'EXECUTA O SELECT
            '------------------------------------------------------------------------------------------------------------------------------
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, comando.ToString)
            ' When rows remain, each item is tested in turn. A row count of zero goes to the Else
            ' branch below.
            If TbItens.RecordCount > 0 Then
                Do While TbItens.EOF = False
                    ' Each item's share of the discount is proportional to its total. For example,
                    ' with an item total of 200, a products total of 1000 and a discount of 50,
                    ' the share is 200 / 1000 * 50 = 10.
                    Vl_Total_Desconto = (CDbl(TbItens.Fields("VL_TOTAL").Value) / CDbl(TbItens.Fields("VL_TOTAL_PRODUTOS").Value)) * CDbl(txt_VlDesconto.Text)

                    ' If the item's value after the rounded share is zero or below, the whole
                    ' discount is rejected at once, and the recordset is closed before returning.
                    If CDbl(TbItens.Fields("VL_TOTAL").Value) - Math.Round(Vl_Total_Desconto, 2) <= 0 Then
                        MsgBox("VALOR MENOR QUE MÍNIMO PERMITIDO!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Desconto não permitido.", ErrorIconAlignment.MiddleLeft)
                        TbItens.Close()
                        TbItens = Nothing
                        Return False
                    ElseIf (CDbl(TbItens.Fields("VL_TOTAL").Value) - Math.Round(Vl_Total_Desconto, 2)) < TbItens.Fields("VL_MINIMO_VENDA").Value Then
                        itensValorMenorMinimo.Add(TbItens.Fields("CD_MATERIAL").Value)

                    End If

                    TbItens.MoveNext()
                Loop

                TbItens.Close()
                TbItens = Nothing
                ' Every row was checked. The result now depends on whether any item fell below its
                ' minimum and, if so, on the authorization.
                Return ExibirMensagemItensDescontoPromocao(itensValorMenorMinimo)
            Else
                ' Reached when no non-promotional items remain after the exclusions above, that
                ' is, when all items are promotional or quantity-discounted. The discount is
                ' refused.
                MsgBox("Usuário sem permissão para aplicar desconto em produto de promoção!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Desconto não permitido.", ErrorIconAlignment.MiddleLeft)

                TbItens.Close()
                TbItens = Nothing

                Return False

            End If

        Catch ex As Exception
            ' If an exception occurs, the function ends without a Return and so yields False, the
            ' default Boolean.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Lists the materials whose net value fell below the minimum and then asks for an
    ''' authorization. It returns True when the list is empty or the authorization is granted.
    ''' </summary>
    Private Function ExibirMensagemItensDescontoPromocao(itens As List(Of String)) As Boolean
        Try
            '------------------------------------------------------------------------------------------------------------------------------
            'EXIBE MENSAGEM INFORMANDO QUE OS ITENS SÃO PROMOCIONAIS E NECESSITA DE AUTORIZAÇÃO DE DESCONTO
            '------------------------------------------------------------------------------------------------------------------------------
            If itens.Count = 0 Then
                ' No item is under its minimum, so the discount is accepted without a prompt.
                Return True
            End If

            Dim txtItens As String = ""
            For Each item In itens
                ' Each material code gets its own line. For example, codes 12 and 40 produce two
                ' "VALOR DE VENDA DO ITEM" lines before the closing text.
                txtItens = txtItens + $"VALOR DE VENDA DO ITEM {item}" + vbNewLine
            Next

            MsgBox($"{txtItens} " + vbNewLine + "MENOR QUE MÍNIMO PERMITIDO!", vbExclamation + vbOKOnly, My.Application.Info.Title)

            ' The result of the authorization decides whether the discount stands.
            If Not VerificarAutorizacaoDesconto() Then Return False

            Return True

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Shows the authorization form and reads its result from the shared
    ''' Variaveis.X_Autorizou_Credito flag.
    ''' </summary>
    Private Function VerificarAutorizacaoDesconto() As Boolean
        Try
            ' Variaveis.frm_Chamou is set to this form's name plus a suffix before the
            ' authorization form opens, so that the form receives this context.
            Variaveis.frm_Chamou = Me.Name + "_Valor_Minimo_Venda"
            ' The flag below is read right after this call returns.
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
            If Not Variaveis.X_Autorizou_Credito Then
                ' A refusal leaves the error icon on the discount box.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Desconto não permitido.", ErrorIconAlignment.MiddleLeft)

                Return False
            End If

            ' On approval, any previous error icon is cleared.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)

            Return True

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Function

    Private Sub txt_VlDesconto_TextChanged(sender As Object, e As System.EventArgs) Handles txt_VlDesconto.TextChanged
        ' Any edit to the discount marks the form's values as changed.
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlSeguro_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlSeguro.GotFocus
        Procedures.ComFocus(Me, txt_VlSeguro, "Valor do Seguro.", 0)
    End Sub

    Private Sub txt_VlSeguro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlSeguro.KeyPress
        ' Verifica_Itens(False) decides whether the keystroke is discarded.
        e.Handled = Verifica_Itens(False)
        ' The typed character is replaced by whatever Funcoes.NumerosD returns for its key code
        ' and the current text of the active control.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlSeguro_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlSeguro.LostFocus
        Procedures.SemFocus(Me, txt_VlSeguro, 1)
    End Sub

    ''' <summary>
    ''' Reformats the fields only when the insurance value differs from Variaveis.txt_DescCampo. The
    ''' insurance value gets no further validation here.
    ''' </summary>
    Private Sub txt_VlSeguro_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlSeguro.Validating
        Try
            '------------------------------------------------------------------------------------------------------------------------------
            'VERIFICA SE ALGUMA COISA MUDOU
            '------------------------------------------------------------------------------------------------------------------------------
            If txt_VlSeguro.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------------
            Formata_Campos()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlSeguro_TextChanged(sender As Object, e As EventArgs) Handles txt_VlSeguro.TextChanged
        ' Any edit to the insurance value marks the form's values as changed.
        X_Alterou_Valores = True
    End Sub

    ''' <summary>
    ''' Opens the payment installments screen for the current note. Whether the installments can be
    ''' edited depends on a separate form permission.
    ''' </summary>
    Private Sub btn_Detalhamento_Parcelas_Click(sender As Object, e As EventArgs) Handles btnFormasMultiplasPagamento.Click
        Try
            '--------------------------------------------------------------------------------------------------
            'CASO O REGISTRO ESTEJA BLOQUEADO POR OUTRO USUÁRIO, SAIR
            '--------------------------------------------------------------------------------------------------
            If Procedures.Set_Registro_Bloqueado(True, 1, TbNotaFaturamento, Me) = True Then
                Exit Sub
            End If
            '--------------------------------------------------------------------------------------------------
            '--------------------------------------------------------------------------------------------------
            'SALVA O NOVO LANÇAMENTO, CASO ALGO TENHA SIDO INFORMADO
            '--------------------------------------------------------------------------------------------------
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                ' The code is still not numeric, so the save did not produce a record and the
                ' screen is not opened.
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                '--------------------------------------------------------------------------------------------------
                'SE O USUÁRIO TIVER PERMISSÃO DE ALTERAÇÃO, PERGUNTAS SALVA ALTERAÇÕES CASO TENHAM ALTERAÇÕES
                '--------------------------------------------------------------------------------------------------
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
                '--------------------------------------------------------------------------------------------------
            End If
            '--------------------------------------------------------------------------------------------------

            Variaveis.frm_Nome = Me.Name

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando permissões de parcelamento."
            ' DoEvents lets the status text paint before the permission query blocks the UI
            ' thread.
            Application.DoEvents()

            Dim mivorioPermitirAlterarParcelamento = False

            Dim comando As New Text.StringBuilder

            comando.AppendLine("Select  X_ALTERAR ")
            comando.AppendLine("From DBO.TBL_FORMULARIOS ")
            comando.AppendLine("INNER JOIN DBO.TBL_USUARIOS_PERMISSOES ON DBO.TBL_FORMULARIOS.CD_FORMULARIO = DBO.TBL_USUARIOS_PERMISSOES.CD_FORMULARIO  ")
            comando.AppendLine("LEFT OUTER JOIN DBO.TBL_FORMULARIOS_MODULOS ON DBO.TBL_FORMULARIOS.CD_MODULO = DBO.TBL_FORMULARIOS_MODULOS.CD_MODULO ")
            ' The query checks this user's X_ALTERAR on the form described as the installments
            ' registration.
            comando.AppendLine($"WHERE DBO.TBL_USUARIOS_PERMISSOES.CD_CODUSUARIO = {Variaveis.Codigo_Usuario} ")
            comando.AppendLine("And DBO.TBL_FORMULARIOS.DS_FORMULARIO = 'Cadastro de Nota Fiscal de Faturamento Parcelas' ")

            ' The result is typed as Object, so X_ALTERAR below is read through late binding.
            Dim vmPermissaoParcelamento As Object = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(comando.ToString)

            ' Editing stays disabled when no row is found or X_ALTERAR is not True.
            If vmPermissaoParcelamento IsNot Nothing AndAlso vmPermissaoParcelamento.X_ALTERAR = True Then
                mivorioPermitirAlterarParcelamento = True
            End If

            ' The view model gets the billing origin, the current company, branch, note code and
            ' user, the repository instance, and the permission just computed.
            Dim vmDetalhamentoPagamentos = New PagamentosViewModel(OrigemPagamento.Faturamento, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, lbl_Cod.Text, Variaveis.Codigo_Usuario, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, mivorioPermitirAlterarParcelamento)
            Mivorio.Empresarial.Design.IntegracaoWindowsForms.ChamarTela(frm_Principal.boot, vmDetalhamentoPagamentos, "Integração ecommerce")

            ' After the screen returns, the note is searched again by its code so the form shows
            ' any changes made there.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause. In this file it is called from txt_OBS_KeyDown. It opens
    ''' the item detail screen.
    ''' </summary>
    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs)
        Try
            '--------------------------------------------------------------------------------------------------
            'TRAVAMENTO DE REGISTROS POR USUÁRIO
            '--------------------------------------------------------------------------------------------------
            'CASO O REGISTRO ESTEJA BLOQUEADO POR OUTRO USUÁRIO, SAIR
            '--------------------------------------------------------------------------------------------------
            If Procedures.Set_Registro_Bloqueado(True, 1, TbNotaFaturamento, Me) = True Then
                Exit Sub
            End If
            '--------------------------------------------------------------------------------------------------
            Funcoes.ValidaAlteraçãoClassificacaoCabecalho(txt_Cliente.Text, txtUltimaClassificacao.Text)
            '--------------------------------------------------------------------------------------------------
            'SALVA O NOVO LANÇAMENTO, CASO ALGO TENHA SIDO INFORMADO
            '--------------------------------------------------------------------------------------------------
            If IsNumeric(lbl_Cod.Text) = False Then
                ' Same save-before-open rule as the installments button. An unsaved note is saved
                ' first, and the method stops if no code results.
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else
                '--------------------------------------------------------------------------------------------------
                'SE O USUÁRIO TIVER PERMISSÃO DE ALTERAÇÃO, PERGUNTAS SALVA ALTERAÇÕES CASO TENHAM ALTERAÇÕES
                '--------------------------------------------------------------------------------------------------
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
                '--------------------------------------------------------------------------------------------------
            End If
            '--------------------------------------------------------------------------------------------------
            Variaveis.frm_Nome = Me.Name
            ' Opens the item detail screen. After it returns, the note is reloaded by its code so
            ' that the totals update.
            Procedures.Centra_Detalhamento(frm_Notas_Faturamento_Itens, 1)
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            '--------------------------------------------------------------------------------------------------
            'EXECUTAR OS CUSTOS AUTOMATICAMENTE QUANDO LANÇADOS OS ITENS PELA 1ª VEZ
            '--------------------------------------------------------------------------------------------------
            Dim e1 As New CancelEventArgs()
            ' Costs are detailed automatically only when the reloaded total is positive, the costs
            ' button is enabled and X_Detalhar_Custos_Automatico is set.
            If CDbl(ed_VlTotalNF.Text) > 0 AndAlso btn_Custos.Enabled = True AndAlso X_Detalhar_Custos_Automatico = True Then
                ' e1, a CancelEventArgs, is passed to the costs handler as its event arguments.
                btn_Custos_Click(Me, e1)
            End If
            '--------------------------------------------------------------------------------------------------
            Procedures.Libera_Form(frm_Notas_Faturamento_Itens)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as the item button, but it opens the service detail screen and also sets
    ''' Variaveis.frm_Chamou to this form's name.
    ''' </summary>
    Private Sub btn_Detalhamento_Servicos_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Servicos.Click
        Try
            '--------------------------------------------------------------------------------------------------
            'TRAVAMENTO DE REGISTROS POR USUÁRIO
            '--------------------------------------------------------------------------------------------------
            'CASO O REGISTRO ESTEJA BLOQUEADO POR OUTRO USUÁRIO, SAIR
            '--------------------------------------------------------------------------------------------------
            If Procedures.Set_Registro_Bloqueado(True, 1, TbNotaFaturamento, Me) = True Then
                Exit Sub
            End If
            '--------------------------------------------------------------------------------------------------
            '--------------------------------------------------------------------------------------------------
            'SALVA O NOVO LANÇAMENTO, CASO ALGO TENHA SIDO INFORMADO
            '--------------------------------------------------------------------------------------------------
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                '--------------------------------------------------------------------------------------------------
                'SE O USUÁRIO TIVER PERMISSÃO DE ALTERAÇÃO, PERGUNTAS SALVA ALTERAÇÕES CASO TENHAM ALTERAÇÕES
                '--------------------------------------------------------------------------------------------------
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
                '--------------------------------------------------------------------------------------------------
            End If
            '--------------------------------------------------------------------------------------------------
            Variaveis.frm_Nome = Me.Name
            Variaveis.frm_Chamou = Me.Name
            ' After the service screen closes, the note is reloaded by its code.
            Procedures.Centra_Detalhamento(frm_Notas_Faturamento_Servicos, 1)
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            '--------------------------------------------------------------------------------------------------
            'EXECUTAR OS CUSTOS AUTOMATICAMENTE QUANDO LANÇADOS OS ITENS PELA 1ª VEZ
            '--------------------------------------------------------------------------------------------------
            Dim e1 As New CancelEventArgs()
            ' The same automatic cost run applies here, evaluated on the reloaded total.
            If CDbl(ed_VlTotalNF.Text) > 0 AndAlso btn_Custos.Enabled = True AndAlso X_Detalhar_Custos_Automatico = True Then
                btn_Custos_Click(Me, e1)
            End If
            '--------------------------------------------------------------------------------------------------
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        Procedures.ComFocus(Me, txt_OBS, "Observações Gerais.", 1)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        Procedures.SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Enter in the notes box saves the note and offers the next step, and the search key opens the
    ''' message lookup.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' When Control is the only modifier, the key gets no special handling and the text box
            ' keeps its default behaviour.
            If e.Modifiers = Keys.Control Then
            ElseIf e.KeyCode = Keys.Enter Then
                ' Suppressing the key press keeps Enter from reaching the text box.
                e.SuppressKeyPress = True
                '--------------------------------------------------------------------------------------------------
                'SALVA O NOVO LANÇAMENTO, CASO ALGO TENHA SIDO INFORMADO
                '--------------------------------------------------------------------------------------------------
                If IsNumeric(lbl_Cod.Text) = False Then
                    Call Gravar(0)
                    If IsNumeric(lbl_Cod.Text) = False Then
                        Exit Sub
                    End If
                Else
                    '--------------------------------------------------------------------------------------------------
                    'SE O USUÁRIO TIVER PERMISSÃO DE ALTERAÇÃO, PERGUNTAS SALVA ALTERAÇÕES CASO TENHAM ALTERAÇÕES
                    '--------------------------------------------------------------------------------------------------
                    If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                        ' Unlike the button handlers, this prompt makes No the default button.
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                    '--------------------------------------------------------------------------------------------------
                End If
                '--------------------------------------------------------------------------------------------------
                If btn_Salvar.Enabled = False Then
                    ' The X_Serie_NFSE and X_Serie_NFS flags decide the next screen: items when
                    ' both are False, services otherwise.
                    If X_Serie_NFSE = False And X_Serie_NFS = False Then
                        If MsgBox("Deseja Informar os Itens?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            ' The key event arguments are passed on as the EventArgs of the item
                            ' handler.
                            btn_Detalhamento_Itens_Click(Me, e)
                        End If
                    Else
                        If MsgBox("Deseja Informar os Serviços?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            btn_Detalhamento_Servicos_Click(Me, e)
                        End If
                    End If
                End If
            ElseIf e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Variaveis.frm_Nome = Me.Name + "_Mensagem"
                Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

End Class
