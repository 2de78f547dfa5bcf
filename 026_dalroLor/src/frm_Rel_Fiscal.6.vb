' Validates the code fields of a report form (carrier, branch, seller, document type, stock nature
' and product) against the database and opens search forms for them. Each field has the same set
' of handlers. GotFocus and LostFocus call ComFocus and SemFocus. KeyPress filters each typed
' character. KeyDown on the Cd_Campo_Pesq key runs the field's search button, and the button sets
' the shared frm_Nome before calling Centra_Pesquisa. Validating runs a one-row query through
' CnBanco and Abrir_RecordSet, fills the matching label and sets or clears the icon on
' frm_Principal's ErrorProvider. The payment-form region has only a button and no field handlers.
Imports ADODB
Imports System.ComponentModel
Imports dalroLor.Funcoes
Imports dalroLor.Procedures

Partial Public Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

#Region "Pesquisas FrPagto"

    ''' <summary>
    ''' Opens the payment-form search. frm_Nome is set first, so it already holds this form's tag
    ''' when Centra_Pesquisa runs.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        Try
            ' For a form named frm_Rel_Fiscal, Mid(…, 1, 14) keeps all 14 characters, so frm_Nome
            ' becomes "frm_Rel_Fiscal_FrPagto". The suffix is what tells the lookups launched from
            ' this form apart.
            frm_Nome = Mid(Me.Name, 1, 14) & "_FrPagto"

            ' The generic search form is passed together with the name "frm_Forma_Pagamento". The
            ' two False flags are passed the same way by every search button in this form.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            ' Every handler here reports failures the same way: the exception message plus the
            ' current method's name, through Trata_Erros with this form's name.
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Pesquisas Transportador"

    ''' <summary>
    ''' The prompt text and the flag 1 go to ComFocus. LostFocus always passes 1 to SemFocus,
    ''' whatever flag GotFocus used.
    ''' </summary>
    Private Sub txt_Transportador_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador.GotFocus

        ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)

    End Sub

    Private Sub txt_Transportador_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador.LostFocus

        SemFocus(Me, txt_Transportador, 1)

    End Sub

    Private Sub txt_Transportador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Transportador.KeyPress

        ' The typed character is turned into its code, passed through Funcoes.Numeros, and
        ' converted back to a character that replaces the one typed. Whatever Numeros returns is
        ' what actually reaches the text box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Transportador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Transportador.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button. The
            ' KeyEventArgs is passed on as the click's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Transportador_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Transportador.Validating

        Try
            ' When the text equals txt_DescCampo, the field is accepted at once: no query runs,
            ' and the label and error icon are left unchanged.
            If txt_Transportador.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is queried, and it is spliced into the WHERE clause as a numeric
            ' literal. Empty or non-numeric text just clears the label.
            If IsNumeric(txt_Transportador.Text) Then

                ' The status text is set and DoEvents is called so the status bar repaints before
                ' the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim RecordPesq As New Recordset
                ' RecordPesq and RecordAux point to the same Recordset. Abrir_RecordSet is given
                ' RecordPesq, while the With block reads RecordCount and the field through
                ' RecordAux.
                Dim RecordAux As Recordset = RecordPesq
                Dim SQL As String

                With RecordAux
                    .ActiveConnection = CnBanco
                    ' The client-side cursor is set before opening. ADO then knows the row count,
                    ' which the RecordCount = 0 test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' With code 15, the query ends "WHERE CD_ENTIDADE = 15 AND X_Transportador =
                    ' 1", followed by whatever Get_Filtro_Entidade_Filial returns for this form,
                    ' appended with no separator added here.
                    SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE " & _
                          "FROM DBO.TBL_ENTIDADES " & _
                          "WHERE " & _
                          "CD_ENTIDADE = " & txt_Transportador.Text & " " & _
                          "AND X_Transportador = 1" & Get_Filtro_Entidade_Filial(Me)

                    ' Abrir_RecordSet receives the method and form names along with the recordset
                    ' and the SQL, the same argument order used by every lookup in this form.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordPesq, SQL)

                    SQL = String.Empty

                    ' No matching row shows the message beside the field. Setting e.Cancel keeps
                    ' the focus in the text box until the code is corrected or cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A null DS_ENTIDADE is shown as an empty description.
                        lbl_Transportador.Text = Texto_Campo(RecordAux, "DS_ENTIDADE")
                        ' An empty message removes any error icon left by an earlier failed
                        ' lookup.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed while the With block still holds it.
                    .Close()

                    ' The With block evaluated RecordAux once, so clearing RecordPesq here does
                    ' not affect the statements that remain in the block.
                    RecordPesq = Nothing

                End With

                RecordAux = Nothing

            Else
                ' For non-numeric or empty text, only the label is cleared. The error icon and
                ' e.Cancel are left unchanged.
                lbl_Transportador.Text = ""
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Click(sender As Object, e As EventArgs) Handles btn_Transportador.Click

        Try
            frm_Nome = Mid(Me.Name, 1, 14) & "_Transportador"

            ' frm_PesqEntidades is shared with the seller search. The name "frm_Transportador" is
            ' what differs between the two calls.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Pesquisas Filial"

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus

        ' The branch field uses the same focus, filter and search-key pattern as the carrier
        ' field.
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus

        SemFocus(Me, ed_Filial, 1)

    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same flow as the carrier lookup, but the query filters by Codigo_Empresa instead of
    ''' appending Get_Filtro_Entidade_Filial.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As CancelEventArgs) Handles ed_Filial.Validating

        Try
            If ed_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(ed_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim RecordPesq As New Recordset
                Dim RecordAux As Recordset = RecordPesq
                Dim SQL As String

                With RecordAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' With branch 2 and company 1, the query reads "… WHERE CD_FILIAL = 2 AND
                    ' CD_EMPRESA = 1".
                    SQL = "SELECT DS_FILIAL " & _
                          "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                          "WHERE " & _
                          "CD_FILIAL = " & ed_Filial.Text & " " & _
                          "AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordPesq, SQL)

                    SQL = String.Empty

                    ' Zero rows means the branch code does not exist for the current company. The
                    ' field then stays focused through e.Cancel.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = Texto_Campo(RecordAux, "DS_FILIAL")
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    RecordPesq = Nothing

                End With

                RecordAux = Nothing

            Else
                ' Non-numeric or empty text clears the description. As with the carrier field, the
                ' error icon is left as it was.
                lbl_Filial.Text = ""
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown

        Try

            ' The search key opens btn_Filial_Click. The branch region itself contains no
            ' declaration of that method.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Pesquisas Vendedor"

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus

        ' The seller field passes 0 as the last ComFocus argument, unlike the carrier and branch
        ' fields, which pass 1.
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)

    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus

        SemFocus(Me, txt_Vendedor, 1)

    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating

        Try
            If txt_Vendedor.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim RecordPesq As New Recordset
                Dim RecordAux As Recordset = RecordPesq
                Dim SQL As String

                With RecordAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Same entity table as the carrier lookup, but the row must have X_VENDEDOR =
                    ' 1. The branch filter from Get_Filtro_Entidade_Filial is appended here too.
                    SQL = "SELECT DS_ENTIDADE " & _
                          "FROM DBO.TBL_ENTIDADES " & _
                          "WHERE " & _
                          "CD_ENTIDADE = " & txt_Vendedor.Text & " " & _
                          "AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordPesq, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = Texto_Campo(RecordAux, "DS_ENTIDADE")
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    RecordPesq = Nothing

                End With

                RecordAux = Nothing

            Else
                ' Unlike the carrier and branch fields, an empty or non-numeric seller code also
                ' clears the error icon, so leaving the field blank is accepted silently.
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click

        Try
            frm_Nome = Mid(Me.Name, 1, 14) & "_Vendedor"

            ' Only this button sets the caption of the shared frm_PesqEntidades, just before the
            ' form is centred.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Pesquisas Tipo Documento"

    Private Sub txt_TipoDoc_GotFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc.GotFocus

        ' Document-type field; same focus and search-key pattern as the other lookup fields.
        ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)

    End Sub

    Private Sub txt_TipoDoc_LostFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc.LostFocus

        SemFocus(Me, txt_TipoDoc, 1)

    End Sub

    Private Sub txt_TipoDoc_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TipoDoc.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_TipoDoc_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TipoDoc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TipoDoc.KeyPress

        ' The KeyPress filter is the same as for the other numeric fields.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_TipoDoc_Validating(sender As Object, e As CancelEventArgs) Handles txt_TipoDoc.Validating

        Try
            If txt_TipoDoc.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_TipoDoc.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                Application.DoEvents()

                Dim RecordPesq As New Recordset
                Dim RecordAux As Recordset = RecordPesq
                Dim SQL As String

                With RecordAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The lookup reads SEL_TIPO_DOCUMENTOS. With code 7, the clause is "WHERE
                    ' CD_TIPODOCUMENTO = 7". Only DS_TIPODOCUMENTO is used from the row.
                    SQL = "SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO, CD_OPERACAO " & _
                          "FROM DBO.SEL_TIPO_DOCUMENTOS " & _
                          "WHERE CD_TIPODOCUMENTO = " & txt_TipoDoc.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordPesq, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TipoDoc.Text = Texto_Campo(RecordAux, "DS_TIPODOCUMENTO")
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    RecordPesq = Nothing

                End With

                RecordAux = Nothing

            Else
                ' Non-numeric or empty text shows the "required" message, but e.Cancel is not set
                ' here, so focus can still leave the field.
                lbl_TipoDoc.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_TipoDoc_Click(sender As Object, e As EventArgs) Handles btn_TipoDoc.Click

        Try
            ' No suffix is added, so frm_Nome is just the first 14 characters of the form name for
            ' the document-type, stock-nature and product searches.
            frm_Nome = Mid(Me.Name, 1, 14)

            Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Pesquisas CME"

    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus

        ' The stock-nature field passes 0 to ComFocus, like the seller field.
        ComFocus(Me, txt_CME, "Código da Natureza.", 0)

    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus

        SemFocus(Me, txt_CME, 1)

    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating

        Try
            If txt_CME.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_CME.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                Application.DoEvents()

                Dim RecordPesq As New Recordset
                Dim RecordAux As Recordset = RecordPesq
                Dim SQL As String

                With RecordAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' With code 3, the query reads "WHERE (CD_CME = 3)". No company or branch
                    ' filter is applied to this lookup.
                    SQL = "SELECT DS_CME " & _
                        "FROM DBO.TBL_CME " & _
                        "WHERE (CD_CME = " & txt_CME.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordPesq, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME.Text = Texto_Campo(RecordAux, "DS_CME")
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    RecordPesq = Nothing

                End With

                RecordAux = Nothing

            Else
                ' Non-numeric or empty text clears both the description and any earlier error
                ' icon.
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click

        ' Same search pattern as the other buttons: frm_Nome is set without a suffix, then
        ' frm_PesqCME is centred with "frm_CME".
        frm_Nome = Mid(Me.Name, 1, 14)

        Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

    End Sub

#End Region

#Region "Pesquisas Produto"

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus

        ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus

        SemFocus(Me, txt_Produto, 1)

    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress

        ' The product field filters keys with Letras instead of Numeros, so it can receive text
        ' that Validating then routes to the material search.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating

        Try
            If txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Numeric text is checked against active materials for the current branch. Other
            ' non-empty text opens the search, and empty text clears the field.
            If IsNumeric(txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim RecordPesq As New Recordset
                Dim RecordAux As Recordset = RecordPesq
                Dim SQL As String

                With RecordAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The material must be active and belong to the current branch. A null branch
                    ' list means any branch. Otherwise the column holds one code or a
                    ' semicolon-separated list. With Codigo_Filial = 3, the values "3", "1;3" (by
                    ' '%;3') and "3;5" (by '3;%') all match.
                    SQL = "SELECT DS_MATERIAL " &
                          "FROM DBO.SEL_MATERIAIS " &
                          "WHERE " &
                          "(CD_MATERIAL = " & txt_Produto.Text & ") " &
                          "AND (X_ATIVO = 1) " &
                          "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordPesq, SQL)

                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = Texto_Campo(RecordAux, "DS_MATERIAL")
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    RecordPesq = Nothing

                End With

                RecordAux = Nothing

            ElseIf txt_Produto.Text <> "" Then

                ' Non-numeric, non-empty text opens the material search from within validation,
                ' using the same frm_Nome value as the product button.
                frm_Nome = Mid(Me.Name, 1, 14)

                Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                ' The text is read again after the search. If it is now numeric, it is kept.
                ' Otherwise the field, label and error icon are all cleared.
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Empty text is valid for the product: the label and error icon are cleared and
                ' focus may leave.
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

        Try

            frm_Nome = Mid(Me.Name, 1, 14)

            ' Same call as the search-text branch of txt_Produto_Validating, so typing text and
            ' clicking the button reach the same material search.
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
