' Drives the installment screen for an incoming invoice. Load reads the retention-discount setting
' and builds the lookup services. Shown then binds the recordsets to the shared connection, starts
' a blank record and fills in the wallet, header and installment totals, switching to a lookup
' when a code was searched or the parent invoice status is 2 or 99. The toolbar buttons don't act
' directly: each sends its mapped keystroke, so the form's key handling does the work. Closing
' checks installment values against the invoice total before offering to save. Shared state lives
' in fields such as frm_Nome, Codigo_Pesquisado and txt_DescCampo, and in controls of the parent
' invoice form read directly.
Imports Ninject
Partial Public Class frm_NotaFiscal_Entrada_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Permissions, menu hints, images and form configuration are applied first; the recordsets get
    ''' their connection and cursor before Novo(0) and the loading calls run.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Parcelas_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' Both recordsets share CnBanco; a client-side cursor makes ADO keep the fetched rows
            ' locally, which allows a RecordCount and free movement through the rows.
            TbNFEntradaParcelas.ActiveConnection = CnBanco
            TbNFEntradaParcelas.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbNFEntrada_Total.ActiveConnection = CnBanco
            TbNFEntrada_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Novo(0)

            Alinha_Header()

            ' A fresh CancelEventArgs lets the wallet field's Validating handler be called
            ' directly; its Cancel flag is not read afterwards.
            Dim c As New System.ComponentModel.CancelEventArgs()


            st_Status.Text = "Aguarde... Buscando Carteira."
            Application.DoEvents()

            ' The wallet code comes from the parent invoice form; only numeric text is copied,
            ' validated and described, so empty or non-numeric text leaves txtCarteira as it was.
            codigoCarteira = frm_NotaFiscal_Entrada.txt_Carteira.Text

            If IsNumeric(codigoCarteira) Then
                txtCarteira.Text = codigoCarteira
                Me.txtCarteira_Validating(Me, c)
                lblCarteira.Text = Me.ObterDescricaoCarteira(txtCarteira.Text)
                txt_DescCampo = ""
            End If

            ' When opened from a registration screen with a positive Codigo_Pesquisado, Localizar
            ' runs and Shown exits at once, so header data and totals are not loaded and the
            ' window is not maximized.
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then

                        Localizar()
                        Exit Sub

                    End If

            End Select


            Carrega_Dados_Cabecalho()


            Carrega_Totais_Parcelas()

            ' The status text is converted to a number for each comparison, and Or evaluates both
            ' sides; text that cannot be converted throws and reaches the Catch below.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then 'Nota já foi autorizada

                ' Codigo_Pesquisado is set to 1 before Localizar runs for a status of 2 or 99.
                Codigo_Pesquisado = 1
                Localizar()

            End If

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Load runs before Shown, so the setting and the services exist by the time Shown and
    ''' FormClosing use them. Only the first row of the first table is read; with no tables or rows,
    ''' X_Descontar_Retidos keeps its previous value.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Parcelas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim ds As New DataSet

            ds = Get_Configuracoes_Compras()
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                X_Descontar_Retidos = ds.Tables(0).Rows(0)("X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO").ToString()
            End If

            ' Both services get a BancoContexto resolved from the IoC kernel, while the repository
            ' uses the instance returned by ObterInstancia.
            _buscaEntidadeServico = New Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto))
            _buscarComprasServico = New Mivorio.Empresarial.Repositorio.Compras.BuscarComprasServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto))

            faturamentoRepositorio = New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' An empty grid lets the form close with no checks. Example: with the invoice not yet
    ''' authorized, the retention check false, Verifica_Parcelas true, installments totalling 900
    ''' and an invoice total of 1000, the message is shown and the close is cancelled.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Parcelas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            If Not frm_NotaFiscal_Entrada.ed_Status.Text = 2 And Not frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then 'Nota ainda não autorizada

                If VerificarRetencoesParcelas() = False Then
                    If Funcoes.Verifica_Parcelas(ed_FrPagto.Text) Then
                        ' The total comparison is reached only when VerificarRetencoesParcelas
                        ' returns False and the payment form requires installments.
                        If CDbl(Me.ed_VlTotal.Text) <> CDbl(frm_NotaFiscal_Entrada.ed_VlTotalNF.Text) Then 'Verifica se o total da Nota Fiscal Estar Diferente do Vencimento
                            MsgBox("Valor da Parcelas não Confere com Total da Nota Fiscal.", MsgBoxStyle.Critical, My.Application.Info.Title)
                            st_Status.Text = "Pronto."
                            Application.DoEvents()
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If

            End If

            ' The save prompt appears only with the X_Alterar permission and btn_Editar disabled;
            ' Cancel is the default button. Yes saves through Gravar(0), and No clears the main
            ' error provider and disposes the form when the MDI parent is closing.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' After a Yes or No answer, or when no prompt is shown, the close result is
                ' decided by Verifica_ErrorProvider on this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Returns True only when the payment form has VerificarParcelas or DescontarRetencaoParcelas
    ''' set and ed_VlLancamento equals the stored installments plus the entry's retained taxes.
    ''' Example: installments of 950 and taxes of 50 against a launch value of 1000 give True, which
    ''' skips the total check on close.
    ''' </summary>
    Private Function VerificarRetencoesParcelas() As Boolean

        Dim formaPagamento As Mivorio.Empresarial.BD.Tabelas.FormaPagamento
        formaPagamento = faturamentoRepositorio.ObterFormaPagamento(ed_FrPagto.Text)

        ' This local service is created on every call and hides the field of the same name.
        Dim _buscarComprasServico = New Mivorio.Empresarial.Repositorio.Compras.BuscarComprasServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto))

        Dim parcelasdaNotaFrete As List(Of Mivorio.Empresarial.BD.Tabelas.NotaCompraParcela)
        parcelasdaNotaFrete = _buscarComprasServico.BuscarParcelasNotaEntrada(ed_Entrada.Text)

        Dim valorTotalParcela = parcelasdaNotaFrete.Sum(Function(x) x.ValorParcela)

        'Pegue o valor de retido, e some com o valor da parcela para comparar com a nota
        Dim valorTotalImpostos As Decimal
        valorTotalImpostos = faturamentoRepositorio.RetornarValorTotalImpostosEntrada(ed_Entrada.Text)

        If (formaPagamento.VerificarParcelas = True OrElse formaPagamento.DescontarRetencaoParcelas = True) Then
            ' The launch text is converted for comparison with the Decimal sum; a mismatch, or a
            ' payment form without either flag, falls through to False.
            If (ed_VlLancamento.Text = valorTotalParcela + valorTotalImpostos) Then
                Return True
            End If
        End If
        Return False

    End Function
    ''' <summary>
    ''' Busca_Descricao_Tecla turns the command code into a key name, and braces make SendKeys send
    ''' it as that named key. The form's key handling then runs the command exactly as if the user
    ''' had pressed the key. The other toolbar buttons follow the same pattern with their own codes.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Closing also goes through the mapped key, so FormClosing and its checks still decide whether
    ''' the form actually closes.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_VlParcela_GotFocus(sender As Object, e As EventArgs) Handles txt_VlParcela.GotFocus

        Try

            ' ComFocus receives the hint text shown while the installment value field has focus;
            ' the 0 and the 1 passed to SemFocus tell the two calls apart.
            ComFocus(Me, txt_VlParcela, "Informa a Quantidade.", 0)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_VlParcela_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlParcela.KeyPress

        ' NumerosD gets the typed key code and the field's current text, and the code it returns
        ' replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    Private Sub txt_VlParcela_LostFocus(sender As Object, e As EventArgs) Handles txt_VlParcela.LostFocus

        Try

            SemFocus(Me, txt_VlParcela, 1)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_VlParcela_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlParcela.Validating

        Try

            ' When the text equals txt_DescCampo, formatting and the error reset are skipped.
            If txt_VlParcela.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

            ' The text is converted for comparison; for a positive value, passing an empty message
            ' clears any error icon on the field.
            If txt_VlParcela.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_DtVencimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtVencimento.GotFocus

        ComFocus(Me, txt_DtVencimento, "Data de Vencimento da Parcela.", 0)

    End Sub
    Private Sub txt_DtVencimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtVencimento.LostFocus

        SemFocus(Me, txt_DtVencimento, 1)

    End Sub
    Private Sub txt_DtVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtVencimento.KeyPress

        ' Numeros filters the typed key code for the date field, and its result replaces the
        ' character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_DtVencimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating

        Try

            ' An empty date sets the error icon but does not cancel validation, so focus can still
            ' leave the field; Verifica_ErrorProvider on close can then block closing.
            If txt_DtVencimento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text made only of spaces passes the first test and ends here, without an error or
            ' any date formatting.
            If Trim(txt_DtVencimento.Text) = "" Then
                Exit Sub
            End If

            ' When Format_Data rejects the date, cancelling validation keeps focus in the field
            ' until it is corrected.
            If Not Format_Data(txt_DtVencimento, txt_DtVencimento.Text) Then
                e.Cancel = True
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
