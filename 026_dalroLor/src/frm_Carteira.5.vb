' Loads one carteira record into the form's controls, resets the form for a new record, normalises
' the two minimum-value boxes, and turns keyboard shortcuts and toolbar clicks into form actions.
' The toolbar buttons do not call the actions themselves. They send the matching shortcut key with
' SendKeys, and the form's KeyDown handler then runs Novo, Gravar, Localizar, Alterar, Excluir and
' the rest. The shared TbCarteira recordset is closed and reopened by Localizar and released on
' close along with TbPermissoes. Codigo_Pesquisado and txt_DescCampo are form state read and reset
' across these handlers.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels.Carteira
Imports Mivorio.Empresarial.UI.Extensoes
Imports Mivorio.Empresarial.UI.Utilidades
Imports Mivorio.Empresarial.Design.Views.Carteira

Partial Public Class frm_Carteira
    Inherits System.Windows.Forms.Form

#Region " Metodos "

    ''' <summary>
    ''' Loads the row whose CD_CARTEIRA equals Codigo_Pesquisado from the SEL_FINANCEIRO_CARTEIRA
    ''' view and copies its columns into the text boxes, combos and labels.
    ''' </summary>
    Private Sub Localizar()

        Try
            'Verifica se ha nome a ser Localizado ... 
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            'Clicou em Localizar, vai posicionar o registro ...

            Dim rc As ADODB.Recordset

            ' rc points to the same recordset object as TbCarteira, so reopening rc reopens
            ' TbCarteira, and the reads below use TbCarteira directly.
            rc = TbCarteira
            Dim Where As String = ""

            ' An open ADO recordset must be closed before Open can run with a new source.
            If TbCarteira.State = ADODB.ObjectStateEnum.adStateOpen Then rc.Close()

            ' The code is concatenated into the SQL; for example, 15 gives "... WHERE (CD_CARTEIRA
            ' = 15)".
            Where = "SELECT * FROM DBO.SEL_FINANCEIRO_CARTEIRA WHERE (CD_CARTEIRA = " & Codigo_Pesquisado & ")"

            'Monta String ...

            rc.Open(Where, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            ' Cleared right after the query so a later call without a new search stops at the zero
            ' guard.
            Codigo_Pesquisado = 0

            Where = String.Empty

            ' No matching row: the loading indicator started above is ended and the controls keep
            ' their previous values.
            If Me.TbCarteira.RecordCount <= 0 Then

                Loading_Fim(False)

                Exit Sub

            End If

            ' Numeric columns are copied only when IsNumeric accepts them, and IsNumeric rejects
            ' DBNull, so a NULL column leaves the box's earlier text in place.
            If IsNumeric(TbCarteira.Fields("CD_CARTEIRA").Value) Then txt_Codigo.Text = TbCarteira.Fields("CD_CARTEIRA").Value
            If IsNumeric(TbCarteira.Fields("CD_CARTEIRA").Value) Then lbl_Cod.Text = TbCarteira.Fields("CD_CARTEIRA").Value
            If IsNumeric(TbCarteira.Fields("CD_CONVENIO").Value) Then txt_Convenio.Text = TbCarteira.Fields("CD_CONVENIO").Value
            If IsNumeric(TbCarteira.Fields("VL_MINIMO_PEDIDOS").Value) Then txt_VlMinimo_Pedidos.Text = TbCarteira.Fields("VL_MINIMO_PEDIDOS").Value
            If IsNumeric(TbCarteira.Fields("VL_MINIMO_ORCAMENTOS").Value) Then txt_VlMinimo_Orcamentos.Text = TbCarteira.Fields("VL_MINIMO_ORCAMENTOS").Value
            If IsNumeric(TbCarteira.Fields("CD_CONTA_CORRENTE_DDA").Value) Then txt_Conta_Corrente.Text = TbCarteira.Fields("CD_CONTA_CORRENTE_DDA").Value
            If IsNumeric(TbCarteira.Fields("NR_TIPO_SERVICO_DDA").Value) Then txt_Tipo_Servico.Text = TbCarteira.Fields("NR_TIPO_SERVICO_DDA").Value
            If IsNumeric(TbCarteira.Fields("CD_CONTA_CORRENTE_FLUXO").Value) Then txt_ContaCorrenteFluxo.Text = TbCarteira.Fields("CD_CONTA_CORRENTE_FLUXO").Value
            ' Text columns are guarded with IsDBNull instead, so an empty string is still copied.
            If Not IsDBNull(TbCarteira.Fields("DS_CARTEIRA").Value) Then txt_Carteira.Text = TbCarteira.Fields("DS_CARTEIRA").Value
            If Not IsDBNull(TbCarteira.Fields("DS_ABREVIACAO").Value) Then txt_Abreviacao.Text = TbCarteira.Fields("DS_ABREVIACAO").Value
            If Not IsDBNull(TbCarteira.Fields("DS_FORMA_PAGAMENTO_DDA").Value) Then txt_FormaPagamentoDDA.Text = TbCarteira.Fields("DS_FORMA_PAGAMENTO_DDA").Value
            If Not IsDBNull(TbCarteira.Fields("DS_CODIGOS_OCORRENCIAS_DDA").Value) Then txt_CodigosOcorrenciasDDA.Text = TbCarteira.Fields("DS_CODIGOS_OCORRENCIAS_DDA").Value

            ' The deposit option is switched to item 1 and the file name shown only when both the
            ' PDF and the file name are non-null; otherwise the combo is left untouched.
            If Not IsDBNull(TbCarteira.Fields("DS_PDF_DEPOSITO").Value) AndAlso Not IsDBNull(TbCarteira.Fields("DS_NOME_ARQUIVO").Value) Then
                cmbCarteiraDeposito.SelectedIndex = 1
                txtCaminhoArquivoCarteiraDeposito.Text = TbCarteira.Fields("DS_NOME_ARQUIVO").Value
            End If

            ' Flag columns become list positions; for example, X_IMPRIME_BOLETO holding 1 or True
            ' converts to 1 and selects the second item. A NULL flag makes Convert.ToInt32 throw,
            ' which jumps to the Catch and stops loading partway.
            cmb_ImprimirBoleto.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_IMPRIME_BOLETO").Value)
            cmb_Duplicata.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_DUPLICATA").Value)
            cmb_Remessa_Boletos.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_REMESSA_BOLETOS").Value)
            cmb_Exibir_Somente_Compra.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_SOMENTE_COMPRA").Value)
            cmb_Exibir_Somente_Venda.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_SOMENTE_VENDA").Value)
            cmb_Integracao_web.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_INTEGRACAO_PEDIDO_WEB").Value)
            cmb_BaixarParcelaDevolucao.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_BAIXAR_PARCELA_DEVOLUCAO").Value)
            cmb_Ativo.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_ATIVO").Value)
            ' Unlike the flags around it, this value is assigned without Convert and relies on
            ' VB's implicit conversion to an index.
            cmb_Vencimento_Cobranca.SelectedIndex = TbCarteira.Fields("NR_VENCIMENTO_COBRANCA").Value
            cmb_Gera_DDA.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_GERA_DDA").Value)
            cmb_Utiliza_CC_Entidade.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_UTILIZA_CC_ENTIDADE").Value)
            cmb_Padrao_Valor_Venda.SelectedIndex = TbCarteira.Fields("NR_PADRAO_VALOR_VENDA").Value
            cmbExibirNoCaixa.SelectedIndex = Convert.ToInt32(TbCarteira.Fields("X_EXIBIR_ABERTURA_FECHAMENTO_CAIXA").Value)

            ' The movement code is read now, but its combo position is applied only after
            ' Controla_Botoes(4) has run.
            Dim codigoMovimento As Integer = TbCarteira.Fields("NR_CODIGO_MOVIMENTO").Value
            Dim codigoMovimentoIndice As Integer = CInt(ValidarIndiceCboMovimento(codigoMovimento))

            ' Dates are shown only when IsDate accepts the column value, so NULL dates leave the
            ' labels unchanged.
            If IsDate(TbCarteira.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbCarteira.Fields("DT_CADASTRO").Value
            If IsDate(TbCarteira.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbCarteira.Fields("DT_ATUALIZACAO").Value

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

            Application.DoEvents()

            If Not IsDBNull(TbCarteira.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbCarteira.Fields("DS_LOGIN").Value
            If Not IsDBNull(TbCarteira.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbCarteira.Fields("DS_LOGINAT").Value
            If Not IsDBNull(TbCarteira.Fields("DS_CONVENIO").Value) Then lbl_Convenio.Text = TbCarteira.Fields("DS_CONVENIO").Value
            If Not IsDBNull(TbCarteira.Fields("DS_CONTA_CORRENTE_DDA").Value) Then lbl_Conta_Corrente.Text = TbCarteira.Fields("DS_CONTA_CORRENTE_DDA").Value
            If Not IsDBNull(TbCarteira.Fields("DS_CONTA_CORRENTE_FLUXO").Value) Then lbl_DescricaoContaCorrenteFluxo.Text = TbCarteira.Fields("DS_CONTA_CORRENTE_FLUXO").Value
            ' The branch list for this record is loaded only when exibeFiliaisPermitidas is set.
            If exibeFiliaisPermitidas Then

                BuscarFiliaisCarteira()

            End If

            ' txt_DescCampo keeps the active control's text; txt_Carteira_Validating compares
            ' against it to skip validation when nothing changed.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' Mode 4 after a successful load, against mode 1 used by Novo.
            Controla_Botoes(4) ' Apenas Habilita os Botões ...

            cboCodigoMovimento.SelectedIndex = codigoMovimentoIndice

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

            ' Only the local reference is dropped; TbCarteira stays open for the record now shown.
            rc = Nothing

        Catch ex As Exception

            ' The error text is sent with the current method's name appended, as in every handler
            ' here.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Disables the deposit-file controls and clears the stored PDF in the database at once,
    ''' without waiting for Gravar. DS_NOME_ARQUIVO is not touched, but with DS_PDF_DEPOSITO NULL
    ''' the next Localizar no longer selects the deposit option.
    ''' </summary>
    Private Sub DesativarCamposCarteiraDeposito()

        txtCaminhoArquivoCarteiraDeposito.Enabled = False
        txtCaminhoArquivoCarteiraDeposito.Text = ""
        btnCaminhoArquivoCarteiraDeposito.Enabled = False
        Label15.Enabled = False

        ' The UPDATE runs only when the code box holds a number, so for an unsaved record only the
        ' controls are reset.
        If IsNumeric(txt_Codigo.Text) Then

            ConexaoBd.CnBanco.Execute($"UPDATE TBL_FINANCEIRO_CARTEIRA SET DS_PDF_DEPOSITO = NULL WHERE CD_CARTEIRA = {txt_Codigo.Text}")

        End If

    End Sub

    ''' <summary>
    ''' Comando 0 is the shortcut path, which checks the buttons and may offer to save first.
    ''' Comando 2 closes the current recordset. Any other value skips both steps and only resets the
    ''' form.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try

            'Limpa os campos do formulário...

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            If Comando = 0 Then

                ' A disabled Novo button means adding is not currently allowed, so the shortcut
                ' does nothing.
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar button is the same test the search shortcut uses before
                ' offering to save pending changes.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then

                        Gravar(0)

                    End If

                End If

            End If

            If CByte(Comando) = 2 Then

                ' Closing here detaches the form from the previously loaded row.
                If TbCarteira.State = ADODB.ObjectStateEnum.adStateOpen Then TbCarteira.Close()

            End If

            Type_Cast(Me)

            Controla_Botoes(1) ' Adiciona ...

            ' A new record always starts on the first movement entry, with the combo locked.
            cboCodigoMovimento.Enabled = False
            cboCodigoMovimento.SelectedIndex = 0

            SelecionarCarteiraUtilizacao()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Makes both minimum-value boxes numeric text before display.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."

            Application.DoEvents()

            ' Empty or non-numeric input becomes 0, so Format always receives a value.
            If IsNumeric(txt_VlMinimo_Pedidos.Text) = False Then txt_VlMinimo_Pedidos.Text = 0

            If IsNumeric(txt_VlMinimo_Orcamentos.Text) = False Then txt_VlMinimo_Orcamentos.Text = 0

            ' "Standard" is the named numeric format with group separators and two decimal places.
            txt_VlMinimo_Pedidos.Text = Format(txt_VlMinimo_Pedidos.Text, "Standard")
            txt_VlMinimo_Orcamentos.Text = Format(txt_VlMinimo_Orcamentos.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Formulário "

#Region " Metodos De Acao Do Formulario "

    ''' <summary>
    ''' Both recordsets are closed only if open, then dropped before Libera_Form releases the form.
    ''' </summary>
    Private Sub frm_Carteira_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbCarteira.State = ADODB.ObjectStateEnum.adStateOpen Then TbCarteira.Close()
            TbCarteira = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each shortcut acts only when Shift is not held, and the first matching key exits the
    ''' handler.
    ''' </summary>
    Private Sub frm_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then

                e.Handled = False : Novo(0) : If txt_Carteira.Enabled Then txt_Carteira.Focus()
                Exit Sub

            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then

                e.Handled = False : Gravar(0)
                Exit Sub

            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then

                e.Handled = False

                ' Only users whose permission row has X_ALTERAR set are offered a save before
                ' searching.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    'Verifica se o botão salvar está habilitado e se existe um número code cadastrado...

                    If Not btn_Editar.Enabled Then

                        'Verifique se o Provider de Erros está vazio ,se estiver pesquisa ...
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA", 0) Then

                            'Se clicar em não limpe o provider de erro e pesquise ..
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then

                                Gravar(0)

                            Else

                                ' Choosing not to save clears pending errors so the check below
                                ' does not block the search.
                                frm_Principal.ErrorProvider.Clear()

                            End If

                        End If

                    End If

                End If

                ' Any error still shown on the provider cancels the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' Set before the search form opens; afterwards Localizar loads whatever
                ' Codigo_Pesquisado holds, and does nothing if it is still 0.
                frm_Nome = Me.Name & "_Carteira"

                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

                Localizar()

                Exit Sub

            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = False Then

                e.Handled = False : Relatorio()
                Exit Sub

            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then

                e.Handled = False : Alterar()
                Exit Sub

            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then

                e.Handled = False : Excluir()
                Exit Sub

            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then

                ' Focus moves to the name box before Cancelar runs.
                e.Handled = False : If Me.txt_Carteira.Enabled Then txt_Carteira.Focus()
                Cancelar() : Exit Sub

            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then

                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_CARTEIRA", "SEL_FINANCEIRO_CARTEIRA")

                Exit Sub

            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then

                e.Handled = False : Me.Close() : Exit Sub

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Every key typed on the form passes through Enter_Tab.
            Call Enter_Tab(Me, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Controles "

#Region " Cliente "

    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus

        Try

            ComFocus(Me, txt_Carteira, "Nome da Carteira.", 0)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress

        ' Each typed character is replaced by whatever Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus

        ' Counterpart of the ComFocus call made when the box gains focus.
        SemFocus(Me, txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            ' Validation is skipped when the text still equals what was captured in txt_DescCampo.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub ' Não teve alteração Sai da Rotina ...

            If Trim(txt_Carteira.Text) = "" Then

                ' A blank or whitespace-only name sets an error, and a non-empty name clears it by
                ' passing an empty message.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nome da Carteira é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#End Region

#Region " Botões "

    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click

        Try

            ' The key name from Busca_Descricao_Tecla is wrapped in braces for SendKeys, so a
            ' click follows the same KeyDown path as the keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            ' The form records itself as the caller only when searching by button; pressing the
            ' shortcut directly does not set frm_Chamou.
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#End Region

End Class
