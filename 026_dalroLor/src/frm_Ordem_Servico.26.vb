' Event handlers for the fields of this service-order form, plus one public routine that fills in
' default values. Each input box gets a GotFocus/LostFocus pair that calls ComFocus and SemFocus
' with a prompt text, and a KeyPress handler that replaces every keystroke through Numeros,
' NumerosD or Letras. On Validating, numeric boxes run Formata_Campos, while the three
' country-code boxes look up TBL_ENDERECO_PAIS over the shared CnBanco connection and copy DS_PAIS
' into their matching label, keeping focus when no row matches. Search forms and the equipment
' form are opened through Centra_Pesquisa or CentraMDIFilho after setting the shared frm_Nome (and
' sometimes Codigo_Pesquisado), which those forms read back. Exceptions are caught in each handler
' and sent to Trata_Erros rather than left to propagate.
Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

#Region "Variaveis"
#End Region

    ''' <summary>
    ''' Opens the frm_Materiais child inside frm_Principal, first setting the shared frm_Nome to
    ''' "CHAMOU_CADASTRO" so the opened form can tell who called it.
    ''' </summary>
    Private Sub lkb_Equipamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Equipamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' Codigo_Pesquisado is only overwritten when the box holds a number; with an empty or
        ' non-numeric box it keeps whatever value an earlier caller left in it.
        If IsNumeric(txt_Equipamento.Text) Then
            Codigo_Pesquisado = CLng(txt_Equipamento.Text)
        End If
        Call CentraMDIFilho(frm_Principal, frm_Materiais, 0)
    End Sub

    Private Sub txt_Nr_Atracacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_Atracacao.GotFocus
        ' Shows the prompt through ComFocus when the box gains focus; SemFocus in the LostFocus
        ' handler below undoes it, so the two must stay paired for every field.
        Call ComFocus(Me, txt_Nr_Atracacao, "Número da Atracação.", 1)
    End Sub

    Private Sub txt_Nr_Atracacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_Atracacao.LostFocus
        Call SemFocus(Me, txt_Nr_Atracacao, 1)
    End Sub

    Private Sub txt_Nr_Atracacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nr_Atracacao.KeyPress
        ' The typed character is turned into its Int32 code (for example '7' becomes 55), passed
        ' to Numeros, and the code it returns is turned back into a char that replaces the
        ' keystroke, so Numeros alone decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Nr_Atracacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Nr_Atracacao.Validating
        Try
            ' Formata_Campos is called without touching e, so this handler never cancels
            ' validation; any exception it throws is reported through Trata_Erros with this
            ' method's name and focus still moves on.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Berco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Berco.GotFocus
        Call ComFocus(Me, txt_Berco, "Número do Berço.", 1)
    End Sub

    Private Sub txt_Berco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Berco.LostFocus
        Call SemFocus(Me, txt_Berco, 1)
    End Sub

    Private Sub txt_Berco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Berco.KeyPress
        ' Same keystroke replacement through Numeros as the attracação box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Berco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Berco.Validating
        Try
            ' Berth number validation only reformats fields through Formata_Campos and never
            ' cancels the focus change.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Pais_De_Orgiem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais_De_Orgiem.GotFocus
        ' Prompt for the country-of-origin code box; the matching country name is shown in
        ' lbl_Pais_De_Orgiem by the Validating handler below.
        Call ComFocus(Me, txt_Pais_De_Orgiem, "Código do País de Origem.", 1)
    End Sub

    Private Sub txt_Pais_De_Orgiem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais_De_Orgiem.LostFocus
        Call SemFocus(Me, txt_Pais_De_Orgiem, 1)
    End Sub

    Private Sub txt_Pais_De_Orgiem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pais_De_Orgiem.KeyPress
        ' Keystrokes are passed through Numeros so the box is fed only what Numeros returns for
        ' each character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Pais_De_Orgiem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Pais_De_Orgiem.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the same search as clicking the
            ' button beside the box, passing this handler's own sender and e along.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Pais_De_Orgiem_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Pais_De_Orgiem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Pais_De_Orgiem.Validating
        Try
            ' When the text equals txt_DescCampo the lookup is skipped entirely, leaving the label
            ' and the error icon as they were.
            If txt_Pais_De_Orgiem.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text is looked up; anything else, including an empty box, takes the
            ' Else branch, which clears the label and the error icon without cancelling.
            If IsNumeric(txt_Pais_De_Orgiem.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando País de Origem."
                ' DoEvents lets the status bar repaint the waiting message before the query blocks
                ' the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_Pequisa As New ADODB.Recordset
                Dim sSql As String
                With Rst_Pequisa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is needed so RecordCount below holds the real number of
                    ' fetched rows; a server-side forward-only cursor in ADO reports -1, which
                    ' would never equal 0.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The box text is placed straight into the WHERE clause as a number: text
                    ' "105" gives WHERE (CD_PAIS = 105).
                    sSql = "SELECT CD_PAIS, DS_PAIS FROM DBO.TBL_ENDERECO_PAIS WHERE (CD_PAIS = " & txt_Pais_De_Orgiem.Text & ")"
                    ' Abrir_RecordSet receives the method and form names together with the SQL,
                    ' and opens Rst_Pequisa on the connection set above.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                         Me.Name,
                                         0,
                                         Rst_Pequisa,
                                         sSql)
                    sSql = String.Empty
                    ' The inner Try/Finally makes sure Fechar_Recordset runs even when reading the
                    ' field throws, before the outer Catch reports the error.
                    Try
                        ' No matching country: the error icon is shown at the box's left and
                        ' e.Cancel keeps focus in the box until a valid code is typed or the text
                        ' changes.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_De_Orgiem, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' With a match, the first row's DS_PAIS becomes the label text, and
                            ' the empty message passed to Provider_Erro clears any icon left by an
                            ' earlier failed lookup.
                            lbl_Pais_De_Orgiem.Text = .Fields("DS_PAIS").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_De_Orgiem, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        Fechar_Recordset(Rst_Pequisa)
                    End Try
                    Rst_Pequisa = Nothing
                End With
            Else
                lbl_Pais_De_Orgiem.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_De_Orgiem, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pais_De_Orgiem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pais_De_Orgiem.Click
        Try
            ' The search form is told which field to fill through the shared frm_Nome; for a form
            ' named frm_Ordem_Servico this gives "frm_Ordem_Servico_Pais_Origem", so the suffix
            ' must match what frm_PesqPadrao_Tres_Colunas checks for.
            frm_Nome = Me.Name & "_Pais_Origem"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, frm_Nome, False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Porto_De_Origem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porto_De_Origem.GotFocus
        Call ComFocus(Me, txt_Porto_De_Origem, "Nome do Porto de Origem.", 1)
    End Sub

    Private Sub txt_Porto_De_Origem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porto_De_Origem.LostFocus
        Call SemFocus(Me, txt_Porto_De_Origem, 1)
    End Sub

    Private Sub txt_Porto_De_Origem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Porto_De_Origem.KeyPress
        ' Text fields pass each keystroke through Letras with False, and its return value replaces
        ' the typed character.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Pais_De_Destino_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais_De_Destino.GotFocus
        Call ComFocus(Me, txt_Pais_De_Destino, "Código do País de Destino.", 1)
    End Sub

    Private Sub txt_Pais_De_Destino_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais_De_Destino.LostFocus
        Call SemFocus(Me, txt_Pais_De_Destino, 1)
    End Sub

    Private Sub txt_Pais_De_Destino_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pais_De_Destino.KeyPress
        ' Destination country code takes keystrokes through Numeros, like the origin code box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Pais_De_Destino_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Pais_De_Destino.KeyDown
        Try
            ' The search key in Cd_Campo_Pesq reuses the button handler, so both paths set the
            ' same frm_Nome suffix.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Pais_De_Destino_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as the origin country: skips txt_DescCampo, clears on non-numeric text, and
    ''' cancels with an error icon when no TBL_ENDERECO_PAIS row matches, otherwise filling
    ''' lbl_Pais_De_Destino.
    ''' </summary>
    Private Sub txt_Pais_De_Destino_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Pais_De_Destino.Validating
        Try
            If txt_Pais_De_Destino.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Pais_De_Destino.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando País de Destino."
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_Pequisa As New ADODB.Recordset
                Dim sSql As String
                With Rst_Pequisa
                    .ActiveConnection = CnBanco
                    ' The client cursor keeps RecordCount exact for the zero-row test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    sSql = "SELECT CD_PAIS, DS_PAIS FROM DBO.TBL_ENDERECO_PAIS WHERE (CD_PAIS = " & txt_Pais_De_Destino.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                         Me.Name,
                                         0,
                                         Rst_Pequisa,
                                         sSql)
                    sSql = String.Empty
                    Try
                        ' Zero rows sets e.Cancel so focus stays on txt_Pais_De_Destino; a found
                        ' row writes DS_PAIS and clears the icon.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_De_Destino, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Pais_De_Destino.Text = .Fields("DS_PAIS").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_De_Destino, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        ' Closed in Finally so an exception while reading DS_PAIS still releases
                        ' the recordset.
                        Fechar_Recordset(Rst_Pequisa)
                    End Try
                    Rst_Pequisa = Nothing
                End With
            Else
                lbl_Pais_De_Destino.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_De_Destino, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pais_De_Destino_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pais_De_Destino.Click
        Try
            ' The "_Pais_Destino" suffix lets the shared search form write its result back into
            ' the destination fields instead of the origin fields.
            frm_Nome = Me.Name & "_Pais_Destino"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, frm_Nome, False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Porto_De_Destino_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porto_De_Destino.GotFocus
        Call ComFocus(Me, txt_Porto_De_Destino, "Nome do Porto de Destino.", 1)
    End Sub

    Private Sub txt_Porto_De_Destino_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porto_De_Destino.LostFocus
        Call SemFocus(Me, txt_Porto_De_Destino, 1)
    End Sub

    Private Sub txt_Porto_De_Destino_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Porto_De_Destino.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_LOA_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_LOA.GotFocus
        ' Numeric-value fields pass 0 as ComFocus's last argument where text fields pass 1, and
        ' still pass 1 to SemFocus on leaving.
        Call ComFocus(Me, txt_LOA, "Valor do LOA.", 0)
    End Sub

    Private Sub txt_LOA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_LOA.KeyPress
        ' NumerosD also receives the active control's current text, which during KeyPress is this
        ' focused box, so its answer for a keystroke can depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_LOA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_LOA.LostFocus
        Call SemFocus(Me, txt_LOA, 1)
    End Sub

    Private Sub txt_LOA_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_LOA.Validating
        Try
            ' Unlike the attracação, berth and IMO boxes, the value fields skip Formata_Campos
            ' when their text equals txt_DescCampo.
            If txt_LOA.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_IMO_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IMO.GotFocus
        Call ComFocus(Me, txt_IMO, "Número do IMO.", 1)
    End Sub

    Private Sub txt_IMO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IMO.LostFocus
        Call SemFocus(Me, txt_IMO, 1)
    End Sub

    Private Sub txt_IMO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_IMO.KeyPress
        ' IMO number keystrokes go through Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_IMO_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_IMO.Validating
        Try
            ' Validation here only reformats via Formata_Campos and never sets e.Cancel.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nacionalidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nacionalidade.GotFocus
        ' Nationality is free text; no lookup is made on leaving the box.
        Call ComFocus(Me, txt_Nacionalidade, "Nacionalidade.", 1)
    End Sub

    Private Sub txt_Nacionalidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nacionalidade.LostFocus
        Call SemFocus(Me, txt_Nacionalidade, 1)
    End Sub

    Private Sub txt_Nacionalidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nacionalidade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Navegacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Navegacao.GotFocus
        Call ComFocus(Me, txt_Navegacao, "Navegação.", 1)
    End Sub

    Private Sub txt_Navegacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Navegacao.LostFocus
        Call SemFocus(Me, txt_Navegacao, 1)
    End Sub

    Private Sub txt_Navegacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Navegacao.KeyPress
        ' Keystrokes for the navigation text go through Letras with False, like the other text
        ' boxes.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Tipo_De_Carga_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_De_Carga.GotFocus
        Call ComFocus(Me, txt_Tipo_De_Carga, "Tipo da Carga.", 1)
    End Sub

    Private Sub txt_Tipo_De_Carga_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_De_Carga.LostFocus
        Call SemFocus(Me, txt_Tipo_De_Carga, 1)
    End Sub

    Private Sub txt_Tipo_De_Carga_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_De_Carga.KeyPress
        ' Cargo type is free text filtered through Letras, with no Validating handler.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Material_Da_Carga_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Material_Da_Carga.GotFocus
        Call ComFocus(Me, txt_Material_Da_Carga, "Material da Carga.", 1)
    End Sub

    Private Sub txt_Material_Da_Carga_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Material_Da_Carga.LostFocus
        Call SemFocus(Me, txt_Material_Da_Carga, 1)
    End Sub

    Private Sub txt_Material_Da_Carga_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Material_Da_Carga.KeyPress
        ' Cargo material is handled the same way as cargo type: Letras on each key, no validation
        ' step.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Carregado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carregado.GotFocus
        Call ComFocus(Me, txt_Carregado, "Valor Carregado.", 0)
    End Sub

    Private Sub txt_Carregado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carregado.KeyPress
        ' The loaded amount uses NumerosD with the current text, like the LOA box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Carregado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carregado.LostFocus
        Call SemFocus(Me, txt_Carregado, 1)
    End Sub

    Private Sub txt_Carregado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carregado.Validating
        Try
            ' The txt_DescCampo check comes before Formata_Campos, so a box holding that text is
            ' left unformatted.
            If txt_Carregado.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Descarregado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Descarregado.GotFocus
        Call ComFocus(Me, txt_Descarregado, "Valor Descarregado.", 0)
    End Sub

    Private Sub txt_Descarregado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Descarregado.KeyPress
        ' The unloaded amount follows the same NumerosD filter as the loaded amount.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Descarregado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Descarregado.LostFocus
        Call SemFocus(Me, txt_Descarregado, 1)
    End Sub

    Private Sub txt_Descarregado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Descarregado.Validating
        Try
            ' Same guard as the loaded amount before reformatting.
            If txt_Descarregado.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Contato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Contato.Click
        Try
            ' The contact search needs a numeric client code; otherwise the error icon is shown on
            ' txt_Cliente and the search form is not opened.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Cliente é Obrigatório", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' frm_Nome is set to this form's own name so frm_Pesq_Contatos knows where to send the
            ' chosen contact; the second argument passed to Centra_Pesquisa is the fixed
            ' "frm_Contatos" rather than frm_Nome.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_Pesq_Contatos, "frm_Contatos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Public so other code can call it to fill in the default wallet and payment-method codes on
    ''' this form.
    ''' </summary>
    Public Sub Busca_Forma_Carteira_Padrao()
        Try
            ' Defaults are applied only when both boxes are blank after Trim; if either already
            ' holds text, neither is touched.
            If Trim(txt_Carteira.Text) = "" And Trim(txt_FrPagto.Text) = "" Then
                ' One CancelEventArgs instance is created and passed to both Validating calls
                ' below.
                Dim K As New System.ComponentModel.CancelEventArgs
                ' Each default is written only when it is numeric, then its Validating handler is
                ' called directly, because setting Text alone does not raise Validating; the
                ' lookup runs as if the user had left the box.
                If IsNumeric(Cd_Carteira_Padrao) Then
                    txt_Carteira.Text = Cd_Carteira_Padrao
                    txt_Carteira_Validating(Me, K)
                End If
                ' The payment-method default is handled independently of the wallet default, so
                ' one can be filled while the other stays blank.
                If IsNumeric(Cd_FrPagto_Padrao) Then
                    txt_FrPagto.Text = Cd_FrPagto_Padrao
                    txt_FrPagto_Validating(Me, K)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCotacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.GotFocus
        Call ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

    Private Sub txt_VlCotacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' The exchange-rate box uses NumerosD with its current text, like the other value fields.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.LostFocus
        Call SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    Private Sub txt_VlCotacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            ' Reformatting via Formata_Campos is skipped when the text equals txt_DescCampo.
            If txt_VlCotacao.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Armador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Armador.GotFocus
        Call ComFocus(Me, txt_Armador, "Armazem de Destino.", 1)
    End Sub

    Private Sub txt_Armador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Armador.LostFocus
        Call SemFocus(Me, txt_Armador, 1)
    End Sub

    Private Sub txt_Armador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Armador.KeyPress
        ' Keystrokes for this text box are filtered through Letras with False.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Pais_Origem_Carga_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais_Origem_Carga.GotFocus
        ' Third country-code box, for the cargo's country of origin; its name goes into
        ' lbl_Pais_Origem_Carga.
        Call ComFocus(Me, txt_Pais_Origem_Carga, "Código do País de Origem da Carga.", 1)
    End Sub

    Private Sub txt_Pais_Origem_Carga_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais_Origem_Carga.LostFocus
        Call SemFocus(Me, txt_Pais_Origem_Carga, 1)
    End Sub

    Private Sub txt_Pais_Origem_Carga_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pais_Origem_Carga.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Pais_Origem_Carga_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Pais_Origem_Carga.KeyDown
        Try
            ' The search key opens the cargo-origin country search through its button handler.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Pais_Origem_Carga_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same country lookup as the two handlers above, against the same table and columns, differing
    ''' only in the box, label and status text.
    ''' </summary>
    Private Sub txt_Pais_Origem_Carga_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Pais_Origem_Carga.Validating
        Try
            If Me.txt_Pais_Origem_Carga.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Pais_Origem_Carga.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando País de Origem da Carga."
                System.Windows.Forms.Application.DoEvents()
                Dim Rst_Pequisa As New ADODB.Recordset
                Dim sSql As String
                With Rst_Pequisa
                    .ActiveConnection = CnBanco
                    ' The client cursor is needed here too so the zero-row test reads a true
                    ' count.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    sSql = "SELECT CD_PAIS, DS_PAIS FROM DBO.TBL_ENDERECO_PAIS WHERE (CD_PAIS = " & txt_Pais_Origem_Carga.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                         Me.Name,
                                         0,
                                         Rst_Pequisa,
                                         sSql)
                    sSql = String.Empty
                    Try
                        ' No row cancels validation and shows "Nenhum Registro com este Código.";
                        ' a found row fills the label and clears the icon.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_Origem_Carga, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Pais_Origem_Carga.Text = .Fields("DS_PAIS").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_Origem_Carga, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Finally
                        ' Fechar_Recordset runs in Finally so the recordset is closed on both
                        ' branches and on any exception inside them.
                        Fechar_Recordset(Rst_Pequisa)
                    End Try
                    Rst_Pequisa = Nothing
                End With
            Else
                lbl_Pais_Origem_Carga.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pais_Origem_Carga, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
