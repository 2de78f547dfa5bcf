' Validates the filter fields of a report form and runs its print action. Branch, subgroup, group,
' brand and product codes are checked against the database: a match puts its description in the
' field's label, and a miss shows an error icon and cancels validation. The lookup buttons, and
' the Cd_Campo_Pesq key in most fields, open search forms through Centra_Pesquisa after setting
' frm_Nome. The product field reads search results back from the shared codigos_Pesquisados and
' Codigo_Pesquisado values. Changing the report or layout combo reconfigures the filters. The
' execute button only sends the print keystroke.
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports nMivorio.TabOrder
Imports System.ComponentModel
Imports System.Security
Imports Microsoft.Win32
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Campo Empresa"

    ''' <summary>
    ''' Text equal to txt_DescCampo skips the handler. Non-numeric text, including empty, clears the
    ''' label and the error and lets focus leave. Numeric text is checked against the branches of
    ''' the company typed in ed_Empresa, or of Codigo_Empresa when ed_Empresa is not numeric. For
    ''' example, ed_Filial "3" with an empty ed_Empresa builds WHERE CD_FILIAL = 3 AND CD_EMPRESA =
    ''' Codigo_Empresa.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating

        Try

            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Filial.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' Lets the status bar repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim varSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what lets RecordCount below give the real row count,
                    ' which the zero test depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                varSql = String.Format("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", ed_Filial.Text, If(IsNumeric(ed_Empresa.Text), ed_Empresa.Text, Codigo_Empresa))

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, varSql)
                varSql = ""

                ' With no matching row, the error icon is shown and e.Cancel keeps focus in the
                ' field until a valid code is entered.
                If Rst.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_Filial.Text = Rst.Fields("DS_FILIAL").Value

                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                Rst = Nothing
            Else
                lbl_Filial.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If


        Catch Excecao As Exception
            ' Exceptions go to Trata_Erros with the handler name appended; e.Cancel is left as it
            ' was, so focus can still move on.
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the branch search for the company typed in ed_Empresa, then fills lbl_Filial through
    ''' BuscarNome from whatever code ed_Filial holds afterwards.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try

            ' Every lookup in this file sets frm_Nome before opening a search. If Me.Name matches
            ' the class name, its first 17 characters are "frm_Rel_Materiais".
            frm_Nome = Mid(Me.Name, 1, 17)

            frm_PesqFilial.campoEmpresa = ed_Empresa.Text
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)


            ' BuscarNome runs after Centra_Pesquisa returns, so the label reflects the code the
            ' search left in ed_Filial.
            BuscarNome(ed_Filial, lbl_Filial, "TBL_EMPRESAS_FILIAIS", "CD_FILIAL", "DS_FILIAL", "", "")

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

#Region "Campo SubGrupo"
    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        ' ComFocus and SemFocus bracket the field's focus, passing the hint text shown while it is
        ' active.
        ComFocus(Me, Me.txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub
    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, Me.txt_SubGrupo, 1)
    End Sub
    Private Sub txt_SubGrupo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' The typed character's code goes through NumerosP, and whatever it returns replaces the
        ' key. Grupo uses the same filter, while the date and brand fields use Numeros.
        Dim nkeyascii As Integer
        nkeyascii = Convert.ToInt32(e.KeyChar)
        e.KeyChar = Convert.ToChar(NumerosP(nkeyascii))
    End Sub
    Private Sub txt_SubGrupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown

        Try

            ' The Cd_Campo_Pesq key opens the same search as the lookup button.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_SubGrupo_Click(sender, e)

            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as the branch field, but only active subgroups (X_ATIVO = 1) are accepted. An
    ''' inactive code gets the "no record" error just like an unknown one.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating

        Try

            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            'Condições do Lostfocus
            If IsNumeric(txt_SubGrupo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim varSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With


                varSql = "SELECT CD_SUBGRUPO, " &
                         "DS_SUBGRUPO " &
                         "FROM DBO.TBL_MATERIAIS_SUBGRUPO " &
                         "WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " " &
                         "AND (X_ATIVO = 1)"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, varSql)
                varSql = ""

                If Rst.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_SubGrupo.Text = Rst.Fields("DS_SUBGRUPO").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                Rst = Nothing
            Else
                lbl_SubGrupo.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Unlike the branch lookup, no BuscarNome follows the search. lbl_SubGrupo is filled only when
    ''' txt_SubGrupo is next validated.
    ''' </summary>
    Private Sub btn_SubGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SubGrupo.Click
        Try

            frm_Nome = Mid(Me.Name, 1, 17)

            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "Campo Grupo"
    ''' <summary>
    ''' The group field repeats the subgroup pattern against TBL_MATERIAIS_GRUPO.
    ''' </summary>
    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, Me.txt_Grupo, "Código do Grupo.", 1)
    End Sub
    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, Me.txt_Grupo, 1)
    End Sub
    Private Sub txt_Grupo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        Dim nkeyascii As Integer
        nkeyascii = Convert.ToInt32(e.KeyChar)
        e.KeyChar = Convert.ToChar(NumerosP(nkeyascii))
    End Sub
    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Grupo_Click(sender, e)

            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Numeric text must match an active group, or validation is cancelled. Other text clears the
    ''' label and passes.
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating

        Try

            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            'Condições do Lostfocus
            If IsNumeric(txt_Grupo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim varSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                varSql = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text & " AND (X_ATIVO = 1)"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, varSql)
                varSql = ""

                If Rst.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_Grupo.Text = Rst.Fields("DS_GRUPO").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                Rst = Nothing
            Else
                lbl_Grupo.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' As with subgroups, the label is left for txt_Grupo_Validating to fill.
    ''' </summary>
    Private Sub btn_Grupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click
        Try

            frm_Nome = Mid(Me.Name, 1, 17)

            Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs the print action by sending the key whose description Busca_Descricao_Tecla returns for
    ''' Cd_Imprimir, wrapped in braces as SendKeys expects. For example, a description of F5 is sent
    ''' as "{F5}". The button and the keyboard therefore share one path through whatever handles
    ''' that keystroke.
    ''' </summary>
    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#Region "Campo Produto"
    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus

        ComFocus(Me, Me.txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus

        SemFocus(Me, Me.txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Produto_Click(sender, e)

            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Characters go through Letras instead of a digit filter, because the field also accepts
    ''' search text and ';'-separated code lists.
    ''' </summary>
    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Three cases. A numeric code is looked up directly. Non-empty text without ';' is treated as
    ''' search text: it opens the material search and writes the result back. Empty text or a ';'
    ''' list clears the error and resets the shared search results.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try

            If IsNumeric(txt_Produto.Text) = True Then

                Dim varSql_OpcaoStatus As String = String.Empty

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim varSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' cmb_Status_Produto narrows the lookup. Index 0 accepts only active materials,
                ' index 1 only inactive ones, and any other index, including -1 with nothing
                ' selected, adds no status filter.
                Select Case cmb_Status_Produto.SelectedIndex
                    Case 0 'Ativo
                        varSql_OpcaoStatus = " AND (X_ATIVO = 1) "
                    Case 1 'Inativo
                        varSql_OpcaoStatus = " AND (X_ATIVO = 0) "
                    Case Else
                        varSql_OpcaoStatus = " "
                End Select

                ' When X_Controlar_Estoque_Servicos is False, services (X_SERVICO = 1) are
                ' excluded, so a service code fails validation.
                If X_Controlar_Estoque_Servicos = False Then
                    ' The material passes the branch test when CD_FILIAL_MATERIAL is null or
                    ' empty, or when its list contains Codigo_Filial. For example, "1; 13" becomes
                    ' ";1;13;". That matches '%;13;%' for branch 13 but not '%;3;%' for branch 3,
                    ' because the surrounding ';' stops partial matches. The test uses
                    ' Codigo_Filial, not the ed_Filial field.
                    varSql = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS " &
                    "WHERE (X_SERVICO = 0) AND " &
                    "(CD_MATERIAL = " & txt_Produto.Text & ") AND " &
                        "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%') " &
                    varSql_OpcaoStatus
                Else
                    varSql = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS " &
                    "WHERE (CD_MATERIAL = " & txt_Produto.Text & ") AND " &
                        "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%') " &
                    varSql_OpcaoStatus
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, varSql)
                varSql = ""

                ' An unknown, filtered-out or wrong-branch code cancels validation and keeps focus
                ' in the field.
                If Rst.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_Produto.Text = Rst.Fields("DS_MATERIAL").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                Rst = Nothing

            ElseIf txt_Produto.Text <> "" AndAlso txt_Produto.Text.Contains(";") = False Then
                ' The shared results are cleared before the search opens, so a result from an
                ' earlier search cannot be taken as this one's.
                frm_Nome = Mid(Me.Name, 1, 17)
                codigos_Pesquisados = ""
                Codigo_Pesquisado = 0
                Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                ' A multi-code string takes priority, then a nonzero single code, else the typed
                ' text stays. For example, codigos_Pesquisados "" and Codigo_Pesquisado 125 give
                ' "125", and neither set leaves the search text unchanged.
                txt_Produto.Text = If(String.IsNullOrEmpty(codigos_Pesquisados), If(Codigo_Pesquisado = 0, txt_Produto.Text, Codigo_Pesquisado), codigos_Pesquisados)
                BuscarNome(txt_Produto, lbl_Produto, "TBL_MATERIAIS", "CD_MATERIAL", "DS_MATERIAL", "", "")

                ' If the search produced neither a number nor a ';' list, the leftover search text
                ' is cleared along with the label and error, and validation still passes.
                If IsNumeric(txt_Produto.Text) = False AndAlso txt_Produto.Text.Contains(";") = False Then
                    Me.txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                ' A ';' list keeps the label set by the search, while empty text clears it.
                lbl_Produto.Text = If(txt_Produto.Text.Contains(";") = False, "", lbl_Produto.Text)
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                ' Resetting here keeps later lookups from reading stale results.
                codigos_Pesquisados = ""
                Codigo_Pesquisado = 0

            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Opens the material search and copies its result into txt_Produto, then refreshes the label
    ''' through BuscarNome.
    ''' </summary>
    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click

        Try

            frm_Nome = Mid(Me.Name, 1, 17)

            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            ' Same priority as in validation, except that an empty result clears the field here
            ' instead of keeping the typed text.
            txt_Produto.Text = If(String.IsNullOrEmpty(codigos_Pesquisados), If(Codigo_Pesquisado = 0, "", Codigo_Pesquisado), codigos_Pesquisados)

            BuscarNome(txt_Produto, lbl_Produto, "TBL_MATERIAIS", "CD_MATERIAL", "DS_MATERIAL", "", "")

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
        ' This sits after the Try block, so focus moves to txt_SubGrupo even when the lookup
        ' raised an error.
        Me.txt_SubGrupo.Focus()
    End Sub
#End Region

    ''' <summary>
    ''' A report change first rebuilds the layout combo and then reconfigures the filters, so
    ''' Configura_Filtros runs after the layout combo has been rebuilt.
    ''' </summary>
    Private Sub cmb_Relatorio_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Relatorio.SelectedIndexChanged

        Configura_Layout_Combo_Relatorios()
        Configura_Filtros()

    End Sub
    ''' <summary>
    ''' A layout change only reconfigures the filters.
    ''' </summary>
    Private Sub cmb_Layout_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_Layout.SelectedIndexChanged

        Configura_Filtros()

    End Sub

#Region "Campo Data Inicial"
    Private Sub txt_DtInicial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus

        ComFocus(Me, Me.txt_DtInicial, "Data Inicial.", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus

        SemFocus(Me, Me.txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        Dim nkeyascii As Integer
        nkeyascii = Convert.ToInt32(e.KeyChar)
        e.KeyChar = Convert.ToChar(Numeros(nkeyascii))
    End Sub
    ''' <summary>
    ''' An empty date shows the required-field error but does not cancel, so focus can leave. A
    ''' non-empty date must pass Format_Data, or validation is cancelled.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            If Me.txt_DtInicial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            End If

            ' Whitespace-only text is not empty, so it skips both the required message and the
            ' format check.
            If Trim(Me.txt_DtInicial.Text) <> "" Then
                If Format_Data(txt_DtInicial, Me.txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            Dim varTipoRel As String = Me.cmb_Relatorio.Text


            ' For the "Inventário" report, the final date is copied from the initial date, so the
            ' range covers a single day.
            If varTipoRel = "Inventário" Then
                Me.txt_DtFinal.Text = Me.txt_DtInicial.Text
            End If


        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "Campo Data Final"

    Private Sub txt_DtFinal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus

        ComFocus(Me, Me.txt_DtFinal, "Data Final.", 0)
    End Sub
    Private Sub txt_DtFinal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus

        SemFocus(Me, Me.txt_DtFinal, 1)
    End Sub
    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        Dim nkeyascii As Integer
        nkeyascii = Convert.ToInt32(e.KeyChar)
        e.KeyChar = Convert.ToChar(Numeros(nkeyascii))
    End Sub
    ''' <summary>
    ''' Same rules as the initial date: empty only shows the error, and a Format_Data failure
    ''' cancels. There is no report-specific handling here.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try

            If Me.txt_DtFinal.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            End If

            If Trim(Me.txt_DtFinal.Text) <> "" Then
                If Format_Data(txt_DtFinal, Me.txt_DtFinal.Text) = False Then
                    e.Cancel = True
                End If
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "Campo Marca"
    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus

        ComFocus(Me, Me.txt_Marca, "Código da Marca.", 0)
    End Sub
    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus

        SemFocus(Me, Me.txt_Marca, 1)
    End Sub
    Private Sub txt_Marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Marca_Click(sender, e)

            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Only what Numeros lets through reaches the field, so brand codes are entered as digits.
    ''' </summary>
    Private Sub txt_Marca_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Numeric text must match an active brand in TBL_MATERIAIS_MARCA, or validation is cancelled.
    ''' Other text clears lbl_Marca and the error, and text equal to txt_DescCampo is skipped.
    ''' </summary>
    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating

        Try

            If txt_Marca.Text = txt_DescCampo Then Exit Sub

            'Condições do Lostfocus
            If IsNumeric(txt_Marca.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim varSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                varSql = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, varSql)
                varSql = ""

                If Rst.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True
                Else
                    lbl_Marca.Text = Rst.Fields("DS_MARCA").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed only on the numeric path, after its description has been
                ' read into the label.
                Rst.Close()
                Rst = Nothing
            Else
                lbl_Marca.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

End Class
