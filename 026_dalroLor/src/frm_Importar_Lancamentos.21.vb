' Drives lookup and validation for the header fields of this import form: client, referring
' salesperson, freight and transporter, plus a checkbox that turns the CME fields on and off. Each
' code field uses the same handlers. KeyPress passes the character through Numeros, and KeyDown
' with Cd_Campo_Pesq reuses the field's search button handler. Validating runs a query on CnBanco
' through a client-side ADODB recordset opened by Abrir_RecordSet, then fills the description
' label or cancels with an ErrorProvider message. Search buttons set the shared frm_Nome to the
' form name plus a field suffix just before Centra_Pesquisa. A resolved client also triggers
' Get_Vendedor_Indicador to default the referring salesperson.
Imports System.ComponentModel
Imports System.Windows.Forms.ErrorIconAlignment
Imports ADODB

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

#Region " --> Importação sessão dos produtos importados"

    Private Sub txt_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' The typed character is replaced by the one built from what Numeros returns for its
        ' character code. That result must convert with Convert.ToChar, because this handler has
        ' no Try block.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown

        Try

            ' The KeyEventArgs is passed on as the EventArgs of the button handler, so the key
            ' opens the same client search as a click.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Cliente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Empty text flags the field without cancelling. Numeric text is looked up as an entity code
    ''' or as a cleaned CPF/CNPJ. Any other text opens the client search.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cliente.Validating

        Try

            ' e.Cancel stays False here, so the user can still leave an empty client field; only
            ' the error icon marks it.
            If txt_Cliente.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código da Entidade é Obrigatório.", MiddleLeft)

                lbl_Cliente.Text = ""

                Exit Sub

            End If

            ' Text equal to txt_DescCampo skips every check below, leaving the labels as they are.
            If txt_Cliente.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Cliente.Text) Then

                ' The same digits are tried both as CD_ENTIDADE and as a document number. For
                ' example, "123" yields (CD_ENTIDADE = 123 OR
                ' DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '123').
                Dim Str_Condicao As String = "(CD_ENTIDADE = " & txt_Cliente.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Cliente.Text & "')"
                Dim Rst_Cliente As New Recordset
                Dim SQL As String
                Dim RsTemp As ADODB.Recordset

                ' RsTemp is a second reference to the same Recordset object, so whatever
                ' Abrir_RecordSet does to Rst_Cliente is read back through RsTemp.
                RsTemp = Rst_Cliente
                RsTemp.ActiveConnection = CnBanco
                ' A client-side cursor makes ADO report a real RecordCount; the checks below
                ' depend on it.
                RsTemp.CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS, DS_CIDADE, DS_UF, NR_TELEFONE, X_UTILIZA_GRADE_TRIBUTARIA FROM DBO.SEL_CLIENTES WHERE " & Str_Condicao

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Cliente, SQL)

                SQL = String.Empty

                ' No match cancels validation, which keeps focus in the field with the error
                ' shown.
                If RsTemp.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Cliente com este Código", MiddleLeft)

                    e.Cancel = True

                Else

                    ' Writing CD_ENTIDADE back means a match by CPF/CNPJ replaces the typed
                    ' document number with the entity code. When several rows match, only the
                    ' current first row is used.
                    txt_Cliente.Text = RsTemp.Fields("CD_ENTIDADE").Value


                    ' The label must end with DS_UF, because Ds_UF_Entidade is cut from its last
                    ' characters below.
                    lbl_Cliente.Text = RsTemp.Fields("DS_ENTIDADE").Value & "  CNPJ: " & RsTemp.Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & RsTemp.Fields("NR_IE").Value & "  -  " & RsTemp.Fields("DS_CIDADE").Value & "/" & RsTemp.Fields("DS_UF").Value
                    lbl_Cidade.Text = RsTemp.Fields("DS_CIDADE").Value & "/" & RsTemp.Fields("DS_UF").Value
                    lbl_CNPJ.Text = RsTemp.Fields("NR_CPFCNPJ").Value

                    ' A null phone leaves lbl_Telefone holding whatever text it already had.
                    If Not IsDBNull(RsTemp.Fields("NR_TELEFONE").Value) Then
                        lbl_Telefone.Text = RsTemp.Fields("NR_TELEFONE").Value
                    End If

                    ' Takes the last two characters of the label built above. For example, "...  -
                    ' CITY/SP" gives "SP".
                    Ds_UF_Entidade = Microsoft.VisualBasic.Right(lbl_Cliente.Text, 2)

                    X_Usa_Grade_Tributaria = RsTemp.Fields("X_UTILIZA_GRADE_TRIBUTARIA").Value

                    If Not IsDBNull(RsTemp.Fields("DS_OBS").Value) Then

                        MsgBox(RsTemp.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)

                    End If

                    ' Runs after the client code has been written back, so the salesperson query
                    ' uses the resolved CD_ENTIDADE.
                    Call Get_Vendedor_Indicador()

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", MiddleLeft)

                End If

                ' The recordset is closed before the references are dropped. An exception thrown
                ' earlier skips this and goes straight to Trata_Erros.
                RsTemp.Close()

                Rst_Cliente = Nothing

                RsTemp = Nothing

            Else

                ' Non-numeric, non-empty text opens the client search instead of querying
                ' directly.
                If txt_Cliente.Text <> "" Then

                    frm_Nome = Me.Name & "_Cliente"

                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                    ' If the search leaves no numeric code, the field and label are cleared and
                    ' flagged, without cancelling.
                    If Not IsNumeric(txt_Cliente.Text) Then

                        txt_Cliente.Text = ""

                        lbl_Cliente.Text = ""

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código da Entidade é Obrigatório.", MiddleLeft)

                    End If

                    ' Get_Vendedor_Indicador returns at once when the text is not numeric, so
                    ' after a failed search this call does nothing.
                    Call Get_Vendedor_Indicador()

                Else

                    lbl_Cliente.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código da Entidade é Obrigatório.", MiddleLeft)

                End If

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the client search, refreshes Ds_UF_Entidade from the label, and shows the client's
    ''' DS_OBS note when one exists.
    ''' </summary>
    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click

        Try

            frm_Nome = Me.Name & "_Cliente"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            ' Reads the last two characters of lbl_Cliente as they stand after Centra_Pesquisa
            ' returns.
            Ds_UF_Entidade = Microsoft.VisualBasic.Right(lbl_Cliente.Text, 2)

            If IsNumeric(txt_Cliente.Text) Then

                st_Pesquisa.Text = "Aguarde... Pesquisando Observações Padrão da Entidade."

                ' DoEvents lets the status text repaint before the database call blocks the UI
                ' thread.
                Application.DoEvents()

                Dim Mensagem_Padrao As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")

                ' A blank or whitespace-only note shows no message box.
                If Trim(Mensagem_Padrao) <> "" Then
                    MsgBox(Mensagem_Padrao, MsgBoxStyle.Information, My.Application.Info.Title)
                End If

            End If

            Call Get_Vendedor_Indicador()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Two-step lookup: reads CD_VENDEDOR_INDICADOR from the client's TBL_ENTIDADES row, then reads
    ''' that salesperson's DS_ENTIDADE into lbl_Vendedor_Indicador_Venda.
    ''' </summary>
    Private Sub Get_Vendedor_Indicador()

        Try

            ' A disabled salesperson field is never overwritten from the client record.
            If Not txt_Vendedor_Indicador_Venda.Enabled Then Exit Sub

            ' Without a numeric client code there is nothing to query, and the salesperson field
            ' is left alone.
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            Dim Rst_Vendedor_Indicador As New Recordset
            Dim SQL As String = ""

            Dim RsTemp As ADODB.Recordset

            RsTemp = Rst_Vendedor_Indicador
            RsTemp.ActiveConnection = CnBanco
            RsTemp.CursorLocation = CursorLocationEnum.adUseClient

            SQL = "SELECT DS_OBS, CD_VENDEDOR_INDICADOR FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Cliente.Text

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Vendedor_Indicador, SQL)

            SQL = String.Empty

            If RsTemp.RecordCount > 0 Then

                ' Only a numeric value overwrites the field. A null indicator keeps whatever code
                ' was already typed, and the name lookup below still runs on that code.
                If IsNumeric(RsTemp.Fields("CD_VENDEDOR_INDICADOR").Value) Then

                    txt_Vendedor_Indicador_Venda.Text = RsTemp.Fields("CD_VENDEDOR_INDICADOR").Value

                End If

                If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Indicador."

                    Application.DoEvents()

                    Dim Rst_Vendedor As New Recordset

                    Dim RsTemp2 As ADODB.Recordset

                    RsTemp2 = Rst_Vendedor
                    RsTemp2.ActiveConnection = CnBanco
                    RsTemp2.CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike the field's own Validating handler, this lookup does not filter on
                    ' X_VENDEDOR or on branch access.
                    SQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text & ")"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Vendedor, SQL)

                    SQL = String.Empty

                    If RsTemp2.RecordCount > 0 Then
                        lbl_Vendedor_Indicador_Venda.Text = RsTemp2.Fields("DS_ENTIDADE").Value
                    Else
                        ' An unknown salesperson code clears the name but leaves the code in the
                        ' text box.
                        lbl_Vendedor_Indicador_Venda.Text = ""
                    End If

                    RsTemp2.Close()

                    Rst_Vendedor = Nothing

                    RsTemp2 = Nothing

                End If

            End If

            ' The outer recordset is closed only after the inner one, because both are opened on
            ' CnBanco within the same Try.
            RsTemp.Close()

            Rst_Vendedor_Indicador = Nothing

            RsTemp = Nothing


        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus

        ' The last argument is 0 here, while the freight and transporter fields pass 1.
        Call ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus

        Call SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)

    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Indicador_Venda_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates a typed salesperson code against salespeople allowed in the current branch. Empty
    ''' or non-numeric text only clears the label, with no error and no cancel.
    ''' </summary>
    Private Sub txt_Vendedor_Indicador_Venda_Indicador_Venda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating

        Try

            If txt_Vendedor_Indicador_Venda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."

                Application.DoEvents()

                Dim Rst_Vendedor As New Recordset
                Dim SQL As String

                Dim RsTemp As ADODB.Recordset

                RsTemp = Rst_Vendedor
                RsTemp.ActiveConnection = CnBanco
                RsTemp.CursorLocation = CursorLocationEnum.adUseClient


                ' Accepts only salespeople allowed in this branch. A null DS_FILIAIS_ACESSO means
                ' every branch, otherwise the branch must equal the list or appear as a whole
                ' item in a ';'-separated list. For example, Codigo_Filial "2" with list "1;2;3"
                ' matches through ';1;2;3;' LIKE '%;2;%'.
                SQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR ';' + DS_FILIAIS_ACESSO + ';' LIKE '%;" & Codigo_Filial & ";%')"

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Vendedor, SQL)

                SQL = String.Empty

                ' A code that exists but is not a salesperson, or is not allowed in this branch,
                ' fails the same way as an unknown code.
                If RsTemp.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Vendedor_Indicador_Venda.Text = RsTemp.Fields("DS_ENTIDADE").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", MiddleLeft)

                End If

                RsTemp.Close()

                Rst_Vendedor = Nothing

                RsTemp = Nothing

            Else

                lbl_Vendedor_Indicador_Venda.Text = ""

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The caption is set before Centra_Pesquisa, so the shared entity search opens titled for
    ''' salespeople.
    ''' </summary>
    Private Sub btn_Vendedor_Indicador_Venda_Click(sender As Object, e As EventArgs) Handles btn_Indicador_Venda.Click

        Try

            frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"

            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Checking the box clears and disables every CME control and removes its error icon.
    ''' Unchecking only re-enables them, so the field comes back empty.
    ''' </summary>
    Private Sub X_Natureza_Produto_CheckedChanged(sender As Object, e As EventArgs) Handles X_Natureza_Produto.CheckedChanged

        If X_Natureza_Produto.Checked Then

            txt_CME.Text = ""

            lbl_CME.Text = ""

            txt_CME.Enabled = False

            btn_CME.Enabled = False

            lab_CME.Enabled = False

            lbl_CME.Enabled = False

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", MiddleLeft)

        Else

            txt_CME.Enabled = True

            btn_CME.Enabled = True

            lab_CME.Enabled = True

            lbl_CME.Enabled = True

        End If

    End Sub

    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress
        ' Same character filter as the client field, through Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Frete_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_Frete.Validating

        Try

            ' Freight is required, but an empty field is only flagged. e.Cancel stays False, so
            ' focus can leave.
            If txt_Frete.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", MiddleLeft)

                lbl_Frete.Text = ""

                Exit Sub

            End If

            If txt_Frete.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Frete.Text) Then

                Dim Rst_Frete As New Recordset
                Dim SQL As String

                Dim RsTemp As ADODB.Recordset

                RsTemp = Rst_Frete
                RsTemp.ActiveConnection = CnBanco
                RsTemp.CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Frete, SQL)

                SQL = String.Empty

                ' An unknown freight code cancels validation and keeps focus in the field.
                If RsTemp.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Frete.Text = RsTemp.Fields("DS_FRETE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", MiddleLeft)
                End If

                RsTemp.Close()

                Rst_Frete = Nothing

                RsTemp = Nothing

            Else

                ' Non-numeric text is flagged as missing but does not cancel.
                lbl_Frete.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Frete_Click(sender As Object, e As EventArgs) Handles btn_Frete.Click

        Try

            frm_Nome = Me.Name & "_Frete"

            ' Freight uses frm_PesqPadrao with an empty second argument, not the entity search
            ' used by the other fields.
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Transportador_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador.GotFocus
        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Transportador_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Transporter is optional: there is no empty-text check, and non-numeric text clears the label
    ''' and any error.
    ''' </summary>
    Private Sub txt_Transportador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Transportador.Validating

        Try

            If txt_Transportador.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador.Text) Then

                Dim Rst_Transportador As New Recordset
                Dim SQL As String

                Dim RsTemp As ADODB.Recordset

                RsTemp = Rst_Transportador
                RsTemp.ActiveConnection = CnBanco
                RsTemp.CursorLocation = CursorLocationEnum.adUseClient

                ' The text from Get_Filtro_Entidade_Filial is appended straight after
                ' "X_Transportador = 1" with no space, so it must be empty or begin with its own
                ' separator.
                SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE " &
                      "FROM DBO.TBL_ENTIDADES " &
                      "WHERE CD_ENTIDADE = " & txt_Transportador.Text & " " &
                      "AND X_Transportador = 1" &
                      Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Transportador, SQL)

                SQL = String.Empty

                ' An unknown code, or one not marked X_Transportador = 1, cancels validation.
                If RsTemp.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Transportador com este Código", MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Transportador.Text = RsTemp.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", MiddleLeft)
                End If

                RsTemp.Close()

                Rst_Transportador = Nothing

                RsTemp = Nothing

            Else

                lbl_Transportador.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Transportador_Click(sender As Object, e As EventArgs) Handles btn_Transportador.Click

        Try

            frm_Nome = Me.Name & "_Transportador"

            ' The second argument selects "frm_Transportador", telling the shared entity search to
            ' list transporters.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_CME_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_Servico.GotFocus
        ' The last argument is 0, as with the salesperson field; CME_Servico has no KeyPress
        ' filter in this file.
        Call ComFocus(Me, txt_CME_Servico, "Código da Natureza de Estoque Serviços.", 0)
    End Sub

    Private Sub txt_CME_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_Servico.LostFocus
        Call SemFocus(Me, txt_CME_Servico, 1)
    End Sub

    Private Sub txt_CME_Servico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_Servico.KeyDown

        Try

            ' As with the other fields, Cd_Campo_Pesq reuses the service CME button handler to
            ' open the search.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_Servico_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
