' Holds part of the counter-order form: resetting it for a new order, showing the delivery-address
' controls, and checking discounts against the selected payment method. Novo clears the form, sets
' the buttons to edit mode, reloads the item grid and then calls ExibirEnderecoEntrega for the
' current customer. The discount check reads the payment method's limits through ADO and can zero
' the discount or open the authorization form. It shares the X_Autorizou_Credito flag and
' frm_Chamou with that form, and both methods report progress on the main form's status bar.
Imports System.Reflection
Imports ADODB
Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub ExibirEnderecoEntrega(ByVal codigoEntidade As String)
        ' AndAlso skips the repository lookup when the customer code is empty, so CInt never sees
        ' an empty string and the controls are hidden.
        Dim exibirEndereco = codigoEntidade <> "" AndAlso _entidadeRepositorio.ObterEnderecoEntrega(CInt(codigoEntidade)).Count > 0
        txtEnderecoEntrega.Visible = exibirEndereco
        btnEnderecoEntrega.Visible = exibirEndereco
        lblEnderecoEntrega.Visible = exibirEndereco
        Label12.Visible = exibirEndereco
        ' The header grows from 78 to 100 pixels so the extra address row fits when the controls
        ' are shown.
        If exibirEndereco Then pnl_Cabecalho.Height = 100 Else pnl_Cabecalho.Height = 78
    End Sub

    ''' <summary>
    ''' Comando 0 is the user-started path, which may prompt to save first, and Comando 2 also
    ''' closes TbOrcamentos. Any other value goes straight to clearing the form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            '-> Verificar se esta em Modo de Consulta, então pergunta usuário se quer salvar.
            If Comando = 0 Then
                '-> Não entrar em Edição
                If btn_Novo.Enabled = False Then Exit Sub
                '-> Não está Editando, então Verificar se Existe Alguma Alteração
                If btn_Editar.Enabled = False Then
                    ' This prompt appears only while editing, which is when btn_Editar is
                    ' disabled. If the minimum-order check fails, the whole method returns and the
                    ' current order stays on screen without being cleared.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        If Not Verifica_Minimo_Pedido() Then Exit Sub
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                '-> Fechado TbOrcamentos
                If TbOrcamentos.State = 1 Then TbOrcamentos.Close()
            End If

            '-> Limpar Form
            Type_Cast(Me)
            ' Formatting runs after Type_Cast has cleared the controls, so the emptied fields get
            ' their display format.
            Formata_Campos()

            '-> Habilitar Campos para Edição
            Controla_Botoes_Itens(1)
            Controla_Botoes(1)

            '-> Habilita Informações Extras
            Set_Informacoes_Extras(Me, -1, New Opcoes_Informacoes_Extras(True))
            '-> Zerar Linha Atual
            Linha_Atual = 0
            '-> Executar Carga da Tabela
            Me.Carrega_Grid_Itens()

            ' Runs last, once txt_Cliente has been reset, so the address controls match the new,
            ' usually empty, customer.
            ExibirEnderecoEntrega(txt_Cliente.Text)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Errors are only reported, so the status bar can be left showing the "Aguarde"
            ' message.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' X_Verifica_Valor and X_Verifica_Percentual choose which maximum to enforce. An origem of 1
    ''' first applies the method's suggested percentage.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional ByVal X_Verifica_Valor As Boolean = False, Optional ByVal X_Verifica_Percentual As Boolean = False, Optional ByVal origem As Integer = 0)
        Try
            ' Returns silently, leaving the discount untouched, unless both the record code and
            ' the payment code are numeric.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            Application.DoEvents()

            Dim TbForma_Pagto As New Recordset
            Dim SQL As String = ""

            With TbForma_Pagto

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount reliable for the row check below.
                .CursorLocation = CursorLocationEnum.adUseClient

                '-> Fechar Tabela se Estiver Aberta
                If .State = 1 Then .Close()

                '-> Montar Instrucao
                SQL = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO, PR_DESCONTO_SUGERIDO, VL_MINIMO_VENDA_PERMITIR_DESCONTO " & _
                      "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                      "WHERE CD_FORMA_PAGAMENTO = " & Me.txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1)"

                '-> Abrir Tabela
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbForma_Pagto, SQL)

                SQL = String.Empty

                ' When no row matches (unknown code, or the method is not flagged X_SOMENTE_VENDA
                ' = 1), nothing is changed and the recordset is just closed.
                If .RecordCount > 0 Then

                    ' The minimum-sale rule applies only when a minimum is set. For example, with
                    ' a minimum of 200, products of 150 and services of 30 total 180, which is
                    ' below it, so any discount is refused.
                    If CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) > 0 Then
                        '-> Verificar se Percentual o Valor de Desconto > 0
                        If CDbl(Me.txt_PrDesconto.Text) > 0 Or CDbl(Me.txt_VlDesconto.Text) > 0 Then
                            '-> Verificar se Valor dos Prdutos + Serviços < Valor Mínimo Para Permitir Desconto
                            If CDbl(Me.ed_VlProdutos.Text) + CDbl(Me.ed_VlServicos.Text) < CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) Then
                                MsgBox("DESCONTO NÃO PERMITIDO!" + vbCrLf + "VALOR DE VENDA INFERIOR AO MINIMO PERMITIDO!" + vbCrLf + _
                                        "Total Produtos/Serviços: " + Format(CDbl(Me.ed_VlProdutos.Text) + CDbl(Me.ed_VlServicos.Text), "Standard") + vbCrLf + _
                                        "Valor Mínimo de Venda: " + Format(CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                ' The recordset is closed here because the early exit skips the
                                ' normal close at the end.
                                Me.txt_PrDesconto.Text = 0
                                Me.txt_VlDesconto.Text = 0
                                Formata_Campos()
                                .Close()
                                frm_Principal.st_Status.Text = "Pronto."
                                Exit Sub
                            End If
                        End If
                    End If

                    If origem = 1 Then
                        If CDbl(.Fields("PR_DESCONTO_SUGERIDO").Value) > 0 Then
                            Me.txt_PrDesconto.Text = .Fields("PR_DESCONTO_SUGERIDO").Value
                            If CDbl(Me.txt_PrDesconto.Text) > 0 Then
                                ' For example, products of 80 plus services of 20 at a suggested 5
                                ' percent give a discount value of 5.
                                Me.txt_VlDesconto.Text = (CDbl(Me.ed_VlProdutos.Text) + CDbl(Me.ed_VlServicos.Text)) * (CDbl(Me.txt_PrDesconto.Text) / 100)
                            Else
                                Me.txt_VlDesconto.Text = 0
                            End If

                        End If

                    End If

                    ' Once a supervisor has authorized, both maximum checks are skipped. The flag
                    ' is read again after the authorization form closes to learn its outcome.
                    If X_Autorizou_Credito = False Then
                        '-> Avaliar Se Forma de Pagamento Tem Desconto Máximo em Valor
                        If X_Verifica_Valor = True Then
                            If (CDbl(.Fields("VL_MAXIMO_DESCONTO").Value) > 0 AndAlso CDbl(Me.txt_VlDesconto.Text) > CDbl(.Fields("VL_MAXIMO_DESCONTO").Value)) Then

                                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." + vbCrLf + "Valor Máximo de Desconto Configurado: " & .Fields("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                ' frm_Chamou tells the authorization form which caller and purpose
                                ' it is serving before it is shown.
                                frm_Chamou = Me.Name + "_Desconto"
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                ' If the discount is still not authorized, both discount fields
                                ' are zeroed so the percentage and the value stay consistent, and
                                ' focus returns to the offending field.
                                If X_Autorizou_Credito = False Then
                                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlDesconto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                    Me.txt_PrDesconto.Text = 0
                                    Me.txt_VlDesconto.Text = 0
                                    Me.txt_VlDesconto.Focus()
                                Else
                                    ' Clears any earlier error icon on the field once the discount
                                    ' is approved.
                                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
                                End If
                            End If
                        End If

                        ' This check runs after the value check, so one call can raise two prompts
                        ' if both maximums are exceeded.
                        If X_Verifica_Percentual = True Then
                            If (CDbl(.Fields("PR_MAXIMO_DESCONTO").Value) > 0 AndAlso CDbl(Me.txt_PrDesconto.Text) > CDbl(.Fields("PR_MAXIMO_DESCONTO").Value)) Then
                                MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." + vbCrLf + "Percentual Máximo de Desconto Configurado: " & .Fields("PR_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                frm_Chamou = Me.Name + "_Desconto"
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito = False Then
                                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrDesconto, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                    Me.txt_PrDesconto.Text = 0
                                    Me.txt_VlDesconto.Text = 0
                                    Me.txt_PrDesconto.Focus()
                                Else
                                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                                End If
                            End If
                        End If
                    End If
                    ' Reformats the discount fields after any of the changes above.
                    Formata_Campos()
                End If

                '-> Fechar RecordSet
                .Close()

            End With

            '-> Liberar Memória do Objeto RecordSet
            TbForma_Pagto = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
