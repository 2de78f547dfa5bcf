' Handles part of the order form's events: tracing which documents came from the current order,
' validating and looking up the price table code, and opening linked register and search forms.
' The trace runs seven lookups in a fixed order, six through one reused ADO recordset and one
' through Busca_Campo_Tabela, builds a text line per document type and shows them together in one
' message box. Every handler reads the order and field codes straight from the form's controls and
' splices them into SQL text, so those codes must be numeric before any query runs. The link and
' search handlers talk to the forms they open only through the shared Variaveis fields, set just
' before each form is opened.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Evento utilizado para rastrear os documentos gerados a partir do Pedido.
    ''' </summary>
    Private Sub btn_Rastreamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Rastreamento.Click

        Try
            ' An order with no numeric code, such as a new one not yet saved, leaves silently with
            ' no message; the same label text is concatenated into every query below, so this
            ' check also keeps each query's WHERE clause numeric.
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Dim st_Nota_Fatura As String = ""
            Dim st_Nota_Emitida As String = ""
            Dim st_Orcamento As String = ""
            Dim st_Ordem_Producao As String = ""
            Dim st_Requisicao As String = ""
            Dim st_Carga As String = ""

            'verifica se existe nota de faturamento.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Nota Faturamento."
            ' DoEvents lets the status bar repaint with the new text before the blocking query
            ' runs; without it the user would only see the last status message.
            System.Windows.Forms.Application.DoEvents()

            ' One recordset serves all six queries in turn, so each later block must close it
            ' (State = 1 is adStateOpen) before Abrir_RecordSet opens it again with new SQL.
            Dim ADO         As Recordset = New Recordset
            Dim Sql         As String = ""
            Dim Tem_Evento  As String

            With ADO
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The order matches either directly by CD_PEDIDO or when its code appears as a
                ' whole number, not next to other digits, in the CD_PEDIDOS_IMPORTADOS text.
                Sql = String.Format("SELECT CD_LANCAMENTO, NR_DOCUMENTO, CD_PEDIDO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_PEDIDO = {0} OR (' ' + CD_PEDIDOS_IMPORTADOS + ' ' LIKE '%[^0-9]{1}[^0-9]%'))", lbl_Cod.Text, Trim(lbl_Cod.Text))
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, ADO, Sql)
                Sql = String.Empty

                ' Only the first returned row is read, since the code never moves the cursor, so
                ' an order billed on several invoices shows just one of them.
                If .RecordCount > 0 Then
                    ' When NR_DOCUMENTO is numeric the line starts with it and the entry number is
                    ' appended. For document 1500 and entry 77 the text is "Nota Fiscal de Venda
                    ' Nr.: 1500  Lançamento em Nota de Venda Nr.: 77", and a non-numeric document
                    ' leaves only the entry part.
                    If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then st_Nota_Fatura = "Nota Fiscal de Venda Nr.: " & .Fields("NR_DOCUMENTO").Value
                    If Trim(st_Nota_Fatura) <> "" Then
                        If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then st_Nota_Fatura &= "  Lançamento em Nota de Venda Nr.: " & .Fields("CD_LANCAMENTO").Value
                    Else
                        If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then st_Nota_Fatura = "Lançamento em Nota de Venda Nr.: " & .Fields("CD_LANCAMENTO").Value
                    End If
                End If

                'verifica se a nota foi emitida.
                frm_Principal.st_Status.Text = "Aguarde... Buscando Nota Emitida."
                System.Windows.Forms.Application.DoEvents()

                If .State = 1 Then .Close()
                Sql = "SELECT CD_NOTA, NR_DOCUMENTO FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_PEDIDO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, ADO, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    ' Same two-part composition as the invoice block: document number first when
                    ' numeric, then the CD_NOTA entry, or the entry alone.
                    If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then st_Nota_Emitida = "Outras Notas Nr.: " & .Fields("NR_DOCUMENTO").Value
                    If Trim(st_Nota_Emitida) <> "" Then
                        If IsNumeric(.Fields("CD_NOTA").Value) Then st_Nota_Emitida &= "   Lançamento Nr.: " & .Fields("CD_NOTA").Value
                    Else
                        If IsNumeric(.Fields("CD_NOTA").Value) Then st_Nota_Emitida = "Lançamento Nr.: " & .Fields("CD_NOTA").Value
                    End If
                End If

                'verifica se o orçamento foi emitido.
                frm_Principal.st_Status.Text = "Aguarde... Buscando Orçamento."
                System.Windows.Forms.Application.DoEvents()

                If .State = 1 Then .Close()
                Sql = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_PEDIDO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, ADO, Sql)
                Sql = String.Empty

                ' For this and the next two lookups only one numeric field is checked; a
                ' non-numeric value leaves the string empty, so that document type is left out of
                ' the message.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then st_Orcamento = "Lançamento em Orçamento Nr.: " & .Fields("CD_ORCAMENTO").Value
                End If

                'verifica se existe ordem de produção.
                frm_Principal.st_Status.Text = "Aguarde... Buscando Ordem de Produção."
                System.Windows.Forms.Application.DoEvents()

                If .State = 1 Then .Close()
                Sql = "SELECT CD_ENTRADA FROM DBO.TBL_ORDEM_PRODUCAO WHERE CD_PEDIDO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, ADO, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ENTRADA").Value) Then st_Ordem_Producao = "Ordem Produção Nr.: " & .Fields("CD_ENTRADA").Value
                End If

                'verifica se existe requisição.
                frm_Principal.st_Status.Text = "Aguarde... Buscando Requisição."
                System.Windows.Forms.Application.DoEvents()

                If .State = 1 Then .Close()
                Sql = "SELECT CD_REQUISICAO FROM DBO.TBL_REQUISICAO WHERE CD_PEDIDO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, ADO, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_REQUISICAO").Value) Then st_Requisicao = "Requisição Nr.: " & .Fields("CD_REQUISICAO").Value
                End If

                'verifica se existe carga.
                frm_Principal.st_Status.Text = "Aguarde... Buscando Carga."
                System.Windows.Forms.Application.DoEvents()

                If .State = 1 Then .Close()
                ' Unlike the other lookups, the load is found by matching the order code against
                ' CD_LANCAMENTO, limited to rows whose CD_ORIGEM is 2, not by a CD_PEDIDO column.
                Sql = "SELECT CD_CARGA FROM DBO.TBL_CARGAS_NOTAS_FISCAIS WHERE (CD_ORIGEM = 2) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, ADO, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_CARGA").Value) Then st_Carga = "Carga Nr.: " & .Fields("CD_CARGA").Value
                End If

            End With
            ' The last load query leaves the recordset open, so it is closed here after the With
            ' block.
            If ADO.State = 1 Then ADO.Close()
            ADO = Nothing

            'verifica se existe evento do Pedido.
            Tem_Evento = "" : Tem_Evento = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", "CD_EVENTO", "TBL_ENTIDADES_EVENTOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
            If Trim(Tem_Evento) <> "" Then Tem_Evento = "Evento Nr.: " & Tem_Evento

            Dim st_Mensagem As String = ""
            ' The header is added only if at least one of the seven strings holds text; the next
            ' test checks the header instead of repeating this condition.
            If (Trim(st_Nota_Fatura) <> "") Or (Trim(st_Nota_Emitida) <> "") Or (Trim(st_Requisicao) <> "") Or (Trim(st_Orcamento) <> "") Or (Trim(st_Ordem_Producao) <> "") Or (Trim(st_Carga) <> "") Or (Trim(Tem_Evento) <> "") Then
                st_Mensagem = "Detalhes do Rastreamento." & vbNewLine & vbNewLine
            End If

            If Trim(st_Mensagem) <> "" Then
                ' The display order differs from the lookup order: the requisition is listed
                ' second, right after the sales invoice.
                If Trim(st_Nota_Fatura) <> "" Then st_Mensagem &= vbNewLine & st_Nota_Fatura
                If Trim(st_Requisicao) <> "" Then st_Mensagem &= vbNewLine & st_Requisicao
                If Trim(st_Nota_Emitida) <> "" Then st_Mensagem &= vbNewLine & st_Nota_Emitida
                If Trim(st_Orcamento) <> "" Then st_Mensagem &= vbNewLine & st_Orcamento
                If Trim(st_Ordem_Producao) <> "" Then st_Mensagem &= vbNewLine & st_Ordem_Producao
                If Trim(st_Carga) <> "" Then st_Mensagem &= vbNewLine & st_Carga
                If Trim(Tem_Evento) <> "" Then st_Mensagem &= vbNewLine & Tem_Evento

                MsgBox(st_Mensagem, MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                ' Reached only when all seven lookups came back empty or non-numeric.
                MsgBox("NENHUM REGISTRO LOCALIZADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            ' Any failure in the lookups ends the trace with no partial message; the error and
            ' this method's name go to Trata_Erros.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq does the same as clicking the search button
            ' beside the box.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tabela_Preco_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        ' Each typed character is swapped for the character Numeros returns for its code, so
        ' whatever Numeros maps a key to is what the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating

        Try

            ' A box still showing Variaveis.txt_DescCampo skips validation, so leaving it
            ' untouched neither queries nor flags an error.
            If txt_Tabela_Preco.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tabela_Preco.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                System.Windows.Forms.Application.DoEvents()

                Dim ADO As Recordset = New Recordset
                Dim Sql As String

                With ADO
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only active tables (X_ATIVO = 1) are accepted, so an inactive code gets the
                    ' same "no record" error as an unknown one.
                    Sql = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, ADO, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the box until a valid
                        ' code is entered or the text becomes non-numeric.
                        e.Cancel = True
                    Else
                        lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                ADO = Nothing
            Else
                ' Empty or non-numeric text clears both the description and any error icon, so the
                ' field may be left blank.
                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Tabela_Preco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tabela_Preco.Click

        Try

            ' The first 17 characters of the form name tell the search form who called it; for
            ' frm_Pedidos, which is 11 characters long, Mid returns the whole name.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 17)
            Call Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub lkb_Filial_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        ' All link handlers follow one pattern: mark the call as coming from a register link, pass
        ' the code only when numeric, then open the register form as an MDI child of
        ' frm_Principal. A non-numeric box does not clear Variaveis.Codigo_Pesquisado, so any
        ' value left there from an earlier call is still passed on.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(ed_Filial.Text) = True Then Variaveis.Codigo_Pesquisado = ed_Filial.Text
        Call CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    Private Sub lkb_Vendedor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Vendedor.Text
        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    Private Sub lkb_Carteira_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Carteira.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Carteira.Text
        Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub lkb_Moeda_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Moeda.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Moeda.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Moeda.Text
        Call CentraMDIFilho(frm_Principal, frm_Financeiro_Moedas, 0)
    End Sub

    Private Sub lkb_Indicador_Venda_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Indicador_Venda.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        ' The sales indicator link opens the same frm_Vendedor form as the salesperson link, using
        ' the indicator's code.
        If IsNumeric(txt_Vendedor_Indicador_Venda.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Vendedor_Indicador_Venda.Text
        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    Private Sub lkb_Tipo_Pedido_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Tipo_Pedido.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Tipo_Pedido.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Tipo_Pedido.Text
        Call CentraMDIFilho(frm_Principal, frm_Tipo_Pedido, 0)
    End Sub

    Private Sub lkb_Transportador_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Transportador.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Transportador.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Transportador.Text
        Call CentraMDIFilho(frm_Principal, frm_Transportador, 0)
    End Sub

    Private Sub lkb_Obra_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Obra.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Obra.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Obra.Text
        Call CentraMDIFilho(frm_Principal, frm_Obras, 0)
    End Sub

    Private Sub lkb_Tabela_Preco_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Tabela_Preco.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        ' Only this link also records the calling form's name in Variaveis.frm_Chamou before
        ' opening the price table form.
        Variaveis.frm_Chamou = Me.Name
        If IsNumeric(txt_Tabela_Preco.Text) Then Variaveis.Codigo_Pesquisado = txt_Tabela_Preco.Text
        Call CentraMDIFilho(frm_Principal, frm_Tabela_Precos, 0)
    End Sub

    Private Sub lkb_Veiculo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Veiculo.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Veiculo.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Veiculo.Text
        Call CentraMDIFilho(frm_Principal, frm_Transportador_Veiculos, 0)
    End Sub

    Private Sub btn_Mensagens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Mensagens.Click
        Try
            ' The suffix is added to the form name, so a form named frm_Pedidos passes
            ' "frm_Pedidos_Mensagens_Pedidos" to the standard search form.
            Variaveis.frm_Nome = Me.Name & "_Mensagens_Pedidos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
