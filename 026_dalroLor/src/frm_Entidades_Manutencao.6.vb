' Handles the lookup code fields on the entity maintenance form: classification, region, origin,
' selling salesperson, freight, currency and group. Every code box follows one cycle. GotFocus and
' LostFocus hand the box to ComFocus and SemFocus, and KeyPress rewrites each typed character
' before the box receives it. KeyDown with the key in Variaveis.Cd_Campo_Pesq calls the field's
' button handler, which stores the form name plus a field suffix in the shared Variaveis.frm_Nome
' and opens a search form through Centra_Pesquisa. Validating queries the database over CnBanco
' through Abrir_RecordSet, shows the matching description in a label, and uses the main form's
' ErrorProvider and e.Cancel to hold focus on codes that do not exist.
Imports System.ComponentModel

Partial Public Class frm_Entidades_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up CD_CLASSIFICACAO in TBL_ENTIDADES_CLASSIFICACAO and shows its description in
    ''' lbl_Classificacao. Text equal to Variaveis.txt_DescCampo changes nothing. Non-numeric text,
    ''' including an empty box, clears the label and the error and lets focus move. A numeric code
    ''' with no row sets an error icon and cancels, which keeps focus in the box. A code that is
    ''' found fills the label and clears the icon.
    ''' </summary>
    Private Sub txt_Classificacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        ' rds is declared outside the Try so the catch can reach it. It is still Nothing if the
        ' failure happens before the recordset is created.
        Dim rds As ADODB.Recordset = Nothing
        Try

            ' This test runs before the numeric test, so a matching value also skips the clearing
            ' branch below and leaves the label and icon as they were.
            If txt_Classificacao.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the query, and it is concatenated straight into the WHERE
            ' clause. For input 15 the command ends with "WHERE CD_CLASSIFICACAO = 15".
            If IsNumeric(txt_Classificacao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                rds = New ADODB.Recordset
                With rds
                    .ActiveConnection = CnBanco
                    ' The cursor is client-side so that RecordCount returns the real row count.
                    ' With a server-side forward-only cursor, ADO can report -1, which would pass
                    ' the zero test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Comando As String = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_ENTIDADES_CLASSIFICACAO " &
                                            "WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text
                    ' Abrir_RecordSet receives this method's name, the form name, the recordset
                    ' and the command, and rds is read as an open result set right after it
                    ' returns.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rds, Comando)
                    Comando = String.Empty
                    ' Zero rows means the code does not exist. The message goes to the main form's
                    ' ErrorProvider, left of the box, and e.Cancel = True keeps focus in the field
                    ' until a valid code or non-numeric text is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        ' Jumping to Sair skips filling the label and clearing the error, but the
                        ' recordset is still closed.
                        GoTo Sair
                    End If
                    ' Only the first row's DS_CLASSIFICACAO is used.
                    lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                    ' On success Provider_Erro gets an empty message for this box, in place of the
                    ' message set when a code was missing.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
Sair:
                    .Close()
                End With
                ' rds is set to Nothing after closing, so the catch only sees a live recordset
                ' when the failure happens between creating and closing it.
                rds = Nothing
            Else
                ' Non-numeric text is not treated as an error. The label is emptied and the event
                ' is not cancelled, so a blank classification is accepted.
                lbl_Classificacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The catch passes rds to Fechar_Recordset and reports the message plus this handler's
            ' name through Trata_Erros. The catch does not set e.Cancel, so focus is free to leave
            ' unless the event was already cancelled before the exception.
            Call Fechar_Recordset(rds)
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the form name plus "_Classificacao" in Variaveis.frm_Nome, then opens frm_PesqPadrao
    ''' through Centra_Pesquisa with "frm_Entidades_Classificacao" and two False flags.
    ''' </summary>
    Private Sub btn_Classificacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Classificacao.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Classificacao"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Classificacao", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ComFocus receives the form, the box, the hint text and a numeric argument. SemFocus receives
    ''' the same values without the text.
    ''' </summary>
    Private Sub txt_Regiao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.GotFocus
        Call ComFocus(Me, txt_Regiao, "Código da Região.", 1)
    End Sub


    Private Sub txt_Regiao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.LostFocus
        Call SemFocus(Me, txt_Regiao, 1)
    End Sub


    ''' <summary>
    ''' The key stored in Variaveis.Cd_Campo_Pesq opens the region search the same way the button
    ''' does. The textbox and the KeyEventArgs are passed on as sender and EventArgs.
    ''' </summary>
    Private Sub txt_Regiao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Regiao.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Regiao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The typed character's code is passed to Numeros, and the returned value, converted back to
    ''' Char, replaces the key the box receives. The origin, seller, freight and currency boxes use
    ''' the same line.
    ''' </summary>
    Private Sub txt_Regiao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regiao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    ''' <summary>
    ''' Follows the classification flow against TBL_REGIAO by CD_REGIAO. The SELECT also returns
    ''' CD_REGIAO, but only DS_REGIAO reaches lbl_Regiao.
    ''' </summary>
    Private Sub txt_Regiao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Regiao.Validating
        Dim rds As ADODB.Recordset = Nothing
        Try

            If txt_Regiao.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Regiao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Região."
                Application.DoEvents()

                rds = New ADODB.Recordset
                With rds
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Comando As String = "SELECT CD_REGIAO, DS_REGIAO FROM DBO.TBL_REGIAO WHERE CD_REGIAO = " & txt_Regiao.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rds, Comando)
                    Comando = String.Empty
                    ' A missing region shows its own message, and e.Cancel holds focus in
                    ' txt_Regiao.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Nenhuma Região com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        GoTo Sair
                    End If
                    lbl_Regiao.Text = .Fields("DS_REGIAO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
Sair:
                    .Close()
                End With
                rds = Nothing
            Else
                ' Non-numeric region text clears lbl_Regiao and the icon without cancelling, so an
                ' empty region is allowed.
                lbl_Regiao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Fechar_Recordset(rds)
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the form name with suffix "_Regiao" in the shared Variaveis.frm_Nome, then opens
    ''' frm_PesqPadrao with "frm_Regiao".
    ''' </summary>
    Private Sub btn_Regiao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Regiao.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Regiao"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Origem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem.GotFocus
        Call ComFocus(Me, txt_Origem, "Código da Origem do Cliente.", 1)
    End Sub

    ''' <summary>
    ''' This handler has no Try of its own. btn_Origem_Click wraps its whole body in one, so errors
    ''' raised while opening the search are still reported through Trata_Erros.
    ''' </summary>
    Private Sub txt_Origem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Origem.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call btn_Origem_Click(sender, e)
        End If
    End Sub

    Private Sub txt_Origem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Origem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Origem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem.LostFocus
        Call SemFocus(Me, txt_Origem, 1)
    End Sub

    ''' <summary>
    ''' Origin lookup against TBL_ENTIDADES_ORIGENS by CD_ORIGEM, with lbl_Origem receiving
    ''' DS_ORIGEM. The skip, clear, accept and cancel rules match the classification handler.
    ''' </summary>
    Private Sub txt_Origem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Origem.Validating
        Dim rds As ADODB.Recordset = Nothing
        Try

            If txt_Origem.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Origem.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Origem."
                Application.DoEvents()

                rds = New ADODB.Recordset
                With rds
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Comando As String = "SELECT CD_ORIGEM, DS_ORIGEM FROM DBO.TBL_ENTIDADES_ORIGENS WHERE CD_ORIGEM = " & txt_Origem.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rds, Comando)
                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "Nenhuma Origem com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        GoTo Sair
                    End If
                    lbl_Origem.Text = .Fields("DS_ORIGEM").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
Sair:
                    .Close()
                End With
                rds = Nothing
            Else
                lbl_Origem.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Fechar_Recordset(rds)
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_PesqPadrao with "frm_Origem" after storing the "_Origem" suffix in
    ''' Variaveis.frm_Nome.
    ''' </summary>
    Private Sub btn_Origem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Origem.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Origem"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Origem", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus
        Call ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor.", 1)
    End Sub


    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus
        Call SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)
    End Sub


    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Vendedor_Indicador_Venda_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    ''' <summary>
    ''' A seller code passes only if it exists in TBL_ENTIDADES, has X_VENDEDOR = 1, and is open to
    ''' the current branch in Variaveis.Codigo_Filial. A code that fails any of these gets the same
    ''' not-found message and keeps focus.
    ''' </summary>
    Private Sub txt_Vendedor_Indicador_Venda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating
        Dim rds As ADODB.Recordset = Nothing
        Try

            If txt_Vendedor_Indicador_Venda.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                rds = New ADODB.Recordset
                With rds
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' DS_FILIAIS_ACESSO is matched as a semicolon-separated list. NULL admits
                    ' every branch. Otherwise the branch must be the whole value, sit between
                    ' semicolons, open the list or close it. With branch 3, the values "1;3;5",
                    ' "3;8", "2;3" and "3" match, while "13;4" and "1;33" do not, because each
                    ' pattern ties the code to a delimiter or an end of the string.
                    Dim Comando As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                                            "WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text & " AND X_VENDEDOR = 1 " &
                                          "AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Variaveis.Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Variaveis.Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & "')"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rds, Comando)
                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Vendedor com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        GoTo Sair
                    End If
                    ' DS_ENTIDADE of the matching entity becomes the seller label.
                    lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
Sair:
                    .Close()
                End With
                rds = Nothing
            Else
                lbl_Vendedor_Indicador_Venda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Fechar_Recordset(rds)
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The seller search opens frm_PesqEntidades instead of frm_PesqPadrao. The suffix stored in
    ''' Variaveis.frm_Nome is "_Vendedor_Indicador", not the full control name.
    ''' </summary>
    Private Sub btn_Vendedor_Indicador_Venda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedor_Indicador_Venda.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Vendedor_Indicador"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Frete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub


    Private Sub txt_Frete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub


    Private Sub txt_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Frete_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Freight lookup against TBL_FRETES by CD_FRETE, filling lbl_Frete with DS_FRETE. The accept,
    ''' clear and cancel rules are the same as for the other code fields.
    ''' </summary>
    Private Sub txt_Frete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating
        Dim rds As ADODB.Recordset = Nothing
        Try

            If txt_Frete.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Frete.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                rds = New ADODB.Recordset
                With rds
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Comando As String = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rds, Comando)
                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        GoTo Sair
                    End If
                    lbl_Frete.Text = .Fields("DS_FRETE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
Sair:
                    .Close()
                End With
                rds = Nothing
            Else
                lbl_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Fechar_Recordset(rds)
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The second argument to Centra_Pesquisa is an empty string here, where the other buttons pass
    ''' a form name. The "_Frete" suffix is still stored in Variaveis.frm_Nome before the call.
    ''' </summary>
    Private Sub btn_Frete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Frete.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Frete"
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub

    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub


    Private Sub txt_Moeda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Moeda_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    ''' <summary>
    ''' Currency lookup reads SEL_FINANCEIRO_MOEDAS by CD_MOEDA and shows DS_MOEDA in lbl_Moeda. A
    ''' numeric code with no row cancels and keeps focus in txt_Moeda.
    ''' </summary>
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Dim rds As ADODB.Recordset = Nothing
        Try

            If txt_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Moeda.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                rds = New ADODB.Recordset
                With rds
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Comando As String = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rds, Comando)
                    Comando = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        GoTo Sair
                    End If
                    lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
Sair:
                    .Close()
                End With
                rds = Nothing
            Else
                lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Fechar_Recordset(rds)
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Stores "_Moeda" after the form name in Variaveis.frm_Nome and opens frm_PesqPadrao with
    ''' "frm_Financeiro_Moedas".
    ''' </summary>
    Private Sub btn_Moeda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Moeda.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub


    ''' <summary>
    ''' The search key is routed to btn_Grupo_Click in the same way as for the other code boxes, and
    ''' errors are reported with this handler's name.
    ''' </summary>
    Private Sub txt_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The group box filters keys through Letras, passing the Char directly together with False,
    ''' while the other code boxes here go through Numeros with the character code.
    ''' </summary>
    Private Sub txt_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub


    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

End Class
