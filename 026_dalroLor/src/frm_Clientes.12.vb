' Handles the field events of the customer form for birthplace, profession, contact, economic
' activity and birthday, and checks new entries for duplicate CNPJ/CPF or traveller document
' numbers. Each text box sends its GotFocus and LostFocus events to the shared ComFocus and
' SemFocus helpers and filters its keystrokes through Letras. The activity box checks its code
' against TBL_ATIVIDADE_FEDERAL when it validates. The duplicate checks get an opened recordset
' from ObterTabelaEntidade or ObterEntidadeViajante and read its first row. On a match they set
' the shared Codigo_Pesquisado and call Localizar, and they may append the logged branch to the
' entity's ";"-separated branch list.
Imports System.ComponentModel
Imports System.Text

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    Private Sub txt_Naturalidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Naturalidade.GotFocus
        Try
            ' Passes the hint text and a last argument of 0, which the other boxes also pass on
            ' GotFocus, except the activity box, which passes 1; every LostFocus handler passes 1
            ' to SemFocus.
            ComFocus(Me, txt_Naturalidade, "Descrição da Naturalidade.", 0)
        Catch ex As Exception
            ' The failing handler's name comes from reflection and is added to the message, so the
            ' report names the event that raised it; every Catch in this form uses the same
            ' pattern.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Naturalidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Naturalidade.KeyPress
        ' Replaces the typed character with the first character of whatever Letras returns for it;
        ' the date box below uses the same call with False.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Naturalidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Naturalidade.LostFocus
        Try
            SemFocus(Me, txt_Naturalidade, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Profissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Profissao.GotFocus
        ' This handler and the other profession, contact and activity focus handlers have no Try,
        ' so an exception from ComFocus or SemFocus reaches the caller instead of Trata_Erros.
        ComFocus(Me, txt_Profissao, "Descrição da Profissão.", 0)
    End Sub

    Private Sub txt_Profissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Profissao.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Profissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Profissao.LostFocus
        SemFocus(Me, txt_Profissao, 1)
    End Sub

    Private Sub txt_Contato_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contato.GotFocus
        ComFocus(Me, txt_Contato, "Nome da Pessoa para Contato.", 0)
    End Sub

    Private Sub txt_Contato_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contato.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Contato_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contato.LostFocus
        SemFocus(Me, txt_Contato, 1)
    End Sub

    Private Sub txt_Atividade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atividade.GotFocus
        ComFocus(Me, txt_Atividade, "Código da Atividade Econômica.", 1)
    End Sub

    Private Sub txt_Atividade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Atividade.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button; the
            ' KeyEventArgs is passed on as the button's plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Atividade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Atividade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Atividade.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Atividade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atividade.LostFocus
        SemFocus(Me, txt_Atividade, 1)
    End Sub

    Private Sub txt_Atividade_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Atividade.Validating
        Try
            ' When the box holds exactly the value of txt_DescCampo, validation ends here and the
            ' label and error marker stay as they were.
            If txt_Atividade.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Text that is not numeric, including a blank box, goes to the Else branch, which
            ' clears the description and the error, so an empty activity is accepted.
            If IsNumeric(txt_Atividade.Text) Then
                ' IsNumeric also accepts text such as "-3" or "1.5"; once trimmed, these still
                ' contain a non-digit, so Like matches, the error is shown and e.Cancel keeps the
                ' focus in the box. Text such as "12" passes on to the query.
                If Trim(txt_Atividade.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "Nenhuma Atividade com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Atividade Federal."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim tabela As New ADODB.Recordset
                Dim strSql As String

                With tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO fill RecordCount with the real row count,
                    ' which the test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' After the check above, the text holds only digits and surrounding spaces, so
                    ' it is appended without quotes as a numeric literal.
                    strSql = "SELECT CD_ATIVIDADE_FEDERAL, DS_ATIVIDADE_FEDERAL FROM DBO.TBL_ATIVIDADE_FEDERAL WHERE CD_ATIVIDADE_FEDERAL = " & txt_Atividade.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, tabela, strSql)
                    strSql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "Nenhuma Atividade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's description is shown; e.Cancel stays False, so the
                        ' focus can leave the box.
                        lbl_Atividade.Text = !DS_ATIVIDADE_FEDERAL.Value
                        ' An empty message removes any earlier error icon from the box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    tabela = Nothing
                End With
            Else
                lbl_Atividade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Atividade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Atividade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Atividade.Click
        Try
            ' Sets the shared frm_Nome to the form name plus "_Atividade_Federal" before
            ' Centra_Pesquisa opens the three-column search form for atividade federal.
            frm_Nome = Me.Name & "_Atividade_Federal"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Atividade_Federal", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtAniversario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAniversario.GotFocus
        Try
            ComFocus(Me, txt_DtAniversario, "Data de Aniversário.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtAniversario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtAniversario.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_DtAniversario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAniversario.LostFocus
        Try
            SemFocus(Me, txt_DtAniversario, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtAniversario_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtAniversario.Validating
        Try
            ' A blank date clears the error and is accepted. Any other text goes to Format_Data
            ' together with the box itself, and a False result cancels validation so the focus
            ' stays in the box.
            If Trim(txt_DtAniversario.Text) <> "" Then
                If Not Format_Data(txt_DtAniversario, txt_DtAniversario.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtAniversario, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an open recordset of entities whose CNPJ matches txt_NrCNPJ after both sides pass
    ''' through DBO.LIMPAR_CNPJ_ALFANUMERICO, so punctuation on either side does not stop a match.
    ''' When an IE is filled in, the IE must also match after DBO.NUMEROS_STRING. Single quotes are
    ''' doubled, so O'B becomes 'O''B' inside the literal. The caller must close the returned
    ''' recordset.
    ''' </summary>
    Private Function ObterTabelaEntidade() As ADODB.Recordset

        Dim tabela As New ADODB.Recordset
        Dim strSql As New StringBuilder

        If Trim(txt_IE.Text) <> "" Then
            strSql.AppendLine("SELECT CD_ENTIDADE, NR_CPFCNPJ, DS_ENTIDADE, NR_IE, DS_FILIAL_ENTIDADE")
            strSql.AppendLine("   FROM DBO.TBL_ENTIDADES")
            strSql.AppendLine($"WHERE DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = DBO.LIMPAR_CNPJ_ALFANUMERICO('{Replace(txt_NrCNPJ.Text, "'", "''")}')")
            strSql.AppendLine($"   AND DBO.NUMEROS_STRING(NR_IE) = DBO.NUMEROS_STRING('{Replace(txt_IE.Text, "'", "''")}')")
        Else
            strSql.AppendLine("SELECT CD_ENTIDADE, NR_CPFCNPJ, DS_ENTIDADE, NR_IE, DS_FILIAL_ENTIDADE")
            strSql.AppendLine("   FROM DBO.TBL_ENTIDADES")
            strSql.AppendLine($"WHERE DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = DBO.LIMPAR_CNPJ_ALFANUMERICO('{Replace(txt_NrCNPJ.Text, "'", "''")}')")
        End If

        With tabela
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, tabela, strSql.ToString)

        Return tabela

    End Function

    ''' <summary>
    ''' Works like ObterTabelaEntidade but matches only on DS_DOCUMENTO_VIAJANTE against
    ''' txtNumeroDocumento, with both sides passed through DBO.NUMEROS_STRING.
    ''' </summary>
    Private Function ObterEntidadeViajante() As ADODB.Recordset

        Dim tabela As New ADODB.Recordset
        Dim strSql As New StringBuilder

        strSql.AppendLine("SELECT CD_ENTIDADE, NR_CPFCNPJ, DS_ENTIDADE, NR_IE, DS_FILIAL_ENTIDADE")
        strSql.AppendLine("   FROM DBO.TBL_ENTIDADES")
        strSql.AppendLine($"WHERE DBO.NUMEROS_STRING(DS_DOCUMENTO_VIAJANTE) = DBO.NUMEROS_STRING('{Replace(txtNumeroDocumento.Text, "'", "''")}')")

        With tabela
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, tabela, strSql.ToString)

        Return tabela

    End Function

    Public Sub HabilitarEdicao()
        ' Enables both Editar and Novo.
        Me.btn_Editar.Enabled = True
        Me.btn_Novo.Enabled = True
    End Sub

    Public Sub DesabilitarEdicao()
        ' Disables only Editar; Novo keeps whatever state it had.
        Me.btn_Editar.Enabled = False
    End Sub

    Private Function FormatarFiliaisPermitidas(ByVal filiais As String) As String
        ' Turns the stored branch list into display form, so "1;4;7" becomes "1,4,7".
        Return Replace(filiais, ";", ",")
    End Function

    ''' <summary>
    ''' Returns True when a matching CNPJ led to the existing record being loaded, and False when
    ''' nothing matched, the user declined, or an error was reported. A blank CNPJ or a numeric
    ''' lbl_Cod exits at once with False.
    ''' </summary>
    Public Function Verifica_CNPJ_CPF_Duplicado() As Boolean

        Verifica_CNPJ_CPF_Duplicado = False
        Dim blnLocalizar As Boolean

        If txt_NrCNPJ.Text = "" Or IsNumeric(lbl_Cod.Text) = True Then
            Exit Function
        End If

        ' The query runs before the Try, so an exception from it reaches the caller directly and
        ' the Finally below does not run for it.
        Dim tabela As ADODB.Recordset = ObterTabelaEntidade()
        Dim mensagem As New StringBuilder

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ/CPF."
            Application.DoEvents()

            Dim filiaisAgrupadas As New StringBuilder
            Dim filiaisAgrupadasText As String = ""

            ' Only the first returned row is used. A match whose typed CNPJ is the literal
            ' 00.000.000/0000-00 counts as no duplicate and returns False.
            If tabela.RecordCount > 0 AndAlso txt_NrCNPJ.Text <> "00.000.000/0000-00" Then

                ' ToString on a DBNull value gives "", so a null branch list adds no branch line.
                ' A list of "1;4" gives the line "Permitida nas filiais: 1,4".
                If tabela!DS_FILIAL_ENTIDADE.Value.ToString() <> "" Then
                    filiaisAgrupadasText = CStr(tabela!DS_FILIAL_ENTIDADE.Value)
                    filiaisAgrupadas.Append($"Permitida nas filiais: {Replace(CStr(tabela!DS_FILIAL_ENTIDADE.Value), ";", ",")}")
                End If

                ' When X_Permitir_Entidade_Duplicada is False, the user is only told and the form
                ' moves straight to the existing record, with no choice offered.
                If Not X_Permitir_Entidade_Duplicada And txt_NrCNPJ.Text <> "00.000.000/0000-00" Then

                    MsgBox("CNPJ JÁ CADASTRADO. PARA A ENTIDADE: " & tabela!CD_ENTIDADE.Value & " - " & tabela!DS_ENTIDADE.Value & Chr(13) & filiaisAgrupadas.ToString & "", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    If txt_Codigo.Enabled = True Then
                        txt_Codigo.Focus()
                    End If

                    ' Codigo_Pesquisado receives the matching code before Localizar is called.
                    Codigo_Pesquisado = tabela!CD_ENTIDADE.Value

                    Call Localizar()
                    ' Queues the key that Busca_Descricao_Tecla returns for Cd_Editar, wrapped in
                    ' braces for SendKeys. SendKeys sends it to the active window, so it is
                    ' processed after this method returns.
                    SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

                    Return True

                ElseIf txt_NrCNPJ.Text <> "00.000.000/0000-00" Then
                    ' DefaultButton2 makes No the default, so pressing Enter declines and the
                    ' function returns False without loading the record.
                    If MsgBox("CNPJ Já Cadastrado. Para a Entidade: " & tabela!CD_ENTIDADE.Value & " - " & tabela!DS_ENTIDADE.Value & Chr(13) _
                    & filiaisAgrupadas.ToString & Chr(13) & "Pesquisando Registro." & vbNewLine & vbNewLine & "Confirma Localizar o Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        If txt_Codigo.Enabled = True Then
                            txt_Codigo.Focus()
                        End If

                        Codigo_Pesquisado = tabela!CD_ENTIDADE.Value

                        ' AndAlso runs the two database checks only when the entity already has a
                        ' branch list. If all three hold, the list gets ";" plus Codigo_Filial
                        ' added, so "1;4" with branch 7 is stored as "1;4;7". An entity with an
                        ' empty list is left unchanged.
                        If Not String.IsNullOrEmpty(filiaisAgrupadasText) AndAlso IsValidarFiliaisPermitidas() AndAlso ValidarFiliaisPermitidasFornecedor(CInt(Codigo_Pesquisado), CInt(Codigo_Filial)) Then
                            ConexaoBd.CnBanco.Execute($"UPDATE TBL_ENTIDADES SET DS_FILIAL_ENTIDADE = '{Replace(filiaisAgrupadasText, "'", "''")};{Codigo_Filial}' WHERE CD_ENTIDADE = {Codigo_Pesquisado}")
                        End If

                        Call Localizar()
                        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

                        Return True
                    Else
                        Return False
                    End If

                Else
                    If txt_Codigo.Enabled = True Then
                        txt_Codigo.Focus()
                    End If

                    Codigo_Pesquisado = tabela!CD_ENTIDADE.Value

                    If Not FilialLogadaEstaPermitida(CInt(Codigo_Pesquisado), CInt(Codigo_Filial)) Then
                        AdicionarFilialAtual(IIf(tabela!DS_FILIAL_ENTIDADE.Value Is DBNull.Value, "", tabela!DS_FILIAL_ENTIDADE.Value))
                    End If

                    If blnLocalizar Then
                        Call Localizar()
                    End If

                    HabilitarControlesParaVendedorExterno()

                    Return True
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            ' After the error is reported, the function returns the False it set at the start.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            ' Finally runs on every Return inside the Try too, so the status bar always goes back
            ' to "Pronto." and the recordset is closed.
            frm_Principal.st_Status.Text = "Pronto."
            If Not IsNothing(tabela) Then tabela.Close() : tabela = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Uses the same flow as Verifica_CNPJ_CPF_Duplicado but matches on the traveller document
    ''' number and has no all-zero exception. A blank document exits at once with False.
    ''' </summary>
    Public Function Verifica_DocumentoViajante() As Boolean

        Verifica_DocumentoViajante = False
        Dim blnLocalizar As Boolean

        If txtNumeroDocumento.Text = "" Then
            Exit Function
        End If

        Dim tabela As ADODB.Recordset = ObterEntidadeViajante()
        Dim mensagem As New StringBuilder

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando documento de Viajante."
            Application.DoEvents()

            Dim filiaisAgrupadas As New StringBuilder
            Dim filiaisAgrupadasText As String = ""

            If tabela.RecordCount > 0 Then

                If tabela!DS_FILIAL_ENTIDADE.Value.ToString() <> "" Then
                    filiaisAgrupadasText = CStr(tabela!DS_FILIAL_ENTIDADE.Value)
                    filiaisAgrupadas.Append($"Permitida nas filiais: {Replace(CStr(tabela!DS_FILIAL_ENTIDADE.Value), ";", ",")}")
                End If

                ' When the first match is the record already shown, compared as text with
                ' txt_Codigo, the record is not flagged as a duplicate.
                If tabela!CD_ENTIDADE.Value.ToString() = txt_Codigo.Text Then
                    Return False
                ElseIf Not X_Permitir_Entidade_Duplicada Then

                    MsgBox("NÚMERO DE DOCUMENTO DE VIAJANTE JÁ CADASTRADO. PARA A ENTIDADE: " & tabela!CD_ENTIDADE.Value & " - " & tabela!DS_ENTIDADE.Value & Chr(13) & filiaisAgrupadas.ToString & "", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    If txt_Codigo.Enabled = True Then
                        txt_Codigo.Focus()
                    End If

                    Codigo_Pesquisado = tabela!CD_ENTIDADE.Value

                    Call Localizar()
                    SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

                    Return True

                ElseIf txtNumeroDocumento.Text <> "" Then
                    If tabela!CD_ENTIDADE.Value.ToString() <> txt_Codigo.Text Then
                        ' As in the CNPJ check, No is the default answer, and Yes loads the
                        ' matching record.
                        If MsgBox("Numero de documento de viajante Já Cadastrado. Para a Entidade: " & tabela!CD_ENTIDADE.Value & " - " & tabela!DS_ENTIDADE.Value & Chr(13) & filiaisAgrupadas.ToString _
                       & Chr(13) & "Pesquisando Registro." & vbNewLine & vbNewLine & "Confirma Localizar o Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            If txt_Codigo.Enabled = True Then
                                txt_Codigo.Focus()
                            End If

                            Codigo_Pesquisado = tabela!CD_ENTIDADE.Value

                            ' Adds the logged branch under the same three conditions as in the
                            ' CNPJ check, producing "list;Codigo_Filial".
                            If Not String.IsNullOrEmpty(filiaisAgrupadasText) AndAlso IsValidarFiliaisPermitidas() AndAlso ValidarFiliaisPermitidasFornecedor(CInt(Codigo_Pesquisado), CInt(Codigo_Filial)) Then
                                ConexaoBd.CnBanco.Execute($"UPDATE TBL_ENTIDADES SET DS_FILIAL_ENTIDADE = '{Replace(filiaisAgrupadasText, "'", "''")};{Codigo_Filial}' WHERE CD_ENTIDADE = {Codigo_Pesquisado}")
                            End If

                            Call Localizar()
                            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Else
                    If txt_Codigo.Enabled = True Then
                        txt_Codigo.Focus()
                    End If

                    Codigo_Pesquisado = tabela!CD_ENTIDADE.Value

                    If Not FilialLogadaEstaPermitida(CInt(Codigo_Pesquisado), CInt(Codigo_Filial)) Then
                        AdicionarFilialAtual(IIf(tabela!DS_FILIAL_ENTIDADE.Value Is DBNull.Value, "", tabela!DS_FILIAL_ENTIDADE.Value))
                    End If

                    If blnLocalizar Then
                        Call Localizar()
                    End If

                    Return True
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            ' Errors are reported, and Finally then resets the status bar and closes the recordset
            ' before False is returned.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            frm_Principal.st_Status.Text = "Pronto."
            If Not IsNothing(tabela) Then tabela.Close() : tabela = Nothing
        End Try

    End Function

    Private Function IsValidarFiliaisPermitidas() As Boolean

        ' Reads the X_VALIDAR_CLIENTES_FILIAL setting for the current Codigo_Usuario as a Boolean;
        ' the branch append above happens only when it is True.
        Return retornarValorConsulta(Of Boolean)($"SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA WHERE CD_USUARIO = {Codigo_Usuario}", False, False)

    End Function

    Private Function ObterFiliaisPermitidasAgrupadas(codigoPesquisado As Integer) As String

        ' Returns the raw ";"-separated DS_FILIAL_ENTIDADE for the given entity code, passing
        ' Nothing as the second argument to retornarValorConsulta.
        Return retornarValorConsulta(Of String)($"SELECT DS_FILIAL_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {codigoPesquisado}", Nothing, False)

    End Function

End Class
