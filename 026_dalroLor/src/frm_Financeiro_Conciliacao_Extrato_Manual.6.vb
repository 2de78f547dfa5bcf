' Event handlers for a filter form used in manual statement reconciliation. They check typed
' company, branch and entity codes against their tables through the shared CnBanco connection,
' then show each description in a label or an error icon on the field. They also keep the
' start/end date pair consistent and send the toolbar buttons' shortcut keys. The branch lookup
' reads the company box, so the company should be settled first. Every search opener sets frm_Nome
' before calling Centra_Pesquisa.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Financeiro_Conciliacao_Extrato_Manual
    Inherits System.Windows.Forms.Form

    '1 Código
    'Código da Empresa
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            ' When the text equals txt_DescCampo the handler returns at once, without a query and
            ' without touching the error icon, and validation passes.
            If (txt_Empresa.Text = txt_DescCampo) Then Exit Sub
            ' Only numeric text is looked up, because the code is joined unquoted into the SQL.
            ' Any other text, empty included, is not rejected: it only clears the label and the
            ' error.
            If IsNumeric(txt_Empresa.Text) Then
                'Pesquisa o Código digitado.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status bar repaint before the synchronous query holds the UI
                ' thread.
                Application.DoEvents()

                Dim Rst_NewRecord As ADODB.Recordset = New ADODB.Recordset()
                ' Both variables point to the same Recordset object, so properties set through
                ' this one are what Abrir_RecordSet sees on Rst_NewRecord.
                Dim Rst_NewRecord_OPEN As ADODB.Recordset = Rst_NewRecord
                With Rst_NewRecord_OPEN
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount; a default
                    ' server-side forward-only cursor reports -1. The zero test below relies on
                    ' the real count.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' Typing 5 gives "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE
                ' CD_EMPRESA = 5".
                Dim WHERE As String = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                ' The recordset is read right after this call, so the call must leave it open on
                ' the query. The method and form names travel along with it.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_NewRecord, WHERE)
                ' The Finally block closes the recordset even when reading the field throws; the
                ' outer Catch then reports the error.
                Try
                WHERE = String.Empty
                'Se não existe o codigo de pesquisa, retorna e mensagem 
                If (Rst_NewRecord_OPEN.RecordCount = 0) Then
                    ' An unknown code gets the message on the field, and setting Cancel keeps
                    ' focus in the box until a valid code or other allowed text is entered.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only the first row's description is shown; the lookup matches a single code.
                    lbl_Empresa.Text = Rst_NewRecord_OPEN.Fields("DS_EMPRESA").Value
                    ' On success the same call with an empty message is used, which replaces the
                    ' message set by an earlier failure.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If
                Finally
                    Call Fechar_Recordset(Rst_NewRecord_OPEN)
                End Try
                ' The references are dropped after Fechar_Recordset has already run in the Finally
                ' block.
                Rst_NewRecord = Nothing : Rst_NewRecord_OPEN = Nothing
            Else
                'Não é numerico.
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Any exception is passed to Trata_Erros with its message and this method's name.
            ' Cancel stays unset, so focus may leave the field.
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' With no Handles clause, this runs only where it is wired or called elsewhere. No caller for
    ''' it appears here, unlike the branch and entity buttons.
    ''' </summary>
    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            frm_Nome = Me.Name
            ' frm_Nome must be assigned before Centra_Pesquisa, and every search opener in this
            ' form keeps that order.
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '2 Código
    'Código da Filial
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ' Text fields here pass 1 as the last ComFocus argument and the date and account fields
        ' pass 0, while every SemFocus call passes 1.
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The character goes through its numeric code: NumerosP receives the Int32 value and its
        ' result is turned back into a Char, which replaces the keystroke.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The search key Cd_Campo_Pesq opens the branch search exactly as the button would.
            If (e.KeyCode = Cd_Campo_Pesq) Then btn_Filial_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' This uses the same txt_DescCampo early exit as the company field.
            If (txt_Filial.Text = txt_DescCampo) Then Exit Sub
            If IsNumeric(txt_Filial.Text) Then
                'Pesquisa o Código digitado.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Rst_NewRecord As ADODB.Recordset = New ADODB.Recordset()
                Dim Rst_NewRecord_OPEN As ADODB.Recordset = Rst_NewRecord
                With Rst_NewRecord_OPEN
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' The branch is looked up under the code typed in txt_Empresa, or Codigo_Empresa when
                ' none is typed, so a branch of the company being filtered is found.
                Dim WHERE As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & IIf(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, Codigo_Empresa)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_NewRecord, WHERE)
                Try
                WHERE = String.Empty
                'Se não existe o codigo de pesquisa, retorna e mensagem 
                If (Rst_NewRecord_OPEN.RecordCount = 0) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    ' When no branch of that company has the code, focus stays in the field.
                    e.Cancel = True
                Else
                    lbl_Filial.Text = Rst_NewRecord_OPEN.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                Finally
                    ' The recordset is closed in the Finally block on both outcomes, matching the
                    ' company lookup.
                    Call Fechar_Recordset(Rst_NewRecord_OPEN)
                End Try
                Rst_NewRecord = Nothing : Rst_NewRecord_OPEN = Nothing
            Else
                'Não é numerico.
                lbl_Filial.Text = ""
                ' Non-numeric branch text clears the label and icon without blocking focus.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            frm_Nome = Me.Name
            ' This runs both from the button and from the search key in txt_Filial_KeyDown.
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '3 Código
    'Código da Entidade
    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Unlike the code fields above, keystrokes here go through Letras with True, so non-digit
        ' text can reach Validating and take the search branch below.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The search key opens the entity search by calling the button handler directly.
            If (e.KeyCode = Cd_Campo_Pesq) Then btn_Entidade_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If (txt_Entidade.Text = txt_DescCampo) Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                'Pesquisa o Código digitado.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Rst_NewRecord As ADODB.Recordset = New ADODB.Recordset()
                Dim Rst_NewRecord_OPEN As ADODB.Recordset = Rst_NewRecord
                With Rst_NewRecord_OPEN
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' An entity code such as 12 gives "... FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE =
                ' 12".
                Dim WHERE As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_NewRecord, WHERE)
                Try
                WHERE = String.Empty
                'Se não existe o codigo de pesquisa, retorna e mensagem 
                If (Rst_NewRecord_OPEN.RecordCount = 0) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Focus is held until an existing entity code is entered.
                    e.Cancel = True
                Else
                    lbl_Entidade.Text = Rst_NewRecord_OPEN.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If
                Finally
                    Call Fechar_Recordset(Rst_NewRecord_OPEN)
                End Try
                Rst_NewRecord = Nothing : Rst_NewRecord_OPEN = Nothing
            ElseIf txt_Entidade.Text <> "" Then
                ' Non-numeric, non-empty text opens the entity search instead of a lookup. It
                ' passes this form's name, where the button passes "frm_Clientes". Validation is
                ' not cancelled.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqEntidades, "frm_Financeiro_Conciliacao_Extrato_Manual", False, False)
            Else
                'Não é numerico.
                lbl_Entidade.Text = ""
                ' Only an empty box reaches this path, which clears the label and the icon.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            frm_Nome = Me.Name
            ' The second argument differs from the one passed by the Validating path above, so the
            ' two ways of opening the entity search do not hand Centra_Pesquisa the same value.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'DtInicial
    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Same code-conversion pattern as the branch field, using Numeros instead of NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                ' Format_Data works on the box itself and returns False for text it cannot accept.
                ' In that case focus is held and the exit skips the icon clearing below.
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Every accepted start date overwrites the end date, so a one-day range is the
                    ' default after editing the start.
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                ' Clearing the start also clears the end, so the pair never holds only an end
                ' date.
                txt_DtFinal.Text = ""
            End If

            ' Both icons are cleared, which also removes any order error left on the end date.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'DtFinal
    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub
    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, txt_DtFinal, 1)
    End Sub
    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                ' A rejected end date holds focus just as a rejected start date does.
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    e.Cancel = True
                    Exit Sub
                ElseIf IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    ' An end day earlier than the start day gets a message, but Cancel is not set,
                    ' so focus can still leave with the icon showing.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            ElseIf Not IsDate(txt_DtFinal.Text) Then
                txt_DtFinal.Text = txt_DtInicial.Text
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Conciliacao_Extrato_Manual_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            'Restaura as configurações originais do formulário chamador.
            Call Carrega_Configuracoes_Formulario(Me)
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conciliar_Click(sender As Object, e As EventArgs) Handles btn_Conciliar.Click
        ' This has no local Try, so errors are left to Conciliar itself.
        Call Conciliar()
    End Sub

    Private Sub btn_Desconciliar_Click(sender As Object, e As EventArgs) Handles btn_Desconciliar.Click
        ' This likewise relies on Desconciliar for its own error handling.
        Call Desconciliar()
    End Sub


    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' The button replays the form's print key: the key name from Busca_Descricao_Tecla is
            ' wrapped in braces for SendKeys, so a returned name F5 becomes "{F5}".
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The search button uses the same replay, with Cd_Pesquisar.
            System.Windows.Forms.SendKeys.Send("{" & _
                                                Busca_Descricao_Tecla(Cd_Pesquisar) & _
                                                "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Exit is also routed through its key, Cd_Sair, rather than closing the form here.
            System.Windows.Forms.SendKeys.Send("{" & _
                                                Busca_Descricao_Tecla(Cd_Sair) & _
                                                "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            ' Type_Cast(Me) runs first and Formata_Campos after it, the same formatting call used
            ' when the form is shown.
            Call Type_Cast(Me)
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            ' The search key calls btn_Conta_Corrente_Click, which this form declares outside the
            ' code here.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Corrente_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' Account codes use the same Letras filter as the entity field, not the digit filters.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
End Class
