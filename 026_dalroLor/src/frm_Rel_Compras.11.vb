' Handles the filter fields of a purchases report form. Each field is a code text box paired with
' a description label and a search button: product, material group, entity group, subgroup, stock
' location and lot. Every box follows the same cycle. GotFocus and LostFocus hand the box to
' ComFocus and SemFocus, KeyPress passes each typed character through a filter helper, and
' pressing the Cd_Campo_Pesq key runs the matching button handler. Validating looks up a numeric
' code on the shared CnBanco connection, then either fills the label with the description or flags
' the box through frm_Principal.ErrorProvider and cancels the focus change. Search buttons write
' the shared frm_Nome before calling Centra_Pesquisa, and the information button picks table names
' from the selected report type.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade

Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing the Cd_Campo_Pesq key calls btn_Produto_Click directly, passing the KeyEventArgs as
    ''' its EventArgs, so the key and the button open the same materials search.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            'Chamar as Pesquisas
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception
            ' Errors go to Trata_Erros with the handler's own name, read by reflection, appended
            ' after "Natureza do Evento:", so the message tells which event failed.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' The typed character is replaced by whatever Letras returns for it with False as the
        ' second argument; assigning KeyChar changes the character the box receives.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' When the text equals txt_DescCampo the handler leaves at once, so the label and
            ' error icon keep their previous state and focus is never held.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub
            ' There are three branches: a numeric code is looked up in the database, non-numeric
            ' text opens the materials search, and an empty box clears the label and error icon.
            If IsNumeric(txt_Produto.Text) Then
                'Caso esteja digitado, verifica se o Número existe no BD
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                ' DoEvents lets the status bar repaint the waiting message before the query blocks
                ' the UI thread.
                Application.DoEvents()

                Dim AdoRsConsulta As New ADODB.Recordset
                Dim AdoRsConsultaWith As ADODB.Recordset, SqlStr As String

                AdoRsConsultaWith = AdoRsConsulta
                With AdoRsConsultaWith
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fill RecordCount with the real number of
                    ' rows, which the zero test below depends on; with a server-side cursor ADO
                    ' may report -1 instead of a count.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    'Carrega a Consulta ao BD 
                    SqlStr = "SELECT DS_MATERIAL " _
                        & "FROM DBO.SEL_MATERIAIS " _
                        & "WHERE CD_MATERIAL = " & CLng(txt_Produto.Text) _
                        & " AND (X_ATIVO = 1)" _
                        & " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"

                    ' Only active materials match, and only those whose branch list is null, empty
                    ' or contains Codigo_Filial. Spaces are removed and the list is wrapped in
                    ' semicolons so that only whole entries match: "1; 3" becomes ";1;3;", which
                    ' matches "%;3;%" for branch 3, while branch 13 gives "%;13;%" and does not
                    ' match. A number beyond the Long range makes CLng throw, which lands in the
                    ' Catch.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, AdoRsConsulta, SqlStr)

                    SqlStr = ""

                    ' Zero rows means the code is absent, inactive or limited to other branches;
                    ' the error text goes on the box and e.Cancel keeps focus there until the text
                    ' changes to something that validates.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's description is read. Passing an empty message to
                        ' Provider_Erro afterwards clears any error icon left from an earlier
                        ' failed attempt.
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    'Fecha a Tabela...
                    .Close()
                End With

                ' Both variables refer to the same recordset, so clearing both drops every
                ' reference the handler holds after Close.
                AdoRsConsulta = Nothing
                AdoRsConsultaWith = Nothing
            ElseIf txt_Produto.Text <> "" Then
                ' frm_Nome receives at most the first 15 characters of Me.Name before the search
                ' opens; a name such as "frm_Rel_Compras" is exactly 15 characters and passes
                ' whole.
                frm_Nome = Mid(Me.Name, 1, 15)
                Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                ' The text is tested again after Centra_Pesquisa returns. The box, label and error
                ' icon are cleared only if the text is still not numeric; a numeric value present
                ' at that point is kept without a lookup in this pass.
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Empty text is accepted: the label and error icon are cleared and validation is
                ' not cancelled.
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try

            ' This is the same frm_Nome assignment as in the validation branch, so frm_Nome holds
            ' the same value whichever path opens the materials search.
            frm_Nome = Mid(Me.Name, 1, 15)
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            ' The combo text is compared with labels built by FormatarMensagemRamoAtividade, so
            ' the cases follow whatever wording that call returns, not the literal strings passed
            ' to it.
            Select Case cmb_Relatorio.Text

                ' Purchase-order and purchases reports share TMP_COMPRAS and SRE_REL_COMPRAS.
                ' Combo text matching no case does nothing.
                Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Ordem de Compra"), _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Compras")
                    Call Informacao_Tabelas(Me, "TMP_COMPRAS", "SRE_REL_COMPRAS")

                Case _adequacaoRamoAtividade.FormatarMensagemRamoAtividade("Outras Entradas")
                    Call Informacao_Tabelas(Me, "TMP_OUTRAS_ENTRADAS", "SRE_REL_OUTRAS_ENTRADAS")

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        ' ComFocus receives the form, the box, a hint text and 1; the stock location and lot boxes
        ' pass 0 in that position instead.
        Call ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' The character code goes to NumerosP and the result is converted back to a Char,
        ' replacing the typed key; the subgroup, location and lot boxes use Numeros instead.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            'Chamar as Pesquisas
            If e.KeyCode = Cd_Campo_Pesq Then btn_Grupo_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub
            ' Unlike the product box, any non-numeric text here, including empty, only clears the
            ' label and error icon; no search form opens.
            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim AdoRsConsulta As New ADODB.Recordset
                Dim AdoRsConsultaWith As ADODB.Recordset, SqlStr As String

                AdoRsConsultaWith = AdoRsConsulta
                With AdoRsConsultaWith
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    'Carrega a Consulta do BD 
                    SqlStr = "SELECT CD_GRUPO, DS_GRUPO" _
                        & " FROM DBO.TBL_MATERIAIS_GRUPO" _
                        & " WHERE CD_GRUPO = " & CLng(txt_Grupo.Text) _
                        & " AND (X_ATIVO = 1)"

                    ' Only active groups (X_ATIVO = 1) are found, so an inactive code fails
                    ' exactly like a missing one.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, AdoRsConsulta, SqlStr)

                    SqlStr = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    'Fecha a Tabela...
                    .Close()
                End With

                AdoRsConsulta = Nothing
                AdoRsConsultaWith = Nothing
            Else
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click
        Try

            frm_Nome = Mid(Me.Name, 1, 15)
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo_Entidade.GotFocus
        Call ComFocus(Me, txt_Grupo_Entidade, "Código do Grupo de Entidades.", 1)
    End Sub

    Private Sub txt_Grupo_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo_Entidade.KeyDown
        Try
            'Chamar as Pesquisas
            If e.KeyCode = Cd_Campo_Pesq Then btn_Grupo_Entidade_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo_Entidade.KeyPress
        ' The entity group box filters keys with Letras, like the product box, and not with the
        ' numeric helpers used by the material group box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo_Entidade.LostFocus
        Call SemFocus(Me, txt_Grupo_Entidade, 1)
    End Sub

    Private Sub txt_Grupo_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo_Entidade.Validating
        Try
            If txt_Grupo_Entidade.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Grupo_Entidade.Text) Then
                'Caso esteja digitado, verifica se o Número existe no BD
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo Entidade."
                Application.DoEvents()

                Dim AdoRsConsulta As New ADODB.Recordset
                Dim AdoRsConsultaWith As ADODB.Recordset, SqlStr As String

                AdoRsConsultaWith = AdoRsConsulta
                With AdoRsConsultaWith
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    'Carrega a Consulta do BD 
                    SqlStr = "SELECT CD_GRUPO, DS_GRUPO" _
                        & " FROM DBO.TBL_ENTIDADES_GRUPO" _
                        & " WHERE CD_GRUPO = " & CLng(txt_Grupo_Entidade.Text)


                    ' This query has neither an X_ATIVO condition nor a branch filter, so any code
                    ' stored in TBL_ENTIDADES_GRUPO validates.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, AdoRsConsulta, SqlStr)

                    SqlStr = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo_Entidade.Text = .Fields("DS_GRUPO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    'Fecha a Tabela...
                    .Close()
                End With

                AdoRsConsulta = Nothing
                AdoRsConsultaWith = Nothing
            Else
                lbl_Grupo_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo_Entidade.Click
        Try

            ' "_Grupos" is appended, so a 15-character name gives frm_Nome
            ' "frm_Rel_Compras_Grupos". This search opens frm_PesqPadrao with
            ' "frm_Entidades_Grupos" instead of a materials search form.
            frm_Nome = Mid(Me.Name, 1, 15) & "_Grupos"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' The key code passes through Numeros and back to a Char, the same conversion used by the
        ' location and lot boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            'Chamar as Pesquisas
            If e.KeyCode = Cd_Campo_Pesq Then btn_SubGrupo_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_SubGrupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()

                Dim AdoRsConsulta As New ADODB.Recordset
                Dim AdoRsConsultaWith As ADODB.Recordset, SqlStr As String

                AdoRsConsultaWith = AdoRsConsulta
                With AdoRsConsultaWith
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    'Carrega a Consulta do BD 
                    SqlStr = "SELECT CD_SUBGRUPO, DS_SUBGRUPO" _
                        & " FROM DBO.TBL_MATERIAIS_SUBGRUPO" _
                        & " WHERE CD_SUBGRUPO = " & CLng(txt_SubGrupo.Text) _
                        & " AND (X_ATIVO = 1)"

                    ' Only active subgroups match, and the code is checked on its own, with no
                    ' condition tying it to the group typed in txt_Grupo.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, AdoRsConsulta, SqlStr)

                    SqlStr = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    'Fecha a Tabela...
                    .Close()
                End With

                AdoRsConsulta = Nothing
                AdoRsConsultaWith = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SubGrupo.Click
        Try

            frm_Nome = Mid(Me.Name, 1, 15)

            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizacao_Estoque_Cadastro.GotFocus
        ' ComFocus gets 0 here while SemFocus on leaving gets 1; the group and subgroup boxes pass
        ' 1 to both.
        Call ComFocus(Me, txt_Localizacao_Estoque_Cadastro, "Código da Localização no Estoque.", 0)
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizacao_Estoque_Cadastro.LostFocus
        Call SemFocus(Me, txt_Localizacao_Estoque_Cadastro, 1)
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyDown
        Try
            'Chamar as Pesquisas
            If e.KeyCode = Cd_Campo_Pesq Then btn_Localizacao_Estoque_Cadastro_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_Localizacao_Estoque_Cadastro_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Localizacao_Estoque_Cadastro.Validating
        Try

            If txt_Localizacao_Estoque_Cadastro.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Localizacao_Estoque_Cadastro.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Localização Estoque."
                Application.DoEvents()

                Dim AdoRsConsulta As New ADODB.Recordset
                Dim AdoRsConsultaWith As ADODB.Recordset, SqlStr As String

                AdoRsConsultaWith = AdoRsConsulta
                With AdoRsConsultaWith
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    'Carrega a Consulta do BD 
                    SqlStr = "SELECT DS_LOCALIZACAO " _
                        & "FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE " _
                        & "WHERE CD_LOCALIZACAO = " & CLng(txt_Localizacao_Estoque_Cadastro.Text)

                    ' The location lookup has no active-flag or branch condition, so every stored
                    ' location code validates.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, AdoRsConsulta, SqlStr)

                    SqlStr = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The matched description fills the label, and the empty message clears
                        ' any error icon left by an earlier miss.
                        lbl_Localizacao_Estoque_Cadastro.Text = .Fields("DS_LOCALIZACAO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    'Fecha a Tabela...
                    .Close()
                End With

                AdoRsConsulta = Nothing
                AdoRsConsultaWith = Nothing
            Else

                lbl_Localizacao_Estoque_Cadastro.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Localizacao_Estoque_Cadastro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Localizacao_Estoque_Cadastro.Click

        Try

            frm_Nome = Mid(Me.Name, 1, 15)
            ' frm_PesqMateriais_Localizacao_Estoque opens with the same 15-character frm_Nome as
            ' the material searches.
            Call Centra_Pesquisa(frm_PesqMateriais_Localizacao_Estoque, "frm_Materiais_Localizacao_Estoque", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus

        ' Lot passes 0 as the last ComFocus argument, matching the stock location box.
        Call ComFocus(Me, txt_Lote, "Código do Lote.", 0)

    End Sub

    ''' <summary>
    ''' The search key here calls btn_Lote_Click, following the same pattern as the other boxes.
    ''' </summary>
    Private Sub txt_Lote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Lote.KeyDown

        Try

            'Chamar as Pesquisas
            If e.KeyCode = Cd_Campo_Pesq Then btn_Lote_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress

        ' Lot codes share the Numeros character filter with the subgroup and location boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Lote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus
        ' SemFocus receives 1 on leaving, as it does for every box in this form.
        Call SemFocus(Me, txt_Lote, 1)
    End Sub

End Class
