' Looks up numeric codes typed on the CME form in the database while each box validates, copying
' the description into a label or showing an error through the main form's ErrorProvider. Every
' lookup runs the same steps: it skips the box when its text equals the shared placeholder
' Variaveis.txt_DescCampo, writes a status message, pumps messages, opens a client-side recordset
' on ConexaoBd.CnBanco, checks RecordCount and then closes it. Search buttons and the configured
' search key first write the caller into Variaveis.frm_Nome and then open a search form through
' Centra_Pesquisa. Most combo and text boxes route GotFocus and LostFocus through ComFocus and
' SemFocus, and the code boxes filter keystrokes through Numeros.
Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    Private Sub txt_CFOP_NContribuinte_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CFOP_NContribuinte.Validating

        Dim myRecord As New ADODB.Recordset
        Try

            ' A box still holding the shared placeholder text counts as untouched, so it gets
            ' neither a lookup nor an error.
            If txt_CFOP_NContribuinte.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric input, including an empty box, goes to the Else branch. That branch
            ' clears the label and shows the required message but does not set e.Cancel, so focus
            ' can still leave the box.
            If IsNumeric(txt_CFOP_NContribuinte.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando CFOP não Contribuinte."

                ' DoEvents processes pending window messages so the status text can repaint before
                ' the query runs on the UI thread.
                Application.DoEvents()

                Dim sSQL As String

                With myRecord

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' With a client-side cursor, the RecordCount checked below holds the real
                    ' number of rows instead of -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' ISNULL puts '0.000' in place of a null in either CFOP column. The code is
                    ' appended without quotes; only text that passed IsNumeric gets here.
                    sSQL = "SELECT ISNULL(DS_CFOP_DENTRO, '0.000') AS DS_CFOP_DENTRO, ISNULL(DS_CFOP_FORA, '0.000') AS DS_CFOP_FORA, DS_NATUREZA_OPERACAO" & " " & _
                           "FROM DBO.TBL_CFOP" & " " & _
                           "WHERE CD_CFOP = " & txt_CFOP_NContribuinte.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, myRecord, sSQL)

                    sSQL = String.Empty

                    ' When no row matches, the error icon is shown and e.Cancel keeps focus in the
                    ' box until a code that exists is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_NContribuinte, "Nenhum CFOP com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' The label joins three columns with ' - '. For example, nature 'X', a
                        ' null DS_CFOP_DENTRO and DS_CFOP_FORA '6.102' display as 'X - 0.000 -
                        ' 6.102'.
                        lbl_CFOP_NContribuinte.Text = .Fields("DS_NATUREZA_OPERACAO").Value & " - " & .Fields("DS_CFOP_DENTRO").Value & " - " & .Fields("DS_CFOP_FORA").Value
                        ' On success an empty message replaces whatever text Provider_Erro last
                        ' set for this box.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_NContribuinte, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                myRecord = Nothing

            Else
                lbl_CFOP_NContribuinte.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_NContribuinte, "Código do CFOP para Não Contribuinte é Obrigatório", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' On any exception the recordset goes to Fechar_Recordset, then the message is
            ' reported with this handler's name, obtained through reflection.
            Fechar_Recordset(myRecord)
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_CFOP_NContribuinte_Click(sender As Object, e As EventArgs) Handles btn_CFOP_NContribuinte.Click

        Try

            ' The '_NContribuinte' suffix makes the value stored in the shared Variaveis.frm_Nome
            ' differ from the plain form name that other buttons here store.
            Variaveis.frm_Nome = Me.Name & "_NContribuinte"

            Call Centra_Pesquisa(frm_PesqCFOP, "frm_CFOP", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ' SITUAÇÃO TRIBUTÁRIA
    Private Sub btn_SitTributaria_Click(sender As Object, e As EventArgs) Handles btn_SitTributaria.Click

        Try
            ' Only the plain form name is recorded here, unlike the CFOP and IPI entry buttons,
            ' which append a suffix.
            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais_SitTributaria, "frm_Materiais_SitTributaria", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_SitTributaria_GotFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria.GotFocus
        Call ComFocus(Me, txt_SitTributaria, "Código da Situação Tributária.", 1)
    End Sub

    Private Sub txt_SitTributaria_LostFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria.LostFocus
        Call SemFocus(Me, txt_SitTributaria, 1)
    End Sub

    Private Sub txt_SitTributaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SitTributaria.KeyPress
        ' The typed character is turned into its code and passed through Numeros, and the returned
        ' code replaces the keystroke, so Numeros decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SitTributaria_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SitTributaria.KeyDown

        Try
            ' The key held in Variaveis.Cd_Campo_Pesq opens the same search as the button by
            ' calling its click handler with these key arguments.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_SitTributaria_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_SitTributaria_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SitTributaria.Validating

        Dim myRecord As New ADODB.Recordset
        Try

            ' Unlike the CFOP box, an empty value is caught first and reported as required. The
            ' method then returns without cancelling, so focus may still leave.
            If txt_SitTributaria.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria, "Código da Situação Tributária é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_SitTributaria.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SitTributaria.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária."

                Application.DoEvents()

                Dim sSQL As String

                With myRecord

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSQL = "SELECT DS_SITTRIBUTARIA" + " "
                    sSQL = sSQL & "FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA" & " "
                    ' Here the code is wrapped in single quotes as a string literal, while the
                    ' CFOP and IPI queries append it bare.
                    sSQL = sSQL & "WHERE CD_SITTRIBUTARIA = '" & txt_SitTributaria.Text & "'"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, myRecord, sSQL)

                    sSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria, "Nenhum Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' An unknown code cancels validation, so the user must correct it before
                        ' leaving the box.
                        e.Cancel = True

                    Else
                        ' The single description column is copied to the label as it comes from
                        ' the row.
                        lbl_SitTributaria.Text = .Fields("DS_SITTRIBUTARIA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                myRecord = Nothing

            Else
                lbl_SitTributaria.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria, "Código da Situação Tributária é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' Same error path as the CFOP lookup: the recordset is handed to Fechar_Recordset,
            ' then the error is reported.
            Fechar_Recordset(myRecord)
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub cmb_ModBC_GotFocus(sender As Object, e As EventArgs) Handles cmb_ModBC.GotFocus
        ' ComFocus gets 0 for the combo boxes and for txt_Codigo and the IPI boxes, but 1 for
        ' txt_SitTributaria and txt_Extensao_Contabil. Every LostFocus handler passes 1 to
        ' SemFocus.
        Call ComFocus(Me, cmb_ModBC, "Modalidade da Base de Calculo do ICMS.", 0)
    End Sub

    Private Sub cmb_ModBC_LostFocus(sender As Object, e As EventArgs) Handles cmb_ModBC.LostFocus
        Call SemFocus(Me, cmb_ModBC, 1)
    End Sub

    Private Sub cmb_ModBCST_GotFocus(sender As Object, e As EventArgs) Handles cmb_ModBCST.GotFocus
        Call ComFocus(Me, cmb_ModBCST, "Modalidade da Base de Calculo do ICMS ST.", 0)
    End Sub

    Private Sub cmb_ModBCST_LostFocus(sender As Object, e As EventArgs) Handles cmb_ModBCST.LostFocus
        Call SemFocus(Me, cmb_ModBCST, 1)
    End Sub

    Private Sub cmb_Operacao_GotFocus(sender As Object, e As EventArgs) Handles cmb_Operacao.GotFocus
        Call ComFocus(Me, cmb_Operacao, "Código da Operação.", 0)
    End Sub

    Private Sub cmb_Operacao_LostFocus(sender As Object, e As EventArgs) Handles cmb_Operacao.LostFocus
        Call SemFocus(Me, cmb_Operacao, 1)
    End Sub

    Private Sub cmb_Estoque_GotFocus(sender As Object, e As EventArgs) Handles cmb_Estoque.GotFocus
        Call ComFocus(Me, cmb_Estoque, "Movimentar Estoque.", 0)
    End Sub

    Private Sub cmb_Estoque_LostFocus(sender As Object, e As EventArgs) Handles cmb_Estoque.LostFocus
        Call SemFocus(Me, cmb_Estoque, 1)
    End Sub

    Private Sub cmb_Ativo_GotFocus(sender As Object, e As EventArgs) Handles cmb_Ativo.GotFocus
        Call ComFocus(Me, cmb_Ativo, "CME Ativo.", 0)
    End Sub

    Private Sub cmb_Ativo_LostFocus(sender As Object, e As EventArgs) Handles cmb_Ativo.LostFocus
        Call SemFocus(Me, cmb_Ativo, 1)
    End Sub

    ' IMPOSTOS
    Private Sub cmb_PIS_GotFocus(sender As Object, e As EventArgs) Handles cmb_PIS.GotFocus
        ' The tax flag combos below follow the same GotFocus/LostFocus pairing and differ only in
        ' the hint text passed to ComFocus.
        Call ComFocus(Me, cmb_PIS, "Calcular PIS.", 0)
    End Sub

    Private Sub cmb_PIS_LostFocus(sender As Object, e As EventArgs) Handles cmb_PIS.LostFocus
        Call SemFocus(Me, cmb_PIS, 1)
    End Sub

    Private Sub cmb_Cofins_GotFocus(sender As Object, e As EventArgs) Handles cmb_Cofins.GotFocus
        Call ComFocus(Me, cmb_Cofins, "Calcular COFINS.", 0)
    End Sub

    Private Sub cmb_Cofins_LostFocus(sender As Object, e As EventArgs) Handles cmb_Cofins.LostFocus
        Call SemFocus(Me, cmb_Cofins, 1)
    End Sub

    Private Sub cmb_IPI_GotFocus(sender As Object, e As EventArgs) Handles cmb_IPI.GotFocus
        Call ComFocus(Me, cmb_IPI, "Calcular IPI.", 0)
    End Sub

    Private Sub cmb_IPI_LostFocus(sender As Object, e As EventArgs) Handles cmb_IPI.LostFocus
        Call SemFocus(Me, cmb_IPI, 1)
    End Sub

    Private Sub cmb_CustoMedio_GotFocus(sender As Object, e As EventArgs) Handles cmb_CustoMedio.GotFocus
        Call ComFocus(Me, cmb_CustoMedio, "Calcular Custo Médio.", 0)
    End Sub

    Private Sub cmb_CustoMedio_LostFocus(sender As Object, e As EventArgs) Handles cmb_CustoMedio.LostFocus
        Call SemFocus(Me, cmb_CustoMedio, 1)
    End Sub

    Private Sub cmb_RedICMS_GotFocus(sender As Object, e As EventArgs) Handles cmb_RedICMS.GotFocus
        Call ComFocus(Me, cmb_RedICMS, "Calcular Redução de ICMS.", 0)
    End Sub

    Private Sub cmb_RedICMS_LostFocus(sender As Object, e As EventArgs) Handles cmb_RedICMS.LostFocus
        Call SemFocus(Me, cmb_RedICMS, 1)
    End Sub

    Private Sub cmb_DifAliquota_GotFocus(sender As Object, e As EventArgs) Handles cmb_DifAliquota.GotFocus
        Call ComFocus(Me, cmb_DifAliquota, "Diferencial de Alíquota.", 0)
    End Sub

    Private Sub cmb_DifAliquota_LostFocus(sender As Object, e As EventArgs) Handles cmb_DifAliquota.LostFocus
        Call SemFocus(Me, cmb_DifAliquota, 1)
    End Sub

    Private Sub cmb_ZonaFranca_GotFocus(sender As Object, e As EventArgs) Handles cmb_ZonaFranca.GotFocus
        Call ComFocus(Me, cmb_ZonaFranca, "Calcular ICMS Zona Franca.", 0)
    End Sub

    Private Sub cmb_ZonaFranca_LostFocus(sender As Object, e As EventArgs) Handles cmb_ZonaFranca.LostFocus
        Call SemFocus(Me, cmb_ZonaFranca, 1)
    End Sub

    Private Sub cmb_Funrural_GotFocus(sender As Object, e As EventArgs) Handles cmb_Funrural.GotFocus
        Call ComFocus(Me, cmb_Funrural, "Calcular Funrural.", 0)
    End Sub

    Private Sub cmb_Funrural_LostFocus(sender As Object, e As EventArgs) Handles cmb_Funrural.LostFocus
        Call SemFocus(Me, cmb_Funrural, 1)
    End Sub

    Private Sub cmbSenar_GotFocus(sender As Object, e As EventArgs) Handles cmbSenar.GotFocus
        Call ComFocus(Me, cmbSenar, "Calcular Senar.", 0)
    End Sub

    Private Sub cmbSenar_LostFocus(sender As Object, e As EventArgs) Handles cmbSenar.LostFocus
        Call SemFocus(Me, cmbSenar, 1)
    End Sub

    Private Sub cmb_IPI_BaseICMS_GotFocus(sender As Object, e As EventArgs) Handles cmb_IPI_BaseICMS.GotFocus
        Call ComFocus(Me, cmb_IPI_BaseICMS, "Somar IPI na Base de Cálculo do ICMS.", 0)
    End Sub

    Private Sub cmb_IPI_BaseICMS_LostFocus(sender As Object, e As EventArgs) Handles cmb_IPI_BaseICMS.LostFocus
        Call SemFocus(Me, cmb_IPI_BaseICMS, 1)
    End Sub

    Private Sub cmb_IRRF_GotFocus(sender As Object, e As EventArgs) Handles cmb_IRRF.GotFocus
        Call ComFocus(Me, cmb_IRRF, "Reter IRRF.", 0)
    End Sub

    Private Sub cmb_IRRF_LostFocus(sender As Object, e As EventArgs) Handles cmb_IRRF.LostFocus
        Call SemFocus(Me, cmb_IRRF, 1)
    End Sub

    Private Sub cmb_Contabilidade_GotFocus(sender As Object, e As EventArgs) Handles cmb_Contabilidade.GotFocus
        Call ComFocus(Me, cmb_Contabilidade, "Gerar Integração com Contabilidade.", 0)
    End Sub

    Private Sub cmb_Contabilidade_LostFocus(sender As Object, e As EventArgs) Handles cmb_Contabilidade.LostFocus
        Call SemFocus(Me, cmb_Contabilidade, 1)
    End Sub

    ''' <summary>
    ''' The handler is spelled cmb_ii, but Handles binds it to cmb_II; VB identifiers are
    ''' case-insensitive, so both refer to the same control.
    ''' </summary>
    Private Sub cmb_ii_GotFocus(sender As Object, e As EventArgs) Handles cmb_II.GotFocus
        Call ComFocus(Me, cmb_II, "Gerar Imposto de Importação.", 0)
    End Sub

    Private Sub cmb_ii_LostFocus(sender As Object, e As EventArgs) Handles cmb_II.LostFocus
        Call SemFocus(Me, cmb_II, 1)
    End Sub

    Private Sub txt_Extensao_Contabil_GotFocus(sender As Object, e As EventArgs) Handles txt_Extensao_Contabil.GotFocus
        ' This is a text box, so it passes 1 to ComFocus, like txt_SitTributaria.
        Call ComFocus(Me, txt_Extensao_Contabil, "Código da Extensão Contábil Mivorio.", 1)
    End Sub

    Private Sub txt_Extensao_Contabil_LostFocus(sender As Object, e As EventArgs) Handles txt_Extensao_Contabil.LostFocus
        Call SemFocus(Me, txt_Extensao_Contabil, 1)
    End Sub

    Private Sub btn_Mensagens_Click(sender As Object, e As EventArgs) Handles btn_Mensagens.Click
        ' The messages search is opened with an empty second argument and leaves
        ' Variaveis.frm_Nome untouched, so that variable keeps whatever the last button or key
        ' stored.
        Call Centra_Pesquisa(frm_PesqCME_Mensagens, "", False, False)
    End Sub

    Private Sub btn_Contabilizacao_Click(sender As Object, e As EventArgs) Handles btn_Contabilizacao.Click
        ' The plain form name is stored before the accounting form opens, the same value the
        ' tax-situation button uses.
        Variaveis.frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_CME_Contabilizacao, "frm_CME_Contabilizacao", False, False)
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código da Natureza.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' If the typed CME code exists and belongs to the current company, its record is loaded. If it
    ''' belongs to another company, the user is warned and given a new code. If no row matches, or
    ''' the text is not numeric, nothing is loaded and validation passes.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Dim myRecord As New ADODB.Recordset
        Try

            ' The placeholder check comes first here too, so an untouched box triggers no query
            ' and no status change.
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                Application.DoEvents()

                Dim sSQL As String

                With myRecord

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSQL = "SELECT CD_CME, CD_EMPRESA" & " " & _
                           "FROM DBO.TBL_CME" & " " & _
                           "WHERE (CD_CME = " & txt_Codigo.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, myRecord, sSQL)

                    sSQL = String.Empty

                    ' No path in this handler sets e.Cancel, so this box never holds focus because
                    ' of validation.
                    If .RecordCount > 0 Then

                        ' IsNumeric guards the comparison, so a row whose CD_EMPRESA is null
                        ' counts as free and is loaded. For example, CD_EMPRESA 3 while
                        ' Variaveis.Codigo_Empresa is 1 shows the warning.
                        If IsNumeric(.Fields("CD_EMPRESA").Value) AndAlso .Fields("CD_EMPRESA").Value <> Variaveis.Codigo_Empresa Then
                            MsgBox("Natureza de Estoque já Utilizada para a Empresa: " & .Fields("CD_EMPRESA").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            ' The recordset is closed here because Exit Sub skips the Close
                            ' further down. On this path the status line keeps its 'Aguarde' text.
                            .Close()

                            myRecord = Nothing

                            ' The rejected code is replaced with the value Busca_MaxItem returns
                            ' for CD_CME over TBL_CME, with an empty third argument.
                            txt_Codigo.Text = Funcoes.Busca_MaxItem("CD_CME", "TBL_CME", "")

                            Exit Sub
                        End If

                        ' Codigo_Pesquisado is set from the row before Localizar runs, so the
                        ' found code is already stored when that routine is called.
                        Variaveis.Codigo_Pesquisado = .Fields("CD_CME").Value
                        Call Localizar()

                    End If

                    .Close()

                End With

                myRecord = Nothing

            End If

            ' The status is reset after a found code, a missing code and non-numeric text alike,
            ' but not after the other-company exit above.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Fechar_Recordset(myRecord)
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_SitTributaria_IPI_Entrada_GotFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria_IPI_Entrada.GotFocus
        ' This text box passes 0 to ComFocus, unlike txt_SitTributaria, which passes 1.
        Call ComFocus(Me, txt_SitTributaria_IPI_Entrada, "Código da Situação Tributária IPI.", 0)
    End Sub

    Private Sub txt_SitTributaria_IPI_Entrada_LostFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria_IPI_Entrada.LostFocus
        Call SemFocus(Me, txt_SitTributaria_IPI_Entrada, 1)
    End Sub

    Private Sub txt_SitTributaria_IPI_Entrada_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SitTributaria_IPI_Entrada.KeyDown

        Try
            ' The search key reuses the entry IPI button handler, which sets a suffixed frm_Nome
            ' before opening the generic search.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_SitTributaria_IPI_Entrada_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_SitTributaria_IPI_Entrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SitTributaria_IPI_Entrada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SitTributaria_IPI_Entrada_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SitTributaria_IPI_Entrada.Validating

        Dim myRecord As New ADODB.Recordset
        Try

            ' An empty box is reported as required before the placeholder check, and the method
            ' returns without cancelling.
            If txt_SitTributaria_IPI_Entrada.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Entrada, "Código da Situação Tributária IPI é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_SitTributaria_IPI_Entrada.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SitTributaria_IPI_Entrada.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária IPI."

                Application.DoEvents()

                Dim sSQL As String

                With myRecord

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSQL = "SELECT DS_SITTRIBUTARIA_IPI" + " "
                    sSQL = sSQL & "FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_IPI" & " "
                    ' The IPI code is appended without quotes; only text that passed IsNumeric
                    ' reaches this query.
                    sSQL = sSQL & "WHERE CD_SITTRIBUTARIA_IPI = " & txt_SitTributaria_IPI_Entrada.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, myRecord, sSQL)

                    sSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Entrada, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' An unknown IPI code cancels validation, keeping focus in the entry box.
                        e.Cancel = True

                    Else
                        ' The IPI description column is copied straight into the label beside the
                        ' box.
                        lbl_SitTributaria_IPI_Entrada.Text = .Fields("DS_SITTRIBUTARIA_IPI").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Entrada, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                myRecord = Nothing

            Else
                ' Non-numeric text clears the label and shows the required message, but focus is
                ' not held.
                lbl_SitTributaria_IPI_Entrada.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Entrada, "Código da Situação Tributária IPI é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(myRecord)
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_SitTributaria_IPI_Entrada_Click(sender As Object, e As EventArgs) Handles btn_SitTributaria_IPI_Entrada.Click

        Try

            ' The suffix '_SitTributaria_IPI_Entrada_IPI' is the only caller-specific value handed
            ' to the generic frm_PesqPadrao, which receives an empty second argument.
            Variaveis.frm_Nome = Me.Name & "_SitTributaria_IPI_Entrada_IPI"

            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The exit IPI box mirrors the entry box: hint via ComFocus with 0, SemFocus with 1.
    ''' </summary>
    Private Sub txt_SitTributaria_IPI_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria_IPI_Saida.GotFocus
        Call ComFocus(Me, txt_SitTributaria_IPI_Saida, "Código da Situação Tributária IPI.", 0)
    End Sub

    Private Sub txt_SitTributaria_IPI_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_SitTributaria_IPI_Saida.LostFocus
        Call SemFocus(Me, txt_SitTributaria_IPI_Saida, 1)
    End Sub

    Private Sub txt_SitTributaria_IPI_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SitTributaria_IPI_Saida.KeyDown

        Try
            ' The search key calls btn_SitTributaria_IPI_Saida_Click, matching the entry box's
            ' KeyDown handling.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_SitTributaria_IPI_Saida_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_SitTributaria_IPI_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SitTributaria_IPI_Saida.KeyPress
        ' Keystrokes are filtered through Numeros the same way as in the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
