' Keeps a service-order form in step with the database and with its keyboard-driven command flow.
' Aggregated product costs are saved for a production order only after the order's appointed
' consumption cost is summed, and that total is passed in with them. Every toolbar button sends
' its configured key through SendKeys, so buttons and keystrokes end in the single KeyDown
' dispatcher. Closing the form unlocks the current record before the recordsets it uses are
' closed. The delivery-term field looks up its description and works out the delivery date from
' the emission date, and every handler reports errors through Trata_Erros rather than letting them
' propagate.
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    'Parte 17: Declarações

    Private Sub GravarCustosAgregadosAutomatico(ByVal codigoOrdemProducao As Integer, ByVal codigoProduto As Integer)

        ' Reads the aggregated cost lines set up for the product and saves them against the
        ' production order together with the order's summed appointed cost. Any failure is
        ' reported through Trata_Erros instead of being thrown, so the caller carries on.
        Try

            ' The lookup and the later save each build their own IndustriaCustosAgregados from
            ' GetConnectionString().
            Dim CustosAgregados As List(Of DadosMaterialCustoAgregado) = New IndustriaCustosAgregados(GetConnectionString()).BuscarCustosAgregadosProduto(codigoProduto)


            ' When the product has no aggregated costs nothing is saved and the appointed-cost
            ' query is never run. If the lookup returned Nothing, Count would throw and the Catch
            ' below would report it.
            If CustosAgregados.Count > 0 Then
                ' The total passed here is 0 when the order has no consumption lines or the sum
                ' query failed, so the save still runs with a zero total in those cases.
                Call New IndustriaCustosAgregados(GetConnectionString()).SalvarCustosAgregadosProdutoProduzido(CustosAgregados, codigoProduto, codigoOrdemProducao, BuscarValorCustoTotalApontado(codigoOrdemProducao))
            End If

        Catch ex As Exception

            ' Builds the error text from the exception message plus a line naming the running
            ' method, for example the message followed by "Natureza do Evento:
            ' GravarCustosAgregadosAutomatico". Every handler here uses the same pattern.
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name

            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Sums the appointed total cost of every consumption line of the order. The result stays 0
    ''' when the order has no consumption lines or when an error is caught.
    ''' </summary>
    Private Function BuscarValorCustoTotalApontado(ByVal codigoOrdemProducao As Integer) As Decimal
        ' Assigning to the function name sets the return value, so 0 is what comes back unless the
        ' query below yields a non-null sum.
        BuscarValorCustoTotalApontado = 0

        Try
            Dim TbOrdemConsumo As New ADODB.Recordset
            Dim SQL As String
            With TbOrdemConsumo
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The order code is an Integer, so only digits are concatenated into the filter on
                ' CD_ENTRADA.
                SQL = "SELECT SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA) AS VL_CUSTO FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & codigoOrdemProducao & ") "

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbOrdemConsumo, SQL)
                SQL = String.Empty

                ' SUM over zero rows returns one row holding NULL, which is why the DBNull check
                ' is needed as well as the row count.
                If .RecordCount > 0 AndAlso Not IsDBNull(.Fields("VL_CUSTO").Value) Then
                    ' The field value is converted implicitly to the Decimal return type.
                    BuscarValorCustoTotalApontado = .Fields("VL_CUSTO").Value
                End If

                ' Close and the release of the reference run only on the success path.
                .Close()
                TbOrdemConsumo = Nothing
            End With
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                                    System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try

    End Function


    ''' <summary>
    ''' The lock on the current record is released first because Set_Registro_Bloqueado is given
    ''' TbOrdem_Servico, which is closed and set to Nothing just below. Only recordsets still open
    ''' are closed, since closing one that is already closed raises an error.
    ''' </summary>
    Private Sub frm_Ordem_Servico_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        'Parte 15: Rotina de fechamento do Form

        Try
            'Libera Registro Bloqueado
            Call Set_Registro_Bloqueado(True, 0, TbOrdem_Servico, Me)

            'Libera Recordsets
            If TbOrdem_Servico.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrdem_Servico.Close()
            TbOrdem_Servico = Nothing
            If TbOrdem_Servico_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrdem_Servico_Total.Close()
            TbOrdem_Servico_Total = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            'Libera Matriz
            Call Libera_Form(Me)

        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central command dispatcher: each branch fires only when its configured key (Cd_*) is pressed
    ''' without Shift, and the toolbar buttons reach here through SendKeys. e.Handled stays False,
    ''' so the key is not marked as consumed.
    ''' </summary>
    Private Sub frm_Ordem_Servico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        'Parte 14: Rotina do Evento KeyDown

        Try
            ' Holds the fiscal coupon number found for the order, if any.
            Dim sMsg As String = ""


            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                ' Novo is called with 0 and focus goes to the code box only when that box is
                ' enabled.
                Call Novo(0)
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False

                'Se já Existe Cupom Fiscal Vinculado não Deixa Alterar
                If IsNumeric(lbl_Cod.Text) Then
                    ' Looks up NR_CUPOM_FISCAL in TBL_PDV for the current order code, which is
                    ' checked to be numeric before it goes into the filter. A numeric result means
                    ' a coupon is linked: the user is warned, the order is reloaded from the
                    ' database so pending edits are discarded, and Gravar is never reached.
                    sMsg = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", _
                                              "TBL_PDV", "CD_DAV_OS = " & lbl_Cod.Text, "", "")
                    If IsNumeric(sMsg) Then
                        MsgBox("Existe Cupom Fiscal Vinculado a Ordem Atual! Impossível Alterar." & vbCrLf & _
                               "Cupom Fiscal Nr.: " & sMsg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then
                            Codigo_Pesquisado = lbl_Cod.Text
                            Call Localizar()
                        End If
                        Exit Sub
                    End If
                End If

                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before a search replaces the record, an order that is being edited (btn_Editar
                ' disabled) and already exists is offered for saving. This happens only when its
                ' status is not "7" and the user has X_ALTERAR permission. Declining clears the
                ' error indicators.
                If ed_Status.Text <> "7" Then
                    If TbPermissoes("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If Verifica_Localizar(lbl_Cod.Text, "TBL_ORDEM_SERVICO", "CD_ORDEM", 0) = True Then
                                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Call Gravar(0)
                                Else
                                    frm_Principal.ErrorProvider.Clear()
                                End If
                            End If
                        End If
                    End If
                End If
                ' If any field still shows an error, for example after a failed save, the search
                ' is abandoned and the current record stays on screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If
                ' frm_Nome tells the search form which form opened it. After the search form is
                ' closed, Localizar loads the record that was chosen.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)
                Call Localizar()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False

                'Se já Existe Cupom Fiscal Vinculado não Deixa Alterar
                If IsNumeric(lbl_Cod.Text) Then
                    ' Same linked-coupon guard as the save key: an order with a fiscal coupon
                    ' cannot enter edit mode and is reloaded instead.
                    sMsg = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", _
                                              "TBL_PDV", "CD_DAV_OS = " & lbl_Cod.Text, "", "")
                    If IsNumeric(sMsg) Then
                        MsgBox("Existe Cupom Fiscal Vinculado a Ordem Atual! Impossível Alterar." & vbCrLf & _
                               "Cupom Fiscal Nr.: " & sMsg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then
                            Codigo_Pesquisado = lbl_Cod.Text
                            Call Localizar()
                        End If
                        Exit Sub
                    End If
                End If


                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the code box before Cancelar runs, and only if that box is
                ' enabled.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Shows table information for TBL_ORDEM_SERVICO and SEL_ORDEM_SERVICO.
                Call Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO", "SEL_ORDEM_SERVICO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Closing raises FormClosed, which releases the lock and the recordsets.
                Call Me.Close()
            End If

        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Ordem_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        'Parte 16: Rotina do Evento KeyPress
        Try
            ' Every key pressed anywhere on the form passes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try

    End Sub


    'Parte 18: Declaração dos Botões
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The button does not call Novo directly. It sends the configured key name wrapped in
            ' braces, the SendKeys syntax for named keys (a name "F2" would be sent as "{F2}"), so
            ' the KeyDown checks above apply to mouse clicks too.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            'Caso Queira Voltar ao Form de Onde Está Sendo Chamado Preencher Esta Variável Caso Chamado de Outro Form
            frm_Chamou = Me.Name
            ' frm_Chamou is set before the key is sent, so the search flow can tell which form
            ' started it.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When another form has opened this one with "CHAMOU_CADASTRO" in frm_Chamou or in frm_Nome
    ''' and has set a positive Codigo_Pesquisado, that record is loaded as soon as the form is
    ''' shown. When both variables hold that value, Localizar runs twice.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            If frm_Chamou = "CHAMOU_CADASTRO" Then
                If Codigo_Pesquisado > 0 Then
                    Call Localizar()
                End If
            End If

            Dim form = frm_Nome

            Select Case form
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select

        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try

    End Sub


    Private Sub btn_PrEntrega_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrEntrega.Click
        Try
            ' frm_Nome is set before the delivery-term search opens, so that search can tell which
            ' form called it.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqPrazo_Entrega, "frm_Prazo_Entrega", False, False)
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PrEntrega_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrEntrega.GotFocus
        ' Entering the field shows the delivery-term help text through ComFocus.
        Call ComFocus(Me, txt_PrEntrega, "Código do Prazo de Entrega.", 0)
    End Sub
    Private Sub txt_PrEntrega_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrEntrega.LostFocus
        Call SemFocus(Me, txt_PrEntrega, 1)
    End Sub
    Private Sub txt_PrEntrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrEntrega.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_PrEntrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrEntrega.KeyDown
        Try
            ' The configured field-search key opens the same lookup as the button next to the
            ' field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_PrEntrega_Click(sender, e)
            End If
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PrEntrega_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrEntrega.Validating
        Try
            If txt_PrEntrega.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text is queried, which also keeps the concatenated filter to a number.
            ' Any other text, including empty, clears the description and the error icon.
            If IsNumeric(txt_PrEntrega.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Prazo de Entrega."
                ' DoEvents lets the status message paint before the blocking query runs.
                Application.DoEvents()
                Dim TbPrazo_Entrega As New ADODB.Recordset
                Dim SQL As String
                With TbPrazo_Entrega
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_PRAZO_ENTREGA, NR_DIAS FROM DBO.TBL_PRAZO_ENTREGA WHERE CD_PRAZO_ENTREGA = " & txt_PrEntrega.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPrazo_Entrega, SQL)
                    SQL = String.Empty
                    Try
                    ' An unknown code sets the error icon, and e.Cancel keeps focus in the field
                    ' until the code is corrected.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Nenhum Prazo de Entrega com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value
                        ' The delivery date is the emission date plus NR_DIAS days, formatted
                        ' dd/MM/yyyy. With NR_DIAS = 15 it falls fifteen days after txt_DtEmissao.
                        ' CDate throws if the emission box does not hold a date, and the outer
                        ' Catch reports it.
                        txt_DtEntrega.Text = Format(CDate(txt_DtEmissao.Text).AddDays(.Fields("NR_DIAS").Value), "dd/MM/yyyy")
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    ' Finally closes the recordset even when reading the fields or parsing the
                    ' date throws.
                    .Close()
                    End Try
                    TbPrazo_Entrega = Nothing
                End With
            Else
                lbl_PrEntrega.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Dim mensagem As String = ex.Message + vbNewLine + "Natureza do Evento: " +
                System.Reflection.MethodInfo.GetCurrentMethod.Name
            Trata_Erros(mensagem, Me.Name, Nothing)
        End Try
    End Sub

End Class
