' Handles the invoice-type, freight, NF-series and record-code fields of the simplified billing
' invoice form, plus its buttons for XML viewing, data import, label and report printing and
' copying. Key handlers share one pattern: Enter moves focus, Shift+Enter moves back, and the
' lookup key in Variaveis.Cd_Campo_Pesq opens the matching search. Choosing a series runs the
' Validating lookup, then Verifica_Serie_NF, then Verifica_Personalizacao_NFE, each able to
' overwrite the button states set by the one before. Verifica_Serie_NF also fills form-level flags
' (X_Serie_NFSE, X_Serie_NFS, X_Digitacao_Retroativa, X_Permite_Detalhar_Servicos,
' Cod_Serie_Enviar_Dados_NFSE) for use elsewhere on the form.
Imports System.ComponentModel

Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento
Imports Mivorio.Empresarial.Utilitarios.Enums.Entidades

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    Private Sub txt_Tipo_NFe_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_NFe.KeyDown
        Try
            ' The key is marked handled before any branch runs, so the control does no default
            ' processing for any key, including Enter.
            e.Handled = True
            If e.KeyCode = Keys.Return Then
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
            ' Variaveis.Cd_Campo_Pesq holds the lookup key code; pressing it shows the same type
            ' list as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Tipo_NFe_Click(sender, e)
            End If
            If e.Shift AndAlso e.KeyCode = Keys.Return Then
                Me.SelectNextControl(CType(sender, Control), False, True, True, True)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_NFe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_NFe.KeyPress
        ' Each typed character is replaced by the character whose code Funcoes.Numeros returns for
        ' the original key code, so all input passes through that one routine.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_NFe_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_NFe.Validating
        Try
            ' A failed check only shows the error icon and clears both the code and its label;
            ' e.Cancel is never set here, so focus still leaves the field.
            If Not IsNumeric(txt_Tipo_NFe.Text) Then
                Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Tipo_NFe, "Tipo da NF-e é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                txt_Tipo_NFe.Text = ""
                lbl_Tipo_NFe.Text = ""
                Exit Sub
            End If
            If IsNumeric(txt_Tipo_NFe.Text) Then
                ' Option Strict is off, so the text is compared numerically against the cases: "3"
                ' falls into the accepted branch, while "8" or "0" reach Case Else and are
                ' cleared.
                Select Case txt_Tipo_NFe.Text
                    Case 1, 2, 3, 4, 5, 6, 7
                    Case Else
                        Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Tipo_NFe, "Tipo da NF-e INVÁLIDA!.", ErrorIconAlignment.MiddleLeft)
                        txt_Tipo_NFe.Text = ""
                        lbl_Tipo_NFe.Text = ""
                        Exit Sub
                End Select
            End If
            If txt_Tipo_NFe.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' The description is looked up only after the range check, so Get_Tipo_NFe always
            ' receives a value from 1 to 7; the empty message then clears any earlier error icon.
            lbl_Tipo_NFe.Text = Funcoes.Get_Tipo_NFe(CLng(txt_Tipo_NFe.Text))
            Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Tipo_NFe, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_NFe_Click(sender As Object, e As EventArgs) Handles btn_Tipo_NFe.Click
        Try
            MsgBox("1 - NORMAL" & vbCrLf & vbCrLf & "3 - CONTINGÊNCIA - SCAN" & vbCrLf & vbCrLf & "5 - CONTINGÊNCIA - FS DA" & vbCrLf & vbCrLf & "6 - CONTINGÊNCIA - SVC-AN" & vbCrLf & vbCrLf & "7 - CONTINGÊNCIA - SVC-RS", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_NFe_VisualizarXML_Click(sender As Object, e As EventArgs) Handles btn_NFe_VisualizarXML.Click
        Try
            ' lbl_Cod must hold a numeric record code; with no loaded record the click does
            ' nothing.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If
            Dim objNfe As New nfe
            ' The record code and the NF-e number typed in ed_NFE are passed together, so both
            ' identify which XML is opened.
            objNfe.Abrir_XML(CLng(lbl_Cod.Text), ed_NFE.Text, 1, True, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Dados_Click(sender As Object, e As EventArgs) Handles btn_Importar_Dados.Click
        ' frm_Chamou is set before the import form opens so that form can tell which screen called
        ' it.
        Variaveis.frm_Chamou = Me.Name
        Procedures.Centra_Detalhamento(My.Forms.frm_Importar_Lancamentos, 0)
        ' Localizar runs after Centra_Detalhamento returns, reloading the form with whatever the
        ' import produced.
        Localizar()
    End Sub

    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus
        Procedures.ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus
        Procedures.SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            e.Handled = True
            ' The freight lookup key opens the search form, and Shift+Enter moves back one
            ' control.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Frete_Click(sender, e)
            End If
            If e.Shift AndAlso e.KeyCode = Keys.Return Then
                Me.SelectNextControl(CType(sender, Control), False, True, True, True)
            End If
            ' Enter here saves nothing unless ValidarUltimoCampoCabecalho accepts the sender; only
            ' then is freight validated and the header saved, in that order, so the save sees the
            ' validated freight.
            If e.KeyCode = Keys.Return AndAlso ValidarUltimoCampoCabecalho(sender) Then
                ValidarFrete()
                GravarCabecalhoEnter(e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Frete_Click(sender As Object, e As EventArgs) Handles btn_Frete.Click
        Try
            ' The "_Frete" suffix tells the shared search form which field should receive the
            ' chosen code, since frm_PesqPadrao serves several callers.
            Variaveis.frm_Nome = Me.Name & "_Frete"
            Procedures.Centra_Pesquisa(My.Forms.frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' These four controls share one handler, yet the help text always refers to txt_SerieNF
    ''' whichever control got focus.
    ''' </summary>
    Private Sub txt_SerieNF_GotFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.GotFocus, ed_Status_NFE.GotFocus, ed_NFE.GotFocus, ed_NrProtocoloNFE.GotFocus
        Procedures.ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.LostFocus, ed_Status_NFE.LostFocus, ed_NFE.LostFocus, ed_NrProtocoloNFE.LostFocus
        Procedures.SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SerieNF.KeyPress, ed_Status_NFE.KeyPress, ed_NFE.KeyPress, ed_NrProtocoloNFE.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' This handler is shared by the series field and three NF-e edit boxes, so the lookup key in
    ''' any of them opens the series search.
    ''' </summary>
    Private Sub txt_SerieNF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SerieNF.KeyDown, ed_Status_NFE.KeyDown, ed_NFE.KeyDown, ed_NrProtocoloNFE.KeyDown
        Try
            e.Handled = True
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_SerieNF_Click(sender, e)
            End If
            If e.KeyCode = Keys.Return Then
                ' The fourth argument is False, so SelectNextControl does not step into nested
                ' child controls when moving forward.
                Me.SelectNextControl(Me.ActiveControl, True, True, False, True)
            End If
            If e.Shift AndAlso e.KeyCode = Keys.Return Then
                Me.SelectNextControl(CType(sender, Control), False, True, True, True)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validation always reads txt_SerieNF, so leaving any of the four attached controls reruns the
    ''' series lookup and resets the button states.
    ''' </summary>
    Private Sub txt_SerieNF_Validating(sender As Object, e As CancelEventArgs) Handles txt_SerieNF.Validating, ed_Status_NFE.Validating, ed_NFE.Validating, ed_NrProtocoloNFE.Validating
        Try
            ' An empty series shows the error and clears the label without cancelling, so the user
            ' may leave the field blank.
            If txt_SerieNF.Text = "" Then
                Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_SerieNF.Text = ""
                Exit Sub
            End If
            If txt_SerieNF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_SerieNF.Text) Then
                ' The status text is set and DoEvents is called so the message paints before the
                ' blocking query runs.
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                Application.DoEvents()
                Dim rs As New ADODB.Recordset
                Dim strSql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' txt_SerieNF.Text reaches this query only after the IsNumeric check; the
                    ' filter needs the series, branch, company and an active row.
                    strSql = "SELECT CD_SINTEGRA, DS_SERIE, DS_ESPECIE_NF, X_DIGITACAO_RETROATIVA, X_PERMITE_DETALHAR_SERVICOS FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_SerieNF.Text & " AND CD_FILIAL = " & CLng(Val(ed_Filial.Text)) & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND X_ATIVO = 1"
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, strSql)
                    strSql = String.Empty
                    ' No matching row sets e.Cancel, keeping focus in the field until a valid
                    ' series is typed.
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A Null species leaves every electronic-invoice control in its previous
                        ' state.
                        If Not IsDBNull(.Fields("DS_ESPECIE_NF").Value) Then
                            ' "NFE", "NFSE" and "NF/NFE" count as electronic species; any other
                            ' value disables the XML, receipt, query, correction-letter and NF-e
                            ' type controls.
                            If .Fields("DS_ESPECIE_NF").Value = "NFE" Or .Fields("DS_ESPECIE_NF").Value = "NFSE" Or .Fields("DS_ESPECIE_NF").Value = "NF/NFE" Then
                                btn_NFE.Enabled = True
                                btn_NFe_VisualizarXML.Enabled = True
                                btn_Consulta_ReciboNFE.Enabled = True
                                btn_ConsultaNFE.Enabled = True
                                btn_Carta_Correcao_Eletronica.Enabled = True
                                txt_Tipo_NFe.Enabled = True
                                btn_Tipo_NFe.Enabled = True
                            Else
                                btn_NFE.Enabled = False
                                btn_NFe_VisualizarXML.Enabled = False
                                btn_Consulta_ReciboNFE.Enabled = False
                                btn_ConsultaNFE.Enabled = False
                                btn_Carta_Correcao_Eletronica.Enabled = False
                                txt_Tipo_NFe.Enabled = False
                                btn_Tipo_NFe.Enabled = False
                            End If
                        End If
                        ' CStr throws on a Null DS_SERIE, and the Catch then reports it through
                        ' Trata_Erros.
                        lbl_SerieNF.Text = CStr(.Fields("DS_SERIE").Value)
                        Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
                        ' Verifica_Serie_NF runs its own query and may overwrite the states set
                        ' above, and the license check runs last, so the final state follows
                        ' license over series.
                        Verifica_Serie_NF()
                        If btn_NFE.Enabled Then
                            Verifica_Personalizacao_NFE()
                        End If
                        ' When the NF-e type field is disabled, a TAB is sent so focus skips past
                        ' it.
                        If Not txt_Tipo_NFe.Enabled Then
                            SendKeys.Send("{TAB}")
                        End If
                    End If
                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_SerieNF.Text = ""
                Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SerieNF_Click(sender As Object, e As EventArgs) Handles btn_SerieNF.Click
        Try
            ' frm_Nome tells the series search form which form to fill; after it returns, the same
            ' series checks run as in Validating.
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(My.Forms.frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
            Verifica_Serie_NF()
            If btn_NFE.Enabled Then
                Verifica_Personalizacao_NFE()
            End If
            If Not txt_Tipo_NFe.Enabled Then
                SendKeys.Send("{TAB}")
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The license flags are strings and count only when exactly "True". With NF-e "False" and
    ''' NFS-e "True", btn_NFE ends enabled while the XML, receipt, query and correction-letter
    ''' buttons stay disabled.
    ''' </summary>
    Private Sub Verifica_Personalizacao_NFE()
        Try
            ' btn_NFE starts disabled so it ends enabled only when at least one license flag is
            ' "True".
            btn_NFE.Enabled = False
            If Variaveis.X_Nfe_Licenca <> "True" Then
                btn_NFe_VisualizarXML.Enabled = False
                btn_Consulta_ReciboNFE.Enabled = False
                btn_ConsultaNFE.Enabled = False
                btn_Carta_Correcao_Eletronica.Enabled = False
            Else
                btn_NFE.Enabled = True
                btn_NFe_VisualizarXML.Enabled = True
                btn_Consulta_ReciboNFE.Enabled = True
                btn_ConsultaNFE.Enabled = True
                btn_Carta_Correcao_Eletronica.Enabled = True
            End If
            ' The NFS-e license turns on only btn_NFE, never the four NF-e-only buttons.
            If Variaveis.X_Nfse_Licenca = "True" Then
                btn_NFE.Enabled = True
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Verifica_Serie_NF()
        Try
            ' With a non-numeric series only the two series flags are reset; the other form-level
            ' values and button states keep whatever they had.
            If Not IsNumeric(txt_SerieNF.Text) Then
                X_Serie_NFSE = False
                X_Serie_NFS = False
                Exit Sub
            End If
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando Série NF."
            Application.DoEvents()
            Dim rs As New ADODB.Recordset
            Dim strSql As String
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                strSql = "SELECT DS_ESPECIE_NF, CD_SERIE_ENVIAR_DADOS_NFSE, X_DIGITACAO_RETROATIVA, X_PERMITE_DETALHAR_SERVICOS FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_SerieNF.Text & " AND CD_FILIAL = " & CLng(Val(ed_Filial.Text)) & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND X_ATIVO = 1"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, strSql)
                strSql = String.Empty
                ' When no active row matches, btn_Nota is enabled and both series flags are
                ' cleared, while Cod_Serie_Enviar_Dados_NFSE and the retroactive and detail flags
                ' keep their old values.
                If .RecordCount > 0 Then
                    ' A Null or non-numeric companion NFS-e series code is stored as 0.
                    If IsNumeric(.Fields("CD_SERIE_ENVIAR_DADOS_NFSE").Value) Then
                        Cod_Serie_Enviar_Dados_NFSE = CLng(.Fields("CD_SERIE_ENVIAR_DADOS_NFSE").Value)
                    Else
                        Cod_Serie_Enviar_Dados_NFSE = 0
                    End If
                    ' CBool throws on Null, so a row without this flag ends in the Catch and the
                    ' remaining settings below are not applied.
                    X_Digitacao_Retroativa = CBool(.Fields("X_DIGITACAO_RETROATIVA").Value)
                    ' Retroactive entry opens the document and NF-e number fields for typing and
                    ' moves focus to the document field.
                    If X_Digitacao_Retroativa Then
                        ed_Documento.Enabled = True
                        ed_Documento.BackColor = SystemColors.Window
                        ed_NFE.Enabled = True
                        ed_NFE.BackColor = SystemColors.Window
                        ed_Documento.Focus()
                    Else
                        ' If the document field had been enabled, a TAB is sent before disabling
                        ' it so focus is not left on a control that is about to turn off.
                        If ed_Documento.Enabled Then
                            SendKeys.Send("{TAB}")
                        End If
                        ed_Documento.Enabled = False
                        ed_Documento.BackColor = SystemColors.ButtonFace
                        ed_NFE.Enabled = False
                        ed_NFE.BackColor = SystemColors.ButtonFace
                    End If
                    ' Species decides the flags: "NFSE" sets only X_Serie_NFSE and "NFS" sets only
                    ' X_Serie_NFS; every other value, or Null, leaves both False.
                    If Not IsDBNull(.Fields("DS_ESPECIE_NF").Value) Then
                        If .Fields("DS_ESPECIE_NF").Value = "NFSE" Then
                            X_Serie_NFSE = True
                        Else
                            X_Serie_NFSE = False
                        End If
                    Else
                        X_Serie_NFSE = False
                    End If
                    If Not IsDBNull(.Fields("DS_ESPECIE_NF").Value) Then
                        If .Fields("DS_ESPECIE_NF").Value = "NFS" Then
                            X_Serie_NFS = True
                        Else
                            X_Serie_NFS = False
                        End If
                    Else
                        X_Serie_NFS = False
                    End If
                    If Not IsDBNull(.Fields("DS_ESPECIE_NF").Value) Then
                        ' "NF/NFE" appears in both lists, so it enables btn_Nota and the
                        ' electronic controls together; "NFS" enables only btn_Nota and "NFSE"
                        ' only the electronic ones.
                        If .Fields("DS_ESPECIE_NF").Value = "NF" Or .Fields("DS_ESPECIE_NF").Value = "NFS" Or .Fields("DS_ESPECIE_NF").Value = "NF/NFE" Then
                            btn_Nota.Enabled = True
                        Else
                            btn_Nota.Enabled = False
                        End If
                        If .Fields("DS_ESPECIE_NF").Value = "NFE" Or .Fields("DS_ESPECIE_NF").Value = "NFSE" Or .Fields("DS_ESPECIE_NF").Value = "NF/NFE" Then
                            btn_NFE.Enabled = True
                            btn_NFe_VisualizarXML.Enabled = True
                            btn_Consulta_ReciboNFE.Enabled = True
                            btn_ConsultaNFE.Enabled = True
                            btn_Carta_Correcao_Eletronica.Enabled = True
                            txt_Tipo_NFe.Enabled = True
                            btn_Tipo_NFe.Enabled = True
                        Else
                            btn_NFE.Enabled = False
                            btn_NFe_VisualizarXML.Enabled = False
                            btn_Consulta_ReciboNFE.Enabled = False
                            btn_ConsultaNFE.Enabled = False
                            btn_Carta_Correcao_Eletronica.Enabled = False
                            txt_Tipo_NFe.Enabled = False
                            btn_Tipo_NFe.Enabled = False
                        End If
                    Else
                        ' A Null species enables btn_Nota and leaves the electronic controls
                        ' unchanged.
                        btn_Nota.Enabled = True
                    End If
                    ' CBool throws if this column is Null.
                    X_Permite_Detalhar_Servicos = CBool(.Fields("X_PERMITE_DETALHAR_SERVICOS").Value)
                Else
                    btn_Nota.Enabled = True
                    X_Serie_NFSE = False
                    X_Serie_NFS = False
                End If
                .Close()
                rs = Nothing
            End With
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirEtiquetaNF_Click(sender As Object, e As EventArgs) Handles btn_ImprimirEtiquetaNF.Click
        ' Labels print only for a saved entry; in any other status the click does nothing and
        ' shows no message.
        If _statusLancamento = EStatusLancamento.Gravado Then
            Relatorio_Etiqueta(False)
        End If
    End Sub

    Private Sub btn_ImprimirEtiquetaMateriais_Click(sender As Object, e As EventArgs) Handles btn_ImprimirEtiquetaMateriais.Click
        ' frm_Chamou is set before the material-label form opens as an MDI child so it can tell
        ' which screen called it.
        Variaveis.frm_Chamou = Me.Name
        Procedures.CentraMDIFilho(My.Forms.frm_Principal, My.Forms.frm_Materiais_Etiquetas, 0)
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub

    Private Sub btn_ImprimirLancamentoAtual_Click(sender As Object, e As EventArgs) Handles btn_ImprimirLancamentoAtual.Click
        ' The check report follows the same rule as the labels and prints only when the entry is
        ' saved.
        If _statusLancamento = EStatusLancamento.Gravado Then
            Relatorio_Conferencia()
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Procedures.ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Record codes go through the same Funcoes.Numeros key mapping as the other numeric
        ' fields.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Procedures.SemFocus(Me, txt_Codigo, 1)
    End Sub
End Class
