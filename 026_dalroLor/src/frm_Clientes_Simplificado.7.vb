' Handles input on a client entry form. Focus handlers pass each box and a hint text to ComFocus
' and SemFocus, and KeyPress handlers filter typed characters through Letras or Numeros.
' Validating handlers flag required or malformed fields on frm_Principal's ErrorProvider.
' Verifica_CNPJ_CPF_Duplicado queries the entity table over the shared CnBanco connection; on a
' match it can load that record through Codigo_Pesquisado and Localizar and then send the edit
' key. btn_Validar_Click opens a child window inside frm_Principal with a browser pointed at the
' SINTEGRA portal chosen by Ds_UF.
Imports ADODB
Imports System.ComponentModel
Partial Public Class frm_Clientes_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is wired up elsewhere. It opens the city search
    ''' through Centra_Pesquisa with two False flags.
    ''' </summary>
    Private Sub btn_Cidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Stores this form's name in the shared frm_Nome before the search opens, so any code
            ' reading frm_Nome sees this form as the caller.
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            ' Every Try block here reports through Trata_Erros in this shape: the exception text,
            ' a line break, the label "Natureza do Evento:" and the current method's name from
            ' reflection, so the log shows which handler failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub


    Private Sub txt_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.GotFocus

        ' Each GotFocus handler passes ComFocus the form, the box, a short hint text and 0. The
        ' matching LostFocus handlers pass SemFocus the form, the box and 1.
        ComFocus(Me, txt_Email, "Endereço de Email.", 0)

    End Sub

    Private Sub txt_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus

        SemFocus(Me, txt_Email, 1)

    End Sub

    Private Sub txt_Email_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Email.Validating

        ' Provider_Erro is called only for a non-blank address, with an empty message. A blank
        ' address returns without touching the provider.
        If Trim(txt_Email.Text) <> "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Email, "", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

    End Sub

    Private Sub txt_Endereco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco.GotFocus

        ComFocus(Me, txt_Endereco, "Endereço do Cliente.", 0)

    End Sub

    Private Sub txt_Endereco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Endereco.KeyPress

        ' Assigning back to e.KeyChar replaces the typed character with whatever Letras returns,
        ' so that helper decides what reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Endereco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco.LostFocus

        SemFocus(Me, txt_Endereco, 1)

    End Sub

    Private Sub txt_Numero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Numero.GotFocus

        ComFocus(Me, txt_Numero, "Número do Endereço do Cliente.", 0)

    End Sub

    Private Sub txt_Numero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Numero.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Numero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Numero.LostFocus
        Try
            SemFocus(Me, txt_Numero, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Bairro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bairro.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Bairro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bairro.LostFocus

        SemFocus(Me, txt_Bairro, 1)

    End Sub

    Private Sub txT_DDD_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD.GotFocus

        ComFocus(Me, txt_DDD, "Número do DDD do Telefone.", 0)

    End Sub

    Private Sub txT_DDD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DDD.KeyPress

        ' The key is turned into its character code, passed to Numeros, and the result is turned
        ' back into a Char. Convert.ToChar throws if Numeros returns a value outside the Char
        ' range.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txT_DDD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DDD.LostFocus

        SemFocus(Me, txt_DDD, 1)

    End Sub

    Private Sub txt_DDD_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DDD.Validating
        Try
            ' When the box still holds the value kept in txt_DescCampo, validation is skipped and
            ' the provider is left unchanged.
            If txt_DDD.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_DDD.Text) = "" Then
                ' A blank DDD only shows the message. e.Cancel is not set, so focus can still
                ' leave the box.
                Provider_Erro(frm_Principal.ErrorProvider, txt_DDD, "DDD do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DDD, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Telefone_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone.GotFocus

        ComFocus(Me, txt_Telefone, "Número do Telefone de Contato.", 0)

    End Sub

    Private Sub txt_Telefone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Telefone.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Telefone_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Telefone.LostFocus

        SemFocus(Me, txt_Telefone, 1)

    End Sub

    Private Sub txt_Telefone_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Telefone.Validating

        Try
            ' Same txt_DescCampo skip as the DDD check.
            If txt_Telefone.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Telefone.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "Telefone do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "", ErrorIconAlignment.MiddleLeft)
                ' Dashes are removed before measuring, so a number already formatted by an earlier
                ' pass is counted by its digits. For example, "1234-5678" becomes "12345678"
                ' (length 8) and is formatted again without gaining a second dash.
                txt_Telefone.Text = Replace(txt_Telefone.Text, "-", "")
                ' Under eight characters is rejected. For example, "123-4567" strips to "1234567"
                ' (length 7) and fails.
                If Len(txt_Telefone.Text) < 8 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "Nr. de Telefone Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    ' Setting Cancel keeps focus in the box until the number is long enough or the
                    ' box is cleared.
                    e.Cancel = True
                    Exit Sub
                Else
                    ' For 8 or more characters, Mid(…, 5) takes the rest, so "12345678901"
                    ' becomes "1234-5678901".
                    txt_Telefone.Text = Mid(txt_Telefone.Text, 1, 4) + "-" + Mid(txt_Telefone.Text, 5)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub txt_Celular_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Celular.GotFocus

        ComFocus(Me, txt_Celular, "Número do Celular p/ Contato.", 0)

    End Sub
    Private Sub txt_Celular_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Celular.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Celular_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Celular.LostFocus

        SemFocus(Me, txt_Celular, 1)

    End Sub

    ''' <summary>
    ''' Runs its query only while lbl_Cod is not numeric. It returns True only when the user accepts
    ''' loading an existing record. Every other path, including an exception, returns False, the
    ''' default value of an unassigned Boolean function.
    ''' </summary>
    Private Function Verifica_CNPJ_CPF_Duplicado() As Boolean
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ/CPF."
                ' Lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rs As New Recordset, strSql As String = String.Empty

                With Rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the actual row count. A
                    ' server-side forward-only cursor can report -1, which would never pass the >
                    ' 0 test.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' With an IE filled in, a match needs both the CPF/CNPJ and the IE to be
                    ' equal. Without one, the CPF/CNPJ alone decides.
                    If Trim(txt_IE.Text) <> "" Then
                        ' Each single quote in the typed values is doubled, so "12'3" is sent as
                        ' '12''3' and stays inside the SQL string literal.
                        strSql = "SELECT CD_ENTIDADE, NR_CPFCNPJ, DS_ENTIDADE, NR_IE FROM DBO.TBL_ENTIDADES " & _
                                        "WHERE (NR_CPFCNPJ = '" & Replace(txt_NrCNPJ.Text, "'", "''") & "') AND (NR_IE = '" & Replace(txt_IE.Text, "'", "''") & "')"
                    Else
                        strSql = "SELECT CD_ENTIDADE, NR_CPFCNPJ, DS_ENTIDADE, NR_IE FROM DBO.TBL_ENTIDADES " & _
                                        "WHERE (NR_CPFCNPJ = '" & Replace(txt_NrCNPJ.Text, "'", "''") & "')"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0L, Rs, strSql)

                    ' The SQL text is cleared once the recordset is open. From here on only the
                    ' loaded rows are used.
                    strSql = String.Empty
                    If .RecordCount > 0 Then
                        ' The message names the first matching row's code and description.
                        ' DefaultButton2 makes No the preselected answer.
                        If MsgBox("CNPJ Já Cadastrado. Para a Entidade: " & .Fields("CD_ENTIDADE").Value & " - " & .Fields("DS_ENTIDADE").Value & Chr(13) & Chr(13) & _
                                  "Pesquisando Registro." & vbCrLf & vbCrLf & "Confirma Localizar o Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            ' Moves focus to the code box, when it is enabled, before Localizar
                            ' loads the found record.
                            If txt_Codigo.Enabled = True Then
                                txt_Codigo.Focus()
                            End If

                            ' Localizar reads the record to load from the shared
                            ' Codigo_Pesquisado, so this must be set first.
                            Codigo_Pesquisado = CLng(.Fields("CD_ENTIDADE").Value)
                            Localizar()
                            ' For an external salesperson, editing is offered only when the loaded
                            ' record's txt_Vendedor matches Codigo_Usuario_Vendedor. Otherwise the
                            ' record is left view-only.
                            If X_Usuario_Vendedor_Externo = True Then

                                If IsNumeric(txt_Vendedor.Text) = True Then
                                    ' CDbl converts the vendor box text, which IsNumeric has just
                                    ' accepted, so the comparison with the user's code is numeric.
                                    If Codigo_Usuario_Vendedor = CDbl(txt_Vendedor.Text) Then
                                        btn_Editar.Enabled = True
                                        ' Enables the edit button, then queues the keystroke
                                        ' returned by Busca_Descricao_Tecla for Cd_Editar. The key
                                        ' is processed later by the message loop, as if the user
                                        ' pressed it.
                                        Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
                                    Else
                                        btn_Editar.Enabled = False
                                        MsgBox("O CLIENTE PESQUISADO NÃO PERTENCE A ESTE VENDEDOR EXTERNO!" & vbCrLf & _
                                               "DADOS SOMENTE PARA CONSULTA.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    End If
                                Else
                                    btn_Editar.Enabled = False
                                End If

                            Else
                                btn_Editar.Enabled = True
                                Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
                            End If

                            .Close()
                            Verifica_CNPJ_CPF_Duplicado = True
                            Exit Function
                        Else
                            ' Declining the lookup still enables the edit button and sends the
                            ' edit key, but returns False.
                            btn_Editar.Enabled = True
                            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
                            .Close()
                            Verifica_CNPJ_CPF_Duplicado = False
                            Exit Function
                        End If

                    End If

                    .Close()
                End With

                Rs = Nothing

            End If

            ' Reached when lbl_Cod is numeric or no row matched.
            Verifica_CNPJ_CPF_Duplicado = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Function

    ''' <summary>
    ''' A blank fantasy name only sets the message and does not cancel, so focus may move on.
    ''' </summary>
    Private Sub txt_Fantasia_Validating(sender As Object, e As CancelEventArgs) Handles txt_Fantasia.Validating
        Try
            If Trim(txt_Fantasia.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "", ErrorIconAlignment.MiddleLeft)
                If txt_Fantasia.Text = "" Then
                    txt_Fantasia.Text = txt_Entidade.Text
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Bairro_Validating(sender As Object, e As CancelEventArgs) Handles txt_Bairro.Validating
        Try
            If Trim(txt_Bairro.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "Nome do Bairro é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Has no parameters: it is attached to DocumentCompleted through Visual Basic's relaxed
    ''' delegate conversion, which allows the event arguments to be dropped. Loaded pages trigger
    ''' nothing.
    ''' </summary>
    Private Sub web_DocumentCompleted()

    End Sub


    ''' <summary>
    ''' Also parameterless and attached to FormClosed. Disposing here makes IsDisposed True, which
    ''' sends the next click on btn_Validar down its first branch.
    ''' </summary>
    Private Sub frm_PesqInscricoes_Closed()
        Try
            frm_PesqInscricoes.Dispose()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each click builds a fresh window and WebBrowser, after first closing any window still open.
    ''' Only one portal window is kept in frm_PesqInscricoes.
    ''' </summary>
    Private Sub btn_Validar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Validar.Click
        Try
            ' A disposed window cannot be reused, so it is simply replaced. An open one is closed
            ' first, and its FormClosed handler disposes it.
            If frm_PesqInscricoes.IsDisposed = True Then
                frm_PesqInscricoes = New Form
                web = New WebBrowser
            Else
                frm_PesqInscricoes.Close()
                frm_PesqInscricoes = New Form
                web = New WebBrowser
            End If

            ' Ds_UF picks the state tax office's SINTEGRA page. "SU" has its own case.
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
                    web.Navigate("http://www.sintegra.fazenda.mg.gov.br/")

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

                ' An unknown or blank Ds_UF falls back to the national SINTEGRA page.
                Case Else
                    web.Navigate("http://www.sintegra.gov.br/")

            End Select

            web.Dock = DockStyle.Fill
            ' The handlers are attached to the new browser and form created in this click, so
            ' handlers added on earlier clicks belonged to objects that have already been
            ' discarded.
            AddHandler web.DocumentCompleted, AddressOf web_DocumentCompleted

            AddHandler frm_PesqInscricoes.FormClosed, AddressOf frm_PesqInscricoes_Closed
            ' Setting MdiParent opens the window as a child inside frm_Principal rather than as a
            ' separate top-level form.
            frm_PesqInscricoes.MdiParent = frm_Principal
            frm_PesqInscricoes.Size = New Size(500, 350)
            frm_PesqInscricoes.WindowState = FormWindowState.Normal

            ' The title gets " - " and the state code only when Ds_UF is not blank, for example
            ' "SINTEGRA - SP".
            If Trim(Ds_UF) <> "" Then
                frm_PesqInscricoes.Text = "SINTEGRA" & " - " & Ds_UF
            Else
                frm_PesqInscricoes.Text = "SINTEGRA"
            End If

            frm_PesqInscricoes.Controls.Add(web)
            frm_PesqInscricoes.Show()

            ' Restores the window if it ended up minimized after Show.
            If frm_PesqInscricoes.WindowState = FormWindowState.Minimized Then
                frm_PesqInscricoes.WindowState = FormWindowState.Normal
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

End Class
