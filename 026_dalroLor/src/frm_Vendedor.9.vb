' Validates and formats the form's city, activity, phone and address boxes as focus leaves them,
' looks up city and federal activity codes in the database, and opens search forms or a state
' registry web page from buttons. Most Validating handlers follow one pattern: return at once when
' the text equals Variaveis.txt_DescCampo, otherwise check the text, set or clear an ErrorProvider
' message through Procedures.Provider_Erro, and set e.Cancel to hold focus when the value is
' rejected. Lookup buttons write a key into the shared Variaveis.frm_Nome before calling
' Procedures.Centra_Pesquisa. btn_Validar_Click reuses frm_PesqInscricoes and web until the window
' is closed, when frm_PesqInscricoes_Closed disposes it and the next click builds new ones.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Drawing
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Vendedor
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

#End Region

    ''' <summary>
    ''' A numeric code is looked up in TBL_ENDERECO_CIDADES and shown as "city/state" in lbl_Cidade.
    ''' Other non-empty text goes to the city search form as its search value. ValidarBotaoBuscarCep
    ''' runs after either branch, once the box and label have their final values.
    ''' </summary>
    Private Sub txt_Cidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating

        ' Any exception is reported through Procedures.Trata_Erros rather than propagating, so
        ' validation never throws out of the handler; the same wrapper appears in every handler
        ' below except the KeyPress one.
        Try

            '>>>
            If txt_Cidade.Text = Variaveis.txt_DescCampo Then Exit Sub
            '<<<

            If IsNumeric(txt_Cidade.Text) Then

                Dim rst_Campos As New Recordset
                Dim StrSql As String

                With rst_Campos
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero test below relies on; a server-side cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is appended as typed, which is only reached after IsNumeric
                    ' accepted it; for example "15" gives "WHERE CD_CIDADE = 15".
                    StrSql = "SELECT CD_CIDADE, " & _
                             "DS_CIDADE, " & _
                             "DS_UF " & _
                             "FROM DBO.TBL_ENDERECO_CIDADES " & _
                             "WHERE CD_CIDADE = " & txt_Cidade.Text
                    ' Opens rst_Campos with StrSql through the shared helper, passing this
                    ' method's name and the form name along with it.
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Campos, StrSql)
                    StrSql = String.Empty

                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in txt_Cidade until a code that exists is
                        ' entered.
                        e.Cancel = True
                    Else
                        ' Fields are joined with a slash, so a row with DS_CIDADE "X" and DS_UF
                        ' "Y" shows "X/Y". The CEP box's error is cleared as well as the city's.
                        lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released before ValidarBotaoBuscarCep runs, so
                    ' no cursor stays open on the shared connection.
                    .Close()
                    rst_Campos = Nothing
                End With

                ValidarBotaoBuscarCep()

            Else
                If txt_Cidade.Text <> "" Then
                    ' The shared form name is set before the search form opens, and the current
                    ' text becomes its search value.
                    Variaveis.frm_Nome = Me.Name
                    frm_PesqCidade.valorPesquisar = txt_Cidade.Text
                    Procedures.Centra_Pesquisa(frm_PesqCidade, "frm_Vendedor", False, False)
                End If
                ' IsNumeric is tested again after the search call, so a numeric code in the box at
                ' that point is kept. Otherwise box and label are cleared and the required message
                ' is shown, without e.Cancel, so focus can still leave. Empty text also ends up
                ' here.
                If Not IsNumeric(txt_Cidade.Text) Then
                    txt_Cidade.Text = ""
                    lbl_Cidade.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código do Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                ValidarBotaoBuscarCep()

            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup pattern as the city box, against TBL_ATIVIDADE_FEDERAL. Non-numeric or empty
    ''' text just clears the label and the error, so an empty activity is accepted.
    ''' </summary>
    Private Sub txt_Atividade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Atividade.Validating

        Try

            '>>>
            If txt_Atividade.Text = Variaveis.txt_DescCampo Then Exit Sub
            '<<<

            If IsNumeric(txt_Atividade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Atividade Federal."
                ' DoEvents lets the status bar text paint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rst_Campos As New Recordset
                Dim StrSql As String

                With rst_Campos
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    StrSql = "SELECT CD_ATIVIDADE_FEDERAL, " & _
                             "DS_ATIVIDADE_FEDERAL " & _
                             "FROM DBO.TBL_ATIVIDADE_FEDERAL " & _
                             "WHERE CD_ATIVIDADE_FEDERAL = " & txt_Atividade.Text
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Campos, StrSql)
                    StrSql = String.Empty

                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "Nenhuma Atividade com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling holds focus until an existing activity code is entered.
                        e.Cancel = True
                    Else
                        lbl_Atividade.Text = .Fields("DS_ATIVIDADE_FEDERAL").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The status text set above is not reset here, so it stays after the lookup
                    ' ends.
                    .Close()
                    rst_Campos = Nothing
                End With

            Else
                ' Only the label and error are cleared; the text itself is left as typed.
                lbl_Atividade.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the same city search form as txt_Cidade_Validating, but with the key "frm_Cidades"
    ''' instead of "frm_Vendedor".
    ''' </summary>
    Private Sub btn_Cidade_Click(sender As Object, e As System.EventArgs) Handles btn_Cidade.Click

        Try

            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqCidade, "frm_Cidades", False, False)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Regiao_Click(sender As Object, e As System.EventArgs) Handles btn_Regiao.Click

        Try

            ' frm_PesqPadrao is shared by the region and origin buttons. They differ only in the
            ' suffix added to Me.Name in Variaveis.frm_Nome and in the key passed to
            ' Centra_Pesquisa.
            Variaveis.frm_Nome = Me.Name & "_Regiao"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Origem_Click(sender As Object, e As System.EventArgs) Handles btn_Origem.Click

        Try

            Variaveis.frm_Nome = Me.Name & "_Origem"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Origem", False, False)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Atividade_Click(sender As Object, e As System.EventArgs) Handles btn_Atividade.Click

        Try

            Variaveis.frm_Nome = Me.Name & "_Atividade_Federal"
            ' The activity search uses the three-column search form, with its own suffix in
            ' Variaveis.frm_Nome.
            Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Atividade_Federal", False, False)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Attached to FormClosed in btn_Validar_Click. Disposing makes IsDisposed true, which is what
    ''' tells the next click to build a new form and browser. The empty parameter list is accepted
    ''' through VB's relaxed delegate conversion.
    ''' </summary>
    Private Sub frm_PesqInscricoes_Closed()

        Try

            frm_PesqInscricoes.Dispose()

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a state registry lookup page for the state in Ds_UF, inside an MDI child window.
    ''' </summary>
    Private Sub btn_Validar_Click(sender As Object, e As System.EventArgs) Handles btn_Validar.Click

        Try

            ' Only a numeric txt_IE opens the page; anything else, including empty text, returns
            ' silently.
            If Not IsNumeric(txt_IE.Text) Then
                Exit Sub
            End If

            'Confere a existencia de um form já aberto
            'Se estiver aberto, atribui-mo para reutilizá-lo
            'Caso contrário, cria uma nova instancia
            If Me.frm_PesqInscricoes.IsDisposed Then
                ' New instances are made only when the previous window was disposed; otherwise the
                ' existing form and browser are navigated again.
                frm_PesqInscricoes = New Form
                web = New WebBrowser
            End If

            ' Each two-letter state code, plus "SU", selects one page. An unlisted or empty Ds_UF
            ' matches no Case, so the browser keeps its previous page, or shows nothing on a new
            ' one.
            Select Case Ds_UF
                Case "AC"
                    web.Navigate("http://sefaznet.ac.gov.br/portalsefaz/servlet/hpfsinco")
                Case "AL"
                    web.Navigate("http://www.sefaz.al.gov.br/asp/sintegra/sintegra.asp?estado=AL")
                Case "AP"
                    web.Navigate("http://www.sintegra.ap.gov.br/")
                Case "AM"
                    web.Navigate("http://www.sefaz.am.gov.br/sintegra/sintegra0.asp")
                Case "BA"
                    web.Navigate("http://www.sefaz.ba.gov.br/Sintegra/sintegra.asp?estado=BA")
                Case "CE"
                    web.Navigate("http://www.sefaz.ce.gov.br/Sintegra/Sintegra.Asp?estado=CE")
                Case "DF"
                    web.Navigate("http://www.fazenda.df.gov.br/area.cfm?id_area=110")
                Case "ES"
                    web.Navigate("http://www.sintegra.es.gov.br/")
                Case "GO"
                    web.Navigate("http://www.sefaz.go.gov.br/sintegra/sintegra.asp")
                Case "MA"
                    web.Navigate("http://www.sefaz.ma.gov.br/sintegra/sintegra.asp")
                Case "MT"
                    web.Navigate("http://www.sefaz.mt.gov.br/sid/consulta/infocadastral/consultar/publica")
                Case "MS"
                    web.Navigate("http://www.sintegra.ms.gov.br/sintegra.asp?estado=ms")
                Case "MG"
                    web.Navigate("http://consultasintegra.fazenda.mg.gov.br/")
                Case "PA"
                    web.Navigate("http://www.sefa.pa.gov.br/sintegra/consultapublica/index.cfm?fuseaction=inicio")
                Case "PB"
                    web.Navigate("http://sintegra.receita.pb.gov.br/sintegra/sintegra.asp?estado=pb")
                Case "PR"
                    web.Navigate("http://www.fazenda.pr.gov.br/sintegra/")
                Case "PE"
                    web.Navigate("http://www.sintegra.sefaz.pe.gov.br/")
                Case "PI"
                    web.Navigate("http://web.sintegra.sefaz.pi.gov.br/")
                Case "RJ"
                    web.Navigate("http://www.fazenda.rj.gov.br/projetoCPS")
                Case "RN"
                    web.Navigate("http://ww3.set.rn.gov.br/sintegra")
                Case "RS"
                    web.Navigate("http://www.sefaz.rs.gov.br/asp/SEF_root/inf/sintegra_entrada.asp")
                Case "RO"
                    web.Navigate("http://www.sefin.ro.gov.br/sint_consul.asp")
                Case "RR"
                    web.Navigate("http://sintegra.sefaz.rr.gov.br/")
                Case "SC"
                    web.Navigate("http://sistemas.sef.sc.gov.br/sintegra")
                Case "SP"
                    web.Navigate("http://pfeserv1.fazenda.sp.gov.br/sintegrapfe/sintegra.html")
                Case "SE"
                    web.Navigate("http://www.sefaz.se.gov.br/sintegra")
                Case "TO"
                    web.Navigate("http://sintegra.sefaz.to.gov.br/")
                Case "SU"
                    web.Navigate("http://www.suframa.gov.br/sintegra")
            End Select

            ' Docking to Fill makes the browser resize with the 500x350 window.
            web.Dock = DockStyle.Fill

            ' The handler is attached on each click, including when the form is reused.
            AddHandler frm_PesqInscricoes.FormClosed, AddressOf frm_PesqInscricoes_Closed
            With frm_PesqInscricoes
                ' The window becomes an MDI child of frm_Principal, and its title shows the state
                ' code.
                .MdiParent = frm_Principal
                .Size = New System.Drawing.Size(500, 350)
                .WindowState = FormWindowState.Normal
                .Text = "SINTEGRA - " & Ds_UF
                .Controls.Add(web)
                .Show()

                If frm_PesqInscricoes.WindowState = FormWindowState.Minimized Then
                    frm_PesqInscricoes.WindowState = FormWindowState.Normal
                End If

            End With

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Dashes are removed before the length test, so "1234-5678" becomes "12345678", passes with 8
    ''' characters and is formatted back to "1234-5678". Running the handler again on formatted text
    ''' therefore gives the same result.
    ''' </summary>
    Private Sub txt_Telefone_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Telefone.Validating

        Try

            '>>>
            If txt_Telefone.Text = Variaveis.txt_DescCampo Then Exit Sub
            '<<<

            If Len(txt_Telefone.Text) > 0 Then
                txt_Telefone.Text = Replace(txt_Telefone.Text, "-", "")

                ' Fewer than 8 characters after removing dashes is rejected, and focus stays in
                ' the box. Empty text skips all checks and only clears the error.
                If Len(txt_Telefone.Text) < 8 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "Nr. de Telefone Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Eight or more digits split after four, e.g. "12345678901" becomes
                    ' "1234-5678901", because Mid takes whatever is left after position 5.
                    txt_Telefone.Text = Mid(txt_Telefone.Text, 1, 4) & "-" & Mid(txt_Telefone.Text, 5)
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Like the phone box, but a 9-character value is split after five, so "912345678" becomes
    ''' "91234-5678". Mid(...,6,8) asks for up to 8 characters, and only the 4 that remain are
    ''' returned.
    ''' </summary>
    Private Sub txt_Celular_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Celular.Validating

        Try

            '>>>
            If txt_Celular.Text = Variaveis.txt_DescCampo Then Exit Sub
            '<<<

            If Len(txt_Celular.Text) > 0 Then
                txt_Celular.Text = Replace(txt_Celular.Text, "-", "")

                ' Under 8 characters after removing dashes, the value is rejected and focus stays
                ' in the box.
                If Len(txt_Celular.Text) < 8 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "Nr. de Telefone Celular Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    If Len(txt_Celular.Text) = 9 Then
                        txt_Celular.Text = Mid(txt_Celular.Text, 1, 5) & "-" & Mid(txt_Celular.Text, 6, 8)
                    Else
                        ' Mid from position 5 takes the rest of the text, so "1234567890" becomes
                        ' "1234-567890".
                        txt_Celular.Text = Mid(txt_Celular.Text, 1, 4) & "-" & Mid(txt_Celular.Text, 5)
                    End If
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Fax_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fax.Validating

        Try

            '>>>
            If txt_Fax.Text = Variaveis.txt_DescCampo Then Exit Sub
            '<<<

            If Len(txt_Fax.Text) > 0 Then
                ' Dashes are removed first so the length check and the split count only the other
                ' characters, and reformatting text that is already formatted gives the same
                ' result.
                txt_Fax.Text = Replace(txt_Fax.Text, "-", "")

                If Len(txt_Fax.Text) < 8 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Fax, "Nr. de Telefone Fax Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' This uses the same 4-digit split as the mobile number, so "12345678" becomes
                    ' "1234-5678" and the rest of the text follows the dash.
                    txt_Fax.Text = Mid(txt_Fax.Text, 1, 4) & "-" & Mid(txt_Fax.Text, 5)
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Fax, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Fax, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Text made only of spaces counts as blank because of Trim. The error icon is shown but
    ''' e.Cancel is not set, so focus may still leave the box.
    ''' </summary>
    Private Sub txt_Endereco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Endereco.Validating

        Try

            If Trim(txt_Endereco.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "O Endereço não pode ficar em branco.", ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Passes the form, the box and a hint for the address letter to Procedures.ComFocus when the
    ''' box gets focus.
    ''' </summary>
    Private Sub txt_Letra_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Letra.GotFocus

        Try

            Procedures.ComFocus(Me, txt_Letra, "Letra do Logradouro / Endereço.", 0)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each typed character is replaced by whatever Funcoes.Letras returns for it. This handler has
    ''' no Try block, so an exception from that call reaches the caller.
    ''' </summary>
    Private Sub txt_Letra_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Letra.KeyPress

        e.KeyChar = Funcoes.Letras(e.KeyChar, False)

    End Sub


End Class
