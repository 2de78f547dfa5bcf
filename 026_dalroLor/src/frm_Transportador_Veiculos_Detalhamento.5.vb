' Handles the per-field events of the vehicle detail form: focus hints, keystroke filtering,
' validation lookups and the opening of search windows. Each state/UF code box follows the same
' chain. GotFocus and LostFocus call ComFocus and SemFocus, KeyPress filters keys through Numeros,
' and KeyDown with the Cd_Campo_Pesq key reuses the matching button click. Validating looks the
' code up in TBL_ENDERECO_ESTADOS over the shared CnBanco connection and writes the state
' description into the paired label. Search buttons first store a caller tag in the shared
' frm_Nome and then open a search form through Centra_Pesquisa, while a grid double-click stores
' the chosen vehicle code and row before calling Localizar.
Partial Public Class frm_Transportador_Veiculos_Detalhamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the typed state code to its description. A matching row fills lbl_UFVeiculo and
    ''' clears the error icon. No match shows an error and cancels validation so focus stays in the
    ''' box. Non-numeric text, including an empty box, clears the label without blocking focus.
    ''' </summary>
    Private Sub txt_UFVeiculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UFVeiculo.Validating
        Try
            ' Text equal to the shared Variaveis.txt_DescCampo value is left alone, so no lookup
            ' runs and no error icon is shown or cleared.
            If txt_UFVeiculo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_UFVeiculo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                ' Processes pending window messages so the status bar text is painted before the
                ' query blocks the UI thread.
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of fetched
                    ' rows, and the zero test below depends on that.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code passes through CLng before concatenation, so only a number reaches
                    ' the SQL text; for example "35" produces WHERE CD_ESTADO = 35.
                    Sql = "SELECT DS_ESTADO " & _
                          "FROM DBO.TBL_ENDERECO_ESTADOS " & _
                          "WHERE CD_ESTADO = " & CLng(txt_UFVeiculo.Text)

                    ' Abrir_RecordSet receives the current handler name and form name along with
                    ' the recordset and query.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, rs, Sql)

                    ' Sql is blanked here and rs is released after Close; neither is used again in
                    ' this handler.
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UFVeiculo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling keeps focus in the box until a known code is entered or the
                        ' text is made non-numeric.
                        e.Cancel = True
                    Else
                        ' Only DS_ESTADO from the current (first) row is shown; any further rows
                        ' with the same code are ignored.
                        lbl_UFVeiculo.Text = .Fields("DS_ESTADO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_UFVeiculo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed on both branches, but an exception raised earlier
                    ' jumps straight to the Catch without reaching this line.
                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_UFVeiculo.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_UFVeiculo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exception As Exception
            ' Any failure, including the query, is reported through Trata_Erros with the handler
            ' name appended; e.Cancel keeps whatever value it had at that point.
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the three-column search form for states. frm_Nome must be set before Centra_Pesquisa
    ''' runs, and its suffix is what tells the three UF search buttons apart.
    ''' </summary>
    Private Sub btn_UFVeiculo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UFVeiculo.Click
        Try
            frm_Nome = Me.Name & "_Estados"

            ' This call passes "frm_Estados" as the second argument, whereas the two trailer
            ' buttons pass an empty string.
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UFReboque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UFReboque.GotFocus
        ComFocus(Me, txt_UFReboque, "Código do Estado / UF do Reboque.", 1)
    End Sub

    Private Sub txt_UFReboque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UFReboque.LostFocus
        SemFocus(Me, txt_UFReboque, 1)
    End Sub

    Private Sub txt_UFReboque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_UFReboque.KeyDown
        Try
            ' Pressing the configured search key gives the same result as clicking btn_UFReboque,
            ' opening the state search.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_UFReboque_Click(sender, e)
            End If
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the typed character with the code Numeros returns for it, so the accept or reject
    ''' rule lives entirely in that helper.
    ''' </summary>
    Private Sub txt_UFReboque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UFReboque.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup as the vehicle UF box, applied to txt_UFReboque and lbl_UFReboque; a missing
    ''' code cancels validation and keeps focus here.
    ''' </summary>
    Private Sub txt_UFReboque_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UFReboque.Validating
        Try
            If txt_UFReboque.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_UFReboque.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado Reboque."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_ESTADO " & _
                          "FROM DBO.TBL_ENDERECO_ESTADOS " & _
                          "WHERE CD_ESTADO = " & CLng(txt_UFReboque.Text)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, rs, Sql)

                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_UFReboque.Text = .Fields("DS_ESTADO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_UFReboque.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_UFReboque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UFReboque.Click
        Try
            ' The "_Reboque_Estados" suffix separates this caller from the vehicle and
            ' extra-trailer state searches, which open the same form.
            frm_Nome = Me.Name & "_Reboque_Estados"

            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Nome do Motorista.", 1)
    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Only reports a blank box. Whitespace-only text shows the required-field icon, but e.Cancel
    ''' is never set, so the user can still move on.
    ''' </summary>
    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try
            If txt_Marca.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Trim makes a box holding only spaces count as empty.
            If Trim(txt_Marca.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Placa do Veículo é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UFReboque_Extra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UFReboque_Extra.GotFocus
        ComFocus(Me, txt_UFReboque_Extra, "Código do Estado / UF do Reboque Extra.", 1)
    End Sub

    Private Sub txt_UFReboque_Extra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UFReboque_Extra.LostFocus
        SemFocus(Me, txt_UFReboque_Extra, 1)
    End Sub

    Private Sub txt_UFReboque_Extra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_UFReboque_Extra.KeyDown
        Try
            ' Same shortcut as the other UF boxes, routed to the extra-trailer search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_UFReboque_Extra_Click(sender, e)
            End If
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UFReboque_Extra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UFReboque_Extra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Third copy of the state lookup, writing to lbl_UFReboque_Extra; the flow and the
    ''' cancel-on-missing rule match the vehicle UF box.
    ''' </summary>
    Private Sub txt_UFReboque_Extra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UFReboque_Extra.Validating
        Try
            If txt_UFReboque_Extra.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_UFReboque_Extra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado Reboque Extra."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim Sql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_ESTADO " & _
                          "FROM DBO.TBL_ENDERECO_ESTADOS " & _
                          "WHERE CD_ESTADO = " & CLng(txt_UFReboque_Extra.Text)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, rs, Sql)

                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque_Extra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_UFReboque_Extra.Text = .Fields("DS_ESTADO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque_Extra, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_UFReboque_Extra.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque_Extra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_UFReboque_Extra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UFReboque_Extra.Click
        Try
            ' The "_Reboque_Extra_Estados" suffix marks this as the third caller of the shared
            ' state search form.
            frm_Nome = Me.Name & "_Reboque_Extra_Estados"

            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history window opens only once lbl_Cod holds a numeric code; otherwise the click
        ' does nothing.
        If IsNumeric(lbl_Cod.Text) Then
            ' Here frm_Nome is the bare form name with no suffix, unlike the state searches.
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_NrSerie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrSerie.GotFocus
        ComFocus(Me, txt_NrSerie, "Código/Número de Série.", 1)
    End Sub

    Private Sub txt_NrSerie_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrSerie.LostFocus
        SemFocus(Me, txt_NrSerie, 1)
    End Sub

    Private Sub txt_NrSerie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrSerie.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Quilometragem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Quilometragem.GotFocus
        ' Passes 0 to ComFocus here while the other boxes pass 1; SemFocus still receives 1 when
        ' this box loses focus.
        ComFocus(Me, txt_Quilometragem, "Quilometragem/KM do Veículo.", 0)
    End Sub

    Private Sub txt_Quilometragem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Quilometragem.KeyPress
        ' NumerosD also receives the text of the active control, which is this box while it is
        ' being typed in, so the verdict on a key can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_Quilometragem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Quilometragem.LostFocus
        SemFocus(Me, txt_Quilometragem, 1)
    End Sub

    Private Sub txt_Quilometragem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Quilometragem.Validating
        If txt_Quilometragem.Text = Variaveis.txt_DescCampo Then
            Exit Sub
        End If

        ' After the placeholder check, control passes to Formata_Campos, which takes no arguments,
        ' so this handler never sets the event's Cancel flag.
        Formata_Campos()
    End Sub

    Private Sub txt_RENAVAM_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RENAVAM.GotFocus
        ComFocus(Me, txt_RENAVAM, "Número do RENAVAM.", 1)
    End Sub

    Private Sub txt_RENAVAM_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RENAVAM.LostFocus
        SemFocus(Me, txt_RENAVAM, 1)
    End Sub

    Private Sub txt_Ano_Fabricacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ano_Fabricacao.GotFocus
        ComFocus(Me, txt_Ano_Fabricacao, "Ano de Fabricação.", 1)
    End Sub

    Private Sub txt_Ano_Fabricacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ano_Fabricacao.LostFocus
        SemFocus(Me, txt_Ano_Fabricacao, 1)
    End Sub

    Private Sub txt_Ano_Fabricacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ano_Fabricacao.KeyPress
        ' Both year boxes use the same Numeros filter as the UF code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ano_Modelo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ano_Modelo.GotFocus
        ComFocus(Me, txt_Ano_Modelo, "Ano do Modelo.", 1)
    End Sub

    Private Sub txt_Ano_Modelo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ano_Modelo.LostFocus
        SemFocus(Me, txt_Ano_Modelo, 1)
    End Sub

    Private Sub txt_Ano_Modelo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ano_Modelo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' Stops when the grid has no rows, so CurrentRow is not read on an empty grid.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The vehicle code and row index go into the shared Codigo_Pesquisado and Linha_Atual
            ' before Localizar runs, since Localizar takes no arguments.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_VEICULO").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()
        Catch Exception As Exception
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
