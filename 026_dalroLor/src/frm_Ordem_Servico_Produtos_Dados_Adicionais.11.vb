' Handles focus, keystroke and validation events for this form's text boxes; each box gets a
' matching set of GotFocus, LostFocus, KeyPress and Validating handlers. Hour and date boxes go
' through Format_Hora and Format_Data, and a False result sets e.Cancel so focus stays in the box.
' The two material-code boxes and the operator box look their code up through the shared
' connection CnBanco and write the found description into a matching label. Material lookups also
' filter on Codigo_Filial. Search forms are opened only after the shared frm_Nome has been set,
' and errors are shown through frm_Principal.ErrorProvider.
Imports System.Windows.Forms
Imports ADODB

Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the final-inspection entry hour. Whitespace-only text is accepted untouched, so
    ''' the hour is optional; any other text must pass Format_Hora.
    ''' </summary>
    Private Sub txt_HrEntrada_Inspecao_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrada_Inspecao_Final.Validating

        Try
            If Trim(txt_HrEntrada_Inspecao_Final.Text) <> "" Then
                ' Format_Hora receives the box itself as well as its text. A False result cancels
                ' validation, which keeps focus in the box until the hour is accepted or cleared.
                ' Nothing here clears an error icon on success, unlike the date handler further
                ' down.
                If Not Format_Hora(Me.txt_HrEntrada_Inspecao_Final, Me.txt_HrEntrada_Inspecao_Final.Text) Then e.Cancel = True
            End If

        Catch ex As Exception
            ' If an exception is raised, e.Cancel stays False, so focus can leave the box. The
            ' message passed to Trata_Erros is the exception text plus the name of the running
            ' handler, taken through reflection, so the report names its source without a
            ' hard-coded string.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The prompt text and the last argument passed to ComFocus differ per box; this hour box
    ''' passes 0.
    ''' </summary>
    Private Sub txt_HrSaida_Inspecao_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Inspecao_Final.GotFocus

        Call ComFocus(Me, Me.txt_HrSaida_Inspecao_Final, "Hora de Saida.", 0)

    End Sub

    ''' <summary>
    ''' Every LostFocus handler in this form passes 1 to SemFocus, whatever value its GotFocus
    ''' handler passed to ComFocus.
    ''' </summary>
    Private Sub txt_HrSaida_Inspecao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Inspecao_Final.LostFocus

        Call SemFocus(Me, Me.txt_HrSaida_Inspecao_Final, 1)

    End Sub

    Private Sub txt_HrSaida_Inspecao_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrSaida_Inspecao_Final.KeyPress

        ' The key is turned into its character code, passed through Numeros, and converted back to
        ' a character that replaces the typed key. The box therefore receives whatever Numeros
        ' returns for that code, not necessarily the key that was pressed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Works the same way as the entry-hour check above: blank text passes, and any other text must
    ''' satisfy Format_Hora or focus is held.
    ''' </summary>
    Private Sub txt_HrSaida_Inspecao_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrSaida_Inspecao_Final.Validating

        Try
            If Trim(txt_HrSaida_Inspecao_Final.Text) <> "" Then
                If Not Format_Hora(Me.txt_HrSaida_Inspecao_Final, Me.txt_HrSaida_Inspecao_Final.Text) Then e.Cancel = True
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' This box filters keys with Numeros, but its Validating handler (further down) only calls
    ''' Formata_Campos and never cancels.
    ''' </summary>
    Private Sub txt_Tempo_Vulcanizacao_Inspecao_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tempo_Vulcanizacao_Inspecao_Final.GotFocus

        Call ComFocus(Me, Me.txt_Tempo_Vulcanizacao_Inspecao_Final, "Ciclo Vulcanização.", 1)

    End Sub

    Private Sub txt_Tempo_Vulcanizacao_Inspecao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tempo_Vulcanizacao_Inspecao_Final.LostFocus

        Call SemFocus(Me, Me.txt_Tempo_Vulcanizacao_Inspecao_Final, 1)

    End Sub

    Private Sub txt_Tempo_Vulcanizacao_Inspecao_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tempo_Vulcanizacao_Inspecao_Final.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' The report and notes boxes have no KeyPress or Validating handler here, so any typed text is
    ''' kept as entered.
    ''' </summary>
    Private Sub txt_Laudo_Inspecao_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Laudo_Inspecao_Final.GotFocus

        Call ComFocus(Me, Me.txt_Laudo_Inspecao_Final, "Laudo Inspeção Final.", 0)

    End Sub

    Private Sub txt_Laudo_Inspecao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Laudo_Inspecao_Final.LostFocus

        Call SemFocus(Me, Me.txt_Laudo_Inspecao_Final, 1)

    End Sub

    Private Sub txt_Obs_Inspecao_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Inspecao_Final.GotFocus

        Call ComFocus(Me, Me.txt_Obs_Inspecao_Final, "Observações.", 0)

    End Sub

    Private Sub txt_Obs_Inspecao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Inspecao_Final.LostFocus

        Call SemFocus(Me, Me.txt_Obs_Inspecao_Final, 1)

    End Sub

    ''' <summary>
    ''' The four tread-band measurement boxes that follow share one pattern: prompt on focus, key
    ''' filtering through NumerosD, and Formata_Campos on Validating.
    ''' </summary>
    Private Sub txt_NrComprimento_Desenho_Preparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrComprimento_Desenho_Preparacao_Banda.GotFocus

        Call ComFocus(Me, Me.txt_NrComprimento_Desenho_Preparacao_Banda, "Comprimento Desenho Preparação Banda.", 1)

    End Sub

    Private Sub txt_NrComprimento_Desenho_Preparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrComprimento_Desenho_Preparacao_Banda.LostFocus

        Call SemFocus(Me, Me.txt_NrComprimento_Desenho_Preparacao_Banda, 1)

    End Sub

    Private Sub txt_NrComprimento_Desenho_Preparacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrComprimento_Desenho_Preparacao_Banda.KeyPress

        ' Unlike Numeros, NumerosD also receives the current text of Me.ActiveControl, so the
        ' character it returns can depend on what is already in the box, not only on the key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    ''' <summary>
    ''' Formata_Campos takes no arguments, so the same call runs no matter which box triggered it.
    ''' Validation is never cancelled here.
    ''' </summary>
    Private Sub txt_NrComprimento_Desenho_Preparacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrComprimento_Desenho_Preparacao_Banda.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_NrComprimento_Preparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrComprimento_Preparacao_Banda.GotFocus

        Call ComFocus(Me, Me.txt_NrComprimento_Preparacao_Banda, "Comprimento Preparação Banda.", 1)

    End Sub

    Private Sub txt_NrComprimento_Preparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrComprimento_Preparacao_Banda.LostFocus

        Call SemFocus(Me, Me.txt_NrComprimento_Preparacao_Banda, 1)

    End Sub

    Private Sub txt_NrComprimento_Preparacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrComprimento_Preparacao_Banda.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrComprimento_Preparacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrComprimento_Preparacao_Banda.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_NrCircunferencia_Preparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCircunferencia_Preparacao_Banda.GotFocus

        Call ComFocus(Me, Me.txt_NrCircunferencia_Preparacao_Banda, "Circunferência Preparação Banda.", 1)

    End Sub

    Private Sub txt_NrCircunferencia_Preparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCircunferencia_Preparacao_Banda.LostFocus

        Call SemFocus(Me, Me.txt_NrCircunferencia_Preparacao_Banda, 1)

    End Sub

    Private Sub txt_NrCircunferencia_Preparacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCircunferencia_Preparacao_Banda.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrCircunferencia_Preparacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCircunferencia_Preparacao_Banda.Validating

        Call Formata_Campos()

    End Sub

    ''' <summary>
    ''' Same measurement pattern as the three boxes above, applied to the cushion width.
    ''' </summary>
    Private Sub txt_NrLargura_Coxim_Preparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura_Coxim_Preparacao_Banda.GotFocus

        Call ComFocus(Me, Me.txt_NrLargura_Coxim_Preparacao_Banda, "Largura Coxim.", 1)

    End Sub

    Private Sub txt_NrLargura_Coxim_Preparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura_Coxim_Preparacao_Banda.LostFocus

        Call SemFocus(Me, Me.txt_NrLargura_Coxim_Preparacao_Banda, 1)

    End Sub

    Private Sub txt_NrLargura_Coxim_Preparacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrLargura_Coxim_Preparacao_Banda.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrLargura_Coxim_Preparacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrLargura_Coxim_Preparacao_Banda.Validating

        Call Formata_Campos()

    End Sub

    ''' <summary>
    ''' This is the Validating handler for the vulcanisation-time box whose focus and key handlers
    ''' appear earlier.
    ''' </summary>
    Private Sub txt_Tempo_Vulcanizacao_Inspecao_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tempo_Vulcanizacao_Inspecao_Final.Validating

        Call Formata_Campos()

    End Sub

    ''' <summary>
    ''' This run of Validating handlers, through the quadrant box below, all call only
    ''' Formata_Campos. None of them sets e.Cancel, so leaving any of these boxes is never blocked
    ''' by code in this form.
    ''' </summary>
    Private Sub txt_NrBico_Vulcanizacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrBico_Vulcanizacao.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_NrCiclo_Vulcanizacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCiclo_Vulcanizacao.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_Quadrante_Hum_Conserto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Quadrante_Hum_Conserto.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_NrComprimento_Raspagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrComprimento_Raspagem.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_NrLargura_Raspagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrLargura_Raspagem.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_NrRaio_Raspagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrRaio_Raspagem.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_Manchao_Quatro_Conserto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Manchao_Quatro_Conserto.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_Manchao_Tres_Conserto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Manchao_Tres_Conserto.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_Manchao_Dois_Conserto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Manchao_Dois_Conserto.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_Quadrante_Dois_Conserto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Quadrante_Dois_Conserto.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_Manchao_Hum_Conserto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Manchao_Hum_Conserto.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_Quadrante_Quatro_Conserto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Quadrante_Quatro_Conserto.Validating

        Call Formata_Campos()

    End Sub

    Private Sub txt_Quadrante_Tres_Conserto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Quadrante_Tres_Conserto.Validating

        Call Formata_Campos()

    End Sub

    ''' <summary>
    ''' The band-design code box takes a material code, a barcode or free text. Non-numeric text is
    ''' routed to the material search when the box is validated.
    ''' </summary>
    Private Sub txt_Desenho_Preparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Desenho_Preparacao_Banda.GotFocus

        Call ComFocus(Me, Me.txt_Desenho_Preparacao_Banda, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Desenho_Preparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Desenho_Preparacao_Banda.LostFocus

        Call SemFocus(Me, Me.txt_Desenho_Preparacao_Banda, 1)

    End Sub

    Private Sub txt_Desenho_Preparacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Desenho_Preparacao_Banda.KeyPress

        ' Letras receives the character itself rather than its code, and its result replaces the
        ' typed key.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    Private Sub txt_Desenho_Preparacao_Banda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Desenho_Preparacao_Banda.KeyDown

        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the material search, just as clicking
            ' the button next to the box does.
            If e.KeyCode = Cd_Campo_Pesq Then

                ' The KeyEventArgs is passed on as the click handler's EventArgs; that handler
                ' reads neither sender nor e.
                Call btn_Desenho_Preparacao_Banda_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Resolves the typed material code and sets the description label. Numeric text is looked up
    ''' in the database; non-numeric, non-empty text opens the search form; empty text clears the
    ''' label and the error icon.
    ''' </summary>
    Private Sub txt_Desenho_Preparacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Desenho_Preparacao_Banda.Validating

        Try
            ' When the text equals txt_DescCampo, the handler returns at once, leaving the label,
            ' the error icon and e.Cancel as they were.
            If Me.txt_Desenho_Preparacao_Banda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Desenho_Preparacao_Banda.Text) Then
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim rGrade As New Recordset
                Dim rSql As String

                With rGrade
                    .ActiveConnection = CnBanco
                    ' The value 3 is ADO's client-side cursor location. It lets RecordCount give a
                    ' real row count for the emptiness test below.
                    .CursorLocation = 3

                    ' The same numeric text is matched against CD_MATERIAL as a number and against
                    ' CD_CODBARRA as a string. Only active materials (X_ATIVO = 1) qualify. The
                    ' four LIKE and equality tests accept a material whose branch field is null or
                    ' names Codigo_Filial alone, first, last or in the middle of a semicolon list.
                    ' For example, with branch "02", the values "02", "02;05", "01;02" and
                    ' "01;02;05" all match, but "102" does not.
                    rSql = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Me.txt_Desenho_Preparacao_Banda.Text &
                           " OR CD_CODBARRA = '" & Me.txt_Desenho_Preparacao_Banda.Text & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
                           "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rGrade, rSql)
                    rSql = String.Empty

                    ' No match sets the error icon and cancels validation, so focus stays until a
                    ' valid code is entered or the text changes.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Desenho_Preparacao_Banda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description is read before .Close, because the recordset's fields
                        ' can no longer be read once it is closed. If several rows match, only the
                        ' first row's description is shown.
                        Me.lbl_Desenho_Preparacao_Banda.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Desenho_Preparacao_Banda, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rGrade = Nothing
                End With
            Else

                ' Non-numeric, non-empty text is treated as a search term. frm_Nome is set to the
                ' bare form name here, whereas the button sets it to the form name plus
                ' "_Desenho".
                If Me.txt_Desenho_Preparacao_Banda.Text <> "" Then
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                    ' IsNumeric is tested again on the box's text as it stands after
                    ' Centra_Pesquisa returns. If it is still not numeric, the box and label are
                    ' emptied and the required-code error is shown. e.Cancel is not set on this
                    ' path, so focus may move on with the box blank.
                    If Not IsNumeric(Me.txt_Desenho_Preparacao_Banda.Text) Then
                        Me.txt_Desenho_Preparacao_Banda.Text = ""
                        Me.lbl_Desenho_Preparacao_Banda.Text = ""

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Desenho_Preparacao_Banda, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' An empty box is allowed here: the label is cleared and any earlier error
                    ' icon is removed.
                    Me.lbl_Desenho_Preparacao_Banda.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Desenho_Preparacao_Banda, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the material search with frm_Nome set to the form name plus "_Desenho". That value is
    ''' the only thing in this code that tells this button apart from the cushion button, which
    ''' opens the same frm_PesqMateriais.
    ''' </summary>
    Private Sub btn_Desenho_Preparacao_Banda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Desenho_Preparacao_Banda.Click

        Try
            frm_Nome = Me.Name & "_Desenho"
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The cushion code box repeats the band-design box's handlers step for step, including the
    ''' same SQL and branch filter. The only differences are the control it uses, the label it
    ''' fills, and the "_Coxim" value it puts in frm_Nome.
    ''' </summary>
    Private Sub txt_Coxim_Preparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Coxim_Preparacao_Banda.GotFocus

        Call ComFocus(Me, Me.txt_Coxim_Preparacao_Banda, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Coxim_Preparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Coxim_Preparacao_Banda.LostFocus

        Call SemFocus(Me, Me.txt_Coxim_Preparacao_Banda, 1)

    End Sub

    Private Sub txt_Coxim_Preparacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Coxim_Preparacao_Banda.KeyPress

        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    Private Sub txt_Coxim_Preparacao_Banda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Coxim_Preparacao_Banda.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Coxim_Preparacao_Banda_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Numeric text is looked up as in the band-design handler. A miss cancels validation, and a
    ''' hit fills lbl_Coxim_Preparacao_Banda.
    ''' </summary>
    Private Sub txt_Coxim_Preparacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Coxim_Preparacao_Banda.Validating

        Try
            If Me.txt_Coxim_Preparacao_Banda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Coxim_Preparacao_Banda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim rGrade As New Recordset
                Dim rSql As String

                With rGrade
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    rSql = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Me.txt_Coxim_Preparacao_Banda.Text &
                           " OR CD_CODBARRA = '" & Me.txt_Coxim_Preparacao_Banda.Text & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
                           "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rGrade, rSql)
                    rSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Coxim_Preparacao_Banda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Coxim_Preparacao_Banda.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Coxim_Preparacao_Banda, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rGrade = Nothing
                End With
            Else

                If Me.txt_Coxim_Preparacao_Banda.Text <> "" Then
                    ' This path sets frm_Nome to the bare form name, the same as the band-design
                    ' validation. Whatever reads frm_Nome therefore cannot tell from it which of
                    ' the two boxes started the search.
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                    If Not IsNumeric(Me.txt_Coxim_Preparacao_Banda.Text) Then
                        Me.txt_Coxim_Preparacao_Banda.Text = ""
                        Me.lbl_Coxim_Preparacao_Banda.Text = ""

                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Coxim_Preparacao_Banda, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Me.lbl_Coxim_Preparacao_Banda.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Coxim_Preparacao_Banda, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Coxim_Preparacao_Banda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Coxim_Preparacao_Banda.Click

        Try
            ' The button path adds "_Coxim" to the form name, unlike the Validating path above.
            frm_Nome = Me.Name & "_Coxim"
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The operator box takes only a numeric entity code. There is no free-text search on
    ''' validation; the search opens only through its button or the search key.
    ''' </summary>
    Private Sub txt_Operador_Preparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Preparacao_Banda.GotFocus

        Call ComFocus(Me, Me.txt_Operador_Preparacao_Banda, "Código Operador Preparação Banda.", 1)

    End Sub

    Private Sub txt_Operador_Preparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Preparacao_Banda.LostFocus

        Call SemFocus(Me, Me.txt_Operador_Preparacao_Banda, 1)

    End Sub

    Private Sub txt_Operador_Preparacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operador_Preparacao_Banda.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Operador_Preparacao_Banda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operador_Preparacao_Banda.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Operador_Preparacao_Banda_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the operator code and shows the entity's description. The lookup only finds rows
    ''' where X_FUNCIONARIO = 1, so a valid entity code that is not flagged that way is reported as
    ''' not found.
    ''' </summary>
    Private Sub txt_Operador_Preparacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Preparacao_Banda.Validating

        Try
            If Me.txt_Operador_Preparacao_Banda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Operador_Preparacao_Banda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."
                Application.DoEvents()

                Dim rGrade As New Recordset
                Dim rSql As String

                With rGrade
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Unlike the material query, this one matches CD_ENTIDADE only, with no
                    ' barcode or branch filter.
                    rSql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Me.txt_Operador_Preparacao_Banda.Text & " AND X_FUNCIONARIO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rGrade, rSql)
                    rSql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operador_Preparacao_Banda, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' A miss keeps focus in the box. A hit writes DS_ENTIDADE to the label
                        ' before the recordset is closed.
                        e.Cancel = True
                    Else
                        Me.lbl_Operador_Preparacao_Banda.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operador_Preparacao_Banda, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rGrade = Nothing
                End With
            Else
                ' Any non-numeric text, including empty text, just clears the label and the error
                ' icon. No search is opened and validation is never cancelled.
                Me.lbl_Operador_Preparacao_Banda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operador_Preparacao_Banda, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Operador_Preparacao_Banda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operador_Preparacao_Banda.Click

        Try
            ' The entity search is opened under "frm_Clientes" with frm_Nome ending in
            ' "_Operador_Preparacao_Banda". This is the only entity search in this form, so that
            ' suffix is what sets it apart from the material searches.
            frm_Nome = Me.Name & "_Operador_Preparacao_Banda"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtPreparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtPreparacao_Banda.GotFocus

        Call ComFocus(Me, Me.txt_DtPreparacao_Banda, "Data Preparação Banda.", 0)

    End Sub

    Private Sub txt_DtPreparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtPreparacao_Banda.LostFocus

        Call SemFocus(Me, Me.txt_DtPreparacao_Banda, 1)

    End Sub

    Private Sub txt_DtPreparacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtPreparacao_Banda.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Validates the optional preparation date. Blank text passes, and any other text must satisfy
    ''' Format_Data.
    ''' </summary>
    Private Sub txt_DtPreparacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtPreparacao_Banda.Validating

        Try
            If Trim(Me.txt_DtPreparacao_Banda.Text) <> "" Then
                ' On failure, focus is held in the box. On success, the error icon is cleared,
                ' which the hour handlers in this form do not do.
                If Not Format_Data(Me.txt_DtPreparacao_Banda, Me.txt_DtPreparacao_Banda.Text) Then
                    e.Cancel = True
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtPreparacao_Banda, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The preparation entry-hour box uses the same prompt and Numeros key filter as the
    ''' final-inspection hour boxes. It has no Validating handler here, so Format_Hora is not
    ''' applied to it by code in this form.
    ''' </summary>
    Private Sub txt_HrEntrada_Preparacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Preparacao_Banda.GotFocus

        Call ComFocus(Me, Me.txt_HrEntrada_Preparacao_Banda, "Hora de Entrada Preparação Banda.", 0)

    End Sub

    Private Sub txt_HrEntrada_Preparacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Preparacao_Banda.LostFocus

        Call SemFocus(Me, Me.txt_HrEntrada_Preparacao_Banda, 1)

    End Sub

    Private Sub txt_HrEntrada_Preparacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrada_Preparacao_Banda.KeyPress

        ' As in the other Numeros boxes, the key is replaced by the character that Numeros returns
        ' for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

End Class
