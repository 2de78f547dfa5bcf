' Handles the lookup fields of a point-of-sale settings form: the printer, client and freight
' codes, plus the barcode digit-count box. Each code box follows the same path. Focus events call
' ComFocus and SemFocus, and key presses are filtered. A search key or button stores this form's
' name in the shared frm_Nome and opens a search form. Validating runs a client-side ADODB query
' on CnBanco to fill the matching description label, reporting problems through
' frm_Principal.ErrorProvider via Provider_Erro and exceptions through Trata_Erros. Freight
' changes end by calling ControlarVisibilidadeCampoModoContingencia, which shows or hides the
' contingency-mode panel.
Imports ADODB

Partial Public Class frm_PDV_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the printer code. Empty or non-numeric text shows the required-field message and
    ''' blanks the label without cancelling, so focus can still leave. A numeric code with no row
    ''' cancels the event and keeps focus in the box. A found row puts DS_IMPRESSORA into
    ''' lbl_Impressora and passes an empty message to Provider_Erro. Non-empty text equal to
    ''' txt_DescCampo skips all checks.
    ''' </summary>
    Private Sub txt_Impressora_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Impressora.Validating
        Try
            If txt_Impressora.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Código da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Impressora.Text = ""
            Else

                If txt_Impressora.Text <> txt_DescCampo Then

                    If IsNumeric(txt_Impressora.Text) = True Then

                        frm_Principal.st_Status.Text = ("Aguarde... Pesquisando Impressora.")
                        ' DoEvents lets the status bar repaint with the waiting message before the
                        ' query blocks the UI thread.
                        Application.DoEvents()

                        Dim RecordsetLocal As New Recordset
                        Dim rsPesquisa As Recordset
                        ' Both variables reference the same Recordset object, so the one opened
                        ' through RecordsetLocal below is the one read and closed through
                        ' rsPesquisa.
                        rsPesquisa = RecordsetLocal
                        With rsPesquisa
                            .ActiveConnection = CnBanco
                            ' A client-side cursor is set before opening so that RecordCount gives
                            ' the actual row count, which is what makes the zero check below
                            ' meaningful.
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        Dim mySql As String
                        mySql = "SELECT DS_IMPRESSORA" &
                                " FROM DBO.TBL_PDV_IMPRESSORAS" &
                                " WHERE CD_IMPRESSORA = " & txt_Impressora.Text

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                Me.Name, 0, RecordsetLocal, mySql)

                        mySql = String.Empty

                        Try
                        ' Example: code 7 with no printer row gives RecordCount 0, so the error is
                        ' shown, the label is blanked and e.Cancel keeps focus in txt_Impressora.
                        If rsPesquisa.RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            lbl_Impressora.Text = ""
                            e.Cancel = True
                        Else
                            lbl_Impressora.Text = rsPesquisa.Fields("DS_IMPRESSORA").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        Finally
                        ' The Finally block closes the recordset even when reading the field
                        ' throws; the exception then reaches the outer Catch.
                        Fechar_Recordset(rsPesquisa)
                        End Try
                        RecordsetLocal = Nothing
                        rsPesquisa = Nothing

                    Else

                        lbl_Impressora.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "Código da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                    End If

                End If

            End If

        Catch ex As Exception
            ' Any exception, including a failed query, is reported with the handler name appended,
            ' and the validation is not cancelled.
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Impressora_Click(sender As Object, e As EventArgs) Handles btn_Impressora.Click
        Try

            frm_Nome = Me.Name
            ' frm_Nome is set first so the shared state names this form before Centra_Pesquisa
            ' opens the printer search.
            Call Centra_Pesquisa(frm_PesqPDV_Impressoras, "frm_PDV_Impressoras", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' The typed character goes through Numeros as an integer code, and the returned code
        ' replaces it, so whatever Numeros returns is what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            ' When the pressed key matches the shared search key Cd_Campo_Pesq, the button handler
            ' runs directly, with the KeyEventArgs passed as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cliente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as the printer check, against SEL_CLIENTES, and uses only DS_ENTIDADE
    ''' from the selected columns. Unlike the printer case, a missing row cancels without blanking
    ''' lbl_Cliente, so the previous description stays on screen.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        Try
            If txt_Cliente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Cliente.Text = ""
            Else

                If txt_Cliente.Text <> txt_DescCampo Then

                    If IsNumeric(txt_Cliente.Text) = True Then

                        frm_Principal.st_Status.Text = ("Aguarde... Pesquisando Cliente.")
                        Application.DoEvents()

                        Dim RecordsetLocal As New Recordset
                        Dim rsPesquisa As Recordset
                        rsPesquisa = RecordsetLocal
                        With rsPesquisa
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        Dim mySql As String
                        mySql = "SELECT CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, DS_OBS, DS_CIDADE, DS_UF, X_FATURAMENTO_BLOQUEADO" &
                                " FROM DBO.SEL_CLIENTES" &
                                " WHERE CD_ENTIDADE = " & txt_Cliente.Text

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                Me.Name, 0, RecordsetLocal, mySql)

                        mySql = String.Empty

                        Try
                        If rsPesquisa.RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Cliente.Text = rsPesquisa.Fields("DS_ENTIDADE").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        Finally
                        ' The recordset is closed here whether or not a row was found or the label
                        ' assignment threw.
                        Fechar_Recordset(rsPesquisa)
                        End Try
                        RecordsetLocal = Nothing
                        rsPesquisa = Nothing

                    Else

                        lbl_Cliente.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                    End If

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDigitos_CodBarras_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDigitos_CodBarras.GotFocus
        Call ComFocus(Me, txt_NrDigitos_CodBarras, "Número de Digitos Código do Produto no Códigos de Barras Balança.", 0)
    End Sub

    Private Sub txt_NrDigitos_CodBarras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDigitos_CodBarras.KeyPress
        ' Unlike the code boxes, this one filters through Letras with False rather than through
        ' Numeros.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrDigitos_CodBarras_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDigitos_CodBarras.LostFocus
        Call SemFocus(Me, txt_NrDigitos_CodBarras, 1)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-log search opens only when lbl_Cod holds a numeric code; otherwise the click
        ' does nothing.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub lkb_Cliente_Padrao_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Cliente_Padrao.LinkClicked
        ' These shared values are set before Get_Tela_Padrao(0) runs. Codigo_Pesquisado keeps its
        ' earlier value when the client box is not numeric.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Cliente.Text) = True Then
            Codigo_Pesquisado = CLng(txt_Cliente.Text)
        End If

        Call Get_Tela_Padrao(0)
    End Sub

    Private Sub btn_Frete_Click(sender As Object, e As EventArgs) Handles btn_Frete.Click
        Try

            ' The "_Frete" suffix sets frm_Nome apart from the plain form name used by the other
            ' search buttons, since the generic frm_PesqPadrao is opened for freight.
            frm_Nome = Me.Name & "_Frete"
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
            ' Runs after Centra_Pesquisa returns, so the panel reflects whatever txt_Frete holds
            ' at that point.
            ControlarVisibilidadeCampoModoContingencia()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Frete_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Freight is optional. There is no empty check, so empty or non-numeric text falls to the Else
    ''' branch, which blanks lbl_Frete and passes an empty message instead of an error. Text equal
    ''' to txt_DescCampo skips both the lookup and the panel update.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating
        Try
            If txt_Frete.Text <> txt_DescCampo Then
                If IsNumeric(txt_Frete.Text) = True Then

                    frm_Principal.st_Status.Text = ("Aguarde... Pesquisando Frete.")
                    Application.DoEvents()

                    Dim rsPesquisa As New Recordset
                    Dim mySql As String = ""
                    With rsPesquisa
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    mySql = "SELECT DS_FRETE" &
                            " FROM DBO.TBL_FRETES" &
                            " WHERE CD_FRETE = " & txt_Frete.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                Me.Name, 0, rsPesquisa, mySql)

                    mySql = String.Empty

                    Try
                    If rsPesquisa.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = rsPesquisa.Fields("DS_FRETE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    Fechar_Recordset(rsPesquisa)
                    End Try
                    ' Only one variable references this recordset here, so releasing rsPesquisa is
                    ' enough.
                    rsPesquisa = Nothing

                Else
                    lbl_Frete.Text = String.Empty
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' Runs after every outcome of the numeric branch, including a missing row, as well
                ' as after non-numeric text, so the panel tracks the current freight text.
                ControlarVisibilidadeCampoModoContingencia()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the contingency panel only when the print type is not the first entry, the emission
    ''' type is the second entry and the freight box holds a number. Example: print index 2,
    ''' emission index 1 and freight "5" show the panel. Clearing freight to "" makes IsNumeric
    ''' false, which hides the panel and resets cmbModoContingencia to index 0.
    ''' </summary>
    Private Sub ControlarVisibilidadeCampoModoContingencia()
        Dim exibeCampo = cmbTipoImpressao.SelectedIndex <> 0 AndAlso cmbTipoEmissao.SelectedIndex = 1 AndAlso IsNumeric(txt_Frete.Text)

        pnlModoContingencia.Visible = exibeCampo

        ' Resetting when hidden keeps a contingency mode from staying selected while its panel
        ' cannot be seen.
        If Not exibeCampo Then
            cmbModoContingencia.SelectedIndex = 0
        End If
    End Sub

End Class
