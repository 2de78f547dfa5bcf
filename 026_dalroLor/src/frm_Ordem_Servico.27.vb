' Handles several actions on the service order form: the Funrural tax rate for a CME code, moving
' the order forward or back in the company's status flow, opening the manoeuvre, payment and
' return-note screens, checking payment-form discounts, and building the payment-validation input.
' The two status buttons share one sequence. It checks the order state with validaStatusOrdem,
' then the user's permission with validaUsuarioStatus, offering an authorization form when that
' fails, and then calls the update routine. Most actions end by setting the shared
' Codigo_Pesquisado to the order code and calling Localizar. The detail buttons first call
' Gravar(0) when lbl_Cod has no code yet, and they stop if it is still not numeric afterwards.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.DBO.RepositorioEntidade
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.IntegracaoWindowsForms
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.OrdemServico
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.NotaFiscal
Imports Mivorio.Empresarial.Entities.Produtos
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI.Faturamento
Imports Mivorio.FormBase
Imports Mivorio.ViaCep

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    Public Enum TipoExportacao
        Orcamento
        Pedido
        NotaFaturamento
    End Enum

    ''' <summary>
    ''' Returns the Funrural rate as a string, and returns "0" for a non-numeric CME code or any
    ''' exception. When the CME's X_FUNRURAL flag is off, the rate is "0". When it is on, a positive
    ''' AL_FUNRURAL on the client wins. Otherwise the company's TBL_IMPOSTOS rate is used:
    ''' AL_FUNRURAL_PJ when the client's NR_CPFCNPJ is 18 characters long, which is the length of a
    ''' masked CNPJ, and AL_FUNRURAL otherwise.
    ''' </summary>
    Private Function Get_Aliquota_Funrural(Cd_CME As String) As String

        Try
            ' The code is concatenated into the filter, so a non-numeric value ends the call here
            ' before any query runs.
            If Not IsNumeric(Cd_CME) Then Return "0"
            Dim Aliquota As String = "0"

            Application.DoEvents()

            Dim X_Funrural As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_FUNRURAL", "TBL_CME", "CD_CME = " & Cd_CME, "", "")
            Dim X_Tipo_Pessoa As String = "", X_Aliquota_Cli As String = "0"
            Dim TB_Clientes As New ADODB.Recordset
            Dim SQL As String = vbNullString

            With TB_Clientes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' CLng throws when txt_Cliente is not numeric, and the Catch block then turns that
                ' into "0".
                SQL = "SELECT NR_CPFCNPJ, AL_FUNRURAL FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(Me.txt_Cliente.Text)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TB_Clientes, SQL)

                SQL = vbNullString

                ' With no client row, the defaults "" and "0" remain, so an enabled CME falls
                ' through to the company's general AL_FUNRURAL, because the empty document has
                ' length 0.
                If .RecordCount > 0 Then
                    X_Tipo_Pessoa = .Fields("NR_CPFCNPJ").Value
                    X_Aliquota_Cli = .Fields("AL_FUNRURAL").Value
                End If

                ' The recordset is closed before the rate lookups below, which query other tables.
                .Close()
                TB_Clientes = Nothing
            End With

            If Not X_Funrural Then
                Aliquota = CStr(0)
            Else
                ' A client rate of zero or less is treated as "not set" and defers to the
                ' company's tax table.
                If X_Aliquota_Cli <= 0 Then
                    If Len(X_Tipo_Pessoa) = 18 Then
                        Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_FUNRURAL_PJ", "TBL_IMPOSTOS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                    Else
                        Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_FUNRURAL", "TBL_IMPOSTOS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                    End If
                Else
                    Aliquota = X_Aliquota_Cli
                End If
            End If

            Return Aliquota
        Catch Ex As Exception
            Return "0"
        End Try

    End Function

    ''' <summary>
    ''' Advances the order to the next status in the company's flowchart. Only orders that
    ''' validaStatusOrdem rates 1 may move: 2 and 4 come from ed_Status, and 3 means the current
    ''' status is the finalization status.
    ''' </summary>
    Private Sub btnAtualizaStatus_Click(sender As Object, e As EventArgs) Handles btnAtualizaStatus.Click
        Try

            If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(Me.txt_Status_Situacao.Text) Then Exit Sub
            If Not IsNumeric(Me.txt_Cliente.Text) Then Exit Sub

            Dim Situacao As Integer = validaStatusOrdem()

            If Situacao = 4 Then
                MsgBox("Ordem atual cancelada!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            ElseIf Situacao = 3 Then
                MsgBox("Ordem já Finalizada! Impossível Atualizar Situação.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            ElseIf Situacao = 2 Then
                MsgBox("Ordem atual está finalizada!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Reads the position (CD_ITEM) of the current status in this company's flow.
            Dim ordemStatus As String = retornarValorConsulta(Of String)($"SELECT CD_ITEM FROM TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_STATUS = {Me.txt_Status_Situacao.Text}",
                                                                      Nothing, False)

            ' The next status is the one whose CD_ITEM is one higher. For example, a current
            ' status at item 3 leads to the status stored at item 4, because the string item is
            ' added to 1 numerically.
            Dim proximoStatus As String = retornarValorConsulta(Of String)($"SELECT CD_STATUS FROM TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_ITEM = {ordemStatus + 1}",
                                                                           Nothing, False)

            ' Without a TBL_USUARIOS_SITUACOES entry for this status, the user may request
            ' authorization. frm_Chamou tells the authorization form which caller it serves, and
            ' the change goes ahead only if X_Autorizou_Credito is true after that form is shown.
            If Not validaUsuarioStatus() Then
                If MsgBox("Usuário sem Permissão para Atualizar a Situação Atual, Solicitar autorização?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                    frm_Chamou = Me.Name & "_Situacao"
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Not X_Autorizou_Credito Then Exit Sub
                Else
                    Exit Sub
                End If
            End If

            ' When ed_Status is not "7" and the form is in edit mode (Save enabled, Edit
            ' disabled), the user is offered a save of pending edits before the status changes and
            ' the record is looked up again.
            If (Me.ed_Status.Text <> "7") Then
                If btn_Salvar.Enabled = True And btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If

            Dim nomeCliente As String = retornarValorConsulta(Of String)($"SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {Me.txt_Cliente.Text}",
                                                                         Nothing, False)

            ' Passes the current item and the next status found above. The record is reloaded only
            ' when the update reports success.
            If AtualizaSituacaoOrdem(Me.Name,
                                     CLng(Me.lbl_Cod.Text),
                                     CLng(Me.txt_Status_Situacao.Text),
                                     nomeCliente,
                                     ordemStatus,
                                     proximoStatus) Then
                Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
                Localizar()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the order back one status. It uses the same state and permission gates as the forward
    ''' button, but it offers no save prompt and does no next-status lookup. VoltarSituacaoOrdem
    ''' receives only the order, its current status and the client name.
    ''' </summary>
    Private Sub btnVoltaStatus_Click(sender As Object, e As EventArgs) Handles btnVoltaStatus.Click
        Try
            If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(Me.txt_Status_Situacao.Text) Then Exit Sub
            If Not IsNumeric(Me.txt_Cliente.Text) Then Exit Sub

            Dim Situacao As Integer = validaStatusOrdem()

            If Situacao = 4 Then
                MsgBox("Ordem atual cancelada!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            ElseIf Situacao = 3 Then
                MsgBox("Ordem já Finalizada! Impossível Atualizar Situação.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            ElseIf Situacao = 2 Then
                MsgBox("Ordem atual está finalizada!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            If Not validaUsuarioStatus() Then
                If MsgBox("Usuário sem Permissão para Atualizar a Situação Atual, Solicitar autorização?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                    frm_Chamou = Me.Name & "_Situacao"
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If Not X_Autorizou_Credito Then Exit Sub
                Else
                    Exit Sub
                End If
            End If

            Dim nomeCliente As String = retornarValorConsulta(Of String)($"SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {Me.txt_Cliente.Text}",
                                                                         Nothing, False)

            If VoltarSituacaoOrdem(CLng(Me.lbl_Cod.Text),
                                   CLng(Me.txt_Status_Situacao.Text),
                                   nomeCliente) Then
                Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
                Localizar()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the logged-in user has a TBL_USUARIOS_SITUACOES row for the order's
    ''' current status. A user code of 0 leaves the function through Exit Function, so it returns
    ''' the Boolean default False. The status bar message set here is not reset by this function.
    ''' </summary>
    Private Function validaUsuarioStatus() As Boolean
        If Codigo_Usuario = 0 Then Exit Function

        frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão de Situação do Usuário."

        Application.DoEvents()

        Dim Codigo_Status As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_USUARIOS_SITUACOES", "CD_CODUSUARIO = " & Codigo_Usuario & " AND " & "CD_STATUS = " & txt_Status_Situacao.Text, "", "")

        If Codigo_Status = "" Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Classifies the order for the status buttons. The ed_Status values 2 and 4 are checked first
    ''' and returned as they are. Next, the status whose X_FINALIZACAO is 1 is compared with
    ''' txt_Status_Situacao, and a match returns 3. Any other case returns 1, the only value that
    ''' lets a status change continue.
    ''' </summary>
    Private Function validaStatusOrdem() As Integer

        If ed_Status.Text = 2 Then Return 2
        If ed_Status.Text = 4 Then Return 4

        Dim stsFinalizado As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1", "", "")

        If (txt_Status_Situacao.Text = stsFinalizado) Then Return 3

        Return 1

    End Function

    ''' <summary>
    ''' Returns the client's CD_FRETE from TBL_ENTIDADES, or "1" when the lookup comes back empty.
    ''' </summary>
    Private Function BuscaTipoFreteCliente(codigoCliente As String) As String
        Dim codFrete As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FRETE", "TBL_ENTIDADES", "CD_ENTIDADE = " & codigoCliente, "", "")

        If codFrete <> "" Then
            Return codFrete
        Else
            Return "1"
        End If
    End Function

    ''' <summary>
    ''' Opens the manoeuvre detail for this order unless Set_Registro_Bloqueado reports the record
    ''' as blocked.
    ''' </summary>
    Private Sub btnDetalhamentoManobras_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoManobras.Click
        Try
            If Set_Registro_Bloqueado(True, 1, TbOrdem_Servico, Me) Then Exit Sub

            ' An unsaved order has no code yet, so it is saved first. If the save still leaves
            ' lbl_Cod non-numeric, there is nothing to attach details to and the handler stops.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            ElseIf Me.ed_Status.Text <> "7" And TbPermissoes.Fields("X_ALTERAR").Value And btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then Gravar(0)
            End If

            ' The detail form receives txt_Codigo and ed_Status. When it closes, the order is
            ' searched again so totals changed there are shown.
            Centra_Detalhamento(New frmOrdemServicoPraticagemManobras(Me.txt_Codigo.Text, Me.ed_Status.Text), 0)

            Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
            Localizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the return note linked to the typed document number and opens it in frm_Outras_Notas.
    ''' Single quotes are doubled because the number is placed inside a quoted SQL literal.
    ''' </summary>
    Private Sub lkb_NFDevolucao_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_NFDevolucao.LinkClicked
        Try
            If Not IsNumeric(Me.txt_Documento_Devolucao.Text) Then Exit Sub

            Dim X_CodDev As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_NOTA_DEVOLUCAO", "TBL_ORDEM_SERVICO", "NR_DOCUMENTO_DEVOLUCAO = '" & Replace(Me.txt_Documento_Devolucao.Text, "'", "''") & "'", "", "")
            If Not IsNumeric(X_CodDev) Then
                MsgBox("Nenhum Lançamento de Saida Localizado para a NF Informada!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' frm_Nome and Codigo_Pesquisado are shared variables and must be set before
            ' frm_Outras_Notas is opened as an MDI child.
            frm_Nome = "CHAMOU_CADASTRO"
            Codigo_Pesquisado = CLng(X_CodDev)
            CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Documento_Devolucao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento_Devolucao.KeyPress
        ' Passes the key code through Numeros and replaces the typed character with the code it
        ' returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Shared by the parcel-detail and multiple-payment buttons. It follows the same
    ''' blocked/save-first sequence as the manoeuvre button, but without the ed_Status "7" check. It
    ''' then opens the payment view model for this order's company, branch, code and user.
    ''' </summary>
    Private Sub btnDetalhamentoParcelas_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoParcelas.Click, btnFormasMultiplasPagamento.Click
        Try
            If Set_Registro_Bloqueado(True, 1, Me.TbOrdem_Servico, Me) Then Exit Sub

            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then Gravar(0)
            End If

            ' CInt on lbl_Cod is reached only after the checks above have made sure it is numeric.
            Dim viewModel = New PagamentosViewModel(OrigemPagamento.OrdemServico, CInt(Codigo_Empresa), CInt(Codigo_Filial), CInt(Me.lbl_Cod.Text), CInt(Codigo_Usuario), RepositorioBaseEmpresarial.ObterInstancia, True)

            ChamarTela(frm_Principal.boot, viewModel, "Integração ecommerce")

            Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
            Localizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the payment form's discount rules, using only forms with X_SOMENTE_VENDA = 1. If no
    ''' row matches, no field is changed and Formata_Campos is not called.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional X_Verifica_Valor As Boolean = False,
                                                         Optional X_Verifica_Percentual As Boolean = False,
                                                         Optional origem As Integer = 0)
        Try
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."

            Application.DoEvents()

            Dim Tb_FormasPagto As New ADODB.Recordset
            Dim SQL As String = ""

            With Tb_FormasPagto
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                SQL = "SELECT VL_MAXIMO_DESCONTO, " & "PR_MAXIMO_DESCONTO, " & "PR_DESCONTO_SUGERIDO, " & "VL_MINIMO_VENDA_PERMITIR_DESCONTO " & "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND " & "(X_SOMENTE_VENDA = 1)"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_FormasPagto, SQL)

                SQL = vbNullString

                If .RecordCount > 0 Then
                    ' When a minimum sale value is set and any discount is present, a
                    ' products-plus-services total below that minimum cancels the discount. For
                    ' example, with products 80, services 15 and a minimum of 100, the total of 95
                    ' triggers the message and both discount fields are reset to 0.
                    If CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) > 0 And (txt_PrDesconto.Text > 0 Or txt_VlDesconto.Text > 0) Then
                        If (CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)) < CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) Then
                            MsgBox("DESCONTO NÃO PERMITIDO!" & vbNewLine & "VALOR DE VENDA INFERIOR AO MINIMO PERMITIDO!" & vbNewLine & "Total Produtos/Serviços: " & Format(CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text), "Standard") & vbNewLine & "Valor Mínimo de Venda: " & Format(CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            txt_PrDesconto.Text = 0
                            txt_VlDesconto.Text = 0
                            Formata_Campos()
                            ' This early exit closes the recordset and restores the status text
                            ' itself, because the shared cleanup below is skipped.
                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        End If
                    End If
                    ' With origem 1, the suggested percentage replaces the typed one and the value
                    ' is recomputed. For example, products 200, services 100 and a suggestion of
                    ' 10 give txt_VlDesconto = 300 × 0.10 = 30.
                    If origem = 1 Then
                        If CDbl(.Fields("PR_DESCONTO_SUGERIDO").Value) > 0 Then
                            txt_PrDesconto.Text = .Fields("PR_DESCONTO_SUGERIDO").Value
                            If txt_PrDesconto.Text > 0 Then
                                txt_VlDesconto.Text = (CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)) * (txt_PrDesconto.Text / 100)
                            Else
                                txt_VlDesconto.Text = 0
                            End If
                        End If
                    End If
                    Formata_Campos()
                End If

                .Close()
                Tb_FormasPagto = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an OrdemServico from the form for payment-form validation. Non-numeric client or
    ''' order codes become 0, but txt_FrPagto must be numeric or Convert.ToInt32 throws. As a side
    ''' effect, it replaces the form's _lancamentoValidacoes with a validation service for this
    ''' order. The result is always marked as an inclusion for the logged-in user.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As RetornoValidacaoFormaPagamento
        Dim ordemServico As New OrdemServico

        ordemServico.ValorDesconto = CDbl(txt_VlDesconto.Text)
        ordemServico.CodigoEntidade = If(IsNumeric(txt_Cliente.Text), txt_Cliente.Text, 0)
        ordemServico.ValorMateriais = ed_VlProdutos.Text
        ordemServico.ValorServicos = ed_VlServicos.Text
        ordemServico.CodigoEmpresa = Codigo_Empresa
        ordemServico.CodigoFilial = Codigo_Filial
        ordemServico.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)
        ordemServico.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        _lancamentoValidacoes = New LancamentoFormaPagamentoValidacoesServico(Repositorio, OrigemPagamento.OrdemServico, ordemServico)

        Return New RetornoValidacaoFormaPagamento With {
            .Lancamento = ordemServico,
            .OrigemPagamento = OrigemPagamento.OrdemServico,
            .CodigoUsuarioLogado = Codigo_Usuario,
            .Operacao = OperacaoLancamento.Inclusao
        }
    End Function

End Class
