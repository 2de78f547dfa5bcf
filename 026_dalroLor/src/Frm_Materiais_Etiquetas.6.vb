' Handles events for the filter fields of a label-printing form for materials. The fields are an
' end date, a blank-label count, and codes for product, subgroup, group, brand, classification and
' inbound invoice. Most code fields follow one cycle: GotFocus calls ComFocus with a hint,
' KeyPress filters keys through Numeros or NumerosP, and LostFocus calls SemFocus. On Validating,
' a numeric code is looked up through an ADODB recordset on the shared CnBanco connection, and the
' description goes to a label or an error icon is shown. Pressing the key held in Cd_Campo_Pesq
' runs the field's button handler, which sets the shared frm_Nome before opening a search form.
Imports ADODB
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the end of the change-date range against the start. For example, start 10/05 and
    ''' end 01/05 puts an error icon on the end field, but e.Cancel stays False, so focus may still
    ''' leave. Only a failed Format_Data blocks leaving the field.
    ''' </summary>
    Private Sub txt_DtAlteracao_Fim_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtAlteracao_Fim.Validating

        Try
            If Trim(txt_DtAlteracao_Fim.Text) <> "" Then
                If Not Format_Data(txt_DtAlteracao_Fim, txt_DtAlteracao_Fim.Text) Then
                    e.Cancel = True
                Else
                    ' CDate on the start text throws if the start is not a date. The Catch below
                    ' then reports it through Trata_Erros instead of showing the range error.
                    If CDate(txt_DtAlteracao_Fim.Text) < CDate(txt_DtAlteracao_Inicio.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtAlteracao_Fim, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' A valid range clears the marks on both fields, so a mismatch icon left
                        ' earlier on either one is removed.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtAlteracao_Inicio, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtAlteracao_Fim, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' This branch holds only blank or whitespace text, which IsDate never accepts. The
                ' end therefore always becomes the start date here, giving a one-day range.
                If Not IsDate(txt_DtAlteracao_Fim.Text) Then
                    txt_DtAlteracao_Fim.Text = txt_DtAlteracao_Inicio.Text
                End If
            End If

        Catch ex As Exception
            ' The message passed to Trata_Erros includes the running method's name, read by
            ' reflection, plus the form name.
            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrEtiquetas_Branco_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrEtiquetas_Branco.GotFocus

        ' Each field passes its own hint text with 0 on entry, and the matching LostFocus handler
        ' calls SemFocus with 1.
        ComFocus(Me, txt_NrEtiquetas_Branco, "Número de Etiquetas em Branco.", 0)

    End Sub

    Private Sub txt_NrEtiquetas_Branco_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrEtiquetas_Branco.KeyPress

        ' The typed character goes to Numeros as its integer code, and the returned code replaces
        ' it. Numeros alone decides which keys reach the box. The count, classification and
        ' invoice fields use Numeros, while the other code fields use NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrEtiquetas_Branco_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrEtiquetas_Branco.LostFocus

        SemFocus(Me, txt_NrEtiquetas_Branco, 1)

    End Sub

    Private Sub txt_NrEtiquetas_Branco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrEtiquetas_Branco.Validating

        ' Only exactly empty text is replaced. The integer 0 is converted implicitly to "0". Text
        ' of spaces is left as typed.
        If txt_NrEtiquetas_Branco.Text = "" Then
            txt_NrEtiquetas_Branco.Text = 0
        End If

    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus

        ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus

        SemFocus(Me, txt_Produto, 1)

    End Sub

    ''' <summary>
    ''' Looks up the product code and shows its description in lbl_Produto. An unknown code keeps
    ''' focus in the field through e.Cancel. Non-numeric text, including empty, clears the label and
    ''' error and lets focus leave.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Dim rs As New Recordset

        Try

            ' The inner Try reports query errors and its Finally always releases the recordset,
            ' even on the Exit Sub below. The outer Try catches only what escapes the inner
            ' handlers or Fechar_Recordset.
            Try

                ' The comparison with the shared txt_DescCampo runs before any lookup. When they
                ' match, the field is left untouched and no query is sent.
                If txt_Produto.Text = txt_DescCampo Then Exit Sub

                If IsNumeric(Me.txt_Produto.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."

                    ' Lets the status-bar text repaint before the query, which blocks the UI
                    ' thread.
                    Application.DoEvents()

                    Dim cmd As String
                    With rs
                        .ActiveConnection = CnBanco
                        ' The value 3 is the ADO client-side cursor, which fetches the rows
                        ' locally so that RecordCount gives the real count used below.
                        .CursorLocation = 3

                        ' The code text is appended as a numeric literal and passed only by the
                        ' IsNumeric check. A material with a null or empty branch list matches any
                        ' branch. Otherwise the list has its spaces removed and commas turned into
                        ' semicolons, then is wrapped in semicolons. For example, "1, 3" becomes
                        ' ";1;3;", which matches Codigo_Filial 3 through '%;3;%' but not 13.
                        cmd = "SELECT DS_MATERIAL FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & txt_Produto.Text & " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(REPLACE(CD_FILIAL_MATERIAL,' ',''),',',';') + ';' LIKE '%;" & Codigo_Filial & ";%')"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, cmd)

                        cmd = ""

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The description is taken from the first returned row.
                            lbl_Produto.Text = .Fields.Item("DS_MATERIAL").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                    End With

                    ' On the success path the reference is cleared here, so the Finally call
                    ' receives Nothing. When an exception skips this line, Fechar_Recordset
                    ' receives the recordset, which may still be open.
                    rs = Nothing

                Else

                    lbl_Produto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                End If

            Catch ex As Exception

                Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

            Finally

                Fechar_Recordset(rs)

            End Try

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown

        Try

            ' The key code is compared with the shared Cd_Campo_Pesq. On a match, the button's
            ' click handler runs directly, with the KeyEventArgs passed as its EventArgs.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As System.EventArgs) Handles btn_Produto.Click

        Try

            ' frm_Nome is shared state and must be assigned before Centra_Pesquisa runs. The
            ' suffix is the only thing that tells this form's search buttons apart.
            frm_Nome = Me.Name & "_Produtos"
            ' The second argument differs between buttons. Product, subgroup and group pass
            ' "frm_Materiais", brand passes frm_Nome itself, and classification passes a fixed
            ' classification name.
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.GotFocus

        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 0)

    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.LostFocus

        SemFocus(Me, txt_SubGrupo, 1)

    End Sub

    ''' <summary>
    ''' Same lookup cycle as the product field but with a single Try. Its Finally still runs when
    ''' the txt_DescCampo check exits early.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating

        Dim rs As New Recordset

        Try

            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_SubGrupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."

                Application.DoEvents()

                Dim cmd As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' The X_ATIVO = 1 filter makes an inactive subgroup report "not found" exactly
                    ' like a code that does not exist.
                    cmd = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, cmd)
                    cmd = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label is filled only on success. On failure it keeps its previous
                        ' text while the error icon is shown.
                        lbl_SubGrupo.Text = .Fields.Item("DS_SUBGRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                ' As in the product lookup, clearing the reference here means Finally releases the
                ' recordset only when an exception skipped this line.
                rs = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            Fechar_Recordset(rs)

        End Try

    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown

        Try

            ' Same search-key shortcut as the product field, reusing btn_SubGrupo_Click.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_SubGrupo_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As System.EventArgs) Handles btn_SubGrupo.Click

        Try

            ' The "_SubGrupo" suffix identifies this field among the form's searches and must be
            ' set before Centra_Pesquisa.
            frm_Nome = Me.Name & "_SubGrupo"
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Grupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.GotFocus

        ComFocus(Me, txt_Grupo, "Código do Grupo.", 0)

    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.LostFocus

        SemFocus(Me, txt_Grupo, 1)

    End Sub

    ''' <summary>
    ''' Validates the group code with the same flow as the subgroup field, including the early exit
    ''' on txt_DescCampo and the cancel on zero rows.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating

        Dim rs As New Recordset

        Try

            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Grupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."

                Application.DoEvents()

                Dim cmd As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Only active groups (X_ATIVO = 1) are found, so an inactive code cancels
                    ' validation.
                    cmd = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text & " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, cmd)
                    cmd = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields.Item("DS_GRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            Fechar_Recordset(rs)

        End Try

    End Sub

    Private Sub txt_Grupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown

        Try

            ' Same search-key shortcut, reusing btn_Grupo_Click.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Grupo_Click(sender As Object, e As System.EventArgs) Handles btn_Grupo.Click

        Try

            ' Sets the "_Grupo" suffix before the search form opens.
            frm_Nome = Me.Name & "_Grupo"
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Marca_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Marca.GotFocus

        ComFocus(Me, txt_Marca, "Código da Marca.", 0)

    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress

        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Marca_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Marca.LostFocus

        SemFocus(Me, txt_Marca, 1)

    End Sub

    ''' <summary>
    ''' Validates the brand code against the brand table, keeping focus on an unknown code.
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating

        Dim rs As New Recordset

        Try

            If txt_Marca.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Marca.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."

                Application.DoEvents()

                Dim cmd As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Active brands only (X_ATIVO = 1). The query selects just the description,
                    ' which is the only column read.
                    cmd = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, cmd)
                    cmd = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhuma Marca com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields.Item("DS_MARCA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Marca.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            Fechar_Recordset(rs)

        End Try

    End Sub

    Private Sub txt_Marca_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown

        Try

            ' Same search-key shortcut, reusing btn_Marca_Click.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_Marca_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Marca_Click(sender As Object, e As System.EventArgs) Handles btn_Marca.Click

        Try

            frm_Nome = Me.Name & "_Marca"
            ' The composed frm_Nome, this form's name plus "_Marca", is also passed as the second
            ' argument, where the other fields pass a fixed string.
            Call Centra_Pesquisa(frm_PesqPadrao, frm_Nome, False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Classificacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Classificacao.GotFocus

        ComFocus(Me, txt_Classificacao, "Código da Classificação do Material.", 0)

    End Sub

    Private Sub txt_Classificacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress

        ' Filtered through Numeros, unlike the other lookup codes, which use NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Classificacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Classificacao.LostFocus

        SemFocus(Me, txt_Classificacao, 1)

    End Sub

    ''' <summary>
    ''' Validates the classification code with the same flow as the other lookups.
    ''' </summary>
    Private Sub txt_Classificacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating

        Dim rs As New Recordset

        Try

            If txt_Classificacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Classificacao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação."

                Application.DoEvents()

                Dim cmd As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' No X_ATIVO condition is applied here, so any stored classification is
                    ' accepted whatever its status.
                    cmd = "SELECT DS_CLASSIFICACAO FROM DBO.TBL_MATERIAIS_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, cmd)
                    cmd = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Nenhuma Classificação com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Classificacao.Text = .Fields.Item("DS_CLASSIFICACAO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Classificacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            Fechar_Recordset(rs)

        End Try

    End Sub

    Private Sub txt_Classificacao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Classificacao.KeyDown

        Try

            ' Same search-key shortcut, reusing btn_Classificacao_Click.
            If CInt(e.KeyCode) = Cd_Campo_Pesq Then
                btn_Classificacao_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Classificacao_Click(sender As Object, e As System.EventArgs) Handles btn_Classificacao.Click

        Try

            ' frm_Nome gets the "_Classificacao" suffix, while the second argument to
            ' Centra_Pesquisa is a separate fixed name.
            frm_Nome = Me.Name & "_Classificacao"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Classificacao", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NFEntrada_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NFEntrada.GotFocus

        ' The inbound-invoice field gets a hint on entry like the others, but no Validating lookup
        ' is handled here.
        ComFocus(Me, txt_NFEntrada, "Número da Nota Fiscal - Entrada.", 0)

    End Sub

    Private Sub txt_NFEntrada_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NFEntrada.KeyPress

        ' Filtered through Numeros like the blank-label count.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NFEntrada_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NFEntrada.LostFocus

        ' Paired with ComFocus in the GotFocus handler, passing 1 on exit.
        SemFocus(Me, txt_NFEntrada, 1)

    End Sub
End Class
