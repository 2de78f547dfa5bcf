' Event handlers for a form that lists orders for grouped invoicing and shows the resulting
' invoice rows. The form looks up a wallet code and a payment-method code against the database,
' opens related forms for the selected order, customer or invoice, and shows invoice validation
' failures. These handlers share data with the rest of the program through shared values such as
' frm_Nome, frm_Chamou and Codigo_Pesquisado, which are set just before another form is opened.
' Each handler sends any exception to Trata_Erros, adding the method name to the message.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Formats the fields once the form is first displayed. Any failure is reported, with "Natureza
    ''' do Evento" and the current method name added so the report names the handler.
    ''' </summary>
    Private Sub frm_Pedidos_Faturamento_Agrupado_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the key set up for Cd_Sair, wrapped in braces so SendKeys reads it as a named
            ' key. The exit therefore runs through the same key handling as a real key press and
            ' is not done here.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click
        Try
            ' Type_Cast runs before Formata_Campos so the fields are formatted after they are
            ' reset.
            Call Type_Cast(Me)
            Call Formata_Campos()

            ' Clearing puts the current branch back in the field and reloads its description. The
            ' IsNumeric check stops non-numeric text from reaching the WHERE clause, because the
            ' value is joined straight into it.
            txt_Filial.Text = Codigo_Filial
            If IsNumeric(txt_Filial.Text) = True Then
                lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Me.txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The hint text is shown while the box has focus, and SemFocus restores the box when focus
    ''' leaves.
    ''' </summary>
    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Each typed character code goes through Funcoes.Numeros and is replaced by the code it
        ' returns, so filtering is done there.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the configured search key opens the wallet lookup, just as clicking its
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rst starts as Nothing so the catch can pass it to Fechar_Recordset even if the error
    ''' happened before the recordset was created.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try

            ' When the box still holds the value in txt_DescCampo, validation stops here and the
            ' label and error icon are left as they are.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, clears the description and the error icon
            ' but does not cancel. Focus can leave with the field blank, and only a numeric code
            ' that is not found keeps it here.
            If Not IsNumeric(txt_Carteira.Text) Then
                Me.lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status text draw before the query blocks the UI thread.
                Application.DoEvents()

                Rst = New ADODB.Recordset
                Rst.ActiveConnection = CnBanco
                ' A client-side cursor gives a true RecordCount for the zero-row check below. With
                ' ADO, a forward-only server cursor can report -1.
                Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Sql As String

                ' The flag picks which query runs. Either query must return a DS_CARTEIRA column,
                ' because the success branch reads that field by name.
                If validarFiliaisCarteiraPagamento = True Then
                    ' CInt turns text that passed IsNumeric into an integer. A number beyond
                    ' Integer range throws and ends up in the catch, where the recordset is
                    ' closed.
                    Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)

                Sql = String.Empty

                ' When no row is found, the error icon shows a message and e.Cancel keeps focus in
                ' the box until a valid code or non-numeric text is entered.
                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_Carteira.Text = Rst.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed here on the normal path, and by Fechar_Recordset in the
                ' catch when an error occurs.
                Rst.Close()
                Rst = Nothing
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Call Fechar_Recordset(Rst)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The only difference between this lookup and the payment-method lookup is the suffix
            ' added to frm_Nome before the shared search form opens.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the wallet validation. The same validarFiliaisCarteiraPagamento flag
    ''' chooses the query, and the query must return DS_FORMA_PAGAMENTO.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Dim Rst As ADODB.Recordset = Nothing
        Try

            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If Not IsNumeric(txt_FrPagto.Text) Then
                Me.lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Rst = New ADODB.Recordset
                Rst.ActiveConnection = CnBanco
                Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Sql As String

                If validarFiliaisCarteiraPagamento = True Then
                    Sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)

                Sql = String.Empty

                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_FrPagto.Text = Rst.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Call Fechar_Recordset(Rst)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The RowCount check keeps an empty grid from being read. Codigo_Pesquisado and frm_Nome are
    ''' set before the form opens so they are in place when it loads.
    ''' </summary>
    Private Sub btn_Abrir_LancamentoSelecionado_Click(sender As System.Object, e As System.EventArgs) Handles btn_Abrir_LancamentoSelecionado.Click
        If dgv_Pedidos.RowCount > 0 Then
            Codigo_Pesquisado = dgv_Pedidos.CurrentRow.Cells("CD_PEDIDO").Value
            frm_Nome = "CHAMOU_CADASTRO"
            Call CentraMDIFilho(frm_Principal, frm_Pedidos, 1)
        End If
    End Sub

    Private Sub btn_brirCadastroDaEntidadeSelecionada_Click(sender As System.Object, e As System.EventArgs) Handles btn_brirCadastroDaEntidadeSelecionada.Click
        If dgv_Pedidos.RowCount > 0 Then
            Codigo_Pesquisado = dgv_Pedidos.CurrentRow.Cells("CD_CLIENTE").Value
            frm_Nome = "CHAMOU_CADASTRO"
            Call CentraMDIFilho(frm_Principal, frm_Clientes, 1)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other two buttons, this one sets frm_Chamou instead of frm_Nome and passes 0 to
    ''' CentraMDIFilho.
    ''' </summary>
    Private Sub btn_AbrirHistoricoResumidoDaEntidadeSelecionada_Click(sender As System.Object, e As System.EventArgs) Handles btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Click
        If dgv_Pedidos.RowCount > 0 Then
            Codigo_Pesquisado = dgv_Pedidos.CurrentRow.Cells("CD_CLIENTE").Value
            frm_Chamou = Me.Name
            Call CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
        End If
    End Sub

    Private Sub btn_Executar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Executar.Click
        ' No Try here, so the handler relies on Gerar_Nota to deal with its own errors.
        Call Gerar_Nota()
    End Sub

    Private Sub dgv_Nota_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Nota.CellContentClick
        Try
            Dim mensagemErroValidacao As String = "Nenhuma Falha de Validação Localizada!"

            ' Only clicks in the button column react. The text shown is, in order:
            ' DS_ERRO_VALIDACAO if it is not blank, otherwise DS_STATUS_NFE_RETORNO, otherwise the
            ' default message. For example, a blank error with status text shows the status text.
            If dgv_Nota.Columns(e.ColumnIndex).Name = "BTN_VISUALIZAR_FALHA_VALIDACAO" Then

                If Trim(CStr(dgv_Nota.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value)) <> "" Then
                    mensagemErroValidacao = CStr(dgv_Nota.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value)
                ElseIf Trim(CStr(dgv_Nota.CurrentRow.Cells("DS_STATUS_NFE_RETORNO").Value)) <> "" Then
                    mensagemErroValidacao = CStr(dgv_Nota.CurrentRow.Cells("DS_STATUS_NFE_RETORNO").Value)

                End If

                ' The icon is chosen by comparing with the default text: Information when nothing
                ' was found, Exclamation when either column had text.
                MsgBox(mensagemErroValidacao, IIf(mensagemErroValidacao = "Nenhuma Falha de Validação Localizada!", MsgBoxStyle.Information, MsgBoxStyle.Exclamation), My.Application.Info.Title)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Nota_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgv_Nota.ColumnHeaderMouseClick

        Try

            If dgv_Nota.RowCount <= 0 Then Exit Sub

            If Vetor_Falha_NFe.Length > 0 _
            AndAlso dgv_Nota.RowCount > 0 _
            Then
                For I As Integer = 0 To Vetor_Falha_NFe.Length - 1 Step 1
                    If Vetor_Falha_NFe(I) <> vbNullString Then
                        dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = True

                        If Not X_Serie_NFSE Then
                            dgv_Nota.Rows(I).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NF-e"
                        Else
                            dgv_Nota.Rows(I).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NFS-e"
                        End If

                        dgv_Nota.Rows(I).Cells("DS_ERRO_VALIDACAO").Value = Vetor_Falha_NFe(I)
                    Else
                        dgv_Nota.Rows(I).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "-"
                    End If
                Next
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Nota_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Nota.DoubleClick

        If dgv_Nota.RowCount > 0 Then

            Codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
            ' Verifica_Origem is called with the row's origin before X_Gerar_Outras is tested
            ' below, so the form chosen depends on the state after that call.
            Call Verifica_Origem(dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value)
            frm_Nome = "CHAMOU_CADASTRO"

            If X_Gerar_Outras = False Then
                Call CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 1)
            Else
                Call CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)
            End If

        End If

    End Sub

    Private Sub dgv_Pedidos_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Pedidos.DoubleClick
        If dgv_Pedidos.RowCount > 0 Then
            frm_Principal.st_Status.Text = "Aguarde... Verificando Configurações do Pedido."
            Application.DoEvents()

            ' Reads which order screen to open for the current company and branch.
            Dim NR_TELA As String = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name,
                                                   Name,
                                                   "NR_TELA_PEDIDO_PENDENTE_ABRIR",
                                                   "TBL_CONFIGURACOES_PEDIDOS",
                                                   "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial,
                                                   "",
                                                   ""
                                                   )

            frm_Nome = "CHAMOU_CADASTRO"

            Codigo_Pesquisado = dgv_Pedidos.CurrentRow.Cells("CD_PEDIDO").Value

            ' A non-numeric setting, such as empty text, falls back to the standard order form.
            If Not IsNumeric(NR_TELA) Then
                frm_Pedidos.Dispose()
                Call CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
                Exit Sub
            End If

            ' The string is compared with the integer cases: "1" opens the counter form and "2"
            ' opens the fast form. Any other number matches no case, so nothing opens and the
            ' status text stays. Each form is disposed first so its default instance is created
            ' fresh and loads using the new Codigo_Pesquisado.
            Select Case NR_TELA
                Case 0
                    frm_Pedidos.Dispose()
                    Call CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
                Case 1
                    frm_Pedidos_Balcao.Dispose()
                    Call CentraMDIFilho(frm_Principal, frm_Pedidos_Balcao, 0)
                Case 2
                    frm_Pedidos_Rapido.Dispose()
                    Call CentraMDIFilho(frm_Principal, frm_Pedidos_Rapido, 0)
            End Select
        End If
    End Sub

    Private Sub btn_Pesquisar_Pedidos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar_Pedidos.Click
        ' The credit-release flag is cleared before the search key is sent, so the search that the
        ' key starts runs with it set to False.
        verificaLiberacaoCredito = False

        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
