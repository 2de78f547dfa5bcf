' Handles the events of the import declaration form and the life of its record: starting a blank
' record, checking and saving the fields through the view model, loading a record by the shared
' Codigo_Pesquisado value, and cancelling edits. Saving builds a DeclaracaoImportacaoModel from
' the text boxes and combo indexes and passes it to viewModel.CriarDeclaracao. It then puts the
' returned id in Codigo_Pesquisado and calls Localizar, so each successful save ends by reloading
' the form from the stored record. Most action buttons do nothing until lblCodigo holds a numeric
' code, which Gravar or Localizar sets. Note generation, additions and reports are all keyed by
' that code.
Imports System.Globalization
Imports Mivorio.Empresarial.Entities.Models
Imports dalroLor.Sistema.Controls
Imports dalroLor.Sistema.ViewModels


Partial Public Class DeclaracaoImportacaoView
    Inherits System.Windows.Forms.Form

#Region "EVENTOS"

    ''' <summary>
    ''' If btnEditar is disabled, the form is treated as holding unsaved edits. Answering yes saves
    ''' them and stops if Gravar fails. Answering no discards them by reloading the stored record,
    ''' so CriarNota works from the stored record rather than the edited fields.
    ''' </summary>
    Private Sub OnBtnGerarNotaClick(sender As Object, e As EventArgs) Handles btnGerarNota.Click
        Try
            If Not IsNumeric(lblCodigo.Text) Then
                Exit Sub
            End If

            If Not btnEditar.Enabled Then
                If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                    If Not Gravar(0) Then
                        Exit Sub
                    End If
                Else
                    Codigo_Pesquisado = lblCodigo.Text
                    Localizar()
                End If
            End If

            ' The UF check comes after the save step, so a saved record with no UF code still
            ' blocks generation. CDbl accepts any numeric text, and zero or negative values are
            ' refused the same way as empty text.
            If Not IsNumeric(txtUfDesembaraco.Text) OrElse CDbl(txtUfDesembaraco.Text) <= 0 Then
                MsgBox(String.Format("ATENÇÃO{0}VOCÊ PRECISA INFORMAR A UF DE DESEMBARAÇO!", vbNewLine), vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Only an OK result from the data dialog leads on to the confirmation. That prompt
            ' defaults to No (vbDefaultButton2), so pressing Enter cancels generation.
            If DeclaracaoImportacaoDadosNFView.ShowDialog() = DialogResult.OK Then
                If MsgBox(String.Format("Confirma Gerar Outras NF da DI Nr: {0}?", lblCodigo.Text), vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                ' CriarNota receives the declaration code together with the cdTipoDocumento,
                ' cdCarteira, cdPagamento and cdFrete values held on the form. A returned id of
                ' zero or less is treated as failure, and no message or form follows.
                Dim idNota As Long = viewModel.CriarNota(CInt(lblCodigo.Text), cdTipoDocumento, cdCarteira, cdPagamento, cdFrete)

                If idNota > 0 Then
                    MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

                    ' Codigo_Pesquisado is set to the new note id just before
                    ' frm_Outras_Notas.Localizar is called. This form's own Localizar reads the
                    ' same value.
                    Codigo_Pesquisado = idNota

                    ' An instance that is still live is disposed before CentraMDIFilho shows
                    ' frm_Outras_Notas again for the generated note.
                    If Not frm_Outras_Notas.IsDisposed Then
                        frm_Outras_Notas.Dispose()
                    End If

                    CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
                    frm_Outras_Notas.Localizar()
                End If
            End If

            ' The data dialog is disposed whether or not it returned OK, but not when an exception
            ' jumps to the Catch. Loading_Fim runs in Finally on every path, including the early
            ' exits taken before Loading_Inicia.
            DeclaracaoImportacaoDadosNFView.Dispose()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            Loading_Fim(False)
        End Try
    End Sub

    Private Sub OnBtnAdicoesClick(sender As Object, e As EventArgs) Handles btnAdicoes.Click
        Try
            If Not IsNumeric(lblCodigo.Text) Then
                Exit Sub
            End If

            ' The form is referenced by its class name, which is the VB default instance.
            ' Disposing a live one makes the next reference create a new form, so the additions
            ' view always opens with fresh state.
            If Not DeclaracaoImportacaoAdicaoView.IsDisposed Then
                DeclaracaoImportacaoAdicaoView.Dispose()
            End If

            Centra_Detalhamento(DeclaracaoImportacaoAdicaoView, 4)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub OnBtnItensAdicoesClick(sender As Object, e As EventArgs) Handles btnItensAdicoes.Click
        Try
            If Not IsNumeric(lblCodigo.Text) Then
                Exit Sub
            End If

            If Not DeclaracaoImportacaoAdicaoItensView.IsDisposed Then
                DeclaracaoImportacaoAdicaoItensView.Dispose()
            End If

            ' Header data is pushed into the fresh instance before it is shown: declaration code,
            ' DI number, supplier code and name, registration date, and 0 as the last argument.
            ' CInt on txtFornecedor throws if the supplier box is not numeric, and then the view
            ' is not shown.
            DeclaracaoImportacaoAdicaoItensView.CarregarDadosCabecalho(CInt(lblCodigo.Text), txtNumeroDI.Text, CInt(txtFornecedor.Text), lblFornecedor.Text, txtDataRegistro.Text, 0)

            Centra_Detalhamento(DeclaracaoImportacaoAdicaoItensView, 4)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' This button needs no saved code. After the import view is shown, Localizar reloads whatever
    ''' Codigo_Pesquisado holds and does nothing when it is 0.
    ''' </summary>
    Private Sub OnBtnImportarDIClick(sender As Object, e As EventArgs) Handles btnImportarDI.Click
        Centra_Detalhamento(DeclaracaoImportacaoImportarView, 4)
        Localizar()
    End Sub

    Private Sub OnBtnVisualizarDIClick(sender As Object, e As EventArgs) Handles btnVisualizarDI.Click
        Try
            If Not IsNumeric(lblCodigo.Text) Then
                Exit Sub
            End If

            ' Relatorio picks the report by its argument: 0 here for the DI, 1 in the NF-e handler
            ' below.
            Relatorio(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub OnBtnVisualizarNFeClick(sender As Object, e As EventArgs) Handles OnBtnVisualizarNFe.Click
        Try
            If Not IsNumeric(lblCodigo.Text) Then
                Exit Sub
            End If

            Relatorio(1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in this last field works as a save-and-continue shortcut. Ctrl combinations are
    ''' ignored, and SuppressKeyPress keeps the Enter from being typed into the box.
    ''' </summary>
    Private Sub OnLastTxtKeyDown(sender As Object, e As KeyEventArgs) Handles txtInformacaoComplementar.KeyDown
        Try
            If e.Modifiers = Keys.Control Then
                Exit Sub
            End If

            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True

                ' With no code yet the record is new, so it is saved without asking. If the code
                ' is still not numeric afterwards the save failed and the flow stops. For an
                ' existing record, saving is offered only when the X_ALTERAR permission field is
                ' True and btnEditar is disabled, and that prompt defaults to No.
                If Not IsNumeric(lblCodigo.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lblCodigo.Text) Then
                        Exit Sub
                    End If
                ElseIf recordSetPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btnEditar.Enabled AndAlso MsgBox("Salvar Registro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                        If Not Gravar(0) Then
                            Exit Sub
                        End If
                    End If
                End If

                ' The additions prompt appears only when btnSalvar is disabled after the save
                ' step. The additions handler is then called directly, with this key event as its
                ' argument.
                If Not btnSalvar.Enabled AndAlso MsgBox("Deseja Informar as Adições?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                    OnBtnAdicoesClick(Me, e)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "DEPENDENCIAS / IMAGENS"

    ''' <summary>
    ''' The view model is created first because Gravar, Localizar and OnBtnGerarNotaClick all call
    ''' it; the toolbar images are loaded after it.
    ''' </summary>
    Private Sub InitializeDependencies()

        viewModel = New Sistema.ViewModels.DeclaracaoImportacaoViewModel()

        LoadImages()

    End Sub

    Private Sub LoadImages()
        Try

            menu.ImageList = frm_Principal.img_Menus

            ' Each button takes a fixed index into the shared frm_Principal.img_Menus list, and
            ' the indexes are not consecutive. Index 61 means the list must hold at least 62
            ' images. A missing index throws into the Catch, and the buttons after it get no
            ' image.
            btnNovo.Image = frm_Principal.img_Menus.Images(0)
            btnEditar.Image = frm_Principal.img_Menus.Images(1)
            btnExcluir.Image = frm_Principal.img_Menus.Images(2)
            btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
            btnImprimir.Image = frm_Principal.img_Menus.Images(4)
            btnSalvar.Image = frm_Principal.img_Menus.Images(5)
            btnCancelar.Image = frm_Principal.img_Menus.Images(6)
            btnInformacao.Image = frm_Principal.img_Menus.Images(8)
            btnDetalhamento.Image = frm_Principal.img_Menus.Images(10)
            btnGerarNota.Image = frm_Principal.img_Menus.Images(21)
            btnCopiar.Image = frm_Principal.img_Menus.Images(31)
            btnVisualiza.Image = frm_Principal.img_Menus.Images(61)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "BOTÕES"


    ''' <summary>
    '''     BOTÃO NOVO
    ''' </summary>
    Private Sub Novo(comando As Byte)
        ' comando 0 is the interactive path: it stops if btnNovo is disabled and offers to save
        ' pending edits first. Any other value skips both checks and goes straight to Type_Cast
        ' and ControlaBotoes(1).
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If comando = 0 Then
                If Not btnNovo.Enabled Then
                    Exit Sub
                End If
                If Not btnEditar.Enabled Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        If Not Gravar(0) Then
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Cancelar runs the same Type_Cast and ControlaBotoes(1) pair when no saved code
            ' exists.
            Type_Cast(Me)

            ControlaBotoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    '''     BOTÃO SALVAR
    ''' </summary>
    Private Function Gravar(comando As Byte) As Boolean
        ' Returns False at once when btnSalvar is disabled, and callers use that result to stop.
        ' Each failing required field is flagged through Provider_Erro while checking goes on, so
        ' every missing field is marked in one pass. Verifica_ErrorProvider then decides whether
        ' any flag is set.
        Try
            If Not btnSalvar.Enabled Then
                Return False
            End If

            ' A Tab keystroke is queued to move focus off the current field before the values are
            ' read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            If Not IsNumeric(txtFornecedor.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtFornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txtFilial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtFilial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txtStatus.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtStatus, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txtUfDesembaraco.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtUfDesembaraco, "Código da UF de Desembaraço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If String.IsNullOrWhiteSpace(Trim(txtNumeroDI.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtNumeroDI, "Número da DI é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If String.IsNullOrWhiteSpace(Trim(txtDataRegistro.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtDataRegistro, "Data Registro é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If String.IsNullOrWhiteSpace(Trim(txtLocalDesembaraco.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtLocalDesembaraco, "Local Desembaraço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If String.IsNullOrWhiteSpace(Trim(txtDataDesembaraco.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtDataDesembaraco, "Data Desembaraço é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If cmbViaTransporte.SelectedIndex < 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, cmbViaTransporte, "Via de Transporte Int. é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' AFRMM and Adquirente are required only while their boxes are enabled; a disabled box
            ' may stay empty.
            If txtValorAfrmm.Enabled AndAlso String.IsNullOrWhiteSpace(Trim(txtValorAfrmm.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtValorAfrmm, "Valor AFRMM é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If cmbFormaImportacao.SelectedIndex < 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, cmbFormaImportacao, "Forma de Importação é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If txtAdquirente.Enabled AndAlso String.IsNullOrWhiteSpace(Trim(txtAdquirente.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtAdquirente, "Adquirente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não foram válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Return False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()
            Loading_Inicia(False)

            Dim model As New DeclaracaoImportacaoModel

            ' A numeric lblCodigo means an existing record, so its id goes into the model.
            ' Otherwise id keeps its default, and the value CriarDeclaracao returns becomes the
            ' record's code.
            If IsNumeric(lblCodigo.Text) Then
                model.id = CInt(lblCodigo.Text)
            End If
            model.cdFornecedor = CInt(txtFornecedor.Text)

            ' Optional codes and amounts are set only when their box is not blank; otherwise the
            ' model's default stays. Localizar writes codes back only when they are above 0, so a
            ' blank code stays blank after reload.
            If Not String.IsNullOrWhiteSpace(txtTransportador.Text) Then
                model.cdTransportador = CInt(txtTransportador.Text)
            End If

            model.cdFilial = CInt(txtFilial.Text)
            model.cdStatus = CInt(txtStatus.Text)
            model.cdUfDesembaraco = CInt(txtUfDesembaraco.Text)
            model.nrDi = txtNumeroDI.Text
            ' Dates are parsed with the pt-BR culture (day before month). Localizar writes them
            ' back with the current culture's short "d" pattern.
            model.dtRegistro = Date.Parse(txtDataRegistro.Text, New CultureInfo("pt-BR"))
            model.dsLocalDesembaraco = txtLocalDesembaraco.Text
            model.dtDesembaraco = Date.Parse(txtDataDesembaraco.Text, New CultureInfo("pt-BR"))
            ' Via de transporte and forma de importação are stored as the combo's SelectedIndex.
            ' The order of items in each combo therefore defines the stored number, and Localizar
            ' restores them by the same index.
            model.nrViaTransporte = cmbViaTransporte.SelectedIndex

            If Not String.IsNullOrWhiteSpace(txtValorAfrmm.Text) Then
                ' Decimal.Parse uses the current culture, unlike the dates. Text that does not
                ' parse throws into the Catch, and Gravar returns False without saving.
                model.vlAdicionalFrete = Decimal.Parse(txtValorAfrmm.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtValorSiscomex.Text) Then
                model.vlSiscomex = Decimal.Parse(txtValorSiscomex.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtValorFrete.Text) Then
                model.vlFrete = Decimal.Parse(txtValorFrete.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtValorSeguro.Text) Then
                model.vlSeguro = Decimal.Parse(txtValorSeguro.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtPesoBruto.Text) Then
                model.vlPesoBruto = Decimal.Parse(txtPesoBruto.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtPesoLiquido.Text) Then
                model.vlPesoLiquido = Decimal.Parse(txtPesoLiquido.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtTaxas.Text) Then
                model.vlTaxas = Decimal.Parse(txtTaxas.Text)
            End If

            model.nrFormaImportacao = cmbFormaImportacao.SelectedIndex

            If Not String.IsNullOrWhiteSpace(txtAdquirente.Text) Then
                model.cdAdquirente = CInt(txtAdquirente.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtMoeda.Text) Then
                model.cdMoeda = CInt(txtMoeda.Text)
            End If

            model.dsInformacaoComplementar = txtInformacaoComplementar.Text

            Dim id As Integer = viewModel.CriarDeclaracao(model)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Only a new record takes the returned id into lblCodigo; an existing record keeps its
            ' label. Either way, Codigo_Pesquisado gets the returned id so that Localizar reloads
            ' the stored record.
            If Not IsNumeric(lblCodigo.Text) Then
                lblCodigo.Text = id
            End If

            Codigo_Pesquisado = id

            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

            Return True

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

        Return False
    End Function

    ''' <summary>
    '''     BOTÃO LOCALIZAR
    ''' </summary>
    Public Sub Localizar()
        Try
            ' Codigo_Pesquisado is the shared key set by Gravar, Cancelar, the note handler and
            ' the discard paths. A value of 0 means there is nothing to load.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Type_Cast runs before the fetch. The fields are filled only when ObterDeclaracao
            ' returns a model, but ControlaBotoes(4) runs in both cases.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim model As DeclaracaoImportacaoModel = viewModel.ObterDeclaracao(CInt(Codigo_Pesquisado))

            If model IsNot Nothing Then

                txtCodigo.Text = model.id
                lblCodigo.Text = model.id
                txtFornecedor.Text = model.cdFornecedor
                lblFornecedor.Text = model.dsFornecedor

                ' Transportador, UF, Adquirente and Moeda codes are written only when above 0,
                ' matching Gravar, which leaves them unset when blank. Their description labels
                ' are assigned regardless, except the UF label, which needs non-blank text.
                If model.cdTransportador > 0 Then
                    txtTransportador.Text = model.cdTransportador
                End If
                lblTransportador.Text = model.dsTransportador

                txtFilial.Text = model.cdFilial
                lblFilial.Text = model.dsFilial

                txtStatus.Text = model.cdStatus
                lblStatus.Text = model.dsStatus

                txtNumeroDI.Text = model.nrDi
                txtDataRegistro.Text = model.dtRegistro.ToString("d")
                txtLocalDesembaraco.Text = model.dsLocalDesembaraco

                If model.cdUfDesembaraco > 0 Then
                    txtUfDesembaraco.Text = model.cdUfDesembaraco
                End If

                If Not String.IsNullOrWhiteSpace(model.dsUfDesembaraco) Then
                    lblUfDesembaraco.Text = model.dsUfDesembaraco
                End If

                ' Date.MinValue is treated as no desembaraço date, so the box keeps whatever
                ' Type_Cast left there.
                If model.dtDesembaraco <> Date.MinValue Then
                    txtDataDesembaraco.Text = model.dtDesembaraco.ToString("d")
                End If

                ' Amounts are written as plain Decimal text, so a zero shows as 0. The next save
                ' then parses it back to 0 rather than skipping a blank box.
                cmbViaTransporte.SelectedIndex = model.nrViaTransporte
                txtValorAfrmm.Text = model.vlAdicionalFrete
                txtValorSiscomex.Text = model.vlSiscomex
                txtValorFrete.Text = model.vlFrete
                txtValorSeguro.Text = model.vlSeguro
                txtPesoLiquido.Text = model.vlPesoLiquido
                txtPesoBruto.Text = model.vlPesoBruto
                txtTaxas.Text = model.vlTaxas
                cmbFormaImportacao.SelectedIndex = model.nrFormaImportacao

                If model.cdAdquirente > 0 Then
                    txtAdquirente.Text = model.cdAdquirente
                End If
                lblAdquirente.Text = model.dsAdquirente

                If model.cdMoeda > 0 Then
                    txtMoeda.Text = model.cdMoeda
                End If
                lblMoeda.Text = model.dsMoeda


                lblUsuario.Text = model.dsUsuario
                ' Audit timestamps use a fixed day/month/year 24-hour pattern, unlike the
                ' culture-dependent "d" used for the data dates.
                lblDataCadastro.Text = model.dtCadastro.ToString("dd/MM/yyyy HH:mm:ss")
                lblUsuarioAtualizou.Text = model.dsUsuarioAt
                lblDataAtualizacao.Text = model.dtAtualizacao.ToString("dd/MM/yyyy HH:mm:ss")

                txtInformacaoComplementar.Text = model.dsInformacaoComplementar
            End If

            ControlaBotoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            Loading_Fim(False)
        End Try
    End Sub

    ''' <summary>
    '''     BOTÃO CANCELAR
    ''' </summary>
    Private Sub Cancelar()
        Try
            ' Cancelling a saved record discards the edits by reloading it from storage. With no
            ' saved code, the form returns to the same state Novo sets up.
            If IsNumeric(lblCodigo.Text) Then
                Codigo_Pesquisado = lblCodigo.Text
                Localizar()
            Else
                Type_Cast(Me)
                ControlaBotoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
