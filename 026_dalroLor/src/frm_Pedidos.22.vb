' Event handlers for the order form: printing, opening the payment and production-order screens,
' and validating the branch, freight, carrier, redispatch carrier and purchase-order fields
' against the database. Most code fields follow one pattern. GotFocus and LostFocus call ComFocus
' and SemFocus, and KeyPress filters each keystroke. The Cd_Campo_Pesq key opens the same search
' form as the field's button, after frm_Nome records which field asked. Validating runs a
' client-side ADODB query on CnBanco, then fills the description label or sets an ErrorProvider
' message. State is shared through the Variaveis module, frm_Nome, frm_Chamou and the TbPedidos
' recordset, and several actions reload the order through Variaveis.Codigo_Pesquisado and
' Localizar.
Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty date is accepted as is. Otherwise the text and the textbox go to
    ''' Funcoes.Format_Data, and a False result cancels validation so focus stays on the field.
    ''' </summary>
    Private Sub txt_DtCarregamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtCarregamento.Validating
        Try
            If Trim(txt_DtCarregamento.Text) <> "" Then
                If Not Funcoes.Format_Data(txt_DtCarregamento, txt_DtCarregamento.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            ' Errors are reported with the exception message, the method name found by reflection
            ' and the form name, and are not rethrown.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirPedido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ImprimirPedido.Click
        Try
            ' Report selector 1 is bound to the order print button and selector 2 to the
            ' packing-list button below; both run the same Relatorio routine.
            Call Relatorio(1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirRomaneio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ImprimirRomaneio.Click
        Try
            Call Relatorio(2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the installment-detail button and the multiple-payment-forms button, so both open
    ''' the same payment screen.
    ''' </summary>
    Private Sub btn_Detalhamento_Parcelas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Parcelas.Click, btnFormasMultiplasPagamento.Click
        Try
            ' A True result from Set_Registro_Bloqueado ends the handler before anything is saved
            ' or opened.
            If Set_Registro_Bloqueado(True, 1, TbPedidos, Me) Then
                Exit Sub
            End If

            ' The payment screen needs a numeric order code (CInt(lbl_Cod.Text)), so a new order
            ' is saved first. If lbl_Cod is still not numeric after Gravar(0), no code was
            ' produced and the handler stops.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If

            ' Records this form as the caller in the shared Variaveis.frm_Chamou before another
            ' screen is shown.
            Variaveis.frm_Chamou = Me.Name

            ' The view model receives origin Pedido, the current company, branch and user, the
            ' order code, the shared repository instance and True.
            Dim vmodel = New Mivorio.Empresarial.Design.ViewModels.PagamentosViewModel(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, CInt(lbl_Cod.Text), Variaveis.Codigo_Usuario, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, True)
            ' The payment view is shown through frm_Principal.boot with the given title.
            Mivorio.Empresarial.Design.IntegracaoWindowsForms.ChamarTela(Of Mivorio.Empresarial.Design.ViewModels.PagamentosViewModel)(frm_Principal.boot, vmodel, "Integração ecommerce")

            ' Localizar reloads the order whose code is in Variaveis.Codigo_Pesquisado. CLng
            ' raises an error if txt_Codigo is not numeric, and the Catch below handles it.
            Variaveis.Codigo_Pesquisado = CLng(txt_Codigo.Text)
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' Each typed character code goes through Funcoes.Numeros, and the returned code replaces
        ' the keystroke; this same filter is used on every numeric code field in this form.
        e.KeyChar = ChrW(Funcoes.Numeros(AscW(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty branch code gets an error icon but does not cancel validation, so the user can
    ''' still leave the field.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text equal to Variaveis.txt_DescCampo is left unvalidated.
            If ed_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim Tabela As New ADODB.Recordset
                With Tabela
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount below an actual row count;
                    ' with a server-side forward-only cursor ADO reports -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The branch is searched only within Variaveis.Codigo_Empresa, so a branch
                    ' code that exists only under another company returns no rows and is rejected.
                    Dim Comando As String : Comando = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & _
                                                      " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, Comando)
                    Comando = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Tabela = Nothing
            Else
                ' Non-numeric text clears the description and shows the error icon but, unlike a
                ' missing code, does not cancel validation.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome tells the search form which form opened it; the freight and carrier buttons
            ' append a suffix to name the field as well.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Detalhamento_OrdemDeProducao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_OrdemDeProducao.Click
        ' Runs only for a saved order (numeric lbl_Cod) that has no production order yet. This
        ' handler has no Try block, so errors from it are not passed to Trata_Erros here.
        If IsNumeric(lbl_Cod.Text) Then
            If Not X_Ordem_Producao_Ja_Gerada() Then
                ' The And of the two lot-management flags picks the lot-control form instead of
                ' generating directly. In that branch frm_Chamou is set to "Pedidos" and nothing
                ' more happens in this method.
                If (CType(X_Utiliza_Gerenciamento_Lotes, Short) And Variaveis.X_Controle_por_Lote) Then
                    frm_Chamou = "Pedidos"
                    Centra_Pesquisa_Sem_Maximizar(frm_Ordem_Producao_Controle_Lotes)
                    Exit Sub
                Else
                    ' Generation runs between Loading_Inicia and Loading_Fim, both called with
                    ' False.
                    Call Loading_Inicia(False)
                    Call Gera_Ordem_Producao()
                    Call Loading_Fim(False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when any production order row references this order, after showing a warning.
    ''' If an exception is caught, the function ends with Boolean's default False, so the caller
    ''' goes on as if none existed.
    ''' </summary>
    Private Function X_Ordem_Producao_Ja_Gerada() As Boolean
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Pedido já gerou Ordem de Produção."
            Application.DoEvents()
            Dim Tabela As New ADODB.Recordset
            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim Comando As String : Comando = "SELECT CD_ENTRADA, CD_PEDIDO FROM DBO.TBL_ORDEM_PRODUCAO WHERE CD_PEDIDO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, Comando)
                Comando = ""
                If .RecordCount > 0 Then
                    ' Only the first matching row's CD_ENTRADA is shown, even when several
                    ' production orders reference the order.
                    MsgBox("Atenção! Ordem de Produção Já Gerada." & vbNewLine & _
                           "Código da Ordem de Produção: " & .Fields("CD_ENTRADA").Value, _
                           MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    Tabela = Nothing
                    X_Ordem_Producao_Ja_Gerada = True
                    Exit Function
                Else
                    .Close()
                End If
            End With
            Tabela = Nothing
            X_Ordem_Producao_Ja_Gerada = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub btn_Fracionamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Fracionamento.Click
        ' Opens the fractioning form as an MDI child of frm_Principal; the batch printing button
        ' below does the same with its own form.
        Call CentraMDIFilho(frm_Principal, frm_Fracionamento, 0)
    End Sub

    Private Sub txt_Frete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = ChrW(Funcoes.Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the freight search exactly as clicking
            ' the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Frete_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Frete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating
        Try
            ' An empty freight code clears the description and shows the error icon without
            ' cancelling, so the field can be left empty.
            If txt_Frete.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
                Exit Sub
            End If

            If txt_Frete.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Frete.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()
                Dim Tabela As New ADODB.Recordset
                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Unlike the branch lookup, the freight lookup is not filtered by company.
                    Dim Comando As String : Comando = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, Comando)
                    Comando = ""
                    ' An unknown code cancels validation but keeps the previous description in
                    ' lbl_Frete.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Tabela = Nothing
            Else
                lbl_Frete.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Frete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Frete.Click
        Try
            ' The "_Frete" suffix tells the shared standard search form which field to fill with
            ' its result.
            frm_Nome = Me.Name & "_Frete"
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImpressaoColetiva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ImpressaoColetiva.Click
        Call CentraMDIFilho(frm_Principal, frm_Pedidos_Impressao_Coletiva, 0)
    End Sub

    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = ChrW(Funcoes.Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Transportador_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            ' No empty check is made here: empty text is not numeric, so it reaches the Else
            ' branch, which clears the label and error, and an empty carrier is accepted.
            If txt_Transportador.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()
                Dim Tabela As New ADODB.Recordset
                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Comando As String
                    ' Only entities flagged X_Transportador = 1 match, and
                    ' Get_Filtro_Entidade_Filial appends a further filter built from this form.
                    Comando = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_ATIVO FROM DBO.TBL_ENTIDADES WHERE" & _
                              " CD_ENTIDADE = " & txt_Transportador.Text & _
                              " AND X_Transportador = 1" & _
                              Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, Comando)
                    Comando = ""
                    ' A missing or inactive carrier cancels validation; an inactive one also
                    ' clears the previous description from the label.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Transportador com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        ' Focus is forced back to the carrier box, and the recordset is closed
                        ' here because Exit Sub skips the Close further down.
                        txt_Transportador.Focus()
                        .Close()
                        Exit Sub
                    Else
                        ' IsDBNull is tested first, and OrElse stops the check there, so a NULL
                        ' X_ATIVO is never compared with 0 and counts as inactive.
                        If IsDBNull(.Fields("X_ATIVO").Value) OrElse .Fields("X_ATIVO").Value = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Transportador não está ativo", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            lbl_Transportador.Text = ""
                            e.Cancel = True
                            txt_Transportador.Focus()
                        Else
                            lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                    .Close()
                End With
                Tabela = Nothing
            Else
                ' Non-numeric or empty text clears both the description and any error icon, with
                ' no cancel.
                lbl_Transportador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click
        Try
            ' The "_Transportador" suffix together with the "frm_Transportador" argument tells the
            ' entity search form what it is looking for.
            frm_Nome = Me.Name & "_Transportador"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrOrdemCompra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrOrdemCompra.GotFocus
        Call ComFocus(Me, txt_NrOrdemCompra, "Número da Ordem de Compra.", 1)
    End Sub

    Private Sub txt_NrOrdemCompra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrOrdemCompra.LostFocus
        Call SemFocus(Me, txt_NrOrdemCompra, 1)
    End Sub

    Private Sub txt_NrOrdemCompra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrOrdemCompra.KeyPress
        ' Each keystroke is replaced by the character returned from Letras with False.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    ''' <summary>
    ''' Never cancels validation. It only checks with X_Solicitar_Autorizacao False, so a duplicate
    ''' number at most produces a warning and no authorization request.
    ''' </summary>
    Private Sub txt_NrOrdemCompra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrOrdemCompra.Validating
        If txt_NrOrdemCompra.Text = Variaveis.txt_DescCampo Then Exit Sub
        If Trim(txt_NrOrdemCompra.Text) = "" Then Exit Sub
        Verifica_Ordem_Compra(False)
        ' After the check, the error icon is cleared. A numeric authorizer code on the open order
        ' record is reset to NULL, so any earlier authorization for a repeated purchase-order
        ' number no longer applies once the number is edited.
        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        If TbPedidos.State = ADODB.ObjectStateEnum.adStateOpen Then
            If IsNumeric(TbPedidos.Fields("CD_USUARIO_AUTORIZOU_OC_REPETIDA").Value) Then
                TbPedidos.Fields("CD_USUARIO_AUTORIZOU_OC_REPETIDA").Value = System.DBNull.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks for another order of the same customer with the same purchase-order number. Nothing
    ''' happens while the number is blank or the customer code is not numeric, because both are
    ''' required in the search condition.
    ''' </summary>
    Private Sub Verifica_Ordem_Compra(ByVal X_Solicitar_Autorizacao As Boolean)
        Try
            If Trim(txt_NrOrdemCompra.Text) = "" Then Exit Sub
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando OC Outros Lançamentos."
            Application.DoEvents()
            Dim X_CodPedidoOC As String = ""
            ' Doubling single quotes keeps the number a valid SQL string literal; for example
            ' AB'12 is sent as 'AB''12'.
            Dim X_NrOrdemCompraSql As String = Replace(txt_NrOrdemCompra.Text, "'", "''")
            ' A saved order excludes its own code from the search; otherwise re-validating an
            ' unchanged number would find the order itself.
            If IsNumeric(lbl_Cod.Text) Then
                X_CodPedidoOC = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PEDIDO", "TBL_PEDIDOS", "(NR_ORDEM_COMPRA = '" & X_NrOrdemCompraSql & "') AND (CD_CLIENTE = " & txt_Cliente.Text & ") AND (CD_PEDIDO <> " & lbl_Cod.Text & ")", "", "")
            Else
                X_CodPedidoOC = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PEDIDO", "TBL_PEDIDOS", "(NR_ORDEM_COMPRA = '" & X_NrOrdemCompraSql & "') AND (CD_CLIENTE = " & txt_Cliente.Text & ")", "", "")
            End If

            ' A numeric result means some other order already uses this number.
            If IsNumeric(X_CodPedidoOC) Then
                Dim X_Texto As String = "Ordem de Compra já Informado em Outro Pedido!" & vbNewLine & _
                                        "Código Pedido: " & X_CodPedidoOC

                ' When repeated numbers are allowed, the user is only warned; the ElseIf covers
                ' every other case.
                If X_Permite_OC_Repetida Then
                    MsgBox(X_Texto, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ElseIf Not X_Permite_OC_Repetida Then
                    ' A numeric authorizer already stored on the open order record turns off the
                    ' authorization request, so an authorized repeat is not asked again.
                    If TbPedidos.State = ADODB.ObjectStateEnum.adStateOpen Then
                        If IsNumeric(TbPedidos.Fields("CD_USUARIO_AUTORIZOU_OC_REPETIDA").Value) Then
                            X_Solicitar_Autorizacao = False
                        End If
                    End If

                    ' The warning is shown first, then frm_Autoriza_Credito opens with frm_Chamou
                    ' marked "_OC_Repetida" so that form knows the request concerns a repeated
                    ' purchase order.
                    If X_Solicitar_Autorizacao Then
                        MsgBox(X_Texto, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        frm_Chamou = Me.Name & "_OC_Repetida"
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        ' For a saved order, X_Autorizou_Credito is read right after the
                        ' authorization form call. If it is False, the number is blanked both in
                        ' the textbox and in TBL_PEDIDOS, and the order is then reloaded from the
                        ' database in either case.
                        If IsNumeric(lbl_Cod.Text) Then
                            If Not X_Autorizou_Credito Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Ordem de Compra Pedido."
                                Application.DoEvents()
                                txt_NrOrdemCompra.Text = ""
                                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET NR_ORDEM_COMPRA = NULL WHERE CD_PEDIDO = " & lbl_Cod.Text)
                            End If
                            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                            Localizar()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_Redespacho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador_Redespacho.GotFocus
        Call ComFocus(Me, txt_Transportador_Redespacho, "Código do Transportador de Redespacho.", 1)
    End Sub

    Private Sub txt_Transportador_Redespacho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador_Redespacho.LostFocus
        Call SemFocus(Me, txt_Transportador_Redespacho, 1)
    End Sub

    Private Sub txt_Transportador_Redespacho_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador_Redespacho.KeyPress
        ' The redispatch carrier code uses the same numeric keystroke filter as the other code
        ' fields.
        e.KeyChar = ChrW(Funcoes.Numeros(AscW(e.KeyChar)))
    End Sub

End Class
