' Handles the code fields on the purchases report form: keystroke filtering, focus hints, search
' windows and checking typed codes against the database. The Lote, Status, Marca, Tipo de Item,
' Prazo de Entrega and Centro de Custo fields validate the same way. A numeric code is queried
' through a client-side ADO recordset opened by Procedures.Abrir_RecordSet, and the matching
' description is copied into the paired label. A miss sets an error icon through the main form's
' ErrorProvider and cancels the focus change. Search buttons write a caller name into the shared
' Variaveis.frm_Nome before calling Procedures.Centra_Pesquisa, and every Try block hands
' exceptions to Procedures.Trata_Erros.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

#Region "Lote"
    ''Pesquisa de campos não chave   
    Private Sub txt_Lote_Validating(ByVal Sender As Object, ByVal e As CancelEventArgs) Handles txt_Lote.Validating
        ' The whole lookup sits in one Try, so a connection or query failure goes to
        ' Procedures.Trata_Erros instead of propagating out of the Validating event.
        Try

            ' If the box still holds the shared Variaveis.txt_DescCampo value, the lookup is
            ' skipped: the label and error icon stay as they were and focus is free to leave.
            If txt_Lote.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text reaches the database. Anything else goes to the Else branch, which
            ' clears the label and calls Provider_Erro with an empty message, so non-numeric text
            ' never cancels the focus change.
            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                ' DoEvents lets the status bar repaint the waiting message before the query blocks
                ' the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim rs As New Recordset
                Dim str As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor fetches the rows locally, which makes RecordCount give
                    ' the real number of matches tested below; a server-side forward-only cursor
                    ' in ADO can report -1 instead.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The numeric text is appended without quotes, so it is compared as a number;
                    ' for example, "12" gives WHERE CD_LOTE = 12.
                    str = "SELECT DS_LOTE FROM DBO.TBL_LOTES WHERE CD_LOTE = " & txt_Lote.Text

                    ' The recordset, already bound to ConexaoBd.CnBanco, goes to Abrir_RecordSet
                    ' with the SQL, the current method name ("txt_Lote_Validating") and the form
                    ' name.
                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                               Me.Name, 0, rs, str)
                    str = String.Empty
                    ' Zero rows means no lot has this code. The box gets the error icon, and
                    ' e.Cancel keeps focus in it until the user types a code that matches or text
                    ' that is not numeric.
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote,
                                                 "Nenhum Registro com este Código.",
                                                 ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first returned row is read; its DS_LOTE becomes the label text,
                        ' and Provider_Erro is then called with an empty message on the same box.
                        lbl_Lote.Text = .Fields("DS_LOTE").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "",
                                                 ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closing before dropping the reference releases the rows the client-side
                    ' cursor holds.
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Lote.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "",
                                         ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' The report holds the exception message, then on a new line "Natureza do Evento: "
            ' and the method name, for example "...Natureza do Evento: txt_Lote_Validating", along
            ' with the form name.
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Lote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Lote.Click
        Try

            ' Mid keeps the first 15 characters of the form name. A Name of "frm_Rel_Compras" is
            ' exactly 15 characters and is stored whole. Because frm_Nome is shared state, it has
            ' to be written before the search window opens.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15)

            ' frm_PesqLotes is opened with an empty second argument and both flags False; the
            ' Marca, Prazo de Entrega and Centro de Custo buttons pass a form name as the second
            ' argument instead.
            Procedures.Centra_Pesquisa(frm_PesqLotes, "", False, False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodBase.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Status"
    Private Sub txt_Status_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Status.GotFocus
        ' The hint text goes to ComFocus with 0 as the last argument; the CFOP and Conta Gerencial
        ' boxes pass 1 there. Every LostFocus handler in this form passes 1 to SemFocus.
        Call Procedures.ComFocus(Me, txt_Status, "Código do Status.", 0)
    End Sub
    Private Sub txt_Status_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Status.LostFocus
        Call Procedures.SemFocus(Me, txt_Status, 1)
    End Sub
    Private Sub txt_Status_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Status.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq runs the search button's click
            ' handler directly. KeyEventArgs is accepted as EventArgs because it derives from it,
            ' so keyboard and mouse share one path.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Status_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Status_KeyPress(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status.KeyPress
        ' The typed character goes to Funcoes.Numeros as its integer code, and the returned code
        ' replaces e.KeyChar, so the box receives whatever character Numeros gives back.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''Pesquisa de campos não chave
    Private Sub txt_Status_Validating(ByVal Sender As Object, ByVal e As CancelEventArgs) Handles txt_Status.Validating
        Try
            ' Same early exit and numeric gate as the Lote lookup.
            If txt_Status.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                System.Windows.Forms.Application.DoEvents()

                Dim rs As New Recordset
                Dim str As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is compared unquoted against CD_STATUS; "7" gives WHERE CD_STATUS =
                    ' 7.
                    str = "SELECT DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & txt_Status.Text

                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                               Me.Name, 0, rs, str)
                    str = String.Empty
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status,
                                                 "Nenhum Registro com este Código.",
                                                 ErrorIconAlignment.MiddleLeft)
                        ' Cancelling holds focus in txt_Status while the error icon shows.
                        e.Cancel = True
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "",
                                                 ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                ' Non-numeric text clears the description, so an old label never sits next to a
                ' code that was not checked.
                lbl_Status.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "",
                                         ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Status_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Status.Click
        Try
            ' The suffix makes this caller "frm_Rel_Compras_Status" when the prefix is the full
            ' 15-character name. Marca opens the same frm_PesqPadrao with "_Marca", so frm_Nome is
            ' the only thing that tells the two searches apart.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15) & "_Status"

            Procedures.Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' CFOP has focus hints and key filtering only: it has no search key and no database check on
    ''' leaving.
    ''' </summary>
    Private Sub txt_CFOP_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_CFOP.GotFocus
        Call Procedures.ComFocus(Me, txt_CFOP, "Código da CFOP.", 1)
    End Sub
    Private Sub txt_CFOP_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_CFOP.LostFocus
        Call Procedures.SemFocus(Me, txt_CFOP, 1)
    End Sub
    Private Sub txt_CFOP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CFOP.KeyPress
        ' Unlike the numeric boxes, the character itself (not its integer code) goes to
        ' Funcoes.Letras with False, and the result replaces the keystroke.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

#Region "Marca"
    Private Sub txt_Marca_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus
        Call Procedures.ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub
    Private Sub txt_Marca_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus
        Call Procedures.SemFocus(Me, txt_Marca, 1)
    End Sub
    Private Sub txt_Marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            ' The search key opens the Marca search through btn_Marca_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Marca_KeyPress(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' Keystrokes are filtered through Funcoes.Numeros, as in the other code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''Pesquisa de campos não chave
    Private Sub txt_Marca_Validating(ByVal Sender As Object, ByVal e As CancelEventArgs) Handles txt_Marca.Validating
        Try
            If txt_Marca.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Numeric codes are queried; other text clears lbl_Marca without cancelling.
            If IsNumeric(txt_Marca.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                System.Windows.Forms.Application.DoEvents()

                Dim rs As New Recordset
                Dim str As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Marca also requires X_ATIVO = 1, so a brand that exists but is inactive
                    ' counts as no match and holds focus with the error icon; code 4 gives WHERE
                    ' CD_MARCA = 4 AND (X_ATIVO = 1).
                    str = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                               Me.Name, 0, rs, str)
                    str = String.Empty
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Marca,
                                                 "Nenhum Registro com este Código.",
                                                 ErrorIconAlignment.MiddleLeft)
                        ' A missing or inactive brand keeps focus in txt_Marca.
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "",
                                                 ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Marca.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "",
                                         ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Marca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Marca.Click
        Try
            ' With the full 15-character prefix this writes "frm_Rel_Compras_Marca"; it must be
            ' set before Centra_Pesquisa opens the shared search window.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15) & "_Marca"

            ' "frm_Materiais_Marca" is passed as the second argument, where Status passes an empty
            ' string.
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Tipo de Item"
    Private Sub txt_Tipo_Item_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Item.GotFocus
        Call Procedures.ComFocus(Me, txt_Tipo_Item, "Código do Tipo de Item.", 0)
    End Sub
    Private Sub txt_Tipo_Item_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Item.LostFocus
        Call Procedures.SemFocus(Me, txt_Tipo_Item, 1)
    End Sub
    Private Sub txt_Tipo_Item_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Item.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key runs btn_Tipo_Item_Click, which opens
                ' frm_PesqMateriais_Tipo_Item.
                Call btn_Tipo_Item_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tipo_Item_KeyPress(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Item.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''Pesquisa de campos não chave
    Private Sub txt_Tipo_Item_Validating(ByVal Sender As Object, ByVal e As CancelEventArgs) Handles txt_Tipo_Item.Validating
        Try
            If txt_Tipo_Item.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The IsNumeric gate still applies here, so only numeric text reaches the quoted query
            ' below.
            If IsNumeric(txt_Tipo_Item.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Item."
                System.Windows.Forms.Application.DoEvents()

                Dim rs As New Recordset
                Dim str As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Tipo de Item is the only lookup that wraps the code in quotes, so
                    ' CD_TIPOITEM is compared as text; "5" gives WHERE CD_TIPOITEM = '5'.
                    str = "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = '" & txt_Tipo_Item.Text & "'"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                               Me.Name, 0, rs, str)
                    str = String.Empty
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item,
                                                 "Nenhum Registro com este Código.",
                                                 ErrorIconAlignment.MiddleLeft)
                        ' A code with no row holds focus in txt_Tipo_Item until it is changed.
                        e.Cancel = True
                    Else
                        lbl_Tipo_Item.Text = .Fields("DS_TIPOITEM").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "",
                                                 ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Tipo_Item.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "",
                                         ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Tipo_Item_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Tipo_Item.Click
        Try
            ' Only the bare 15-character prefix is stored here, because this field has its own
            ' search form rather than the shared frm_PesqPadrao.
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15)

            Procedures.Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Prazo de Entrega"
    Private Sub txt_PrEntrega_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_PrEntrega.GotFocus
        Call Procedures.ComFocus(Me, txt_PrEntrega, "Código do Prazo de Entrega.", 0)
    End Sub
    Private Sub txt_PrEntrega_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txt_PrEntrega.LostFocus
        Call Procedures.SemFocus(Me, txt_PrEntrega, 1)
    End Sub
    Private Sub txt_PrEntrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrEntrega.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key runs btn_PrEntrega_Click.
                Call btn_PrEntrega_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PrEntrega_KeyPress(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''Pesquisa de campos não chave
    Private Sub txt_PrEntrega_Validating(ByVal Sender As Object, ByVal e As CancelEventArgs) Handles txt_PrEntrega.Validating
        Try

            If txt_PrEntrega.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Same numeric gate; other text clears lbl_PrEntrega.
            If IsNumeric(txt_PrEntrega.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Prazo de Entrega."
                System.Windows.Forms.Application.DoEvents()

                Dim rs As New Recordset
                Dim str As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The query returns DS_PRAZO_ENTREGA and NR_DIAS, and only the description is
                    ' copied to lbl_PrEntrega below; code 30 gives WHERE CD_PRAZO_ENTREGA = 30.
                    str = "SELECT DS_PRAZO_ENTREGA, NR_DIAS FROM DBO.TBL_PRAZO_ENTREGA WHERE CD_PRAZO_ENTREGA = " & txt_PrEntrega.Text

                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                               Me.Name, 0, rs, str)
                    str = String.Empty
                    If .RecordCount = 0 Then
                        ' This lookup uses its own miss message, which names Prazo de Entrega
                        ' instead of the generic text.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega,
                                                 "Nenhum Prazo de Entrega com este Código.",
                                                 ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_PrEntrega.Text = .Fields("DS_PRAZO_ENTREGA").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "",
                                                 ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_PrEntrega.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrEntrega, "",
                                         ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_PrEntrega_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_PrEntrega.Click
        Try
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15)

            ' frm_PesqPrazo_Entrega is opened with "frm_Prazo_Entrega" as the second argument.
            Procedures.Centra_Pesquisa(frm_PesqPrazo_Entrega, "frm_Prazo_Entrega", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Centro de Custo"
    Private Sub txt_Centro_Custo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.GotFocus
        Call Procedures.ComFocus(Me, txt_Centro_Custo, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Centro_Custo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.LostFocus
        Call Procedures.SemFocus(Me, txt_Centro_Custo, 1)
    End Sub
    Private Sub txt_Centro_Custo_KeyPress(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key runs btn_Centro_Custo_Click with the original sender and event
                ' arguments.
                Call btn_Centro_Custo_Click(Sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    ''Pesquisa de campos não chave
    Private Sub txt_Centro_Custo_Validating(ByVal Sender As Object, ByVal e As CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If txt_Centro_Custo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Numeric codes are queried; other text clears lbl_Centro_Custo without cancelling.
            If IsNumeric(txt_Centro_Custo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                System.Windows.Forms.Application.DoEvents()

                Dim rs As New Recordset
                Dim str As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Cost centres are limited to the current company and to active rows. Code 3
                    ' with Variaveis.Codigo_Empresa equal to 1 gives WHERE CD_CENTRO_CUSTO = 3 AND
                    ' CD_EMPRESA = 1 AND X_ATIVO = 1, so a code that is valid only for another
                    ' company is rejected.
                    str = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS" &
                          " WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa &
                          " AND X_ATIVO = 1"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                               Me.Name, 0, rs, str)
                    str = String.Empty
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo,
                                                 "Nenhum Registro com este Código.",
                                                 ErrorIconAlignment.MiddleLeft)
                        ' A code that fails any of the three conditions holds focus in
                        ' txt_Centro_Custo.
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "",
                                                 ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Centro_Custo.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "",
                                         ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Centro_Custo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Centro_Custo.Click
        Try
            Variaveis.frm_Nome = Mid(Me.Name, 1, 15)

            ' frm_PesqCentro_Custos is opened with "frm_Centro_Custos" as the second argument,
            ' after the shared name is written.
            Procedures.Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Conta Gerencial"
    Private Sub txt_Conta_Gerencial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.GotFocus
        ' Conta Gerencial passes 1 to ComFocus, like CFOP. It has a search key but no Validating
        ' handler, so a typed code is not checked against the database on leaving.
        Call Procedures.ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub
    Private Sub txt_Conta_Gerencial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call Procedures.SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub
    Private Sub txt_Conta_Gerencial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key runs btn_Conta_Gerencial_Click.
                Call btn_Conta_Gerencial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message &
                                        vbCrLf & "Natureza do Evento: " &
                                        System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Whatever the method is called, its Handles clause attaches it to
    ''' txt_Conta_Gerencial.KeyPress, so it filters that box's keystrokes through Funcoes.Numeros.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

End Class
