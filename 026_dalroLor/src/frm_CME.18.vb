' Handles the tax-code and rule fields of this form. Validating handlers run ADODB queries on code
' tables and show the found description in a paired label, reporting problems through the main
' form's ErrorProvider. Search buttons, and the key held in Cd_Campo_Pesq, open lookup forms after
' setting the shared variables frm_Nome and frm_Chamou, which are the only context passed to them
' here. Many handlers stop early when the text equals txt_DescCampo. Each handler catches its own
' exceptions and passes them to Trata_Erros with the handler's name.
Imports System.ComponentModel

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has four outcomes. Empty or non-numeric text shows an error but lets focus leave. Text equal
    ''' to txt_DescCampo does nothing. A numeric code with no matching row cancels the focus change.
    ''' A match fills the label and clears the error.
    ''' </summary>
    Private Sub txt_SitTributaria_COFINS_Entrada_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SitTributaria_COFINS_Entrada.Validating
        Dim Rst As New ADODB.Recordset
        Try
            ' Shows the required-field message but leaves e.Cancel False, so the user can still
            ' tab away from an empty field.
            If txt_SitTributaria_COFINS_Entrada.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Entrada, "Código da Situação Tributária COFINS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' No lookup runs and the ErrorProvider is not touched, so any icon from an earlier
            ' check stays.
            If txt_SitTributaria_COFINS_Entrada.Text = txt_DescCampo Then
                Exit Sub
            End If


            ' Only numeric text reaches the query, and it goes in unquoted as a number literal.
            ' For example, "50" gives WHERE CD_SITTRIBUTARIA_PIS_COFINS = 50.
            If IsNumeric(txt_SitTributaria_COFINS_Entrada.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária COFINS Entrada."
                ' Lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim wSql As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' With a client-side cursor, ADO RecordCount gives the actual row count, which
                    ' the zero test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    wSql = "SELECT DS_SITTRIBUTARIA_PIS_COFINS " & _
                           "FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS " & _
                           "WHERE CD_SITTRIBUTARIA_PIS_COFINS = " & txt_SitTributaria_COFINS_Entrada.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, wSql)
                    wSql = ""

                    ' Cancelling here keeps focus in the field until a valid code is typed, or
                    ' until the text is cleared or made non-numeric, since those branches do not
                    ' cancel.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Entrada, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first returned row's description is shown.
                        lbl_SitTributaria_COFINS_Entrada.Text = .Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value

                        ' An empty message clears the icon set by an earlier failed check.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Entrada, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                End With

                Rst = Nothing
            Else
                ' The label is cleared so a stale description does not sit next to invalid text.
                ' This branch does not cancel validation.
                lbl_SitTributaria_COFINS_Entrada.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Entrada, "Código da Situação Tributária PIS/COFINS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            ' Releases the recordset opened in the Try. The label, the error icon and e.Cancel
            ' keep whatever values they had before the failure.
            Fechar_Recordset(Rst)
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome gets the form name plus a field suffix; for a form named "frm_CME" it becomes
    ''' "frm_CME_SitTributaria_COFINS_Entrada". This value is the only thing set before the standard
    ''' search form opens.
    ''' </summary>
    Private Sub btn_SitTributaria_COFINS_Entrada_Click(sender As Object, e As System.EventArgs) Handles btn_SitTributaria_COFINS_Entrada.Click
        Try
            frm_Nome = Me.Name & "_SitTributaria_COFINS_Entrada"

            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the hint text and 0 to ComFocus on entry. The matching LostFocus handler calls
    ''' SemFocus with 1.
    ''' </summary>
    Private Sub txt_SitTributaria_COFINS_Entrada_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SitTributaria_COFINS_Entrada.GotFocus
        Call ComFocus(Me, txt_SitTributaria_COFINS_Entrada, "Código da Situação Tributária COFINS.", 0)
    End Sub

    Private Sub txt_SitTributaria_COFINS_Entrada_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SitTributaria_COFINS_Entrada.LostFocus
        Call SemFocus(Me, txt_SitTributaria_COFINS_Entrada, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key stored in Cd_Campo_Pesq runs the search button's handler, so the keyboard
    ''' and the mouse open the same lookup.
    ''' </summary>
    Private Sub txt_SitTributaria_COFINS_Saida_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SitTributaria_COFINS_Saida.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SitTributaria_COFINS_Saida_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SitTributaria_COFINS_Saida_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SitTributaria_COFINS_Saida.KeyPress
        ' The typed character's code goes to Numeros, and its return value, converted back to a
        ' Char, replaces the keystroke. Whatever Numeros returns is what the TextBox receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same flow as the entry-side handler, but for the exit field. Here the non-numeric message
    ''' names COFINS rather than PIS/COFINS.
    ''' </summary>
    Private Sub txt_SitTributaria_COFINS_Saida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SitTributaria_COFINS_Saida.Validating
        Dim Rst As New ADODB.Recordset
        Try
            If txt_SitTributaria_COFINS_Saida.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Saida, "Código da Situação Tributária COFINS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_SitTributaria_COFINS_Saida.Text = txt_DescCampo Then
                Exit Sub
            End If


            ' A numeric code is placed unquoted into the WHERE clause of the same PIS/COFINS table
            ' used by the entry field.
            If IsNumeric(txt_SitTributaria_COFINS_Saida.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação Tributária COFINS Saida."
                Application.DoEvents()

                Dim wSql As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    wSql = "SELECT DS_SITTRIBUTARIA_PIS_COFINS " & _
                           "FROM DBO.TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS " & _
                           "WHERE CD_SITTRIBUTARIA_PIS_COFINS = " & txt_SitTributaria_COFINS_Saida.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, wSql)
                    wSql = ""

                    ' No match cancels the focus change; a match shows the first row's
                    ' description.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Saida, "Nenhuma Situação Tributária com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SitTributaria_COFINS_Saida.Text = .Fields("DS_SITTRIBUTARIA_PIS_COFINS").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Saida, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_SitTributaria_COFINS_Saida.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Saida, "Código da Situação Tributária COFINS é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            ' Closes the recordset before reporting, leaving the field state untouched.
            Fechar_Recordset(Rst)
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SitTributaria_COFINS_Saida_Click(sender As Object, e As System.EventArgs) Handles btn_SitTributaria_COFINS_Saida.Click
        Try
            ' The suffix "_SitTributaria_COFINS_Saida" separates this search from the entry
            ' field's search, which opens the same frm_PesqPadrao.
            frm_Nome = Me.Name & "_SitTributaria_COFINS_Saida"


            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SitTributaria_COFINS_Saida_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SitTributaria_COFINS_Saida.GotFocus
        Call ComFocus(Me, txt_SitTributaria_COFINS_Saida, "Código da Situação Tributária COFINS.", 0)
    End Sub

    Private Sub txt_SitTributaria_COFINS_Saida_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SitTributaria_COFINS_Saida.LostFocus
        Call SemFocus(Me, txt_SitTributaria_COFINS_Saida, 1)
    End Sub

    ''' <summary>
    ''' One handler serves txt_PrIRRFProduto and txtPercentualFust. The txt_DescCampo guard always
    ''' tests txt_PrIRRFProduto's text, even when txtPercentualFust raised the event.
    ''' </summary>
    Private Sub txt_PrIRRFProduto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrIRRFProduto.Validating, txtPercentualFust.Validating
        Try
            'verifica se este campo esta sendo utilizado para cadastro ou alteração
            If txt_PrIRRFProduto.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos takes no argument naming the sender, so the same call runs whichever
            ' of the two fields fired.
            Formata_Campos()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by three controls; the early exit depends only on txt_PrCSLLProduto's text, never on
    ''' the sender's.
    ''' </summary>
    Private Sub txt_PrCSLLProduto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrCSLLProduto.Validating, txtPercentualCreditoPresumido.Validating, txtPercentualFuntel.Validating
        Try
            'verifica se este campo esta sendo utilizado para cadastro ou alteração
            If txt_PrCSLLProduto.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only when txt_Codigo holds numeric text; otherwise the click does nothing and shows no
    ''' message. There is no Try here, so exceptions from the call are not routed to Trata_Erros.
    ''' </summary>
    Private Sub btn_CadastroComplementar_Click(sender As Object, e As EventArgs) Handles btn_CadastroComplementar.Click


        If Not IsNumeric(txt_Codigo.Text) Then
            Exit Sub
        End If

        Call Centra_Detalhamento_Sem_Maximizar(frm_CadastroComplementar, 6)
    End Sub

    ''' <summary>
    ''' Always searches with a partial match (True). Because e.Cancel is never set, focus leaves the
    ''' field whatever the lookup finds.
    ''' </summary>
    Private Sub txtClassificacaoTributariaIBSCBS_Validating(sender As Object, e As CancelEventArgs) Handles txtClassificacaoTributariaIBSCBS.Validating
        Try

            BuscarClassificacaoIBSCBS(True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' abrirPesquisa picks the filter. True searches by partial classification code and may open a
    ''' search dialog when several rows match. False matches CD_ID exactly and never opens a dialog
    ''' for multiple rows. Non-empty, non-numeric text opens the dialog whatever the flag.
    ''' </summary>
    Private Sub BuscarClassificacaoIBSCBS(abrirPesquisa As Boolean)
        Try
            'verifica se este campo esta sendo utilizado para cadastro ou alteração
            If txtClassificacaoTributariaIBSCBS.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txtClassificacaoTributariaIBSCBS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()
                ' The initial " " is always replaced below, because this branch only runs for
                ' numeric text.
                Dim wFiltroSql = " "

                If abrirPesquisa Then
                    ' For example, typed "1" becomes LIKE '%1%' and matches every classification
                    ' code containing the digit 1, so short inputs often hit the more-than-one
                    ' branch.
                    wFiltroSql = $"(CD_CLASSIFICACAO_TRIBUTARIA LIKE '%{txtClassificacaoTributariaIBSCBS.Text}%')"
                Else
                    ' An exact key match on CD_ID returns at most the rows carrying that id.
                    wFiltroSql = $"CD_ID = {txtClassificacaoTributariaIBSCBS.Text}"
                End If
                Dim Rst As New ADODB.Recordset
                Dim wSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    wSql = "SELECT * " &
                           "FROM DBO.TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS " &
                           "WHERE " & wFiltroSql
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, wSql)
                    wSql = ""

                    ' Zero rows shows an error and clears the label but does not stop focus from
                    ' leaving.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoTributariaIBSCBS, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        lblClassificacaoTributariaIBSCBS.Text = ""
                    ' With one row, the typed text is replaced by that row's CD_ID. After a
                    ' partial-code search, the field therefore holds the id, not the code that was
                    ' typed.
                    ElseIf .RecordCount = 1 Then
                        txtClassificacaoTributariaIBSCBS.Text = .Fields("CD_ID").Value
                        ' The label is built as "CST - CST description - classification code -
                        ' classification description" from the single row.
                        lblClassificacaoTributariaIBSCBS.Text = .Fields("CD_CST_IBS_CBS").Value & " - " & .Fields("DS_CST_IBS_CBS").Value & " - " &
                            .Fields("CD_CLASSIFICACAO_TRIBUTARIA").Value & " - " & .Fields("DS_CLASSIFICACAO_TRIBUTARIA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txtClassificacaoTributariaIBSCBS, "", ErrorIconAlignment.MiddleLeft)
                    ' With several rows and abrirPesquisa False, nothing changes: no label update
                    ' and no error change.
                    ElseIf .RecordCount > 1 Then
                        If abrirPesquisa Then
                            ' Both shared variables get the same suffixed name before the dialog
                            ' opens.
                            frm_Chamou = Me.Name & "_ClassificacaoTributariaCstIbsCbs"
                            frm_Nome = Me.Name & "_ClassificacaoTributariaCstIbsCbs"
                            ' A new instance is shown modally and disposed once the dialog closes.
                            Dim frmPesquisa = New frm_PesqClassificacaoTributariaCstIbsCbs()
                            frmPesquisa.ShowDialog()
                            frmPesquisa.Dispose()
                        End If
                    End If

                    ' Closing here covers all three RecordCount branches, because the dialog has
                    ' already closed by this point.
                    .Close()
                End With

                Rst = Nothing
            Else
                ' Non-empty, non-numeric text goes straight to the search dialog without querying.
                ' Empty text only clears the label.
                If Not txtClassificacaoTributariaIBSCBS.Text = "" Then
                    frm_Chamou = Me.Name & "_ClassificacaoTributariaCstIbsCbs"
                    frm_Nome = Me.Name & "_ClassificacaoTributariaCstIbsCbs"
                    Dim frmPesquisa = New frm_PesqClassificacaoTributariaCstIbsCbs()
                    frmPesquisa.ShowDialog()
                    frmPesquisa.Dispose()
                Else
                    lblClassificacaoTributariaIBSCBS.Text = ""
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the Validating path, frm_Chamou gets the form's caption (Me.Text) rather than Me.Name
    ''' plus a suffix.
    ''' </summary>
    Private Sub btnClassificacaoTributariaIBSCBS_Click(sender As Object, e As EventArgs) Handles btnClassificacaoTributariaIBSCBS.Click
        Try
            frm_Chamou = Me.Text
            frm_Nome = Me.Name & "_ClassificacaoTributariaCstIbsCbs"

            ' Opens the search through Centra_Pesquisa, passing the form's default instance and
            ' its name string, instead of creating a new instance as BuscarClassificacaoIBSCBS
            ' does.
            Call Centra_Pesquisa(frm_PesqClassificacaoTributariaCstIbsCbs, "frm_PesqClassificacaoTributariaCstIbsCbs", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtClassificacaoTributariaIBSCBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txtClassificacaoTributariaIBSCBS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnClassificacaoTributariaIBSCBS_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtClassificacaoTributariaIBSCBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClassificacaoTributariaIBSCBS.KeyPress
        ' Passes True to Letras; the rule-text fields below pass False.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txtRegraBaseIBSCBS_GotFocus(sender As Object, e As EventArgs) Handles txtRegraBaseIBSCBS.GotFocus
        Call ComFocus(Me, txtRegraBaseIBSCBS, "Regra Base de Cálculo IBS/CBS.", 0)
    End Sub

    Private Sub txtRegraBaseIBSCBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRegraBaseIBSCBS.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txtRegraBaseIBSCBS_LostFocus(sender As Object, e As EventArgs) Handles txtRegraBaseIBSCBS.LostFocus
        Call SemFocus(Me, txtRegraBaseIBSCBS, 1)
    End Sub

    ''' <summary>
    ''' Every rule button opens the same frm_Regra. The suffix written to frm_Chamou is the only
    ''' value that differs between these buttons.
    ''' </summary>
    Private Sub btnRegraBaseIBSCBS_Click(sender As Object, e As EventArgs) Handles btnRegraBaseIBSCBS.Click
        frm_Chamou = Me.Name & "_Regra_Base_IBS_CBS"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txtRegraBaseImpostoSeletivo_GotFocus(sender As Object, e As EventArgs) Handles txtRegraBaseImpostoSeletivo.GotFocus
        Call ComFocus(Me, txtRegraBaseImpostoSeletivo, "Regra Base de Cálculo Imposto Seletivo.", 0)
    End Sub

    Private Sub txtRegraBaseImpostoSeletivo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRegraBaseImpostoSeletivo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txtRegraBaseImpostoSeletivo_LostFocus(sender As Object, e As EventArgs) Handles txtRegraBaseImpostoSeletivo.LostFocus
        Call SemFocus(Me, txtRegraBaseImpostoSeletivo, 1)
    End Sub

    Private Sub btnRegraBaseImpostoSeletivo_Click(sender As Object, e As EventArgs) Handles btnRegraBaseImpostoSeletivo.Click
        ' Suffix "_Regra_Base_Imposto_Seletivo" marks this request, using the same frm_Regra and
        ' opener as the IBS/CBS rule.
        frm_Chamou = Me.Name & "_Regra_Base_Imposto_Seletivo"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    ''' <summary>
    ''' frm_Nome gets the plain form name with no suffix; the string "frm_CME_BeneficioPresumido" is
    ''' passed to Centra_Pesquisa as its second argument.
    ''' </summary>
    Private Sub btnBeneficioPresumido_Click(sender As Object, e As EventArgs) Handles btnBeneficioPresumido.Click
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_CME_BeneficioPresumido", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key runs the button handler, so the typed code is not checked first.
    ''' </summary>
    Private Sub txtCodigoBeneficioPresumido_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoBeneficioPresumido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnBeneficioPresumido_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Never sets e.Cancel, so an unknown code shows an error but still lets focus leave.
    ''' </summary>
    Private Sub txtCodigoBeneficioPresumido_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigoBeneficioPresumido.Validating
        buscaBeneficioFiscalPresumido()
    End Sub

    ''' <summary>
    ''' Looks up the code in SEL_OPERACAO_FISCAL, limited to the state returned by Busca_UF_Filial
    ''' for Codigo_Filial. The same code can therefore find a row for one branch's state and none
    ''' for another's. Empty text leaves the label and error icon as they were.
    ''' </summary>
    Private Sub buscaBeneficioFiscalPresumido()
        Dim Rst As New ADODB.Recordset
        Try
            If txtCodigoBeneficioPresumido.Text = "" Then
                Exit Sub
            End If

            If IsNumeric(txtCodigoBeneficioPresumido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operação."
                Application.DoEvents()
                Dim wSql As String = ""

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    wSql = "SELECT DS_OPERACAO_FISCAL, DS_GRUPO " &
                           "FROM SEL_OPERACAO_FISCAL " &
                           "WHERE CD_OPERACAO_FISCAL = " & txtCodigoBeneficioPresumido.Text & " AND DS_UF = '" & Busca_UF_Filial(Me, Codigo_Filial) & "'"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, wSql)
                    wSql = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtCodigoBeneficioPresumido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        lblBeneficioPresumido.Text = ""
                        ' Closes and exits early on no match, so Rst = Nothing below is skipped on
                        ' this path.
                        .Close()
                        Exit Sub
                    Else
                        ' Only DS_OPERACAO_FISCAL is shown, taken from the first row.
                        lblBeneficioPresumido.Text = .Fields("DS_OPERACAO_FISCAL").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txtCodigoBeneficioPresumido, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                End With

                Rst = Nothing
            Else
                ' Unlike the COFINS fields, non-numeric text clears both the label and the error
                ' icon instead of showing an error.
                lblBeneficioPresumido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCodigoBeneficioPresumido, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            ' Closes the recordset before reporting; the label keeps its previous text.
            Fechar_Recordset(Rst)
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The FUST and Funttel rule fields below follow the same pattern: hint on focus, SemFocus on
    ''' leave, Letras with False on each keystroke, and a button that opens frm_Regra.
    ''' </summary>
    Private Sub txtRegraBaseFUST_GotFocus(sender As Object, e As EventArgs) Handles txtRegraBaseFUST.GotFocus
        Call ComFocus(Me, txtRegraBaseFUST, "Regra Base de Cálculo FUST.", 0)
    End Sub

    Private Sub txtRegraBaseFUST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRegraBaseFUST.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txtRegraBaseFUST_LostFocus(sender As Object, e As EventArgs) Handles txtRegraBaseFUST.LostFocus
        Call SemFocus(Me, txtRegraBaseFUST, 1)
    End Sub

    ''' <summary>
    ''' "_Regra_Base_FUST" is written to frm_Chamou before frm_Regra opens.
    ''' </summary>
    Private Sub btnRegraBaseFUST_Click(sender As Object, e As EventArgs) Handles btnRegraBaseFUST.Click
        frm_Chamou = Me.Name & "_Regra_Base_FUST"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    Private Sub txtRegraBaseFunttel_GotFocus(sender As Object, e As EventArgs) Handles txtRegraBaseFunttel.GotFocus
        Call ComFocus(Me, txtRegraBaseFunttel, "Regra Base de Cálculo Funttel.", 0)
    End Sub

    Private Sub txtRegraBaseFunttel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRegraBaseFunttel.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txtRegraBaseFunttel_LostFocus(sender As Object, e As EventArgs) Handles txtRegraBaseFunttel.LostFocus
        Call SemFocus(Me, txtRegraBaseFunttel, 1)
    End Sub

    ''' <summary>
    ''' "_Regra_Base_Funttel" is written to frm_Chamou; the opener and form are the same as for the
    ''' other rules.
    ''' </summary>
    Private Sub btnRegraBaseFunttel_Click(sender As Object, e As EventArgs) Handles btnRegraBaseFunttel.Click
        frm_Chamou = Me.Name & "_Regra_Base_Funttel"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    Private Sub txtRegraValorFUST_GotFocus(sender As Object, e As EventArgs) Handles txtRegraValorFUST.GotFocus
        Call ComFocus(Me, txtRegraValorFUST, "Regra Valor FUST.", 0)
    End Sub

    Private Sub txtRegraValorFUST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRegraValorFUST.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txtRegraValorFUST_LostFocus(sender As Object, e As EventArgs) Handles txtRegraValorFUST.LostFocus
        Call SemFocus(Me, txtRegraValorFUST, 1)
    End Sub

    ''' <summary>
    ''' Value rules use a "_Regra_Valor_" prefix rather than the "_Regra_Base_" prefix of the base
    ''' rules, with the same frm_Regra.
    ''' </summary>
    Private Sub btnRegraValorFUST_Click(sender As Object, e As EventArgs) Handles btnRegraValorFUST.Click
        frm_Chamou = Me.Name & "_Regra_Valor_FUST"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
    Private Sub txtRegraValorFunttel_GotFocus(sender As Object, e As EventArgs) Handles txtRegraValorFunttel.GotFocus
        Call ComFocus(Me, txtRegraValorFunttel, "Regra Valor Funttel.", 0)
    End Sub

    Private Sub txtRegraValorFunttel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRegraValorFunttel.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txtRegraValorFunttel_LostFocus(sender As Object, e As EventArgs) Handles txtRegraValorFunttel.LostFocus
        Call SemFocus(Me, txtRegraValorFunttel, 1)
    End Sub

    ''' <summary>
    ''' "_Regra_Valor_Funttel" is the last suffix; all six rule buttons differ only in this string.
    ''' </summary>
    Private Sub btnRegraValorFunttel_Click(sender As Object, e As EventArgs) Handles btnRegraValorFunttel.Click
        frm_Chamou = Me.Name & "_Regra_Valor_Funttel"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub
End Class
