' Event handlers for three lookup fields on the counter order form: order type, lot and warehouse.
' Each text box follows the same path. The search key in KeyDown is forwarded to the field's
' button, which sets the global frm_Nome and opens a search form. Validating reads the typed code
' from the database, shows its description in the matching label, and uses the main form's
' ErrorProvider and e.Cancel to keep focus on a bad code. Lot and warehouse add further checks
' through _loteServico and the stock routine, and every failure goes to Trata_Erros.
#Region "Imports"
Imports ADODB

#End Region

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variáveis"
#End Region

#Region "Pesquisa Tipo de Pedido"
    ''' <summary>
    ''' Sends the search key to the button handler, so the key and a click open the same search
    ''' form; other keys pass through untouched.
    ''' </summary>
    Private Sub txt_Tipo_Pedido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Pedido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then 'F7
                btn_Tipo_Pedido_Click(sender, e)
                Exit Sub
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' There are three branches. The txt_DescCampo marker skips the lookup, a numeric code is
    ''' looked up, and anything else, including an empty box, clears the label and the error and
    ''' lets focus leave.
    ''' </summary>
    Private Sub txt_Tipo_Pedido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Pedido.Validating
        Try
            If Me.txt_Tipo_Pedido.Text = txt_DescCampo Then 'F8
                Exit Sub

            ElseIf IsNumeric(Me.txt_Tipo_Pedido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Cmd As String = String.Empty,
                    Rst As New ADODB.Recordset

                Rst.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' checks below rely on.
                Rst.CursorLocation = CursorLocationEnum.adUseClient

                Dim comando = New System.Text.StringBuilder
                comando.AppendLine("SELECT DS_TIPO_PEDIDO FROM DBO.TBL_TIPO_PEDIDO ")
                comando.AppendLine("LEFT JOIN TBL_TIPO_DOCUMENTOS ON TBL_TIPO_PEDIDO.CD_TIPO_DOCUMENTO = TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO ")
                ' The company filter accepts order types tied to the current company and also
                ' those with no company at all.
                comando.AppendLine($"WHERE CD_TIPO_PEDIDO = {Me.txt_Tipo_Pedido.Text} AND (CD_EMPRESA = {Codigo_Empresa} OR CD_EMPRESA IS NULL)")

                Cmd = comando.ToString

                ' Retries the open until it succeeds. On each failure Get_DeadLock decides whether
                ' to loop again (True) or stop trying (False).
                Do
                    Try
                        Rst.Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch Exc As Exception
                        If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Exc.Message & vbNewLine & "Comando: " & Cmd) Then
                            Exit Do
                        End If
                    End Try
                Loop

                Cmd = String.Empty

                ' No matching row shows an error icon and sets e.Cancel, so focus stays in the box
                ' until a valid or non-numeric value is entered.
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    Me.lbl_Tipo_Pedido.Text = Rst.Fields("DS_TIPO_PEDIDO").Value
                    ' An empty message removes any error icon left by an earlier failed
                    ' validation.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing

            Else
                Me.lbl_Tipo_Pedido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub btn_Tipo_Pedido_Click(sender As Object, e As System.EventArgs) Handles btn_Tipo_Pedido.Click
        Try
            ' frm_Nome is the form name plus a field suffix, set before the search form opens;
            ' "_Almoxarifado" below keeps the warehouse search separate.
            frm_Nome = Me.Name & "_Tipo_Pedido"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Pedido")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name)
        End Try
    End Sub
#End Region

#Region "Pesquisa Lotes"
    Private Sub txt_Lote_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Lote.GotFocus
        Call ComFocus(Me, txt_Lote, "Código do Lote.")
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then 'F7
                btn_Lote_Click(sender, e)
                Exit Sub
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' With X_Digita_Lote off, every key is swallowed, so a lot can only come in through the search
    ''' form or code. With it on, each typed character is replaced by the Numeros entry at that
    ''' character's code.
    ''' </summary>
    Private Sub txt_Lote_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        If X_Digita_Lote Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Lote.LostFocus
        Call SemFocus(Me, txt_Lote)
    End Sub

    Private Sub txt_Lote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Try
            If txt_Lote.Text = txt_DescCampo Then 'F8
                Exit Sub

            ElseIf IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()

                Dim Cmd As String = String.Empty,
                    Rst As New ADODB.Recordset,
                    msg As String = String.Empty,
                    cd_produto, cd_lote, cd_pedido_balcao As Integer

                ' TryParse leaves 0 when a box is empty or not numeric. For example, an unsaved
                ' order with an empty txt_Codigo passes 0 as the order number to VerificarLote.
                Int32.TryParse(txt_Produto.Text, cd_produto)
                Int32.TryParse(txt_Lote.Text, cd_lote)
                Int32.TryParse(txt_Codigo.Text, cd_pedido_balcao)

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' This lookup filters only by lot code, with no company or branch condition.
                Cmd = "SELECT DS_LOTE, CD_SAFRA, DS_SAFRA, DS_ESPECIE, DS_PENEIRA, DS_CERTIFICADO FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text

                ' Abrir_RecordSet opens the query and takes the method and form names along with
                ' the command text.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Cmd)

                Cmd = String.Empty

                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    Me.lbl_Lote.Text = Rst.Fields("DS_LOTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)

                    ' VerificarLote runs only after the lot exists. Its msg replaces the icon just
                    ' cleared and keeps focus in the box.
                    If Not _loteServico.VerificarLote(cd_pedido_balcao, cd_produto, cd_lote, msg) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, msg, ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    End If
                End If

                Rst.Close()
                Rst = Nothing

            Else
                Me.lbl_Lote.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub btn_Lote_Click(sender As Object, e As System.EventArgs) Handles btn_Lote.Click
        Try
            ' The lot search opens only when a numeric product code is present; otherwise the
            ' button does nothing. Both globals get the plain form name.
            If IsNumeric(txt_Produto.Text) Then
                frm_Chamou = Me.Name
                frm_Nome = Me.Name
                Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name)
        End Try
    End Sub

#End Region

#Region "Pesquisa de Almoxarifados"
    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Almoxarifado.GotFocus
        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.")
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then 'F7
                btn_Almoxarifado_Click(sender, e)
                Exit Sub
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Unlike the lot box, every key here is always mapped through Numeros, with no flag to
        ' block typing.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
        Call SemFocus(Me, txt_Almoxarifado)
    End Sub

    Private Sub txt_Almoxarifado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            ' An empty code is tested before the marker and numeric checks. It shows the
            ' required-field error but does not set e.Cancel, so focus can still leave.
            If Me.txt_Almoxarifado.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Almoxarifado.Text = ""
                Exit Sub

            ElseIf Me.txt_Almoxarifado.Text = txt_DescCampo Then 'F8
                Exit Sub

            ElseIf IsNumeric(Me.txt_Almoxarifado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset,
                    Cmd As String = ""

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Only warehouses of the current company and branch flagged X_PERMITE_VENDER = 1
                ' are accepted.
                Cmd = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE" & " CD_ALMOXARIFADO = " & Me.txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND" & " (CD_FILIAL = " & Codigo_Filial & ") AND" & " (X_PERMITE_VENDER = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Cmd)

                Cmd = ""
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    Me.lbl_Almoxarifado.Text = Rst.Fields("DS_ALMOXARIFADO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    ' Cod_CME is form-level state, refreshed from Busca_Natureza each time a
                    ' warehouse validates, and passed into the stock check below.
                    Cod_CME = Busca_Natureza()
                    ' Closing here, before the stock check, means the early Exit Sub on missing
                    ' stock leaves no open recordset; Fechar_Recordset below still handles the
                    ' not-found path.
                    Rst.Close()

                    ' The stock check runs only with a numeric product and X_Valida_Estoque on.
                    ' The quantity is formatted to seven decimals with grouping: 1234.5 becomes
                    ' "1,234.5000000" in an en-US culture. An empty quantity makes CDbl throw into
                    ' the Catch.
                    If IsNumeric(txt_Produto.Text) AndAlso X_Valida_Estoque Then
                        If Not Verifica_Estoque_Material(Cod_CME, txt_Produto.Text, Codigo_Filial, Format(CDbl(txt_NrQuantidade.Text), "#,##0.0000000"), txt_Lote.Text, txt_Almoxarifado.Text, True, False, txt_Codigo.Text, False) Then
                            ' Missing stock shows an error but does not set e.Cancel, so focus can
                            ' still leave the box.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Quantidade Solicitada Indisponível no Lote.", ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        End If
                    End If
                End If

                Fechar_Recordset(Rst)
                Rst = Nothing

            Else
                ' Non-numeric text clears the description and any error icon.
                Me.lbl_Almoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name)
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As System.EventArgs) Handles btn_Almoxarifado.Click
        Try
            frm_Nome = Me.Name & "_Almoxarifado"
            ' Opens the three-column standard search form for warehouses.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name)
        End Try
    End Sub

#End Region

End Class
