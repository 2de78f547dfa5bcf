' Handles input on the filter fields of a form that works with per-branch minimum stock. The
' sub-group, group, brand and budget-type boxes each filter keystrokes and open a search form on
' the Cd_Campo_Pesq key or their button. On Validating they look the code up over the shared
' CnBanco connection, then either fill the matching label or cancel so focus stays. Date boxes go
' through Funcoes.Format_Data, and a valid start date is copied into the end date. The all and
' none buttons set X_GERAR both in the dgv_Detalhamento grid and in the current user's rows of a
' temporary table, keeping the two in step.
Imports System.ComponentModel

Imports ADODB

Partial Public Class frm_Materiais_Atualiza_Estoque_Minimo_Filial
    Inherits System.Windows.Forms.Form

#Region "Data Final Emissão Documento"

    ''' <summary>
    ''' An empty end-of-issue date is accepted as is. Any other text must pass Funcoes.Format_Data,
    ''' and a False result cancels validation so focus stays in the box.
    ''' </summary>
    Private Sub txt_DtEmissao_Fim_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Fim.Validating
        Try
            If Trim(txt_DtEmissao_Fim.Text) <> "" Then
                If Funcoes.Format_Data(txt_DtEmissao_Fim, txt_DtEmissao_Fim.Text) = False Then e.Cancel = True
            End If
        Catch ex As Exception
            ' An exception is reported with this handler's name and leaves e.Cancel as it was, so
            ' a failure here does not hold focus in the box.
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Sub-Grupo"

    ''' <summary>
    ''' The focus hint text and the last argument (1 here, 0 for the brand and date boxes) are
    ''' passed to ComFocus; SemFocus always receives 1 in this file.
    ''' </summary>
    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    ''' <summary>
    ''' Each typed character is passed as its code to Funcoes.NumerosP and replaced by the character
    ''' it returns, so that function decides what this box accepts.
    ''' </summary>
    Private Sub txt_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same search as the button; the KeyEventArgs is
            ' handed on as the click's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            ' When the box holds the txt_DescCampo value, the lookup is skipped and validation
            ' passes, leaving the label and error icon as they were.
            If txt_SubGrupo.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Only numeric text is looked up. Empty or non-numeric text clears the description and
            ' the error icon and still lets focus leave, so the filter can be left blank.
            If IsNumeric(txt_SubGrupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                ' DoEvents lets the status text repaint before the query runs on the UI thread.
                Application.DoEvents()

                Dim TBPesquisa As New Recordset
                Dim TSQLPesquisa As String

                With TBPesquisa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the actual number of fetched
                    ' rows, which the not-found check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The IsNumeric check above is what keeps this concatenated code a number.
                    ' Only rows with X_ATIVO = 1 match, so an inactive sub-group is reported
                    ' exactly like a code that does not exist.
                    TSQLPesquisa = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO " & _
                                   "WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TBPesquisa, TSQLPesquisa)

                    TSQLPesquisa = ""

                    ' No match shows the error icon and cancels, keeping focus in the box. A match
                    ' writes DS_SUBGRUPO into the label and clears any earlier error icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed on both branches. An exception raised before this
                    ' point skips the close and goes straight to the Catch.
                    .Close()
                End With

                TBPesquisa = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As System.EventArgs) Handles btn_SubGrupo.Click
        Try
            ' frm_Nome is set before the search form opens so the search form can tell which form
            ' called. Group and sub-group use the plain form name because each has a search form
            ' of its own.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Grupo"

    Private Sub txt_Grupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the sub-group box, against TBL_MATERIAIS_GRUPO with the same
    ''' active-only filter. A match fills lbl_Grupo; no match cancels the move.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Grupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim TBPesquisa As New Recordset
                Dim TSQLPesquisa As String

                With TBPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    TSQLPesquisa = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO " & _
                                   "WHERE CD_GRUPO = " & txt_Grupo.Text & " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TBPesquisa, TSQLPesquisa)
                    TSQLPesquisa = ""

                    ' With the client cursor, zero here means no active group has this code.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TBPesquisa = Nothing
            Else
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome before opening the dedicated group search, in the same order as the sub-group
    ''' button.
    ''' </summary>
    Private Sub btn_Grupo_Click(sender As Object, e As System.EventArgs) Handles btn_Grupo.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Marca"

    Private Sub txt_Marca_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Marca.GotFocus
        ' Unlike the group boxes, the focus call passes 0 as its last argument, and keys below are
        ' filtered by Funcoes.Numeros rather than NumerosP.
        Call ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Marca.LostFocus
        Call SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Brand lookup, same flow as the group box but against TBL_MATERIAIS_MARCA. Non-numeric or
    ''' empty text clears lbl_Marca and lets focus leave.
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try
            If txt_Marca.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Marca.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents()

                Dim TBPesquisa As New Recordset
                Dim TSQLPesquisa As String

                With TBPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only DS_MARCA is selected, since filling the label is the only use of the
                    ' result.
                    TSQLPesquisa = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA " & _
                                   "WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TBPesquisa, TSQLPesquisa)
                    TSQLPesquisa = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TBPesquisa = Nothing
            Else
                lbl_Marca.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_PesqPadrao is also opened by the budget-type button, so the "_Marca" suffix on frm_Nome
    ''' is what tells the two callers apart. It must be set before Centra_Pesquisa is called.
    ''' </summary>
    Private Sub btn_Marca_Click(sender As Object, e As System.EventArgs) Handles btn_Marca.Click
        Try
            frm_Nome = Me.Name & "_Marca"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Data Inicial - Estoque Mínimo"

    Private Sub txt_DtInicio_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicio.GotFocus
        Call ComFocus(Me, txt_DtInicio, "Data de Inínio Estoque Mínimo.", 0)
    End Sub

    Private Sub txt_DtInicio_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicio.LostFocus
        Call SemFocus(Me, txt_DtInicio, 1)
    End Sub

    Private Sub txt_DtInicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicio.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A valid start date is copied into the end date, so entering only a start gives a one-day
    ''' range until the end box is edited. The copy happens after Format_Data returns and takes
    ''' whatever text the box holds then.
    ''' </summary>
    Private Sub txt_DtInicio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicio.Validating
        Try
            If Trim(txt_DtInicio.Text) <> "" Then
                If Funcoes.Format_Data(txt_DtInicio, txt_DtInicio.Text) = True Then
                    txt_DtFim.Text = txt_DtInicio.Text
                Else
                    e.Cancel = True
                End If
            Else
                ' Clearing the start also clears the end date, so both filters are reset together.
                txt_DtFim.Text = ""
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Data do Final - Estoque Mínimo"

    Private Sub txt_DtFim_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFim.GotFocus
        Call ComFocus(Me, txt_DtFim, "Data do Fim Estoque Mínimo.", 0)
    End Sub

    Private Sub txt_DtFim_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFim.LostFocus
        Call SemFocus(Me, txt_DtFim, 1)
    End Sub

    Private Sub txt_DtFim_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFim.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The end date is checked only for format, the same way as the start date. Empty text passes
    ''' without a call.
    ''' </summary>
    Private Sub txt_DtFim_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFim.Validating
        Try
            If Trim(txt_DtFim.Text) <> "" Then
                If Funcoes.Format_Data(txt_DtFim, txt_DtFim.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Todos"

    ''' <summary>
    ''' Marks every listed row for generation, both on screen and in the temporary table.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As System.EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Registros."
            Application.DoEvents()

            ' Loading_Inicia and Loading_Fim bracket the work. An exception skips Loading_Fim and
            ' the "Pronto." status and goes to the Catch.
            Call Loading_Inicia(False)

            ' The loop sets each grid row's X_GERAR cell. The UPDATE inside has no per-row filter,
            ' so each pass sets X_GERAR = 1 on all of this user's rows. With 50 grid rows the
            ' table ends as after one pass, though the statement runs 50 times; with an empty grid
            ' it never runs.
            For i As Integer = 0 To dgv_Detalhamento.RowCount - 1
                dgv_Detalhamento.Rows(i).Cells("X_GERAR").Value = 1
                ' Codigo_Usuario scopes the change to the rows this user owns in
                ' TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL.
                CnBanco.Execute(" UPDATE DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL SET X_GERAR = 1 WHERE CD_USUARIO =  " & Codigo_Usuario)
            Next i

            frm_Principal.st_Status.Text = "Pronto."
            Call Loading_Fim(False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Nenhum"

    ''' <summary>
    ''' Mirror of the all button: clears the mark in the grid and in the temporary table.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Registros."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Same shape as the marking loop with 0 instead of 1. Every pass resets all of this
            ' user's table rows, and an empty grid runs no UPDATE at all.
            For i As Integer = 0 To dgv_Detalhamento.RowCount - 1
                dgv_Detalhamento.Rows(i).Cells("X_GERAR").Value = 0
                CnBanco.Execute(" UPDATE DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL SET X_GERAR = 0 WHERE CD_USUARIO =  " & Codigo_Usuario)
            Next i

            frm_Principal.st_Status.Text = "Pronto."
            Call Loading_Fim(False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tipo Orçamento"

    Private Sub txt_Tipo_Orcamento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Orcamento.GotFocus
        Call ComFocus(Me, txt_Tipo_Orcamento, "Código do Tipo de Orçamento.", 1)
    End Sub

    Private Sub txt_Tipo_Orcamento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Orcamento.LostFocus
        Call SemFocus(Me, txt_Tipo_Orcamento, 1)
    End Sub

    Private Sub txt_Tipo_Orcamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Orcamento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Orcamento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Orcamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Tipo_Orcamento_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Budget-type lookup. Unlike the other lookups, the query has no X_ATIVO filter and opens the
    ''' recordset itself in a retry loop instead of calling Abrir_RecordSet.
    ''' </summary>
    Private Sub txt_Tipo_Orcamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Orcamento.Validating
        Try
            If txt_Tipo_Orcamento.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Tipo_Orcamento.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Orçamento."
                Application.DoEvents()

                Dim TSQLPesquisa As String
                Dim TBPesquisa As New Recordset

                With TBPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    TSQLPesquisa = "SELECT DS_TIPO_ORCAMENTO FROM DBO.TBL_TIPO_ORCAMENTO " & _
                                   "WHERE CD_TIPO_ORCAMENTO = " & txt_Tipo_Orcamento.Text

                    ' Each failed Open is passed to Get_DeadLock with the error message and the
                    ' SQL. While it returns True the Open is retried; a False result ends the
                    ' loop, so the loop exits whether or not the Open succeeded.
                    Do
                        Try
                            ' With the client-side cursor location set above, ADO supplies a
                            ' static client cursor even though a dynamic one is requested here, so
                            ' RecordCount below reflects the fetched rows.
                            Call .Open(TSQLPesquisa, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch ex As System.Exception
                            If Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex.Message & vbCrLf & "Comando: " & TSQLPesquisa) = False Then
                                Exit Do
                            End If
                        End Try
                    Loop

                    TSQLPesquisa = ""

                    ' No match cancels validation and shows the error icon. A match copies
                    ' DS_TIPO_ORCAMENTO into lbl_Tipo_Orcamento and clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tipo_Orcamento.Text = .Fields("DS_TIPO_ORCAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TBPesquisa = Nothing

            Else
                lbl_Tipo_Orcamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The "_Tipo_Orcamento" suffix separates this caller from the brand search, since both open
    ''' frm_PesqPadrao.
    ''' </summary>
    Private Sub btn_Tipo_Orcamento_Click(sender As Object, e As System.EventArgs) Handles btn_Tipo_Orcamento.Click
        Try
            frm_Nome = Me.Name & "_Tipo_Orcamento"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Orcamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tipo Documento"

    ''' <summary>
    ''' Document-type code box. The focus hint and keystroke handling follow the same pattern as the
    ''' other code boxes.
    ''' </summary>
    Private Sub txt_TipoDoc_GotFocus(sender As Object, e As System.EventArgs) Handles txt_TipoDoc.GotFocus
        Call ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)
    End Sub

    Private Sub txt_TipoDoc_LostFocus(sender As Object, e As System.EventArgs) Handles txt_TipoDoc.LostFocus
        Call SemFocus(Me, txt_TipoDoc, 1)
    End Sub

    ''' <summary>
    ''' The search key opens the document-type search through its button handler, like the other
    ''' code boxes.
    ''' </summary>
    Private Sub txt_TipoDoc_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoDoc.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_TipoDoc_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keystrokes pass through Funcoes.Numeros, the same filter used by the brand, date and
    ''' budget-type boxes.
    ''' </summary>
    Private Sub txt_TipoDoc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

End Class
