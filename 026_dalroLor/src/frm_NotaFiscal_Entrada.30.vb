' Event handlers for an incoming-invoice form: each action first requires a saved record (numeric
' lbl_Cod), then opens a detail or search form through Centra_Detalhamento, Centra_Pesquisa or
' Centra_Pesquisa_Sem_Maximizar, usually after storing this form's name in the shared frm_Nome.
' The XML download resolves a certificate name, builds a request, validates it against an XSD
' whose version comes from a table, and only then calls the web service. Field handlers for
' bearer, purchase order, volumes and weights filter keystrokes, show a hint on focus, flag
' changes in X_Alterou_Valores and reformat on validation. Most handlers report exceptions to
' Trata_Erros with the method name appended.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio.Padroes
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the recipient-manifest form only when the record is saved and txt_NFE holds a numeric
    ''' key; otherwise it warns and stops.
    ''' </summary>
    Private Sub btn_Manifesto_Eletronico_Destinatario_Click(sender As Object, e As EventArgs) Handles btn_Manifesto_Eletronico_Destinatario.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            If IsNumeric(txt_NFE.Text) = True Then
                frm_Nome = Name
                ' Any instance not yet disposed is disposed before Centra_Detalhamento receives
                ' it, so stale state from an earlier opening is not kept.
                If frm_NFE_Manifesto_Destinatario.IsDisposed = False Then
                    frm_NFE_Manifesto_Destinatario.Dispose()
                End If
                Call Centra_Detalhamento(frm_NFE_Manifesto_Destinatario, 1)
            Else
                ' Style 48 + 0 is the exclamation icon with only an OK button, the same style used
                ' for every warning in this class.
                MsgBox("Chave da NF-e deve ser Informada para Lançamento de Manifesto Eletrônico!", 48 + 0, My.Application.Info.Title)
                Exit Sub
            End If
        Catch ex As Exception
            ' The reflected method name is appended so the error log shows which handler failed,
            ' and Me.Name identifies the form.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub BTN_Download_XML_NFe_Click(sender As Object, e As EventArgs) Handles BTN_Download_XML_NFe.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Dim _Nfe As New NFe
            ' Outside the central certificate store a certificate name is required: the shared
            ' Ds_Nome_Certificado is filled once from Busca_Nome_X509 and kept for later clicks,
            ' and if it is still blank the download is abandoned.
            If CentralCertificadosServico.ObterUsoCentralCertificados() = False Then
                If Trim(Ds_Nome_Certificado) = "" Then

                    Ds_Nome_Certificado = _Nfe.Busca_Nome_X509()

                    If Trim(Ds_Nome_Certificado) = "" Then
                        Exit Sub
                    End If

                End If
            End If

            ' Builds the download request for this record, the filial CNPJ and the key typed in
            ' txt_NFE.
            _Nfe.XML_Download_NFE(lbl_Cod.Text, Nr_CNPJ_Filial, txt_NFE.Text, 1, 0)

            ' The request file checked is NFe\Download\Solicitacao\<key>.xml under the application
            ' folder, and the schema name takes its version from SEL_NFE_LAYOUT for layout
            ' downNFeDest, so a version of 1.01 gives distDFeInt_v1.01.xsd; a failed validation
            ' stops before any web service call.
            If _Nfe.ValidaXml(My.Application.Info.DirectoryPath & "\NFe\Download\Solicitacao\" & txt_NFE.Text & ".xml",
                              My.Application.Info.DirectoryPath &
                                "\NFe\Schemas\distDFeInt_v" & Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_VERSAO", "SEL_NFE_LAYOUT", "DS_LAYOUT = 'downNFeDest'", "", "") & ".xsd", 0) = False Then
                Exit Sub
            End If

            ' The endpoint is resolved by the service name NFeDistribuicaoDFE and the request is
            ' sent with the certificate name found above.
            _Nfe.WS_Download_NFE(Ds_Nome_Certificado, _Nfe.WS_Endereco("NFeDistribuicaoDFE", Nothing, 0), txt_NFE.Text, 8)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Reprocessar_Custo_Final_Click(sender As Object, e As EventArgs) Handles btn_Reprocessar_Custo_Final.Click
        ' Requires a saved record and a products total above zero; this handler has no Try, so a
        ' non-numeric ed_VlProdutos raises its conversion error to the caller.
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
        If CDbl(ed_VlProdutos.Text) <= 0 Then Exit Sub

        frm_Nome = Name
        Call Centra_Detalhamento(frm_Reprocessar_Custo_Final, 4)
    End Sub

    Private Sub btn_UF_Consumo_Produtos_Click(sender As Object, e As EventArgs) Handles btn_UF_Consumo_Produtos.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            ' Fields are formatted before the total is read, so the zero check works on the
            ' formatted text.
            Call Formata_Campos()

            If CDbl(ed_VlProdutos.Text) <= 0 Then Exit Sub

            frm_Nome = Name
            Call Centra_Detalhamento(frm_UF_Consumo_Produto_NF, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Atualizar_Ficha_Tecnica_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Ficha_Tecnica.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            ' Only status 2 counts as finalized here; any other value warns and stops.
            If CDbl(ed_Status.Text) <> 2 Then
                MsgBox("ATENÇÃO... NOTA FISCAL NÃO FINALIZADA.", 48 + 0, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Ficha Técnica."
            ' DoEvents lets the status bar repaint before the database lookup blocks the form.
            Application.DoEvents()

            ' The per-filial flag is read from TBL_EMPRESAS_FILIAIS by company code and the filial
            ' typed in txt_Filial; a value CBool cannot convert ends in the Catch below.
            If CBool(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ATUALIZA_FICHA_TECNICA_NFENTRADA", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & CLng(txt_Filial.Text), "", "")) = True Then
                Call Atualiza_Ficha_Tecnica(1, lbl_Cod.Text, "", "")
            Else
                MsgBox("FILIAL ATUAL NÃO CONFIGURADA PARA ATUALIZAÇÃO DE FICHA DE TÉCNIDA!" & vbNewLine & "VERIFIQUE AS CONFIGURAÇÕES.", 48 + 0, My.Application.Info.Title)
            End If

            ' Reached only without an exception; after an error the status bar keeps the waiting
            ' message.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the cost-breakdown form automatically only when the system default flag is set, a
    ''' record code exists, the company/filial purchase setting enables it and no breakdown rows
    ''' with origin 40 or 41 exist yet for this record, so it appears at most until one is saved.
    ''' </summary>
    Private Sub AbrirDesdobramentoDeCustos()

        ' The null-conditional yields Nothing when no default configuration is returned, and
        ' Nothing fails the If below just like False.
        Dim abrirTelaAutomaticamente = _buscaConfiguracaoPadrao.BuscarConfiguracaoPadraoSistema()?.AbrirDesdobramentoCustoImportacaoXml
        ' A blank code would make CLng fail in the count query, so automatic opening is switched
        ' off first.
        If String.IsNullOrWhiteSpace(Me.txt_Codigo.Text) Then
            abrirTelaAutomaticamente = False
        End If

        If abrirTelaAutomaticamente Then
            Dim telaRateioHabilitada As Boolean
            telaRateioHabilitada = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT X_DETALHAR_CUSTOS_AUTOMATICAMENTE FROM TBL_CONFIGURACOES_COMPRAS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}")

            If telaRateioHabilitada Then
                Dim quantidade As Integer
                quantidade = retornarValorConsulta(Of Integer)($"SELECT COUNT(CD_LANCAMENTO) FROM TBL_CUSTOS_DESDOBRADOS WHERE CD_LANCAMENTO = {CLng(Me.txt_Codigo.Text)} AND CD_ORIGEM IN (40, 41)", 0, False)

                If quantidade = 0 Then
                    ' Tag 40 matches one of the origin codes counted above, and frm_Chamou names
                    ' this form as the caller for the breakdown form.
                    Me.Tag = 40
                    frm_Chamou = "frm_NotaFiscal_Entrada"
                    Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                    ' Clears any error icons still shown on the main form's shared provider.
                    frm_Principal.ErrorProvider.Clear()
                End If
            End If
        End If
    End Sub

    Private Sub btn_Atualizar_Observacoes_Click(sender As Object, e As EventArgs) Handles btn_Atualizar_Observacoes.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            frm_Nome = Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Atualiza_Observacoes)

            ' After the observations form returns, the same record is reloaded through Localizar
            ' so the updated text is shown.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Gerar_GNRE_Substituicao_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Gerar_GNRE_Substituicao_Tributaria.Click
        ' No record check is made here; ed_Status must convert to a number, and status 2 is
        ' required.
        If CDbl(ed_Status.Text) <> 2 Then
            MsgBox("Status do Lançamento não Permite Gerar GNRE!", 48 + 0, My.Application.Info.Title)
            Exit Sub
        End If

        Call Centra_Pesquisa_Sem_Maximizar(frm_Financeiro_GNRE_CP)
    End Sub

    Private Sub txt_Portador_GotFocus(sender As Object, e As EventArgs) Handles txt_Portador.GotFocus
        Call ComFocus(Me, txt_Portador, "Código do Portador.", 1)
    End Sub

    Private Sub txt_Portador_LostFocus(sender As Object, e As EventArgs) Handles txt_Portador.LostFocus
        Call SemFocus(Me, txt_Portador, 1)
    End Sub

    Private Sub txt_Portador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Portador.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the bearer search just as clicking the
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Portador_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Portador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Portador.KeyPress
        ' Numeros receives each typed character code and its result replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Portador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Portador.Validating
        Try
            ' Text equal to txt_DescCampo is left as is without any lookup.
            If txt_Portador.Text = txt_DescCampo Then Exit Sub

            ' Numeric text is looked up; non-numeric text, including empty, clears the description
            ' and the error icon instead.
            If IsNumeric(txt_Portador.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Portador."
                Application.DoEvents()

                Dim X_SQL As String
                Dim X_Rs As New ADODB.Recordset
                With X_Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is concatenated into the SQL, which this branch reaches only after
                    ' IsNumeric has accepted it.
                    X_SQL = "SELECT DS_PORTADOR FROM DBO.TBL_FINANCEIRO_PORTADOR WHERE CD_PORTADOR = " & txt_Portador.Text
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_Rs, X_SQL)
                    X_SQL = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "Nenhum Portador com este Código", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling validation keeps focus in the field until a valid bearer code
                        ' or a non-numeric value is entered.
                        e.Cancel = True
                    Else
                        ' A found bearer fills the description label, and the error icon is
                        ' cleared.
                        lbl_Portador.Text = .Fields("DS_PORTADOR").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    X_Rs = Nothing
                End With
            Else
                lbl_Portador.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Portador_Click(sender As Object, e As EventArgs) Handles btn_Portador.Click
        Try
            ' The _Portador suffix on frm_Nome lets the shared search form tell this bearer lookup
            ' apart from the form's other searches.
            frm_Nome = Name & "_Portador"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Portador", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Ordem_Compra_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Compra.GotFocus
        Call ComFocus(Me, txt_Ordem_Compra, "Número da Ordem de Compra.", 0)
    End Sub

    Private Sub ed_Ordem_Compra_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Compra.LostFocus
        Call SemFocus(Me, txt_Ordem_Compra, 1)
    End Sub

    ''' <summary>
    ''' Purchase-order keystrokes pass through the same Numeros filter as the bearer code.
    ''' </summary>
    Private Sub ed_Ordem_Compra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ordem_Compra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_Regra_OBS_Click(sender As Object, e As EventArgs) Handles btn_Regra_OBS.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            txt_OBS.Text = Get_Regra_OBS_NF(lbl_Cod.Text, txt_OBS.Text, 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_QtdeVolumes_GotFocus(sender As Object, e As EventArgs) Handles txt_QtdeVolumes.GotFocus
        Call ComFocus(Me, txt_QtdeVolumes, "Quantidade de Volumes.", 0)
    End Sub

    Private Sub txt_QtdeVolumes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_QtdeVolumes.KeyPress
        ' NumerosD receives the focused box's current text as well as the key, so its result can
        ' depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_QtdeVolumes_LostFocus(sender As Object, e As EventArgs) Handles txt_QtdeVolumes.LostFocus
        Call SemFocus(Me, txt_QtdeVolumes, 1)
    End Sub

    Private Sub txt_QtdeVolumes_TextChanged(sender As Object, e As EventArgs) Handles txt_QtdeVolumes.TextChanged
        ' Any edit marks the form's values as changed through the shared X_Alterou_Valores flag.
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_QtdeVolumes_Validating(sender As Object, e As CancelEventArgs) Handles txt_QtdeVolumes.Validating
        ' Leaving the field reformats all form fields through Formata_Campos.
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

    Private Sub txt_NrPeso_Liquido_TextChanged(sender As Object, e As EventArgs) Handles txt_NrPeso_Liquido.TextChanged
        ' Peso liquido edits set the same changed-values flag as the volumes field.
        X_Alterou_Valores = True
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

    Private Sub txt_NrPeso_Bruto_TextChanged(sender As Object, e As EventArgs) Handles txt_NrPeso_Bruto.TextChanged
        ' Peso bruto edits set the same flag, so any of the three fields marks the values as
        ' changed.
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_NrPeso_Bruto_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Bruto.Validating
        ' Validation reformats every field, matching the volumes and net-weight handlers.
        Call Formata_Campos()
    End Sub
End Class
