' Manages the supplier form's field validation and lookup windows. Numeric codes typed into the
' region, city and federal activity boxes are looked up in their database tables, and the matching
' description goes into the label beside each box. Failures are flagged through frm_Principal's
' ErrorProvider, and a code not found cancels the focus change. Each lookup button writes a caller
' tag into Variaveis.frm_Nome before opening a shared search form. The validate button opens a
' browser window as an MDI child on a page chosen from Ds_UF, and separate helpers normalise
' numeric fields, the branch field and telephone numbers.
Partial Public Class frm_Fornecedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only a numeric code is looked up, and only a code that matches no row cancels the focus
    ''' change. Empty or non-numeric text clears the label and the error and lets focus move on.
    ''' </summary>
    Private Sub txt_Regiao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Regiao.Validating
        Try

            ' Text equal to the shared Variaveis.txt_DescCampo value skips validation entirely,
            ' leaving the label and error state as they were.
            If txt_Regiao.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Regiao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Região."
                ' DoEvents lets the status text repaint before the synchronous query blocks the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim S_SQL As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' CursorLocation 3 is ADO's client-side cursor, which makes RecordCount return
                    ' the real row count that the zero test below depends on.
                    .CursorLocation = 3
                End With

                S_SQL = "SELECT CD_REGIAO, DS_REGIAO FROM DBO.TBL_REGIAO WHERE CD_REGIAO = " & txt_Regiao.Text
                ' The Finally block closes and releases the recordset whether the query succeeds,
                ' finds nothing or throws, and any exception still reaches the outer Catch.
                Try
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, S_SQL)
                S_SQL = System.String.Empty
                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Nenhuma Região com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the box, so the user must enter a valid code or
                    ' clear it.
                    e.Cancel = True
                Else
                    lbl_Regiao.Text = Rst.Fields("DS_REGIAO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Finally
                    Fechar_Recordset(Rst)
                    Rst = Nothing
                End Try

            Else
                ' Non-numeric input is not treated as an error here; only the description label is
                ' emptied.
                lbl_Regiao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A blank or whitespace-only name shows the required-field error but never sets e.Cancel, so
    ''' focus can still leave the box.
    ''' </summary>
    Private Sub txt_Bairro_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Bairro.Validating
        Try

            If Trim(txt_Bairro.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "Nome do Bairro é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A numeric code is looked up directly. Other non-empty text opens the city search seeded with
    ''' that text, and on both paths the CEP search button state is recomputed afterwards.
    ''' </summary>
    Private Sub txt_Cidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
        Try

            If txt_Cidade.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Cidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim S_SQL As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                S_SQL = "SELECT CD_CIDADE, DS_CIDADE, DS_UF, X_ESTRANGEIRA FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, S_SQL)
                S_SQL = System.String.Empty
                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label joins the name and state with a slash, for example a row with
                    ' DS_CIDADE "Campinas" and DS_UF "SP" shows "Campinas/SP".
                    lbl_Cidade.Text = Rst.Fields("DS_CIDADE").Value & "/" & Rst.Fields("DS_UF").Value
                    ' The city's X_ESTRANGEIRA flag is kept in a form-level variable so that other
                    ' code on the form can read it after validation.
                    X_ESTRANGEIRA = Rst.Fields("X_ESTRANGEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' A valid city also clears any error shown on the CEP box.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing
                ' Called only after the recordset is closed, so the button state reflects the city
                ' just accepted or rejected.
                ValidarBotaoBuscarCep()

            Else
                ' Free text becomes a search: the form name goes into Variaveis.frm_Nome and the
                ' text into frm_PesqCidade.valorPesquisar before the search form opens.
                If txt_Cidade.Text <> "" Then
                    Variaveis.frm_Nome = Me.Name
                    frm_PesqCidade.valorPesquisar = txt_Cidade.Text
                    Call Centra_Pesquisa(frm_PesqCidade, "frm_Fornecedor", False, False)
                End If
                ' The text is read again after the search call returns, so only a value that is
                ' still non-numeric is cleared. Empty input always ends here with the
                ' required-field error, though without cancelling.
                If IsNumeric(txt_Cidade.Text) = False Then
                    txt_Cidade.Text = ""
                    lbl_Cidade.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código do Cidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                ValidarBotaoBuscarCep()
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Atividade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Atividade.Validating
        Try

            ' Mirrors the region check against the federal activity table, including letting
            ' non-numeric text pass with an empty label.
            If txt_Atividade.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Atividade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Atividade Federal."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim S_SQL As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                S_SQL = "SELECT CD_ATIVIDADE_FEDERAL, DS_ATIVIDADE_FEDERAL FROM DBO.TBL_ATIVIDADE_FEDERAL WHERE CD_ATIVIDADE_FEDERAL = " & txt_Atividade.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, S_SQL)
                S_SQL = System.String.Empty
                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "Nenhuma Atividade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Atividade.Text = Rst.Fields("DS_ATIVIDADE_FEDERAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing

            Else
                lbl_Atividade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only the form name is written to Variaveis.frm_Nome here, and the search receives
    ''' "frm_Cidades" as its second argument, unlike the free-text path in city validation, which
    ''' passes "frm_Fornecedor".
    ''' </summary>
    Private Sub btn_Cidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cidade.Click
        Try

            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidades", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Regiao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Regiao.Click
        Try

            ' The suffix lets the shared search form tell which field opened it, for example
            ' "frm_Fornecedor_Regiao". The origin and activity buttons use their own suffixes in
            ' the same way.
            Variaveis.frm_Nome = Me.Name & "_Regiao"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Origem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Origem.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Origem"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Origem", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Atividade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Atividade.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Atividade_Federal"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Atividade_Federal", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Attached to each new inscription window's FormClosed event. It takes no parameters, which
    ''' Visual Basic's relaxed delegate conversion permits, and disposing the form here is what
    ''' makes IsDisposed true on the next click.
    ''' </summary>
    Private Sub frm_PesqInscricoes_Closed()
        Try
            frm_PesqInscricoes.Dispose()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Validar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Validar.Click
        Try

            ' On both branches a fresh form and browser are created. An open window is closed
            ' first, so at most one inscription window is live at a time.
            If frm_PesqInscricoes.IsDisposed Then
                frm_PesqInscricoes = New Form
                web = New System.Windows.Forms.WebBrowser
            Else
                frm_PesqInscricoes.Close()
                frm_PesqInscricoes = New Form
                web = New System.Windows.Forms.WebBrowser
            End If

            ' Ds_UF is a form-level two-letter code that is not set in this method. Each
            ' recognised code picks that state's inquiry page.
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
                    web.Navigate("http://consultasintegra.fazenda.mg.gov.br/sintegra/")
                Case "PA"
                    web.Navigate("http://www.sefa.pa.gov.br/sintegra/consultapublica/index.cfm?fuseaction=inicio")
                Case "PB"
                    web.Navigate("http://sintegra.receita.pb.gov.br/sintegra/sintegra.asp?estado=pb")
                Case "PR"
                    web.Navigate("http://www.sintegra.fazenda.pr.gov.br/sintegra/")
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
                ' A blank or unrecognised code falls back to the national page.
                Case Else
                    web.Navigate("http://www.sintegra.gov.br/")
            End Select

            web.Dock = DockStyle.Fill

            ' Because a new form is created on every click, the close handler must be attached
            ' each time for the disposal step to run.
            AddHandler frm_PesqInscricoes.FormClosed, AddressOf frm_PesqInscricoes_Closed

            ' Becoming a child of frm_Principal keeps the window inside the main MDI frame at a
            ' fixed 500 by 350 size.
            frm_PesqInscricoes.MdiParent = frm_Principal
            frm_PesqInscricoes.Size = New System.Drawing.Size(500, 350)
            frm_PesqInscricoes.WindowState = FormWindowState.Normal
            ' The title gets the state code appended only when one is set, for example "SINTEGRA -
            ' SP", and otherwise stays plain.
            If Trim(Ds_UF) <> "" Then
                frm_PesqInscricoes.Text = "SINTEGRA - " & Ds_UF
            Else
                frm_PesqInscricoes.Text = "SINTEGRA"
            End If
            frm_PesqInscricoes.Controls.Add(web)
            frm_PesqInscricoes.Show()
            If frm_PesqInscricoes.WindowState = FormWindowState.Minimized Then
                frm_PesqInscricoes.WindowState = FormWindowState.Normal
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the two Funrural fields first, then sets the branch box according to
    ''' validarFiliaisPermitidas and whether an existing record is being edited.
    ''' </summary>
    Private Sub FormatarCampos(Optional editando As Boolean = False)
        Try
            FormatarCapitalFunrural()
            FormatarPercentualRat()

            txt_Filiais.Enabled = validarFiliaisPermitidas

            ' Not editing and permitted gives Codigo_Filial. Not permitted gives an empty,
            ' disabled box. Editing and permitted leaves the loaded branch text untouched.
            If editando = False Or validarFiliaisPermitidas = False Then
                txt_Filiais.Text = String.Empty
                If validarFiliaisPermitidas Then
                    txt_Filiais.Text = Codigo_Filial
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric text, including empty, is replaced by 0 before formatting, so the box never
    ''' keeps invalid text. Exceptions are not caught here and propagate to the caller.
    ''' </summary>
    Private Sub FormatarPercentualRat()

        If Not IsNumeric(txtPercentualRATFunrural.Text) Then txtPercentualRATFunrural.Text = 0

        txtPercentualRATFunrural.Text = Format(txtPercentualRATFunrural.Text, "Standard")

    End Sub

    ''' <summary>
    ''' Non-numeric text becomes 0 before the value is converted with CDbl and formatted to five
    ''' decimal places.
    ''' </summary>
    Private Sub FormatarCapitalFunrural()

        If Not IsNumeric(txt_PrCota_Capital_Funrural.Text) Then txt_PrCota_Capital_Funrural.Text = 0

        ' The pattern groups thousands, keeps at least one integer digit and always shows five
        ' decimals, for example 1234.5 becomes "1,234.50000" and 0 becomes "0.00000", with
        ' separators following the current culture.
        txt_PrCota_Capital_Funrural.Text = Format(CDbl(txt_PrCota_Capital_Funrural.Text), "#,#####0.00000")

    End Sub

    ''' <summary>
    ''' Empty text passes with no error. Anything else is checked for length after its hyphens are
    ''' removed.
    ''' </summary>
    Private Sub txt_Telefone_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Telefone.Validating
        Try

            If txt_Telefone.Text = Variaveis.txt_DescCampo Then Exit Sub
            If Len(txt_Telefone.Text) > 0 Then
                ' Stripping hyphens first makes reformatting repeatable: "1234-5678" becomes
                ' "12345678" and then "1234-5678" again on every validation.
                txt_Telefone.Text = Replace(txt_Telefone.Text, "-", "")
                ' The length counts every remaining character, so "123-4567" leaves "1234567" (7)
                ' and is rejected, with the box keeping the stripped text.
                If Len(txt_Telefone.Text) < 8 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "Nr. de Telefone Informado é Inválido.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Eight or more characters are split after the fourth, for example "12345678901"
                    ' becomes "1234-5678901".
                    txt_Telefone.Text = Mid(txt_Telefone.Text, 1, 4) & "-" & Mid(txt_Telefone.Text, 5)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
