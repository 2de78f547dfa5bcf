' Handles field-level input for part of the materials form. Each text box gets a
' Procedures.ComFocus call on focus, a Procedures.SemFocus call on leaving, a KeyPress filter and
' often a Validating check. Three code boxes (PIS/COFINS situation for outgoing and incoming, and
' the SPED inventory ledger account) are looked up on Validating through an ADODB recordset on the
' shared CnBanco connection. A match shows its description in the neighbouring label; a miss
' cancels validation and raises an error through frm_Principal.ErrorProvider. Pressing the
' Cd_Campo_Pesq key in those three boxes runs their button handlers, which set the shared frm_Nome
' before opening a search form. Numeric measure and rate boxes call Formata_Campos when validated,
' the last-sale date goes through Format_Data, and every Catch passes the message plus the
' handler's name to Trata_Erros.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Color
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.IntegracaoTalroLix

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the key whose code equals Cd_Campo_Pesq does anything here: it runs the same lookup as
    ''' the button beside the box. The KeyEventArgs can be passed where the click handler expects
    ''' EventArgs because KeyEventArgs derives from EventArgs.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Saida_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Dacon_SitTributaria_PIS_Saida.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Dacon_SitTributaria_PIS_COFINS_Saida_Click(sender, e)
        Catch Exc As Exception
            ' GetCurrentMethod returns the running handler, so a failure here reaches Trata_Erros
            ' as the exception text, a line break, then "Natureza do Evento:
            ' txt_Dacon_SitTributaria_PIS_COFINS_Saida_KeyDown".
            Call Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Saida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Dacon_SitTributaria_PIS_Saida.KeyPress
        ' Numeros receives the typed character's numeric code. Its return value is turned back
        ' into a Char and replaces the keystroke, so whatever code it returns is what the box
        ' receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the typed situation code against TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS and either
    ''' shows its description or refuses to let focus leave the box.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Saida_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_SitTributaria_PIS_Saida.Validating
        Dim oRs As ADODB.Recordset, sSQL As String, Tabela As ADODB.Recordset

        Try
            ' Text equal to txt_DescCampo ends the handler before any check, so the label and the
            ' error state are left as they were.
            If txt_Dacon_SitTributaria_PIS_Saida.Text = txt_DescCampo Then Exit Sub
            ' IsNumeric decides whether the database is queried at all. Empty or non-numeric text,
            ' where IsNumeric returns False, goes to the Else branch instead.
            If IsNumeric(txt_Dacon_SitTributaria_PIS_Saida.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária PIS/COFINS Saída."

                ' DoEvents processes pending window messages, so the status text set just above
                ' can be painted before the query holds the UI thread.
                Call Application.DoEvents()
                oRs = New ADODB.Recordset
                ' Tabela and oRs point to the same recordset. The connection and cursor settings
                ' made through the With block therefore apply to the object handed to
                ' Abrir_RecordSet as oRs.
                Tabela = oRs
                With Tabela
                    .ActiveConnection = CnBanco
                    ' With a client-side ADO cursor, RecordCount reports the actual number of rows
                    ' fetched, which the zero test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Typing 50 builds "... WHERE CD_SITTRIBUTARIA_PIS_COFINS = 50". The text is
                    ' placed into the statement unquoted, as a number.
                    sSQL = "SELECT DS_SITTRIBUTARIA_PIS_COFINS FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS WHERE CD_SITTRIBUTARIA_PIS_COFINS = " + txt_Dacon_SitTributaria_PIS_Saida.Text

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, oRs, sSQL)

                    sSQL = String.Empty

                    ' No row means an unknown code: the message is attached to the box and
                    ' e.Cancel = True keeps focus there. Only a known code, or text that fails
                    ' IsNumeric, lets the user move on.
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_PIS_Saida, "Nenhuma Situação Tributária com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Reads the only column the query selects. The Else branch is reached only
                        ' when at least one row came back.
                        lbl_Dacon_SitTributaria_PIS_Saida.Text = .Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_PIS_Saida, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed inside the With block, after its field has been
                    ' read, and both references are released below.
                    .Close()

                End With
                oRs = Nothing
                Tabela = Nothing

            Else
                ' Non-numeric or empty text is taken as "no code": the description is blanked and
                ' Provider_Erro is called with an empty message instead of a lookup.
                lbl_Dacon_SitTributaria_PIS_Saida.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_PIS_Saida, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the general search form frm_PesqPadrao for the outgoing situation code. This handler
    ''' also runs from the KeyDown handler above.
    ''' </summary>
    Private Sub btn_Dacon_SitTributaria_PIS_COFINS_Saida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Dacon_SitTributaria_PIS_Saida.Click
        Try
            ' On a form named frm_Materiais this sets frm_Nome to
            ' "frm_Materiais_Dacon_SitTributaria_PIS_COFINS_Saida". The Centra_Pesquisa call is
            ' identical for the incoming box, so this shared value is the only thing that differs
            ' between the two searches.
            frm_Nome = Me.Name + "_Dacon_SitTributaria_PIS_COFINS_Saida"

            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Portuguese text is the description this box passes to ComFocus. SemFocus is called for
    ''' the same box when it loses focus.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Entrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Dacon_SitTributaria_PIS_Entrada.GotFocus
        Call Procedures.ComFocus(Me, txt_Dacon_SitTributaria_PIS_Entrada, "Código da Situação Tributária PIS/COFINS.", 0)
    End Sub

    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Entrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Dacon_SitTributaria_PIS_Entrada.LostFocus
        Call Procedures.SemFocus(Me, txt_Dacon_SitTributaria_PIS_Entrada, 1)
    End Sub

    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Entrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Dacon_SitTributaria_PIS_Entrada.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Dacon_SitTributaria_PIS_COFINS_Entrada_Click(sender, e)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same keystroke filter as the outgoing box: the typed code goes through Numeros and its
    ''' result replaces the key.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Entrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Dacon_SitTributaria_PIS_Entrada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Mirrors the outgoing-code validation, but works on the incoming box and its label.
    ''' </summary>
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Entrada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_SitTributaria_PIS_Entrada.Validating
        Dim oRs As ADODB.Recordset, sSQL As String, Tabela As ADODB.Recordset

        Try
            If txt_Dacon_SitTributaria_PIS_Entrada.Text = txt_DescCampo Then Exit Sub


            If IsNumeric(txt_Dacon_SitTributaria_PIS_Entrada.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária PIS/COFINS Entrada."

                Call Application.DoEvents()
                oRs = New ADODB.Recordset
                Tabela = oRs
                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Queries the same table and column as the outgoing lookup, so incoming and
                    ' outgoing codes are checked against one list of situations.
                    sSQL = "SELECT DS_SITTRIBUTARIA_PIS_COFINS FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS WHERE CD_SITTRIBUTARIA_PIS_COFINS = " + txt_Dacon_SitTributaria_PIS_Entrada.Text

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, oRs, sSQL)

                    sSQL = String.Empty

                    ' A miss cancels validation and keeps focus in the incoming box, exactly as on
                    ' the outgoing side.
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_PIS_Entrada, "Nenhuma Situação Tributária com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Dacon_SitTributaria_PIS_Entrada.Text = .Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_PIS_Entrada, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()

                End With
                oRs = Nothing
                Tabela = Nothing
            Else
                ' Empty or non-numeric text blanks the incoming description and calls
                ' Provider_Erro with an empty message, with no query.
                lbl_Dacon_SitTributaria_PIS_Entrada.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_SitTributaria_PIS_Entrada, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same search form as the outgoing button. The suffix on frm_Nome is the only
    ''' difference between the two calls.
    ''' </summary>
    Private Sub btn_Dacon_SitTributaria_PIS_COFINS_Entrada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Dacon_SitTributaria_PIS_Entrada.Click
        Try
            frm_Nome = Me.Name + "_Dacon_SitTributaria_PIS_COFINS_Entrada"

            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The maximum consumer value box, and the six numeric boxes after it, follow one pattern. They
    ''' have focus hint calls, a NumerosD keystroke filter and a Validating handler that calls
    ''' Formata_Campos.
    ''' </summary>
    Private Sub txtValorMpcAnvisa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorMpcAnvisa.GotFocus
        Call Procedures.ComFocus(Me, txtValorMpcAnvisa, "Valor máximo consumidor.", 0)
    End Sub
    Private Sub txtValorMpcAnvisa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorMpcAnvisa.KeyPress
        ' During KeyPress the new character is not yet in the text, and Me.ActiveControl is the
        ' box receiving the key. NumerosD therefore gets the key code together with the text typed
        ' so far.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txtValorMpcAnvisa_LostFocus(sender As Object, e As System.EventArgs) Handles txtValorMpcAnvisa.LostFocus
        Call Procedures.SemFocus(Me, txtValorMpcAnvisa, 1)
    End Sub
    Private Sub txtValorMpcAnvisa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtValorMpcAnvisa.Validating
        Try
            ' As in the lookups, text equal to txt_DescCampo skips the formatting call.
            If txtValorMpcAnvisa.Text = txt_DescCampo Then Exit Sub
            ' Seven boxes call this same Formata_Campos on validation: this one, both Dacon rates,
            ' the minimum height, width and square metre, and the quantity index.
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Anvisa code and aggregation code boxes have only focus handlers, with no KeyPress filter
    ''' and no Validating check.
    ''' </summary>
    Private Sub txtCodigoAnvisa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigoAnvisa.GotFocus
        Call Procedures.ComFocus(Me, txtCodigoAnvisa, "Código Anvisa.", 0)
    End Sub
    Private Sub txtCodigoAnvisa_LostFocus(sender As Object, e As System.EventArgs) Handles txtCodigoAnvisa.LostFocus
        Call Procedures.SemFocus(Me, txtCodigoAnvisa, 1)
    End Sub

    Private Sub txtCodigoAgregacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigoAgregacao.GotFocus
        Call Procedures.ComFocus(Me, txtCodigoAgregacao, "Código agregação.", 0)
    End Sub
    Private Sub txtCodigoAgregacao_LostFocus(sender As Object, e As System.EventArgs) Handles txtCodigoAgregacao.LostFocus
        Call Procedures.SemFocus(Me, txtCodigoAgregacao, 1)
    End Sub

    ''' <summary>
    ''' Dacon PIS rate box; it uses the same decimal keystroke filter and Formata_Campos call as the
    ''' other numeric boxes.
    ''' </summary>
    Private Sub txt_Dacon_AlPis_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Dacon_AlPis.GotFocus
        Call Procedures.ComFocus(Me, txt_Dacon_AlPis, "Alíquota Pis Dacon.", 0)
    End Sub
    Private Sub txt_Dacon_AlPis_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Dacon_AlPis.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Dacon_AlPis_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Dacon_AlPis.LostFocus
        Call Procedures.SemFocus(Me, txt_Dacon_AlPis, 1)
    End Sub
    Private Sub txt_Dacon_AlPis_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_AlPis.Validating
        Try
            ' Skips formatting when the text equals txt_DescCampo.
            If txt_Dacon_AlPis.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dacon COFINS rate box; it follows the same pattern as the PIS rate.
    ''' </summary>
    Private Sub txt_Dacon_AlCofins_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Dacon_AlCofins.GotFocus
        Call Procedures.ComFocus(Me, txt_Dacon_AlCofins, "Alíquota Cofins Dacon.", 0)
    End Sub
    Private Sub txt_Dacon_AlCofins_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Dacon_AlCofins.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Dacon_AlCofins_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Dacon_AlCofins.LostFocus
        Call Procedures.SemFocus(Me, txt_Dacon_AlCofins, 1)
    End Sub
    Private Sub txt_Dacon_AlCofins_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Dacon_AlCofins.Validating
        Try
            ' Skips formatting when the text equals txt_DescCampo.
            If txt_Dacon_AlCofins.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Product code box for the Dacon differentiated rate. It takes Letras-filtered input and has
    ''' no Validating check.
    ''' </summary>
    Private Sub txt_Dacon_Codigo_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Dacon_Codigo_Produto.GotFocus
        Call Procedures.ComFocus(Me, txt_Dacon_Codigo_Produto, "Código do Produto Dacon - Alíquota Diferenciada.", 0)
    End Sub
    Private Sub txt_Dacon_Codigo_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Dacon_Codigo_Produto.KeyPress
        ' Letras takes and returns a Char directly, unlike Numeros and NumerosD, which work on
        ' integer codes that are converted back to Char.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Dacon_Codigo_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Dacon_Codigo_Produto.LostFocus
        Call Procedures.SemFocus(Me, txt_Dacon_Codigo_Produto, 1)
    End Sub

    ''' <summary>
    ''' Minimum height box; it follows the shared numeric pattern.
    ''' </summary>
    Private Sub txt_NrAltura_Minima_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrAltura_Minima.GotFocus
        Call Procedures.ComFocus(Me, txt_NrAltura_Minima, "Altura Mínima.", 0)
    End Sub
    Private Sub txt_NrAltura_Minima_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAltura_Minima.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrAltura_Minima_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrAltura_Minima.LostFocus
        Call Procedures.SemFocus(Me, txt_NrAltura_Minima, 1)
    End Sub
    Private Sub txt_NrAltura_Minima_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrAltura_Minima.Validating
        Try
            ' Skips formatting when the text equals txt_DescCampo.
            If txt_NrAltura_Minima.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Minimum width box; it follows the shared numeric pattern.
    ''' </summary>
    Private Sub txt_NrLargura_Minima_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura_Minima.GotFocus
        Call Procedures.ComFocus(Me, txt_NrLargura_Minima, "Largura Mínima.", 0)
    End Sub
    Private Sub txt_NrLargura_Minima_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrLargura_Minima.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrLargura_Minima_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrLargura_Minima.LostFocus
        Call Procedures.SemFocus(Me, txt_NrLargura_Minima, 1)
    End Sub
    Private Sub txt_NrLargura_Minima_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrLargura_Minima.Validating
        Try
            ' Skips formatting when the text equals txt_DescCampo.
            If txt_NrLargura_Minima.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Minimum square metre box; it follows the shared numeric pattern.
    ''' </summary>
    Private Sub txt_NrMetro_Quadrado_Minimo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrMetro_Quadrado_Minimo.GotFocus
        Call Procedures.ComFocus(Me, txt_NrMetro_Quadrado_Minimo, "Metro Quadrado Mínimo.", 0)
    End Sub
    Private Sub txt_NrMetro_Quadrado_Minimo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrMetro_Quadrado_Minimo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrMetro_Quadrado_Minimo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrMetro_Quadrado_Minimo.LostFocus
        Call Procedures.SemFocus(Me, txt_NrMetro_Quadrado_Minimo, 1)
    End Sub
    Private Sub txt_NrMetro_Quadrado_Minimo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrMetro_Quadrado_Minimo.Validating
        Try
            ' Skips formatting when the text equals txt_DescCampo.
            If txt_NrMetro_Quadrado_Minimo.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_Simulador_Venda through CentraMDIFilho with frm_Principal as its first argument.
    ''' </summary>
    Private Sub btn_Simulador_Venda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Simulador_Venda.Click
        ' Here frm_Nome gets the form name with no suffix, unlike the search buttons, which append
        ' a field-specific one.
        frm_Nome = Me.Name
        Call CentraMDIFilho(frm_Principal, frm_Simulador_Venda, 3)
    End Sub

    ''' <summary>
    ''' Index/weight box for the quantity calculation; it follows the shared numeric pattern.
    ''' </summary>
    Private Sub txt_NrIndice_CalculoQtde_Peso_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrIndice_CalculoQtde_Peso.GotFocus
        Call Procedures.ComFocus(Me, txt_NrIndice_CalculoQtde_Peso, "Indíce/Peso para Calculo da Quantidade.", 0)
    End Sub
    Private Sub txt_NrIndice_CalculoQtde_Peso_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrIndice_CalculoQtde_Peso.LostFocus
        Call Procedures.SemFocus(Me, txt_NrIndice_CalculoQtde_Peso, 1)
    End Sub
    Private Sub txt_NrIndice_CalculoQtde_Peso_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrIndice_CalculoQtde_Peso.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrIndice_CalculoQtde_Peso_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrIndice_CalculoQtde_Peso.Validating
        Try
            ' Skips formatting when the text equals txt_DescCampo.
            If txt_NrIndice_CalculoQtde_Peso.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This box passes 1 as the last ComFocus argument, where the other boxes in this file pass 0.
    ''' </summary>
    Private Sub txt_ContaCTB_SPED_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ContaCTB_SPED.GotFocus
        Call Procedures.ComFocus(Me, txt_ContaCTB_SPED, "Código da Conta Contábil para SPED - Inventário.", 1)
    End Sub
    Private Sub txt_ContaCTB_SPED_LostFocus(sender As Object, e As System.EventArgs) Handles txt_ContaCTB_SPED.LostFocus
        Call Procedures.SemFocus(Me, txt_ContaCTB_SPED, 1)
    End Sub
    Private Sub txt_ContaCTB_SPED_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_ContaCTB_SPED.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the chart-of-accounts search, the same as clicking
            ' btn_Conta_Ctb_SPED.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Ctb_SPED_Click(sender, e)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ContaCTB_SPED_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_ContaCTB_SPED.KeyPress
        ' Account codes use the same Numeros keystroke filter as the situation codes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the typed ledger account against TBL_CONTABIL_PLANO_CONTAS for the current company
    ''' and shows its DS_CONTA, or cancels validation.
    ''' </summary>
    Private Sub txt_ContaCTB_SPED_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_ContaCTB_SPED.Validating
        Dim oRs As ADODB.Recordset, sSQL As String, Tabela As ADODB.Recordset

        Try
            If txt_ContaCTB_SPED.Text = txt_DescCampo Then Exit Sub

            ' Only IsNumeric text is looked up. Anything else is treated as no account in the Else
            ' branch.
            If IsNumeric(txt_ContaCTB_SPED.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."

                Call Application.DoEvents()
                oRs = New ADODB.Recordset
                Tabela = oRs
                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    'verificar conta contabil de inventario válida
                    sSQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " + txt_ContaCTB_SPED.Text + " AND CD_EMPRESA = " + CStr(Codigo_Empresa)

                    ' The query also filters on CD_EMPRESA, so an account that exists only for
                    ' another company counts as a miss. With code 1101 and Codigo_Empresa 1 it
                    ' reads "... WHERE CD_CONTA = 1101 AND CD_EMPRESA = 1".
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, oRs, sSQL)

                    sSQL = String.Empty
                    If .RecordCount = 0 Then
                        ' On a miss the label is blanked before the error is shown, so no earlier
                        ' account name stays beside an unknown code while focus is held by
                        ' e.Cancel.
                        lbl_ContaCTB_SPED.Text = ""
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCTB_SPED, "Nenhuma Conta Contábil com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Shows the matched account's description; Provider_Erro is then called
                        ' with an empty message.
                        lbl_ContaCTB_SPED.Text = .Fields("DS_CONTA").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCTB_SPED, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                oRs = Nothing
                Tabela = Nothing
            Else
                ' Empty or non-numeric text blanks the account label and calls Provider_Erro with
                ' an empty message.
                lbl_ContaCTB_SPED.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCTB_SPED, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the chart-of-accounts search form, not the general one used by the situation-code
    ''' buttons.
    ''' </summary>
    Private Sub btn_Conta_Ctb_SPED_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Ctb_SPED.Click
        Try
            ' The "_SPED" suffix gives frm_Nome a value distinct from the Dacon searches.
            frm_Nome = Me.Name + "_SPED"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The colour and size boxes are free-text descriptions: focus hints plus the Letras filter,
    ''' with no validation.
    ''' </summary>
    Private Sub txt_Cor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cor.GotFocus
        Call Procedures.ComFocus(Me, txt_Cor, "Descrição da Cor.", 0)
    End Sub
    Private Sub txt_Cor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Cor.LostFocus
        Call Procedures.SemFocus(Me, txt_Cor, 1)
    End Sub
    Private Sub txt_Cor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cor.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Size description box; it works the same way as the colour box.
    ''' </summary>
    Private Sub txt_Tamanho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tamanho.GotFocus
        Call Procedures.ComFocus(Me, txt_Tamanho, "Descrição do Tamanho.", 0)
    End Sub
    Private Sub txt_Tamanho_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tamanho.LostFocus
        Call Procedures.SemFocus(Me, txt_Tamanho, 1)
    End Sub
    Private Sub txt_Tamanho_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tamanho.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' The product reference box has only focus handlers, so its input is neither filtered nor
    ''' validated here.
    ''' </summary>
    Private Sub txt_NrReferencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrReferencia.GotFocus
        Call Procedures.ComFocus(Me, txt_NrReferencia, "Código da Referência do Produto.", 0)
    End Sub
    Private Sub txt_NrReferencia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrReferencia.LostFocus
        Call Procedures.SemFocus(Me, txt_NrReferencia, 1)
    End Sub

    ''' <summary>
    ''' The last-sale date box accepts keystrokes through Numeros and is checked on Validating by
    ''' Format_Data.
    ''' </summary>
    Private Sub txt_DtUltima_Venda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtUltima_Venda.GotFocus
        Call Procedures.ComFocus(Me, txt_DtUltima_Venda, "Data Última Venda.", 0)
    End Sub
    Private Sub txt_DtUltima_Venda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtUltima_Venda.LostFocus
        Call Procedures.SemFocus(Me, txt_DtUltima_Venda, 1)
    End Sub
    Private Sub txt_DtUltima_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtUltima_Venda.KeyPress
        ' Keystrokes go through the same Numeros filter as the code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtUltima_Venda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtUltima_Venda.Validating
        Try
            ' Trim makes a box holding only spaces count as empty, so the Else branch applies to
            ' it.
            If Trim(txt_DtUltima_Venda.Text) <> "" Then
                ' Format_Data receives the box and its current text and returns a Boolean. When it
                ' returns False, validation is cancelled and focus stays on the date.
                If Not Format_Data(txt_DtUltima_Venda, txt_DtUltima_Venda.Text) Then
                    e.Cancel = True
                End If
            Else
                ' An empty date is allowed: Provider_Erro is called with an empty message and
                ' validation is not cancelled.
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtUltima_Venda, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
