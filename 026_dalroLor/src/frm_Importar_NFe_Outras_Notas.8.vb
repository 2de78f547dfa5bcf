' Event handlers for the lookup fields on the NF-e import form: item type, sub-group, nature of
' operation outside and inside the state (UF), tax grid and warehouse, plus the SPED observation
' box. Most fields follow the same chain: GotFocus and LostFocus go through ComFocus and SemFocus,
' KeyPress filters each key through Numeros, and the search key in Variaveis.Cd_Campo_Pesq calls
' the field's button. The button writes a caller tag into the shared Variaveis.frm_Nome and then
' opens a search form through Centra_Pesquisa. Validating runs a query on ConexaoBd.CnBanco and
' shows the description in the matching label. If no row is found, it flags the field on
' frm_Principal's ErrorProvider and cancels validation.
Imports System.ComponentModel

Partial Public Class frm_Importar_NFe_Outras_Notas
    Inherits System.Windows.Forms.Form

#Region "Botões"

    ''' <summary>
    ''' The handler has three outcomes. Text equal to Variaveis.txt_DescCampo returns without
    ''' touching the label or the error icon. Numeric text is looked up in the item-type table. Any
    ''' other text, including an empty box because IsNumeric rejects it, clears the label and the
    ''' error instead of blocking the user.
    ''' </summary>
    Private Sub txt_Tipo_Item_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Item.Validating

        Try

            ' This check runs before IsNumeric, so the special marker text never reaches the query
            ' or the error provider.
            If txt_Tipo_Item.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            ElseIf IsNumeric(txt_Tipo_Item.Text) Then

                ' The status text is set first and DoEvents lets the status bar repaint before the
                ' blocking database call.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Item."
                Application.DoEvents()

                Dim RecLocal As New ADODB.Recordset
                Dim Sql_Local As String

                ' A client-side cursor makes ADO fetch the whole result, so RecordCount holds the
                ' real row count. The zero test below depends on this, because a server-side
                ' forward-only cursor would report -1 instead.
                With RecLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The code is wrapped in quotes, so CD_TIPOITEM is compared as text. The other
                ' lookups in this region splice the number in without quotes.
                Sql_Local = "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = '" & txt_Tipo_Item.Text & "'"

                ' Abrir_RecordSet receives the current method name and the form name along with
                ' the already configured RecLocal and the SQL text.
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecLocal, Sql_Local)
                Sql_Local = String.Empty

                ' When no row is found, the error text is attached to the box and e.Cancel is set,
                ' which makes WinForms keep focus in the field until a valid code is typed.
                If RecLocal.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    ' Only the first returned row is read. Its description replaces the label
                    ' text.
                    lbl_Tipo_Item.Text = RecLocal.Fields("DS_TIPOITEM").Value
                    ' On success Provider_Erro gets an empty message, unlike the failure branch
                    ' above, so a message from an earlier failed attempt is not kept on the box.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' The recordset is closed and released on both the found and the not-found paths,
                ' before the handler returns.
                RecLocal.Close()
                RecLocal = Nothing

            Else

                lbl_Tipo_Item.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            ' Exceptions go to Trata_Erros with the message and the handler name. e.Cancel is
            ' never set here, so a failed query does not trap focus in the box.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The form's own name is stored in the shared Variaveis.frm_Nome before the item-type search
    ''' opens, so the tag identifies who called it.
    ''' </summary>
    Private Sub btn_Tipo_Item_Click(sender As System.Object, e As System.EventArgs) Handles btn_Tipo_Item.Click

        Try

            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus

        ' The hint text and the flag passed here are handed to ComFocus. SemFocus on LostFocus
        ' gets the same control.
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)

    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus

        Call SemFocus(Me, txt_SubGrupo, 1)

    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress

        ' The typed character's code goes through Numeros, and the code it returns replaces the
        ' key. Whatever filtering applies is decided entirely inside Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown

        Try

            ' Pressing the configured search key opens the same search as clicking the button. The
            ' KeyEventArgs is passed on as the click's EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The rules are the same as the item-type validation: the marker text is skipped, numeric text
    ''' is looked up, and anything else clears the label without cancelling.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating

        Try

            If txt_SubGrupo.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            ElseIf IsNumeric(txt_SubGrupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Sub-Grupo."
                Application.DoEvents()

                Dim RecLocal As New ADODB.Recordset
                Dim Sql_Local As String

                With RecLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The numeric code is concatenated without quotes, so the IsNumeric check above is
                ' what keeps this an integer comparison.
                Sql_Local = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecLocal, Sql_Local)
                Sql_Local = String.Empty

                ' Zero rows flags the box with the sub-group message and cancels validation,
                ' keeping focus here.
                If RecLocal.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_SubGrupo.Text = RecLocal.Fields("DS_SUBGRUPO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)

                End If

                RecLocal.Close()
                RecLocal = Nothing

            Else
                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Like the item-type button, this one tags the call with the plain form name, with no suffix.
    ''' </summary>
    Private Sub btn_SubGrupo_Click(sender As Object, e As System.EventArgs) Handles btn_SubGrupo.Click

        Try

            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_CME_FUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_FUF.GotFocus

        ' This field and the other nature, tax grid and warehouse fields pass 0 to ComFocus, while
        ' the sub-group and observation fields pass 1.
        Call ComFocus(Me, txt_CME_FUF, "Código da Natureza Fora da UF.", 0)

    End Sub

    Private Sub txt_CME_FUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_FUF.LostFocus

        Call SemFocus(Me, txt_CME_FUF, 1)

    End Sub

    Private Sub txt_CME_FUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_FUF.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_CME_FUF_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_CME_FUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_FUF.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' An empty box is tested first and treated as valid. It clears the error and the label without
    ''' cancelling, so the outside-UF nature is optional. The marker text is checked only after
    ''' that.
    ''' </summary>
    Private Sub txt_CME_FUF_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME_FUF.Validating

        Try

            If txt_CME_FUF.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                lbl_CME_FUF.Text = ""

            ElseIf txt_CME_FUF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_CME_FUF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF."
                Application.DoEvents()

                Dim RecLocal As New ADODB.Recordset
                Dim Sql_Local As String

                With RecLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only natures with CD_TRANSACAO = 2 and X_FATURAMENTO = 1 are accepted. The
                ' inside-UF field runs this exact query, so any code valid in one box is valid in
                ' the other.
                Sql_Local = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_FUF.Text & " AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecLocal, Sql_Local)
                Sql_Local = String.Empty

                If RecLocal.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    ' The description lands in lbl_CME_FUF, which, together with the error target,
                    ' is the only thing that differs from the inside-UF handler.
                    lbl_CME_FUF.Text = RecLocal.Fields("DS_CME").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)

                End If

                RecLocal.Close()
                RecLocal = Nothing

            Else
                lbl_CME_FUF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_CME_FUF_Click(sender As Object, e As System.EventArgs) Handles btn_CME_FUF.Click

        Try

            ' Both nature buttons open frm_PesqCME with the same "frm_CME" argument. The
            ' "_CME_FUF" suffix on frm_Nome is the only value that tells the two calls apart.
            Variaveis.frm_Nome = Me.Name & "_CME_FUF"

            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_CME_DUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.GotFocus

        Call ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.", 0)

    End Sub

    Private Sub txt_CME_DUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.LostFocus

        Call SemFocus(Me, txt_CME_DUF, 1)

    End Sub

    Private Sub txt_CME_DUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_DUF.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_CME_DUF_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_CME_DUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_DUF.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' This mirrors the outside-UF validation step for step. Empty is accepted, the marker is
    ''' skipped, and numeric text is checked against the same filtered nature query.
    ''' </summary>
    Private Sub txt_CME_DUF_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME_DUF.Validating


        Try

            If txt_CME_DUF.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                lbl_CME_DUF.Text = ""

            ElseIf txt_CME_DUF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_CME_DUF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Dentro UF."
                Application.DoEvents()

                Dim RecLocal As New ADODB.Recordset
                Dim Sql_Local As String

                With RecLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The filter is identical to the outside-UF lookup. Only the target label and the
                ' box carrying the error differ.
                Sql_Local = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_DUF.Text & " AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecLocal, Sql_Local)
                Sql_Local = String.Empty

                If RecLocal.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' A missing code cancels validation, so focus stays here until the code exists
                    ' or the box is emptied.
                    e.Cancel = True

                Else
                    lbl_CME_DUF.Text = RecLocal.Fields("DS_CME").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)

                End If

                RecLocal.Close()
                RecLocal = Nothing

            Else
                lbl_CME_DUF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_CME_DUF_Click(sender As Object, e As System.EventArgs) Handles btn_CME_DUF.Click

        Try

            ' The "_CME_DUF" suffix separates this caller from the outside-UF button, which opens
            ' the same search form.
            Variaveis.frm_Nome = Me.Name & "_CME_DUF"

            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Grade_Tributaria_GotFocus(sender As Object, e As EventArgs) Handles txt_Grade_Tributaria.GotFocus

        Call ComFocus(Me, txt_Grade_Tributaria, "Código da Grade Tributária.", 0)

    End Sub

    Private Sub txt_Grade_Tributaria_LostFocus(sender As Object, e As EventArgs) Handles txt_Grade_Tributaria.LostFocus

        Call SemFocus(Me, txt_Grade_Tributaria, 1)

    End Sub

    Private Sub txt_Grade_Tributaria_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grade_Tributaria.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Grade_Tributaria_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Grade_Tributaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grade_Tributaria.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Grade_Tributaria_Validating(sender As Object, e As CancelEventArgs) Handles txt_Grade_Tributaria.Validating

        Try

            ' An empty tax grid is accepted just like an empty nature field, clearing the label
            ' and the error without cancelling.
            If txt_Grade_Tributaria.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                lbl_Grade_Tributaria.Text = ""

            ElseIf txt_Grade_Tributaria.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Grade_Tributaria.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
                Application.DoEvents()

                Dim RecLocal As New ADODB.Recordset
                Dim Sql_Local As String

                With RecLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The grid is looked up only by CD_GRADE, with no company or branch filter, unlike
                ' the warehouse query below.
                Sql_Local = "SELECT DS_GRADE FROM DBO.TBL_GRADE_TRIBUTARIA WHERE CD_GRADE = " & txt_Grade_Tributaria.Text
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecLocal, Sql_Local)
                Sql_Local = String.Empty

                If RecLocal.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    lbl_Grade_Tributaria.Text = RecLocal.Fields("DS_GRADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)

                End If

                RecLocal.Close()
                RecLocal = Nothing

            Else
                lbl_Grade_Tributaria.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Grade_Tributaria_Click(sender As Object, e As System.EventArgs) Handles btn_Grade_Tributaria.Click

        Try

            ' The generic frm_PesqPadrao form is opened with "frm_Grade_Tributaria" as its second
            ' argument, and the "_Grade_Tributaria" suffix on frm_Nome tags the caller.
            Variaveis.frm_Nome = Me.Name & "_Grade_Tributaria"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Grade_Tributaria", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus

        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)

    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Almoxarifado_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus

        Call SemFocus(Me, txt_Almoxarifado, 1)

    End Sub

    Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating

        'Validando código de Almoxarifado de ENTRADA
        Try

            ' For an empty warehouse box the error text "required" is shown and the label is
            ' cleared. e.Cancel is not set on this path, so focus can still leave while the icon
            ' stays on the box.
            If txt_Almoxarifado.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""

            ElseIf txt_Almoxarifado.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Almoxarifado.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                Application.DoEvents()
                Dim RecLocal As New ADODB.Recordset

                Dim Sql_Local As String
                Sql_Local = ""

                With RecLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The warehouse must belong to the current company and branch held in
                ' Variaveis.Codigo_Empresa and Variaveis.Codigo_Filial. For example, code 3 is
                ' rejected if it exists only under another branch.
                Sql_Local = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecLocal, Sql_Local)
                Sql_Local = String.Empty

                ' Zero rows covers both an unknown code and a code from another company or branch.
                ' Both cases get the same message and cancel validation.
                If RecLocal.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    lbl_Almoxarifado.Text = RecLocal.Fields("DS_ALMOXARIFADO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

                End If

                RecLocal.Close()
                RecLocal = Nothing

            Else
                lbl_Almoxarifado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As System.EventArgs) Handles btn_Almoxarifado.Click

        Try

            Variaveis.frm_Nome = Me.Name & "_Almoxarifado"

            ' The three-column generic search gets an empty second argument, so the
            ' "_Almoxarifado" suffix on frm_Nome is the only caller tag it receives here.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' This handler has no Try block, unlike the others in this region, so any exception from these
    ''' calls is not passed to Trata_Erros here.
    ''' </summary>
    Private Sub btn_Vincular_Produtos_Semelhantes_Click(sender As Object, e As EventArgs) Handles btn_Vincular_Produtos_Semelhantes.Click

        ' The similar-products form is opened only when the products grid has at least one row.
        ' With an empty grid the click does nothing.
        If dgv_Produtos.RowCount > 0 Then

            Call Centra_Pesquisa(frm_Importar_NFe_Produtos_Semelhantes, "", False, False)

            ' The items grid is reloaded right after Centra_Pesquisa returns, so whatever links
            ' were made in the similar-products form show up in this form's grid.
            Call Carrega_Grid_Itens()

        End If

    End Sub

    Private Sub txt_ObsSped_GotFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.GotFocus

        ' The observation box has only focus handlers here. It gets no key filtering, no search
        ' key and no validation.
        Call ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)

    End Sub

    Private Sub txt_ObsSped_LostFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.LostFocus

        Call SemFocus(Me, txt_OBSSped, 1)

    End Sub

#End Region

End Class
