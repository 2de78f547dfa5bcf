' Manages the code lookup boxes of a labels form: entry invoice, sales invoice, other invoice,
' order, stock location and price table. Most boxes share one wiring: focus changes go to ComFocus
' and SemFocus, each key press is filtered through Numeros, and the search key (Cd_Campo_Pesq) in
' KeyDown runs the box's button handler. That handler writes a field-specific name into the shared
' frm_Nome and opens a search form through Centra_Pesquisa. Validating opens a client-cursor ADODB
' recordset by code through Abrir_RecordSet, shows the match in the companion label, and cancels
' validation when nothing matches. Errors go to Trata_Erros with the failing method's name.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

#Region "NOTA FISCAL ENTRADA"
    Private Sub txt_NFEntrada_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NFEntrada.Validating
        Try
            ' When the box holds exactly the value of txt_DescCampo, the handler returns before
            ' any lookup, so the label, the error icon and e.Cancel keep their current state.
            If txt_NFEntrada.Text = txt_DescCampo Then Exit Sub
            ' Any text IsNumeric rejects, including an empty box, skips the query and goes to the
            ' Else branch. That branch clears the label and the warning without cancelling, so
            ' focus can leave a blank box freely.
            If IsNumeric(txt_NFEntrada.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Compra."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim RecordSet As New ADODB.Recordset
                Dim sSql As String
                With RecordSet
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count instead of
                    ' -1, and the zero test below depends on that.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' ISNULL turns a missing document number into 0, so the CDbl and Format calls
                    ' below always receive a number, and such a note is shown as "0000000".
                    sSql = "SELECT CD_ENTRADA, ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA" & _
                           " WHERE CD_ENTRADA = " & txt_NFEntrada.Text

                    ' The current method name and the form name go in alongside the SQL so that
                    ' Abrir_RecordSet receives the same context Trata_Erros gets in the Catch.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, sSql)

                    sSql = String.Empty
                    ' Zero rows means no entry with that code exists. The error icon is set and
                    ' e.Cancel keeps focus in the box until the user types an existing code or
                    ' clears it to non-numeric text.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFEntrada, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Overwrites what the user typed with the code exactly as the database
                        ' returned it, so the box shows the stored form of the code.
                        txt_NFEntrada.Text = .Fields("CD_ENTRADA").Value
                        ' The "0000000" pattern pads the document number to seven digits, so
                        ' document 123 is shown as "Nota Fiscal Nr.: 0000123".
                        lbl_NFEntrada.Text = "Nota Fiscal Nr.: " & Format(CDbl(.Fields("NR_DOCUMENTO").Value), "0000000")
                        ' Called with an empty message on success, through the same routine that
                        ' set the warning on failure.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFEntrada, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed before the reference is dropped. The next validation
                    ' creates a new one.
                    .Close()
                End With

                RecordSet = Nothing

            Else
                lbl_NFEntrada.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFEntrada, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' Any exception in the lookup, including a failed query or conversion, ends up here.
            ' e.Cancel stays false in that case, so focus is not held.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NFEntrada_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_NFEntrada.KeyDown
        Try
            ' Pressing the configured search key here opens the same search as clicking the
            ' button. The KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_NFEntrada_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_NFEntrada_Click(sender As System.Object, e As System.EventArgs) Handles btn_NFEntrada.Click
        Try
            ' frm_Nome is a shared variable and is assigned before Centra_Pesquisa receives it.
            ' Each field writes its own suffix, here Me.Name & "_NotaFiscal_Entrada", so the value
            ' identifies which field opened the search.
            frm_Nome = Me.Name & "_NotaFiscal_Entrada"
            Call Centra_Pesquisa(frm_PesqNotaFiscal_Entrada, frm_Nome, False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "NOTA FISCAL VENDA"
    ''' <summary>
    ''' Same focus wiring as the other code boxes: ComFocus on entry with this field's hint text,
    ''' SemFocus on exit.
    ''' </summary>
    Private Sub txt_NFVenda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NFVenda.GotFocus
        Call ComFocus(Me, txt_NFVenda, "Número da Nota Fiscal - Venda.", 0)
    End Sub
    Private Sub txt_NFVenda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NFVenda.KeyPress
        ' The key's character code goes through Numeros, and the character for the returned code
        ' replaces the typed key, so Numeros decides what actually reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NFVenda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NFVenda.LostFocus
        Call SemFocus(Me, txt_NFVenda, 1)
    End Sub
    Private Sub txt_NFVenda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NFVenda.Validating
        Try
            ' Mirrors the entry-invoice lookup, but reads CD_LANCAMENTO from the billing notes
            ' table.
            If txt_NFVenda.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_NFVenda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Venda."
                Application.DoEvents()

                Dim RecordSet As New ADODB.Recordset
                Dim sSql As String
                With RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' NR_DOCUMENTO is again defaulted to 0 by ISNULL, so a note with no number is
                    ' shown as seven zeros instead of failing in CDbl.
                    sSql = "SELECT CD_LANCAMENTO, ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO FROM DBO.TBL_NOTAS_FATURAMENTO" & _
                           " WHERE CD_LANCAMENTO = " & txt_NFVenda.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, sSql)

                    sSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFVenda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The code box is rewritten from CD_LANCAMENTO and the document number
                        ' goes only to lbl_NFVenda. The box keeps the internal code, not the
                        ' printed number.
                        txt_NFVenda.Text = .Fields("CD_LANCAMENTO").Value
                        lbl_NFVenda.Text = "Nota Fiscal Nr.: " & Format(CDbl(.Fields("NR_DOCUMENTO").Value), "0000000")
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFVenda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                RecordSet = Nothing

            Else
                lbl_NFVenda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFVenda, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NFVenda_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_NFVenda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_NFVenda_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_NFVenda_Click(sender As System.Object, e As System.EventArgs) Handles btn_NFVenda.Click
        Try
            ' The "_NotaFiscal_Venda" suffix sets this search apart from the entry-invoice one,
            ' even though both deal with invoices.
            frm_Nome = Me.Name & "_NotaFiscal_Venda"
            Call Centra_Pesquisa(frm_PesqNotas_Faturamento, frm_Nome, False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub txt_NFOutras_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NFOutras.GotFocus
        Call ComFocus(Me, txt_NFOutras, "Número da Nota Fiscal - Outras.", 0)
    End Sub
    Private Sub txt_NFOutras_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NFOutras.KeyPress
        ' Uses the same Numeros filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NFOutras_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NFOutras.LostFocus
        Call SemFocus(Me, txt_NFOutras, 1)
    End Sub
    Private Sub txt_NFOutras_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NFOutras.Validating
        Try
            ' Third copy of the invoice lookup pattern, keyed on CD_NOTA in the issued notes
            ' table.
            If txt_NFOutras.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_NFOutras.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Outras."
                Application.DoEvents()

                Dim RecordSet As New ADODB.Recordset
                Dim sSql As String
                With RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Rows are matched on CD_NOTA. NR_DOCUMENTO is used only to build the label
                    ' text.
                    sSql = "SELECT CD_NOTA, ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO FROM DBO.TBL_NOTAS_EMITIDAS" & _
                           " WHERE CD_NOTA = " & txt_NFOutras.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, sSql)

                    sSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFOutras, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' As in the other invoice lookups, the box gets the key column back and
                        ' the label gets the padded document number.
                        txt_NFOutras.Text = .Fields("CD_NOTA").Value
                        lbl_NFOutras.Text = "Nota Fiscal Nr.: " & Format(CDbl(.Fields("NR_DOCUMENTO").Value), "0000000")
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFOutras, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                RecordSet = Nothing

            Else
                lbl_NFOutras.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFOutras, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NFOutras_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_NFOutras.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_NFOutras_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_NFOutras_Click(sender As System.Object, e As System.EventArgs) Handles btn_NFOutras.Click
        Try
            ' "_OutrasNotas" is the value left in frm_Nome when the other-notes search form is
            ' opened.
            frm_Nome = Me.Name & "_OutrasNotas"
            Call Centra_Pesquisa(frm_PesqOutras_Notas, frm_Nome, False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Pedido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Pedido.GotFocus
        Call ComFocus(Me, txt_Pedido, "Número do Pedido.", 0)
    End Sub
    Private Sub txt_Pedido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pedido.KeyPress
        ' Same Numeros filtering as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Pedido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Pedido.LostFocus
        Call SemFocus(Me, txt_Pedido, 1)
    End Sub
    ''' <summary>
    ''' Order lookup against SEL_PEDIDOS. The typed value is matched to CD_PEDIDO, the code the
    ''' order search fills in and Get_Pedidos reads.
    ''' </summary>
    Private Sub txt_Pedido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Pedido.Validating
        Try
            If txt_Pedido.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Pedido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Pedido de Venda."
                Application.DoEvents()

                Dim RecordSet As New ADODB.Recordset
                Dim sSql As String
                With RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' SEL_PEDIDOS supplies the emission date and the client description, and both
                    ' go into the label.
                    sSql = "SELECT CD_PEDIDO, DT_EMISSAO, DS_CLIENTE FROM DBO.SEL_PEDIDOS" & _
                           " WHERE CD_PEDIDO = " & txt_Pedido.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, sSql)

                    sSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The box is normalised to the CD_PEDIDO value the database returned, as
                        ' in the invoice lookups.
                        txt_Pedido.Text = .Fields("CD_PEDIDO").Value
                        ' The date is formatted as day/month/four-digit year. CDate on a null
                        ' DT_EMISSAO would throw, and that case goes to the Catch without
                        ' cancelling validation.
                        lbl_Pedido.Text = "Emitido Em.: " & Format(CDate(.Fields("DT_EMISSAO").Value), "dd/MM/yyyy") & _
                                          "    Entidade: " & .Fields("DS_CLIENTE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                RecordSet = Nothing

            Else
                lbl_Pedido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Pedido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Pedido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Pedido_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pedido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pedido.Click
        Try
            ' frm_Nome becomes Me.Name & "_Pedidos" before the order search form is opened.
            frm_Nome = Me.Name & "_Pedidos"
            Call Centra_Pesquisa(frm_PesqPedidos, frm_Nome, False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrEtiquetas_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrEtiquetas.GotFocus
        ' The hint text shown on focus is the only difference from the other numeric boxes.
        Call ComFocus(Me, txt_NrEtiquetas, "Número de Etiquetas em Branco.", 0)
    End Sub
    Private Sub txt_NrEtiquetas_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrEtiquetas.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrEtiquetas_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrEtiquetas.LostFocus
        Call SemFocus(Me, txt_NrEtiquetas, 1)
    End Sub
    ''' <summary>
    ''' One handler serves two boxes, txt_NrEtiquetas and txt_NrEtiquetas_Branco, which is why it
    ''' works through sender rather than a named control.
    ''' </summary>
    Private Sub txt_NrEtiquetas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrEtiquetas.Validating, txt_NrEtiquetas_Branco.Validating
        ' Only an exactly empty text is replaced, and assigning the number 0 gives the text "0".
        ' This member is late-bound through Object and needs Option Strict Off.
        If sender.Text = "" Then sender.Text = 0
    End Sub

    ''' <summary>
    ''' This box gets only the focus handlers: no Numeros filter, no lookup and no search key, so it
    ''' accepts free text.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Localizacao_Estoque.GotFocus
        Call ComFocus(Me, txt_Localizacao_Estoque, "Localização no Estoque.", 0)
    End Sub
    Private Sub txt_Localizacao_Estoque_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Localizacao_Estoque.LostFocus
        Call SemFocus(Me, txt_Localizacao_Estoque, 1)
    End Sub

#Region "CADASTRO LOCALIZACAO ESTOQUE"
    Private Sub txt_Localizacao_Estoque_Cadastro_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Localizacao_Estoque_Cadastro.GotFocus
        Call ComFocus(Me, txt_Localizacao_Estoque_Cadastro, "Código da Localização no Estoque.", 0)
    End Sub
    Private Sub txt_Localizacao_Estoque_Cadastro_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Localizacao_Estoque_Cadastro.LostFocus
        Call SemFocus(Me, txt_Localizacao_Estoque_Cadastro, 1)
    End Sub
    Private Sub txt_Localizacao_Estoque_Cadastro_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Localizacao_Estoque_Cadastro_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Localizacao_Estoque_Cadastro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Unlike the invoice and order lookups, this one never rewrites the code box. Only the
    ''' description label changes.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_Cadastro_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Localizacao_Estoque_Cadastro.Validating
        Try
            If txt_Localizacao_Estoque_Cadastro.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Localizacao_Estoque_Cadastro.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Localização Estoque."
                Application.DoEvents()

                Dim RecordSet As New ADODB.Recordset
                Dim sSql As String
                With RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only the description is selected. The WHERE clause compares CD_LOCALIZACAO
                    ' with the raw typed text.
                    sSql = "SELECT DS_LOCALIZACAO FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE" & _
                           " WHERE CD_LOCALIZACAO = " & txt_Localizacao_Estoque_Cadastro.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, sSql)

                    sSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' On a match, the label shows the location description. The box keeps
                        ' exactly what the user typed.
                        lbl_Localizacao_Estoque_Cadastro.Text = .Fields("DS_LOCALIZACAO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                RecordSet = Nothing

            Else
                ' Non-numeric or empty input clears both the description and any earlier warning,
                ' and focus is allowed to leave.
                lbl_Localizacao_Estoque_Cadastro.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Localizacao_Estoque_Cadastro_Click(sender As System.Object, e As System.EventArgs) Handles btn_Localizacao_Estoque_Cadastro.Click
        Try
            ' The "_Localizacao_Estoque" suffix marks this search in frm_Nome before the stock
            ' location search form opens.
            frm_Nome = Me.Name & "_Localizacao_Estoque"
            Call Centra_Pesquisa(frm_PesqMateriais_Localizacao_Estoque, frm_Nome, False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus
        Call ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 0)
    End Sub
    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus
        Call SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub
    ''' <summary>
    ''' Follows the stock location pattern, but adds an active-record filter to the query.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            If txt_Tabela_Preco.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Tabela_Preco.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Application.DoEvents()

                Dim RecordSet As New ADODB.Recordset
                Dim sSql As String
                With RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' With X_ATIVO = 1 in the filter, a table that exists but is inactive returns
                    ' zero rows and gets the same "Nenhum Registro com este Código." warning as an
                    ' unknown code.
                    sSql = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS" & _
                           " WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordSet, sSql)

                    sSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the table description is displayed. The code box keeps what was
                        ' typed.
                        lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                RecordSet = Nothing

            Else
                ' A non-numeric entry clears the shown table name and the warning, and validation
                ' is not cancelled.
                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
