' Field-level input handling for the receivable-titles form. Each code box (carteira, forma de
' pagamento, portador, filial) filters keystrokes, opens a lookup form on the search key or
' button, and on Validating queries the database through an ADODB recordset to fill its
' description label. When no row matches, it shows an ErrorProvider message and cancels the focus
' change. Date boxes are checked by Format_Data, and a valid emission date then refreshes the
' currency quote. Before each lookup opens, frm_Nome is set to the form name plus a field suffix,
' and some keypress handlers raise the shared X_Alterou_Valores flag.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms.DataVisualization.Charting
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports jalneMex.Arquivos
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.TalsaRo.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Documentos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.IntegracaoBigData
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            ' An empty carteira only shows the error and clears the label. e.Cancel stays False,
            ' so focus can still leave the box.
            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Try
            End If

            ' When the text equals txt_DescCampo, the lookup is skipped and the current label and
            ' error state are kept.
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Try
            End If

            ' The numeric guard comes before CInt/CLng. Non-numeric text goes to the Else branch.
            ' A numeric value too large for CInt or CLng throws and ends in the Catch.
            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status bar text paint before the query blocks the UI thread.
                Application.DoEvents()

                Dim _Rs As New ADODB.Recordset

                _Rs.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count. With a server
                ' cursor, ADO can report -1, and the zero-row test below would then take the wrong
                ' branch.
                _Rs.CursorLocation = CursorLocationEnum.adUseClient

                Dim selectQuery As String
                ' The validarFiliaisCarteiraPagamento flag picks between a query built by
                ' Funcoes.ValidarFiliaisCarteira and the inline query. The inline query accepts
                ' only active carteiras flagged X_SOMENTE_VENDA = 1.
                If validarFiliaisCarteiraPagamento Then
                    selectQuery = Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, True)
                Else
                    ' CLng with InvariantCulture writes the code as plain digits, so "0012"
                    ' becomes 12 in the WHERE clause.
                    selectQuery = "SELECT DS_CARTEIRA " &
                    "FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                    "WHERE CD_CARTEIRA = " & CLng(txt_Carteira.Text).ToString(Globalization.CultureInfo.InvariantCulture) &
                    " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                End If

                ' Abrir_RecordSet opens _Rs with the query and also receives the calling method
                ' and form names.
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, _Rs, selectQuery)

                selectQuery = String.Empty

                ' With zero rows, e.Cancel = True keeps focus in the box until a valid carteira is
                ' typed. With one or more rows, the first row's DS_CARTEIRA fills the label.
                If _Rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = _Rs("DS_CARTEIRA").Value
                    ' Calling Provider_Erro with an empty message clears any earlier error icon on
                    ' the box.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                _Rs.Close()
                _Rs = Nothing

            Else

                ' Non-numeric text clears the label and shows the required-field error without
                ' cancelling the focus change.
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            ' Any exception, including a failed query, is passed to Trata_Erros with the handler
            ' name, and focus is not held.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click

        Try

            ' The "_Carteira" suffix on frm_Nome tells which field this lookup belongs to.
            ' frm_PesqPadrao is shared with the forma de pagamento and portador lookups.
            frm_Nome = Name & "_Carteira"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus

        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus

        SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        ' The typed character goes through Numeros as an integer code, and the returned code
        ' replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

        ' Any keypress in this box marks the values as changed, whatever Numeros returns.
        X_Alterou_Valores = True

    End Sub

    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Try
            End If

            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Try
            End If

            ' The same flow as the carteira box is used here: numeric guard, status message,
            ' client cursor, then a zero-row test.
            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim _Rs As New ADODB.Recordset

                _Rs.ActiveConnection = CnBanco
                _Rs.CursorLocation = CursorLocationEnum.adUseClient

                Dim selectQuery As String
                If validarFiliaisCarteiraPagamento Then
                    ' The Funcoes.ValidarFiliaisFormaPagamento call takes its boolean arguments in
                    ' the opposite order from the carteira call (True, False here). The inline
                    ' query again accepts only active, sales-only records.
                    selectQuery = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                Else
                    selectQuery = "SELECT DS_FORMA_PAGAMENTO " &
                    "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                    "WHERE CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text).ToString(Globalization.CultureInfo.InvariantCulture) &
                    " AND (X_SOMENTE_VENDA = 1) AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, _Rs, selectQuery)

                selectQuery = String.Empty

                If _Rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus here when the code does not exist.
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = _Rs("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                    ' The label first gets DS_FORMA_PAGAMENTO and is then overwritten with
                    ' whatever Get_Forma_Pagamento_Autorizada returns for this box, that
                    ' description and the current txt_Cliente text. Whether the forma is allowed
                    ' therefore depends on the client typed so far.
                    lbl_FrPagto.Text = Funcoes.Get_Forma_Pagamento_Autorizada(txt_FrPagto, lbl_FrPagto.Text, txt_Cliente.Text)
                End If

                _Rs.Close()
                _Rs = Nothing

            Else

                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        Try

            frm_Nome = Name & "_FrPagto"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Portador_GotFocus(sender As Object, e As EventArgs) Handles txt_Portador.GotFocus

        ComFocus(Me, txt_Portador, "Código do Portador.", 1)

    End Sub

    Private Sub txt_Portador_LostFocus(sender As Object, e As EventArgs) Handles txt_Portador.LostFocus

        SemFocus(Me, txt_Portador, 1)

    End Sub

    Private Sub txt_Portador_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Portador.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Portador_Click(sender, e)
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Portador_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Portador.KeyPress

        ' Unlike forma de pagamento, portador keystrokes do not set X_Alterou_Valores.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Portador_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Portador.Validating

        Try

            ' Portador has no empty-text check. Empty text is not numeric, so it falls to the Else
            ' branch, which clears the label and the error, so an empty portador is accepted.
            If txt_Portador.Text = txt_DescCampo Then
                Exit Try
            End If

            If IsNumeric(txt_Portador.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Portador."
                Application.DoEvents()

                Dim _Rs As New ADODB.Recordset
                Dim _Sql As String

                With _Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' This query filters only by CD_PORTADOR, with no active or sales-only
                    ' condition.
                    _Sql = "SELECT DS_PORTADOR " &
                        "FROM DBO.TBL_FINANCEIRO_PORTADOR " &
                        "WHERE CD_PORTADOR = " & CLng(txt_Portador.Text).ToString(Globalization.CultureInfo.InvariantCulture)

                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, _Rs, _Sql)

                    _Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "Nenhum Portador com este Código", ErrorIconAlignment.MiddleLeft)
                        ' An unknown portador code cancels the focus change. Only an existing code
                        ' or an empty box lets focus leave.
                        e.Cancel = True
                    Else
                        lbl_Portador.Text = .Fields("DS_PORTADOR").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    _Rs = Nothing
                End With

            Else
                lbl_Portador.Text = ""
                ' For non-numeric text, the message passed here is empty, so the error is cleared
                ' instead of shown.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Portador_Click(sender As Object, e As EventArgs) Handles btn_Portador.Click

        Try

            frm_Nome = Name & "_Portador"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Portador", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus

        ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus

        SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' An empty filial shows the error but keeps the previous lbl_Filial text and does not
            ' cancel the focus change.
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Try
            End If

            If txt_Filial.Text = txt_DescCampo Then
                Exit Try
            End If

            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim _Rs As New ADODB.Recordset
                Dim _Sql As String

                With _Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Codigo_Empresa limits the filial search to the current company, so a code
                    ' that exists only under another company counts as not found.
                    _Sql = "SELECT DS_FILIAL " &
                        "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                        "WHERE CD_FILIAL = " & CLng(txt_Filial.Text).ToString(Globalization.CultureInfo.InvariantCulture) &
                        " AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, _Rs, _Sql)

                    _Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Focus stays in the box until a filial of the current company is entered.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    _Rs = Nothing
                End With

            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Documento.GotFocus
        ComFocus(Me, txt_Documento, "Número do Documento fiscal.", 0)
    End Sub

    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Documento.LostFocus

        ' Verif_Duplicidade runs on LostFocus rather than Validating, so it still runs when
        ' another box's validation cancels. It is skipped when lbl_Cod holds a numeric value.
        SemFocus(Me, txt_Documento, 1)

        'Procedimento para Não Gerar Error Providier na Tela de Alteração...
        If Not IsNumeric(lbl_Cod.Text) Then
            Verif_Duplicidade()
        End If

    End Sub

    Private Sub txt_Documento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento.KeyPress

        ' Every keystroke on a title generated from a sales invoice shows the warning. e.Handled =
        ' True then discards the key, so the number cannot be edited.
        If X_Nota_Faturamento = True Then
            MsgBox("Lançamento Gerado Automático Através de Emissão de Nota Fiscal de Venda!" & vbCrLf &
                   "Impossível Alterar as Informações do Campo Atual.", vbExclamation, My.Application.Info.Title)
            e.Handled = True
        End If

        ' This still runs after a blocked key, but once e.Handled is set the rewritten character
        ' is not inserted.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Especie_GotFocus(sender As Object, e As EventArgs) Handles txt_Especie.GotFocus

        ComFocus(Me, txt_Especie, "Espécie do Documento Fiscal.", 0)

    End Sub

    Private Sub txt_Especie_LostFocus(sender As Object, e As EventArgs) Handles txt_Especie.LostFocus

        SemFocus(Me, txt_Especie, 1)

    End Sub

    Private Sub txt_Especie_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Especie.KeyPress

        ' Espécie accepts letters filtered by Letras. The False argument is passed as it stands.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Especie_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Especie.Validating

        Try

            ' Blank or whitespace-only text is required-field input. Only the error is set, and
            ' focus can still leave the box.
            If Trim(txt_Especie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "A Espécie do Título é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Try
            End If

            If txt_Especie.Text = txt_DescCampo Then
                Exit Try
            End If

            ' Only non-blank text reaches this point, so in practice this branch clears the error.
            If Trim(txt_Especie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "A Espécie do Título é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus

        ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)

    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus

        SemFocus(Me, txt_DtLancamento, 1)

    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

        X_Alterou_Valores = True
    End Sub

    Private Sub txt_DtLancamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating

        Try

            ' An empty launch date shows the error without cancelling the focus change.
            If txt_DtLancamento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Try
            End If

            If Trim(txt_DtLancamento.Text) <> "" Then
                ' Format_Data receives the box and its text. When it returns False, the focus
                ' change is cancelled so an invalid date cannot be left in the box.
                If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus

        ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)

    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus

        SemFocus(Me, txt_DtEmissao, 1)

    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtEmissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating

        Try

            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Try
            End If

            ' Emission date is validated the same way as launch date. Exit Try on a failed format
            ' skips the currency quote below.
            If Trim(txt_DtEmissao.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                    e.Cancel = True
                    Exit Try
                End If
            End If

            ' Get_Cotacao_Moeda runs only after a valid, non-empty emission date. An empty date
            ' exits earlier, and a txt_DescCampo match is not checked here.
            Get_Cotacao_Moeda()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NFE_GotFocus(sender As Object, e As EventArgs) Handles txt_NFE.GotFocus

        ComFocus(Me, txt_NFE, "Número da NFE.", 0)

    End Sub

    Private Sub txt_NFE_LostFocus(sender As Object, e As EventArgs) Handles txt_NFE.LostFocus

        SemFocus(Me, txt_NFE, 1)

    End Sub

    Private Sub txt_NFE_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NFE.KeyPress

        ' NFE number accepts only what Numeros lets through, and it has no Validating handler in
        ' this class.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try

            ' Unlike the other lookups, frm_Nome is set to the bare form name with no suffix, and
            ' a separate search form, frm_PesqFilial, is used.
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Documento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Documento.Validating

        Try

            ' The txt_DescCampo check comes first here, before the blank test, which is the
            ' reverse of the espécie handler.
            If txt_Documento.Text = txt_DescCampo Then
                Exit Try
            End If

            ' The Trim means whitespace-only document numbers count as missing. Only the error
            ' icon is set, and focus can still leave the box.
            If Trim(txt_Documento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

End Class
