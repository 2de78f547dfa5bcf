' Handles the input events for the client form's address, contact, region and family fields. Most
' text boxes have three handlers: a GotFocus handler that passes the control and a hint text to
' ComFocus, a LostFocus handler that calls SemFocus, and usually a KeyPress filter that replaces
' each typed character with the result of Letras or, for numeric fields, Numeros. The city, mobile
' operator and region codes are checked on Validating by querying the shared ADO connection
' CnBanco through a client-side recordset. A successful check shows the description in a label; a
' failed one shows an icon through frm_Principal.ErrorProvider. Non-numeric city text and the
' search buttons open a search form via Centra_Pesquisa after writing the calling form's name into
' Variaveis.frm_Nome, and guarded handlers report exceptions to Trata_Erros along with the current
' method name.
#Region "Imports"

Imports System.ComponentModel
Imports ADODB

#End Region

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

#Region "Controles KeyPress, GotFocus, LostFocus, Validating, Click, etc..."

    ''' <summary>
    ''' Validates the city code when focus leaves txt_Cidade. There are three outcomes. A numeric
    ''' code is looked up and either accepted, which fills the label and clears the errors, or
    ''' rejected with e.Cancel so focus stays. Non-empty non-numeric text is handed to the city
    ''' search form. Text that is still non-numeric after that is wiped and flagged as required.
    ''' ValidarBotaoBuscarCep runs at the end of every path except the early exit and an exception.
    ''' </summary>
    Private Sub txt_Cidade_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Cidade.Validating

        Try

            ' When the text equals Variaveis.txt_DescCampo, validation is skipped entirely,
            ' leaving the label, the error icons and the CEP button state as they were.
            If txt_Cidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                ' IsNumeric("") is False, so an empty box never reaches the query and falls to the
                ' else branch, where it skips the search and is flagged as required.
                If IsNumeric(txt_Cidade.Text) Then

                    ' Setting the status text and calling DoEvents lets the window repaint, so the
                    ' message shows before the query blocks the UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                    Application.DoEvents()

                    Dim cd_recordset As Recordset = New RecordsetClass
                    Dim sFROM As String
                    Dim rs As Recordset

                    With cd_recordset
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount return the real row count once
                        ' the recordset is open; the zero test below depends on that.
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' rs and cd_recordset point to the same Recordset object, so whatever
                    ' Abrir_RecordSet loads into cd_recordset is read through rs.
                    rs = cd_recordset

                    sFROM = "SELECT CD_CIDADE, DS_CIDADE, DS_UF, X_ESTRANGEIRA FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade.Text
                    ' Abrir_RecordSet receives this handler's name and the form name along with
                    ' the recordset and the query; rs is only read after this call returns.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cd_recordset, sFROM)

                    ' The query text is cleared right after the call; nothing below reads it.
                    sFROM = String.Empty

                    ' With no row for the code, the error icon is shown and e.Cancel = True keeps
                    ' focus in txt_Cidade until a valid code or different text is entered.
                    If rs.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label joins city and state with a slash, e.g. DS_CIDADE "Campinas"
                        ' and DS_UF "SP" give "Campinas/SP".
                        lbl_Cidade.Text = rs.Fields("DS_CIDADE").Value & "/" & rs.Fields("DS_UF").Value
                        ' X_ESTRANGEIRA is overwritten on each successful lookup and keeps its
                        ' previous value when no row is found or the text isn't numeric.
                        X_ESTRANGEIRA = rs.Fields("X_ESTRANGEIRA").Value
                        ' Both txt_Cidade and txt_CEP have their error icons cleared, so a valid
                        ' city also removes any error left on the CEP field.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both branches; an exception before this point
                    ' skips the close.
                    rs.Close()

                    cd_recordset = Nothing
                    Me.ValidarBotaoBuscarCep()
                    ' Exit Sub stops here because ValidarBotaoBuscarCep has already run; falling
                    ' through would call it a second time at the end.
                    Exit Sub
                Else
                    ' Non-numeric, non-empty text is treated as a search term. This form's name
                    ' goes into Variaveis.frm_Nome, the text goes into
                    ' frm_PesqCidade.valorPesquisar, and the search form is opened with
                    ' "frm_Clientes".
                    If txt_Cidade.Text <> "" Then
                        Variaveis.frm_Nome = Me.Name
                        frm_PesqCidade.valorPesquisar = txt_Cidade.Text
                        Centra_Pesquisa(frm_PesqCidade, "frm_Clientes", False, False)
                    End If
                End If

                ' The text is tested again after the search call. If it is still non-numeric
                ' (empty included), the box and label are cleared and the "required" error is
                ' shown. e.Cancel is not set here, so focus may still leave the field.
                If Not IsNumeric(txt_Cidade.Text) Then
                    txt_Cidade.Text = ""
                    lbl_Cidade.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código do Cidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Me.ValidarBotaoBuscarCep()
            End If

        Catch ex As Exception
            ' Exceptions from the query or the helpers land here, and the message plus this
            ' handler's name goes to Trata_Erros. e.Cancel keeps whatever value it had when the
            ' exception occurred.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the city search from the button. It passes "frm_Cidade" to Centra_Pesquisa, unlike the
    ''' Validating path, which passes "frm_Clientes", and it sets no valorPesquisar.
    ''' </summary>
    Private Sub btn_Cidade_Click(sender As Object, e As EventArgs) Handles btn_Cidade.Click

        Try

            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The address fields follow the same three handlers: GotFocus sends the control and its hint
    ''' to ComFocus, KeyPress swaps the typed character for what Letras returns, and LostFocus calls
    ''' SemFocus. These handlers have no Try block, so exceptions from the helpers propagate to the
    ''' caller.
    ''' </summary>
    Private Sub txt_Endereco_GotFocus(sender As Object, e As EventArgs) Handles txt_Endereco.GotFocus
        ComFocus(Me, txt_Endereco, "Endereço do Cliente.", 0)
    End Sub
    Private Sub txt_Endereco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Endereco.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Endereco_LostFocus(sender As Object, e As EventArgs) Handles txt_Endereco.LostFocus
        SemFocus(Me, txt_Endereco, 1)
    End Sub

    Private Sub txt_Numero_GotFocus(sender As Object, e As EventArgs) Handles txt_Numero.GotFocus
        ComFocus(Me, txt_Numero, "Número do Endereço do Cliente.", 0)
    End Sub
    ''' <summary>
    ''' The house number is filtered with Letras like the text fields, not with Numeros like the
    ''' phone fields.
    ''' </summary>
    Private Sub txt_Numero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Numero.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Unlike the txt_Endereco handlers, this LostFocus routes exceptions to Trata_Erros.
    ''' </summary>
    Private Sub txt_Numero_LostFocus(sender As Object, e As EventArgs) Handles txt_Numero.LostFocus

        Try
            SemFocus(Me, txt_Numero, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only GotFocus is wrapped in Try for the postal box; its KeyPress and LostFocus handlers are
    ''' not.
    ''' </summary>
    Private Sub txt_CxPostal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CxPostal.GotFocus

        Try
            ComFocus(Me, txt_CxPostal, "Número da Caixa Postal.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_CxPostal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CxPostal.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_CxPostal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_CxPostal.LostFocus
        SemFocus(Me, txt_CxPostal, 1)
    End Sub

    Private Sub txt_Complemento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Complemento.GotFocus
        ComFocus(Me, txt_Complemento, "Complemento do Endereço.", 0)
    End Sub
    Private Sub txt_Complemento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Complemento.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Complemento_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Complemento.LostFocus
        SemFocus(Me, txt_Complemento, 1)
    End Sub

    Private Sub txt_Bairro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bairro.GotFocus
        ComFocus(Me, txt_Bairro, "Descrição do Bairro.", 0)
    End Sub
    Private Sub txt_Bairro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bairro.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Bairro_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Bairro.LostFocus
        SemFocus(Me, txt_Bairro, 1)
    End Sub

    Private Sub txt_InscMunicipal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_InscMunicipal.GotFocus
        ComFocus(Me, txt_InscMunicipal, "Número da Inscrição Municipal.", 0)
    End Sub
    Private Sub txt_InscMunicipal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_InscMunicipal.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_InscMunicipal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_InscMunicipal.LostFocus
        SemFocus(Me, txt_InscMunicipal, 1)
    End Sub

    ''' <summary>
    ''' The DDD, phone, fax, mobile, operator and region fields filter keystrokes with Numeros
    ''' instead of Letras.
    ''' </summary>
    Private Sub txT_DDD_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD.GotFocus
        ComFocus(Me, txt_DDD, "Número do DDD do Telefone.", 0)
    End Sub
    ''' <summary>
    ''' The typed character is turned into its integer code and passed to Numeros, and the returned
    ''' code is converted back to a Char that replaces the keystroke.
    ''' </summary>
    Private Sub txT_DDD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txT_DDD_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DDD.LostFocus
        SemFocus(Me, txt_DDD, 1)
    End Sub

    Private Sub txt_Telefone_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone.GotFocus
        ComFocus(Me, txt_Telefone, "Número do Telefone de Contato.", 0)
    End Sub
    Private Sub txt_Telefone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Telefone.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Telefone_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Telefone.LostFocus
        SemFocus(Me, txt_Telefone, 1)
    End Sub

    Private Sub txt_Fax_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fax.GotFocus
        ComFocus(Me, txt_Fax, "Número do Fone/Fax de Contato.", 0)
    End Sub
    Private Sub txt_Fax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fax.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Fax_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Fax.LostFocus
        SemFocus(Me, txt_Fax, 1)
    End Sub

    Private Sub txt_Celular_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Celular.GotFocus
        ComFocus(Me, txt_Celular, "Número do Celular p/ Contato.", 0)
    End Sub
    Private Sub txt_Celular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Celular.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Celular_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Celular.LostFocus
        SemFocus(Me, txt_Celular, 1)
    End Sub

    Private Sub txt_Operadora_Celular_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operadora_Celular.GotFocus
        ComFocus(Me, txt_Operadora_Celular, "Operadora do Celular.", 0)
    End Sub
    ''' <summary>
    ''' The operator code uses the same numeric filter as the phone fields before Validating looks
    ''' it up.
    ''' </summary>
    Private Sub txt_Operadora_Celular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operadora_Celular.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Operadora_Celular_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Operadora_Celular.LostFocus
        SemFocus(Me, txt_Operadora_Celular, 1)
    End Sub
    ''' <summary>
    ''' Looks up the operator code on Validating. Unlike the city handler, non-numeric text (empty
    ''' included) is not an error: the label and the icon are cleared and no search opens. A numeric
    ''' code with no row cancels validation, and a match fills lbl_Operadora_Celular with
    ''' DS_OPERADORA. ValidarBotaoBuscarCep is not called here.
    ''' </summary>
    Private Sub txt_Operadora_Celular_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Operadora_Celular.Validating

        Try
            ' Validation is skipped in the same way as for the city field when the text equals
            ' Variaveis.txt_DescCampo.
            If txt_Operadora_Celular.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If Not IsNumeric(txt_Operadora_Celular.Text) Then
                    lbl_Operadora_Celular.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operadora Celular."
                    Application.DoEvents()

                    Dim cd_recordset As Recordset = New RecordsetClass
                    Dim sFROM As String
                    Dim rs As Recordset

                    With cd_recordset
                        .ActiveConnection = CnBanco
                        ' The client-side cursor makes RecordCount reliable, and rs refers to the
                        ' same object as cd_recordset, as in the city lookup.
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    rs = cd_recordset

                    sFROM = "SELECT DS_OPERADORA FROM DBO.TBL_OPERADORAS_CELULAR WHERE CD_OPERADORA = " & txt_Operadora_Celular.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cd_recordset, sFROM)

                    sFROM = String.Empty

                    If rs.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' e.Cancel keeps focus in the field until the code exists in
                        ' TBL_OPERADORAS_CELULAR.
                        e.Cancel = True
                    Else
                        lbl_Operadora_Celular.Text = rs.Fields("DS_OPERADORA").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operadora_Celular, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both branches, and both references are released
                    ' afterward.
                    rs.Close()

                    cd_recordset = Nothing
                    rs = Nothing
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When the key code equals Variaveis.Cd_Campo_Pesq, the button's click handler is called
    ''' directly with the KeyEventArgs passed as its EventArgs, so the key and the button open the
    ''' same search.
    ''' </summary>
    Private Sub txt_Operadora_Celular_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operadora_Celular.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Operadora_Celular_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Variaveis.frm_Nome gets this form's name plus "_Operadora_Celular"; if Me.Name is
    ''' "frm_Clientes", the value is "frm_Clientes_Operadora_Celular". The shared frm_PesqPadrao is
    ''' then opened with "frm_Entidades_Operadora_Celular".
    ''' </summary>
    Private Sub btn_Operadora_Celular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operadora_Celular.Click

        Try
            Variaveis.frm_Nome = Me.Name & "_Operadora_Celular"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Operadora_Celular", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The marital status, site and email fields have no KeyPress filter, so typed characters reach
    ''' the box unchanged.
    ''' </summary>
    Private Sub txt_Estado_Civil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Estado_Civil.GotFocus
        ComFocus(Me, txt_Estado_Civil, "Estado Civil.", 0)
    End Sub
    Private Sub txt_Estado_Civil_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Estado_Civil.LostFocus
        SemFocus(Me, txt_Estado_Civil, 1)
    End Sub

    Private Sub txt_Site_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Site.GotFocus
        ComFocus(Me, txt_Site, "Endereço Eletrônico para Contato.", 0)
    End Sub
    Private Sub txt_Site_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Site.LostFocus
        SemFocus(Me, txt_Site, 1)
    End Sub

    Private Sub txt_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.GotFocus
        ComFocus(Me, txt_Email, "Endereço de Email.", 0)
    End Sub
    Private Sub txt_Email_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus
        SemFocus(Me, txt_Email, 1)
    End Sub
    ''' <summary>
    ''' Clears the email error icon once the box holds non-blank text. Blank or whitespace-only text
    ''' leaves any existing icon in place, and validation is never cancelled here.
    ''' </summary>
    Private Sub txt_Email_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Email.Validating

        If Trim(Me.txt_Email.Text) <> "" Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Email, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    ''' <summary>
    ''' The NFS-e email box uses the same hint text as txt_Email and has no Validating handler.
    ''' </summary>
    Private Sub txt_EmailNfse_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_EmailNfse.GotFocus
        ComFocus(Me, txt_EmailNfse, "Endereço de Email.", 0)
    End Sub
    Private Sub txt_EmailNfse_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_EmailNfse.LostFocus
        SemFocus(Me, txt_EmailNfse, 1)
    End Sub
    ''' <summary>
    ''' Although the handler names say EmailCteMdfe, the Handles clauses wire them to txtEmailCte.
    ''' </summary>
    Private Sub txtEmailCteMdfe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmailCte.GotFocus
        ComFocus(Me, txtEmailCte, "Endereço de Email.", 0)
    End Sub
    Private Sub txtEmailCteMdfe_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailCte.LostFocus
        SemFocus(Me, txtEmailCte, 1)
    End Sub
    Private Sub txt_Email_Ordem_Compra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email_Ordem_Compra.GotFocus
        ComFocus(Me, txt_Email_Ordem_Compra, "Endereço de Email Ordem de Compra.", 0)
    End Sub
    Private Sub txt_Email_Ordem_Compra_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Email_Ordem_Compra.LostFocus
        SemFocus(Me, txt_Email_Ordem_Compra, 1)
    End Sub

    ''' <summary>
    ''' This is the only ComFocus call in the file that passes 1 as the last argument; all the
    ''' others pass 0.
    ''' </summary>
    Private Sub txt_Regiao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.GotFocus
        ComFocus(Me, txt_Regiao, "Código da Região.", 1)
    End Sub
    Private Sub txt_Regiao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Regiao.LostFocus
        SemFocus(Me, txt_Regiao, 1)
    End Sub
    ''' <summary>
    ''' As with the operator field, the search key calls btn_Regiao_Click directly.
    ''' </summary>
    Private Sub txt_Regiao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Regiao.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Regiao_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Regiao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regiao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Works like the operator lookup but against TBL_REGIAO. It is skipped on
    ''' Variaveis.txt_DescCampo, non-numeric text clears lbl_Regiao and the icon, a missing code
    ''' cancels validation, and a found code shows DS_REGIAO.
    ''' </summary>
    Private Sub txt_Regiao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Regiao.Validating

        Try
            If txt_Regiao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                If Not IsNumeric(txt_Regiao.Text) Then
                    lbl_Regiao.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Região."
                    Application.DoEvents()

                    Dim cd_recordset As Recordset = New RecordsetClass
                    Dim sFROM As String
                    Dim rs As Recordset

                    With cd_recordset
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    rs = cd_recordset

                    ' CD_REGIAO is selected, but only DS_REGIAO is read below.
                    sFROM = "SELECT CD_REGIAO, DS_REGIAO FROM DBO.TBL_REGIAO WHERE CD_REGIAO = " & txt_Regiao.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cd_recordset, sFROM)

                    sFROM = String.Empty

                    If rs.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Nenhuma Região com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Focus stays in txt_Regiao while the code has no matching row.
                        e.Cancel = True
                    Else
                        lbl_Regiao.Text = rs.Fields("DS_REGIAO").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    rs.Close()

                    cd_recordset = Nothing
                    rs = Nothing
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' frm_Nome gets the "_Regiao" suffix, so its value differs from the one set by the operator
    ''' lookup, and the shared frm_PesqPadrao is opened with "frm_Regiao".
    ''' </summary>
    Private Sub btn_Regiao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regiao.Click

        Try
            Variaveis.frm_Nome = Me.Name & "_Regiao"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The father, mother, spouse, employer and schooling fields use Letras and wrap their GotFocus
    ''' and LostFocus handlers in Try, reporting to Trata_Erros; their KeyPress handlers stay
    ''' unguarded.
    ''' </summary>
    Private Sub txt_Pai_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pai.GotFocus

        Try
            ComFocus(Me, txt_Pai, "Nome do Pai.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Pai_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pai.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Pai_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Pai.LostFocus

        Try
            SemFocus(Me, txt_Pai, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Mae_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Mae.GotFocus

        Try
            ComFocus(Me, txt_Mae, "Nome da Mãe.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Mae_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Mae.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Mae_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Mae.LostFocus

        Try
            SemFocus(Me, txt_Mae, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conjuge_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conjuge.GotFocus

        Try
            ComFocus(Me, txt_Conjuge, "Nome do Cônjuge.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Conjuge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conjuge.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Conjuge_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conjuge.LostFocus

        Try
            SemFocus(Me, txt_Conjuge, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_EmpresaTrabalho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_EmpresaTrabalho.GotFocus

        Try
            ComFocus(Me, txt_EmpresaTrabalho, "Nome da Empresa de Trabalho.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_EmpresaTrabalho_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_EmpresaTrabalho.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_EmpresaTrabalho_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_EmpresaTrabalho.LostFocus

        Try
            SemFocus(Me, txt_EmpresaTrabalho, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Escolaridade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Escolaridade.GotFocus

        Try
            ComFocus(Me, txt_Escolaridade, "Nível de Escolaridade.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Escolaridade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Escolaridade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Escolaridade_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Escolaridade.LostFocus

        Try
            SemFocus(Me, txt_Escolaridade, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
