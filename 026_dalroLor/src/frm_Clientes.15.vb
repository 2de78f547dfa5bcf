' Holds part of the frm_Clientes form: a bulk pass that rewrites NR_IE for client entities through
' Mascara_IE, the billing-address ("Cobrança") fields, and the "Outros" and "Classificações"
' fields. Most text boxes follow the same wiring: GotFocus calls ComFocus with a hint text,
' LostFocus calls SemFocus, and KeyPress replaces the typed character through Numeros or Letras.
' Code boxes add a KeyDown shortcut to a search button and a Validating handler. That handler
' queries through the shared connection CnBanco, shows the description in a label, and sets or
' clears a mark on frm_Principal.ErrorProvider. Exceptions in guarded handlers go to Trata_Erros
' with the handler name taken by reflection.
Imports ADODB
Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects every entity with X_CLIENTE = 1 together with its city's DS_UF, then writes
    ''' Mascara_IE(DS_UF, NR_IE) back into NR_IE for each row that has a usable IE and UF.
    ''' </summary>
    Private Sub btn_Mascara_IE_Click(sender As System.Object, e As System.EventArgs) Handles btn_Mascara_IE.Click
        Dim Rst As New ADODB.Recordset
        Try
            ' DefaultButton2 makes No the default answer, so pressing Enter cancels. Answering No
            ' leaves before the status text changes or any query runs.
            If MsgBox("Confirma Atualização de IE ?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Formatando Mascaras."
            ' DoEvents lets the status bar repaint before the loop below keeps the UI thread busy.
            Application.DoEvents()

            Dim sSql As String

            With Rst
                .ActiveConnection = CnBanco
                ' A client-side cursor gives a real RecordCount for the guard below. ADO uses a
                ' static cursor for client-side recordsets whatever cursor type is requested, so
                ' adOpenDynamic has no further effect here.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Because this is an INNER JOIN, a client whose CD_CIDADE has no row in
                ' TBL_ENDERECO_CIDADES is not returned at all, so its NR_IE is never touched.
                sSql = "SELECT dbo.TBL_ENTIDADES.CD_ENTIDADE, dbo.TBL_ENTIDADES.NR_IE, dbo.TBL_ENDERECO_CIDADES.DS_UF, dbo.TBL_ENTIDADES.X_CLIENTE " & _
                        "FROM dbo.TBL_ENTIDADES INNER JOIN dbo.TBL_ENDERECO_CIDADES ON dbo.TBL_ENTIDADES.CD_CIDADE = dbo.TBL_ENDERECO_CIDADES.CD_CIDADE WHERE(dbo.TBL_ENTIDADES.X_CLIENTE = 1)"

                ' adLockOptimistic makes the recordset updatable, which the field assignment and
                ' Update in the loop depend on.
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                sSql = String.Empty
                ' With zero rows the loop is skipped and the success message below is still shown.
                If .RecordCount > 0 Then
                    While Not .EOF
                        ' Convert.ToString turns a DBNull field into an empty string, so a Null
                        ' NR_IE or DS_UF counts as blank and the row is skipped. Example: NR_IE "
                        ' ISENTO " trims to "ISENTO" and is skipped, while "123456789" with DS_UF
                        ' "SP" is reformatted.
                        If (Trim(Convert.ToString(.Fields("NR_IE").Value)) <> "ISENTO") And (Trim(Convert.ToString(.Fields("NR_IE").Value)) <> "") And (Trim(Convert.ToString(.Fields("DS_UF").Value)) <> "") Then
                            ' Mascara_IE receives the raw field values, not the trimmed ones used
                            ' in the test above. Rows formatted by an earlier run are passed in
                            ' again, and whatever it returns is written back.
                            .Fields("NR_IE").Value = Mascara_IE(.Fields("DS_UF").Value, .Fields("NR_IE").Value)
                            ' Each row is saved as soon as it is reformatted. If an error occurs
                            ' partway, earlier rows stay saved. Control then jumps to Catch, so
                            ' the success message and the "Pronto." status are skipped, and Catch
                            ' closes the recordset.
                            .Update()
                        End If
                        ' MoveNext runs for skipped rows as well, so every row is visited once and
                        ' the loop ends at EOF.
                        .MoveNext()
                    End While
                End If


                .Close()
            End With
            Rst = Nothing
            ' This message and the "Pronto." status are reached only when no exception was raised.
            MsgBox("ATUALIZAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' The AndAlso chain reads EditMode only on a recordset that exists and is open. A row
            ' that had its field assigned but failed in Update is still being edited; CancelUpdate
            ' drops that pending change before the recordset is handed to Fechar_Recordset.
            If Rst IsNot Nothing AndAlso Rst.State = ObjectStateEnum.adStateOpen AndAlso Rst.EditMode <> EditModeEnum.adEditNone Then Rst.CancelUpdate()
            Fechar_Recordset(Rst)
        End Try
    End Sub

#Region "Endereço de Cobrança"

    Private Sub txt_CEP_Cobranca_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_CEP_Cobranca.GotFocus
        ' In this file the last ComFocus argument is 1 for the code and CEP boxes and 0 for the
        ' free-text boxes.
        Call ComFocus(Me, txt_CEP_Cobranca, "Número do CEP para Cobrança.", 1)
    End Sub

    Private Sub txt_CEP_Cobranca_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CEP_Cobranca.KeyPress
        ' The typed character goes to Numeros as its Int32 code, and the result, converted back to
        ' a Char, replaces the key the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CEP_Cobranca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CEP_Cobranca.LostFocus
        Call SemFocus(Me, txt_CEP_Cobranca, 1)
    End Sub

    ''' <summary>
    ''' Accepts a CEP only when it has exactly 8 characters after hyphens are removed. For example,
    ''' "12345-678" becomes "12345678", which passes, while "1234-567" becomes 7 characters and is
    ''' marked. An empty box also gets the mark. e.Cancel is never set here, so focus may leave an
    ''' invalid CEP. This handler never clears the CEP mark; txt_Cidade_Cobranca_Validating clears
    ''' it.
    ''' </summary>
    Private Sub txt_CEP_Cobranca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CEP_Cobranca.Validating
        Try
            ''Não pode repetir Código
            If txt_CEP_Cobranca.Text = txt_DescCampo Then Exit Sub

            If Len(Replace(txt_CEP_Cobranca.Text, "-", "")) = 8 Then
                ' CEP_Cobranca keeps the text exactly as typed, hyphen included, and is assigned
                ' before Get_CEP runs.
                CEP_Cobranca = txt_CEP_Cobranca.Text

                ' Passes only the billing-side boxes, label and Ds_UF_Cobranca, so the lookup
                ' stays apart from the main address fields.
                Call Get_CEP(txt_CEP_Cobranca, txt_Cidade_Cobranca, lbl_Cidade_Cobranca, txt_Bairro_Cobranca, txt_Endereco_Cobranca, Ds_UF_Cobranca, False, False)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Cobranca, "Número do CEP Informado é Inválido.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Cobranca_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cidade_Cobranca.GotFocus
        Call ComFocus(Me, txt_Cidade_Cobranca, "Código da Cidade do Cliente para Cobrança.", 1)
    End Sub

    Private Sub txt_Cidade_Cobranca_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade_Cobranca.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq has the same effect as clicking the city
            ' search button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Cidade_Cobranca_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Cobranca_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade_Cobranca.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cidade_Cobranca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Cidade_Cobranca.LostFocus
        Call SemFocus(Me, txt_Cidade_Cobranca, 1)
    End Sub

    ''' <summary>
    ''' Looks up the typed city code. On a match it shows "city/UF" in the label and clears the
    ''' marks on both the city box and the billing CEP box. On no match it marks the box and
    ''' cancels, so focus stays in it. When the text is not numeric, including an empty box, the
    ''' code is treated as cleared: the label is emptied, both marks are removed, and focus may
    ''' leave.
    ''' </summary>
    Private Sub txt_Cidade_Cobranca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade_Cobranca.Validating
        Try
            ''Não pode repetir Código
            If txt_Cidade_Cobranca.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Cidade_Cobranca.Text) Then
                ' IsNumeric accepts forms such as " 12", "-3" or "1e3". This pattern rejects any
                ' trimmed text that contains a character other than a digit, so only plain digit
                ' strings go into the query. All three statements after Then run only when the
                ' pattern matches.
                If Trim(txt_Cidade_Cobranca.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Cobranca, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade Cobrança."
                Application.DoEvents()

                Dim sSql As String
                Dim Rst As New ADODB.Recordset

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade_Cobranca.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, sSql)

                    sSql = String.Empty
                    ' e.Cancel = True keeps focus in the box, so an unknown code cannot be left
                    ' behind by tabbing away.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Cobranca, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Builds the label as city, slash, UF. For example, DS_CIDADE "Campinas"
                        ' and DS_UF "SP" give "Campinas/SP".
                        lbl_Cidade_Cobranca.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Cobranca, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' The CEP box mark is cleared here as well, which is the only place in
                        ' this file where a mark set by txt_CEP_Cobranca_Validating is removed.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Cobranca, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Cidade_Cobranca.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Cobranca, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Cobranca, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cidade_Cobranca_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cidade_Cobranca.Click
        Try
            ' frm_Nome gets the form's Name plus "_Cobranca" (a form named frm_Clientes gives
            ' "frm_Clientes_Cobranca"). It is set first so that it already holds this value when
            ' frm_PesqCidade is opened.
            frm_Nome = Name & "_Cobranca"
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Endereco_Cobranca_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Endereco_Cobranca.GotFocus
        Call ComFocus(Me, txt_Endereco_Cobranca, "Endereço para Cobrança do Cliente.", 0)
    End Sub


    Private Sub txt_Endereco_Cobranca_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Endereco_Cobranca.KeyPress
        ' Letras takes the character itself with False as its second argument, unlike the numeric
        ' boxes, which pass a character code to Numeros.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Endereco_Cobranca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Endereco_Cobranca.LostFocus
        Call SemFocus(Me, txt_Endereco_Cobranca, 1)
    End Sub

    Private Sub txt_Numero_Cobranca_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Numero_Cobranca.GotFocus
        Call ComFocus(Me, txt_Numero_Cobranca, "Número do Endereço para Cobrança do Cliente.", 0)
    End Sub


    Private Sub txt_Numero_Cobranca_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Numero_Cobranca.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Numero_Cobranca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Numero_Cobranca.LostFocus
        Call SemFocus(Me, txt_Numero_Cobranca, 1)
    End Sub


    Private Sub txt_CxPostal_Cobranca_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_CxPostal_Cobranca.GotFocus
        Call ComFocus(Me, txt_CxPostal_Cobranca, "Número para Cobrança da Caixa Postal.", 0)
    End Sub


    Private Sub txt_CxPostal_Cobranca_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CxPostal_Cobranca.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CxPostal_Cobranca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CxPostal_Cobranca.LostFocus
        Call SemFocus(Me, txt_CxPostal_Cobranca, 1)
    End Sub


    Private Sub txt_Complemento_Cobranca_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Complemento_Cobranca.GotFocus
        Call ComFocus(Me, txt_Complemento_Cobranca, "Complemento do Endereço para Cobrança.", 0)
    End Sub


    Private Sub txt_Complemento_Cobranca_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Complemento_Cobranca.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Complemento_Cobranca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Complemento_Cobranca.LostFocus
        Call SemFocus(Me, txt_Complemento_Cobranca, 1)
    End Sub


    Private Sub txt_Bairro_Cobranca_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Bairro_Cobranca.GotFocus
        Call ComFocus(Me, txt_Bairro_Cobranca, "Descrição do Bairro para Cobrança.", 0)
    End Sub


    Private Sub txt_Bairro_Cobranca_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bairro_Cobranca.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Bairro_Cobranca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Bairro_Cobranca.LostFocus
        Call SemFocus(Me, txt_Bairro_Cobranca, 1)
    End Sub


    Private Sub txt_Letra_Cobranca_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Letra_Cobranca.GotFocus
        Call ComFocus(Me, txt_Letra_Cobranca, "Letra do Logradouro / Endereço para Cobrança.", 0)
    End Sub


    Private Sub txt_Letra_Cobranca_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Letra_Cobranca.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Letra_Cobranca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Letra_Cobranca.LostFocus
        Call SemFocus(Me, txt_Letra_Cobranca, 1)
    End Sub

#End Region


    Private Sub btn_Importar_Doc_Click(sender As System.Object, e As System.EventArgs) Handles btn_Importar_Doc.Click
        ' Runs only when lbl_Cod holds a numeric code; with a blank or non-numeric label the click
        ' does nothing and shows no message.
        If IsNumeric(lbl_Cod.Text) Then
            ' frm_Chamou is set to this form's Name before frm_Importar_Arquivos is shown, so the
            ' value is already in place when that form opens.
            frm_Chamou = Name
            Centra_Pesquisa_Sem_Maximizar(frm_Importar_Arquivos)
        End If
    End Sub

#Region "Outros"
    Private Sub txt_NrMelhor_Dia_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrMelhor_Dia.GotFocus
        Call ComFocus(Me, txt_NrMelhor_Dia, "Melhor dia para Vencimento das Duplicatas.", 0)
    End Sub

    Private Sub txt_NrMelhor_Dia_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrMelhor_Dia.KeyPress
        ' Same filtering as the other numeric boxes: character code in, Numeros result converted
        ' back to a Char.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrMelhor_Dia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrMelhor_Dia.LostFocus
        Call SemFocus(Me, txt_NrMelhor_Dia, 1)
    End Sub

    Private Sub txt_NrMelhor_Dia_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrMelhor_Dia.Validating
    End Sub


    Private Sub txt_NrDia_Padrao_Virada_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrDia_Padrao_Virada.GotFocus
        Call ComFocus(Me, txt_NrDia_Padrao_Virada, "Dia Padrão de Vencimento.", 0)
    End Sub


    Private Sub txt_NrDia_Padrao_Virada_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDia_Padrao_Virada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDia_Padrao_Virada_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDia_Padrao_Virada.LostFocus
        Call SemFocus(Me, txt_NrDia_Padrao_Virada, 1)
    End Sub

    Private Sub txt_NrDia_Padrao_Virada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDia_Padrao_Virada.Validating
    End Sub

    Private Sub txt_NrSequencial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrSequencial.GotFocus
        Call ComFocus(Me, txt_NrSequencial, "Sequencial da Entidade.", 0)
    End Sub

    Private Sub txt_NrSequencial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrSequencial.KeyPress
        ' The sequential number box is filtered through Letras, not Numeros, so it follows the
        ' text rules used by the address boxes.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrSequencial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrSequencial.LostFocus
        Call SemFocus(Me, txt_NrSequencial, 1)
    End Sub

    ''' <summary>
    ''' Copies each main-address field into its billing counterpart, but only when the source is not
    ''' blank after Trim, so a blank source leaves the existing billing value as it was. Assigning
    ''' Text directly does not raise Validating. Because of that, the copied city code and CEP skip
    ''' the database lookup and the 8-character check, and the city label is copied as is.
    ''' </summary>
    Private Sub lkb_EnderecoCobranca_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_EnderecoCobranca.LinkClicked
        Try
            If Trim(txt_Numero.Text) <> "" Then txt_Numero_Cobranca.Text = txt_Numero.Text

            If Trim(txt_Complemento.Text) <> "" Then txt_Complemento_Cobranca.Text = txt_Complemento.Text

            If Trim(txt_Cidade.Text) <> "" Then txt_Cidade_Cobranca.Text = txt_Cidade.Text

            If Trim(lbl_Cidade.Text) <> "" Then lbl_Cidade_Cobranca.Text = lbl_Cidade.Text

            If Trim(txt_Endereco.Text) <> "" Then txt_Endereco_Cobranca.Text = txt_Endereco.Text

            If Trim(txt_CxPostal.Text) <> "" Then txt_CxPostal_Cobranca.Text = txt_CxPostal.Text

            If Trim(txt_Bairro.Text) <> "" Then txt_Bairro_Cobranca.Text = txt_Bairro.Text

            If Trim(txt_CEP.Text) <> "" Then txt_CEP_Cobranca.Text = txt_CEP.Text

            If Trim(txt_Letra.Text) <> "" Then txt_Letra_Cobranca.Text = txt_Letra.Text

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

#Region "Classificações"
    Private Sub txt_Tipo_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Tipo.GotFocus
        Call ComFocus(Me, txt_Tipo, "Código do Tipo.", 1)
    End Sub


    Private Sub txt_Tipo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo.LostFocus
        Call SemFocus(Me, txt_Tipo, 1)
    End Sub

    Private Sub txt_Tipo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the type search, just as the button
            ' does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Tipo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Uses the same pattern as the billing city check against TBL_ENTIDADES_TIPO. A match fills
    ''' lbl_Tipo with DS_TIPO, a missing code marks the box and cancels, and non-numeric text clears
    ''' the label and the mark. Only this box's own mark is touched.
    ''' </summary>
    Private Sub txt_Tipo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo.Validating
        Try

            ''Não pode repetir Código
            If txt_Tipo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo.Text) Then
                ' The pattern check turns away numeric-looking text that is not all digits, such
                ' as "1.5" or "-2", before the query is built.
                If Trim(txt_Tipo.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Cliente."
                Application.DoEvents()

                Dim sSql As String
                Dim Rst As New ADODB.Recordset

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT DS_TIPO FROM DBO.TBL_ENTIDADES_TIPO WHERE CD_TIPO = " & txt_Tipo.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, sSql)

                    sSql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The field value is an Object; a Null DS_TIPO fails conversion to String
                        ' and ends in the Catch block.
                        lbl_Tipo.Text = .Fields("DS_TIPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Tipo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Tipo.Click

        Try
            ' The "_Tipos" suffix on frm_Nome, with "frm_Entidades_Tipos" passed to
            ' Centra_Pesquisa, is what sets this search apart from the city search, which uses
            ' frm_PesqCidade.
            frm_Nome = Name & "_Tipos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Tipos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Classificacao.GotFocus
        Call ComFocus(Me, txt_Classificacao, "Código da Classificação.", 1)
    End Sub


    Private Sub txt_Classificacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Classificacao.LostFocus
        Call SemFocus(Me, txt_Classificacao, 1)
    End Sub

    Private Sub txt_Classificacao_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the classification search, just as the
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Classificacao_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Classificacao_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Uses the same lookup as txt_Tipo_Validating, against TBL_ENTIDADES_CLASSIFICACAO, filling
    ''' lbl_Classificacao from DS_CLASSIFICACAO. Unknown codes keep focus through e.Cancel, and
    ''' non-numeric text clears the label and the mark.
    ''' </summary>
    Private Sub txt_Classificacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating

        Try

            ''Não pode repetir Código
            If txt_Classificacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Classificacao.Text) Then
                If Trim(txt_Classificacao.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Application.DoEvents()

                Dim sSql As String
                Dim Rst As New ADODB.Recordset

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_ENTIDADES_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text


                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, sSql)

                    sSql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Rst = Nothing

            Else
                lbl_Classificacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
