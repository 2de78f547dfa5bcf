' Handles field-level events for part of the tax grid item form: key filtering, focus hand-off,
' lookups that turn a typed code into a description label, and the keys and buttons that open
' search forms. The lookup fields share one pattern. KeyPress passes each character through a
' Funcoes filter, and Validating runs a one-column ADO query on ConexaoBd.CnBanco, then either
' fills the matching label or marks an error and cancels the focus change. The search key or
' button sets Variaveis.frm_Nome before opening a search form. State shared with the rest of the
' program moves through Variaveis (frm_Nome, frm_Chamou, Codigo_Pesquisado, Codigo_Empresa) and
' through form fields such as iTopRow and Linha_Atual, while the observation box and grid
' double-click lead to Gravar and Localizar.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Grade_Tributaria_Itens
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Resolves the classification code to its description; unlike the branch, CME and
    ''' document-type lookups, this query is not filtered by Variaveis.Codigo_Empresa.
    ''' </summary>
    Private Sub txt_Classificacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo skips validation entirely, leaving the label
            ' and error state as they were.
            If txt_Classificacao.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Non-numeric text, empty included, clears the label and passes an empty message to
            ' Provider_Erro, but leaves e.Cancel False, so the user can leave the field without a
            ' code.
            If Not IsNumeric(txt_Classificacao.Text) Then
                lbl_Classificacao.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
            ' DoEvents lets the status bar repaint with the waiting message before the query
            ' blocks the UI thread.
            Application.DoEvents()

            Dim Tabela As New Recordset
            With Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount hold the real row count; an ADO
                ' server-side forward-only cursor reports -1, which the zero test below would not
                ' catch.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_ENTIDADES_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tabela, SQL)
            SQL = String.Empty

            ' With no match, e.Cancel keeps focus in the box until a known code is entered; with a
            ' match, the first row's description fills the label.
            If Tabela.RecordCount = 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lbl_Classificacao.Text = Tabela.Fields("DS_CLASSIFICACAO").Value
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If

            Tabela.Close()
            Tabela = Nothing
        Catch ex As Exception
            ' The exception is logged through Trata_Erros with the handler name and not rethrown,
            ' and e.Cancel is not set here, so a failed query lets focus move on.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Classificacao_Click(sender As Object, e As EventArgs) Handles btn_Classificacao.Click
        Try
            ' The _Classificacao suffix on the shared Variaveis.frm_Nome keeps this lookup's value
            ' different from the message search, which opens the same frm_PesqPadrao with a
            ' _Mensagem suffix.
            Variaveis.frm_Nome = Me.Name & "_Classificacao"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Classificacao", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each GotFocus/LostFocus pair here hands the control to Procedures.ComFocus and SemFocus,
    ''' ComFocus also getting a description text; the same pairing repeats for the other fields
    ''' below.
    ''' </summary>
    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        Procedures.ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Procedures.SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' The typed character is replaced by the code Funcoes.Numeros returns for it, so which
        ' keys survive is decided there; Convert.ToChar needs that result to be a valid character
        ' code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try

            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq runs the search button handler
            ' directly, passing the KeyEventArgs as its EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Empty or non-numeric text shows the required message yet leaves e.Cancel False, so focus can
    ''' still leave; only a numeric code with no matching branch blocks it.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As CancelEventArgs) Handles ed_Filial.Validating
        Try

            If ed_Filial.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            End If

            If ed_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Not IsNumeric(ed_Filial.Text) Then
                lbl_Filial.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
            Application.DoEvents()


            Dim Tabela As New Recordset
            With Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Branch codes are scoped to the current company: code 3, for example, matches only
            ' the row whose CD_EMPRESA equals Variaveis.Codigo_Empresa.
            Dim SQL As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tabela, SQL)
            SQL = String.Empty

            If Tabela.RecordCount = 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lbl_Filial.Text = Tabela.Fields("DS_FILIAL").Value
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If

            Tabela.Close()
            Tabela = Nothing
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try

            ' Unlike the classification and CME searches, the bare form name is stored, and a
            ' dedicated branch search form is opened instead of frm_PesqPadrao.
            Variaveis.frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_CME_Simples_Remessa_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_Simples_Remessa.GotFocus
        Procedures.ComFocus(Me, txt_CME_Simples_Remessa, "Código da Natureza de para Simples Remessa.", 0)
    End Sub

    Private Sub txt_CME_Simples_Remessa_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_Simples_Remessa.LostFocus
        Procedures.SemFocus(Me, txt_CME_Simples_Remessa, 1)
    End Sub

    Private Sub txt_CME_Simples_Remessa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_Simples_Remessa.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_CME_Simples_Remessa_Click(sender, e)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_CME_Simples_Remessa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_Simples_Remessa.KeyPress
        ' Same filtering as the branch field: the key code goes through Funcoes.Numeros and the
        ' returned code replaces the typed character.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_Simples_Remessa_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME_Simples_Remessa.Validating
        Try
            If txt_CME_Simples_Remessa.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Not IsNumeric(txt_CME_Simples_Remessa.Text) Then
                lbl_CME_Simples_Remessa.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Simples_Remessa, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Simples Remessa."
            Application.DoEvents()

            Dim Tabela As New Recordset
            With Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Only CME rows with CD_TRANSACAO = 1 for the current company count, so a code stored
            ' under another transaction value is reported as not found.
            Dim SQL As String = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME_Simples_Remessa.Text &
            ") AND (CD_TRANSACAO = 1) AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tabela, SQL)
            SQL = String.Empty

            If Tabela.RecordCount = 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Simples_Remessa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lbl_CME_Simples_Remessa.Text = Tabela.Fields("DS_CME").Value
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Simples_Remessa, "", ErrorIconAlignment.MiddleLeft)
            End If

            Tabela.Close()
            Tabela = Nothing
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_CME_Simples_Remessa_Click(sender As Object, e As EventArgs) Handles btn_CME_Simples_Remessa.Click
        Try
            ' The _CME_Simples_Remessa suffix names this lookup in Variaveis.frm_Nome before the
            ' CME search form opens.
            Variaveis.frm_Nome = Me.Name & "_CME_Simples_Remessa"

            Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Procedures.ComFocus(Me, txt_OBS, "Observações Gerais.", 1)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Procedures.SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Enter saves instead of inserting a line break, and the search key opens the message search;
    ''' any key pressed with Control as the only modifier returns before either check.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.Modifiers = Keys.Control Then Exit Sub
            If e.KeyCode = Keys.Enter Then
                ' SuppressKeyPress keeps the Enter from reaching the text box as a character.
                e.SuppressKeyPress = True
                ' When lbl_ID holds no numeric ID, Gravar(0) runs at once without asking. With an
                ' ID, saving needs the X_ALTERAR flag from TbPermissoes and a disabled btn_Editar,
                ' then a Yes/No prompt whose default button is No.
                If Not IsNumeric(lbl_ID.Text) Then
                    Call Gravar(0)
                    If Not IsNumeric(lbl_ID.Text) Then Exit Sub
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            Dim Resposta As MsgBoxResult = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title)
                            If Resposta = MsgBoxResult.Yes Then Call Gravar(0)
                        End If
                    End If
                End If
            Else
                If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                    ' Variaveis.frm_Nome gets the _Mensagem suffix, and the generic search form
                    ' opens on frm_Mensagem.
                    Variaveis.frm_Nome = Me.Name & "_Mensagem"
                    Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
                End If
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub txt_TipoDoc_GotFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc.GotFocus
        Procedures.ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)
    End Sub

    Private Sub txt_TipoDoc_LostFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc.LostFocus
        Procedures.SemFocus(Me, txt_TipoDoc, 1)
    End Sub

    Private Sub txt_TipoDoc_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TipoDoc.KeyDown
        Try
            ' The search key routes to btn_TipoDoc_Click, as on the other lookup fields.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_TipoDoc_Click(sender, e)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_TipoDoc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TipoDoc.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_TipoDoc_Validating(sender As Object, e As CancelEventArgs) Handles txt_TipoDoc.Validating
        Try
            If txt_TipoDoc.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Not IsNumeric(txt_TipoDoc.Text) Then
                lbl_TipoDoc.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Documento."
            Application.DoEvents()


            Dim Tabela As New Recordset
            With Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Document types are read from SEL_TIPO_DOCUMENTOS, filtered by both the typed code
            ' and Variaveis.Codigo_Empresa; no match cancels the focus change as in the other
            ' lookups.
            Dim SQL As String = "SELECT DS_TIPODOCUMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & txt_TipoDoc.Text &
                ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tabela, SQL)
            SQL = String.Empty

            If Tabela.RecordCount = 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                lbl_TipoDoc.Text = Tabela.Fields("DS_TIPODOCUMENTO").Value
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
            End If

            Tabela.Close()
            Tabela = Nothing
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_TipoDoc_Click(sender As Object, e As EventArgs) Handles btn_TipoDoc.Click
        Try
            ' The bare form name is stored here as in the branch search, with the document-type
            ' search form opened through Centra_Pesquisa.
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_PrMargem_ST_Ajustavel_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMargem_ST_Ajustavel.GotFocus
        Procedures.ComFocus(Me, txt_PrMargem_ST_Ajustavel, "Percentual Margem Situação Tributária - Ajustável.", 0)
    End Sub

    Private Sub txt_PrMargem_ST_Ajustavel_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMargem_ST_Ajustavel.KeyPress
        ' NumerosD also receives ActiveControl.Text, the text of the focused box during this
        ' KeyPress, so whether a key is accepted can depend on what is already typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrMargem_ST_Ajustavel_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMargem_ST_Ajustavel.LostFocus
        Procedures.SemFocus(Me, txt_PrMargem_ST_Ajustavel, 1)
    End Sub

    Private Sub txt_PrMargem_ST_Ajustavel_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMargem_ST_Ajustavel.Validating
        Try
            ' No lookup or cancellation happens for the margin field; leaving it only runs
            ' Formata_Campos, unless the text equals txt_DescCampo.
            If txt_PrMargem_ST_Ajustavel.Text = Variaveis.txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The calling form's name goes into the shared Variaveis.frm_Chamou before the
            ' keystroke is sent.
            Variaveis.frm_Chamou = Me.Name
            ' The key description from Busca_Descricao_Tecla is wrapped in braces for SendKeys
            ' syntax, so the search takes the same path as pressing the key; a description F5
            ' becomes {F5}.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' The top visible row is captured first so the view can be put back after Localizar
            ' reloads the record.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex()

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The clicked row's CD_ID goes into the shared Variaveis.Codigo_Pesquisado, and its
            ' index into the form field Linha_Atual, before Localizar runs.
            Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
            ' Restores selection and scroll: with row 10 at the top and row 14 double-clicked, row
            ' 14's first cell is reselected and row 10 shown first again; if the grid has fewer
            ' rows by then, indexing throws and goes to Trata_Erros.
            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txtIcmsComplementar_Validating(sender As Object, e As CancelEventArgs) Handles txtIcmsComplementar.Validating
        Try
            If txtIcmsComplementar.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' CDbl throws on non-empty, non-numeric text, so Formata_Campos is skipped and the error
            ' goes to Trata_Erros. The error icon is cleared only for values above zero; zero or
            ' negative leaves any earlier error in place.
            If txtIcmsComplementar.Text <> vbNullString AndAlso CDbl(txtIcmsComplementar.Text) > 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtIcmsComplementar, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' Formata_Campos also runs for empty, zero and negative values; only the CDbl failure
            ' above bypasses it.
            Call Formata_Campos()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
