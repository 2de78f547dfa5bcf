' Handles user actions on the purchase-order form: the code search box, the currency and
' issue-date fields, the quotation and freight-tax value boxes, and the buttons and menu entries
' that open lookups, change history, international data and reports. Searches and updates go
' straight to the database through ADODB recordsets on ConexaoBd.CnBanco, with SQL built from
' field text and the shared Variaveis settings. Several handlers pass context to other forms by
' setting Variaveis.frm_Nome just before calling Centra_Pesquisa or Centra_Detalhamento. The
' current order is reloaded by putting its code in Variaveis.Codigo_Pesquisado and calling
' Localizar. The validating and database handlers wrap their work in Try and pass the exception
' message, tagged with their own method name, to Trata_Erros.
Imports System.ComponentModel
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

#Region "VARIAVEIS"
#End Region

#Region "CONTROLES"
#End Region

#Region "MÉTODOS"

#Region "EVENTOS DO CAMPO: txt_Codigo"
    ''' <summary>
    ''' Runs when the code box is validated. A numeric code is looked up within the user's empresa,
    ''' filial and visible period, and the form either jumps to the found order or is reset to a new
    ''' record.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ''# Verifica se permite Pesquisar
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then : Exit Sub : End If
            If IsNumeric(txt_Codigo.Text) = False Then : Exit Sub : End If

            ''# Pesquisando
            Dim X_Filtro As String = ""
            Dim X_Select_Acesso As String = ""
            Dim TbPesquisa As New ADODB.Recordset
            ' The status text is set and DoEvents lets the status bar repaint before the query
            ' blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With TbPesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the test
                ' below relies on; a server cursor can report -1 instead.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The period text is read as two dates: characters 1 to 10, and the text from
                ' character 14 on. A value made of dd/MM/yyyy, a three-character separator and a
                ' second dd/MM/yyyy therefore splits into start and end. The emission-date range
                ' is added only when both parts parse; otherwise no date filter applies.
                If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                    ' Both dates are rewritten as yyyy-MM-dd text so the SQL literal does not
                    ' depend on the client's day/month order.
                    X_Filtro = " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
                End If
                ' Without permission to see other users' entries, the search is narrowed to orders
                ' whose CD_USUARIO is the logged-in user.
                If Not TbPermissoes.Fields("X_PERMITE_VISUALIZAR_LANCAMENTOS_OUTROS_USUARIOS").Value Then '#06102016
                    X_Filtro = X_Filtro & " AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")"
                End If

                ' The user record decides the filial restriction: administrators search across
                ' every filial of the empresa, and other users only in Variaveis.Codigo_Filial.
                Dim csUsuario = New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario))
                ' For code 15 and a non-administrator, the WHERE reads CD_ORDEM_COMPRA = 15 AND
                ' CD_EMPRESA = … AND CD_FILIAL = …, followed by the period and user filters, each
                ' of which already starts with AND.
                X_Select_Acesso = $"SELECT CD_ORDEM_COMPRA FROM DBO.TBL_COMPRAS_ORDEM_COMPRA WHERE (CD_ORDEM_COMPRA = {txt_Codigo.Text}) AND (CD_EMPRESA = {Variaveis.Codigo_Empresa}) {If(csUsuario.Administrador, "", $"AND (CD_FILIAL = {Variaveis.Codigo_Filial})")} {X_Filtro}"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, X_Select_Acesso)
                X_Select_Acesso = String.Empty

                ''# Se Existir o Registro, então vá para ele.
                If TbPesquisa.RecordCount > 0 Then
                    ' The found code goes into the shared Variaveis.Codigo_Pesquisado before
                    ' Localizar is called, the same pairing used at the end of the quotation
                    ' update.
                    Variaveis.Codigo_Pesquisado = TbPesquisa.Fields("CD_ORDEM_COMPRA").Value
                    Call Localizar()
                Else
                    ' When nothing matches, the typed code is discarded and Novo(0) resets the
                    ' form, so this box only searches and never sets the code of a new order.
                    MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    If txt_Codigo.Enabled = True Then : txt_Codigo.Focus() : End If
                    txt_Codigo.Text = ""
                    Call Novo(0)
                End If

                .Close()
                TbPesquisa = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DO CAMPO: txt_VlCotacao"
    Private Sub txt_VlCotacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.GotFocus
        Call ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

    Private Sub txt_VlCotacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' NumerosD receives the typed character code and the box's current text, and its result
        ' replaces the typed character, so the filter can take what is already entered into
        ' account. The other value boxes use the same pattern.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCotacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.LostFocus
        Call SemFocus(Me, txt_VlCotacao, 1)
    End Sub

    Private Sub txt_VlCotacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            If txt_VlCotacao.Text = Variaveis.txt_DescCampo Then : Exit Sub : End If
            ' A zero quotation is replaced by 1 before formatting, so a rate of 0 never stays in
            ' the box; text such as "0" compares numerically equal to 0 and becomes "1".
            If txt_VlCotacao.Text = 0 Then : txt_VlCotacao.Text = 1 : End If

            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DO CAMPO: txt_DtEmissao"
    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        ' Keys in the date box pass through Numeros, the same filter used on the currency and
        ' document boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            ' An empty date only shows the required-field error icon. It does not cancel, so focus
            ' can leave, and no quotation call follows.
            If txt_DtEmissao.Text = "" Then : Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft) : Exit Sub : End If
            If Trim(txt_DtEmissao.Text) <> "" Then
                ' A non-blank date that Format_Data rejects cancels validation, which keeps focus
                ' in the box until the date is corrected.
                If Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then : e.Cancel = True : Exit Sub : End If
            End If

            ' A valid date is followed by Get_Cotacao_Moeda. A confirmed currency code and the
            ' currency lookup button make the same call, so each change of date or currency ends
            ' in it.
            Call Get_Cotacao_Moeda()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DO CAMPO: txt_Moeda"
    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            ' Pressing the configured search key (Variaveis.Cd_Campo_Pesq) in the currency box
            ' opens the same lookup as the button beside it.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Moeda_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = Variaveis.txt_DescCampo Then : Exit Sub : End If

            ' A numeric currency code is checked against SEL_FINANCEIRO_MOEDAS; any other text
            ' only clears the description label and the error icon.
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                ''# Verifica Moeda Digitada
                Dim TbMoeda As New ADODB.Recordset
                Dim X_Select As String

                With TbMoeda
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    X_Select = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbMoeda, X_Select)
                    X_Select = String.Empty

                    Try
                    ' An unknown code shows an error and cancels validation, so focus stays in the
                    ' box. A known code fills the description, clears the icon by passing an empty
                    ' message and runs Get_Cotacao_Moeda.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)

                        Get_Cotacao_Moeda()
                    End If
                    Finally
                    ' The Finally closes the recordset even when reading the description or
                    ' Get_Cotacao_Moeda throws, before the outer Catch reports the error.
                    Fechar_Recordset(TbMoeda)
                    End Try
                    TbMoeda = Nothing
                End With
            Else
                ' Non-numeric text, blank included, is accepted without cancelling.
                lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Moeda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            ' The "_Moeda" suffix sets this call apart from the history and international-data
            ' calls below, which set frm_Nome to the plain Me.Name.
            Variaveis.frm_Nome = Me.Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
            ' Get_Cotacao_Moeda runs once Centra_Pesquisa returns, whether or not a currency was
            ' picked.
            Call Get_Cotacao_Moeda()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DO BOTÃO: btn_AtualizarValorDaUltimaCotacao"
    ''' <summary>
    ''' Re-prices an order with the most recent quotation of its currency. The header rate is
    ''' overwritten first, then each item's local values are recomputed from its currency values
    ''' with taxes recalculated per item, and the order totals come last.
    ''' </summary>
    Private Sub btn_AtualizarValorDaUltimaCotacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AtualizarValorDaUltimaCotacao.Click
        Try
            ''# Bloqueando Registro
            If Set_Registro_Bloqueado(True, 1, TbOrdemCompra, Me) = True Then : Exit Sub : End If

            ''# Permite Atualizar
            If IsNumeric(lbl_Cod.Text) = False Then : Exit Sub : End If
            ' A loaded order code and a numeric currency code are both required; without them the
            ' click silently does nothing.
            If IsNumeric(txt_Moeda.Text) = False Then : Exit Sub : End If
            ' Only status 1 allows the update; any other status shows a warning and stops.
            If ed_Status.Text <> 1 Then
                MsgBox("Status não Permite Atualização no Valor da Cotação de Moeda!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Dim TbCotacaoMoeda_Data As New ADODB.Recordset
            Dim X_Data As String
            Dim X_Valor As String
            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Última Cotação."
            Application.DoEvents()

            With TbCotacaoMoeda_Data
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Sorting by DT_COTACAO descending puts the latest quotation in the current row
                ' once the recordset opens, and only that row's date and value are used.
                X_Data = "SELECT DT_COTACAO, VL_COTACAO FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO WHERE (CD_MOEDA = " & txt_Moeda.Text & ") ORDER BY DT_COTACAO DESC"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbCotacaoMoeda_Data, X_Data)
                X_Data = String.Empty

                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
                    Application.DoEvents()

                    ' A latest value of zero or below aborts the update, since every item value
                    ' would become zero or negative after the multiplication below.
                    If CDbl(TbCotacaoMoeda_Data.Fields("VL_COTACAO").Value) <= 0 Then
                        MsgBox("Valor da Última Cotação é Menor ou Igual a Zero!" & vbNewLine & "Atualização não pode ser Realizada", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        .Close()
                        Exit Sub
                    End If

                    ' Answering No closes the recordset and leaves the order untouched. The dialog
                    ' shows the date as dd/MM/yyyy and the value with four decimals.
                    If MsgBox(CorrigirMensagemConformeRamoAtividade("Confirma Atualizar o Valor da Cotação da Ordem de Compra?") & vbNewLine & "Data Última Cotação: " & Format(CDate(TbCotacaoMoeda_Data.Fields("DT_COTACAO").Value), "dd/MM/yyyy") & vbNewLine & "Valor Última Cotação: " & Format(CDbl(TbCotacaoMoeda_Data.Fields("VL_COTACAO").Value), "#,####0.0000"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then : .Close() : Exit Sub : End If
                    ' The rate is kept in X_Valor because the same recordset is closed and
                    ' reopened for the items below, which discards this row.
                    X_Valor = TbCotacaoMoeda_Data.Fields("VL_COTACAO").Value

                    frm_Principal.st_Status.Text = CorrigirMensagemConformeRamoAtividade("Aguarde... Atualizando Cotação da Ordem de Compra.")
                    Application.DoEvents()
                    ' CDbl turns the value into text with the machine's decimal separator, and
                    ' replacing the comma with a dot gives the SQL numeric literal: 5,2731 becomes
                    ' 5.2731.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET VL_COTACAO = " & Replace(CDbl(TbCotacaoMoeda_Data.Fields("VL_COTACAO").Value), ",", ".") & " WHERE CD_ORDEM_COMPRA = " & lbl_Cod.Text)
                    ' State 1 means the recordset is open. It must be closed before
                    ' Abrir_RecordSet reuses the object for the item query.
                    If TbCotacaoMoeda_Data.State = 1 Then : TbCotacaoMoeda_Data.Close() : End If

                    ''# Buscando Itens
                    X_Data = "SELECT CD_MATERIAL, CD_ITEM, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE (CD_ORDEM_COMPRA = " & lbl_Cod.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbCotacaoMoeda_Data, X_Data)
                    X_Data = String.Empty

                    ' The With block still refers to the same object, so .RecordCount, .EOF and
                    ' .MoveNext now act on the item rows.
                    If .RecordCount > 0 Then
                        While .EOF <> True
                            frm_Principal.st_Status.Text = CorrigirMensagemConformeRamoAtividade("Aguarde... Atualizando Cotação da Ordem de Compra.")
                            Application.DoEvents()
                            ' Each item's local values are its currency values times the rate:
                            ' with X_Valor 5.2, a VL_UNITARIO_MOEDA of 10 and a VL_TOTAL_MOEDA of
                            ' 30 give VL_UNITARIO 52 and VL_TOTAL 156. X_Valor goes back through
                            ' CDbl, which reads it under the same culture it was written in.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS SET VL_UNITARIO = " & Replace(CDbl(X_Valor) * CDbl(TbCotacaoMoeda_Data.Fields("VL_UNITARIO_MOEDA").Value), ",", ".") & ", VL_TOTAL = " & Replace(CDbl(X_Valor) * CDbl(TbCotacaoMoeda_Data.Fields("VL_TOTAL_MOEDA").Value), ",", ".") & " WHERE (CD_ORDEM_COMPRA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & TbCotacaoMoeda_Data.Fields("CD_ITEM").Value & ")")

                            frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                            Application.DoEvents()
                            ' Taxes are recalculated right after each item's values change; the
                            ' procedure receives the order, item and material codes.
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_ORDEM_COMPRA " & lbl_Cod.Text & "," & TbCotacaoMoeda_Data.Fields("CD_ITEM").Value & "," & TbCotacaoMoeda_Data.Fields("CD_MATERIAL").Value)

                            .MoveNext()
                        End While
                    End If

                    ''# Total da Ordem de Compra
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                    Application.DoEvents()
                    ' Totals run after the loop so they see every updated item and tax. They also
                    ' run when the order has no items.
                    ConexaoBd.CnBanco.Execute("SP_TOTAL_COMPRAS_ORDEM_COMPRA " & lbl_Cod.Text)
                Else
                    ' If the currency has no quotation at all, a warning is shown and nothing is
                    ' written.
                    MsgBox("Nenhuma Cotação de Moeda Localizada!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    .Close()
                    TbCotacaoMoeda_Data = Nothing
                    Exit Sub
                End If

                .Close()
                TbCotacaoMoeda_Data = Nothing
            End With

            MsgBox(CorrigirMensagemConformeRamoAtividade("VALORES DA COTAÇÃO DA ORDEM DE COMPRA ATUALIZADA COM SUCESSO!").ToUpper(), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            ' The order is reloaded through Localizar so the form shows the rate, item values and
            ' totals just written.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text : Call Localizar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DO CAMPO: txt_Documento"
    Private Sub txt_Documento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.GotFocus
        Call ComFocus(Me, txt_Documento, "Número Nota Fiscal Compra.", 0)
    End Sub

    Private Sub txt_Documento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.LostFocus
        Call SemFocus(Me, txt_Documento, 1)
    End Sub

    Private Sub txt_Documento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

#Region "EVENTOS DO BOTÃO: btn_Historico_Alteracoes"
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for a loaded order, with frm_Nome set to this form's name
        ' before Centra_Pesquisa.
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region

#Region "EVENTOS DOS CAMPOS: txt_VlOutras"
    Private Sub txt_VlOutras_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.GotFocus
        Call ComFocus(Me, txt_VlOutras, "Outros Valores.", 0)
    End Sub

    Private Sub txt_VlOutras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        ' When Verifica_Itens returns True, Handled discards the keystroke whatever the numeric
        ' filter returns. The freight ICMS rate box uses the same guard.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.LostFocus
        Call SemFocus(Me, txt_VlOutras, 1)
    End Sub

    Private Sub txt_VlOutras_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.TextChanged
        ' Any text change, typed or set in code, sets X_Alterou_Valores to True; nothing in these
        ' handlers clears it.
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlOutras_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            If txt_VlOutras.Text = Variaveis.txt_DescCampo Then : Exit Sub : End If

            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DOS CAMPOS: txt_AliquotaICMS_Conhecimento_Frete"
    Private Sub txt_AliquotaICMS_Conhecimento_Frete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.GotFocus
        Call ComFocus(Me, txt_AliquotaICMS_Conhecimento_Frete, "Aliquota de ICMS do Frete a Pagar.", 0)
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.LostFocus
        Call SemFocus(Me, txt_AliquotaICMS_Conhecimento_Frete, 1)
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.Validating
        Try
            If txt_AliquotaICMS_Conhecimento_Frete.Text = Variaveis.txt_DescCampo Then : Exit Sub : End If

            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AliquotaICMS_Conhecimento_Frete_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AliquotaICMS_Conhecimento_Frete.TextChanged
        ' Sets the same X_Alterou_Valores flag as the other-values box.
        X_Alterou_Valores = True
    End Sub
#End Region

#Region "EVENTOS DO MENU DE CONTEXTO"
    Private Sub mnu_Layout1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Layout1.Click
        Try
            ' Layout 1 simulates the configured print key instead of calling a report routine.
            ' Busca_Descricao_Tecla turns Variaveis.Cd_Imprimir into a key name, and the braces
            ' make SendKeys send it as a named key such as {F5}, so whatever handles that key on
            ' the active form runs.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub mnu_Layout2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Layout2.Click
        ' Layouts 2 and 3 call their report routines directly.
        Call Relatorio_Layout2()
    End Sub

    Private Sub btn_DadosInternacionais_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DadosInternacionais.Click
        ''# Bloqueando Registro
        If Set_Registro_Bloqueado(True, 1, TbOrdemCompra, Me) = True Then : Exit Sub : End If
        If IsNumeric(lbl_Cod.Text) = False Then : Exit Sub : End If

        Variaveis.frm_Nome = Me.Name
        Call Centra_Detalhamento(frm_Compras_Ordem_Compra_Dados_Internacionais, 4)
    End Sub

    Private Sub mnu_Layout3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Layout3.Click
        Call Relatorio_Layout3()
    End Sub
#End Region

#End Region

End Class
