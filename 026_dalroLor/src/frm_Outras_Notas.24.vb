' Runs the transmission of a manually entered fiscal note and handles this form's related field
' events. The main path saves the record if needed, may ask for a return reason, transmits, and
' then runs follow-up steps that depend on the resulting status. A second path queries a note's
' status at the web service, using the NFCom or NF-e routine depending on the series, and then
' reloads the record. The form-level `lbl_Cod.Text` holds the saved note code, and most handlers
' stop when it is not numeric. Before child forms open, `frm_Nome` or `frm_Chamou` is set to this
' form's name.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamentos
Imports Mivorio.Empresarial.Entities.Faturamentos.Utilitarios.Classes
Imports Mivorio.Empresarial.Negocios.Faturamento.NFCom
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaFiscal.Modelos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Componentes
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Modelos
Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves, validates and transmits the current note. The save step runs first, so `lbl_Cod.Text`
    ''' is numeric before the reason lookup and the transmission. When the status starts with "100",
    ''' it can also open the account-transfer window.
    ''' </summary>
    Private Sub TransmitirNota()
        Try

            ' Hiding the button blocks a second click while work is in progress. Every early exit
            ' below, and the Catch, makes it visible again.
            btn_NFE.Visible = False

            ' An unsaved record is saved first. If the code is still not numeric afterwards, the
            ' save did not complete, so transmission is abandoned.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    btn_NFE.Visible = True
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    Else
                        btn_NFE.Visible = True
                        Exit Sub
                    End If
                End If
            End If

            Dim motivoTransacaoDevolucao As String = ""

            ' A False result from this check ends transmission before any reason prompt or web
            ' call.
            If ValidaRegistroRotinaArmamento() = False Then
                btn_NFE.Visible = True
                Exit Sub
            End If

            If IsNumeric(lbl_Cod.Text) Then
                ' Reads any reason already stored for this note, so a note that already has one is
                ' not prompted again.
                motivoTransacaoDevolucao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MOTIVO_DEVOLUCAO", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & lbl_Cod.Text, "", "")
            End If

            ' `AndAlso` short-circuits, so the document-type flag is queried only when no reason
            ' is stored and the type code is numeric.
            If Trim(motivoTransacaoDevolucao) = "" AndAlso IsNumeric(txt_TipoDoc.Text) AndAlso CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_OBRIGATORIO_INSERIR_MOTIVO_DEVOLUCAO", "SEL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & txt_TipoDoc.Text, "", "")) Then

                ' The suffix distinguishes this call from other uses of the reason search form.
                ' `Ds_Motivo_Devolucao` is read straight after the form closes, so whatever the
                ' form leaves there decides whether transmission continues.
                Variaveis.frm_Nome = Me.Name & "_Devolucao"

                Centra_Pesquisa_Sem_Maximizar(frm_PesqNFe_Motivos_Cancelamento)

                If Trim(Ds_Motivo_Devolucao) = "" Then
                    MsgBox("O Tipo de Documento Exige que Seja Informado um Motivo!", vbExclamation, My.Application.Info.Title)
                    btn_NFE.Visible = True
                    Exit Sub
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Motivo ."
                    Application.DoEvents()

                    ' Single quotes in the reason are doubled before the value is embedded in the
                    ' SQL literal. For example, d'agua becomes d''agua.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_MOTIVO_DEVOLUCAO = '" & Replace(Ds_Motivo_Devolucao, "'", "''") & "' " &
                                              "WHERE CD_NOTA = " & lbl_Cod.Text &
                                              "",, -1)

                    ' Runs right after the update, using the same row filter. Keep these two calls
                    ' together when changing how the reason is stored.
                    GravarMD5(String.Format("CD_NOTA = {0}", lbl_Cod.Text), "TBL_NOTAS_EMITIDAS", "")

                End If

            End If

            ' `_statusNfe` is read after this call, so the EDoc and sales-note steps depend on the
            ' status this call leaves behind.
            Documento_NFE()

            ' If `dadosIntegracao` is Nothing, the null-conditional yields Nothing rather than
            ' True, so the EDoc upload is skipped.
            If dadosIntegracao?.integrarAutomaticamente = True AndAlso _statusNfe = EStatusNfe.Autorizada Then

                Loading_Inicia(False)

                frm_Principal.st_Status.Text = "Aguarde... Enviado arquivos do EDoc."
                Application.DoEvents()

                EnviarEDoc()

                frm_Principal.st_Status.Text = "Pronto"

                Loading_Fim(False)

            End If


            ' A sales note is offered only when the document type has the flag set and the entry
            ' status is `EmiteECCF_FiscalizaCFID`.
            If _outrasNotasRepositorio.BuscarTipoDocumento(CInt(txt_TipoDoc.Text)).GeraNotaVendaProdutoIndustrializado AndAlso _statusLancamento = EStatusLancamento.EmiteECCF_FiscalizaCFID Then
                ExibirGeracaoNotaVenda()
            End If

            ' The button comes back before the order-status update and the optional transfer
            ' window. An error in those steps is still caught below.
            btn_NFE.Visible = True

            AtualizarStatusOrdensCompraFaturamentoNota()

            ' Only the first three characters of the status text are compared, so "100" matches
            ' whatever description follows it.
            If Mid(ed_Status_NFE.Text, 1, 3) = "100" Then

                ' The transfer window opens only when the combo index is 6 and the finality field
                ' also holds 6.
                If cmbTipoNotaFinalidade.SelectedIndex = 6 AndAlso CDbl(txt_Finalidade_NFe.Text) = 6 Then
                    'SelectedIndex = 6 efetua lançamento de transferencia entre contas corrente 
                    If Not IsNumeric(lbl_Cod.Text) Then
                        ' Jumps to `Sair`, which sits just before the Catch, so the method ends
                        ' the same way as `Exit Sub`.
                        GoTo Sair
                    End If

                    frm_Nome = Me.Name
                    ' The note code is handed to the transfer form through its property before the
                    ' form is shown.
                    frm_Financeiro_Conta_Corrente_Transferencias.CodigoNota = txt_Codigo.Text
                    CentraMDIFilho(frm_Principal, frm_Financeiro_Conta_Corrente_Transferencias, 0)

                End If

            End If

            Exit Sub
Sair:
        Catch ex As Exception
            btn_NFE.Visible = True

            ' The quick-return error handler runs before the generic error report for every
            ' exception in this method.
            TrataErroDevolucaoRapida(ex)

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the access key on the clipboard and then opens the NF-e query form. An empty key does
    ''' nothing.
    ''' </summary>
    Private Sub btn_ConsultaNFE_Click(sender As Object, e As EventArgs) Handles btn_ConsultaNFE.Click
        Try
            If Trim(ed_NFE.Text) = "" Then
                Exit Sub
            End If

            frm_Nome = Me.Name
            Clipboard.SetText(ed_NFE.Text)
            Centra_Pesquisa(frm_Nfe_Consulta, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Queries the status of the saved note at the web service, after the duplicate-key checks, and
    ''' then reloads the form.
    ''' </summary>
    Private Sub btn_Consulta_ReciboNFE_Click(sender As Object, e As EventArgs) Handles btn_Consulta_ReciboNFE.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' If this helper returns True, the query stops there.
            If Exibe_Lancamentos_Chave_Duplicada(ed_NFE.Text, CInt(lbl_Cod.Text)) Then
                Exit Sub
            End If

            ' `ToUpper` makes the match on the status description case-insensitive.
            If _statusNfe.BuscarDescricaoEnumerador().ToUpper().Contains("DUPLICIDADE") Then
                'chaves duplicada
                If Busca_Count("TBL_NOTAS_EMITIDAS", "NR_CHAVE_NFE = '" & Replace(ed_NFE.Text, "'", "''") & "'") > 1 Then
                    MsgBox("ATENÇÃO... NF-e com Status de DUPLICIDADE!" & vbCrLf &
                           "Existem mais de uma Nota Fiscal Lançada com o Número Informado!" & vbCrLf &
                           "Consulta não é Permitida.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                If Busca_Count("TBL_NOTAS_FATURAMENTO", "NR_CHAVE_NFE = '" & Replace(ed_NFE.Text, "'", "''") & "'") > 0 Then
                    MsgBox("ATENÇÃO... NF-e com Status de DUPLICIDADE!" & vbCrLf &
                           "Nota Fiscal já Lançada em Notas Fiscais de Faturamento!" & vbCrLf &
                           "Consulta não é Permitida.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            Dim nfe As New nfe

            ' The certificate name is chosen once and kept in `Ds_Nome_Certificado` for later
            ' calls. It is requested only when the certificate central is not in use. An empty
            ' choice cancels the query.
            If CentralCertificadosServico.ObterUsoCentralCertificados() = False AndAlso Trim(Ds_Nome_Certificado) = "" Then
                Ds_Nome_Certificado = nfe.Busca_Nome_X509()
                If Trim(Ds_Nome_Certificado) = "" Then
                    Exit Sub
                End If

            End If

            frm_Chamou = Me.Name

            ' Returns one Boolean per active series row that matches the series, branch and
            ' company. `FirstOrDefault` gives False when no row matches, which sends the flow to
            ' the NF-e branches.
            If _contexto.
                ExecutarComando(Of Boolean)(String.Format("Select " +
                                                          "Case When CD_SINTEGRA = 62 Then CAST(1 As BIT) Else CAST(0 As BIT) End As t1 " +
                                                          "FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " +
                                                          "WHERE CD_SERIE = {0} And " +
                                                          "CD_FILIAL = {1} And " +
                                                          "CD_EMPRESA = {2} And " +
                                                          "X_ATIVO = 1",
                                            CLng(txt_SerieNF.Text),
                                            Codigo_Filial,
                                            Codigo_Empresa)).
                FirstOrDefault Then
                Dim nfcomServico As New NFComunicacaoServico(Codigo_Empresa, Codigo_Filial)

                ' The query XML is generated before the web-service call, which comes next.
                nfcomServico.GerarXmlConsultaNfcom(pChaveNota:=ed_NFE.Text, pTpAmb:=nfe.Ambiente_NFE())
                nfe.WSConsultaNfcom(Ds_Nome_Certificado, nfe.RetornarWebServiceNfcom("NFComConsulta"), ed_NFE.Text, 0)

            ElseIf txt_Tipo_NFe.Text = "1" Or txt_Tipo_NFe.Text = "5" Then
                ' The version is the last four characters of the status-bar text. For example, a
                ' text ending in "4.00" selects the second case. Any other value matches no case,
                ' so no query is sent, but the record is still reloaded.
                Select Case Strings.Right(frm_Principal.st_Versao_NFE.Text, 4)
                    Case "1.00"
                        nfe.WS_Consulta_NFE(Ds_Nome_Certificado, nfe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), ed_NFE.Text, 0)
                    Case "3.10", "4.00"
                        nfe.WS_Consulta_NFE_3_10(Ds_Nome_Certificado, nfe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), ed_NFE.Text, 0, X_Recepcao_NFE_Eventos)
                End Select
            Else
                Select Case Strings.Right(frm_Principal.st_Versao_NFE.Text, 4)
                    Case "1.00"
                        nfe.WS_Consulta_NFE(Ds_Nome_Certificado, nfe.WS_Endereco_SCAN(txt_Tipo_NFe.Text, "NfeConsultaProtocolo"), ed_NFE.Text, 0)
                    Case "3.10", "4.00"
                        nfe.WS_Consulta_NFE_3_10(Ds_Nome_Certificado, nfe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), ed_NFE.Text, 0, X_Recepcao_NFE_Eventos)
                End Select
            End If

            ' Setting the searched code lets `Localizar` reload this same note and show its
            ' updated status.
            Codigo_Pesquisado = lbl_Cod.Text

            'Atualiza o Status da Nota
            Call Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub txt_Veiculo_GotFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.GotFocus
        Call ComFocus(Me, txt_Veiculo, "Código do Veículo.", 1)
    End Sub

    Private Sub txt_Veiculo_LostFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.LostFocus
        Call SemFocus(Me, txt_Veiculo, 1)
    End Sub

    Private Sub txt_Veiculo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        ' Every typed character passes through `Numeros`, and the result replaces the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Veiculo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Veiculo.KeyDown
        Try
            ' The configured search key opens the vehicle search, just as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Veiculo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the typed vehicle code against the active vehicles of the chosen transporter.
    ''' </summary>
    Private Sub txt_Veiculo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Veiculo.Validating
        Try
            ' The lookup is skipped when the text equals `txt_DescCampo`.
            If txt_Veiculo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' A vehicle needs a transporter. Without one, both the code and the description are
            ' cleared.
            If Not IsNumeric(txt_Transportador.Text) Then
                MsgBox("O Transportador deve ser Informado.", vbExclamation, My.Application.Info.Title)
                txt_Veiculo.Text = ""
                lbl_Veiculo.Text = ""
                Exit Sub
            End If

            If IsNumeric(txt_Veiculo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Application.DoEvents()

                ' `Rst_Pesquisa` and `TbPesquisa` refer to the same Recordset object. A
                ' client-side cursor makes ADO report a real `RecordCount`, which the check below
                ' relies on.
                Dim TbPesquisa As New Recordset
                Dim Rst_Pesquisa As Recordset

                Rst_Pesquisa = TbPesquisa
                Rst_Pesquisa.ActiveConnection = ConexaoBd.CnBanco
                Rst_Pesquisa.CursorLocation = CursorLocationEnum.adUseClient

                Dim comandoPesquisar As String = "SELECT DS_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = " & txt_Veiculo.Text & " AND (CD_TRANSPORTADOR = " & txt_Transportador.Text & ") AND (X_ATIVO = 1)"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, comandoPesquisar)
                comandoPesquisar = String.Empty

                With Rst_Pesquisa
                    ' With no match, the error icon appears and `e.Cancel` keeps focus in the
                    ' field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbPesquisa = Nothing
                Rst_Pesquisa = Nothing
            Else
                ' A non-numeric or empty entry clears the description and the error icon without a
                ' query.
                lbl_Veiculo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the vehicle search only after a transporter is filled in, telling the search form
    ''' which form called it.
    ''' </summary>
    Private Sub btn_Veiculo_Click(sender As Object, e As EventArgs)
        Try
            If Not IsNumeric(txt_Transportador.Text) Then
                MsgBox("O Transportador deve ser Informado.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub txt_QtdeVolumes_GotFocus(sender As Object, e As EventArgs) Handles txt_QtdeVolumes.GotFocus
        Call ComFocus(Me, txt_QtdeVolumes, "Quantidade de Volumes.", 0)
    End Sub

    Private Sub txt_QtdeVolumes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_QtdeVolumes.KeyPress
        ' `NumerosD` receives the active control's current text along with the key. The same
        ' filter is used for volumes and both weights.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_QtdeVolumes_LostFocus(sender As Object, e As EventArgs) Handles txt_QtdeVolumes.LostFocus
        Call SemFocus(Me, txt_QtdeVolumes, 1)
    End Sub

    Private Sub txt_QtdeVolumes_Validating(sender As Object, e As CancelEventArgs) Handles txt_QtdeVolumes.Validating
        ' The volume and weight fields all reformat through `Formata_Campos` when they are
        ' validated.
        Call Formata_Campos()
    End Sub

    Private Sub txt_NrPeso_Liquido_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Liquido.GotFocus
        Call ComFocus(Me, txt_NrPeso_Liquido, "Peso Liquido.", 0)
    End Sub

    Private Sub txt_NrPeso_Liquido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Liquido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrPeso_Liquido_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Liquido.LostFocus
        Call SemFocus(Me, txt_NrPeso_Liquido, 1)
    End Sub

    Private Sub txt_NrPeso_Liquido_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Liquido.Validating
        Call Formata_Campos()
    End Sub

    Private Sub txt_NrPeso_Bruto_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Bruto.GotFocus
        Call ComFocus(Me, txt_NrPeso_Bruto, "Peso Bruto.", 0)
    End Sub

    Private Sub txt_NrPeso_Bruto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Bruto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrPeso_Bruto_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Bruto.LostFocus
        Call SemFocus(Me, txt_NrPeso_Bruto, 1)
    End Sub

    Private Sub txt_NrPeso_Bruto_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Bruto.Validating
        Call Formata_Campos()
    End Sub

    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click
        ' Importing files requires a saved note, which means a numeric code.
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Importar_Arquivos, 0)
        End If
    End Sub

    Private Sub txt_Hora_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Hora_Saida.GotFocus
        Call ComFocus(Me, txt_Hora_Saida, "Hora de Saida.", 0)
    End Sub

    Private Sub txt_Hora_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Hora_Saida.LostFocus
        Call SemFocus(Me, txt_Hora_Saida, 1)
    End Sub

    Private Sub txt_Hora_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Hora_Saida.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Hora_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_Hora_Saida.Validating
        Try
            ' An empty time is accepted. A non-empty time that `Format_Hora` rejects cancels
            ' validation and keeps focus.
            If Trim(txt_Hora_Saida.Text) <> "" Then
                If Not Format_Hora(txt_Hora_Saida, txt_Hora_Saida.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub btn_VisualizarDanfe_Click(sender As Object, e As EventArgs) Handles btn_VisualizarDanfe.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' Both report buttons do nothing until the note has been saved.
            Call Relatorio_Danfe(False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub btn_VisualizarNF_Click(sender As Object, e As EventArgs) Handles btn_VisualizarNF.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            Call Relatorio(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of day rows registered for the payment method, so 0 means none are
    ''' configured. The caller decides what that count means.
    ''' </summary>
    Private Function ValidarIntervaloFormaPagamento(codigoFormaPagamento As Integer) As Integer
        Return retornarValorConsulta(Of Integer)($"SELECT count(*) FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE CD_FORMA_PAGAMENTO = {codigoFormaPagamento}", 0, False)
    End Function

    Private Sub txt_Finalidade_NFe_GotFocus(sender As Object, e As EventArgs) Handles txt_Finalidade_NFe.GotFocus
        Call ComFocus(Me, txt_Finalidade_NFe, "Código da Finalidade da NF-e.", 1)
    End Sub

    Private Sub txt_Finalidade_NFe_LostFocus(sender As Object, e As EventArgs) Handles txt_Finalidade_NFe.LostFocus
        Call SemFocus(Me, txt_Finalidade_NFe, 1)
    End Sub

    Private Sub txt_Finalidade_NFe_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Finalidade_NFe.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Finalidade_NFe_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

    Private Sub txt_Finalidade_NFe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Finalidade_NFe.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the finality code, shows its note type and description, and clears the field when
    ''' the code is invalid.
    ''' </summary>
    Private Sub txt_Finalidade_NFe_Validating(sender As Object, e As CancelEventArgs)
        Try

            ' The error icon is shown and the field is cleared, but `e.Cancel` is not set, so
            ' focus can still leave the field.
            If Not IsNumeric(txt_Finalidade_NFe.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Finalidade_NFe, "Finalidade da NF-e é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                txt_Finalidade_NFe.Text = ""
                lbl_Finalidade_NFe.Text = ""
                Exit Sub
            Else
                Dim codigoNfppNotasFinalidade As Integer = Convert.ToInt32(txt_Finalidade_NFe.Text)

                ' The code must be a member of `EFinalidadeNFe`. For example, 6 passes only if the
                ' enum defines it.
                If (codigoNfppNotasFinalidade.ExisteNoEnum(Of EFinalidadeNFe)) Then
                    ExibeTipoNotaFinalidade(codigoNfppNotasFinalidade)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Finalidade_NFe, "Finalidade da NF-e INVÁLIDA!.", ErrorIconAlignment.MiddleLeft)
                    txt_Finalidade_NFe.Text = ""
                    lbl_Finalidade_NFe.Text = ""
                    Exit Sub
                End If
            End If

            ' This check comes after the enum test, so `ExibeTipoNotaFinalidade` already runs even
            ' when this early exit is taken.
            If txt_Finalidade_NFe.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The description is refreshed only after the code has passed the enum check.
            lbl_Finalidade_NFe.Text = Get_Finalidade_NFe(txt_Finalidade_NFe.Text)

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Finalidade_NFe, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

End Class
