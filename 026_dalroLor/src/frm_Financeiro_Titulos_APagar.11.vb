' Handles the foreign-currency side of a payable-title form: it looks up a currency code, keeps
' the local title value equal to the value in currency times the exchange rate, and rewrites
' stored title and installment values when the rate changes. Validating handlers query the
' database through Abrir_RecordSet on CnBanco, show results in labels and flag errors with
' Provider_Erro. The two rate buttons send UPDATE statements straight to CnBanco and then reload
' the record through Localizar. Handlers wrap their work in Try and pass any exception, with the
' method name, to Trata_Erros, and the Rotinas functions answer yes/no or code questions about the
' current record over the same connection.
Imports System.ComponentModel

Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits Form


    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating

        Try
            ' When the text equals Variaveis.txt_DescCampo the handler leaves at once, so neither
            ' the lookup nor Get_Cotacao_Moeda runs on that path.
            If txt_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Only numeric text is queried; any other text, including an empty box, clears the
            ' description label and the error icon without cancelling, so the field may be left
            ' blank.
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                ' DoEvents lets the status bar repaint before the blocking query starts.
                Application.DoEvents()

                Dim Cmd As String = ""
                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is appended to the SQL without quotes, which relies on the
                    ' IsNumeric check above.
                    Cmd = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Cmd)
                    Cmd = String.Empty
                    ' An unknown code sets e.Cancel, so focus stays in the textbox until a valid
                    ' code is typed or the field is cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Moeda com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        ' Passing an empty message removes any error icon left by an earlier
                        ' failed lookup.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)

                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' This runs after both branches, including after a failed lookup, so the rate is
            ' fetched whenever validation gets this far.
            Get_Cotacao_Moeda()

        Catch Err As Exception
            Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click

        Try
            ' Variaveis.frm_Nome is set to the form name plus "_Moeda" before the shared search
            ' form is opened for the currency form; the rate is then refreshed the same way as
            ' after typing a code.
            Variaveis.frm_Nome = Me.Name & "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
            Get_Cotacao_Moeda()

        Catch Err As Exception
            Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_VlCotacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.GotFocus
        ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub
    Private Sub txt_VlCotacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' NumerosD receives the typed key code and the active control's current text, and the code
        ' it returns replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCotacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.LostFocus
        SemFocus(Me, txt_VlCotacao, 1)
    End Sub
    Private Sub txt_VlCotacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCotacao.Validating

        Try
            If txt_VlCotacao.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Formata_Campos is called before the product and again after it, so the newly written
            ' txt_VlTitulo is formatted too.
            Formata_Campos()

            If IsNumeric(txt_VlTitulo_Moeda.Text) Then
                ' Late binding converts both texts to Double, e.g. 100 in currency at rate 5.25
                ' gives 525; a non-numeric rate makes the conversion throw, which lands in the
                ' Catch below.
                txt_VlTitulo.Text = txt_VlTitulo_Moeda.Text * txt_VlCotacao.Text
            End If

            Formata_Campos()

        Catch Err As Exception
            Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change-log search opens only for a record that already has a numeric code.
        If IsNumeric(txt_Codigo.Text) Then
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub


    Private Sub btn_AtualizarValorDaUltimaCotacao_Click(sender As Object, e As EventArgs) Handles btn_AtualizarValorDaUltimaCotacao.Click
        Try
            ' Both the saved record code in lbl_Cod and a numeric currency code are needed;
            ' otherwise the button does nothing.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub


            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Última Cotação."
            Application.DoEvents()

            Dim Valor_Cotacao As String
            Dim Cmd As String = ""
            Dim Rst As New ADODB.Recordset
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Rows are sorted newest first, so the first row read is the latest rate for the
                ' currency.
                Cmd = "SELECT DT_COTACAO, VL_COTACAO FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO WHERE (CD_MOEDA = " & txt_Moeda.Text & ") ORDER BY DT_COTACAO DESC"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Cmd)
                Cmd = String.Empty
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
                    Application.DoEvents()

                    ' A latest rate of zero or less stops the update with a message, closing the
                    ' recordset before leaving.
                    If Not CDbl(.Fields("VL_COTACAO").Value) > 0 Then MsgBox("Valor da Última Cotação é Menor ou Igual a Zero!" & vbNewLine & "Atualização não pode ser Realizada", MsgBoxStyle.Exclamation, My.Application.Info.Title) : Rst.Close() : Exit Sub


                    ' The user sees the latest date and rate before anything is written; answering
                    ' No closes the recordset and leaves with no change.
                    If MsgBox("Confirma Atualizar o Valor da Cotação do Título a Pagar?" & vbNewLine & "Data Última Cotação: " & Format(CDate(.Fields("DT_COTACAO").Value), "dd/MM/yyyy") & vbNewLine & "Valor Última Cotação: " & Format(CDbl(.Fields("VL_COTACAO").Value), "#,####0.0000"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                        .Close()
                        Exit Sub
                    End If

                    ' The rate is copied out before the same recordset is reused for the
                    ' installment query.
                    Valor_Cotacao = .Fields("VL_COTACAO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação do Título a Pagar."
                    Application.DoEvents()

                    ' CDbl followed by Replace turns a comma decimal into a dot for SQL, e.g.
                    ' "5,25" becomes 5.25. VL_TITULO is recomputed in the database from
                    ' VL_TITULO_MOEDA, not from the form fields.
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR SET VL_COTACAO = " & Replace(CDbl(Valor_Cotacao), ",", ".") & ", VL_TITULO = VL_TITULO_MOEDA * " & Replace(CDbl(Valor_Cotacao), ",", ".") & " WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Parcelas Financeiras."
                    Application.DoEvents()

                    ' State 1 is the open state; the recordset is closed so it can be reopened
                    ' with the installment query.
                    If Rst.State = 1 Then
                        Rst.Close()
                    End If
                    ' Only installments with VL_SALDO above zero are repriced; installments with
                    ' no balance keep their stored values.
                    Cmd = "SELECT NR_PARCELA, VL_PARCELA, VL_PARCELA_MOEDA FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ") AND (VL_SALDO > 0)"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Cmd)
                    Cmd = String.Empty
                    If .RecordCount > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados das Parcelas Financeiras."
                        Application.DoEvents()

                        ' One UPDATE per installment, keyed by CD_LANCAMENTO and NR_PARCELA, sets
                        ' VL_PARCELA from that row's VL_PARCELA_MOEDA times the same rate; e.g.
                        ' 200 at 5.25 becomes 1050.
                        Do While Not Rst.EOF

                            ' ATUALIZA PARCELAS DO NOVO TITULO 
                            '-----------------------------------
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS SET VL_PARCELA = VL_PARCELA_MOEDA * " & Replace(CDbl(Valor_Cotacao), ",", ".") & " WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " AND NR_PARCELA = " & .Fields("NR_PARCELA").Value)

                            .MoveNext()
                        Loop
                    End If

                Else
                    ' With no rate rows for the currency, nothing is written and the handler
                    ' leaves after the message.
                    MsgBox("Nenhuma Cotação de Moeda Localizada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    Rst = Nothing
                    Exit Sub
                End If
                .Close()
            End With
            Rst = Nothing

            '---------------------------------------
            MsgBox("VALORES DA COTAÇÃO DO TÍTULO ATUALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            '---------------------------------------

            '
            '--RE_LOCALIZA e APRESENTA REGISTRO APOS A INCLUSAO
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            ' Setting Codigo_Pesquisado to the saved code before Localizar names the record to
            ' reload, so the form shows the values just written.
            Localizar()

        Catch Err As Exception
            Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_VlTitulo_Moeda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlTitulo_Moeda.GotFocus
        ComFocus(Me, txt_VlTitulo_Moeda, "Valor do Título em Moeda.", 0)
    End Sub
    Private Sub txt_VlTitulo_Moeda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTitulo_Moeda.KeyPress
        ' For an entry flagged by X_Nota_Compra the user is warned and the key is marked handled;
        ' the character still passes through NumerosD below.
        If X_Nota_Compra = True Then
            MsgBox("Lançamento Gerado Automático Através de Emissão de Nota Fiscal de Compra!" & vbNewLine & "Impossível Alterar as Informações do Campo Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            e.Handled = True
        End If
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlTitulo_Moeda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlTitulo_Moeda.LostFocus
        SemFocus(Me, txt_VlTitulo_Moeda, 1)
    End Sub
    Private Sub txt_VlTitulo_Moeda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlTitulo_Moeda.Validating

        Try
            If txt_VlTitulo_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_VlTitulo_Moeda.Text) Then
                ' Same product as in the rate handler, but Formata_Campos runs only after it here.
                txt_VlTitulo.Text = txt_VlTitulo_Moeda.Text * txt_VlCotacao.Text
            End If

            Formata_Campos()

        Catch Err As Exception
            Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_RecalcularCotacaoMoeda_Click(sender As Object, e As System.EventArgs) Handles btn_RecalcularCotacaoMoeda.Click


        Try
            ' Unlike the button above, this one uses the rate typed in the form, so it needs a
            ' saved record, a numeric currency and a numeric rate above zero, and otherwise does
            ' nothing.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub
            If Not IsNumeric(txt_VlCotacao.Text) Then Exit Sub
            If Not CDbl(txt_VlCotacao.Text) > 0 Then Exit Sub


            Dim Valor_Cotacao As String
            Dim Cmd As String = ""
            Dim Rst As New ADODB.Recordset
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient


                ' The confirmation shows only the typed rate; answering No leaves before any write
                ' and before the recordset is opened.
                If MsgBox("Confirma Atualizar o Valor da Cotação do Título a Pagar?" & vbNewLine & "Valor Última Cotação: " & Format(CDbl(txt_VlCotacao.Text), "#,####0.0000"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' The typed text is kept as the rate and converted with CDbl and Replace in each
                ' SQL statement below.
                Valor_Cotacao = txt_VlCotacao.Text

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação do Título a Pagar."
                Application.DoEvents()

                ' The title row gets the typed rate, and VL_TITULO is recomputed in the database
                ' as VL_TITULO_MOEDA times that rate.
                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR SET VL_COTACAO = " & Replace(CDbl(Valor_Cotacao), ",", ".") & ", VL_TITULO = VL_TITULO_MOEDA * " & Replace(CDbl(Valor_Cotacao), ",", ".") & " WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Parcelas Financeiras."
                Application.DoEvents()

                ' BUSCAR PARCELAS DO TITULO ATUAL
                '-----------------------------------
                Cmd = "SELECT NR_PARCELA, VL_PARCELA, VL_PARCELA_MOEDA FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ") AND (VL_SALDO > 0)"
                ' The same installment filter applies here: only rows with a remaining balance are
                ' read and repriced.
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Cmd)
                Cmd = String.Empty
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados das Parcelas Financeiras."
                    Application.DoEvents()

                    Do While Not Rst.EOF

                        ' ATUALIZA PARCELAS DO NOVO TITULO 
                        '-----------------------------------
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS SET VL_PARCELA = VL_PARCELA_MOEDA * " & Replace(CDbl(Valor_Cotacao), ",", ".") & " WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " AND NR_PARCELA = " & .Fields("NR_PARCELA").Value)

                        .MoveNext()
                    Loop
                End If
                ' The recordset is closed whether or not any installment rows were found.
                .Close()
            End With
            Rst = Nothing


            '---------------------------------------
            MsgBox("VALORES DA COTAÇÃO DO TÍTULO ATUALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            '---------------------------------------

            '
            '--RE_LOCALIZA e APRESENTA REGISTRO APOS A INCLUSAO
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()

        Catch Err As Exception
            Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


    Private Sub btn_Copiar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub

#Region "Rotinas"

    ''' <summary>
    ''' Returns True only for an existing record whose stored VL_TITULO is numeric and differs from
    ''' txt_VlTitulo. A new record, a missing row, a non-numeric stored value or an exception leaves
    ''' the default False.
    ''' </summary>
    Private Function Verifica_Desdobramento_Custo() As Boolean
        Try
            Verifica_Desdobramento_Custo = False
            ' Verifica se o Título teve o Seu Valor Alterado, em tal situação, o Desdobramento deve ser Revisto.

            ' Verifica se é Alteração
            '--------------------------
            If IsNumeric(txt_Codigo.Text) Then

                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim Cmd As String
                    If .State = 1 Then
                        .Close()
                    End If
                    Cmd = "SELECT VL_TITULO FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_LANCAMENTO = " & txt_Codigo.Text & ")"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Cmd)
                    Cmd = String.Empty
                    If .RecordCount > 0 Then
                        If IsNumeric(.Fields("VL_TITULO").Value) Then
                            ' CDbl on an empty or non-numeric txt_VlTitulo throws before the
                            ' result is set, so the Catch path returns False.
                            If .Fields("VL_TITULO").Value <> CDbl(txt_VlTitulo.Text) Then
                                Verifica_Desdobramento_Custo = True
                            End If
                        End If
                    End If
                    .Close()
                End With
            End If

        Catch Err As Exception
            Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Looks up the payment form whose code is in txt_FrPagto and returns True when its
    ''' CD_TIPO_PAGAMENTO is 0, False for any other type.
    ''' </summary>
    Public Function Verifica_Forma_Pagamento(ByVal Cd_Forma_Pagamento As Long) As Boolean

        Verifica_Forma_Pagamento = False
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
            Application.DoEvents()

            Dim Cmd As String = ""
            Dim Rst As New ADODB.Recordset
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' CLng on the textbox throws on non-numeric text, which goes to the Catch and
                ' leaves the result False.
                Cmd = "SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text)
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Cmd)
                Cmd = String.Empty
                ' The first row is read without checking RecordCount; with no matching row the
                ' field access throws, and the Catch leaves the result False with the status text
                ' not reset.
                If .Fields("CD_TIPO_PAGAMENTO").Value = 0 Then
                    Verifica_Forma_Pagamento = True
                Else
                    Verifica_Forma_Pagamento = False
                End If

                .Close()
            End With
            Rst = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception
            Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Returns the CD_LANCAMENTO of an installment row for the code in lbl_Cod, which is that same
    ''' code when installments exist and 0 when none do. An exception also yields 0, since nothing
    ''' is assigned to the function on that path.
    ''' </summary>
    Private Function Documento_Verifica_Parcela() As Long

        Dim Codigo As Long = 0
        Try

            Dim Rst As New ADODB.Recordset
            Dim Cmd As String = ""

            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Only the existence of a row matters; the query filters on the code it returns,
                ' so the value read equals lbl_Cod.
                Cmd = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Cmd)
                Cmd = String.Empty
                If .RecordCount = 0 Then
                    Codigo = 0
                Else
                    Codigo = .Fields("CD_LANCAMENTO").Value
                End If
                .Close()

            End With
            Rst = Nothing

            Documento_Verifica_Parcela = Codigo

        Catch Err As Exception
            Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Function
        End Try
    End Function
#End Region


End Class
