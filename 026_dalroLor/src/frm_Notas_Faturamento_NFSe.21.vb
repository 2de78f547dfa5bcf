' Validates the billing form's note series and launch code, and runs the NFSe status and batch
' queries. A series typed or picked in the search dialog is looked up in
' TBL_EMPRESAS_FILIAIS_SERIE_NOTAS for the company, the filial in ed_Filial and X_ATIVO = 1. Its
' DS_ESPECIE_NF decides which emission, query and export buttons are enabled. Verifica_Serie_NF
' also sets the shared flags X_Serie_NFSE, X_Serie_NFS, X_Digitacao_Retroativa,
' X_Permite_Detalhar_Servicos and Cod_Serie_Enviar_Dados_NFSE, which the two NFSe query handlers
' later read. After it, Verifica_Personalizacao_NFE runs only when btn_NFE ended up enabled, so
' the X_Nfse_Licenca check gets the last word on the NFSe buttons.
Imports ADODB
Imports Mivorio.Empresarial.TalsaRo

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty series shows the required-field icon without setting e.Cancel, so focus can still
    ''' leave, and so does a non-numeric one. Only a numeric code with no active row for this
    ''' company and filial cancels the move.
    ''' </summary>
    Private Sub txt_SerieNF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        Try
            If txt_SerieNF.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_SerieNF.Text = ""
            Else
                ' When the text equals txt_DescCampo, nothing is queried and the labels, buttons
                ' and flags keep their current state.
                If txt_SerieNF.Text = txt_DescCampo Then Exit Sub

                If IsNumeric(txt_SerieNF.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                    ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                    Application.DoEvents()

                    Dim RR As New Recordset
                    Dim Condicao As String

                    With RR
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The series value goes straight into the SQL text only after the
                        ' IsNumeric check above, and X_ATIVO = 1 means an inactive series is
                        ' reported the same as one that does not exist.
                        Condicao = "SELECT CD_SINTEGRA, DS_SERIE, DS_ESPECIE_NF, X_DIGITACAO_RETROATIVA " &
                            "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " &
                            "WHERE CD_SERIE = " & txt_SerieNF.Text & " " &
                            "AND CD_FILIAL = " & ed_Filial.Text & " " &
                            "AND CD_EMPRESA = " & Codigo_Empresa & " " &
                            "AND X_ATIVO = 1"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RR, Condicao)
                        Condicao = String.Empty

                        Try
                        ' RecordCount is a real count here because the cursor location is
                        ' adUseClient, whereas a server-side ADO cursor can report -1.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' A Null species skips this block, leaving the three NFSe buttons as
                            ' they were. "NFE", "NFSE" and "NF/NFE" enable them, and any other
                            ' value, for example "NFS", disables them.
                            If Not IsDBNull(.Fields("DS_ESPECIE_NF").Value) Then
                                If .Fields("DS_ESPECIE_NF").Value = "NFE" Or .Fields("DS_ESPECIE_NF").Value = "NFSE" Or .Fields("DS_ESPECIE_NF").Value = "NF/NFE" Then
                                    btn_NFE.Enabled = True
                                    btn_ConsultaSituacaoNFSe.Enabled = True
                                    btn_ConsultaLoteNFSe.Enabled = True
                                Else
                                    btn_NFE.Enabled = False
                                    btn_ConsultaSituacaoNFSe.Enabled = False
                                    btn_ConsultaLoteNFSe.Enabled = False
                                End If
                            End If
                            lbl_SerieNF.Text = .Fields("DS_SERIE").Value

                            lbl_Cod_Modelo.Text = .Fields("CD_SINTEGRA").Value

                            ' An empty message clears the error icon left by an earlier failed
                            ' attempt.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                            ' Verifica_Serie_NF queries the same row again and resets the buttons
                            ' from the species, so the license check must come after it or it
                            ' would be overwritten.
                            Call Verifica_Serie_NF()

                            If btn_NFE.Enabled = True Then
                                Call Verifica_Personalizacao_NFE()
                            End If
                        End If
                        Finally
                            ' Closing in Finally means the recordset is released even when reading
                            ' a field or the follow-up checks throw, before the outer Catch
                            ' reports the error.
                            If .State = ObjectStateEnum.adStateOpen Then .Close()
                        End Try
                    End With

                    RR = Nothing
                Else
                    lbl_SerieNF.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name before the series search opens. The same checks as
    ''' manual entry then run, but the DS_SERIE and CD_SINTEGRA labels are not refilled here.
    ''' </summary>
    Private Sub btn_SerieNF_Click(sender As System.Object, e As System.EventArgs) Handles btn_SerieNF.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)

            Call Verifica_Serie_NF()

            If btn_NFE.Enabled = True Then
                Call Verifica_Personalizacao_NFE()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' btn_NFE is first forced off and is turned back on only when X_Nfse_Licenca is the text
    ''' "True". Without it, btn_NFE stays disabled and both NFSe query buttons are disabled, even if
    ''' the series species would allow them.
    ''' </summary>
    Private Sub Verifica_Personalizacao_NFE()
        Try
            btn_NFE.Enabled = False

            If X_Nfse_Licenca = "True" Then
                btn_NFE.Enabled = True
                btn_ConsultaSituacaoNFSe.Enabled = True
                btn_ConsultaLoteNFSe.Enabled = True
            Else
                btn_ConsultaSituacaoNFSe.Enabled = False
                btn_ConsultaLoteNFSe.Enabled = False
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Verifica_Serie_NF()
        Try
            ' A non-numeric series only clears the two species flags. The buttons, field locks and
            ' other shared values keep their last state.
            If IsNumeric(txt_SerieNF.Text) = False Then
                X_Serie_NFSE = False
                X_Serie_NFS = False
            Else
                frm_Principal.st_Status.Text = "Aguarde... Verificando Série NF."
                Application.DoEvents()

                Dim RR As New Recordset
                Dim Condicao As String

                With RR
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Condicao = "SELECT DS_ESPECIE_NF, CD_SERIE_ENVIAR_DADOS_NFSE, X_DIGITACAO_RETROATIVA, X_PERMITE_DETALHAR_SERVICOS " &
                        "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " &
                        "WHERE CD_SERIE = " & txt_SerieNF.Text & " " &
                        "AND CD_FILIAL = " & ed_Filial.Text & " " &
                        "AND CD_EMPRESA = " & Codigo_Empresa & " " &
                        "AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RR, Condicao)
                    Condicao = String.Empty

                    If .RecordCount > 0 Then
                        X_Permite_Detalhar_Servicos = RR.Fields("X_PERMITE_DETALHAR_SERVICOS").Value
                        ' IsNumeric is False for DBNull as well as text, so a Null or non-numeric
                        ' CD_SERIE_ENVIAR_DADOS_NFSE is stored as 0.
                        If IsNumeric(RR.Fields("CD_SERIE_ENVIAR_DADOS_NFSE").Value) Then
                            Cod_Serie_Enviar_Dados_NFSE = RR.Fields("CD_SERIE_ENVIAR_DADOS_NFSE").Value
                        Else
                            Cod_Serie_Enviar_Dados_NFSE = 0
                        End If

                        X_Digitacao_Retroativa = .Fields("X_DIGITACAO_RETROATIVA").Value

                        ed_Status.Text = ed_Status.Text

                        ' Retroactive entry unlocks ed_Documento and ed_NFE with the normal window
                        ' background and focuses ed_Documento. Otherwise both are locked and
                        ' painted ButtonFace.
                        If X_Digitacao_Retroativa = True Then
                            ed_Documento.Enabled = True
                            ed_Documento.BackColor = System.Drawing.SystemColors.Window

                            ed_NFE.Enabled = True
                            ed_NFE.BackColor = System.Drawing.SystemColors.Window

                            ed_Documento.Focus()
                        Else
                            If ed_Documento.Enabled = True Then
                                ' The TAB goes out only when ed_Documento was enabled, so focus is
                                ' moved forward to the next control rather than left on a field
                                ' that is about to be disabled.
                                SendKeys.Send("{TAB}")
                            End If
                            ed_Documento.Enabled = False
                            ed_Documento.BackColor = System.Drawing.SystemColors.ButtonFace

                            ed_NFE.Enabled = False
                            ed_NFE.BackColor = System.Drawing.SystemColors.ButtonFace
                        End If

                        'NFSE
                        If Not IsDBNull(RR.Fields("DS_ESPECIE_NF").Value) Then
                            ' Species decide flags and buttons together. For example, "NFSE" sets
                            ' X_Serie_NFSE, disables btn_Nota and enables the NFSe buttons and
                            ' btnJsonZip. "NFS" sets X_Serie_NFS, enables btn_Nota and btnJsonZip
                            ' and disables the NFSe buttons. "NF/NFE" clears both flags and
                            ' enables btn_Nota and the NFSe buttons.
                            If RR.Fields("DS_ESPECIE_NF").Value = "NFSE" Then
                                X_Serie_NFSE = True
                            Else
                                X_Serie_NFSE = False
                            End If
                        Else
                            X_Serie_NFSE = False
                        End If

                        'NFS
                        If Not IsDBNull(RR.Fields("DS_ESPECIE_NF").Value) Then
                            If RR.Fields("DS_ESPECIE_NF").Value = "NFS" Then
                                X_Serie_NFS = True
                            Else
                                X_Serie_NFS = False
                            End If
                        Else
                            X_Serie_NFS = False
                        End If

                        If Not IsDBNull(.Fields("DS_ESPECIE_NF").Value) Then
                            If RR.Fields("DS_ESPECIE_NF").Value = "NF" Or RR.Fields("DS_ESPECIE_NF").Value = "NFS" Or RR.Fields("DS_ESPECIE_NF").Value = "NF/NFE" Then
                                btn_Nota.Enabled = True
                            Else
                                btn_Nota.Enabled = False
                            End If

                            If RR.Fields("DS_ESPECIE_NF").Value = "NFE" Or RR.Fields("DS_ESPECIE_NF").Value = "NFSE" Or RR.Fields("DS_ESPECIE_NF").Value = "NF/NFE" Then
                                btn_NFE.Enabled = True
                                btn_ConsultaSituacaoNFSe.Enabled = True
                                btn_ConsultaLoteNFSe.Enabled = True
                            Else
                                btn_NFE.Enabled = False
                                btn_ConsultaSituacaoNFSe.Enabled = False
                                btn_ConsultaLoteNFSe.Enabled = False
                            End If

                            If RR.Fields("DS_ESPECIE_NF").Value = "NFSE" Or RR.Fields("DS_ESPECIE_NF").Value = "NFS" Then
                                btnJsonZip.Enabled = True
                            Else
                                btnJsonZip.Enabled = False
                            End If

                        Else
                            ' A Null species enables btn_Nota and disables btnJsonZip, but the
                            ' NFSe buttons keep whatever state they had.
                            btn_Nota.Enabled = True
                            btnJsonZip.Enabled = False
                        End If
                    Else
                        ' With no matching row, btn_Nota is enabled and both flags are cleared.
                        ' The NFSe buttons, btnJsonZip and the field locks are not touched.
                        btn_Nota.Enabled = True

                        X_Serie_NFSE = False
                        X_Serie_NFS = False
                    End If

                    ' The warning appears on every validation or search pick of a series whose
                    ' X_PERMITE_DETALHAR_SERVICOS is false. It uses the value just read, so it
                    ' never fires when no row was found.
                    If .RecordCount > 0 AndAlso X_Permite_Detalhar_Servicos = False Then
                        MsgBox("ATENÇÃO!" & vbCrLf &
                               "ESTA SÉRIE ESTÁ CONFIGURADA PARA NÃO PERMITIR DETALHAMENTO DE SERVIÇOS.",
                               vbInformation, My.Application.Info.Title)
                    End If

                    .Close()
                End With

                RR = Nothing
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub btn_ImprimirLancamentoAtual_Click(sender As Object, e As EventArgs) Handles btn_ImprimirLancamentoAtual.Click
        ' The conference report runs only when ed_Status shows 2. Any other status makes the click
        ' do nothing.
        If ed_Status.Text = 2 Then
            Call Relatorio_Conferencia()
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' A numeric code is matched against TBL_NOTAS_FATURAMENTO using the session's Codigo_Filial,
    ''' not ed_Filial as the series queries do. A hit stores the launch in Codigo_Pesquisado and
    ''' calls Localizar. A miss warns, clears the code and calls Novo(0). This handler never sets
    ''' e.Cancel.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                Dim RR As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Condicao As String

                With RR
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Condicao = "SELECT CD_LANCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO " &
                                "WHERE (CD_LANCAMENTO = " & txt_Codigo.Text & ") " &
                                "AND (CD_EMPRESA = " & Codigo_Empresa & ") " &
                                "AND (CD_FILIAL = " & Codigo_Filial & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RR, Condicao)
                    Condicao = String.Empty

                    If .RecordCount > 0 Then

                        Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value

                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" &
                              vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then
                            txt_Codigo.Focus()
                        End If

                        ' The code is cleared after the focus call, so the user returns to an
                        ' empty search field while Novo(0) resets the form.
                        txt_Codigo.Text = ""

                        Call Novo(0)
                    End If
                    .Close()
                End With

                RR = Nothing
            End If

            ' "Pronto." is set after both the numeric and non-numeric paths, but not after the
            ' txt_DescCampo early exit or an exception.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when the launch code is numeric, with frm_Nome set to this
        ' form beforehand.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_ImprimirFatura_Click(sender As Object, e As EventArgs) Handles btn_ImprimirFatura.Click
        If ed_Status.Text = 2 Then
            Dim Serie As Int64
            ' Relatorio_Fatura runs only when the status is 2, the series parses as Int64 and the
            ' X_FATURA lookup for that series, filtered by CD_SERIE alone, evaluates true.
            If Int64.TryParse(txt_SerieNF.Text, Serie) AndAlso Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FATURA", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "(CD_SERIE = " & Serie & ")", "", "") Then
                Call Relatorio_Fatura()
            End If
        End If
    End Sub

    Private Sub lkb_Cliente_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        ' Both frm_Nome and frm_Chamou are set before Get_Tela_Padrao(0). Codigo_Pesquisado is
        ' replaced only when txt_Cliente is numeric, otherwise it keeps its previous value.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Cliente.Text) Then
            Codigo_Pesquisado = txt_Cliente.Text
        End If

        Call Get_Tela_Padrao(0)
    End Sub

    ''' <summary>
    ''' The note key is looked up only when launch, filial and series all parse as Int64. If any
    ''' does not, Chave stays "" and the user gets the not-yet-issued message.
    ''' </summary>
    Private Async Sub btn_ConsultaSituacaoNFSe_Click(sender As Object, e As EventArgs) Handles btn_ConsultaSituacaoNFSe.Click
        Dim Chave As String = ""
        Dim Lancamento As Int64
        Dim Filial As Int64
        Dim Serie As Int64

        If Int64.TryParse(txt_Codigo.Text, Lancamento) AndAlso Int64.TryParse(ed_Filial.Text, Filial) AndAlso Int64.TryParse(txt_SerieNF.Text, Serie) Then
            Chave = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NOTA_FISCAL_ORDEN",
                                                    "TBL_NOTAS_FATURAMENTO",
                                                    "(CD_LANCAMENTO = " & Lancamento & ")" _
                                                    & " AND (CD_FILIAL = " & Filial & ")" _
                                                    & " AND (CD_SERIE_NF = " & Serie & ")" _
                                                    & " AND (CD_EMPRESA = " & Codigo_Empresa & ")")
        End If

        ' A key of "0" is treated the same as a blank one, meaning the note has not been issued.
        If String.IsNullOrEmpty(Chave) OrElse String.IsNullOrWhiteSpace(Chave) OrElse Chave = "0" Then
            MsgBox("ESSA NOTA AINDA NÃO FOI EMITIDA PARA FAZER ESSA PESQUISA.")
            Return
        End If

        ' The flags come from the last Verifica_Serie_NF run. When the series is neither NFSE nor
        ' NFS, the click ends without any message.
        If X_Serie_NFSE = True OrElse X_Serie_NFS = True Then
            ' The raw series text is passed along with the key. An empty or whitespace reply is
            ' reported as a communication failure, and any other reply is shown verbatim.
            Dim Consulta As String = ConsultarSituacaoNFSe(Chave, txt_SerieNF.Text)

            If String.IsNullOrEmpty(Consulta) OrElse String.IsNullOrWhiteSpace(Consulta) Then
                MsgBox("ERRO DE COMUNICAÇÃO COM O ÓRGÃO EMISSOR, POR FAVOR TENTE MAIS TARDE.")
                Return
            End If

            MsgBox(Consulta)
        End If
    End Sub

    ''' <summary>
    ''' The flow matches the status query: the same key lookup, the same "0" and blank check, the
    ''' same NFSE/NFS flag gate. Only the service call differs, ConsultarNFSeLote, whose non-blank
    ''' reply is shown as returned.
    ''' </summary>
    Private Async Sub btn_ConsultaLoteNFSe_Click(sender As Object, e As EventArgs) Handles btn_ConsultaLoteNFSe.Click
        Dim Chave As String = ""
        Dim Lancamento As Int64
        Dim Filial As Int64
        Dim Serie As Int64

        If Int64.TryParse(txt_Codigo.Text, Lancamento) AndAlso Int64.TryParse(ed_Filial.Text, Filial) AndAlso Int64.TryParse(txt_SerieNF.Text, Serie) Then
            Chave = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_NOTA_FISCAL_ORDEN",
                                                    "TBL_NOTAS_FATURAMENTO",
                                                    "(CD_LANCAMENTO = " & Lancamento & ")" _
                                                    & " AND (CD_FILIAL = " & Filial & ")" _
                                                    & " AND (CD_SERIE_NF = " & Serie & ")" _
                                                    & " AND (CD_EMPRESA = " & Codigo_Empresa & ")")
        End If

        If String.IsNullOrEmpty(Chave) OrElse String.IsNullOrWhiteSpace(Chave) OrElse Chave = "0" Then
            MsgBox("ESSA NOTA AINDA NÃO FOI EMITIDA PARA FAZER ESSA PESQUISA.")
            Return
        End If

        If X_Serie_NFSE = True OrElse X_Serie_NFS = True Then
            Dim Consulta As String = ConsultarNFSeLote(Chave, txt_SerieNF.Text)

            If String.IsNullOrEmpty(Consulta) OrElse String.IsNullOrWhiteSpace(Consulta) Then
                MsgBox("ERRO DE COMUNICAÇÃO COM O ÓRGÃO EMISSOR, POR FAVOR TENTE MAIS TARDE.")
                Return
            End If

            MsgBox(Consulta)
        End If
    End Sub

End Class
