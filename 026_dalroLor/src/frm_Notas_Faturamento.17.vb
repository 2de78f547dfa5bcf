' Handles the invoice-series part of the billing-entry form, plus several smaller fields: FOB
' freight value, purchase order number, redispatch carrier, label printing and the adjustment
' screen. A series reaches Verifica_Serie_NF in one of two ways: by being typed and validated, or
' by being picked through the search button. Verifica_Serie_NF reads the series row and sets the
' form-level fields X_Serie_NFSE, X_Serie_NFS, Cod_Serie_Enviar_Dados_NFSE, X_Digitacao_Retroativa
' and X_Permite_Detalhar_Servicos. It also enables or disables the invoice buttons and the
' document-number fields. Verifica_Personalizacao_NFE must run after it, because it overwrites the
' same button states using the licence flags.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The typed character goes through Funcoes.Numeros by its character code, and the returned
    ''' code replaces it. Which keys survive therefore depends entirely on that helper.
    ''' </summary>
    Private Sub txt_SerieNF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        e.KeyChar = (Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar))))
    End Sub

    Private Sub txt_SerieNF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            ' The key configured in Variaveis.Cd_Campo_Pesq opens the same search as the button.
            ' The KeyEventArgs is passed on as the button's EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_SerieNF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only the "no record" case sets e.Cancel. An empty or non-numeric series shows the
    ''' required-field icon but still lets focus leave.
    ''' </summary>
    Private Sub txt_SerieNF_Validating(sender As Object, e As CancelEventArgs) Handles txt_SerieNF.Validating
        Try
            If txt_SerieNF.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_SerieNF.Text = ""
                Exit Sub
            End If

            ' Text equal to Variaveis.txt_DescCampo skips the lookup entirely, so labels and
            ' buttons keep their previous state.
            If txt_SerieNF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_SerieNF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                Application.DoEvents()
                Dim RdoSerieNF As New ADODB.Recordset
                With RdoSerieNF
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' The row must match series, branch and company, and be active. If ed_Filial.Text
                ' is not numeric, CLng throws and control jumps to the Catch, which reports
                ' through Trata_Erros.
                Dim Sql As String = "SELECT CD_SINTEGRA, DS_SERIE, DS_ESPECIE_NF, X_DIGITACAO_RETROATIVA, X_PERMITE_DETALHAR_SERVICOS FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & CLng(txt_SerieNF.Text) & " AND CD_FILIAL = " & CLng(ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoSerieNF, Sql)
                Sql = String.Empty
                ' With no matching active row, cancelling validation keeps focus in the series box
                ' until a valid code is entered.
                If RdoSerieNF.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' A null species leaves the electronic-invoice buttons exactly as they were
                    ' before this validation.
                    If Not IsDBNull(RdoSerieNF.Fields("DS_ESPECIE_NF").Value) Then
                        ' Only the species values "NFE", "NFSE" and "NF/NFE" enable the electronic
                        ' group. Any other value, such as "NF" or "NFS", disables all ten
                        ' controls, including txt_Tipo_NFe.
                        If RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NFE" Or RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NFSE" Or RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NF/NFE" Then
                            btn_NFE.Enabled = True
                            btn_NFe_VisualizarXML.Enabled = True
                            btn_Consulta_ReciboNFE.Enabled = True
                            btn_ConsultaNFE.Enabled = True
                            btn_Carta_Correcao_Eletronica.Enabled = True
                            btn_DisponibilizarArquivoXMLNFeViaFTP.Enabled = True
                            btn_ConsultaSituacaoNFSe.Enabled = True
                            btn_ConsultaLoteNFSe.Enabled = True
                            txt_Tipo_NFe.Enabled = True
                            btn_Tipo_NFe.Enabled = True
                        Else
                            btn_NFE.Enabled = False
                            btn_NFe_VisualizarXML.Enabled = False
                            btn_Consulta_ReciboNFE.Enabled = False
                            btn_ConsultaNFE.Enabled = False
                            btn_Carta_Correcao_Eletronica.Enabled = False
                            btn_DisponibilizarArquivoXMLNFeViaFTP.Enabled = False
                            btn_ConsultaSituacaoNFSe.Enabled = False
                            btn_ConsultaLoteNFSe.Enabled = False
                            txt_Tipo_NFe.Enabled = False
                            btn_Tipo_NFe.Enabled = False
                        End If
                    End If
                    lbl_SerieNF.Text = RdoSerieNF.Fields("DS_SERIE").Value
                    ' lbl_Cod_Modelo shows CD_SINTEGRA from the same row. Verifica_Serie_NF does
                    ' not select that column, so this is the only place that fills it.
                    lbl_Cod_Modelo.Text = RdoSerieNF.Fields("CD_SINTEGRA").Value
                    ' Passing an empty message clears any error icon left by an earlier failed
                    ' validation.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)

                    ' Verifica_Serie_NF queries the same row again and recomputes the same
                    ' buttons, plus btn_Nota and the document fields. Its result is what finally
                    ' counts here.
                    Verifica_Serie_NF()

                    ' The licence check runs only when the species left btn_NFE enabled. For a
                    ' series that is not electronic, licences are never consulted.
                    If btn_NFE.Enabled = True Then Verifica_Personalizacao_NFE()

                    ' When txt_Tipo_NFe ends up disabled, a TAB is queued to the active control so
                    ' the cursor moves past the NFe type step.
                    If txt_Tipo_NFe.Enabled = False Then
                        System.Windows.Forms.SendKeys.Send("{TAB}")
                    End If
                End If
                RdoSerieNF.Close()
                RdoSerieNF = Nothing
            Else
                lbl_SerieNF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome tells the shared search form which form to fill. After Centra_Pesquisa returns,
    ''' this runs the same Verifica_Serie_NF, licence and TAB sequence as validation. It does not
    ''' refresh lbl_SerieNF itself.
    ''' </summary>
    Private Sub btn_SerieNF_Click(sender As Object, e As EventArgs) Handles btn_SerieNF.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)

            Verifica_Serie_NF()

            If btn_NFE.Enabled = True Then Verifica_Personalizacao_NFE()

            If txt_Tipo_NFe.Enabled = False Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A licence counts as granted only when its string equals exactly "True"; anything else,
    ''' including an empty string, counts as not licensed. btn_NFE is switched off first and turned
    ''' back on if either licence is granted. Example: NFE licence "False" and NFSe licence "True"
    ''' leaves btn_NFE on, the five NFE buttons off and the two NFSe buttons on. txt_Tipo_NFe and
    ''' btn_Tipo_NFe are not touched here.
    ''' </summary>
    Private Sub Verifica_Personalizacao_NFE()
        Try
            btn_NFE.Enabled = False
            If X_Nfe_Licenca <> "True" Then
                btn_NFe_VisualizarXML.Enabled = False
                btn_Consulta_ReciboNFE.Enabled = False
                btn_ConsultaNFE.Enabled = False
                btn_Carta_Correcao_Eletronica.Enabled = False
                btn_DisponibilizarArquivoXMLNFeViaFTP.Enabled = False
            Else
                btn_NFE.Enabled = True
                btn_NFe_VisualizarXML.Enabled = True
                btn_Consulta_ReciboNFE.Enabled = True
                btn_ConsultaNFE.Enabled = True
                btn_Carta_Correcao_Eletronica.Enabled = True
                btn_DisponibilizarArquivoXMLNFeViaFTP.Enabled = True
            End If
            If X_Nfse_Licenca <> "True" Then
                btn_ConsultaSituacaoNFSe.Enabled = False
                btn_ConsultaLoteNFSe.Enabled = False

            Else
                ' The NFSe licence alone is enough to keep btn_NFE enabled, even when the NFE
                ' licence turned it off just above.
                btn_NFE.Enabled = True
                btn_ConsultaSituacaoNFSe.Enabled = True
                btn_ConsultaLoteNFSe.Enabled = True
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Verifica_Serie_NF()
        Try
            ' A non-numeric series resets only the two species flags. Buttons,
            ' Cod_Serie_Enviar_Dados_NFSE and X_Digitacao_Retroativa keep their previous values.
            If Not IsNumeric(txt_SerieNF.Text) Then
                X_Serie_NFSE = False
                X_Serie_NFS = False
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Série NF."
            Application.DoEvents()
            Dim RdoSerieNF As New ADODB.Recordset
            With RdoSerieNF
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim Sql As String = "SELECT DS_ESPECIE_NF, CD_SERIE_ENVIAR_DADOS_NFSE, X_DIGITACAO_RETROATIVA, X_PERMITE_DETALHAR_SERVICOS FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & CLng(txt_SerieNF.Text) & " AND CD_FILIAL = " & CLng(ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoSerieNF, Sql)
            Sql = String.Empty
            If RdoSerieNF.RecordCount > 0 Then
                ' The result of ValidaAutorizacaoFaturamento for this series decides whether the
                ' billing-authorisation label and combo are shown.
                If ValidaAutorizacaoFaturamento(txt_SerieNF.Text) Then
                    FatAutorizado.Visible = True
                    cmb_Aut_Fat.Visible = True
                Else
                    FatAutorizado.Visible = False
                    cmb_Aut_Fat.Visible = False
                End If
                ' A null or non-numeric CD_SERIE_ENVIAR_DADOS_NFSE is stored as 0.
                If IsNumeric(RdoSerieNF.Fields("CD_SERIE_ENVIAR_DADOS_NFSE").Value) Then
                    Cod_Serie_Enviar_Dados_NFSE = RdoSerieNF.Fields("CD_SERIE_ENVIAR_DADOS_NFSE").Value
                Else
                    Cod_Serie_Enviar_Dados_NFSE = 0
                End If
                ' With retroactive entry allowed, the document and NFE number boxes become
                ' editable and ed_Documento gets focus. Otherwise both are greyed out.
                X_Digitacao_Retroativa = RdoSerieNF.Fields("X_DIGITACAO_RETROATIVA").Value
                If X_Digitacao_Retroativa = True Then
                    ed_Documento.Enabled = True
                    ed_Documento.BackColor = SystemColors.Window
                    ed_NFE.Enabled = True
                    ed_NFE.BackColor = SystemColors.Window
                    ed_Documento.Focus()
                Else
                    ' The TAB is sent while ed_Documento is still enabled, before it is disabled
                    ' on the next lines.
                    If ed_Documento.Enabled = True Then
                        System.Windows.Forms.SendKeys.Send("{TAB}")
                    End If
                    ed_Documento.Enabled = False
                    ed_Documento.BackColor = SystemColors.ButtonFace
                    ed_NFE.Enabled = False
                    ed_NFE.BackColor = SystemColors.ButtonFace
                End If
                ' The species sets at most one of the two flags: "NFSE" sets X_Serie_NFSE, "NFS"
                ' sets X_Serie_NFS. Null or any other value leaves both False.
                If Not IsDBNull(RdoSerieNF.Fields("DS_ESPECIE_NF").Value) Then
                    If RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NFSE" Then
                        X_Serie_NFSE = True
                    Else
                        X_Serie_NFSE = False
                    End If
                Else
                    X_Serie_NFSE = False
                End If
                If Not IsDBNull(RdoSerieNF.Fields("DS_ESPECIE_NF").Value) Then
                    If RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NFS" Then
                        X_Serie_NFS = True
                    Else
                        X_Serie_NFS = False
                    End If
                Else
                    X_Serie_NFS = False
                End If
                If Not IsDBNull(RdoSerieNF.Fields("DS_ESPECIE_NF").Value) Then
                    ' "NF/NFE" enables both btn_Nota and the electronic group; "NFS" enables only
                    ' btn_Nota; "NFSE" enables only the electronic group. A null species enables
                    ' btn_Nota and leaves the electronic buttons unchanged.
                    If RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NF" Or RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NFS" Or RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NF/NFE" Then
                        btn_Nota.Enabled = True
                    Else
                        btn_Nota.Enabled = False
                    End If
                    If RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NFE" Or RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NFSE" Or RdoSerieNF.Fields("DS_ESPECIE_NF").Value = "NF/NFE" Then
                        btn_NFE.Enabled = True
                        btn_NFe_VisualizarXML.Enabled = True
                        btn_Consulta_ReciboNFE.Enabled = True
                        btn_ConsultaNFE.Enabled = True
                        btn_Carta_Correcao_Eletronica.Enabled = True
                        btn_DisponibilizarArquivoXMLNFeViaFTP.Enabled = True
                        btn_ConsultaSituacaoNFSe.Enabled = True
                        btn_ConsultaLoteNFSe.Enabled = True
                        txt_Tipo_NFe.Enabled = True
                        btn_Tipo_NFe.Enabled = True
                    Else
                        btn_NFE.Enabled = False
                        btn_NFe_VisualizarXML.Enabled = False
                        btn_Consulta_ReciboNFE.Enabled = False
                        btn_ConsultaNFE.Enabled = False
                        btn_Carta_Correcao_Eletronica.Enabled = False
                        btn_DisponibilizarArquivoXMLNFeViaFTP.Enabled = False
                        btn_ConsultaSituacaoNFSe.Enabled = False
                        btn_ConsultaLoteNFSe.Enabled = False
                        txt_Tipo_NFe.Enabled = False
                        btn_Tipo_NFe.Enabled = False
                    End If
                Else
                    btn_Nota.Enabled = True
                End If
                ' X_PERMITE_DETALHAR_SERVICOS is read without a null check and directly decides
                ' whether service detailing can be opened.
                X_Permite_Detalhar_Servicos = RdoSerieNF.Fields("X_PERMITE_DETALHAR_SERVICOS").Value
                If X_Permite_Detalhar_Servicos = False Then
                    btn_Detalhamento_Servicos.Enabled = False
                Else
                    btn_Detalhamento_Servicos.Enabled = True
                End If
            Else
                ' With no active row, plain invoicing stays available and the authorisation
                ' controls are hidden. Cod_Serie_Enviar_Dados_NFSE, X_Digitacao_Retroativa and the
                ' electronic buttons keep their earlier values.
                btn_Nota.Enabled = True
                X_Serie_NFSE = False
                X_Serie_NFS = False
                FatAutorizado.Visible = False
                cmb_Aut_Fat.Visible = False
            End If
            RdoSerieNF.Close()
            RdoSerieNF = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Labels print only for an entry whose status is Fechada. For any other status the click does
    ''' nothing and gives no message.
    ''' </summary>
    Private Sub btn_ImprimirEtiquetaNF_Click(sender As Object, e As EventArgs) Handles btn_ImprimirEtiquetaNF.Click
        If _statusLancamento = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Fechada Then
            Relatorio_Etiqueta(False)
        End If
    End Sub

    Private Sub btn_ImprimirEtiquetaMateriais_Click(sender As Object, e As EventArgs) Handles btn_ImprimirEtiquetaMateriais.Click
        ' frm_Chamou records the calling form before the label child window opens.
        frm_Chamou = Me.Name
        CentraMDIFilho(frm_Principal, frm_Materiais_Etiquetas, 0)
    End Sub

    Private Sub txt_VlFrete_FOB_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_FOB.GotFocus
        ' ComFocus and SemFocus form a pair around the field, both with mode 1. ComFocus also
        ' receives the hint text for the field.
        ComFocus(Me, txt_VlFrete_FOB, "Valor do Frete FOB.", 1)
    End Sub

    Private Sub txt_VlFrete_FOB_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete_FOB.KeyPress
        ' Funcoes.NumerosD also receives the active control's current text, so it can judge the
        ' key against what is already typed.
        e.KeyChar = (Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text)))
    End Sub

    Private Sub txt_VlFrete_FOB_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_FOB.LostFocus
        SemFocus(Me, txt_VlFrete_FOB, 1)
    End Sub

    Private Sub txt_VlFrete_FOB_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFrete_FOB.Validating
        ' Validation only reformats the form's fields through Formata_Campos. It never cancels, so
        ' any value that passes the key filter is accepted.
        Formata_Campos()
    End Sub

    Private Sub btn_Ajustar_Click(sender As Object, e As EventArgs) Handles btn_Ajustar.Click
        ' Adjusting needs a saved entry, meaning a numeric lbl_Cod. Entries that are Fechada or
        ' Cancelado are blocked silently.
        If IsNumeric(lbl_Cod.Text) Then
            If {Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Fechada, Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Cancelado}.Contains(_statusLancamento) Then
                Exit Sub
            End If

            ' After the adjustment screen is shown, the same entry code is reloaded through
            ' Localizar so the form reflects any changes.
            Centra_Detalhamento_Sem_Maximizar(frm_Notas_Faturamento_Ajuste, 1)
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        End If
    End Sub

    Private Sub txt_NrOrdemCompra_GotFocus(sender As Object, e As EventArgs) Handles txt_NrOrdemCompra.GotFocus
        ComFocus(Me, txt_NrOrdemCompra, "Número da Ordem de Compra.", 1)
    End Sub

    Private Sub txt_NrOrdemCompra_LostFocus(sender As Object, e As EventArgs) Handles txt_NrOrdemCompra.LostFocus
        SemFocus(Me, txt_NrOrdemCompra, 1)
    End Sub

    Private Sub txt_NrOrdemCompra_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrOrdemCompra.KeyPress
        ' Funcoes.Letras filters the character directly, called with False as its second argument.
        e.KeyChar = (Funcoes.Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_NrOrdemCompra_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrOrdemCompra.Validating
        ' The placeholder text and blank input skip the duplicate check, and validation is never
        ' cancelled for this field.
        If txt_NrOrdemCompra.Text = Variaveis.txt_DescCampo Then : Exit Sub : End If
        If Trim(txt_NrOrdemCompra.Text) = "" Then : Exit Sub : End If

        ' Verifica_Ordem_Compra can only warn; a repeated order number is still accepted.
        Verifica_Ordem_Compra()

        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub Verifica_Ordem_Compra()
        Try
            If Trim(txt_NrOrdemCompra.Text) <> "" Then
                ' Without a numeric client code the duplicate search is skipped, because it is
                ' scoped per client.
                If IsNumeric(txt_Cliente.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando OC Outros Lançamentos."
                    Application.DoEvents()
                    Dim Cod_Lancamento As String = ""
                    ' Single quotes are doubled so the number can sit inside a SQL string literal;
                    ' for example O'12 becomes O''12.
                    Dim Nr_Ordem_Compra As String = Replace(txt_NrOrdemCompra.Text, "'", "''")
                    ' When the entry is already saved, its own code is excluded so it does not
                    ' match itself. Busca_Campo_Tabela returns the found CD_LANCAMENTO, and a
                    ' numeric return means another entry uses this order.
                    If IsNumeric(lbl_Cod.Text) Then
                        Cod_Lancamento = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "(NR_ORDEM_COMPRA = '" & Nr_Ordem_Compra & "') AND (CD_CLIENTE = " & CLng(txt_Cliente.Text) & ") AND (CD_LANCAMENTO <> " & CLng(lbl_Cod.Text) & ")", "", "")
                    Else
                        Cod_Lancamento = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "(NR_ORDEM_COMPRA = '" & Nr_Ordem_Compra & "') AND (CD_CLIENTE = " & CLng(txt_Cliente.Text) & ")", "", "")
                    End If
                    If IsNumeric(Cod_Lancamento) Then
                        MsgBox("Ordem de Compra já Informado em Outro Lançamento!" & vbCrLf & "Código Lançamento: " & Cod_Lancamento, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_Redespacho_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador_Redespacho.GotFocus
        ComFocus(Me, txt_Transportador_Redespacho, "Código do Transportador de Redespacho.", 1)
    End Sub

    Private Sub txt_Transportador_Redespacho_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador_Redespacho.LostFocus
        SemFocus(Me, txt_Transportador_Redespacho, 1)
    End Sub


    Private Sub txt_Transportador_Redespacho_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador_Redespacho.KeyPress
        e.KeyChar = (Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar))))
    End Sub

    Private Sub txt_Transportador_Redespacho_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador_Redespacho.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Transportador_Redespacho_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_Redespacho_Validating(sender As Object, e As CancelEventArgs) Handles txt_Transportador_Redespacho.Validating
        Try
            ' The placeholder text leaves the carrier field and label untouched.
            If txt_Transportador_Redespacho.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Transportador_Redespacho.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador Redespacho."
                Application.DoEvents()
                Dim RdoTRD As New ADODB.Recordset
                With RdoTRD
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' The entity must be flagged as a carrier. Inactive carriers are still returned
                ' here so they can be reported separately below.
                Dim Sql As String = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_ATIVO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Transportador_Redespacho.Text) & " AND X_Transportador = 1"
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RdoTRD, Sql)
                Sql = String.Empty
                If RdoTRD.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' For an inactive carrier, the recordset is closed before the early exit,
                    ' because the shared close at the end is skipped.
                    If RdoTRD.Fields("X_ATIVO").Value = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "Transportador não está ativo", ErrorIconAlignment.MiddleLeft)
                        txt_Transportador_Redespacho.Focus()
                        e.Cancel = True
                        RdoTRD.Close()
                        RdoTRD = Nothing
                        Exit Sub
                    End If
                    lbl_Transportador_Redespacho.Text = RdoTRD.Fields("DS_ENTIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)
                End If
                RdoTRD.Close()
                RdoTRD = Nothing
            Else
                ' Empty or non-numeric input clears the carrier name and the error icon, and the
                ' field is accepted.
                lbl_Transportador_Redespacho.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
