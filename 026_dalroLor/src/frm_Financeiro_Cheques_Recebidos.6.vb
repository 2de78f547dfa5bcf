' Handles the per-field events of the received-cheque form: focus enter and leave hooks, keystroke
' filtering, Validating checks and lookup buttons. The code fields (seller, place, central-bank
' code, sales invoice) follow one pattern. KeyPress restricts input, and the key held in
' Cd_Campo_Pesq is routed from KeyDown to the matching button. Validating then runs a client-side
' ADODB query on CnBanco to fill a description label, or flags the field through the main form's
' ErrorProvider. The button handlers set the shared frm_Nome before opening a search form, and
' Enter in the observations box triggers Gravar(0). Every Try block reports failures through
' Trata_Erros with the handler's own name.
Imports ADODB
Imports System.ComponentModel
Partial Public Class frm_Financeiro_Cheques_Recebidos
    Inherits System.Windows.Forms.Form

#Region "[ Eventos Componentes ]"
#Region "[ Valor do Cheque ]"
    Private Sub txt_VlCheque_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlCheque.LostFocus
        Try
            ' Unlike the other LostFocus handlers here, this one is wrapped in a Try, so a failure
            ' inside SemFocus is reported through Trata_Erros instead of leaving the event.
            Call SemFocus(Me, txt_VlCheque, 1)
        Catch ex As Exception
            ' GetCurrentMethod.Name yields the running handler's name, for example
            ' "txt_VlCheque_LostFocus", so the report names the event that failed; every catch
            ' block in this file builds its message the same way.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Never cancels, so the value field can always be left. Formata_Campos runs first so that
    ''' NumeroToExtenso reads the text as Formata_Campos left it, and the written-out amount is
    ''' rebuilt on every validation.
    ''' </summary>
    Private Sub txt_VlCheque_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCheque.Validating
        Try
            ' When the text equals txt_DescCampo the handler returns before formatting, leaving
            ' the extenso label and the error mark as they were.
            If txt_VlCheque.Text = txt_DescCampo Then
                Exit Sub
            End If

            'Formata os Campos
            Call Formata_Campos()

            'Atualiza o Valor por Extenso
            lbl_ValorExtenso.Text = NumeroToExtenso(txt_VlCheque.Text)

            ' The error mark is set with an empty message on every pass that gets this far,
            ' whatever value the field ended up with.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlCheque, String.Empty, ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "[ Observações Gerais ]"
    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' SuppressKeyPress keeps Enter from also reaching KeyPress, so the key does not
                ' insert a line break into the box.
                e.SuppressKeyPress = True

                ' When lbl_Cod holds no number, Gravar(0) runs straight away with no confirmation;
                ' the recheck afterwards ends the handler if the save still left lbl_Cod without a
                ' numeric value.
                If IsNumeric(lbl_Cod.Text) = False Then
                    Call Gravar(0)
                    If IsNumeric(lbl_Cod.Text) = False Then
                        Exit Sub
                    End If
                Else
                    ' When lbl_Cod already holds a number, saving requires the X_ALTERAR field of
                    ' the current TbPermissoes row to be True and btn_Editar to be disabled; only
                    ' then is the user asked, and answering No leaves the record unsaved.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "[ Nome do Emissor ]"
    Private Sub txt_Emissor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Emissor.GotFocus
        Call ComFocus(Me, txt_Emissor, "Cheque Nominal.", 0)
    End Sub

    Private Sub txt_Emissor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Emissor.LostFocus
        Call SemFocus(Me, txt_Emissor, 1)
    End Sub

    ''' <summary>
    ''' The typed character is replaced by the result of Letras, so which keys the nominal field
    ''' accepts is decided there, with False as its second argument.
    ''' </summary>
    Private Sub txt_Emissor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Emissor.KeyPress
        'Chama rotina de validação de letras
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region

#Region "[ Data de Lançamento Contábil ]"
    Private Sub txt_DtBomPara_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtBomPara.GotFocus
        Call ComFocus(Me, txt_DtBomPara, "Data de Lançamento Contábil.", 0)
    End Sub

    Private Sub txt_DtBomPara_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtBomPara.LostFocus
        Call SemFocus(Me, txt_DtBomPara, 1)
    End Sub

    ''' <summary>
    ''' The character is turned into its code, passed through Numeros and converted back, and the
    ''' returned value replaces the keystroke; the date, seller, place, Bacen, invoice and carteira
    ''' fields all use this same filter.
    ''' </summary>
    Private Sub txt_DtBomPara_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtBomPara.KeyPress
        'Validação dos Caracteres Digitados pelo Usuário
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date sets the error but does not cancel, so focus may still leave; a non-empty date
    ''' that Format_Data rejects cancels and keeps focus in the field.
    ''' </summary>
    Private Sub txt_DtBomPara_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtBomPara.Validating
        Try
            If txt_DtBomPara.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtBomPara, "A Data de Bom Para é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' Text made only of spaces passes the empty test above but fails this one, so it
                ' gets neither the error mark nor a call to Format_Data.
                If Trim(txt_DtBomPara.Text) <> "" Then
                    ' Format_Data receives the textbox as well as its text, and its Boolean result
                    ' alone decides whether leaving the field is cancelled.
                    If Format_Data(txt_DtBomPara, txt_DtBomPara.Text) = False Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "[ Número do Documento ]"
    Private Sub txt_Documento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Documento.Validating
        Try
            If txt_Documento.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Blank or whitespace-only text sets the error and anything else clears it; the
            ' handler never cancels, so focus can leave an empty document number.
            If Trim(txt_Documento.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, String.Empty, ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "[ Código do Vendedor : ]"
    Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same seller search as the button,
            ' with the key event args passed along as the click args.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Vendedor_Click(sender, e)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        'Validação dos Caracteres Digitados pelo Usuário
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Numeric input is looked up in TBL_ENTIDADES, restricted to rows with X_VENDEDOR = 1 plus
    ''' whatever clause Get_Filtro_Entidade_Filial(Me) appends. A miss cancels the leave and a hit
    ''' fills lbl_Vendedor. Non-numeric input, including empty text, clears both the label and the
    ''' error, so the seller may be left blank.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            Dim Sql As String

            If txt_Vendedor.Text = txt_DescCampo Then
                Exit Sub
            End If

            'Se o Contéudo do Campo for Numérico, Procura o Nome do Vendedor
            If IsNumeric(txt_Vendedor.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status text repaint before the query runs on the UI thread.
                Call System.Windows.Forms.Application.DoEvents()

                Dim Query As New ADODB.Recordset

                With Query
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count once the
                    ' recordset is open; a server-side forward-only cursor would report -1 and
                    ' break the zero test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The typed digits are concatenated straight into the WHERE clause, and only the
                ' IsNumeric test above keeps non-numeric text off this path; code 15 gives "...
                ' WHERE CD_ENTIDADE = 15 AND X_VENDEDOR = 1" followed by the filial clause.
                Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" &
                      Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Query, Sql)
                Sql = String.Empty

                If Query.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling holds focus in the field until a matching code is typed or the
                    ' text is made non-numeric.
                    e.Cancel = True
                Else
                    ' Only the first row's DS_ENTIDADE is shown; the code field keeps exactly what
                    ' was typed.
                    lbl_Vendedor.Text = Query.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, String.Empty, ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed on both the miss and the hit branch before the reference
                ' is dropped.
                Query.Close()
                Query = Nothing
            Else
                lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, String.Empty, ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set before the search form opens; the "_Vendedor" suffix gives this caller a
    ''' different value from btn_Praca_Click and btn_Bacen_Click, which store the bare form name.
    ''' </summary>
    Private Sub btn_Vendedor_Click(sender As Object, e As System.EventArgs) Handles btn_Vendedor.Click
        Try

            'Define de onde será chamado o campo
            frm_Nome = Me.Name + "_Vendedor"

            'Chama tela de Pesquisas
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "[ Código da Praça : ]"
    Private Sub txt_Praca_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Praca.GotFocus
        Call ComFocus(Me, txt_Praca, "Código da Praça.", 1)
    End Sub

    Private Sub txt_Praca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Praca.LostFocus
        Call SemFocus(Me, txt_Praca, 1)
    End Sub

    Private Sub txt_Praca_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Praca.KeyDown
        Try
            ' Same routing as the seller field: the key held in Cd_Campo_Pesq opens the city
            ' search through btn_Praca_Click.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Praca_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Praca_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Praca.KeyPress
        'Validação dos Caracteres Digitados pelo Usuário
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup shape as the seller field, but against TBL_ENDERECO_CIDADES by CD_CIDADE with no
    ''' extra filter; blank or non-numeric text clears the label and the error.
    ''' </summary>
    Private Sub txt_Praca_Validating(sender As Object, e As CancelEventArgs) Handles txt_Praca.Validating
        Try
            Dim Sql As String

            If txt_Praca.Text = txt_DescCampo Then
                Exit Sub
            End If

            'Se o Contéudo do Campo for Numérico, Procura o Nome da Praça
            If IsNumeric(txt_Praca.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Praça."
                Call System.Windows.Forms.Application.DoEvents()

                Dim Query As New ADODB.Recordset

                With Query
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Praca.Text

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Query, Sql)
                Sql = String.Empty

                If Query.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Praca, "Nenhuma Cidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label joins city and state with a slash, so DS_CIDADE "Campinas" and
                    ' DS_UF "SP" give "Campinas/SP".
                    lbl_Praca.Text = Query.Fields("DS_CIDADE").Value & "/" & Query.Fields("DS_UF").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Praca, String.Empty, ErrorIconAlignment.MiddleLeft)
                End If

                Query.Close()
                Query = Nothing
            Else
                lbl_Praca.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Praca, String.Empty, ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the bare form name in frm_Nome, unlike the seller button, then opens the city search.
    ''' </summary>
    Private Sub btn_Praca_Click(sender As Object, e As System.EventArgs) Handles btn_Praca.Click
        Try

            'Define de onde será chamado o campo
            frm_Nome = Me.Name

            'Chama tela de Pesquisas
            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "[ Código do Banco Central:   ]"
    Private Sub txt_Bacen_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Bacen.GotFocus
        Call ComFocus(Me, txt_Bacen, "Código do Banco Central.", 1)
    End Sub

    Private Sub txt_Bacen_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Bacen.LostFocus
        Call SemFocus(Me, txt_Bacen, 1)
    End Sub

    Private Sub txt_Bacen_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Bacen.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Bacen_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Bacen_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bacen.KeyPress
        'Validação dos Caracteres Digitados pelo Usuário
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike the seller and place fields, the Bacen code is required. Empty text sets the error
    ''' without cancelling, and non-numeric text sets the same error and clears lbl_Bacen. Only a
    ''' lookup that finds no row cancels the leave.
    ''' </summary>
    Private Sub txt_Bacen_Validating(sender As Object, e As CancelEventArgs) Handles txt_Bacen.Validating
        Try
            Dim Sql As String

            ' The empty test runs before the txt_DescCampo comparison, so an empty field is
            ' flagged even if txt_DescCampo is itself empty.
            If txt_Bacen.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Código do Bacen é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Bacen.Text = txt_DescCampo Then
                Exit Sub
            End If

            'Campo Já Preenchido com o Código Interno e Não Alterado pelo Usuário
            If txt_Bacen.Modified = False AndAlso lbl_Bacen.Text <> "" Then
                Exit Sub
            End If

            'Se o Contéudo do Campo for Numérico, Procura o Nome do Banco
            If IsNumeric(txt_Bacen.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Bacen."
                Call System.Windows.Forms.Application.DoEvents()

                Dim Query As New ADODB.Recordset

                With Query
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' NR_BANCO is compared as quoted text, unlike the numeric comparisons in the other
                ' lookups, so typed leading zeros take part in the match and "001" and "1" are
                ' different keys.
                Sql = "SELECT CD_BACEN, DS_BANCO, NR_BANCO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_BACEN WHERE NR_BANCO = '" & txt_Bacen.Text &
                      "'"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Query, Sql)
                Sql = String.Empty

                If Query.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Replaces the typed bank number with the row's CD_BACEN while the label shows
                    ' NR_BANCO and DS_BANCO joined by " - "; typing 1 for a row with NR_BANCO '1'
                    ' and CD_BACEN 7 leaves 7 in the field.
                    txt_Bacen.Text = Query.Fields("CD_BACEN").Value
                    lbl_Bacen.Text = Query.Fields("NR_BANCO").Value & " - " & Query.Fields("DS_BANCO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, String.Empty, ErrorIconAlignment.MiddleLeft)
                End If

                Query.Close()
                Query = Nothing
            Else
                lbl_Bacen.Text = ""
                ' Non-numeric text is treated like an empty field: the label is cleared and the
                ' required-field error is set, but leaving is not cancelled.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Código do Bacen é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Bacen search with an empty string as the second argument, where the other searches
    ''' in this file pass a form name.
    ''' </summary>
    Private Sub btn_Bacen_Click(sender As Object, e As System.EventArgs) Handles btn_Bacen.Click
        Try
            'Define de onde será chamado o campo
            frm_Nome = Me.Name

            'Chama tela de Pesquisas
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente_Bacen, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "[ Número da NF-e de Venda ]"
    Private Sub txt_NFVenda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NFVenda.GotFocus
        Call ComFocus(Me, txt_NFVenda, "Número da Nota Fiscal - Venda.", 0)
    End Sub

    Private Sub txt_NFVenda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NFVenda.LostFocus
        Call SemFocus(Me, txt_NFVenda, 1)
    End Sub

    Private Sub txt_NFVenda_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_NFVenda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_NFVenda_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NFVenda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NFVenda.KeyPress
        'Validação dos Caracteres Digitados pelo Usuário
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Typed digits are an invoice number; on a single match the field is rewritten to
    ''' CD_LANCAMENTO, and the Modified test below then skips re-querying that internal code, as in
    ''' the Bacen field.
    ''' </summary>
    Private Sub txt_NFVenda_Validating(sender As Object, e As CancelEventArgs) Handles txt_NFVenda.Validating
        Try
            If txt_NFVenda.Text = txt_DescCampo Then
                Exit Sub
            End If

            'Campo Já Preenchido com o Código Interno e Não Alterado pelo Usuário
            If txt_NFVenda.Modified = False AndAlso lbl_NFVenda.Text <> "" Then
                Exit Sub
            End If

            If IsNumeric(txt_NFVenda.Text) = True Then

                'Se a Filial Não Estiver Preenchida, Trabalha Com a Filial Logada
                If IsNumeric(txt_Filial.Text) = False Then
                    ' Fills txt_Filial with Codigo_Filial when it holds no number, so the query
                    ' always has a branch value and the default stays visible on the form
                    ' afterwards.
                    txt_Filial.Text = Codigo_Filial
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal de Venda."
                Call System.Windows.Forms.Application.DoEvents()

                Dim Query As New ADODB.Recordset
                Dim Sql As String = ""

                With Query
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                'Pesquisa a Nota Fiscal de Venda
                Sql = "SELECT CD_LANCAMENTO, NR_DOCUMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE NR_DOCUMENTO = " &
                      txt_NFVenda.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & txt_Filial.Text

                ' The query matches NR_DOCUMENTO within Codigo_Empresa and the branch in
                ' txt_Filial; invoice 1234, company 1 and branch 2 give "... WHERE NR_DOCUMENTO =
                ' 1234 AND CD_EMPRESA = 1 AND CD_FILIAL = 2".
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Query, Sql)
                Sql = String.Empty

                If Query.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFVenda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' When more than one row shares the number and branch, the invoice search
                    ' opens with frm_Nome suffixed "_Documento_NF" so the user can pick one;
                    ' leaving is not cancelled, and the field and label keep their current values.
                    If Query.RecordCount > 1 Then
                        'Chama tela de Pesquisas para a Usuário Selecionar o Documento Correto
                        frm_Nome = Me.Name + "_Documento_NF"
                        Call Centra_Pesquisa(frm_PesqNotas_Faturamento, "frm_Notas_Faturamento", False, False)
                    Else
                        txt_NFVenda.Text = Query.Fields("CD_LANCAMENTO").Value
                        If IsDBNull(Query.Fields("NR_DOCUMENTO").Value) = False Then
                            ' NR_DOCUMENTO is padded to seven digits, so 1234 becomes "0001234",
                            ' while a value longer than seven digits is shown in full.
                            lbl_NFVenda.Text = "Nota Fiscal Nr.: " & Format(CDbl(Query.Fields("NR_DOCUMENTO").Value), "0000000")
                        Else
                            ' A null document number shows the all-zero text instead of raising an
                            ' error in CDbl.
                            lbl_NFVenda.Text = "Nota Fiscal Nr.: 0000000"
                        End If
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFVenda, String.Empty, ErrorIconAlignment.MiddleLeft)
                    End If
                End If

                Query.Close()
                Query = Nothing
            Else
                ' Non-numeric or empty text clears the label and the error, so the invoice may be
                ' left blank.
                lbl_NFVenda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFVenda, String.Empty, ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The button stores the bare form name, whereas the multiple-match path in
    ''' txt_NFVenda_Validating stores the "_Documento_NF" suffix before opening the same search
    ''' form.
    ''' </summary>
    Private Sub btn_NFVenda_Click(sender As Object, e As System.EventArgs) Handles btn_NFVenda.Click
        Try
            'Define de onde será chamado o campo
            frm_Nome = Me.Name

            'Chama tela de Pesquisas
            Call Centra_Pesquisa(frm_PesqNotas_Faturamento, "frm_Notas_Faturamento", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "[ Código da Carteira : ]"
    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        'Validação dos Caracteres Digitados pelo Usuário
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq calls btn_Carteira_Click, with the key event args
    ''' passed as its click args.
    ''' </summary>
    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#End Region

End Class
