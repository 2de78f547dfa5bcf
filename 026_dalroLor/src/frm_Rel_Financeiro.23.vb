' Event handlers for a financial report filter form. Branch and entity code boxes are checked
' against the database through client-side ADODB recordsets on the shared connection CnBanco, and
' date boxes are filtered key by key and passed to Format_Data when they validate. In a code box,
' the key held in Cd_Campo_Pesq reuses the matching lookup button's click handler, which sets the
' shared frm_Nome before Centra_Pesquisa opens a lookup form. Results and problems are shown
' through frm_Principal's status bar and ErrorProvider, and every Catch sends the message and the
' method name to Trata_Erros. Changing the report or layout combo reruns Configura_Filtros, and
' the date ranges numbered 2 to 4 are checked in pairs so one side cannot be filled without the
' other.
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    Private Sub ed_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles ed_Filial.LostFocus

        SemFocus(Me, ed_Filial, 1)

    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress

        ' The typed character is replaced by whatever code Numeros returns for its code.
        ' Convert.ToChar throws if that code is outside the Char range, and there is no Try in
        ' this handler. Every filtered box below repeats this pattern.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown

        Try

            ' The KeyEventArgs is passed on as plain EventArgs, so the lookup opens exactly as it
            ' would for a mouse click on the button.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Filial_Click(sender, e)

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Checks run in this order: blank text is accepted; text equal to txt_DescCampo is left
    ''' untouched; numeric text is looked up by branch and company; any other text clears the label
    ''' and is accepted.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating

        Try

            ' Whitespace-only input counts as blank here. txt_Pr_Juros keeps whatever rate an
            ' earlier lookup set.
            If Trim(ed_Filial.Text) = "" Then

                lbl_Filial.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            End If

            If ed_Filial.Text = txt_DescCampo Then

                Exit Sub

            End If

            ' IsNumeric also accepts signed text such as "-3". Numero_Sql turns that into the
            ' literal "-3", and the query compares it with CD_FILIAL as it stands.
            If IsNumeric(ed_Filial.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                ' DoEvents lets the status text repaint before the blocking query runs. It also
                ' dispatches any other queued messages while this handler is still active.
                Application.DoEvents()

                Dim Rst_Validating As New ADODB.Recordset
                Dim kSql As String

                With Rst_Validating

                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount report the real row count.
                    ' With ADO's default server-side forward-only cursor it can be -1, and the
                    ' zero test below would never detect "no rows".
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only the branch code passes through Numero_Sql. Codigo_Empresa is
                    ' concatenated as it stands, so the company filter relies on that value
                    ' already being a plain number.
                    kSql = "SELECT DS_FILIAL " & _
                           "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                           "WHERE " & _
                               "CD_FILIAL = " & Numero_Sql(ed_Filial.Text) & " AND " & _
                               "CD_EMPRESA = " & Codigo_Empresa

                    ' Abrir_RecordSet receives the current method and form names together with the
                    ' SQL and opens the recordset with it.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Validating, kSql)
                    kSql = String.Empty

                    ' The Finally makes Fechar_Recordset run even if the rate lookup or the field
                    ' read throws. The exception then continues to the outer Catch, and e.Cancel
                    ' stays False in that case.
                    Try

                    ' When no branch matches for this company, the icon is shown, the rate drops
                    ' to 0 and e.Cancel keeps focus in the box. lbl_Filial is not cleared, so a
                    ' name from an earlier hit can remain beside the rejected code.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        ' The integer 0 becomes the text "0" through Visual Basic's implicit
                        ' conversion.
                        txt_Pr_Juros.Text = 0

                        e.Cancel = True

                    Else

                        ' The branch query above filters by Codigo_Empresa, but this rate lookup
                        ' filters by ed_Empresa.Text. Both must name the same company for the rate
                        ' to belong to the validated branch. If ed_Empresa is empty or not
                        ' numeric, Numero_Sql throws before the assignment, so the previous rate
                        ' and the previous branch name both stay in place.
                        txt_Pr_Juros.Text = Busca_Campo_Tabela("", "frm_Rel_Financeiro", "PR_JUROS_PADRAO", "TBL_FINANCEIRO_CONFIGURACOES", "(CD_EMPRESA = " & Numero_Sql(ed_Empresa.Text) & ") AND (CD_FILIAL = " & Numero_Sql(ed_Filial.Text) & ")", "", "")

                        ' Only the first row is read. A NULL DS_FILIAL arrives as DBNull, which
                        ' cannot convert to String, so it ends in the outer Catch after the
                        ' Finally has closed the recordset.
                        lbl_Filial.Text = .Fields.Item("DS_FILIAL").Value

                        ' The empty message removes any icon left by an earlier miss.
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    Finally

                        Fechar_Recordset(Rst_Validating)

                    End Try

                End With

                Rst_Validating = Nothing

            Else

                ' Non-numeric text clears the label and icon but is not cancelled, so focus can
                ' leave with text no query has seen.
                lbl_Filial.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' CDec parses with the current culture, and ToString writes with the invariant culture, so the
    ''' SQL literal always uses a period as decimal separator. Under a comma-decimal culture, "2,5"
    ''' becomes "2.5", while "12" stays "12". Text that CDec cannot parse raises
    ''' InvalidCastException into the caller's Catch.
    ''' </summary>
    Private Function Numero_Sql(ByVal sValor As String) As String

        Return CDec(sValor).ToString(System.Globalization.CultureInfo.InvariantCulture)

    End Function

    Private Sub btn_Filial_Click(sender As Object, e As System.EventArgs) Handles btn_Filial.Click

        Try

            ' Mid keeps at most the first 18 characters of the form name. "frm_Rel_Financeiro" is
            ' exactly 18 characters long, so for that name frm_Nome is the whole name.
            frm_Nome = Mid(Me.Name, 1, 18)

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

            ' cdFilial is copied after Centra_Pesquisa returns, so it holds whatever the box
            ' contains at that moment, including any code written into it during the lookup.
            cdFilial = ed_Filial.Text

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.GotFocus

        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)

    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.LostFocus

        SemFocus(Me, txt_Entidade, 1)

    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Entidade_Click(sender, e)

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same order of checks as the branch box, but runs one query and no rate lookup.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try

            If Trim(txt_Entidade.Text) = "" Then

                lbl_Entidade.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            End If

            If txt_Entidade.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Entidade.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."

                Application.DoEvents()

                Dim Rst_Validating As New ADODB.Recordset
                Dim kSql As String

                With Rst_Validating

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Get_Filtro_Entidade_Filial(Me) is appended straight after the code literal.
                    ' Its text must therefore be empty or begin with a space and its own
                    ' connector, such as " AND ...", or the WHERE clause will not parse.
                    kSql = "SELECT CD_ENTIDADE, DS_ENTIDADE " & _
                           "FROM DBO.TBL_ENTIDADES " & _
                           "WHERE CD_ENTIDADE = " & Numero_Sql(txt_Entidade.Text) & Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Validating, kSql)
                    kSql = String.Empty


                    ' On a miss only the icon and e.Cancel change. lbl_Entidade keeps its previous
                    ' text.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' DS_ENTIDADE is read from the first row; CD_ENTIDADE is selected but not
                        ' read.
                        lbl_Entidade.Text = .Fields.Item("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' This Close and the reference release run only when the reads above succeed.
                    ' An exception goes straight to the outer Catch past both of them.
                    .Close()

                End With
                Rst_Validating = Nothing

            Else

                lbl_Entidade.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As System.EventArgs) Handles btn_Entidade.Click

        Try

            ' With the form name above, this gives "frm_Rel_Financeiro_Entidade", so this lookup's
            ' frm_Nome differs from the branch lookup's.
            frm_Nome = Mid(Me.Name, 1, 18) & "_Entidade"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As System.EventArgs) Handles btn_Executar.Click

        Try

            ' Printing starts from a keystroke, not a direct call. Busca_Descricao_Tecla turns
            ' Cd_Imprimir into a key name, and the braces put it in SendKeys syntax, so a name of
            ' F5 would be sent as "{F5}". SendKeys targets the active window, so whatever handles
            ' that key there does the work.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub cmb_Relatorio_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmb_Relatorio.SelectedIndexChanged

        ' The layout list is rebuilt before Configura_Filtros, so the filters follow the new
        ' report and its layout. If the rebuild changes cmb_Layout's selection, the layout handler
        ' also runs Configura_Filtros.
        Configura_Layout_Combo_Relatorios()

        Configura_Filtros()

    End Sub

    Private Sub cmb_Layout_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmb_Layout.SelectedIndexChanged

        ' A layout change only reconfigures the filters and leaves the layout list as it is.
        Configura_Filtros()

    End Sub

    Private Sub txtDataPosicao_GotFocus(sender As Object, e As System.EventArgs) Handles txtDataPosicao.GotFocus

        ' Date boxes pass 0 as the last ComFocus argument, where the entity box passes 1. Every
        ' SemFocus call in this form passes 1.
        ComFocus(Me, txtDataPosicao, "Data Posição.", 0)

    End Sub

    Private Sub txtDataPosicao_LostFocus(sender As Object, e As System.EventArgs) Handles txtDataPosicao.LostFocus

        SemFocus(Me, txtDataPosicao, 1)

    End Sub

    Private Sub txtDataPosicao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataPosicao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDataPosicao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataPosicao.Validating

        Try

            ' The position date is optional. Blank or whitespace-only text is accepted untouched,
            ' and only non-blank text must pass Format_Data before focus can leave.
            If Trim(txtDataPosicao.Text) <> "" Then

                If Format_Data(txtDataPosicao, txtDataPosicao.Text) = False Then

                    e.Cancel = True

                End If

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.GotFocus

        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)

    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.LostFocus

        SemFocus(Me, txt_DtInicial, 1)

    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            ' Only an exactly empty box gets the required message, and it is not cancelled, so
            ' focus may still leave. Whitespace-only text fails both tests and is accepted with no
            ' message.
            If txt_DtInicial.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            End If

            If Trim(txt_DtInicial.Text) <> "" Then

                ' A failed format keeps focus and exits before the position date can be
                ' overwritten.
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then

                    e.Cancel = True

                    Exit Sub

                End If

                ' For this exact pair of report and layout captions, the start date is copied into
                ' the position date. The copy happens after Format_Data has accepted the start
                ' date, so it is the box's text as it stands after formatting.
                If cmb_Relatorio.Text = "Fluxo de Caixa Previsto" AndAlso cmb_Layout.Text = "Data de Pagamento" Then

                    txtDataPosicao.Text = txt_DtInicial.Text

                End If

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.GotFocus

        ComFocus(Me, txt_DtFinal, "Data Final.", 0)

    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.LostFocus

        SemFocus(Me, txt_DtFinal, 1)

    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try

            ' Applies the same required-date rule as the start date. It has no copy into the
            ' position date and needs no Exit after a failed format, because nothing follows it.
            If txt_DtFinal.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            End If

            If Trim(txt_DtFinal.Text) <> "" Then

                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then

                    e.Cancel = True

                End If

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The numbered ranges 2 to 5 share the start and end hint texts and the same focus and key
    ''' handling as the main range.
    ''' </summary>
    Private Sub txtDInicial2_GotFocus(sender As Object, e As System.EventArgs) Handles txtDInicial2.GotFocus

        ComFocus(Me, txtDInicial2, "Data Inicial.", 0)

    End Sub

    Private Sub txtDFinal2_GotFocus(sender As Object, e As System.EventArgs) Handles txtDFinal2.GotFocus

        ComFocus(Me, txtDFinal2, "Data Final.", 0)

    End Sub

    Private Sub txtDInicial3_GotFocus(sender As Object, e As System.EventArgs) Handles txtDInicial3.GotFocus

        ComFocus(Me, txtDInicial3, "Data Inicial.", 0)

    End Sub

    Private Sub txtDFinal3_GotFocus(sender As Object, e As System.EventArgs) Handles txtDFinal3.GotFocus

        ComFocus(Me, txtDFinal3, "Data Final.", 0)

    End Sub

    Private Sub txtDInicial4_GotFocus(sender As Object, e As System.EventArgs) Handles txtDInicial4.GotFocus

        ComFocus(Me, txtDInicial4, "Data Inicial.", 0)

    End Sub

    Private Sub txtDFinal4_GotFocus(sender As Object, e As System.EventArgs) Handles txtDFinal4.GotFocus

        ComFocus(Me, txtDFinal4, "Data Final.", 0)

    End Sub

    Private Sub txtDInicial2_LostFocus(sender As Object, e As System.EventArgs) Handles txtDInicial2.LostFocus

        SemFocus(Me, txtDInicial2, 1)

    End Sub

    Private Sub txtDFinal2_LostFocus(sender As Object, e As System.EventArgs) Handles txtDFinal2.LostFocus

        SemFocus(Me, txtDFinal2, 1)

    End Sub

    Private Sub txtDInicial3_LostFocus(sender As Object, e As System.EventArgs) Handles txtDInicial3.LostFocus

        SemFocus(Me, txtDInicial3, 1)

    End Sub

    Private Sub txtDFinal3_LostFocus(sender As Object, e As System.EventArgs) Handles txtDFinal3.LostFocus

        SemFocus(Me, txtDFinal3, 1)

    End Sub

    Private Sub txtDInicial4_LostFocus(sender As Object, e As System.EventArgs) Handles txtDInicial4.LostFocus

        SemFocus(Me, txtDInicial4, 1)

    End Sub

    Private Sub txtDFinal4_LostFocus(sender As Object, e As System.EventArgs) Handles txtDFinal4.LostFocus

        SemFocus(Me, txtDFinal4, 1)

    End Sub

    Private Sub txtDInicial2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDInicial2.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDFinal2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDFinal2.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDInicial3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDInicial3.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDFinal3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDFinal3.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDInicial4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDInicial4.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDFinal4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDFinal4.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDInicial5_GotFocus(sender As Object, e As System.EventArgs) Handles txtDInicial5.GotFocus

        ComFocus(Me, txtDInicial5, "Data Inicial.", 0)

    End Sub

    Private Sub txtDInicial5_LostFocus(sender As Object, e As System.EventArgs) Handles txtDInicial5.LostFocus

        SemFocus(Me, txtDInicial5, 1)

    End Sub

    Private Sub txtDInicial5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDInicial5.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDFinal5_GotFocus(sender As Object, e As System.EventArgs) Handles txtDFinal5.GotFocus

        ComFocus(Me, txtDFinal5, "Data Final.", 0)

    End Sub

    Private Sub txtDFinal5_LostFocus(sender As Object, e As System.EventArgs) Handles txtDFinal5.LostFocus

        SemFocus(Me, txtDFinal5, 1)

    End Sub

    Private Sub txtDFinal5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDFinal5.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDInicial2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDInicial2.Validating

        Try

            ' For range 2, a blank start with a filled end shows the required message without
            ' cancelling. In every other case the icon is cleared, but only when this box itself
            ' validates again; clearing the end box later does not refresh it.
            If txtDInicial2.Text = "" And txtDFinal2.Text <> "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txtDInicial2, "A Data inicial é Obrigatória.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txtDInicial2, "", ErrorIconAlignment.MiddleLeft)

            End If

            ' Format_Data only sees non-blank text. An all-blank pair is therefore accepted, and a
            ' failed format is the only case that holds focus.
            If Trim(txtDInicial2.Text) <> "" Then

                If Format_Data(txtDInicial2, txtDInicial2.Text) = False Then

                    e.Cancel = True

                End If

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txtDFinal2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDFinal2.Validating

        Try

            ' This mirrors the start check: a filled start with a blank end flags only this box.
            ' The start box's own check passes in that state, so it shows no icon.
            If txtDInicial2.Text <> "" And txtDFinal2.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txtDFinal2, "A Data final é Obrigatória.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txtDFinal2, "", ErrorIconAlignment.MiddleLeft)

            End If

            If Trim(txtDFinal2.Text) <> "" Then

                If Format_Data(txtDFinal2, txtDFinal2.Text) = False Then

                    e.Cancel = True

                End If

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txtDInicial3_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDInicial3.Validating

        Try

            ' Applies the same rule to range 3 with the operands swapped. And evaluates both sides
            ' either way, so the result is unchanged.
            If txtDFinal3.Text <> "" And txtDInicial3.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txtDInicial3, "A Data inicial é Obrigatória.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txtDInicial3, "", ErrorIconAlignment.MiddleLeft)

            End If

            If Trim(txtDInicial3.Text) <> "" Then

                If Format_Data(txtDInicial3, txtDInicial3.Text) = False Then

                    e.Cancel = True

                End If

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txtDFinal3_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDFinal3.Validating

        Try

            ' Applies the end-box rule to range 3. A start filled later does not flag this box
            ' until it validates again.
            If txtDInicial3.Text <> "" And txtDFinal3.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txtDFinal3, "A Data final é Obrigatória.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txtDFinal3, "", ErrorIconAlignment.MiddleLeft)

            End If

            If Trim(txtDFinal3.Text) <> "" Then

                If Format_Data(txtDFinal3, txtDFinal3.Text) = False Then

                    e.Cancel = True

                End If

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txtDInicial4_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDInicial4.Validating

        Try

            ' Applies the start-box rule to range 4. Its icon is set or cleared only from this
            ' handler.
            If txtDFinal4.Text <> "" And txtDInicial4.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txtDInicial4, "A Data inicial é Obrigatória.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txtDInicial4, "", ErrorIconAlignment.MiddleLeft)

            End If

            If Trim(txtDInicial4.Text) <> "" Then

                If Format_Data(txtDInicial4, txtDInicial4.Text) = False Then

                    e.Cancel = True

                End If

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txtDFinal4_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDFinal4.Validating

        Try

            ' Applies the end-box rule to range 4. As with the other pairs, a failed Format_Data
            ' is the only path that sets e.Cancel.
            If txtDInicial4.Text <> "" And txtDFinal4.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txtDFinal4, "A Data final é Obrigatória.", ErrorIconAlignment.MiddleLeft)

                Exit Sub

            Else

                Provider_Erro(frm_Principal.ErrorProvider, txtDFinal4, "", ErrorIconAlignment.MiddleLeft)

            End If

            If Trim(txtDFinal4.Text) <> "" Then

                If Format_Data(txtDFinal4, txtDFinal4.Text) = False Then

                    e.Cancel = True

                End If

            End If

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


End Class
