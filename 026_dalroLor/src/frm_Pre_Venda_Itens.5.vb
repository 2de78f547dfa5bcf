' Drives the item-entry screen of a pre-sale: picking a product, setting its unit price, checking
' that price against the allowed minimum and limiting quantity edits. After a product search,
' btn_Produto_Click builds the price in stages, and each stage overwrites txt_VlUnitario. The
' stages are the branch price, the customer's price table (Get_Tabela_Preco), the table set on the
' pre-sale header, average cost, promotion, and finally a table variation percentage. The header
' fields come from frm_Pre_Venda: customer, payment form, carteira, emission date and price table.
' The price label, Cod_Tabela_Preco_Validar, X_Unidade_Inteira and the shared X_Autorizou_Credito
' flag carry state between the product, price and quantity handlers. Toolbar buttons do no work
' themselves; each sends a keystroke so the keyboard handling does the job.
Imports ADODB
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio


Partial Public Class frm_Pre_Venda_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its text is passed to Get_Produto_Autorizado together with the chosen product when deciding
    ''' whether the product may be used.
    ''' </summary>
    Friend WithEvents ed_Fornecedor As System.Windows.Forms.TextBox
    Friend WithEvents lab_Motivo_VlUnitario As System.Windows.Forms.Label

    ''' <summary>
    ''' Set from Get_Unidade_Inteira after each product choice; when True, quantity typing goes
    ''' through Numeros instead of the decimal filter NumerosD.
    ''' </summary>
    Dim X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' When True, the price found from the tables is replaced by Busca_CustoMedio for the product
    ''' and the current branch.
    ''' </summary>
    Dim X_Preco_Venda_Custo_Medio As Boolean

    ''' <summary>
    ''' This field and the next are passed to Get_Produto_Promocao together with the price box when
    ''' the promotion stage of pricing runs.
    ''' </summary>
    Private Ds_Mensagem_Promocao As String
    Private Pr_Maximo_Desconto_Promocao As String

    ''' <summary>
    ''' Value written back into txt_NrQuantidade when a quantity change is refused for an item
    ''' already present in dgv_Detalhamento.
    ''' </summary>
    Private itemQuantidadeOriginal As Decimal
    ''' <summary>
    ''' Cleared on every product search and filled only when Get_Tabela_Preco accepts a positive
    ''' price from the customer's table.
    ''' </summary>
    Private Cod_Tabela_Preco_Validar As String
    ''' <summary>
    ''' Public and reset to False just before the search form opens, then read afterwards to decide
    ''' whether the table variation percentage is applied.
    ''' </summary>
    Public X_Retornou_Pesquisa_Produto As Boolean

#Region "Botões"
    ''' <summary>
    ''' The order of the pricing steps matters because each one assigns txt_VlUnitario, so the last
    ''' source that yields a value wins; the label and validation code are blanked first so stale
    ''' table codes never survive a new product.
    ''' </summary>
    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            X_Retornou_Pesquisa_Produto = False
            frm_Nome = Me.Name
            Centra_Pesquisa(My.Forms.frm_PesqMateriais, "frm_Materiais", False, False)
            lbl_Tabela_Preco.Text = ""
            Cod_Tabela_Preco_Validar = ""
            ' If the product is not authorized, the routine stops here with the table label
            ' already blank and no price stages run.
            If Not Get_Produto_Autorizado(ed_Fornecedor.Text, txt_Produto.Text, txt_Produto, Me) Then
                Exit Sub
            End If
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
            txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, "", frm_Pre_Venda.txt_DtEmissao.Text, "")
            Get_Tabela_Preco()
            ' A numeric header table takes precedence over the customer table, and the label is
            ' switched to show the header code.
            If IsNumeric(frm_Pre_Venda.txt_Tabela_Preco.Text) Then
                txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, frm_Pre_Venda.txt_Tabela_Preco.Text, frm_Pre_Venda.txt_FrPagto.Text,
                                                                      frm_Pre_Venda.txt_DtEmissao.Text, "", frm_Pre_Venda.txt_Carteira.Text, "")
                lbl_Tabela_Preco.Text = frm_Pre_Venda.txt_Tabela_Preco.Text
            End If

            If X_Preco_Venda_Custo_Medio Then
                txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)
            End If

            txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Pre_Venda.txt_FrPagto.Text, frm_Pre_Venda.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)

            ' The variation applies only after a real return from the search and only when some
            ' table code ended up in the label.
            If X_Retornou_Pesquisa_Produto AndAlso Trim(lbl_Tabela_Preco.Text) <> "" Then

                Dim Porcentagem As String = "0"

                Porcentagem = Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)

                ' Relies on VB converting the text to numbers: price 100 with Porcentagem 5
                ' becomes 100 + 100 × 0.05 = 105, and a negative percentage lowers the price.
                If Porcentagem <> 0 Then
                    txt_VlUnitario.Text = txt_VlUnitario.Text + (txt_VlUnitario.Text * (Porcentagem / 100))
                    Formata_Campos()
                End If
            End If

            ' Carteira and payment-form authorization checks run last, after the final price is
            ' already in place.
            Get_Carteira_Autorizada_Material(txt_Produto, frm_Pre_Venda.txt_Carteira.Text)
            Get_Forma_Pagamento_Autorizada_Material(txt_Produto, frm_Pre_Venda.txt_FrPagto.Text)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends the key that Busca_Descricao_Tecla names for its code, so a click
    ''' and the matching keyboard shortcut follow the same path.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Campos"

#Region "Campo Valor Unitário"
    Private Sub txt_VlUnitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.GotFocus
        ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)
    End Sub

    ''' <summary>
    ''' Typing is marked handled when no numeric product is selected, but the character is still
    ''' passed through NumerosD together with the active control's current text.
    ''' </summary>
    Private Sub txt_VlUnitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        If IsNumeric(txt_Produto.Text) = False Then
            e.Handled = True
        End If
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlUnitario.KeyDown
        Try
            If IsNumeric(txt_Produto.Text) = False Then
                Exit Sub
            End If

            ' The search key opens the price table lookup, and only while a numeric product is
            ' selected.
            Select Case e.KeyCode
                Case Cd_Campo_Pesq
                    btn_TabelaPreco_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario.LostFocus
        SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    ''' <summary>
    ''' Text equal to txt_DescCampo is treated as untouched and skipped. Any real edit zeroes both
    ''' discounts, clears the credit authorization so approval is asked again, and re-runs the
    ''' minimum-price check.
    ''' </summary>
    Private Sub txt_VlUnitario_Validating(ByVal sender As Object, ByVal e As CancelEventArgs)
        Try
            If txt_VlUnitario.Text = txt_DescCampo Then
                Exit Sub
            End If

            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0
            Formata_Campos()

            X_Autorizou_Credito = False

            ' Pins the label to the header table so the minimum check is made against that table.
            If IsNumeric(frm_Pre_Venda.txt_Tabela_Preco.Text) Then
                lbl_Tabela_Preco.Text = frm_Pre_Venda.txt_Tabela_Preco.Text
            End If

            Call Get_Valor_Minimo_Venda()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "Funções e Procedures"
    ''' <summary>
    ''' Finds the customer's table in TBL_ENTIDADES and falls back to SEL_ENTIDADES_TABELA_PRECOS
    ''' for this branch and company when the stored code is not numeric. It then looks for an item
    ''' row matching the payment form or carteira, and only if none exists, a row with both null. A
    ''' row is used only when VL_UNITARIO is positive.
    ''' </summary>
    Private Sub Get_Tabela_Preco()
        Dim X_Recordset As ADODB.Recordset = Nothing
        Try
            Dim Nm_Tabela As ADODB.Recordset

            Dim Cd_Tabela_Preco As Long

            Dim X_Sql As String

            Dim T_Comando As String

            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            ' Lets the status text repaint before the blocking queries run.
            Application.DoEvents()

            X_Recordset = New ADODB.Recordset

            ' Both names refer to one recordset, and Abrir_RecordSet reopens X_Recordset for each
            ' query, which is why it is closed before every new query.
            Nm_Tabela = X_Recordset

            Nm_Tabela.ActiveConnection = CnBanco
            Nm_Tabela.CursorLocation = CursorLocationEnum.adUseClient

            ' Val turns non-numeric customer text into 0.
            X_Sql = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Val(frm_Pre_Venda.txt_Cliente.Text)

            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name(), Me.Name, 0, X_Recordset, X_Sql)

            T_Comando = ""

            ' If the customer row is missing, the following RecordCount test also fails and the
            ' price is left as it was.
            If Nm_Tabela.RecordCount > 0 Then
                If Not IsNumeric(Nm_Tabela.Fields("CD_TABELA_PRECO").Value) Then
                    Nm_Tabela.Close()
                    T_Comando = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_ENTIDADE = " & Val(frm_Pre_Venda.txt_Cliente.Text)
                    Abrir_RecordSet(CStr(MethodBase.GetCurrentMethod.Name()), Me.Name, 0, X_Recordset, CStr(T_Comando))
                    T_Comando = String.Empty
                End If
            End If

                If Nm_Tabela.RecordCount > 0 Then
                    If IsNumeric(Nm_Tabela.Fields("CD_TABELA_PRECO").Value) Then

                        Cd_Tabela_Preco = Nm_Tabela.Fields("CD_TABELA_PRECO").Value

                        'Pesquisando Tabela de Preço da Forma de Pagamento.
                        st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                        Application.DoEvents()
                        Nm_Tabela.Close()
                        T_Comando = "SELECT VL_UNITARIO, PR_COMISSAO, VL_MINIMO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                    "WHERE CD_TABELA_PRECO = " & Cd_Tabela_Preco & " AND CD_MATERIAL = " & txt_Produto.Text & " AND (CD_FORMA_PAGAMENTO = " &
                                    Val(frm_Pre_Venda.txt_FrPagto.Text) & " OR " & "CD_CARTEIRA = " & Val(frm_Pre_Venda.txt_Carteira.Text) & ")"

                        Abrir_RecordSet(MethodBase.GetCurrentMethod.Name(), Me.Name, 0, X_Recordset, T_Comando)

                        T_Comando = String.Empty

                    ' A matching payment-form or carteira row with a price of 0 ends the search;
                    ' the generic row is not tried in that case.
                    If Nm_Tabela.RecordCount > 0 Then
                        If Nm_Tabela.Fields("VL_UNITARIO").Value > 0 Then
                            lbl_Tabela_Preco.Text = Cd_Tabela_Preco
                            Cod_Tabela_Preco_Validar = Cd_Tabela_Preco
                            txt_VlUnitario.Text = Nm_Tabela.Fields("VL_UNITARIO").Value
                            txt_PrDesconto.Text = Nm_Tabela.Fields("PR_DESCONTO").Value
                            If txt_PrDesconto.Text > 0 And txt_NrQuantidade.Text <> "" Then
                                ' Discount value covers the whole line: price 10, quantity 3 and
                                ' 5% give 10 × 3 × 0.05 = 1.5.
                                txt_VlDesconto.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto.Text / 100)
                            End If
                        End If
                    Else
                        'Pesquisando Tabela de Preço do Produto.
                        st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                        Application.DoEvents()
                            Nm_Tabela.Close()
                            ' Generic item price, used only when no row is tied to the payment
                            ' form or carteira.
                            T_Comando = "SELECT VL_UNITARIO, PR_COMISSAO, VL_MINIMO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                        "WHERE CD_TABELA_PRECO = " & Cd_Tabela_Preco & " AND CD_MATERIAL = " & txt_Produto.Text & " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"

                            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name(), Me.Name, 0, X_Recordset, T_Comando)

                            T_Comando = String.Empty

                        If Nm_Tabela.RecordCount > 0 AndAlso Nm_Tabela.Fields("VL_UNITARIO").Value > 0 Then
                            lbl_Tabela_Preco.Text = Cd_Tabela_Preco
                            Cod_Tabela_Preco_Validar = Cd_Tabela_Preco
                            txt_VlUnitario.Text = Nm_Tabela.Fields("VL_UNITARIO").Value
                            txt_PrDesconto.Text = Nm_Tabela.Fields("PR_DESCONTO").Value
                            If txt_PrDesconto.Text > 0 And txt_NrQuantidade.Text <> "" Then
                                txt_VlDesconto.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto.Text / 100)
                            End If
                        End If
                    End If
                End If
            End If

            ' On success the recordset is closed here; on error the Catch closes it through
            ' Fechar_Recordset.
            X_Recordset.Close()

            X_Recordset = Nothing
            Nm_Tabela = Nothing

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Fechar_Recordset(X_Recordset)
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is no numeric product or the price is accepted. Returns False when
    ''' the price is below the minimum and either credit was not authorized or no reason was typed.
    ''' If an exception occurs, it returns the default False.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda() As Boolean
        Dim X_Preco_Venda_Aceito As Boolean

        Try

            Formata_Campos()

            If IsNumeric(txt_Produto.Text) = False Then
                Return True
            End If

            ' Division binds tighter than subtraction, so this is the unit price minus the
            ' per-unit discount: 10 − 3 / 2 = 8.5.
            If Not Verifica_Valor_Minimo(txt_Produto.Text, CDbl(txt_VlUnitario.Text) - CDbl(txt_VlDesconto.Text) / CDbl(txt_NrQuantidade.Text), lbl_Tabela_Preco.Text, frm_Pre_Venda.txt_Carteira.Text, frm_Pre_Venda.txt_FrPagto.Text, False, 0, True) Then
                ' Tags the caller so the authorization form knows this minimum-price check opened
                ' it.
                frm_Chamou = Me.Name + "_Valor_Minimo_Venda"
                Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Autoriza_Credito)
                If Not X_Autorizou_Credito Then
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If

                txt_Motivo_VlUnitario.Visible = True
                lab_Motivo_VlUnitario.Visible = True
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If
                If txt_Motivo_VlUnitario.Visible Then
                    txt_Motivo_VlUnitario.Focus()
                End If
                ' Both authorization and a non-blank reason are required; leaving here also keeps
                ' X_Autorizou_Credito as it is.
                If X_Autorizou_Credito = False Or Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    X_Preco_Venda_Aceito = False
                    Exit Function
                End If
            Else
                ' When the price passes, the reason is cleared and hidden, and both error marks
                ' are removed.
                txt_Motivo_VlUnitario.Text = ""
                txt_Motivo_VlUnitario.Visible = False
                lab_Motivo_VlUnitario.Visible = False

                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' The authorization is consumed, so the next check has to be approved again.
            X_Autorizou_Credito = False
            X_Preco_Venda_Aceito = True
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try

        Return X_Preco_Venda_Aceito
    End Function
#End Region
#End Region

#Region "Campo Quantidade"

    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        If Not IsNumeric(Me.txt_Produto.Text) Then
            e.Handled = True
        End If

        ' Decimal input is allowed unless the unit is whole.
        If Not X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            'Só aceita números inteiros.
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    ''' <summary>
    ''' Returns True only when product and lbl_ID are filled, the main form's UF is SC, the branch
    ''' has at least one printer per PdvRepositorio, and the product already appears in
    ''' dgv_Detalhamento; all other cases return False.
    ''' </summary>
    Private Function VerificarExistenciaItem()

        If String.IsNullOrEmpty(Me.txt_Produto.Text) OrElse
           String.IsNullOrEmpty(Me.lbl_ID.Text) OrElse
           Not My.Forms.frm_Principal.st_UF.Text = "SC" OrElse
           (My.Forms.frm_Principal.st_UF.Text = "SC" AndAlso
           New PDV.PdvRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeImpressoras(Codigo_Filial) <= 0) Then
            Return False
        End If

        ' Rows are compared on the CD_PRODUTO cell against the product text; the first match ends
        ' the scan.
        For i As Integer = 0 To Me.dgv_Detalhamento.RowCount - 1 Step 1
            If Me.dgv_Detalhamento.Rows(i).Cells("CD_PRODUTO").Value = Me.txt_Produto.Text Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            If txt_NrQuantidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

            ' When the item already exists under these conditions, the quantity change is refused
            ' with the PAF-ECF message and the original quantity is restored.
            If VerificarExistenciaItem() Then
                Dim Mensagem As New StringBuilder

                Mensagem.AppendLine("CONFORME LEGISLAÇÃO DO PAF-ECF, REQUISITO V:")
                Mensagem.AppendLine("Não é permitido realizar a alteração da quantidade do item.")

                MsgBox(Mensagem.ToString, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_NrQuantidade.Text = itemQuantidadeOriginal
                Formata_Campos()
            End If

            ' The error mark on quantity is cleared only for a positive quantity, and nothing in
            ' this handler sets it.
            If txt_NrQuantidade.Text > 0 Then
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' The value discount is recomputed from the line total: total 200 at 10% gives 20, and
            ' a zero total resets both discount fields to 0.
            If txt_PrDesconto.Text > 0 Then
                If ed_VlTotal.Text > 0 Then
                    txt_VlDesconto.Text = ed_VlTotal.Text * (txt_PrDesconto.Text / 100)
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                End If
                Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "VL_Produto "
    ''' <summary>
    ''' Focus, typing and validation handlers for ed_VlTotal, which show its hint, filter decimal
    ''' input and reformat the fields.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
    End Sub

    Private Sub txt_VlTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        SemFocus(Me, ed_VlTotal, 1)
    End Sub

    Private Sub txt_VlTotal_Validating(ByVal sender As Object, ByVal e As CancelEventArgs)
        Try
            ' The txt_DescCampo placeholder skips reformatting, as in the other Validating
            ' handlers.
            If ed_VlTotal.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
