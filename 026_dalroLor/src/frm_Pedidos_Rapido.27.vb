' Event handlers for the quick order form's auxiliary fields and buttons. Numeric transporter,
' redispatch transporter and delivery-term codes are looked up in the database through ADODB
' recordsets on the shared connection CnBanco, filling a description label or marking the box
' through Provider_Erro and frm_Principal.ErrorProvider. Keystrokes pass through the helpers
' Letras, Numeros and NumerosD, and focus changes through ComFocus and SemFocus. Buttons set
' Variaveis.frm_Nome or Variaveis.frm_Chamou before opening a search or detail form, so that form
' can tell which caller and field it serves. The remaining buttons start reports, import or
' copying, and most exceptions are routed to Trata_Erros with the handler's name.
Imports ADODB

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region "ROTINAS GENÉRICAS"

    ''' <summary>
    ''' Checks a typed transporter code against TBL_ENTIDADES, limited to rows with X_Transportador
    ''' = 1 and to the filter text from Get_Filtro_Entidade_Filial(Me). A missing or inactive code
    ''' sets e.Cancel so focus stays in the box. A valid code puts DS_ENTIDADE in lbl_Transportador
    ''' and clears the error mark.
    ''' </summary>
    Private Sub txt_Transportador_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            ' When the box holds the shared value Variaveis.txt_DescCampo, validation is skipped
            ' entirely and no query runs.
            If txt_Transportador.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' The code is concatenated straight into the SQL text, so the query only runs when
            ' IsNumeric accepts it. Empty or non-numeric text takes the Else branch instead.
            If IsNumeric(txt_Transportador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                ' DoEvents lets the status bar repaint with the waiting message before the
                ' blocking query.
                Application.DoEvents()
                Dim rst As New ADODB.Recordset
                Dim Texto As String
                With rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount return the real row count
                    ' below; ADO server-side forward-only cursors report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Texto = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_ATIVO " &
                            "FROM DBO.TBL_ENTIDADES " &
                            "WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_Transportador = 1" & Get_Filtro_Entidade_Filial(Me)
                    ' Abrir_RecordSet receives the method and form names along with the SQL text
                    ' and opens rst on it.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Texto)
                    Texto = String.Empty
                    ' Zero rows means the code is not a transporter, or is outside the filter.
                    ' Each early exit closes the recordset before leaving.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        txt_Transportador.Focus()
                        .Close()
                        Exit Sub
                    End If
                    ' X_ATIVO is read from the first row; a found but inactive transporter is
                    ' rejected like a missing one.
                    If .Fields("X_ATIVO").Value = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Transportador não está ativo", ErrorIconAlignment.MiddleLeft)
                        txt_Transportador.Focus()
                        e.Cancel = True
                        .Close()
                        Exit Sub
                    End If
                    lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                    ' An empty message clears any error mark left by an earlier failed attempt.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    .Close()
                    rst = Nothing
                End With
            Else
                ' Non-numeric or blank input blanks the description and clears the error without
                ' cancelling, so the user can leave the box.
                lbl_Transportador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Click(sender As Object, e As EventArgs) Handles btn_Transportador.Click
        Try
            ' Both transporter search buttons open frm_PesqEntidades with the same arguments. Only
            ' the suffix on frm_Nome tells the search which field should receive the chosen
            ' entity.
            Variaveis.frm_Nome = Me.Name & "_Transportador"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrOrdemCompra_GotFocus(sender As Object, e As EventArgs) Handles txt_NrOrdemCompra.GotFocus
        ComFocus(Me, txt_NrOrdemCompra, "Número da Ordem de Compra.", 1)
    End Sub
    Private Sub txt_NrOrdemCompra_LostFocus(sender As Object, e As EventArgs) Handles txt_NrOrdemCompra.LostFocus
        SemFocus(Me, txt_NrOrdemCompra, 1)
    End Sub

    Private Sub txt_NrOrdemCompra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrOrdemCompra.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Text equal to Variaveis.txt_DescCampo is ignored. Any non-blank order number clears the
    ''' error mark; blank text leaves an existing mark in place.
    ''' </summary>
    Private Sub txt_NrOrdemCompra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrOrdemCompra.Validating
        If txt_NrOrdemCompra.Text = Variaveis.txt_DescCampo Then Exit Sub
        If Trim(txt_NrOrdemCompra.Text) <> "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_Transportador_Redespacho_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador_Redespacho.GotFocus
        ComFocus(Me, txt_Transportador_Redespacho, "Código do Transportador de Redespacho.", 1)
    End Sub
    Private Sub txt_Transportador_Redespacho_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador_Redespacho.LostFocus
        SemFocus(Me, txt_Transportador_Redespacho, 1)
    End Sub
    Private Sub txt_Transportador_Redespacho_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Transportador_Redespacho.KeyPress
        ' The key is turned into its Int32 code for Numeros, and the returned code becomes the
        ' character actually typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Transportador_Redespacho_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Transportador_Redespacho.KeyDown
        Try
            ' Pressing the key whose code is in Variaveis.Cd_Campo_Pesq opens the redispatch
            ' search, as if the button had been clicked.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Transportador_Redespacho_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Works like the main transporter check, with the same rejection rules and e.Cancel on
    ''' failure. It writes to lbl_Transportador_Redespacho, and its query has no
    ''' Get_Filtro_Entidade_Filial condition appended.
    ''' </summary>
    Private Sub txt_Transportador_Redespacho_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador_Redespacho.Validating
        Try
            If txt_Transportador_Redespacho.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Transportador_Redespacho.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador Redespacho."
                Application.DoEvents()
                Dim rst As New ADODB.Recordset
                Dim Texto As String
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Texto = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_ATIVO " &
                            "FROM DBO.TBL_ENTIDADES " &
                            "WHERE CD_ENTIDADE = " & txt_Transportador_Redespacho.Text & " AND X_Transportador = 1"
                    ' With a client-side cursor, RecordCount below reflects the true number of
                    ' matching rows.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Texto)
                    Texto = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                        txt_Transportador_Redespacho.Focus()
                        e.Cancel = True
                        .Close()
                        Exit Sub
                    End If
                    If .Fields("X_ATIVO").Value = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "Transportador não está ativo", ErrorIconAlignment.MiddleLeft)
                        txt_Transportador_Redespacho.Focus()
                        e.Cancel = True
                        .Close()
                        Exit Sub
                    End If
                    ' Only an existing, active transporter reaches this point, so DS_ENTIDADE
                    ' comes from a valid row.
                    lbl_Transportador_Redespacho.Text = .Fields("DS_ENTIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)
                    .Close()
                    rst = Nothing
                End With
            Else
                ' Blank or non-numeric input clears the label and the error mark and lets focus
                ' move on.
                lbl_Transportador_Redespacho.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Redespacho_Click(sender As Object, e As EventArgs) Handles btn_Transportador_Redespacho.Click
        Try
            ' The "_Transportador_Redespacho" suffix separates this request from the main
            ' transporter one, which uses the same search form.
            Variaveis.frm_Nome = Me.Name & "_Transportador_Redespacho"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classifcacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classifcacao.GotFocus
        ComFocus(Me, txt_Classifcacao, "Classificação.", 0)
    End Sub
    Private Sub txt_Classifcacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classifcacao.LostFocus
        SemFocus(Me, txt_Classifcacao, 1)
    End Sub

    Private Sub txt_Validade_GotFocus(sender As Object, e As EventArgs) Handles txt_Validade.GotFocus
        ComFocus(Me, txt_Validade, "Validade do Pedido.", 0)
    End Sub
    Private Sub txt_Validade_LostFocus(sender As Object, e As EventArgs) Handles txt_Validade.LostFocus
        SemFocus(Me, txt_Validade, 1)
    End Sub
    Private Sub txt_Validade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Validade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrVolumes_GotFocus(sender As Object, e As EventArgs) Handles txt_NrVolumes.GotFocus
        ComFocus(Me, txt_NrVolumes, "Quantidade de Volumes.", 0)
    End Sub
    Private Sub txt_NrVolumes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrVolumes.KeyPress
        ' NumerosD receives both the key code and the active control's current text, and returns
        ' the character to keep.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_NrVolumes_LostFocus(sender As Object, e As EventArgs) Handles txt_NrVolumes.LostFocus
        SemFocus(Me, txt_NrVolumes, 1)
    End Sub
    Private Sub txt_NrVolumes_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrVolumes.Validating
        ' Reformats the form's fields each time the volume box is validated, with no txt_DescCampo
        ' check.
        Formata_Campos()
    End Sub

    Private Sub txt_VlOutras_GotFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.GotFocus
        ComFocus(Me, txt_VlOutras, "Outros Valores.", 0)
    End Sub
    Private Sub txt_VlOutras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        ' When Verifica_Itens returns True the keystroke is marked handled and dropped. The
        ' character is still run through NumerosD afterwards.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlOutras_LostFocus(sender As Object, e As EventArgs) Handles txt_VlOutras.LostFocus
        SemFocus(Me, txt_VlOutras, 1)
    End Sub
    Private Sub txt_VlOutras_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            If txt_VlOutras.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Formata_Campos runs only when the box does not hold Variaveis.txt_DescCampo.
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_PrEntrega.GotFocus
        Try
            ComFocus(Me, txt_PrEntrega, "Código do Prazo de Entrega.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PrEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_PrEntrega.LostFocus
        SemFocus(Me, txt_PrEntrega, 1)
    End Sub
    Private Sub txt_PrEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_PrEntrega_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrEntrega.KeyDown
        Try
            ' The search key in Variaveis.Cd_Campo_Pesq opens the delivery-term search.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_PrEntrega_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the delivery term and derives the delivery date from the emission date. Unlike the
    ''' transporter checks, it has no active flag and no early exit, and the recordset is closed on
    ''' both outcomes.
    ''' </summary>
    Private Sub txt_PrEntrega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrEntrega.Validating
        Try
            If txt_PrEntrega.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_PrEntrega.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Prazo de Entrega."
                Application.DoEvents()
                Dim rst As New ADODB.Recordset
                Dim Texto As String
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Texto = "SELECT DS_PRAZO_ENTREGA, NR_DIAS FROM DBO.TBL_PRAZO_ENTREGA " &
                            "WHERE CD_PRAZO_ENTREGA = " & txt_PrEntrega.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Texto)
                    Texto = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "Nenhum Prazo de Entrega com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until an existing code, or a
                        ' non-numeric value, is entered.
                        e.Cancel = True
                    Else
                        lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value
                        ' The delivery date is the emission date plus NR_DIAS, written dd/MM/yyyy.
                        ' With NR_DIAS = 30, txt_DtEntrega becomes thirty days after
                        ' txt_DtEmissao. If txt_DtEmissao cannot be read by CDate, the exception
                        ' goes to Trata_Erros and no date is written.
                        txt_DtEntrega.Text = Format(CDate(txt_DtEmissao.Text).AddDays(.Fields("NR_DIAS").Value), "dd/MM/yyyy")
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rst = Nothing
                End With
            Else
                lbl_PrEntrega.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_PrEntrega_Click(sender As Object, e As EventArgs) Handles btn_PrEntrega.Click
        Try
            ' Only one delivery-term field exists, so frm_Nome carries the bare form name with no
            ' suffix.
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqPrazo_Entrega, "frm_Prazo_Entrega", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_ContratoDeVenda_Click(sender As Object, e As EventArgs) Handles btn_ContratoDeVenda.Click
        ' The sales contract opens only when lbl_Cod holds a numeric order code and Busca_Count
        ' finds at least one row in TBL_PEDIDOS_ITENS for it. Otherwise the click does nothing.
        If IsNumeric(lbl_Cod.Text) AndAlso Busca_Count("TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & lbl_Cod.Text) > 0 Then
            Variaveis.frm_Nome = Me.Name
            Centra_Detalhamento(frm_Contrato_Venda, 0)
        End If
    End Sub
    Private Sub btn_Imprimir_PedidoInternoDeFaturamento_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_PedidoInternoDeFaturamento.Click
        Try
            ' The integer passed to Relatorio selects which report is produced; this button uses
            ' 3, and the other print buttons use 4, 5 and 6.
            Relatorio(3)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_PedidoDeProducao_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_PedidoDeProducao.Click
        Try
            Relatorio(4)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Dados_Click(sender As Object, e As EventArgs) Handles btn_Importar_Dados.Click
        ' frm_Chamou is set before the import form opens. Localizar runs once Centra_Detalhamento
        ' returns, so the form's data is searched again after any import.
        Variaveis.frm_Chamou = Me.Name
        Centra_Detalhamento(frm_Importar_Lancamentos, 0)
        Localizar()
    End Sub

    Private Sub txt_Impostos_GotFocus(sender As Object, e As EventArgs) Handles txt_Impostos.GotFocus
        ComFocus(Me, txt_Impostos, "Descrição dos Impostos do Orçamento.", 0)
    End Sub
    Private Sub txt_Impostos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Impostos.KeyPress
        ' Tax description keystrokes pass through the same Letras filter as the order number and
        ' validity fields.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Impostos_LostFocus(sender As Object, e As EventArgs) Handles txt_Impostos.LostFocus
        SemFocus(Me, txt_Impostos, 1)
    End Sub

    Private Sub txt_VlCotacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.GotFocus
        ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub
    Private Sub txt_VlCotacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' The rate box accepts only what NumerosD lets through for the current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlCotacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.LostFocus
        SemFocus(Me, txt_VlCotacao, 1)
    End Sub
    Private Sub txt_VlCotacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            If txt_VlCotacao.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' A zero exchange rate is replaced by "1,0000", written with a comma decimal
            ' separator, before formatting. For example, typing 0 leaves 1,0000 in the box. Blank
            ' or unreadable text makes CDbl throw, and the error goes to Trata_Erros.
            If CDbl(txt_VlCotacao.Text) = 0 Then txt_VlCotacao.Text = "1,0000"
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirPedido_Modelo2_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo2.Click
        Try
            ' Report selector 5 for the second order layout.
            Relatorio(5)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirPedido_Modelo3_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo3.Click
        Try
            ' Report selector 6 for the third order layout.
            Relatorio(6)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        ' The copy button has no Try block of its own, so error handling for the copy is up to
        ' Copiar_Registro.
        Copiar_Registro()
    End Sub
#End Region

End Class
