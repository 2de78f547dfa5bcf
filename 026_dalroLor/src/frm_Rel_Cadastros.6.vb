' Drives the lookup filters of the registrations report form. Each code box filters keystrokes and
' opens a search form, either on the key held in Variaveis.Cd_Campo_Pesq or through its button. On
' Validating, a box queries one table through the shared CnBanco connection and shows the matching
' description in its label. Each lookup opens a client-side recordset through Abrir_RecordSet,
' then uses RecordCount to choose between flagging the box through frm_Principal.ErrorProvider and
' cancelling the focus change, or filling the label and clearing the error. Search buttons write a
' name built from the form's Name into the shared Variaveis.frm_Nome before calling
' Centra_Pesquisa.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Rel_Cadastros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the same search as btn_Tipo. The
    ''' KeyEventArgs is passed on as the button handler's EventArgs, which works because
    ''' KeyEventArgs derives from EventArgs.
    ''' </summary>
    Private Sub txt_Tipo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Tipo_Click(sender, e)
            End If
        Catch ex As Exception
            ' Every handler in this form reports failures the same way. It passes Trata_Erros the
            ' exception text, the running method's name (found by reflection) and the form's Name,
            ' so the report identifies which event failed.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tipo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo.KeyPress
        ' The typed character's code goes through Funcoes.Numeros and the returned code replaces
        ' the key, so the box receives whatever that filter returns instead of the raw keystroke.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Tipo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo.Validating
        Try
            ' Leaves without querying when the text equals the shared Variaveis.txt_DescCampo
            ' value, so that value is neither looked up nor flagged as an error.
            If txt_Tipo.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric text is looked up. IsNumeric is False for an empty box, so clearing the
            ' code takes the Else branch, which blanks the description and removes any error icon
            ' instead of cancelling.
            If IsNumeric(txt_Tipo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Cliente."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' holds the UI thread.
                Call Application.DoEvents()

                Dim Rst As ADODB.Recordset = New ADODB.RecordsetClass
                Dim wSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the actual number of rows,
                    ' which the zero test below depends on. With a server cursor ADO can return
                    ' -1, and a missing code would not be detected.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    wSql = "SELECT DS_TIPO FROM DBO.TBL_ENTIDADES_TIPO " & _
                           "WHERE CD_TIPO = " & txt_Tipo.Text

                    ' The method and form names go to Abrir_RecordSet along with the recordset and
                    ' SQL. For a typed code of 3, the statement ends in "WHERE CD_TIPO = 3".
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst, wSql)

                    wSql = String.Empty

                    Try
                    ' Zero rows means the code does not exist. The error icon is shown beside the
                    ' box, and e.Cancel keeps focus there until a valid or non-numeric entry is
                    ' given.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' On a match, DS_TIPO from the current row becomes the description.
                        ' Setting an empty error text removes any icon left by an earlier failed
                        ' lookup.
                        lbl_Tipo.Text = .Fields("DS_TIPO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    ' Because this runs in Finally, the recordset is closed whether the count test
                    ' and field read succeed or throw.
                    Fechar_Recordset(Rst)
                    End Try
                End With

                Rst = Nothing
            Else
                lbl_Tipo.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Tipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo.Click
        Try
            ' Mid keeps the first 17 characters of the form's Name and appends a suffix. If Name
            ' is "frm_Rel_Cadastros" (exactly 17 characters), the shared value becomes
            ' "frm_Rel_Cadastros_Tipos"; a longer Name would be cut at 17.
            Variaveis.frm_Nome = Mid(Name, 1, 17) & "_Tipos"

            ' The shared Variaveis.frm_Nome is assigned on the line above, before this call, so it
            ' already holds the "_Tipos" name when the generic search form is opened for
            ' "frm_Entidades_Tipos".
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Tipos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub cmb_Layout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Layout.SelectedIndexChanged
        ' Configura_Filtros runs before the Select Case, so the enabling below has the final say
        ' over the three type controls.
        Call Configura_Filtros()

        ' The match is on the combo's displayed text. Only an item shown exactly as "Clientes"
        ' enables the client-type filter.
        Select Case cmb_Layout.Text
            Case "Clientes"
                btn_Tipo.Enabled = True
                lab_Tipo.Enabled = True
                txt_Tipo.Enabled = True
            ' For every other layout the filter is disabled, and both code and description are
            ' blanked so no earlier type stays behind in the disabled controls.
            Case Else
                btn_Tipo.Enabled = False
                lab_Tipo.Enabled = False
                txt_Tipo.Enabled = False
                txt_Tipo.Text = ""
                lbl_Tipo.Text = ""
        End Select
    End Sub
    Private Sub txt_Cidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.GotFocus
        ' ComFocus receives the form, the box, a hint text and a flag. SemFocus in the matching
        ' LostFocus handler is called with the same form, box and flag.
        Call ComFocus(Me, txt_Cidade, "Código da Cidade do Cliente.", 1)
    End Sub
    Private Sub txt_Cidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            ' Same search key as the other code boxes, here opening the city search.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Cidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress
        ' Same Funcoes.Numeros key filter as the type box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Cidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.LostFocus
        Call SemFocus(Me, txt_Cidade, 1)
    End Sub
    Private Sub txt_Cidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
        Try
            ' Skips the lookup for the shared Variaveis.txt_DescCampo value, as in the type box.
            If txt_Cidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Empty or non-numeric text clears the city description and error instead of querying.
            If IsNumeric(txt_Cidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                Call Application.DoEvents()

                Dim Rst As ADODB.Recordset = New ADODB.RecordsetClass
                Dim wSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Cities are read from SEL_ENDERECO_CIDADES, filtered by the numeric CD_CIDADE
                    ' typed in the box.
                    wSql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF, X_ESTRANGEIRA FROM DBO.SEL_ENDERECO_CIDADES " & _
                           "WHERE CD_CIDADE = " & txt_Cidade.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst, wSql)

                    wSql = String.Empty

                    ' A count of zero flags the box and keeps focus in it through e.Cancel.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label joins city and state with a slash. For example, DS_CIDADE
                        ' "Campinas" and DS_UF "SP" give "Campinas/SP".
                        lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_Cidade.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cidade.Click
        Try
            ' The suffix "_Cidade" is appended to the first 17 characters of Name. This search
            ' uses the dedicated frm_PesqCidade form.
            Variaveis.frm_Nome = Mid(Name, 1, 17) & "_Cidade"
            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_UF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UF.GotFocus
        Call ComFocus(Me, txt_UF, "Código do Estado / UF.", 1)
    End Sub
    Private Sub txt_UF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UF.LostFocus
        Call SemFocus(Me, txt_UF, 1)
    End Sub
    Private Sub txt_UF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_UF.KeyDown
        Try
            ' The search key here opens the state search.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_UF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_UF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF.KeyPress
        ' The state box also takes its keys through Funcoes.Numeros, so it expects a numeric state
        ' code rather than letters.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_UF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating
        Try
            ' The same Variaveis.txt_DescCampo check as the other lookups ends the handler early.
            If txt_UF.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric or empty text blanks lbl_UF and clears the error icon.
            If IsNumeric(txt_UF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                Call Application.DoEvents()

                Dim Rst As ADODB.Recordset = New ADODB.RecordsetClass
                Dim wSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' States are matched on the numeric CD_ESTADO. The label shows DS_ESTADO even
                    ' though DS_UF is also selected.
                    wSql = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS " & _
                           "WHERE CD_ESTADO = " & txt_UF.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst, wSql)

                    wSql = String.Empty

                    ' A missing state code is flagged, and e.Cancel blocks leaving the box.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_UF.Text = .Fields("DS_ESTADO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_UF.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_UF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UF.Click
        Try
            ' With a 17-character Name the shared value becomes that name followed by
            ' "_UF_Estados".
            Variaveis.frm_Nome = Mid(Name, 1, 17) & "_UF_Estados"

            ' The three-column search form is opened with an empty second argument, while the
            ' other buttons pass a form name there.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrMelhor_Dia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrMelhor_Dia.GotFocus
        ' ComFocus gets 0 as its last argument here, where the other boxes pass 1, while this
        ' box's LostFocus still passes 1. This box has no lookup, search key or Validating
        ' handler.
        Call ComFocus(Me, txt_NrMelhor_Dia, "Melhor dia para Vencimento das Duplicatas.", 0)
    End Sub
    Private Sub txt_NrMelhor_Dia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrMelhor_Dia.KeyPress
        ' Keystrokes go through the same Funcoes.Numeros filter as the code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrMelhor_Dia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrMelhor_Dia.LostFocus
        Call SemFocus(Me, txt_NrMelhor_Dia, 1)
    End Sub
    Private Sub txt_Grupo_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo_Entidade.GotFocus
        Call ComFocus(Me, txt_Grupo_Entidade, "Código do Grupo de Entidades.", 1)
    End Sub
    Private Sub txt_Grupo_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo_Entidade.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key opens the entity group search.
                btn_Grupo_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Grupo_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo_Entidade.KeyPress
        ' This box filters keys with Funcoes.Letras, not Funcoes.Numeros. The Validating handler
        ' below still queries only when the text is numeric.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Grupo_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo_Entidade.LostFocus
        Call SemFocus(Me, txt_Grupo_Entidade, 1)
    End Sub
    Private Sub txt_Grupo_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo_Entidade.Validating
        Try
            ' The shared Variaveis.txt_DescCampo value skips the lookup here too.
            If txt_Grupo_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Text that IsNumeric rejects, including an empty box, clears the group description
            ' and error.
            If IsNumeric(txt_Grupo_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo Entidade."
                Call Application.DoEvents()

                Dim Rst As ADODB.Recordset = New ADODB.RecordsetClass
                Dim wSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Groups are matched on CD_GRUPO, and only DS_GRUPO is shown in the label.
                    wSql = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO " & _
                           "WHERE CD_GRUPO = " & txt_Grupo_Entidade.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst, wSql)

                    wSql = String.Empty

                    ' An unknown group code shows the error icon and cancels the focus change.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Entidade, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo_Entidade.Text = .Fields("DS_GRUPO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_Grupo_Entidade.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Grupo_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo_Entidade.Click
        Try
            ' Appends "_Grupos" to the first 17 characters of Name before opening the generic
            ' search for "frm_Entidades_Grupos".
            Variaveis.frm_Nome = Mid(Name, 1, 17) & "_Grupos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Classificacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.GotFocus
        ' The hint text is handed to ComFocus with the same flag 1 that SemFocus receives on
        ' LostFocus.
        Call ComFocus(Me, txt_Classificacao, "Código da Classificação.", 1)
    End Sub
    Private Sub txt_Classificacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.LostFocus
        Call SemFocus(Me, txt_Classificacao, 1)
    End Sub
    Private Sub txt_Classificacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            ' The search key opens the classification search.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Classificacao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Classificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        ' Same Funcoes.Numeros key filter as the other numeric code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Classificacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        Try
            ' The shared Variaveis.txt_DescCampo value skips the lookup here as well.
            If txt_Classificacao.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric or empty text resets the label and error without touching the database.
            If IsNumeric(txt_Classificacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."
                Call Application.DoEvents()

                Dim Rst As ADODB.Recordset = New ADODB.RecordsetClass
                Dim wSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The statement reads DS_CLASSIFICACAO for the numeric CD_CLASSIFICACAO typed
                    ' in the box.
                    wSql = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_ENTIDADES_CLASSIFICACAO " & _
                           "WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst, wSql)

                    wSql = String.Empty

                    ' With no row found, the box is flagged and e.Cancel holds focus on it.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_Classificacao.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Classificacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Classificacao.Click
        Try
            ' The suffix "_Classificacao" goes into the shared Variaveis.frm_Nome before the
            ' search for "frm_Entidades_Classificacao" opens.
            Variaveis.frm_Nome = Mid(Name, 1, 17) & "_Classificacao"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Classificacao", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Usuario_Compromisso_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Usuario_Compromisso.GotFocus
        Call ComFocus(Me, txt_Usuario_Compromisso, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Usuario_Compromisso_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Usuario_Compromisso.LostFocus
        Call SemFocus(Me, txt_Usuario_Compromisso, 1)
    End Sub
    Private Sub txt_Usuario_Compromisso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Usuario_Compromisso.KeyPress
        ' This box uses Funcoes.NumerosP instead of Funcoes.Numeros, so it accepts whatever that
        ' filter returns for each key code.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Usuario_Compromisso_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Usuario_Compromisso.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key opens the user search.
                btn_Usuario_Compromisso_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Usuario_Compromisso_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Usuario_Compromisso.Validating
        Try
            ' The lookup is skipped for the shared Variaveis.txt_DescCampo value.
            If txt_Usuario_Compromisso.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the TBL_USUARIOS query; anything else clears
            ' lbl_Usuario_Compromisso.
            If IsNumeric(txt_Usuario_Compromisso.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuário."
                Call Application.DoEvents()

                Dim Rst As ADODB.Recordset = New ADODB.RecordsetClass
                Dim wSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Users are matched on CD_CODUSUARIO.
                    wSql = "SELECT CD_CODUSUARIO, DS_LOGIN FROM DBO.TBL_USUARIOS " & _
                           "WHERE CD_CODUSUARIO = " & txt_Usuario_Compromisso.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Rst, wSql)

                    wSql = String.Empty

                    ' An unknown user code is flagged, and e.Cancel keeps the user in the box.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label shows the user's DS_LOGIN rather than a description column.
                        lbl_Usuario_Compromisso.Text = .Fields("DS_LOGIN").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_Usuario_Compromisso.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Usuario_Compromisso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Usuario_Compromisso.Click
        Try
            ' The suffix "_Usuarios" is stored in the shared Variaveis.frm_Nome before
            ' "frm_Usuarios" is passed to the generic search.
            Variaveis.frm_Nome = Mid(Name, 1, 17) & "_Usuarios"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Usuarios", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        ' ed_Filial only gets focus handling in this form, with no key filter, search key or
        ' Validating lookup.
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        ' Same flag 1 as in its GotFocus call.
        Call SemFocus(Me, ed_Filial, 1)
    End Sub
End Class
