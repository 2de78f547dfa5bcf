' Handles part of the quick-order form's field events. A warehouse code and an order-type code are
' looked up in the database when their fields validate. Three ICMS ST percentage fields reformat
' the form and recompute the ST unit value, and a tracking button gathers the records linked to
' the current order into one message. Each lookup reads through the shared connection CnBanco with
' a client-side ADODB recordset and is filtered by the global company code, with the warehouse
' also filtered by branch. Lookup fields follow one pattern: GotFocus shows a hint through
' ComFocus, LostFocus calls SemFocus, KeyPress filters keys, and a search key or button opens a
' search dialog after frm_Nome is set.
Imports System.Threading.Thread
Imports Mivorio.Empresarial.Utilitarios
Imports System.Text

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ' Modes passed to ComFocus: 0 plain hint, 1 lookup hint.
    Private Enum TIPO_CAMPO
        ''' <summary>
        ''' In this file MONETARIO is passed for the three ST percentage fields and NUMERICO for the
        ''' order-type and price-table code fields.
        ''' </summary>
        MONETARIO = 0
        NUMERICO = 1
    End Enum

    ''' <summary>
    ''' Validates the warehouse code against warehouses of the current company and branch that allow
    ''' selling, shows the description in lbl_Almoxarifado and, when a product is present, re-checks
    ''' stock for the chosen lot in that warehouse.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            ' The empty check runs before the txt_DescCampo comparison, so an empty field always
            ' shows the required-field error and clears the description label.
            If txt_Almoxarifado.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
                Exit Sub
            End If

            ' Text equal to txt_DescCampo skips validation entirely, leaving the label and error
            ' icon as they were.
            If txt_Almoxarifado.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Almoxarifado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim RsTemp As New ADODB.Recordset
                Dim Sql As String = ""

                With RsTemp
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report the real row count, which the
                    ' RecordCount = 0 test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO " &
                      "WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND " &
                      "(CD_EMPRESA = " & Codigo_Empresa & ") AND " &
                      "(CD_FILIAL = " & Codigo_Filial & ") AND " &
                      "(X_PERMITE_VENDER = 1)"

                ' Abrir_RecordSet receives the method and form names along with the prepared
                ' recordset and the SQL text built above.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTemp, Sql)

                Sql = String.Empty

                If RsTemp.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the Validating event keeps focus in the field until a code that
                    ' exists is entered.
                    e.Cancel = True
                Else
                    lbl_Almoxarifado.Text = RsTemp.Fields("DS_ALMOXARIFADO").Value
                    ' Only the description is needed, so the recordset is closed before the stock
                    ' check runs.
                    RsTemp.Close()

                    ' The stock check runs only when a numeric product code is present and the
                    ' X_Valida_Estoque setting is on. It then also reads txt_CME,
                    ' txt_NrQuantidade, txt_Lote and txt_Codigo.
                    If IsNumeric(txt_Produto.Text) Then
                        If X_Valida_Estoque Then
                            ' The quantity is passed as text with seven decimal places, e.g. 2.5
                            ' becomes 2.5000000 (separators follow the current culture).
                            If Verifica_Estoque_Material(CLng(txt_CME.Text), CLng(txt_Produto.Text), Codigo_Filial, Microsoft.VisualBasic.Format(CDbl(txt_NrQuantidade.Text), "#,##0.0000000"), txt_Lote.Text, txt_Almoxarifado.Text, True, False, CInt(txt_Codigo.Text), False) = False Then
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Quantidade Solicitada Indisponível no Lote.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                ' On a failed stock check the error stays on the warehouse field
                                ' and the method returns before the error is cleared below.
                                ' e.Cancel is not set, so focus may still leave.
                                Exit Sub
                            End If
                        End If
                    End If

                    ' Passing an empty message clears any error icon left from an earlier attempt.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Fechar_Recordset(RsTemp)
                RsTemp = Nothing
            Else
                ' Non-empty, non-numeric text is not looked up. The label and error are simply
                ' cleared.
                lbl_Almoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' frm_Nome is set to this form's name plus a suffix before Centra_Pesquisa is called,
            ' so the value is in place while the search runs.
            frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Pedido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Pedido.GotFocus
        ComFocus(Me, txt_Tipo_Pedido, "Código do Obra.", TIPO_CAMPO.NUMERICO)
    End Sub

    Private Sub txt_Tipo_Pedido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Pedido.LostFocus
        SemFocus(Me, txt_Tipo_Pedido, 1)
    End Sub

    Private Sub txt_Tipo_Pedido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Pedido.KeyPress
        ' The typed character code goes through Numeros and its result replaces the key, so this
        ' handler decides which characters reach the field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Pedido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Pedido.KeyDown
        Try
            'Calling PopUp Search
            Select Case e.KeyCode
                ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button.
                Case Cd_Campo_Pesq
                    btn_Tipo_Pedido_Click(sender, e)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the order-type description, accepting types of the current company and types with
    ''' no company at all.
    ''' </summary>
    Private Sub txt_Tipo_Pedido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Pedido.Validating
        Try
            If txt_Tipo_Pedido.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tipo_Pedido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim Sql As String
                Dim RsTemp As New ADODB.Recordset

                'Definindo Local do Cursor
                With RsTemp
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim SqlTemp As New StringBuilder
                SqlTemp.AppendLine("SELECT DS_TIPO_PEDIDO FROM DBO.TBL_TIPO_PEDIDO ")
                SqlTemp.AppendLine("LEFT JOIN TBL_TIPO_DOCUMENTOS ON TBL_TIPO_PEDIDO.CD_TIPO_DOCUMENTO = TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO ")
                ' The OR CD_EMPRESA IS NULL branch makes order types without a company visible to
                ' every company.
                SqlTemp.AppendLine($"WHERE CD_TIPO_PEDIDO = {txt_Tipo_Pedido.Text} AND (CD_EMPRESA = {Codigo_Empresa} OR CD_EMPRESA IS NULL)")
                Sql = SqlTemp.ToString

                ' The open is retried while Get_DeadLock returns True for the error raised. The
                ' loop ends on success or as soon as Get_DeadLock returns False.
                Do While True
                    Try
                        'Abrindo Recordset
                        RsTemp.Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch Exc As Exception
                        If Not Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Exc.Message & vbCrLf & "Comando: " & Sql) Then
                            Exit Do
                        End If
                    End Try
                Loop

                Sql = String.Empty

                If RsTemp.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "Nenhum Regisro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' An unknown code keeps focus in the field.
                    e.Cancel = True
                Else
                    lbl_Tipo_Pedido.Text = RsTemp.Fields("DS_TIPO_PEDIDO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed here directly rather than through Fechar_Recordset.
                RsTemp.Close()
                RsTemp = Nothing
            Else
                lbl_Tipo_Pedido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_Pedido_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Pedido.Click
        'Calling PopUp Search
        Try
            frm_Nome = Me.Name & "_Tipo_Pedido"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Pedido", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_PrMargem_ST_GotFocus(sender As Object, e As System.EventArgs) Handles ed_PrMargem_ST.GotFocus
        ComFocus(Me, ed_PrMargem_ST, "Percentual Margem Situação Tributária.", TIPO_CAMPO.MONETARIO)
    End Sub

    Private Sub ed_PrMargem_ST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ed_PrMargem_ST.KeyPress
        ' NumerosD receives both the key code and the active control's current text, unlike
        ' Numeros, which gets the key only.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub ed_PrMargem_ST_LostFocus(sender As Object, e As System.EventArgs) Handles ed_PrMargem_ST.LostFocus
        SemFocus(Me, ed_PrMargem_ST, 1)
    End Sub

    ''' <summary>
    ''' Each of the three ST fields validates the same way: Formata_Campos runs first, then
    ''' AtualizarValorUnitarioSt, so the recalculation sees the freshly formatted values.
    ''' </summary>
    Private Sub ed_PrMargem_ST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_PrMargem_ST.Validating
        Try
            If ed_PrMargem_ST.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

            Call AtualizarValorUnitarioSt()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_AliquotaICMS_ST_GotFocus(sender As Object, e As System.EventArgs) Handles ed_AliquotaICMS_ST.GotFocus
        ComFocus(Me, ed_AliquotaICMS_ST, "Aliquota de ICMS ST.", TIPO_CAMPO.MONETARIO)
    End Sub

    Private Sub ed_AliquotaICMS_ST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ed_AliquotaICMS_ST.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub ed_AliquotaICMS_ST_LostFocus(sender As Object, e As System.EventArgs) Handles ed_AliquotaICMS_ST.LostFocus
        SemFocus(Me, ed_AliquotaICMS_ST, 1)
    End Sub

    Private Sub ed_AliquotaICMS_ST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_AliquotaICMS_ST.Validating
        Try
            If ed_AliquotaICMS_ST.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

            Call AtualizarValorUnitarioSt()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrReducaoST_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrReducaoST.GotFocus
        ComFocus(Me, txt_PrReducaoST, "Percentual de Redução da Base de Calculo do ICMS ST.", TIPO_CAMPO.MONETARIO)
    End Sub

    Private Sub txt_PrReducaoST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrReducaoST.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrReducaoST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrReducaoST.LostFocus
        SemFocus(Me, txt_PrReducaoST, 1)
    End Sub

    Private Sub txt_PrReducaoST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrReducaoST.Validating
        Try
            If txt_PrReducaoST.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

            Call AtualizarValorUnitarioSt()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Collects, for the order in lbl_Cod, the linked sales note, other issued note, quote,
    ''' production order, requisition, load and event. Each value is read from the first row only,
    ''' and all of them are shown in one message box.
    ''' </summary>
    Private Sub btn_Rastreamento_Click(sender As Object, e As EventArgs) Handles btn_Rastreamento.Click
        Try
            ' Without a numeric order code nothing is queried.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            Dim Nota_Faturamento As String = ""
            Dim Nota_Emitida As String = ""
            Dim Orcamento As String = ""
            Dim OrdemProducao As String = ""
            Dim Requisicao As String = ""
            Dim Carga As String = ""
            Dim evento As String
            Dim detalhesRastreamento As String

            frm_Principal.st_Status.Text = "Aguarde... Buscando Nota Faturamento."
            Application.DoEvents()

            ' One recordset is reused for all six queries. It is closed between them only when its
            ' State is 1 (open), since Abrir_RecordSet is given the same object each time.
            Dim Rst As New ADODB.Recordset
            Dim Sql As String = ""

            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Besides the direct order link, notes whose CD_PEDIDOS_IMPORTADOS text holds the
            ' code as a whole number, not next to other digits, are matched as well.
            Sql = "SELECT CD_LANCAMENTO, NR_DOCUMENTO, CD_PEDIDO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")" &
                  " OR (' ' + CD_PEDIDOS_IMPORTADOS + ' ' LIKE '%[^0-9]" & lbl_Cod.Text & "[^0-9]%')"

            ' Padding with spaces lets a code at the very start or end of the list still have a
            ' non-digit on each side. For code 12, '5,12' becomes ' 5,12 ' and matches, while
            ' '112' does not.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

            Sql = String.Empty

            With Rst
                If .RecordCount > 0 Then
                    ' The document number and the entry number are combined when both are numeric.
                    ' For NR_DOCUMENTO 1520 and CD_LANCAMENTO 88 the text is "Nota Fiscal de Venda
                    ' Nr.: 1520  Lançamento em Nota de Venda Nr.: 88". With only the entry number
                    ' it starts with the "Lançamento" part.
                    If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then
                        Nota_Faturamento = "Nota Fiscal de Venda Nr.: " & .Fields("NR_DOCUMENTO").Value
                    End If

                    If Trim(Nota_Faturamento) <> "" Then
                        If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                            Nota_Faturamento = Nota_Faturamento & "  " & "Lançamento em Nota de Venda Nr.: " & .Fields("CD_LANCAMENTO").Value
                        End If
                    Else
                        If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then
                            Nota_Faturamento = "Lançamento em Nota de Venda Nr.: " & .Fields("CD_LANCAMENTO").Value
                        End If
                    End If
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Buscando Nota Emitida."
            Application.DoEvents()

            If Rst.State = 1 Then
                Rst.Close()
            End If

            Sql = "SELECT CD_NOTA, NR_DOCUMENTO FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_PEDIDO = " & lbl_Cod.Text

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

            Sql = String.Empty

            With Rst
                If .RecordCount > 0 Then
                    ' The same two-part rule as for the sales note applies here, using CD_NOTA as
                    ' the entry number.
                    If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then
                        Nota_Emitida = "Outras Notas Nr.: " & .Fields("NR_DOCUMENTO").Value
                    End If

                    If Trim(Nota_Emitida) <> "" Then
                        If IsNumeric(.Fields("CD_NOTA").Value) Then
                            Nota_Emitida = Nota_Emitida & "   " & "Lançamento Nr.: " & .Fields("CD_NOTA").Value
                        End If
                    Else
                        If IsNumeric(.Fields("CD_NOTA").Value) Then
                            Nota_Emitida = "Lançamento Nr.: " & .Fields("CD_NOTA").Value
                        End If
                    End If
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Buscando Orçamento."
            Application.DoEvents()

            If Rst.State = 1 Then
                Rst.Close()
            End If

            Sql = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_PEDIDO = " & lbl_Cod.Text

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

            Sql = String.Empty

            With Rst
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then
                        Orcamento = "Lançamento em Orçamento Nr.: " & .Fields("CD_ORCAMENTO").Value
                    End If
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Buscando Ordem de Produção."
            Application.DoEvents()

            If Rst.State = 1 Then
                Rst.Close()
            End If

            Sql = "SELECT CD_ENTRADA FROM DBO.TBL_ORDEM_PRODUCAO WHERE CD_PEDIDO = " & lbl_Cod.Text

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

            Sql = String.Empty

            With Rst
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ENTRADA").Value) Then
                        OrdemProducao = "Ordem Produção Nr.: " & .Fields("CD_ENTRADA").Value
                    End If
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Buscando Requisição."
            Application.DoEvents()

            If Rst.State = 1 Then
                Rst.Close()
            End If

            Sql = "SELECT CD_REQUISICAO FROM DBO.TBL_REQUISICAO WHERE CD_PEDIDO = " & lbl_Cod.Text

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

            Sql = String.Empty

            With Rst
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_REQUISICAO").Value) Then
                        Requisicao = "Requisição Nr.: " & .Fields("CD_REQUISICAO").Value
                    End If
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Buscando Carga."
            Application.DoEvents()

            If Rst.State = 1 Then
                Rst.Close()
            End If

            ' Loads are matched by CD_LANCAMENTO against the order code, restricted to rows with
            ' CD_ORIGEM = 2.
            Sql = "SELECT CD_CARGA FROM DBO.TBL_CARGAS_NOTAS_FISCAIS WHERE (CD_ORIGEM = 2) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

            Sql = String.Empty

            With Rst
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_CARGA").Value) Then
                        Carga = "Carga Nr.: " & .Fields("CD_CARGA").Value
                    End If
                End If
            End With

            If Rst.State = 1 Then
                Rst.Close()
            End If

            Rst = Nothing

            evento = ""
            ' The event code is read with Busca_Campo_Tabela instead of the shared recordset,
            ' filtered by CD_PEDIDO.
            evento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_EVENTO", "TBL_ENTIDADES_EVENTOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")

            If Trim(evento) <> "" Then
                evento = "Evento Nr.: " & evento
            End If

            detalhesRastreamento = ""

            ' The header is added only when at least one of the seven parts has text. An empty
            ' header then selects the "nothing found" branch below.
            If Trim(Nota_Faturamento) <> "" Or
               Trim(Nota_Emitida) <> "" Or
               Trim(Requisicao) <> "" Or
               Trim(Orcamento) <> "" Or
               Trim(OrdemProducao) <> "" Or
               Trim(Carga) <> "" Or
               Trim(evento) <> "" Then
                detalhesRastreamento = "Detalhes do Rastreamento." & vbCrLf & vbCrLf
            End If

            If Trim(detalhesRastreamento) <> "" Then
                ' Lines are appended in a fixed order (sales note, requisition, issued note,
                ' quote, production order, load, event) that differs from the query order. Empty
                ' parts are skipped.
                If Trim(Nota_Faturamento) <> "" Then
                    detalhesRastreamento = detalhesRastreamento & vbCrLf & Nota_Faturamento
                End If

                If Trim(Requisicao) <> "" Then
                    detalhesRastreamento = detalhesRastreamento & vbCrLf & Requisicao
                End If

                If Trim(Nota_Emitida) <> "" Then
                    detalhesRastreamento = detalhesRastreamento & vbCrLf & Nota_Emitida
                End If

                If Trim(Orcamento) <> "" Then
                    detalhesRastreamento = detalhesRastreamento & vbCrLf & Orcamento
                End If

                If Trim(OrdemProducao) <> "" Then
                    detalhesRastreamento = detalhesRastreamento & vbCrLf & OrdemProducao
                End If

                If Trim(Carga) <> "" Then
                    detalhesRastreamento = detalhesRastreamento & vbCrLf & Carga
                End If

                If Trim(evento) <> "" Then
                    detalhesRastreamento = detalhesRastreamento & vbCrLf & evento
                End If

                MsgBox(detalhesRastreamento, MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                ' Reached only when all seven lookups came back empty or non-numeric.
                MsgBox("NENHUM REGISTRO LOCALIZADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus
        ' The price-table field uses the NUMERICO hint mode, like the order-type field.
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", TIPO_CAMPO.NUMERICO)
    End Sub
End Class
