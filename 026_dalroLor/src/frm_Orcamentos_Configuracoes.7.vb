' Handles the events of a settings form: each configuration field has its own focus, key-filter,
' search-key and validation handlers. Code fields (default status, default invoice series, service
' invoice series, situation) are checked on Validating. Each check runs a client-side ADO query on
' the shared connection CnBanco, then either fills the description label beside the field or flags
' the field and cancels leaving it. Lookup buttons store a caller name in the shared frm_Nome
' before calling Centra_Pesquisa, so each search request carries its origin. Text fields only
' check for blanks, and value fields call Formata_Campos.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Orcamentos_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores this form's name in frm_Nome and then calls Centra_Pesquisa with frm_PesqFilial and
    ''' "frm_Filial". Unlike most lookup buttons here, it adds no suffix. Any exception goes to
    ''' Trata_Erros with the message plus the current method name, which here gives
    ''' "btn_Filial_Click".
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change-history search only when lbl_Cod holds a numeric code, so with an empty or
    ''' non-numeric label the click does nothing. frm_Nome gets the bare form name and the second
    ''' argument to Centra_Pesquisa is empty.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    '-----------------------------------------------------------------------------------------
    'Código Status Padrão
    Private Sub txt_Status_Padrao_GotFocus(sender As Object, e As EventArgs) Handles txt_Status_Padrao.GotFocus
        ' The same GotFocus, LostFocus, KeyPress and KeyDown set repeats for each code field
        ' below; only the control, the hint text and the lookup button it reaches change.
        ComFocus(Me, txt_Status_Padrao, "Código do Status Padrão.", 1)
    End Sub

    Private Sub txt_Status_Padrao_LostFocus(sender As Object, e As EventArgs) Handles txt_Status_Padrao.LostFocus
        SemFocus(Me, txt_Status_Padrao, 1)
    End Sub

    Private Sub txt_Status_Padrao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status_Padrao.KeyPress
        ' Numeros receives the typed character code, and its return value, converted back to a
        ' Char, replaces the key the TextBox will insert; every numeric code field in this file
        ' uses the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Padrao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status_Padrao.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the lookup button's handler directly,
            ' passing the KeyEventArgs as its EventArgs, so keyboard and mouse open the same
            ' search.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Status_Padrao_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Blank or non-numeric text shows the required-field message and blanks the label, but leaves
    ''' e.Cancel unset, so focus may still move on. Only a numeric code that matches no row cancels
    ''' and keeps focus in the field.
    ''' </summary>
    Private Sub txt_Status_Padrao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status_Padrao.Validating
        Try
            If txt_Status_Padrao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Padrao, "Código do Status Padrão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Status_Padrao.Text = ""

            ElseIf txt_Status_Padrao.Text = txt_DescCampo Then
                ' Text equal to txt_DescCampo skips every check, leaving the label and the error
                ' icon as they were.
                Return
            ElseIf IsNumeric(txt_Status_Padrao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status Padrão."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim RS As New Recordset
                Dim CmdMySql As String
                With RS
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount below return the real row count; ADO
                    ' server-side forward-only cursors report -1 instead.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Codes 2 and 4 are excluded even when they exist in TBL_STATUS, so typing 2
                    ' ends in the not-found branch. The typed text is concatenated straight into
                    ' the SQL after the IsNumeric test above.
                    CmdMySql = "SELECT DS_STATUS FROM DBO.TBL_STATUS WHERE (CD_STATUS <> 2 AND CD_STATUS <> 4) AND CD_STATUS = " & txt_Status_Padrao.Text

                    ' Abrir_RecordSet gets the method name, the form name and 0 along with the
                    ' recordset and the SQL; the lines below read RecordCount and Fields right
                    ' after it returns.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RS, CmdMySql)
                    CmdMySql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Padrao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a code that exists is typed or
                        ' the text is changed to one that skips the query.
                        e.Cancel = True
                    Else
                        ' The DS_STATUS value becomes the label text, and Provider_Erro is sent an
                        ' empty message for this box, where the other branches send the error
                        ' text.
                        lbl_Status_Padrao.Text = .Fields("DS_STATUS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Padrao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Every lookup in this file ends with this same close-and-release of the
                    ' recordset, on both the found and not-found branches.
                    .Close()
                    RS = Nothing
                End With
            Else
                lbl_Status_Padrao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Padrao, "Código do Status Padrão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Status_Padrao_Click(sender As Object, e As EventArgs) Handles btn_Status_Padrao.Click
        Try
            ' The "_Status" suffix on frm_Nome tells this request apart from the situation lookup,
            ' which also opens frm_PesqPadrao.
            frm_Nome = Me.Name & "_Status"

            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    'SERIE PADRAO NOTA FISCAL
    Private Sub txt_Serie_Padrao_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NF.GotFocus
        ComFocus(Me, txt_Serie_Padrao_NF, "Código Série Padrão NF.", 1)
    End Sub

    Private Sub txt_Serie_Padrao_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NF.LostFocus
        SemFocus(Me, txt_Serie_Padrao_NF, 1)
    End Sub

    Private Sub txt_Serie_Padrao_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie_Padrao_NF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Serie_Padrao_NF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie_Padrao_NF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Serie_Padrao_NF_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the status fields, this series code has no blank-text branch. Blank or non-numeric
    ''' text falls to the Else, which blanks the label and sends an empty message instead of a
    ''' required-field one. For example, clearing the box leaves no error and no cancel.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NF_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie_Padrao_NF.Validating
        Try
            If txt_Serie_Padrao_NF.Text = txt_DescCampo Then
                Return
            ElseIf IsNumeric(txt_Serie_Padrao_NF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NF."
                Application.DoEvents()

                Dim RS As New Recordset
                Dim CmdMySql As String
                With RS
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' A series matches only if it belongs to the current Codigo_Filial and
                    ' Codigo_Empresa and has X_ATIVO = 1. An inactive series, or one from another
                    ' branch, takes the not-found path.
                    CmdMySql = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_Serie_Padrao_NF.Text & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RS, CmdMySql)
                    CmdMySql = String.Empty

                    ' Zero rows set the not-found message and cancel, the same as for the status
                    ' fields.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    RS = Nothing
                End With
            Else
                lbl_Serie_Padrao_NF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Serie_Padrao_NF_Click(sender As Object, e As EventArgs) Handles btn_Serie_Padrao_NF.Click
        Try
            ' The NF and NFS buttons pass identical arguments to Centra_Pesquisa. The
            ' "_Serie_Padrao_NF" versus "_Serie_Padrao_NFS" suffix in frm_Nome is the only thing
            ' that tells the two requests apart, so the two suffixes must stay distinct.
            frm_Nome = Me.Name & "_Serie_Padrao_NF"

            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    'SERIE PADRAO NOTA FISCAL SERVIÇO
    Private Sub txt_Serie_Padrao_NFS_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NFS.GotFocus
        ComFocus(Me, txt_Serie_Padrao_NFS, "Código Série Padrão NFS.", 1)
    End Sub

    Private Sub txt_Serie_Padrao_NFS_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NFS.LostFocus
        SemFocus(Me, txt_Serie_Padrao_NFS, 1)
    End Sub

    Private Sub txt_Serie_Padrao_NFS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie_Padrao_NFS.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Serie_Padrao_NFS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie_Padrao_NFS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Serie_Padrao_NFS_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same rules as the NF series above: same table, branch, company and active
    ''' filter, and even the same status-bar text. Only the controls it reads and fills differ.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NFS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie_Padrao_NFS.Validating
        Try
            If txt_Serie_Padrao_NFS.Text = txt_DescCampo Then
                Return
            ElseIf IsNumeric(txt_Serie_Padrao_NFS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NF."
                Application.DoEvents()

                Dim RS As New Recordset
                Dim CmdMySql As String
                With RS
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    CmdMySql = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_Serie_Padrao_NFS.Text & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RS, CmdMySql)
                    CmdMySql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Serie_Padrao_NFS.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    RS = Nothing
                End With
            Else
                lbl_Serie_Padrao_NFS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Serie_Padrao_NFS_Click(sender As Object, e As EventArgs) Handles btn_Serie_Padrao_NFS.Click
        Try
            frm_Nome = Me.Name & "_Serie_Padrao_NFS"

            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------------------------
    'Código Situação
    Private Sub txt_Status_Situacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.GotFocus
        ComFocus(Me, txt_Status_Situacao, "Código da Situação.", 1)
    End Sub

    Private Sub txt_Status_Situacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.LostFocus
        SemFocus(Me, txt_Status_Situacao, 1)
    End Sub

    Private Sub txt_Status_Situacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_Situacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Status_Situacao_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the default-status pattern, but codes are looked up in TBL_STATUS_ORDEM_SERVICO with
    ''' no codes excluded. A blank or non-numeric entry shows the required-situation message without
    ''' cancelling.
    ''' </summary>
    Private Sub txt_Status_Situacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status_Situacao.Validating
        Try
            If txt_Status_Situacao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código da Situação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Status_Situacao.Text = ""

            ElseIf txt_Status_Situacao.Text = txt_DescCampo Then
                Return
            ElseIf IsNumeric(txt_Status_Situacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()

                Dim RS As New Recordset
                Dim CmdMySql As String
                With RS
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    CmdMySql = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & txt_Status_Situacao.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RS, CmdMySql)
                    CmdMySql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    RS = Nothing
                End With
            Else
                lbl_Status_Situacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Código da Situação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Status_Situacao_Click(sender As Object, e As EventArgs) Handles btn_Status_Situacao.Click
        Try
            ' This request is identified by the "_Status_Situacao_Orcamento" suffix and by
            ' "frm_Status_Situacao" as the second argument, where the default-status button passes
            ' an empty string.
            frm_Nome = Me.Name & "_Status_Situacao_Orcamento"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------

    'Validade
    Private Sub txt_Validade_GotFocus(sender As Object, e As EventArgs) Handles txt_Validade.GotFocus
        ' Text and value fields pass 0 as ComFocus's last argument, while the code fields pass 1;
        ' every SemFocus call in this file passes 1.
        ComFocus(Me, txt_Validade, "Prazo de Validade do Orçamento.", 0)
    End Sub

    Private Sub txt_Validade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Validade.KeyPress
        ' Letras is called with the typed Char and False, and CChar of its result replaces the key
        ' before the TextBox inserts it.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Validade_LostFocus(sender As Object, e As EventArgs) Handles txt_Validade.LostFocus
        SemFocus(Me, txt_Validade, 1)
    End Sub

    ''' <summary>
    ''' Trim makes whitespace-only text count as blank, so "   " shows the required message. Neither
    ''' branch sets e.Cancel, so a blank validity never blocks leaving the field.
    ''' </summary>
    Private Sub txt_Validade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Validade.Validating
        Try
            If txt_Validade.Text = txt_DescCampo Then
                Return
            ElseIf Trim(txt_Validade.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Validade, "Prazo de Validade do Orçamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Validade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'Impostos
    Private Sub txt_Impostos_GotFocus(sender As Object, e As EventArgs) Handles txt_Impostos.GotFocus
        ComFocus(Me, txt_Impostos, "Descrição dos Impostos do Orçamento.", 0)
    End Sub

    Private Sub txt_Impostos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Impostos.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Impostos_LostFocus(sender As Object, e As EventArgs) Handles txt_Impostos.LostFocus
        SemFocus(Me, txt_Impostos, 1)
    End Sub

    ''' <summary>
    ''' Applies the same blank check as the validity field, with the taxes message; focus is never
    ''' held here either.
    ''' </summary>
    Private Sub txt_Impostos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Impostos.Validating
        Try
            If txt_Impostos.Text = txt_DescCampo Then
                Return
            ElseIf Trim(txt_Impostos.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Impostos, "Descrição dos Impostos é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Impostos, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '--------------------------------------------------------------------------------------
    'Valor Desconto Crédito Serviços à Vista
    Private Sub txt_VlServicos_AVista_GotFocus(sender As Object, e As EventArgs) Handles txt_VlServicos_AVista.GotFocus
        ComFocus(Me, txt_VlServicos_AVista, "Valor do Serviços a Vista.", 0)
    End Sub

    Private Sub txt_VlServicos_AVista_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlServicos_AVista.KeyPress
        ' NumerosD also gets Me.ActiveControl.Text, which while typing is this box's own current
        ' text, so what it returns can depend on what is already entered as well as on the new
        ' key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlServicos_AVista_LostFocus(sender As Object, e As EventArgs) Handles txt_VlServicos_AVista.LostFocus
        SemFocus(Me, txt_VlServicos_AVista, 1)
    End Sub

    ''' <summary>
    ''' Nothing here checks for blanks or ranges. Apart from the txt_DescCampo early return,
    ''' validation only calls Formata_Campos, so Formata_Campos runs each time either value field is
    ''' validated.
    ''' </summary>
    Private Sub txt_VlServicos_AVista_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlServicos_AVista.Validating
        Try
            If txt_VlServicos_AVista.Text = txt_DescCampo Then
                Return
            End If

            Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------

    'Valor Padrão Frete
    Private Sub txt_VlPadrao_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_VlPadrao_Frete.GotFocus
        ComFocus(Me, txt_VlPadrao_Frete, "Valor Padrão do Frete.", 0)
    End Sub

    Private Sub txt_VlPadrao_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlPadrao_Frete.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlPadrao_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_VlPadrao_Frete.LostFocus
        SemFocus(Me, txt_VlPadrao_Frete, 1)
    End Sub

    ''' <summary>
    ''' Identical to the cash-services value handler above; both end in the same Formata_Campos
    ''' call.
    ''' </summary>
    Private Sub txt_VlPadrao_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlPadrao_Frete.Validating
        Try
            If txt_VlPadrao_Frete.Text = txt_DescCampo Then
                Return
            End If

            Formata_Campos()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '-----------------------------------------------------------------------------------------
    'Dias para Gerar Data de Vencimento
    Private Sub txt_NrDias_Validar_Vencimento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Validar_Vencimento.GotFocus
        ' The days field has no Validating handler in this file. Whether it can be edited at all
        ' depends on cmb_Validar_Vencimento below.
        ComFocus(Me, txt_NrDias_Validar_Vencimento, "Dias para Gerar Data de Vencimento.", 0)
    End Sub

    Private Sub txt_NrDias_Validar_Vencimento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Validar_Vencimento.LostFocus
        SemFocus(Me, txt_NrDias_Validar_Vencimento, 1)
    End Sub

    Private Sub txt_NrDias_Validar_Vencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDias_Validar_Vencimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub cmb_Validar_Vencimento_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Validar_Vencimento.SelectedValueChanged
        ' Index 0 disables the days box and its label. Any other index enables them, including -1
        ' when nothing is selected. For example, picking the first item greys out the box, and
        ' picking the second makes it editable again.
        If cmb_Validar_Vencimento.SelectedIndex = 0 Then
            txt_NrDias_Validar_Vencimento.Enabled = False
            lab_NrDias_Validar_Vencimento.Enabled = False
        Else
            txt_NrDias_Validar_Vencimento.Enabled = True
            lab_NrDias_Validar_Vencimento.Enabled = True
        End If
    End Sub
    '-----------------------------------------------------------------------------------------

    'Números de Registros das últimas vendas
    Private Sub txt_NrRegistros_Ultimas_Vendas_Orcamentos_GotFocus(sender As Object, e As EventArgs) Handles txt_NrRegistros_Ultimas_Vendas_Orcamentos.GotFocus
        ' Only the GotFocus hint is set for this field here, and it passes 0 to ComFocus as the
        ' text and value fields do.
        ComFocus(Me, txt_NrRegistros_Ultimas_Vendas_Orcamentos, "Números Registros Histórico Últimas Vendas.", 0)
    End Sub

End Class
