' Field-level event handlers for this form: lookup boxes for Carteira, Transportador, Frete and
' Grupo, a search-by-code box, an Inscrição Estadual check, and buttons that open related search
' and detail forms. Each lookup box follows the same chain: ComFocus and SemFocus on focus
' changes, a KeyPress filter, a KeyDown shortcut that runs the box's button handler, and a
' Validating handler. That handler queries ConexaoBd.CnBanco through an ADO client-side recordset
' and either fills the matching label or marks the box on frm_Principal.ErrorProvider and keeps
' focus there. Buttons write the shared frm_Nome (or frm_Chamou) before opening another form.
' Record-bound buttons run only when lbl_Cod holds a numeric code.
Imports System.ComponentModel
Imports ADODB
Partial Public Class frm_Fornecedor
    Inherits System.Windows.Forms.Form

    '*************************************************************************************************
    '* Validating da Carteira
    '*************************************************************************************************
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Carteira.Validating

        ' Runs when focus tries to leave the box. A code with no active row sets e.Cancel, so
        ' WinForms keeps focus in the box until the user corrects or clears it. Any exception,
        ' including a failed query, goes to Trata_Erros with this handler's name and does not
        ' cancel, so focus then leaves.
        Try

            ' When the text equals the shared Variaveis.txt_DescCampo value, the handler returns
            ' before touching the label or the error mark, so both keep their current state.
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Text that is not numeric, including an empty box, skips the database. The Else
            ' branch blanks the description and resets the message to empty, so clearing the box
            ' is always accepted.
            If IsNumeric(txt_Carteira.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status bar repaint before the synchronous query blocks the UI
                ' thread.
                Application.DoEvents()

                Dim Cn_LocalMatriz As New Recordset
                Dim Ssql As String
                With Cn_LocalMatriz
                    ' ConexaoBd.CnBanco is the one connection every lookup in this file runs on.
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' With a client-side cursor, RecordCount returns the real row count. A
                    ' server-side forward-only cursor makes ADO report -1, which would skip the
                    ' zero test below and read a field from an empty set.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only active rows match. A code that exists with X_ATIVO other than 1 is
                    ' handled exactly like a code that does not exist.
                    Ssql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"

                    ' Abrir_RecordSet receives this handler's name and the form's name along with
                    ' the prepared recordset and the query text.
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Cn_LocalMatriz, Ssql)
                    Ssql = String.Empty

                    ' Worked case: code 7 with no active row gives RecordCount 0, so the box shows
                    ' the message and keeps focus. Code 7 with one row puts its DS_CARTEIRA into
                    ' lbl_Carteira and resets the message.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A null DS_CARTEIRA cannot be converted to the label's String text. The
                        ' conversion raises an exception, and the Catch reports it.
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed on both the found and the not-found paths before the
                    ' With block ends.
                    .Close()
                    Cn_LocalMatriz = Nothing
                End With

            Else

                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '***************************************************************************************************************
    '* Botão Carteira
    '***************************************************************************************************************
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' frm_Nome is shared state and must be set before Centra_Pesquisa runs. The suffix
            ' separates this request from the form's other lookups. For example, it reads
            ' frm_Fornecedor_Carteira when Me.Name is frm_Fornecedor.
            frm_Nome = Me.Name & "_Carteira"
            ' The Carteira, Frete and Grupo buttons all use frm_PesqPadrao. Between them, only the
            ' frm_Nome suffix and the second argument change.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    '*************************************************************************************************
    '* Gotfocus do Transportador
    '*************************************************************************************************
    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        ' ComFocus and SemFocus are paired on each box in this file. The text passed here is this
        ' field's hint, and the last argument is 0 or 1 depending on the box.
        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    '*************************************************************************************************
    '* Lostfocus do Transportador
    '*************************************************************************************************
    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub

    '*************************************************************************************************
    '* Function para Associar a Tecla de Pesquisa ao TextBox do Transportador
    '*************************************************************************************************
    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button. It calls
            ' the Click handler directly, and the KeyEventArgs is accepted as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Transportador_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '*************************************************************************************************
    '* Aceitar Apenas Numeros
    '*************************************************************************************************
    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        ' The typed character goes to Numeros as its integer code. The code returned is turned
        ' back into a Char and written to e.KeyChar, so whatever Numeros returns is what reaches
        ' the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    '*************************************************************************************************
    '* Validating do Transportador
    '*************************************************************************************************
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Transportador.Validating

        Try
            If txt_Transportador.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador.Text) = True Then
                '* Atualiza informação do Status
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                'Acessa o Banco de Dados para Verificar os Campos
                Dim Cn_Transportador As New Recordset
                Dim Ssql As String
                With Cn_Transportador
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only entities with X_TRANSPORTADOR = 1 match. Get_Filtro_Entidade_Filial(Me)
                    ' is appended right after that condition with no connector, so its result must
                    ' be empty or begin with its own AND clause for the SQL to stay valid.
                    Ssql = "SELECT CD_ENTIDADE, DS_ENTIDADE" & _
                           " FROM DBO.TBL_ENTIDADES" & _
                           " WHERE CD_ENTIDADE = " & txt_Transportador.Text & _
                           " AND X_TRANSPORTADOR = 1" & Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Cn_Transportador, Ssql)
                    Ssql = String.Empty

                    ' Same outcome rules as the Carteira box: no row shows the message and
                    ' cancels, and a row fills lbl_Transportador from DS_ENTIDADE.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Cn_Transportador = Nothing
                End With
            Else

                lbl_Transportador.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '*************************************************************************************************
    '* Botão Transportador
    '*************************************************************************************************
    Private Sub btn_Transportador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click
        Try
            frm_Nome = Me.Name & "_Transportador"
            ' Unlike the other lookups, this one opens frm_PesqEntidades rather than
            ' frm_PesqPadrao, with frm_Nome ending in _Transportador.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '*************************************************************************************************
    '* Configurações do Controle CRC do Contador
    '*************************************************************************************************
    Private Sub txt_CRC_Contador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CRC_Contador.GotFocus
        Call ComFocus(Me, txt_CRC_Contador, "Número CRC do Contador.", 0)
    End Sub

    '*************************************************************************************************
    '* Aceitar Apenas Letras
    '*************************************************************************************************
    Private Sub txt_CRC_Contador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CRC_Contador.KeyPress
        ' Letras takes and returns a Char directly, unlike Numeros, which works on integer codes.
        ' Every Letras call in this file passes False.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    '*************************************************************************************************
    '* Configurações do Controle CRC do Contador
    '*************************************************************************************************
    Private Sub txt_CRC_Contador_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CRC_Contador.LostFocus
        Call SemFocus(Me, txt_CRC_Contador, 1)
    End Sub

    '*************************************************************************************************
    '* Botão do Contato
    '*************************************************************************************************
    Private Sub btn_Contatos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Contatos.Click

        Try
            ' The contacts form opens only when lbl_Cod holds a numeric code. Otherwise the click
            ' does nothing.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Here frm_Nome gets the bare form name with no suffix, before Centra_Detalhamento
            ' shows frm_Contatos.
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Contatos, 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '*************************************************************************************************
    '* Configurações do Controle Frete
    '*************************************************************************************************
    Private Sub txt_Frete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub
    Private Sub txt_Frete_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub

    '*************************************************************************************************
    '* Aceitar Apenas Números
    '*************************************************************************************************
    Private Sub txt_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    '*************************************************************************************************
    '* Function para Associar a Tecla de Pesquisa ao TextBox do Frete
    '*************************************************************************************************
    Private Sub txt_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            ' Same shortcut as the Transportador box: the search key runs btn_Frete_Click
            ' directly.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Frete_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '*************************************************************************************************
    '* Validating do Frete
    '*************************************************************************************************
    Private Sub txt_Frete_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Frete.Validating

        Try
            If txt_Frete.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Frete.Text) = True Then
                '* Atualiza informação do Status
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Dim Cn_LocalMatriz As New Recordset
                Dim Ssql As String
                With Cn_LocalMatriz
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike Carteira, there is no X_ATIVO filter here, so any row with this
                    ' CD_FRETE is accepted.
                    Ssql = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Cn_LocalMatriz, Ssql)
                    Ssql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A null DS_FRETE fails the String conversion the same way as in the
                        ' Carteira handler and ends in the Catch.
                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Cn_LocalMatriz = Nothing
                End With
            Else

                lbl_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '*************************************************************************************************
    '* Botão Frete
    '*************************************************************************************************
    Private Sub btn_Frete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Frete.Click
        Try
            frm_Nome = Me.Name & "_Frete"
            ' Frete passes an empty second argument to Centra_Pesquisa, where Carteira and Grupo
            ' pass a form name.
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    '*************************************************************************************************
    '* Config IE Tributária
    '*************************************************************************************************
    Private Sub txt_IE_Subs_Tributario_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_IE_Subs_Tributario.GotFocus
        Call ComFocus(Me, txt_IE_Subs_Tributario, "Inscrição Substituto Tributário.", 0)
    End Sub
    Private Sub txt_IE_Subs_Tributario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IE_Subs_Tributario.LostFocus
        Call SemFocus(Me, txt_IE_Subs_Tributario, 1)
    End Sub

    '*************************************************************************************************
    '* Click do Botão  Dados Adicionais
    '*************************************************************************************************
    Private Sub btn_DadosAdicionais_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DadosAdicionais.Click

        ' This handler has no Try. It writes frm_Chamou rather than frm_Nome before opening
        ' frm_Entidades_Dados_Adicionais, and it also requires a numeric lbl_Cod.
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

        frm_Chamou = Me.Name
        Call Centra_Detalhamento(frm_Entidades_Dados_Adicionais, 0)
    End Sub

    '*************************************************************************************************
    '* Configurações do Controle de Codigo para Pesquisa
    '*************************************************************************************************
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Codigo.Validating

        ' Unlike the lookup boxes, this handler never sets e.Cancel. A code that is found loads
        ' the record through Localizar, while an unknown code is wiped and the form is reset with
        ' Novo(0), so focus always leaves.
        Try

            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) = True Then

                Dim Cn_Entidades As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Ssql As String

                With Cn_Entidades
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The parentheses keep the OR together, so the filial filter appended next
                    ' limits both kinds of entity. For code 10 the WHERE begins (CD_ENTIDADE = 10)
                    ' AND (X_FORNECEDOR = 1 OR X_PRODUTOR_RURAL = 1), followed by whatever
                    ' Get_Filtro_Entidade_Filial returns.
                    Ssql = "(CD_ENTIDADE = " & txt_Codigo.Text & ") AND (X_FORNECEDOR = 1 OR X_PRODUTOR_RURAL = 1)"
                    Ssql = Ssql & Get_Filtro_Entidade_Filial(Me)
                    Ssql = "SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE " & Ssql

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Cn_Entidades, Ssql)
                    Ssql = String.Empty

                    If .RecordCount > 0 Then
                        ' Codigo_Pesquisado is taken from the returned row, not from the text box,
                        ' and is set before Localizar, which is called with no arguments.
                        Codigo_Pesquisado = .Fields("CD_ENTIDADE").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' Focus is requested only while the box is enabled. The text is then
                        ' cleared before Novo(0), so the form restarts with an empty search code.
                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If

                    .Close()
                    Cn_Entidades = Nothing
                End With

            End If
            ' Reached after both the numeric and the non-numeric paths, but not when the early
            ' Exit Sub or an exception ends the handler.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '*************************************************************************************************
    '* Config Código Grupo de Entidades
    '*************************************************************************************************
    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub

    '*************************************************************************************************
    '* Function para Associar a Tecla de Pesquisa ao TextBox do Grupo de Entidades
    '*************************************************************************************************
    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Grupo_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Input passes through Letras here. Validating queries only when the text is numeric and
        ' otherwise blanks lbl_Grupo.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Grupo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Grupo.Validating

        Try
            If txt_Grupo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Grupo.Text) = True Then
                '* Atualiza informação do Status
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                'Acessa o Banco de Dados para Verificar os Campos
                Dim Cn_Grupo As New Recordset
                Dim Ssql As String
                With Cn_Grupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Groups have no active or filial filter, so any row in TBL_ENTIDADES_GRUPO
                    ' with this CD_GRUPO is accepted.
                    Ssql = "SELECT CD_GRUPO, DS_GRUPO" & _
                           " FROM DBO.TBL_ENTIDADES_GRUPO" & _
                           " WHERE CD_GRUPO = " & txt_Grupo.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Cn_Grupo, Ssql)
                    Ssql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Cn_Grupo = Nothing
                End With

            Else

                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '*************************************************************************************************
    '* Botão Grupo
    '*************************************************************************************************
    Private Sub btn_Grupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click

        Try
            frm_Nome = Me.Name & "_Grupos"
            ' The suffix here is _Grupos, plural, unlike the singular names used by the other
            ' buttons.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ClassificarEntidade_Click(sender As Object, e As EventArgs) Handles btn_ClassificarEntidade.Click
        ' Does nothing unless lbl_Cod is numeric. frm_Classificar_Entidades opens through
        ' Centra_Pesquisa_Sem_Maximizar, which takes only the form.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Classificar_Entidades)
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) = True Then

            frm_Nome = Me.Name

            ' The change-log search gets an empty second argument and runs only for a numeric
            ' lbl_Cod.
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Adiantamentos_Click(sender As Object, e As EventArgs) Handles btn_Adiantamentos.Click
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            ' Passes Me.Name as the second argument, where the other searches pass a literal form
            ' name or an empty string.
            Call Centra_Pesquisa(frm_PesqAdiantamentos_Entidade, Me.Name, False, False)
        End If
    End Sub

    '*************************************************************************************************
    '* Controle do Campo da Inscrição Estadual
    '*************************************************************************************************
    Private Sub txt_IEProdutor_Rural_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_IEProdutor_Rural.GotFocus
        Call ComFocus(Me, txt_IEProdutor_Rural, "Inscrição Estadual.", 0)
    End Sub
    Private Sub txt_IEProdutor_Rural_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_IEProdutor_Rural.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_IEProdutor_Rural_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_IEProdutor_Rural.LostFocus
        Call SemFocus(Me, txt_IEProdutor_Rural, 1)
    End Sub
    Private Sub txt_IEProdutor_Rural_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_IEProdutor_Rural.Validating
        ' e.Cancel is never set in this handler, so an invalid or unchecked Inscrição Estadual
        ' still lets focus leave. Only the error mark records the problem.
        Try
            ' Without a city the value cannot be checked. The box gets an explanatory error and
            ' the handler returns, leaving the typed text unformatted.
            If lbl_Cidade.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IEProdutor_Rural, "Cidade não Informada Impossível válidar Inscrição Estadual.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' The city label is split on "/", and element 1, trimmed, is what CheckIE and
            ' Mascara_IE receive. For a label "Abc / XY" that is "XY". A label without "/" has no
            ' element 1, and the resulting IndexOutOfRangeException is reported by the Catch.
            Dim Vt_DescCidade() As String = Split(lbl_Cidade.Text, "/")

            ' A blank entry is replaced by ISENTO before checking, so an empty field is checked as
            ' that literal value.
            If Trim(txt_IEProdutor_Rural.Text) = "" Then txt_IEProdutor_Rural.Text = "ISENTO"

            'Checa a Inscrição Estadual
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_IEProdutor_Rural, CheckIE(txt_IEProdutor_Rural.Text, Trim$(Vt_DescCidade(1))), ErrorIconAlignment.MiddleLeft)
            ' CheckIE's result has just been placed on the ErrorProvider, and reading it back
            ' chooses the branch. A non-empty result is set again with the typed value appended,
            ' which calls CheckIE a second time. For input 123 the mark shows the message followed
            ' by " - 123".
            If frm_Principal.ErrorProvider.GetError(txt_IEProdutor_Rural) <> "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IEProdutor_Rural, CheckIE(txt_IEProdutor_Rural.Text, Trim$(Vt_DescCidade(1))) & " - " & txt_IEProdutor_Rural.Text, ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IEProdutor_Rural, "", ErrorIconAlignment.MiddleLeft)
                ' Only an accepted value is reformatted by Mascara_IE, using the same trimmed
                ' second part of the city label.
                txt_IEProdutor_Rural.Text = Mascara_IE(Trim$(Vt_DescCidade(1)), txt_IEProdutor_Rural.Text)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Produtor_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Produtor.SelectedValueChanged
        ' Index 0 disables the IE box and wipes its text and error mark, so no stale icon stays on
        ' a control the user cannot edit. Any other index, including -1 when nothing is selected,
        ' re-enables it with the normal window color.
        If cmb_Produtor.SelectedIndex = 0 Then
            txt_IEProdutor_Rural.Enabled = False
            lab_IEProdutor_Rural.Enabled = False
            txt_IEProdutor_Rural.BackColor = SystemColors.ButtonFace
            txt_IEProdutor_Rural.Text = ""
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_IEProdutor_Rural, "", ErrorIconAlignment.MiddleLeft)
        Else
            txt_IEProdutor_Rural.Enabled = True
            lab_IEProdutor_Rural.Enabled = True
            txt_IEProdutor_Rural.BackColor = SystemColors.Window
        End If
    End Sub

    Private Sub txT_DDD_Fax_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DDD_Fax.GotFocus
        Call ComFocus(Me, txt_DDD_Fax, "Número do DDD do Fax.", 0)
    End Sub
    Private Sub txT_DDD_Fax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD_Fax.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txT_DDD_Fax_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD_Fax.LostFocus
        Call SemFocus(Me, txt_DDD_Fax, 1)
    End Sub

    Private Sub txT_DDD_Celular_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DDD_Celular.GotFocus
        Call ComFocus(Me, txt_DDD_Celular, "Número do DDD do Celular.", 0)
    End Sub
    ''' <summary>
    ''' This one KeyPress handler serves both txt_DDD_Celular and txt_DDD, so both boxes share the
    ''' Numeros filter.
    ''' </summary>
    Private Sub txT_DDD_Celular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD_Celular.KeyPress,
                                                                                                                            txt_DDD.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txT_DDD_Celular_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD_Celular.LostFocus
        Call SemFocus(Me, txt_DDD_Celular, 1)
    End Sub

    ''' <summary>
    ''' In this file txt_Tipo has only focus handlers. No KeyPress filter or Validating lookup is
    ''' attached to it here.
    ''' </summary>
    Private Sub txt_Tipo_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo.GotFocus
        Call ComFocus(Me, txt_Tipo, "Código do Tipo.", 1)
    End Sub
    Private Sub txt_Tipo_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo.LostFocus
        Call SemFocus(Me, txt_Tipo, 1)
    End Sub

End Class
