' Code-lookup and input handling for the vehicle form's fields. Each field follows the same cycle.
' GotFocus and LostFocus pass the box to ComFocus and SemFocus. KeyPress filters each typed
' character through a helper. KeyDown with the Cd_Campo_Pesq key opens a search form through the
' matching button handler. Validating looks up a numeric code in CnBanco with an ADODB recordset
' and writes the description into the paired label, or flags the box through
' frm_Principal.ErrorProvider and keeps focus there. Search buttons set the shared frm_Nome before
' calling Centra_Pesquisa. The notes field's Enter key can save the record through Gravar.
Partial Public Class frm_Transportador_Veiculos
    Inherits System.Windows.Forms.Form

#Region "Carro: Estado / Cidade Emplacamento "
    ''' <summary>
    ''' Resolves the plate state code to its name in lbl_UFVeiculo. Typing 35 runs the query with
    ''' CD_ESTADO = 35. A matching row puts its DS_ESTADO in the label and clears the error icon. No
    ''' row shows an error and sets e.Cancel, so focus cannot leave the box until the code is fixed
    ''' or cleared.
    ''' </summary>
    Private Sub txt_UFVeiculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UFVeiculo.Validating
        Try
            ' Text equal to txt_DescCampo is skipped entirely, so neither the label nor the error
            ' icon is touched in that case.
            If txt_UFVeiculo.Text <> txt_DescCampo Then
                ' Only numeric text is sent to the database, because the value is concatenated
                ' into the WHERE clause without quotes and must read as a number there.
                If IsNumeric(txt_UFVeiculo.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                    ' Pumps the message queue once so the status bar text is painted before the
                    ' synchronous query blocks the UI thread.
                    System.Windows.Forms.Application.DoEvents()

                    Dim TbVariaveis As New ADODB.Recordset
                    Dim strSql As String
                    With TbVariaveis
                        .ActiveConnection = CnBanco
                        ' The cursor location must be set before the recordset is opened. With a
                        ' client-side cursor ADO fetches the rows locally, which is what makes the
                        ' RecordCount test below return a real count.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        strSql = "SELECT DS_ESTADO FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " + txt_UFVeiculo.Text
                        ' The helper receives the current method name and the form name along with
                        ' the SQL, so whatever it reports on failure is tied to this handler.
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbVariaveis, strSql)
                        strSql = String.Empty

                        ' Zero rows means the code does not exist. The old label text is left as
                        ' it was, and only the error icon and e.Cancel signal the problem.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_UFVeiculo, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_UFVeiculo.Text = .Fields("DS_ESTADO").Value

                            ' Passing an empty message removes any error icon left from an earlier
                            ' failed lookup on this box.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_UFVeiculo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()

                        TbVariaveis = Nothing
                    End With
                Else
                    ' Empty or non-numeric text clears the description and the error without
                    ' querying, so blanking the box is always accepted.
                    lbl_UFVeiculo.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_UFVeiculo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_UFVeiculo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UFVeiculo.Click
        Try
            ' frm_Nome is set before the search opens. The suffix here differs from the suffixes
            ' used by the two trailer-state buttons, which open the same three-column search form;
            ' the suffix is what separates these calls.
            frm_Nome = Me.Name + "_Estados" : Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Cidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Cidade.GotFocus
        ' The last argument to ComFocus is 1 here and on most fields; the mileage and notes boxes
        ' pass 0 on focus.
        ComFocus(Me, txt_Cidade, "Código da Cidade do Veículo.", 1)
    End Sub
    Private Sub txt_Cidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade.LostFocus
        SemFocus(Me, txt_Cidade, 1)
    End Sub
    Private Sub txt_Cidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            ' The search key reuses the button's click handler, passing the KeyEventArgs as its
            ' EventArgs, so the key and the button always open the search the same way.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Cidade_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves both txt_Cidade and txt_Modelo, so any change to this character filter
    ''' applies to both boxes.
    ''' </summary>
    Private Sub txt_Cidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress, txt_Modelo.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub
    ''' <summary>
    ''' Sets frm_Nome to the bare form name and opens the city search. The city-of-registration
    ''' button uses the same values.
    ''' </summary>
    Private Sub btn_Cidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cidade.Click
        Try
            frm_Nome = Me.Name : Centra_Pesquisa(frm_PesqCidade, "frm_Transportador_Veiculos")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' City lookup works like the state lookup with two differences. It opens the recordset
    ''' directly instead of through Abrir_RecordSet, and non-numeric text starts a search with that
    ''' text instead of just being cleared.
    ''' </summary>
    Private Sub txt_Cidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
        Try
            If txt_Cidade.Text <> txt_DescCampo Then
                If IsNumeric(txt_Cidade.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                    System.Windows.Forms.Application.DoEvents()

                    Dim strSql As String
                    Dim Rst As New ADODB.Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        strSql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = " + txt_Cidade.Text
                        ' The read-only dynamic cursor type is requested, but the client cursor
                        ' location set above still decides how ADO fetches the rows, so
                        ' RecordCount stays usable.
                        .Open(strSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        strSql = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                        Else
                            ' The label combines two columns, giving a city name and state
                            ' abbreviation as "Name / UF".
                            lbl_Cidade.Text = .Fields("DS_CIDADE").Value & " / " & .Fields("DS_UF").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                Else
                    ' Non-numeric, non-empty text is handed to frm_PesqCidade.valorPesquisar and
                    ' the city search is opened with it, so a typed name starts a search by name.
                    If txt_Cidade.Text <> "" Then
                        frm_Nome = Me.Name
                        frm_PesqCidade.valorPesquisar = txt_Cidade.Text
                        Centra_Pesquisa(frm_PesqCidade, "frm_Transportador_Veiculos")
                    End If

                    ' The box is read again after the search call, and only text that is still
                    ' non-numeric is cleared along with the label. An empty box also falls through
                    ' to here and gets its label cleared.
                    If Not IsNumeric(txt_Cidade.Text) = True Then
                        txt_Cidade.Text = ""
                        lbl_Cidade.Text = ""
                    End If
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Cidade_Emplacamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Cidade_Emplacamento.GotFocus
        ComFocus(Me, txt_Cidade_Emplacamento, "Código da Cidade do Emplacamento do Veículo.", 1)
    End Sub
    Private Sub txt_Cidade_Emplacamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade_Emplacamento.LostFocus
        SemFocus(Me, txt_Cidade_Emplacamento, 1)
    End Sub
    Private Sub txt_Cidade_Emplacamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade_Emplacamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Cidade_Emplacamento_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The character is converted to its code (for example '5' becomes 53), passed through Numeros,
    ''' and the returned code becomes the character that is actually entered.
    ''' </summary>
    Private Sub txt_Cidade_Emplacamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade_Emplacamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub btn_Cidade_Emplacamento_Click(sender As Object, e As EventArgs) Handles btn_Cidade_Emplacamento.Click
        Try
            ' Uses exactly the same frm_Nome and search form as btn_Cidade_Click.
            frm_Nome = Me.Name : Centra_Pesquisa(frm_PesqCidade, "frm_Transportador_Veiculos")
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Same city lookup as txt_Cidade_Validating, writing to lbl_Cidade_Emplacamento. Non-numeric
    ''' text only clears the label and the error, and no search is opened.
    ''' </summary>
    Private Sub txt_Cidade_Emplacamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade_Emplacamento.Validating
        Try
            If txt_Cidade_Emplacamento.Text <> txt_DescCampo Then
                If IsNumeric(txt_Cidade_Emplacamento.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                    System.Windows.Forms.Application.DoEvents()

                    Dim strSql As String
                    Dim Rst As New ADODB.Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        strSql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = " + txt_Cidade_Emplacamento.Text
                        .Open(strSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly) : strSql = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Emplacamento, "Nenhuma Cidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                        Else
                            lbl_Cidade_Emplacamento.Text = .Fields("DS_CIDADE").Value & " / " & .Fields("DS_UF").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Emplacamento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                Else
                    lbl_Cidade_Emplacamento.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Emplacamento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_UFReboque_GotFocus(sender As Object, e As EventArgs) Handles txt_UFReboque.GotFocus
        ComFocus(Me, txt_UFReboque, "Código do Estado / UF do Reboque.", 1)
    End Sub
    Private Sub txt_UFReboque_LostFocus(sender As Object, e As EventArgs) Handles txt_UFReboque.LostFocus
        SemFocus(Me, txt_UFReboque, 1)
    End Sub
    Private Sub txt_UFReboque_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UFReboque.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_UFReboque_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_UFReboque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UFReboque.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same state lookup as txt_UFVeiculo_Validating, applied to the trailer box and its label
    ''' lbl_UFReboque.
    ''' </summary>
    Private Sub txt_UFReboque_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UFReboque.Validating
        Try
            If txt_UFReboque.Text <> txt_DescCampo Then
                If IsNumeric(txt_UFReboque.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado Reboque."
                    System.Windows.Forms.Application.DoEvents()

                    Dim TbVariaveis As New ADODB.Recordset
                    Dim strSql As String
                    With TbVariaveis
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        strSql = "SELECT DS_ESTADO FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " + txt_UFReboque.Text
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbVariaveis, strSql)
                        strSql = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_UFReboque.Text = .Fields("DS_ESTADO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()

                        TbVariaveis = Nothing
                    End With
                Else
                    lbl_UFReboque.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_UFReboque_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UFReboque.Click
        Try
            ' Unlike the vehicle-state button, Centra_Pesquisa gets no second argument here; only
            ' the "_Reboque_Estados" suffix on frm_Nome sets this call apart.
            frm_Nome = Me.Name + "_Reboque_Estados" : Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Nome do Motorista.", 1)
    End Sub
    Private Sub txt_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub
    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' Letras is called with False here, as in the serial-number and chassis boxes, while the
        ' city and model boxes pass True.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_UFReboque_Extra_GotFocus(sender As Object, e As EventArgs) Handles txt_UFReboque_Extra.GotFocus
        ComFocus(Me, txt_UFReboque_Extra, "Código do Estado / UF do Reboque Extra.", 1)
    End Sub
    Private Sub txt_UFReboque_Extra_LostFocus(sender As Object, e As EventArgs) Handles txt_UFReboque_Extra.LostFocus
        SemFocus(Me, txt_UFReboque_Extra, 1)
    End Sub
    Private Sub txt_UFReboque_Extra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UFReboque_Extra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_UFReboque_Extra_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_UFReboque_Extra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UFReboque_Extra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Third copy of the state lookup, for the extra trailer, filling lbl_UFReboque_Extra.
    ''' </summary>
    Private Sub txt_UFReboque_Extra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UFReboque_Extra.Validating
        Try
            If txt_UFReboque_Extra.Text <> txt_DescCampo Then
                If IsNumeric(txt_UFReboque_Extra.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado Reboque Extra."
                    System.Windows.Forms.Application.DoEvents()

                    Dim TbVariaveis As New ADODB.Recordset
                    Dim strSql As String
                    With TbVariaveis
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        strSql = "SELECT DS_ESTADO FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " + txt_UFReboque_Extra.Text
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbVariaveis, strSql)
                        strSql = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque_Extra, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_UFReboque_Extra.Text = .Fields("DS_ESTADO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque_Extra, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()

                        TbVariaveis = Nothing
                    End With
                Else
                    lbl_UFReboque_Extra.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_UFReboque_Extra, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_UFReboque_Extra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UFReboque_Extra.Click
        Try
            ' The "_Reboque_Extra_Estados" suffix is what separates this call from the other two
            ' state searches that share frm_PesqPadrao_Tres_Colunas.
            frm_Nome = Me.Name + "_Reboque_Extra_Estados" : Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The change-log search opens only when lbl_Cod holds a number, meaning a record is loaded.
    ''' Otherwise the click does nothing.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name : Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    Private Sub txt_NrSerie_GotFocus(sender As Object, e As EventArgs) Handles txt_NrSerie.GotFocus
        ComFocus(Me, txt_NrSerie, "Código/Número de Série.", 1)
    End Sub
    Private Sub txt_NrSerie_LostFocus(sender As Object, e As EventArgs) Handles txt_NrSerie.LostFocus
        SemFocus(Me, txt_NrSerie, 1)
    End Sub
    Private Sub txt_NrSerie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrSerie.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Quilometragem_GotFocus(sender As Object, e As EventArgs) Handles txt_Quilometragem.GotFocus
        ComFocus(Me, txt_Quilometragem, "Quilometragem/KM do Veículo.", 0)
    End Sub
    Private Sub txt_Quilometragem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Quilometragem.KeyPress
        ' NumerosD also receives the active control's current text, the mileage box itself while
        ' it has focus, so the accepted character can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_Quilometragem_LostFocus(sender As Object, e As EventArgs) Handles txt_Quilometragem.LostFocus
        SemFocus(Me, txt_Quilometragem, 1)
    End Sub
    Private Sub txt_Quilometragem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Quilometragem.Validating
        ' Formata_Campos runs on leaving the box unless the text equals txt_DescCampo. This
        ' handler never sets e.Cancel, so leaving the box is not blocked.
        If txt_Quilometragem.Text <> txt_DescCampo Then Formata_Campos()
    End Sub

    Private Sub txt_RENAVAM_GotFocus(sender As Object, e As EventArgs) Handles txt_RENAVAM.GotFocus
        ComFocus(Me, txt_RENAVAM, "Número do RENAVAM.", 1)
    End Sub
    Private Sub txt_RENAVAM_LostFocus(sender As Object, e As EventArgs) Handles txt_RENAVAM.LostFocus
        SemFocus(Me, txt_RENAVAM, 1)
    End Sub

    Private Sub txt_Ano_Fabricacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Ano_Fabricacao.GotFocus
        ComFocus(Me, txt_Ano_Fabricacao, "Ano de Fabricação.", 1)
    End Sub
    Private Sub txt_Ano_Fabricacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Ano_Fabricacao.LostFocus
        SemFocus(Me, txt_Ano_Fabricacao, 1)
    End Sub
    Private Sub txt_Ano_Fabricacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ano_Fabricacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ano_Modelo_GotFocus(sender As Object, e As EventArgs) Handles txt_Ano_Modelo.GotFocus
        ComFocus(Me, txt_Ano_Modelo, "Ano do Modelo.", 1)
    End Sub
    Private Sub txt_Ano_Modelo_LostFocus(sender As Object, e As EventArgs) Handles txt_Ano_Modelo.LostFocus
        SemFocus(Me, txt_Ano_Modelo, 1)
    End Sub
    Private Sub txt_Ano_Modelo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ano_Modelo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub
    ''' <summary>
    ''' Turns Enter in the notes box into a save shortcut.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' Only a plain Ctrl modifier returns early, leaving Ctrl+Enter and other Ctrl chords
            ' to the control's default handling.
            If e.Modifiers = Keys.Control Then Exit Sub

            ' Key code 13 is Enter. Suppressing the key press keeps the Enter from being typed
            ' into the box.
            If e.KeyCode = 13 Then
                e.SuppressKeyPress = True

                ' A non-numeric lbl_Cod means the record has not been saved yet, so Gravar(0) runs
                ' without asking.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)

                    ' lbl_Cod is checked again after Gravar. If it is still not numeric, the
                    ' handler returns at this point.
                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                Else
                    ' An existing record is saved only when TbPermissoes grants X_ALTERAR and
                    ' btn_Editar is disabled.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                        ' vbDefaultButton2 makes No the default answer, so pressing Enter again at
                        ' the prompt does not save.
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Numero_Chassi_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Numero_Chassi.GotFocus
        ComFocus(Me, txt_Numero_Chassi, "Número do Chassi.", 1)
    End Sub
    Private Sub txt_Numero_Chassi_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Numero_Chassi.LostFocus
        SemFocus(Me, txt_Numero_Chassi, 1)
    End Sub
    Private Sub txt_Numero_Chassi_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Numero_Chassi.KeyPress
        ' The chassis box uses the same Letras(…, False) character filter as the serial-number and
        ' brand boxes.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
End Class
