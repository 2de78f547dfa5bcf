' Event handlers for the billing note form. Two code fields, freight payer and indicating seller,
' are checked against TBL_ENTIDADES as the user leaves them: the entity name goes into the
' matching label, or an error icon is shown. Buttons open lookups and related screens, print
' reports, rebuild receivables and clear delivered quantities. A numeric lbl_Cod means a saved
' note is loaded, and most actions stop without it. Before other forms open, globals such as
' frm_Nome, frm_Chamou and Codigo_Pesquisado are set, and every caught error goes to Trata_Erros
' with the current method name.
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only numeric text is looked up. For "15" the query filters CD_ENTIDADE = 15: a hit puts
    ''' DS_ENTIDADE in lbl_tomador_Frete, and a miss sets e.Cancel so focus stays in the field.
    ''' Empty or non-numeric text clears both the label and the error icon.
    ''' </summary>
    Private Sub txt_tomador_Frete_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_tomador_Frete.Validating
        Try
            ' Text equal to the shared Variaveis.txt_DescCampo value skips validation entirely, so
            ' the label and error icon stay as they were.
            If txt_tomador_Frete.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_tomador_Frete.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tomador do Frete."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                Dim TbTransportador_Redespacho As New ADODB.Recordset, StrSQL As String = ""

                With TbTransportador_Redespacho
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives ADO a real RecordCount; the zero test below
                    ' depends on it.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                StrSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE " &
                         "FROM DBO.TBL_ENTIDADES " &
                         "WHERE CD_ENTIDADE = " & txt_tomador_Frete.Text
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTransportador_Redespacho, StrSQL)
                StrSQL = String.Empty
                If TbTransportador_Redespacho.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_tomador_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the Validating event keeps focus in the textbox until a valid
                    ' code or non-numeric text is entered.
                    e.Cancel = True
                Else
                    lbl_tomador_Frete.Text = TbTransportador_Redespacho.Fields("DS_ENTIDADE").Value
                    ' On a successful lookup the helper gets an empty message, the counterpart of
                    ' the failing branch above.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_tomador_Frete, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbTransportador_Redespacho.Close()
                TbTransportador_Redespacho = Nothing
            Else
                lbl_tomador_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_tomador_Frete, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is given this form's name plus "_Tomador_Frete" before the entity search opens, so
    ''' the field is identified by that global rather than by an argument.
    ''' </summary>
    Private Sub btn_tomador_Frete_Click(sender As System.Object, e As System.EventArgs) Handles btn_tomador_Frete.Click
        Try
            frm_Nome = Me.Name & "_Tomador_Frete"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus
        Call ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus
        Call SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the seller lookup the same way as the button,
            ' passing the key arguments on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Indicador_Venda_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the freight payer, except that the non-numeric branch only clears the
    ''' label and leaves any error icon as it is.
    ''' </summary>
    Private Sub txt_Vendedor_Indicador_Venda_Indicador_Venda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating
        Try
            If txt_Vendedor_Indicador_Venda.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim TbVendedor_ As New ADODB.Recordset, StrSQL As String
                With TbVendedor_
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                StrSQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Me.txt_Vendedor_Indicador_Venda.Text
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbVendedor_, StrSQL) : StrSQL = String.Empty
                If TbVendedor_.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Vendedor_Indicador_Venda.Text = TbVendedor_.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbVendedor_.Close() : TbVendedor_ = Nothing
            Else
                lbl_Vendedor_Indicador_Venda.Text = ""
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to btn_Indicador_Venda and also called from the KeyDown handler; the search window
    ''' caption is set before it opens.
    ''' </summary>
    Private Sub btn_Vendedor_Indicador_Venda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Indicador_Venda.Click
        Try
            frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the budget linked to the loaded note. It acts only when both lbl_Cod and CD_ORCAMENTO
    ''' are numeric, and it passes the budget code to the opened screen through Codigo_Pesquisado
    ''' with frm_Nome = "CHAMOU_CADASTRO".
    ''' </summary>
    Private Sub lbl_Orcamento_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_Orcamento.LinkClicked
        Try
            If IsNumeric(lbl_Cod.Text) Then
                If IsNumeric(TbNotaFaturamento.Fields("CD_ORCAMENTO").Value) Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    frm_Chamou = Me.Name
                    Codigo_Pesquisado = TbNotaFaturamento.Fields("CD_ORCAMENTO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Orçamento Padrão."
                    Application.DoEvents()
                    ' Which budget screen to open comes from the configuration row for the current
                    ' company and branch.
                    Dim Z_Tela_Abrir As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_TELA_ORCAMENTO_ABRIR", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                    If IsNumeric(Z_Tela_Abrir) Then
                        ' A setting of "0" opens frm_Orcamentos and "1" opens
                        ' frm_Orcamentos_Balcao. Any other number, such as "2", matches no case
                        ' and opens nothing.
                        Select Case Z_Tela_Abrir
                            Case 0
                                CentraMDIFilho(frm_Principal, frm_Orcamentos, 1)
                            Case 1
                                CentraMDIFilho(frm_Principal, frm_Orcamentos_Balcao, 1)
                        End Select
                    Else
                        ' A missing or non-numeric setting falls back to the standard budget
                        ' screen.
                        CentraMDIFilho(frm_Principal, frm_Orcamentos, 1)
                    End If

                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Verificar_Estoque_Click(sender As System.Object, e As System.EventArgs) Handles btn_Verificar_Estoque.Click
        Try
            ' txt_DescCampo is cleared first because it is tested after the stock check; leftover
            ' text would open the validation window even with no restriction.
            txt_DescCampo = ""
            frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque."
            Application.DoEvents()
            Call Verifica_Estoque_Itens_NF()
            ' Non-blank text after Verifica_Estoque_Itens_NF opens the stock validation window;
            ' otherwise an all-clear message is shown.
            If Trim(txt_DescCampo) <> "" Then
                Call Centra_Pesquisa_Sem_Maximizar(frm_Validacao_Estoque)
            Else
                MsgBox("Estoque sem Restrições!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds receivables for the loaded note. The note must exist, the payment method code must
    ''' be numeric and the status must be FaturadoEstoque. The existing receivables are then deleted
    ''' and new ones generated.
    ''' </summary>
    Private Sub btn_Reprocessar_Contas_AReceber_Click(sender As Object, e As EventArgs) Handles btn_Reprocessar_Contas_AReceber.Click
        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub


            If _statusLancamento <> Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.FaturadoEstoque Then
                MsgBox("O STATUS ATUAL NÃO PERMITE GERAR CONTAS A RECEBER!" & vbNewLine & "PROCESSO NÃO PODE CONTINUAR.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim statusGerar As Boolean
            ' A True result from Verifica_Forma_Pagamento is treated as "not configured to
            ' generate receivables" and stops the process.
            statusGerar = Verifica_Forma_Pagamento(CLng(txt_FrPagto.Text))

            If statusGerar Then
                MsgBox("FORMA DE PAGAMENTO NÃO CONFIGURADA PARA GERAR CONTAS A RECEBER!" & vbNewLine & "PROCESSO NÃO PODE CONTINUAR.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Deletion comes first, and generation runs only when it returns True, so new
            ' installments are never created while the old ones remain.
            Dim ExcAReceber As Boolean = ExcluirFinanceiro()

            If Not ExcAReceber Then
                Exit Sub
            End If

            Dim GerarAReceber As Boolean = GerarFinanceiro(False)

            ' When GerarFinanceiro returns False this handler shows nothing further.
            If GerarAReceber Then
                MsgBox("CONTAS A RECEBER REPROCESSADO COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Complementares_Click(sender As System.Object, e As System.EventArgs) Handles btn_Complementares.Click
        Try
            ' An unsaved note is saved first. If lbl_Cod is still not numeric afterwards, the save
            ' did not produce a code and the complementary screen is not opened.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' For a saved note, the save prompt appears only when the user may alter records
                ' and btn_Editar is disabled, that is, while the form is in edit mode.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            Call Centra_Detalhamento(frm_Notas_Faturamento_Complementar, 1)

            ' After the complementary screen returns, the note is reloaded by its code so the form
            ' shows any changes made there.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Romaneio_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir_Romaneio.Click
        ImprimirRomaneio()
    End Sub

    ''' <summary>
    ''' Prints the packing list after confirmation. A user without X_PERMITE_REIMPRESSAO_ROMANEIO is
    ''' blocked once X_IMPRIMIU_ROMANEIO is set on the note, while permitted users can always print.
    ''' </summary>
    Private Sub ImprimirRomaneio()
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        If MsgBox("Deseja Imprimir o Romaneio?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Atenção") <> MsgBoxResult.Yes Then Exit Sub

        Dim validaPermitirRomaneioUsuario As Boolean = retornarValorConsulta(Of Boolean)($"SELECT X_PERMITE_REIMPRESSAO_ROMANEIO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}", False, False)
        If validaPermitirRomaneioUsuario = False Then
            Dim validaRomaneioImpresso As Boolean = retornarValorConsulta(Of Boolean)($"SELECT X_IMPRIMIU_ROMANEIO FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {lbl_Cod.Text}", False, False)
            If validaRomaneioImpresso = True Then
                MsgBox("Romaneio impresso anteriormente, Usuário sem permissão para Reimpressão do Romaneio!", vbExclamation, "Mivorio Empresarial")
                Exit Sub
            End If
        End If

        Call Relatorio(1)

        Try
            ' The note is marked as printed only after Relatorio(1) returns, so the next attempt
            ' by a user without reprint permission is refused. A failure here only shows a message
            ' box.
            CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO SET X_IMPRIMIU_ROMANEIO = 1 WHERE CD_LANCAMENTO = {lbl_Cod.Text}")
        Catch exception As Exception
            MsgBox($"Erro.: {exception.Message}", vbCritical)
        End Try
    End Sub

    Private Sub btn_Contratos_Vinculados_Click(sender As System.Object, e As System.EventArgs) Handles btn_Contratos_Vinculados.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contratos."
            Application.DoEvents()

            Dim TbContratos As New ADODB.Recordset, StrSQL As String = ""
            With TbContratos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' GROUP BY yields one row per contract even when several view rows point to the same
            ' contract.
            StrSQL = "SELECT CD_CONTRATO FROM DBO.SEL_CONTRATOS_GESTAO_NOTAS_PESQUISA WHERE CD_LANCAMENTO_FATURAMENTO = " & lbl_Cod.Text & " GROUP BY CD_CONTRATO"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbContratos, StrSQL) : StrSQL = String.Empty

            Dim X_Contratos As String = ""
            If TbContratos.RecordCount > 0 Then
                X_Contratos = ":: CONTRATOS VINCULADOS ::" & vbNewLine & vbNewLine
                X_Contratos += "Contratos Nr.: "
                While TbContratos.EOF = False
                    X_Contratos &= TbContratos.Fields("CD_CONTRATO").Value

                    ' A comma follows every value except the last row, where AbsolutePosition
                    ' equals RecordCount. With three contracts 3, 7 and 9, positions 1 and 2 get
                    ' commas and the line ends "3, 7, 9".
                    If TbContratos.RecordCount <> TbContratos.AbsolutePosition Then X_Contratos += ", "
                    TbContratos.MoveNext()
                End While
            End If

            TbContratos.Close() : TbContratos = Nothing
            ' The text is non-blank only if at least one contract was found, which selects between
            ' the list and the "none linked" message.
            If Trim(X_Contratos) <> "" Then
                MsgBox(X_Contratos, MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("Nenhum Contrato Vinculado ao Lançamento Atual!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_UF_Consumo_Produtos_Click(sender As Object, e As EventArgs) Handles btn_UF_Consumo_Produtos.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Formata_Campos runs before ed_VlProdutos is read; a products total of zero or less,
            ' for example 0,00, returns without opening the per-state consumption form.
            Call Formata_Campos()
            If CDbl(ed_VlProdutos.Text) <= 0 Then Exit Sub

            frm_Nome = Me.Name

            Call Centra_Detalhamento(frm_UF_Consumo_Produto_NF, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Zerar_Quantidade_Entrega_Click(sender As Object, e As EventArgs) Handles btn_Limpar_Zerar_Quantidade_Entrega.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' frm_Chamou carries the "_Zerar_Quantidade_Entrega" suffix to the credit
            ' authorization form. Only a True X_Autorizou_Credito, read right after that form is
            ' shown, lets the clearing proceed.
            frm_Chamou = Me.Name & "_Zerar_Quantidade_Entrega"
            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
            If Not X_Autorizou_Credito Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Dim TbItens As New ADODB.Recordset, StrSQL As String = ""
            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            StrSQL = "SELECT CD_ID FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, StrSQL) : StrSQL = String.Empty
            If TbItens.RecordCount > 0 Then
                While TbItens.EOF = False
                    frm_Principal.st_Status.Text = "Aguarde... Limpando Quantidades Entregues."
                    Application.DoEvents()

                    ' Each item row is updated by its own CD_ID, one UPDATE per row, setting the
                    ' delivered quantity to zero.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET NR_QUANTIDADE_ENTREGUE = 0 WHERE CD_ID = " & TbItens.Fields("CD_ID").Value)

                    TbItens.MoveNext()
                End While
            End If

            TbItens.Close() : TbItens = Nothing

            ' The success message is shown even when the note had no items and nothing was
            ' updated.
            MsgBox("PROCEDIMENTO REALIZADO COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vincular_Contratos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Vincular_Contratos.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' frm_Nome is set to this form's name so the contract-linking screen is opened with it
            ' in place.
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Notas_Faturamento_Contratos_Vinculados, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Numeros_Serie_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir_Numeros_Serie.Click
        ' Unlike the other print buttons, this one does not check lbl_Cod before calling
        ' Relatorio(2).
        Call Relatorio(2)
    End Sub


    Private Sub btn_VisualizarDanfeSimplificado_Click(sender As System.Object, e As System.EventArgs) Handles btn_VisualizarDanfeSimplificado.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' The simplified DANFE is produced only for notes whose series is not NFS-e; otherwise
            ' the click does nothing.
            If Not X_Serie_NFSE Then
                Call Relatorio_Danfe(True, False)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirEtiquetaNF_Volumes_Click(sender As System.Object, e As System.EventArgs) Handles btn_ImprimirEtiquetaNF_Volumes.Click
        ' Volume labels print only when the note status is FaturadoEstoque; any other status
        ' returns silently. The handler has no error trapping.
        If _statusLancamento <> Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.FaturadoEstoque Then Exit Sub
        Call Relatorio_Etiqueta(True)

    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus
        ' The last ComFocus argument here is 1, while the seller field passes 0.
        Call ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus
        Call SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            ' The search key opens the price table lookup through its button handler.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tabela_Preco_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        ' Uses the same Numeros key filter as the seller code field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
