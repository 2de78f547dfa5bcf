' Holds the handlers for the filter controls of the fiscal report form. The code boxes cover stock
' location, CFOP, invoice series, state, group, subgroup and packaging type, and there is also a
' button that lists the report's source tables. Most code boxes follow one cycle: GotFocus and
' LostFocus call ComFocus and SemFocus, KeyPress replaces each keystroke through a shared filter,
' and the shared Cd_Campo_Pesq key runs the box's search button. When focus leaves the location,
' series, state, group or subgroup box, Validating looks the code up through the shared ADO
' connection CnBanco. A hit fills the box's label and clears its icon on
' frm_Principal.ErrorProvider. A miss shows the error and cancels, so focus stays in the box. Each
' search button sets the shared frm_Nome before calling Centra_Pesquisa.
Imports dalroLor.ConexaoBd
Imports dalroLor.Funcoes
Imports dalroLor.Variaveis
Imports ADODB
Imports System.Reflection
Imports System.ComponentModel
Partial Public Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

#Region "CONTROLES OBJECTS FUNCTIONS TELA"

    ''' <summary>
    ''' Chooses the source tables behind the temporary table TMP_REL_FISCAL from the report type in
    ''' cmb_Relatorio. It hands this form, the temporary table name and the table list to
    ''' Informacao_Tabelas.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA TELA INFORMACOES.
        ' ##############################################################################################
        Try
            ' The combo's whole text is matched against three fixed strings. Any other value,
            ' including an empty combo, falls through every Case, so nothing is shown and no error
            ' is raised.
            Select Case cmb_Relatorio.Text
                Case "Saidas"
                    ' The table list is passed as one string. Each vbCrLf & vbTab pair starts a
                    ' new indented line, so the four output tables show one per line under the
                    ' first.
                    Informacao_Tabelas(Me, "TMP_REL_FISCAL", "SRE_REL_FATURAMENTO" &
                                                    vbCrLf & vbTab & "SRE_REL_FATURAMENTO_PDV" &
                                                    vbCrLf & vbTab & "SRE_REL_OUTRAS_SAIDAS" &
                                                    vbCrLf & vbTab & "SRE_REL_FATURAMENTO_SERVICOS")
                ' Input reports draw on two tables: other inputs and purchases.
                Case "Entradas"
                    Informacao_Tabelas(Me, "TMP_REL_FISCAL", "SRE_REL_OUTRAS_ENTRADAS" &
                                                    vbCrLf & vbTab & "SRE_REL_COMPRAS")
                ' The combined report joins the four output tables of the first case and the two
                ' input tables of the second, in that order, six names in all.
                Case "Entradas e Saidas"
                    Informacao_Tabelas(Me, "TMP_REL_FISCAL", "SRE_REL_FATURAMENTO" &
                                                    vbCrLf & vbTab & "SRE_REL_FATURAMENTO_PDV" &
                                                    vbCrLf & vbTab & "SRE_REL_OUTRAS_SAIDAS" &
                                                    vbCrLf & vbTab & "SRE_REL_FATURAMENTO_SERVICOS" &
                                                    vbCrLf & vbTab & "SRE_REL_OUTRAS_ENTRADAS" &
                                                    vbCrLf & vbTab & "SRE_REL_COMPRAS")
            End Select
        Catch ex As Exception
            ' Any exception goes to Trata_Erros. It receives the message, the current method's
            ' name from reflection (here btn_Informacao_Click) and the form name. The handler then
            ' ends without rethrowing. Every handler in this file that has a Try uses the same
            ' pattern.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the hint text and the flag 0 to ComFocus. The location and packaging boxes pass 0,
    ''' while the CFOP, series, state, group and subgroup boxes pass 1.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_Cadastro_GotFocus(sender As Object, e As EventArgs) Handles txt_Localizacao_Estoque_Cadastro.GotFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE FOCO.
        ' ##############################################################################################
        Call ComFocus(Me, txt_Localizacao_Estoque_Cadastro, "Código da Localização no Estoque.", 0)
    End Sub

    ''' <summary>
    ''' For every box in this file, SemFocus is called with 1, whatever flag the box passes to
    ''' ComFocus.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_Cadastro_LostFocus(sender As Object, e As EventArgs) Handles txt_Localizacao_Estoque_Cadastro.LostFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE perde o FOCO.
        ' ##############################################################################################
        Call SemFocus(Me, txt_Localizacao_Estoque_Cadastro, 1)
    End Sub

    ''' <summary>
    ''' Lets the user open the location search from the keyboard instead of clicking the button.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_Cadastro_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyDown

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            ' Cd_Campo_Pesq is a shared key code. The KeyEventArgs is handed on as the click
            ' handler's EventArgs, which it derives from. The search therefore opens exactly as if
            ' btn_Localizacao_Estoque_Cadastro had been clicked.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Localizacao_Estoque_Cadastro_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The typed character goes to Numeros as its UTF-16 code (typing 7 sends 55). The code Numeros
    ''' returns becomes the character the box receives. Convert.ToChar only accepts 0 to 65535 and
    ''' this handler has no Try, so Numeros has to return a code in that range.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_Cadastro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyPress

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA SOMENTE NUMEROS.
        ' ##############################################################################################
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Runs when focus tries to leave the box. It either turns the location code into its
    ''' description or blocks the move. The series, state, subgroup and group boxes below repeat
    ''' this pattern and differ only in table, filters and messages.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_Cadastro_Validating(sender As Object, e As CancelEventArgs) Handles txt_Localizacao_Estoque_Cadastro.Validating

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            ' Text equal to the shared Variaveis.txt_DescCampo value gets no query. The label and
            ' error icon stay as they were, and validation passes.
            If txt_Localizacao_Estoque_Cadastro.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Only text that IsNumeric accepts is put into the SQL. Anything else, including an
            ' empty box, takes the Else branch.
            If IsNumeric(txt_Localizacao_Estoque_Cadastro.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Localização Estoque."
                ' DoEvents lets the status bar repaint with the waiting message before the
                ' database call holds the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_CodigoLocalizacao_Estoque As New Recordset
                Dim Cmd_Pesq As String
                With Rst_CodigoLocalizacao_Estoque
                    .ActiveConnection = CnBanco
                    ' The cursor location is set before Abrir_RecordSet opens the recordset. With
                    ' a client-side cursor, ADO fills RecordCount with the real number of rows,
                    ' and the zero test below depends on that; a server-side forward-only cursor
                    ' reports -1 instead.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    'MONTA SELECT ======================================================================
                    Cmd_Pesq = "SELECT " &
                               "DS_LOCALIZACAO " &
                               "FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE " &
                               "WHERE CD_LOCALIZACAO = " & txt_Localizacao_Estoque_Cadastro.Text
                    ' ==================================================================================
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_CodigoLocalizacao_Estoque, Cmd_Pesq)
                    Cmd_Pesq = String.Empty

                    ' Typing 12 produces WHERE CD_LOCALIZACAO = 12. Zero rows means no location
                    ' has that code.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Setting Cancel keeps focus in the box, so the user cannot move on until
                        ' the code is corrected or cleared.
                        e.Cancel = True
                    Else
                        ' Only the first row's DS_LOCALIZACAO is read, and it is shown beside the
                        ' box.
                        lbl_Localizacao_Estoque_Cadastro.Text = .Fields("DS_LOCALIZACAO").Value
                        ' An empty message for the same box takes the place of any error left by
                        ' an earlier failed attempt.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on both the found and not-found paths.
                    .Close()
                    Rst_CodigoLocalizacao_Estoque = Nothing
                End With

            Else
                ' Non-numeric text clears the label and the error and does not cancel, so the
                ' location filter is left blank.
                lbl_Localizacao_Estoque_Cadastro.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the location search through Centra_Pesquisa, naming frm_Materiais_Localizacao_Estoque
    ''' as the related registration form.
    ''' </summary>
    Private Sub btn_Localizacao_Estoque_Cadastro_Click(sender As Object, e As EventArgs) Handles btn_Localizacao_Estoque_Cadastro.Click

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            ' With the form named after its class, the first 14 characters are exactly
            ' frm_Rel_Fiscal, so frm_Nome becomes frm_Rel_Fiscal. The assignment runs before
            ' Centra_Pesquisa, so the value is already set during the search.
            frm_Nome = Mid(Me.Name, 1, 14)
            Call Centra_Pesquisa(frm_PesqMateriais_Localizacao_Estoque, "frm_Materiais_Localizacao_Estoque", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the CFOP box its hint text and the flag 1.
    ''' </summary>
    Private Sub txt_CFOP_GotFocus(sender As Object, e As EventArgs) Handles txt_CFOP.GotFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE FOCO.
        ' ##############################################################################################
        Call ComFocus(Me, txt_CFOP, "Código da CFOP.", 1)
    End Sub

    Private Sub txt_CFOP_LostFocus(sender As Object, e As EventArgs) Handles txt_CFOP.LostFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE SAI FOCO.
        ' ##############################################################################################
        Call SemFocus(Me, txt_CFOP, 1)
    End Sub

    ''' <summary>
    ''' Unlike the numeric boxes, this one passes the character itself, not its code, to Letras,
    ''' with False as the second argument. The returned value replaces the keystroke.
    ''' </summary>
    Private Sub txt_CFOP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CFOP.KeyPress

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA SOMENTE LETRAS.
        ' ##############################################################################################
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_SerieNF_GotFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.GotFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE FOCO.
        ' ##############################################################################################
        Call ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.LostFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PERDE FOCO.
        ' ##############################################################################################
        Call SemFocus(Me, txt_SerieNF, 1)
    End Sub

    ''' <summary>
    ''' Same code-based keystroke filter as the location box: the character code goes to Numeros and
    ''' comes back through Convert.ToChar.
    ''' </summary>
    Private Sub txt_SerieNF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SerieNF.KeyPress

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA SOMENTO NUMEROS.
        ' ##############################################################################################
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key runs the series search button's handler with the same arguments.
    ''' </summary>
    Private Sub txt_SerieNF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SerieNF.KeyDown

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_SerieNF_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the invoice series, scoped to the company and branch the user is working in.
    ''' </summary>
    Private Sub txt_SerieNF_Validating(sender As Object, e As CancelEventArgs) Handles txt_SerieNF.Validating

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            ' The placeholder check is the same as in the other lookups: equal to
            ' Variaveis.txt_DescCampo means nothing to validate.
            If txt_SerieNF.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_SerieNF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_Pesquisa As New Recordset, Cmd_Pesq As String = ""

                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    'MONTA SELECT ======================================================================
                    Cmd_Pesq = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " &
                               "WHERE CD_SERIE = " & txt_SerieNF.Text & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                    ' ==================================================================================
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, Cmd_Pesq)
                    Cmd_Pesq = String.Empty

                    ' The query also requires CD_FILIAL = Codigo_Filial, CD_EMPRESA =
                    ' Codigo_Empresa and X_ATIVO = 1. A series that exists only for another branch
                    ' or company, or is inactive, therefore counts as not found here. Example:
                    ' text 1 with branch 2 and company 3 gives WHERE CD_SERIE = 1 AND CD_FILIAL =
                    ' 2 AND CD_EMPRESA = 3 AND X_ATIVO = 1.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' DS_SERIE from the first matching row is shown in lbl_SerieNF.
                        lbl_SerieNF.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst_Pesquisa = Nothing
                End With

            Else
                ' Non-numeric text clears the label. Unlike the other lookups, it then sets the
                ' required-field message rather than clearing the icon. e.Cancel stays False, so
                ' focus can still leave the box while the icon shows.
                lbl_SerieNF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SerieNF_Click(sender As Object, e As EventArgs) Handles btn_SerieNF.Click

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            ' Gives frm_Rel_Fiscal_Serie. This value differs from the bare frm_Rel_Fiscal used by
            ' the location, group and subgroup buttons.
            frm_Nome = Mid(Me.Name, 1, 14) & "_Serie"
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UF_GotFocus(sender As Object, e As EventArgs) Handles txt_UF.GotFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE FOCO.
        ' ##############################################################################################
        Call ComFocus(Me, txt_UF, "Código do Estado / UF.", 1)
    End Sub

    Private Sub txt_UF_LostFocus(sender As Object, e As EventArgs) Handles txt_UF.LostFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PERDE FOCO.
        ' ##############################################################################################
        Call SemFocus(Me, txt_UF, 1)
    End Sub

    Private Sub txt_UF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UF.KeyDown

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_UF_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The state box takes a numeric state code, so it uses the digit filter rather than Letras.
    ''' </summary>
    Private Sub txt_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF.KeyPress

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA SOMENTE NUMEROS.
        ' ##############################################################################################
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the state in TBL_ENDERECO_ESTADOS by CD_ESTADO. Unlike the group, subgroup and
    ''' series lookups, there is no active-flag filter.
    ''' </summary>
    Private Sub txt_UF_Validating(sender As Object, e As CancelEventArgs) Handles txt_UF.Validating

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            If txt_UF.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_UF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_CodigoUF As New Recordset
                Dim Cmd_Pesq As String

                With Rst_CodigoUF
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    'MONTA SELECT ======================================================================
                    Cmd_Pesq = "SELECT DS_ESTADO, DS_UF " &
                               "FROM DBO.TBL_ENDERECO_ESTADOS " &
                               "WHERE CD_ESTADO = " & txt_UF.Text
                    ' ==================================================================================
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_CodigoUF, Cmd_Pesq)
                    Cmd_Pesq = String.Empty

                    ' Typing 35 gives WHERE CD_ESTADO = 35. Zero rows means no state has that
                    ' code.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label shows the full state name from DS_ESTADO.
                        lbl_UF.Text = .Fields("DS_ESTADO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst_CodigoUF = Nothing
                End With

            Else
                lbl_UF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_UF_Click(sender As Object, e As EventArgs) Handles btn_UF.Click

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            ' frm_Nome becomes frm_Rel_Fiscal_Estados. The three-column search form is then opened
            ' with frm_Estados as the registration form name.
            frm_Nome = Mid(Me.Name, 1, 14) & "_Estados"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE FOCO.
        ' ##############################################################################################
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PERDE FOCO.
        ' ##############################################################################################
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA SOMENTE NUMEROS.
        ' ##############################################################################################
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_SubGrupo_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the subgroup, restricted to rows with X_ATIVO = 1.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            If txt_SubGrupo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_SubGrupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_CodigoSubGrupo As New Recordset
                Dim Cmd_Pesq As String

                With Rst_CodigoSubGrupo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    'MONTA SELECT ======================================================================
                    Cmd_Pesq = "SELECT CD_SUBGRUPO, DS_SUBGRUPO " &
                               "FROM DBO.TBL_MATERIAIS_SUBGRUPO " &
                               "WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"
                    ' ==================================================================================
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_CodigoSubGrupo, Cmd_Pesq)
                    Cmd_Pesq = String.Empty

                    ' Zero rows covers both an unknown code and an inactive subgroup, and both get
                    ' the same message.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' DS_SUBGRUPO from the first row fills the label. The CD_SUBGRUPO also
                        ' selected is not read.
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst_CodigoSubGrupo = Nothing
                End With

            Else
                lbl_SubGrupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            ' Uses the same bare frm_Rel_Fiscal value as the location and group buttons.
            frm_Nome = Mid(Me.Name, 1, 14)
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE FOCO.
        ' ##############################################################################################
        Call ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PERDE FOCO.
        ' ##############################################################################################
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    ''' <summary>
    ''' Uses NumerosP instead of Numeros, so this box follows its own keystroke rule. Validating
    ''' still checks the text with IsNumeric before any query runs.
    ''' </summary>
    Private Sub txt_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo.KeyPress

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA SOMENTE NUMEROS COM PONTO.
        ' ##############################################################################################
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grupo.KeyDown

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Grupo_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the group in TBL_MATERIAIS_GRUPO, active rows only.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Grupo.Validating

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            If txt_Grupo.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Any text that IsNumeric accepts goes into the WHERE clause exactly as typed.
            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_CodigoGrupo As New Recordset
                Dim Cmd_Pesq As String

                With Rst_CodigoGrupo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    'MONTA SELECT ======================================================================
                    Cmd_Pesq = "SELECT CD_GRUPO, DS_GRUPO " &
                               "FROM DBO.TBL_MATERIAIS_GRUPO " &
                               "WHERE CD_GRUPO = " & txt_Grupo.Text & " AND (X_ATIVO = 1)"
                    ' ==================================================================================
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_CodigoGrupo, Cmd_Pesq)
                    Cmd_Pesq = String.Empty

                    ' Zero rows covers both an unknown code and an inactive group.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' DS_GRUPO from the first row fills lbl_Grupo.
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst_CodigoGrupo = Nothing
                End With

            Else
                lbl_Grupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            ' Same bare frm_Rel_Fiscal value as the location and subgroup buttons, followed by the
            ' group search form.
            frm_Nome = Mid(Me.Name, 1, 14)
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The packaging box passes the flag 0 to ComFocus, like the location box.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Embalagem.GotFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE FOCO.
        ' ##############################################################################################
        Call ComFocus(Me, txt_Tipo_Embalagem, "Código do Tipo de Embalagem.", 0)
    End Sub

    ''' <summary>
    ''' The search key runs the packaging search button's handler, passing the KeyEventArgs as its
    ''' EventArgs.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Embalagem.KeyDown

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PESQUISA.
        ' ##############################################################################################
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Tipo_Embalagem_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same code-based digit filter as the other numeric boxes, with the same 0 to 65535 range
    ''' needed by Convert.ToChar.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Embalagem.KeyPress

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA SOMENTE NUMEROS.
        ' ##############################################################################################
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Leaving the packaging box calls SemFocus with 1, as every box in this file does.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Embalagem.LostFocus

        ' ##############################################################################################
        ' PROCEDIMENTO : CHAMA ROTINA DE PERDE FOCO.
        ' ##############################################################################################
        Call SemFocus(Me, txt_Tipo_Embalagem, 1)
    End Sub

#End Region

End Class
