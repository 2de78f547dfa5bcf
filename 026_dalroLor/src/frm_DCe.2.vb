' Drives the DCe record form: it finds the signing certificate, sends or cancels the electronic
' declaration through the communication service, and copies the returned status into the form and
' the TBL_DCE row. It also links keyboard shortcuts and toolbar buttons to the record actions.
' Toolbar buttons do not act directly: they send the configured shortcut key, so frm_DCe_KeyDown
' is the one dispatcher. Variaveis.Codigo_Pesquisado picks the record that transmission,
' cancellation and Localizar work on, and lblCod holds the saved record code. The services built
' in the Load handler must exist before any transmission, cancellation or print runs.
Imports System.Security.Cryptography.X509Certificates
Imports ADODB
Imports Newtonsoft.Json
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.DCe
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Faturamento.DCe
Imports Mivorio.Empresarial.Negocios.Unimake.Nfe.DTo
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports System.Windows.Forms.VisualStyles
Imports System.Xml

Partial Public Class frm_DCe
    Inherits System.Windows.Forms.Form

#Region " Variaveis e Instâncias Globais "

#End Region

#Region " Funções/Sub-Rotinas "

    ''' <summary>
    ''' Returns the signing certificate, or Nothing after a message or a logged error, so every
    ''' caller must stop on Nothing. When the central certificate service is in use, it supplies the
    ''' certificate. Otherwise the name kept in Variaveis.Ds_Nome_Certificado is matched against the
    ''' current user's personal store.
    ''' </summary>
    Private Function ObterCertificado() As X509Certificate2
        Try
            Dim Rotinas As New nfe
            Dim Certificado_Digital As X509Certificate2 = Nothing

            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados Then
                Certificado_Digital = Variaveis.CentralCertificadosServico.ObterCertificadoParaAssinatura()
            Else
                ' An empty stored name is filled once from Busca_Nome_X509 and kept in Variaveis,
                ' so later calls skip that lookup. If the lookup also gives an empty name, the
                ' function returns Nothing without showing a message.
                If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                    Variaveis.Ds_Nome_Certificado = Rotinas.Busca_Nome_X509()
                    If Trim(Variaveis.Ds_Nome_Certificado) = "" Then Return Nothing
                End If

                Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
                store.Open(OpenFlags.ReadOnly)

                ' Matching ignores case and is partial: the upper-cased term may appear anywhere
                ' in the subject or the serial number. The first certificate in store order that
                ' matches is used, so a term found in several subjects selects whichever comes
                ' first.
                Dim Certificado_Buscar As String = Variaveis.Ds_Nome_Certificado.ToUpper.Trim

                For Each item As X509Certificate2 In store.Certificates
                    If (item.Subject.ToUpper.Contains(Certificado_Buscar)) OrElse (item.SerialNumber.ToUpper.Contains(Certificado_Buscar)) Then
                        Certificado_Digital = item
                        Exit For
                    End If
                Next

                store.Close()
            End If

            ' Both branches reach this check, so the message covers a central service that returns
            ' Nothing as well as a store with no match.
            If Certificado_Digital Is Nothing Then
                MsgBox("Nenhum certificado digital válido foi encontrado para a transmissão.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Return Nothing
            End If

            Return Certificado_Digital
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sends the record selected by Variaveis.Codigo_Pesquisado. The certificate is checked first,
    ''' so nothing is sent or written when none is found. DocumentoFatura runs next, and only then
    ''' is the DCe read and its XML built as an "Envio" document with an empty protocol and
    ''' justification.
    ''' </summary>
    Private Sub DocumentoDce()
        Try
            Dim certificado = ObterCertificado()
            If certificado Is Nothing Then Exit Sub
            DocumentoFatura()

            Dim dceFaturamento As Dce = _faturamentoRepositorio.ObterDce(Variaveis.Codigo_Pesquisado)

            ' When no DCe exists for the code, nothing happens and no message is shown.
            ' Loading_Inicia starts only inside this branch, which keeps it paired with the
            ' Loading_Fim below.
            If dceFaturamento IsNot Nothing Then
                Call Loading_Inicia(False)
                Dim xml As String
                xml = _dceComunicacaoServico.GerarXmlDce(dceFaturamento.NumeroChaveDce, Variaveis.Codigo_Pesquisado, "Envio", "", "", 1)

                Dim iteracao As RetornoIteracaoDceDTo = _dceComunicacaoServico.TransmitirDce(certificado, Variaveis.Codigo_Pesquisado, xml, dceFaturamento.NumeroChaveDce)

                ' Only status 100 is treated as authorized: the launch and DCe statuses change,
                ' TBL_DCE gets the Autorizada code, and printing starts. Any other status marks
                ' the launch Finalizado, writes that code to TBL_DCE and shows the returned code
                ' and reason.
                If iteracao.CStat = 100 Then
                    Call AtualizarStatusLancamento(EStatusLancamento.Autorizada)
                    Call AtualizarStatusDce(EStatusNfe.Autorizada, $"{iteracao.CStat} - {iteracao.XMotivo}")
                    ' CD_STATUS stores the EStatusLancamento value as an integer, the same number
                    ' AtualizarStatusLancamento puts in edStatus.
                    Call _contexto.ExecutarComando($"UPDATE TBL_DCE SET CD_STATUS = {CInt(EStatusLancamento.Autorizada)} WHERE CD_LANCAMENTO = {dceFaturamento.Codigo}")
                    MsgBox("DCe Autorizada com Sucesso!" & vbNewLine & $"{iteracao.CStat} - {iteracao.XMotivo}", vbInformation, My.Application.Info.Title)
                    Call Relatorio()
                Else
                    Call AtualizarStatusLancamento(EStatusLancamento.Finalizado)
                    Call _contexto.ExecutarComando($"UPDATE TBL_DCE SET CD_STATUS = {CInt(EStatusLancamento.Finalizado)} WHERE CD_LANCAMENTO = {dceFaturamento.Codigo}")
                    MsgBox("Falha na Autorização da DCe:" & vbNewLine & $"{iteracao.CStat} - {iteracao.XMotivo}", vbExclamation, My.Application.Info.Title)
                End If

                ' Reloads the record after the status writes, so the screen fields match the
                ' stored row.
                Call Localizar()
                Call Loading_Fim(False)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Cancels the selected DCe, and a non-blank protocol number decides the path. With a protocol,
    ''' the cancellation goes to the tax authority and counts as done only if the reply is 135 or
    ''' 101. Without one, the cancellation is local only and needs the user's confirmation. Both
    ''' successful paths then write the Cancelado code to TBL_DCE and to the launch status.
    ''' </summary>
    Private Sub DocumentoCancela()
        Try
            Dim dceFaturamento As Dce = _faturamentoRepositorio.ObterDce(Variaveis.Codigo_Pesquisado)
            If dceFaturamento Is Nothing Then Exit Sub

            Dim ehHomologada As Boolean = (dceFaturamento.NumeroProtocoloDce IsNot Nothing AndAlso dceFaturamento.NumeroProtocoloDce.Trim() <> "")

            ' The justification is checked before the loading indicator starts, so leaving here
            ' needs no Loading_Fim. Text of 14 characters or fewer, counting untrimmed spaces, is
            ' refused, as is blank text.
            Dim justificativa As String = InputBox("Informe a justificativa do cancelamento (mínimo 15 caracteres):", "Cancelamento DCe")
            If String.IsNullOrWhiteSpace(justificativa) OrElse justificativa.Length < 15 Then
                MsgBox("Justificativa inválida ou muito curta!", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            If ehHomologada Then
                Dim certificado = ObterCertificado()
                ' Every exit after Loading_Inicia calls Loading_Fim first, so the indicator is not
                ' left running.
                If certificado Is Nothing Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Built as a "Cancelamento" document that carries the stored protocol and the
                ' user's justification.
                Dim xmlCancelamento = _dceComunicacaoServico.GerarXmlDce(dceFaturamento.NumeroChaveDce, Variaveis.Codigo_Pesquisado, "Cancelamento", dceFaturamento.NumeroProtocoloDce, justificativa, 1)

                Dim iteracaoCancel As RetornoIteracaoDceDTo = _dceComunicacaoServico.CancelarDce(certificado, xmlCancelamento, Variaveis.Codigo_Pesquisado, dceFaturamento.NumeroChaveDce)
                If iteracaoCancel.CStat = 135 OrElse iteracaoCancel.CStat = 101 Then
                    Call AtualizarStatusDce(EStatusNfe.Cancelada, $"{iteracaoCancel.CStat} - {iteracaoCancel.XMotivo}")
                    MsgBox("Cancelamento Homologado pela SEFAZ!" & vbNewLine & $"{iteracaoCancel.CStat} - {iteracaoCancel.XMotivo}", vbInformation, My.Application.Info.Title)
                Else
                    ' A refused cancellation leaves the database row and both status fields
                    ' unchanged.
                    MsgBox("Falha no cancelamento da DCe:" & vbNewLine & $"{iteracaoCancel.CStat} - {iteracaoCancel.XMotivo}", vbExclamation, My.Application.Info.Title)
                    Call Loading_Fim(False)
                    Exit Sub
                End If
            Else
                ' vbDefaultButton2 makes No the default answer, so pressing Enter keeps the
                ' document.
                Dim confirmaCancelar = MsgBox("Este documento não possui protocolo na SEFAZ (Rejeitado ou não transmitido). O cancelamento será feito apenas no lançamento. Confirmar?", vbCritical + vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
                If confirmaCancelar = vbNo Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                Call AtualizarStatusDce(EStatusNfe.Cancelada, "Cancelado Internamente (Sem Protocolo)")
            End If

            ' This update uses the code shown in lblCod, while the DCe was read through
            ' Variaveis.Codigo_Pesquisado, so both must refer to the same record.
            Call _contexto.ExecutarComando($"UPDATE TBL_DCE SET CD_STATUS = {CInt(EStatusLancamento.Cancelado)} WHERE CD_LANCAMENTO = {lblCod.Text}")
            Call AtualizarStatusLancamento(EStatusLancamento.Cancelado)

            Call Loading_Fim(False)
            Call Localizar()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps _statusLancamento and the edStatus text in step. It then calls edStatus_Validating
    ''' directly with a new CancelEventArgs, so the same handling runs as when the user leaves the
    ''' field. The Cancel flag that handler may set is not read.
    ''' </summary>
    Private Sub AtualizarStatusLancamento(novoStatus As EStatusLancamento)
        Try
            Me._statusLancamento = novoStatus
            Dim e As New ComponentModel.CancelEventArgs
            ' edStatus shows the enum's numeric value rather than its name.
            Me.edStatus.Text = CInt(novoStatus)
            Call edStatus_Validating(edStatus, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Changes only the field and the status text box; nothing reaches the database here, so
    ''' callers write TBL_DCE themselves.
    ''' </summary>
    Private Sub AtualizarStatusDce(novoStatus As EStatusNfe, mensagem As String)
        Try
            Me._statusDce = novoStatus
            Me.txtStatusDCE.Text = mensagem
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the DACE for the current record. An unsaved record (lblCod not numeric) is saved
    ''' first, and printing stops if saving gave no code. After the print settings form, an
    ''' Imp_Estilo of 0 ends without printing. Otherwise the service fills TMP_DCE_IMPRESSAO, and
    ''' the report filter limits it to this launch and the current user.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lblCod.Text) Then
                Call Gravar()
                If Not IsNumeric(lblCod.Text) Then Exit Sub
            End If
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            If Imp_Estilo = 0 Then Exit Sub
            Call _dceComunicacaoServico.PrepararDadosImpressaoDace(lblCod.Text)
            Variaveis.frm_Chamou = Me.Name
            ' lblCod.Text is numeric at this point, so it is joined straight into the selection
            ' formula. For example, launch 42 and user 7 give {TMP_DCE_IMPRESSAO.CD_LANCAMENTO} =
            ' 42 AND {TMP_DCE_IMPRESSAO.CD_USUARIO} = 7.
            Variaveis.Ds_Formula_Relatorio = "{TMP_DCE_IMPRESSAO.CD_LANCAMENTO} = " & lblCod.Text & " AND {TMP_DCE_IMPRESSAO.CD_USUARIO} = " & Variaveis.Codigo_Usuario
            Call Centra_Relatorio("rel_DACE.lay", "DECLARAÇÃO AUXILIAR DE CONTEÚDO ELETRÔNICA", "DACE", Nothing, "", 0)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Form "

    ''' <summary>
    ''' Builds the context and services before any other setup, because Novo and every later action
    ''' use them. The repository and the entity lookup share one BancoContexto from the IoC kernel.
    ''' The communication service is tied to the current company, branch and user.
    ''' </summary>
    Private Sub frm_DCe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _faturamentoRepositorio = New BuscaFaturamentoServico(_contexto)
            _dceComunicacaoServico = New DCeComunicacaoServico(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario)
            _entidadeSerivco = New BuscaEntidadeServico(_contexto)

            Call GetPermissaoUser()
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call CarregaImagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            ' Starts the form in the same state the new-record shortcut produces.
            Call Novo(0)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches the configurable shortcut keys held in Variaveis, and each branch fires only when
    ''' Shift is not held. Toolbar buttons reach these branches by sending the same key, so anything
    ''' added here applies to both the keyboard and the buttons. e.Handled stays False in every
    ''' branch.
    ''' </summary>
    Private Sub frm_DCe_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo AndAlso e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txtCodigo.Enabled = True Then txtCodigo.Focus()

            ElseIf e.KeyCode = Variaveis.Cd_Salvar AndAlso e.Shift = False Then
                e.Handled = False
                Call Gravar()

            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Variaveis.Cd_Pesquisar AndAlso e.Shift = False Then
                e.Handled = False
                ' The search opens only when the main form's ErrorProvider shows no pending error
                ' on this form. frm_Nome names the requesting form, and Localizar runs right after
                ' the search call.
                If Not Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Variaveis.frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqDce, "frm_DCe", False, False)
                    Call Localizar()
                End If

            ElseIf e.KeyCode = Variaveis.Cd_Imprimir AndAlso e.Shift = False Then
                e.Handled = False

            ElseIf e.KeyCode = Variaveis.Cd_Editar AndAlso e.Shift = False Then
                ' Before Alterar, a saved record is reloaded by copying lblCod into
                ' Variaveis.Codigo_Pesquisado, so editing starts from the stored values. For an
                ' unsaved record, Alterar runs without the reload.
                e.Handled = False
                If IsNumeric(lblCod.Text) Then
                    Variaveis.Codigo_Pesquisado = lblCod.Text
                    Call Localizar()
                End If
                Call Alterar()

            ElseIf e.KeyCode = Variaveis.Cd_Excluir AndAlso e.Shift = False Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Variaveis.Cd_Cancelar AndAlso e.Shift = False Then
                e.Handled = False
                If txtCodigo.Enabled = True Then txtCodigo.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Variaveis.Cd_InfoTab AndAlso e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_DCE", "SEL_DCE")

            ElseIf e.KeyCode = Variaveis.Cd_Sair AndAlso e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_DCe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Botões "

    ''' <summary>
    ''' Opens the item detail for this DCe. A record with no code is saved first, and the action
    ''' stops if saving fails. When the user may change records and the edit button is disabled, the
    ''' user is asked whether to save first. Afterwards the record is reloaded, so changes made in
    ''' the detail form show here.
    ''' </summary>
    Private Sub btnDetalhamentoItens_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoItens.Click
        Dim Cod As Long
        Try
            If Not IsNumeric(Me.lblCod.Text) Then
                Call Gravar()
                If Not IsNumeric(Me.lblCod.Text) Then Exit Sub
            Else
                ' A disabled btnEditar is taken to mean the form is already being edited.
                ' X_ALTERAR is read from the user's permission recordset.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Me.btnEditar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar()
                End If
            End If

            Call Centra_Detalhamento(frm_DCe_Itens, Cod)

            Variaveis.Codigo_Pesquisado = Me.lblCod.Text
            Call Localizar()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same save, open and reload sequence as the item detail, this time for the
    ''' authorized people list.
    ''' </summary>
    Private Sub PessoasAutorizadasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PessoasAutorizadasToolStripMenuItem.Click
        Dim Cod As Long

        Try
            If Not IsNumeric(Me.lblCod.Text) Then
                Call Gravar()
                If Not IsNumeric(Me.lblCod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Me.btnEditar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar()
                End If
            End If

            Call Centra_Detalhamento(frm_DCe_Entidades_Autorizadas, Cod)

            Variaveis.Codigo_Pesquisado = Me.lblCod.Text
            Call Localizar()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Clicks go through frm_DCe_KeyDown by sending the configured key. Busca_Descricao_Tecla's
    ''' description is wrapped in braces for SendKeys, so a description F2 becomes {F2}.
    ''' </summary>
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Try
            ' frm_Chamou is set here before the key is sent, because the search branch of the key
            ' handler sets only frm_Nome.
            Variaveis.frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnSair_Click(sender As Object, e As EventArgs)
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnCliente_Click(sender As Object, e As EventArgs) Handles btnCliente.Click
        Try
            ' The _Cliente suffix tells this request apart from the transporter search, which
            ' opens the same entity search form with a _Transportador suffix.
            Variaveis.frm_Nome = Me.Name & "_Cliente"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnTransportador_Click(sender As Object, e As EventArgs) Handles btnTransportador.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Transportador"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnCopiar_Click(sender As Object, e As EventArgs) Handles btnCopiar.Click
        ' Calls CopiarRegistro directly instead of sending a shortcut key, so this action has no
        ' keyboard path through frm_DCe_KeyDown.
        Call CopiarRegistro()
    End Sub

    Private Sub btnSerieDCe_Click(sender As Object, e As EventArgs) Handles btnSerieDCe.Click
        Try
            ' frm_Nome carries this form's name into the branch series search, in the same way the
            ' DCe search does.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
