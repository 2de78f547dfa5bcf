' Handles the tax-code lookups, TPN search, product-catalogue searches and auxiliary windows of
' the material form. Several text boxes turn a numeric code into a description by running a
' one-row query against the PIS/COFINS tax-situation table over CnBanco, showing the description
' in a paired label and flagging unknown codes through the main form's ErrorProvider. Search
' buttons, and the search key inside a text box, put a suffixed form name into the shared frm_Nome
' before opening a shared search form. The TPN search instead passes a parameter object to a modal
' dialog, then reads the shared SelecionouRegistroPesquisa and Codigo_Pesquisado once the dialog
' closes. Menu items and buttons open detail windows for the current material, built from
' txt_Codigo and txt_Material.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.IntegracaoCatalogoProdutos.Interface
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios.Enumeradores

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The suffix appended to the form name is what sets this request apart from the other searches
    ''' that reuse frm_PesqPadrao. frm_Nome is assigned first, so it already holds the suffixed name
    ''' when Centra_Pesquisa runs.
    ''' </summary>
    Private Sub btn_Dacon_SitTributaria_COFINS_Entrada_Click(sender As Object, e As EventArgs) Handles btn_Dacon_SitTributaria_COFINS_Entrada.Click
        Try
            frm_Nome = Me.Name & "_Dacon_SitTributaria_COFINS_Entrada"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            ' Every handler in this class reports errors the same way: the exception message, the
            ' current method name obtained through reflection, and the form name go to Trata_Erros
            ' instead of propagating.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the input-side search, but with the "_Saida" suffix, so the shared search form
    ''' receives the output-side field name.
    ''' </summary>
    Private Sub btn_Dacon_SitTributaria_COFINS_Saida_Click(sender As Object, e As EventArgs) Handles btn_Dacon_SitTributaria_COFINS_Saida.Click
        Try
            frm_Nome = Me.Name & "_Dacon_SitTributaria_COFINS_Saida"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When the pressed key equals Cd_Campo_Pesq, the button's click handler is reused, so that key
    ''' inside the box opens the same search as the button. The text box's sender and key arguments
    ''' are passed on, and the click handler does not read them.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_COFINS_Entrada_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Dacon_SitTributaria_COFINS_Entrada.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Dacon_SitTributaria_COFINS_Entrada_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each typed character is replaced by what Numeros returns for its character code, converted
    ''' back to a Char, so Numeros decides which keystrokes reach the box.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_COFINS_Entrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_SitTributaria_COFINS_Entrada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' There are three paths. Text equal to Variaveis.txt_DescCampo leaves everything untouched.
    ''' Numeric text is looked up and either fills the label or shows an error and cancels. Any
    ''' other text, including empty, clears the label and the error without cancelling.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_COFINS_Entrada_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_SitTributaria_COFINS_Entrada.Validating
        Try
            Dim CnapePesq As ADODB.Recordset
            Dim strSQL As String
            Dim CRse_Pesq As ADODB.Recordset

            ' Leaving here skips the query and any change to the label or the error icon.
            If txt_Dacon_SitTributaria_COFINS_Entrada.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Dacon_SitTributaria_COFINS_Entrada.Text) Then
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária COFINS Entrada."
                Application.DoEvents()

                ' CnapePesq and CRse_Pesq point to one Recordset object, so the connection and
                ' cursor settings made through CRse_Pesq apply to the recordset that
                ' Abrir_RecordSet opens through CnapePesq.
                CnapePesq = New ADODB.Recordset
                CRse_Pesq = CnapePesq
                CRse_Pesq.ActiveConnection = CnBanco
                ' CursorLocation 3 is ADO's client-side cursor, which lets RecordCount below
                ' return the real number of rows.
                CRse_Pesq.CursorLocation = 3

                ' The code is appended without quotes, which works only because IsNumeric has
                ' passed. For example, text "50" gives "... WHERE CD_SITTRIBUTARIA_PIS_COFINS =
                ' 50".
                strSQL = "SELECT DS_SITTRIBUTARIA_PIS_COFINS FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS WHERE CD_SITTRIBUTARIA_PIS_COFINS = " & txt_Dacon_SitTributaria_COFINS_Entrada.Text

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, CnapePesq, strSQL)

                strSQL = String.Empty

                ' No row means the code does not exist. Setting e.Cancel keeps focus in the box
                ' until the user corrects it or enters non-numeric text.
                If CRse_Pesq.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_COFINS_Entrada, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only the current first row is read, since the query filters on a single
                    ' code.
                    lbl_Dacon_SitTributaria_COFINS_Entrada.Text = CRse_Pesq.Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value
                    ' An empty message clears an error icon left over from an earlier failed
                    ' validation.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_COFINS_Entrada, "", ErrorIconAlignment.MiddleLeft)
                End If

                CRse_Pesq.Close()
                CnapePesq = Nothing
                CRse_Pesq = Nothing
            Else
                ' Non-numeric text, such as an emptied box, is accepted without cancelling, so the
                ' user can leave the field blank.
                lbl_Dacon_SitTributaria_COFINS_Entrada.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_COFINS_Entrada, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Dacon_SitTributaria_COFINS_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Dacon_SitTributaria_COFINS_Saida.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Dacon_SitTributaria_COFINS_Saida_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Dacon_SitTributaria_COFINS_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_SitTributaria_COFINS_Saida.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Mirrors the input-side validator for the output-side box, with the same three paths, and
    ''' writes the description to lbl_Dacon_SitTributaria_COFINS_Saida.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_COFINS_Saida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_SitTributaria_COFINS_Saida.Validating
        Try
            Dim CnapePesq As ADODB.Recordset
            Dim strSQL As String
            Dim CRse_Pesq As ADODB.Recordset

            If txt_Dacon_SitTributaria_COFINS_Saida.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Dacon_SitTributaria_COFINS_Saida.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária COFINS Entrada."
                Application.DoEvents()

                CnapePesq = New ADODB.Recordset
                CRse_Pesq = CnapePesq
                CRse_Pesq.ActiveConnection = CnBanco
                CRse_Pesq.CursorLocation = 3

                strSQL = "SELECT DS_SITTRIBUTARIA_PIS_COFINS FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS WHERE CD_SITTRIBUTARIA_PIS_COFINS = " & txt_Dacon_SitTributaria_COFINS_Saida.Text

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, CnapePesq, strSQL)

                strSQL = String.Empty

                If CRse_Pesq.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_COFINS_Saida, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Dacon_SitTributaria_COFINS_Saida.Text = CRse_Pesq.Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_COFINS_Saida, "", ErrorIconAlignment.MiddleLeft)
                End If

                CRse_Pesq.Close()
                CnapePesq = Nothing
                CRse_Pesq = Nothing
            Else
                lbl_Dacon_SitTributaria_COFINS_Saida.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_COFINS_Saida, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' ComFocus receives the form, the box, a hint text and 0 when focus arrives. SemFocus is
    ''' called with 1 when focus leaves.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_COFINS_Entrada_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_SitTributaria_COFINS_Entrada.GotFocus
        Call ComFocus(Me, txt_Dacon_SitTributaria_COFINS_Entrada, "Código da Situação Tributária COFINS.", 0)
    End Sub
    Private Sub txt_Dacon_SitTributaria_COFINS_Entrada_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_SitTributaria_COFINS_Entrada.LostFocus
        Call SemFocus(Me, txt_Dacon_SitTributaria_COFINS_Entrada, 1)
    End Sub
    Private Sub txt_Dacon_SitTributaria_COFINS_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_SitTributaria_COFINS_Saida.GotFocus
        Call ComFocus(Me, txt_Dacon_SitTributaria_COFINS_Saida, "Código da Situação Tributária COFINS.", 0)
    End Sub
    Private Sub txt_Dacon_SitTributaria_COFINS_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_SitTributaria_COFINS_Saida.LostFocus
        Call SemFocus(Me, txt_Dacon_SitTributaria_COFINS_Saida, 1)
    End Sub
    ''' <summary>
    ''' NumerosD gets the key code plus the current text of the active control, which is this box
    ''' while it receives keys, so the filter can take what is already typed into account.
    ''' </summary>
    Private Sub txtAreaAtendida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAreaAtendida.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NCM_TextChanged(sender As Object, e As EventArgs) Handles txt_NCM.TextChanged
    End Sub
    Private Sub txt_NrLargura_TextChanged(sender As Object, e As EventArgs) Handles txt_NrLargura.TextChanged
    End Sub

    Private Sub txt_NrAltura_TextChanged(sender As Object, e As EventArgs) Handles txt_NrAltura.TextChanged
    End Sub

    Private Sub txt_CodBarras_TextChanged(sender As Object, e As EventArgs) Handles txt_CodBarras.TextChanged

    End Sub

    ''' <summary>
    ''' The number passed to CentralizarPesquisa picks the field: 1 searches COFINS output and 2
    ''' searches PIS output.
    ''' </summary>
    Private Sub btn_SitTributaria_COFINS_Saida_Click(sender As Object, e As EventArgs) Handles btnSitTributariaCOFINSSaida.Click
        CentralizarPesquisa(1)
    End Sub
    Private Sub btn_SitTributaria_PIS_Saida_Click(sender As Object, e As EventArgs) Handles btnSitTributariaPISSaida.Click
        CentralizarPesquisa(2)
    End Sub
    ''' <summary>
    ''' Only tipo = 1 selects the COFINS suffix. Any other value, such as 2 or 0, falls through to
    ''' the PIS suffix.
    ''' </summary>
    Private Function CentralizarPesquisa(tipo As Integer)
        If tipo = 1 Then
            PesquisarPISCOFINS("_SitTributaria_PIS_COFINS_Saida_COFINS")
        Else
            PesquisarPISCOFINS("_SitTributaria_PIS_COFINS_Saida_PIS")
        End If
    End Function
    ''' <summary>
    ''' Launches the shared search in the same way as the Dacon buttons, with the field suffix
    ''' supplied by the caller. The suffix is set in frm_Nome before Centra_Pesquisa opens
    ''' frm_PesqPadrao.
    ''' </summary>
    Private Function PesquisarPISCOFINS(formularioNome As String)
        Try
            frm_Nome = Me.Name & formularioNome
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Here 1 means PIS, the opposite of CentralizarPesquisa, where 1 means COFINS.
    ''' </summary>
    Private Sub txtSitTributariaPISSaida_TextChanged(sender As Object, e As EventArgs) Handles txtSitTributariaPISSaida.TextChanged
        CarregarDescricaoCampoPISCOFINS(1)
    End Sub
    Private Sub txtSitTributariaCOFINSSaida_TextChanged(sender As Object, e As EventArgs) Handles txtSitTributariaCOFINSSaida.TextChanged
        CarregarDescricaoCampoPISCOFINS(2)
    End Sub
    ''' <summary>
    ''' Runs on every text change, so each keystroke that leaves a numeric value triggers a database
    ''' query. tipo 1 reads the PIS box, and any other value reads the COFINS box. Because this is
    ''' not a Validating event, nothing is cancelled and focus is never held.
    ''' </summary>
    Private Function CarregarDescricaoCampoPISCOFINS(tipo As Integer)
        Dim descricaoSituacao As String = ""

        If tipo = 1 Then
            descricaoSituacao = txtSitTributariaPISSaida.Text
        Else
            descricaoSituacao = txtSitTributariaCOFINSSaida.Text
        End If

        Try
            ' Numeric text is looked up in the tax-situation table. Empty text clears the label
            ' quietly. Any other text clears the label and shows an error.
            If IsNumeric(descricaoSituacao) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária PIS/COFINS Saída."
                Application.DoEvents()

                Dim CnapePesq As New ADODB.Recordset
                Dim CRse_Pesq As ADODB.Recordset
                Dim strSQL As String

                ' As in the validators, both variables refer to one Recordset, and the client
                ' cursor is set so RecordCount is reliable.
                CRse_Pesq = CnapePesq
                CRse_Pesq.ActiveConnection = CnBanco
                CRse_Pesq.CursorLocation = 3

                strSQL = "SELECT DS_SITTRIBUTARIA_PIS_COFINS FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS WHERE CD_SITTRIBUTARIA_PIS_COFINS = " & descricaoSituacao

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, CnapePesq, strSQL)

                strSQL = String.Empty

                ' No matching code shows the error icon on whichever box tipo selected. For
                ' example, typing "999" with no such code marks the box after the last keystroke.
                If CRse_Pesq.RecordCount = 0 Then
                    If tipo = 1 Then
                        lblSitTributariaPISSaida.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtSitTributariaPISSaida, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtSitTributariaCOFINSSaida, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' The found description goes to the label paired with the box selected by
                    ' tipo.
                    If tipo = 1 Then
                        lblSitTributariaPISSaida.Text = CRse_Pesq.Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value
                    Else
                        lblSitTributariaCOFINSSaida.Text = CRse_Pesq.Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value
                    End If
                End If

                CRse_Pesq.Close()
                CnapePesq = Nothing
                CRse_Pesq = Nothing
            Else
                ' An empty box clears only the label, so erasing a code is not treated as an
                ' error. Text such as "A1" clears the label and shows the error.
                If descricaoSituacao = "" Then
                    If tipo = 1 Then
                        lblSitTributariaPISSaida.Text = ""
                    Else
                        lblSitTributariaCOFINSSaida.Text = ""
                    End If
                Else
                    If tipo = 1 Then
                        lblSitTributariaPISSaida.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtSitTributariaPISSaida, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                    Else
                        lblSitTributariaCOFINSSaida.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtSitTributariaCOFINSSaida, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Opens the category window for the current code and description through Centra_Detalhamento
    ''' with mode 3.
    ''' </summary>
    Private Sub CategoriaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CategoriaToolStripMenuItem.Click
        Dim categoriaMaterial As New FrmMateriaisCategorias(txt_Codigo.Text, Me.txt_Material.Text)
        Procedures.Centra_Detalhamento(categoriaMaterial, 3)
    End Sub
    ''' <summary>
    ''' Returns the account description for a numeric code, limited to the current company
    ''' Codigo_Empresa. Non-numeric input returns "" without touching the database. Both values are
    ''' placed in the query without quotes, which relies on the IsNumeric check for the code.
    ''' </summary>
    Private Function BuscarNomeContaContabil(codigoConta As String) As String
        If IsNumeric(codigoConta) Then
            Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_CONTA FROM TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = {codigoConta} AND CD_EMPRESA = {Codigo_Empresa}")
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' An empty or non-numeric code opens nothing. Otherwise, the e-commerce window opens modally
    ''' for that code.
    ''' </summary>
    Private Sub btnDadosEcommerce_Click(sender As Object, e As EventArgs) Handles btnDadosEcommerce.Click
        If IsNumeric(txt_Codigo.Text) Then
            Dim formulario As New frmMateriaisEcommerce(txt_Codigo.Text)
            formulario.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Requires a description. A Material entity carrying the form's code and description is built
    ''' and handed to the per-branch default-lot window.
    ''' </summary>
    Private Sub LotePadrãoPorFilialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LotePadrãoPorFilialToolStripMenuItem.Click
        If Not String.IsNullOrEmpty(txt_Material.Text) Then
            Try
                Dim loteFilial As New FrmLotePadraoFilialMaterial(New Mivorio.Empresarial.Entities.Materiais.Material With {.Codigo = txt_Codigo.Text, .Descricao = txt_Material.Text})
                Procedures.Centra_Detalhamento(loteFilial, 0)
            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same guard and entity as the per-branch lot window, but it opens the per-branch
    ''' default-warehouse window.
    ''' </summary>
    Private Sub AlmoxarifadoPadrãoPorFilialToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmoxarifadoPadrãoPorFilialToolStripMenuItem.Click
        If Not String.IsNullOrEmpty(txt_Material.Text) Then
            Try
                Dim loteFilial As New FrmAlmoxarifadoPadraoFilialMaterial(New Mivorio.Empresarial.Entities.Materiais.Material With {.Codigo = txt_Codigo.Text, .Descricao = txt_Material.Text})
                Procedures.Centra_Detalhamento(loteFilial, 0)
            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Index 0 disables the TPN code box, its search button and the classification combo, and
    ''' clears the error icons on density and concentration. Any other index enables classification
    ''' only when Cod_Tipo_Empresa is 3, and enables the TPN controls only if an NCM is filled in.
    ''' Otherwise the controls keep their current state.
    ''' </summary>
    Private Sub cmb_Controlado_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Controlado.SelectedIndexChanged
        Try
            If cmb_Controlado.SelectedIndex = 0 Then

                txtCodigoTPN.Enabled = False
                btnCd_ProdutoTPN.Enabled = False
                cmb_Selecao_Classificacao.Enabled = False

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDensidade, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrConcentracao, "", ErrorIconAlignment.MiddleLeft)
            Else
                If Cod_Tipo_Empresa = 3 Then

                    cmb_Selecao_Classificacao.Enabled = True

                    If txt_NCM.Text <> "" Then
                        txtCodigoTPN.Enabled = True
                        btnCd_ProdutoTPN.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub TxtDescricaoTPN_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Each keystroke passes through Letras with False, and the character it returns replaces the
    ''' typed one.
    ''' </summary>
    Private Sub TxtCodigoTPN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigoTPN.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub BtnCd_ProdutoTNP_Click(sender As Object, e As EventArgs) Handles btnCd_ProdutoTPN.Click
        PesquisarProdutoTNP()
    End Sub

    ''' <summary>
    ''' ChamarFormularioTNP shows the modal search. Once it closes, the shared flag shows whether a
    ''' row was chosen. The flag is reset at once so a later search does not see a stale True. A
    ''' positive Codigo_Pesquisado fills the box and loads the TPN description into lblTNP. A zero
    ''' code shows an error instead.
    ''' </summary>
    Private Sub PesquisarProdutoTNP()
        ChamarFormularioTNP()

        If SelecionouRegistroPesquisa Then

            SelecionouRegistroPesquisa = False
            If Codigo_Pesquisado > 0 Then
                txtCodigoTPN.Text = Codigo_Pesquisado
                BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_MATERIAIS_NCM_TPN", lblTNP, txtCodigoTPN, "DS_TPN", "CD_TPN", "", True, False)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtCodigoTPN, "Produto não encontrado.", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A numeric NCM is required. Without one, only the error is shown and no dialog opens.
    ''' Codigo_Pesquisado is zeroed before the dialog so that an earlier code cannot be mistaken for
    ''' a new choice.
    ''' </summary>
    Public Sub ChamarFormularioTNP()

        If txt_NCM.Text = "" OrElse Not IsNumeric(txt_NCM.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCodigoTPN, "Informe o NCM para pesquisar.", ErrorIconAlignment.MiddleLeft)
        Else
            Codigo_Pesquisado = 0

            ' Four grid columns are defined. The query joins the TPN table to the NCM table on
            ' CD_NCM, which makes NR_NCM available for the filter below.
            Dim paramPesquisa As New ParametrosPesquisa
            paramPesquisa.tituloFormulario = "Pesquisa Cod NCM"
            paramPesquisa.AdicionarColunaGrid("Cod. TPN", "CD_TPN", False, 120, True, True, DataGridViewContentAlignment.NotSet)
            paramPesquisa.AdicionarColunaGrid("Cod. NCM", "CD_NCM", False, 180, False, False, DataGridViewContentAlignment.NotSet)
            paramPesquisa.AdicionarColunaGrid("Numero Cod. TPN", "NR_CODIGO_TPN", False, 180, True, True, DataGridViewContentAlignment.NotSet)
            paramPesquisa.AdicionarColunaGrid("Descrição TPN", "DS_TPN", True, 400, True, True, DataGridViewContentAlignment.NotSet)
            paramPesquisa.tabelaPesquisa = "TBL_MATERIAIS_NCM_TPN"
            paramPesquisa.sqlPesquisa = "SELECT TBL_MATERIAIS_NCM_TPN.DS_TPN," &
            "TBL_MATERIAIS_NCM_TPN.CD_NCM," &
            "TBL_MATERIAIS_NCM_TPN.CD_TPN," &
            "TBL_MATERIAIS_NCM_TPN.NR_CODIGO_TPN " &
            "FROM TBL_MATERIAIS_NCM INNER JOIN TBL_MATERIAIS_NCM_TPN " &
            " ON TBL_MATERIAIS_NCM.CD_NCM = TBL_MATERIAIS_NCM_TPN.CD_NCM "

            ' The filter keeps only TPN rows for the typed NCM. For example, NCM "12345678" gives
            ' "NR_NCM =12345678", without quotes, which relies on the IsNumeric check above.
            paramPesquisa.filtroSqlPesquisa = $"NR_NCM ={txt_NCM.Text}"

            Dim formularioPesquisa As New frmPesquisaPadraoPraticagem(paramPesquisa, 0)

            formularioPesquisa.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Empty text is skipped. A numeric code is resolved into lblTNP, and any other text shows
    ''' "Produto não encontrado." This validator never sets e.Cancel, so focus can always leave the
    ''' box.
    ''' </summary>
    Private Sub TxtCodigoTPN_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigoTPN.Validating
        Try

            If txtCodigoTPN.Text = "" Then
                Exit Sub
            End If

            If IsNumeric(txtCodigoTPN.Text) Then

                BuscaNomePesquisaSecundaria(txtCodigoTPN.Text, "TBL_MATERIAIS_NCM_TPN", lblTNP, txtCodigoTPN, "DS_TPN", "CD_TPN", "", True, False)

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txtCodigoTPN, "Produto não encontrado.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The window opens only for a non-empty code, which is passed as an Integer through CInt.
    ''' </summary>
    Private Sub btnUnidadeTributavel_Click(sender As Object, e As EventArgs) Handles btnUnidadeTributavel.Click

        If txt_Codigo.Text <> "" Then

            Dim categoriaMaterial As New FrmUnidadeTributavel(CInt(txt_Codigo.Text))
            Procedures.Centra_Detalhamento(categoriaMaterial, 3)
        End If


    End Sub

    ''' <summary>
    ''' A barcode is required. The button, the barcode box, the barcode text and an empty
    ''' description are passed to BuscarProdutoApiCatalogo.
    ''' </summary>
    Private Sub btnBuscarDetalhesByCodigoBarra_Click(sender As Object, e As EventArgs) Handles btnBuscarDetalhesByCodigoBarra.Click
        Try
            If txt_CodBarras.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CodBarras, "Código de barra obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else

                BuscarProdutoApiCatalogo(sender, txt_CodBarras, txt_CodBarras.Text, String.Empty)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A description is required. frm_Nome gets the plain form name with no suffix, and
    ''' Codigo_Pesquisado is zeroed so that a stale code is not read after the GS1 material search
    ''' opens.
    ''' </summary>
    Private Sub btnBuscarDetalhesByDescricao_Click(sender As Object, e As EventArgs) Handles btnBuscarDetalhesByDescricao.Click
        Try

            If txt_Material.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Material, "Descrição é obrigatória.", ErrorIconAlignment.MiddleLeft)
            Else

                frm_Nome = Me.Name
                Codigo_Pesquisado = 0
                Centra_Pesquisa(frmPesquisaMaterialGs1, "frm_Materiais", False, False)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
