' Wires the supplier form's text boxes to shared focus, keystroke and lookup helpers, and checks a
' typed CNPJ/CPF against existing entities before a new record is saved. Each GotFocus handler
' passes ComFocus a hint text and a flag. The flag is 1 for the region, origin and activity code
' fields and 0 for the rest. Each LostFocus handler calls SemFocus with 1, KeyPress handlers
' replace the typed character through Numeros or Letras, and KeyDown handlers on code fields run
' the matching search button when the Cd_Campo_Pesq key is pressed. Verifica_CNPJ_CPF_Duplicado
' queries TBL_ENTIDADES and, on a match, loads the existing record, optionally appending the
' current Codigo_Filial to that entity's semicolon-separated filial list. The handlers that use
' Try report exceptions through Trata_Erros with the message, the running method's name and the
' form name.
#Region "IMPORTS"

Imports ADODB
Imports System.Text

#End Region

Partial Public Class frm_Fornecedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ComFocus receives the form, the box, the hint text and 0; every GotFocus handler below uses
    ''' this same call shape, changing only the text and the flag.
    ''' </summary>
    Private Sub txt_Site_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Site.GotFocus
        ' GetCurrentMethod.Name is evaluated inside the Catch, so the name reported is this
        ' handler's own, e.g. txt_Site_GotFocus.
        Try : ComFocus(Me, txt_Site, "Endereço Eletrônico para Contato.", 0) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    ''' <summary>
    ''' Every LostFocus handler calls SemFocus with the form, the box and 1, pairing with the
    ''' ComFocus call made when the box gains focus.
    ''' </summary>
    Private Sub txt_Site_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Site.LostFocus
        Try : SemFocus(Me, txt_Site, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
               "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
#Region "E-MAIL"
    Private Sub txt_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.GotFocus
        Try : ComFocus(Me, txt_Email, "Endereço de Email.", 0) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus
        Try : SemFocus(Me, txt_Email, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
#End Region
    ''' <summary>
    ''' Code fields pass 1 as ComFocus's last argument, while the free-text fields above pass 0.
    ''' </summary>
    Private Sub txt_Regiao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.GotFocus
        Try : ComFocus(Me, txt_Regiao, "Código da Região.", 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    ''' <summary>
    ''' A KeyDown matching Cd_Campo_Pesq runs btn_Regiao_Click directly, so the keyboard shortcut
    ''' and the button share one lookup path; the KeyEventArgs is passed where the click handler
    ''' expects an EventArgs.
    ''' </summary>
    Private Sub txt_Regiao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Regiao.KeyDown
        Try : If e.KeyCode = Cd_Campo_Pesq Then btn_Regiao_Click(sender, e)
        Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
               "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Regiao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regiao.KeyPress
        ' The typed character goes to Numeros as its Int32 code, and the returned code replaces
        ' e.KeyChar, so whatever Numeros returns is what reaches the box; this handler has no Try,
        ' so an exception from Numeros or Convert.ToChar does not go through Trata_Erros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Regiao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.LostFocus
        Try : SemFocus(Me, txt_Regiao, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Origem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem.GotFocus
        Try : ComFocus(Me, txt_Origem, "Código da Origem do Fornecedor.", 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Origem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Origem.KeyDown
        Try : If e.KeyCode = Cd_Campo_Pesq Then btn_Origem_Click(sender, e)
        Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
               "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Origem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Origem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Origem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem.LostFocus
        Try : SemFocus(Me, txt_Origem, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
           "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Pai_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pai.GotFocus
        Try : ComFocus(Me, txt_Pai, "Nome do Pai.", 0) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Pai_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pai.KeyPress
        ' Letras receives the character and False, and its result replaces the keystroke; like
        ' every KeyPress handler in this file, this runs outside a Try block.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Pai_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pai.LostFocus
        Try : SemFocus(Me, txt_Pai, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Mae_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Mae.GotFocus
        Try : ComFocus(Me, txt_Mae, "Nome da Mãe.", 0) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Mae_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Mae.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Mae_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Mae.LostFocus
        Try : SemFocus(Me, txt_Mae, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Conjuge_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conjuge.GotFocus
        Try : ComFocus(Me, txt_Conjuge, "Nome do Cônjuge.", 0) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Conjuge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conjuge.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Conjuge_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conjuge.LostFocus
        Try : SemFocus(Me, txt_Conjuge, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_EmpresaTrabalho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_EmpresaTrabalho.GotFocus
        Try : ComFocus(Me, txt_EmpresaTrabalho, "Nome da Empresa de Trabalho.", 0) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_EmpresaTrabalho_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_EmpresaTrabalho.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_EmpresaTrabalho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_EmpresaTrabalho.LostFocus
        Try : SemFocus(Me, txt_EmpresaTrabalho, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Escolaridade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Escolaridade.GotFocus
        Try : ComFocus(Me, txt_Escolaridade, "Nível de Escolaridade.", 0) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Escolaridade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Escolaridade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Escolaridade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Escolaridade.LostFocus
        Try : SemFocus(Me, txt_Escolaridade, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Naturalidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Naturalidade.GotFocus
        Try : ComFocus(Me, txt_Naturalidade, "Descrição da Naturalidade.", 0) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Naturalidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Naturalidade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Naturalidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Naturalidade.LostFocus
        Try : SemFocus(Me, txt_Naturalidade, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Profissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Profissao.GotFocus
        Try : ComFocus(Me, txt_Profissao, "Descrição da Profissão.", 0) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Profissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Profissao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Profissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Profissao.LostFocus
        Try : SemFocus(Me, txt_Profissao, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Atividade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atividade.GotFocus
        Try : ComFocus(Me, txt_Atividade, "Código da Atividade Econômica.", 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    ''' <summary>
    ''' Same search shortcut as the region and origin fields, here opening btn_Atividade_Click.
    ''' </summary>
    Private Sub txt_Atividade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Atividade.KeyDown
        Try : If e.KeyCode = Cd_Campo_Pesq Then btn_Atividade_Click(sender, e)
        Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_Atividade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Atividade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Atividade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atividade.LostFocus
        Try : SemFocus(Me, txt_Atividade, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
           "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_DtAniversario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAniversario.GotFocus
        Try : ComFocus(Me, txt_DtAniversario, "Data de Aniversário.", 0) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
    Private Sub txt_DtAniversario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtAniversario.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_DtAniversario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAniversario.LostFocus
        Try : SemFocus(Me, txt_DtAniversario, 1) : Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
           "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub

    'Duplicidade por segregação de cadastros por Filial
    Private Function IsValidarFiliaisPermitidas() As Boolean
        ' Reads a per-user Boolean setting for the logged-in Codigo_Usuario; because of AndAlso,
        ' it is queried only after the duplicate check has found a non-empty filial list.
        Dim valor = retornarValorConsulta(Of Boolean)($"SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA WHERE CD_USUARIO = {Codigo_Usuario}", False, False)
        Return valor
    End Function

    Private Function ObterFiliaisPermitidasAgrupadas(codigoPesquisado As Int32) As String
        ' Returns the raw DS_FILIAL_ENTIDADE text for one entity, a semicolon-joined list such as
        ' "1;3".
        Dim valor = retornarValorConsulta(Of String)($"SELECT DS_FILIAL_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {codigoPesquisado}", Nothing, False)
        Return valor
    End Function

    Private Function ObterFiliaisPermitidasSegregadas(codigoPesquisado As Int32) As List(Of String)
        Dim delimitador As Char = ";"c
        ' Splits the stored list on ';', so "1;3" becomes {"1", "3"}; the only caller chain starts
        ' after a non-empty value was seen for the same entity, so the text being split is not
        ' Nothing there.
        Dim valores = ObterFiliaisPermitidasAgrupadas(codigoPesquisado).Split(delimitador).ToList
        Return valores
    End Function

    Private Function ValidarFiliaisPermitidasFornecedor(codigoPesquisado As Int32, codigoFilial As Int32) As Boolean
        Dim valido As Boolean = False

        Dim filiaisPermitidasFornecedor = ObterFiliaisPermitidasSegregadas(codigoPesquisado)

        ' True means the current filial is absent and still has to be appended; the Int32 code is
        ' compared as text against whole entries, so with list {"1", "3"} a code of 5 gives True
        ' and 3 gives False.
        valido = Not filiaisPermitidasFornecedor.Contains(codigoFilial)

        Return valido
    End Function

    ''' <summary>
    ''' Returns True only when an existing entity was found and loaded into the form. It returns
    ''' False when there is no match, the user declines, the record already has a numeric code, an
    ''' error is caught, or a matched row falls through without a Return.
    ''' </summary>
    Private Function Verifica_CNPJ_CPF_Duplicado() As Boolean

        Try
            ' A numeric lbl_Cod means the form is showing a saved record, so the check is skipped;
            ' the jump lands on End Function, which returns the Boolean default False.
            If IsNumeric(lbl_Cod.Text) = True Then GoTo linha
            ' Setting the status text and calling DoEvents lets the main window repaint the
            ' message before the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ/CPF."
            Application.DoEvents()
            Dim rs As New Recordset
            With rs
                Dim sql As String
                .ActiveConnection = CnBanco
                ' 3 is ADO's adUseClient; with a client-side cursor, RecordCount below reports the
                ' real number of rows.
                .CursorLocation = 3
                ' When an IE is typed, a match needs both the CNPJ and the IE to agree, so the
                ' same CNPJ with a different IE is not reported; with a blank IE the CNPJ alone
                ' decides. Single quotes in the typed values are doubled before being embedded in
                ' the SQL literals.
                If Trim(txt_IE.Text) <> "" Then
                    sql = "SELECT CD_ENTIDADE, NR_CPFCNPJ, DS_ENTIDADE, NR_IE, DS_FILIAL_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = DBO.NUMEROS_STRING('" & Replace(txt_NrCNPJ.Text, "'", "''") & "') AND DBO.NUMEROS_STRING(NR_IE) = DBO.NUMEROS_STRING('" & Replace(txt_IE.Text, "'", "''") & "')"
                Else
                    sql = "SELECT CD_ENTIDADE, NR_CPFCNPJ, DS_ENTIDADE, NR_IE, DS_FILIAL_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = DBO.NUMEROS_STRING('" & Replace(txt_NrCNPJ.Text, "'", "''") & "')"
                End If
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sql)
                sql = String.Empty
                Dim MsgFilialPermitidas = New StringBuilder
                Dim Filial As String = ""
                ' Only the current, first row of the result is read, even when several entities
                ' match.
                If .RecordCount > 0 Then

                    ' Filial keeps the raw list for the later UPDATE, while the message shows it
                    ' with commas, e.g. "1;3" becomes "Permitida nas filiais: 1,3".
                    If .Fields("DS_FILIAL_ENTIDADE").Value.ToString() <> "" Then
                        Filial = .Fields("DS_FILIAL_ENTIDADE").Value
                        MsgFilialPermitidas.Append($"Permitida nas filiais: {Replace(.Fields("DS_FILIAL_ENTIDADE").Value, ";", ",")}")
                    End If

                    ' With duplicates disallowed, the user is only told and the existing record is
                    ' opened. Neither this branch nor the next one runs when txt_NrCNPJ equals the
                    ' literal compared here; that case falls through to the close at the end and
                    ' returns False.
                    If X_Permitir_Entidade_Duplicada = False And txt_NrCNPJ.Text <> "00.000.000/0000-00" Then
                        MsgBox("CNPJ JÁ CADASTRADO. PARA A ENTIDADE: " & .Fields("CD_ENTIDADE").Value & " - " & .Fields("DS_ENTIDADE").Value & vbCr & MsgFilialPermitidas.ToString() & "", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        ' Codigo_Pesquisado is assigned from the matched row before Localizar is
                        ' called. SendKeys then queues, in brace syntax, the key named by
                        ' Busca_Descricao_Tecla(Cd_Editar) to the active window.
                        Codigo_Pesquisado = .Fields("CD_ENTIDADE").Value
                        Localizar()
                        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
                        .Close()
                        rs = Nothing
                        Return True
                    ElseIf txt_NrCNPJ.Text <> "00.000.000/0000-00" Then
                        ' DefaultButton2 makes No the default answer, so pressing Enter declines
                        ' opening the existing record.
                        If MsgBox("CNPJ Já Cadastrado. Para a Entidade: " & .Fields("CD_ENTIDADE").Value & " - " & .Fields("DS_ENTIDADE").Value & vbCr & MsgFilialPermitidas.ToString() & vbCr & "Pesquisando Registro." & vbCrLf & vbCrLf & "Confirma Localizar o Cadastro?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                            Codigo_Pesquisado = .Fields("CD_ENTIDADE").Value

                            ' The list is extended only when the row already has one, the per-user
                            ' setting is on, and Codigo_Filial is not yet in it; e.g. stored "1;3"
                            ' with Codigo_Filial 5 is written back as "1;3;5".
                            If Not String.IsNullOrEmpty(Filial) AndAlso IsValidarFiliaisPermitidas() AndAlso ValidarFiliaisPermitidasFornecedor(Codigo_Pesquisado, Codigo_Filial) Then
                                ' Quotes in Filial are doubled for the SQL literal; this UPDATE is
                                ' issued before Localizar is called.
                                CnBanco.Execute($"UPDATE TBL_ENTIDADES SET DS_FILIAL_ENTIDADE = '{Replace(Filial, "'", "''")};{Codigo_Filial}' WHERE CD_ENTIDADE = {Codigo_Pesquisado}")
                            End If

                            Localizar()
                            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
                            .Close()
                            rs = Nothing
                            Return True
                        Else
                            ' When the user declines, the recordset is closed, the status text is
                            ' reset, and False is returned with nothing loaded.
                            .Close()
                            rs = Nothing
                            frm_Principal.st_Status.Text = "Pronto."
                            Return False
                        End If
                    End If

                Else
                    ' No matching row: the recordset is closed and False is returned.
                    .Close()
                    rs = Nothing
                    Return False
                End If
                ' Reached only when a row matched but txt_NrCNPJ equals the excluded literal; the
                ' status text is reset and control falls to End Function, which returns False.
                .Close()
                rs = Nothing
            End With
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
              "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing)
        End Try
' Target of the GoTo at the start; reaching End Function without a Return yields False.
linha:
    End Function
    ''' <summary>
    ''' An empty or whitespace-only name sets the error icon on the main form's shared
    ''' ErrorProvider, and any other text clears it by passing an empty message; e.Cancel is never
    ''' set, so focus leaves the box either way.
    ''' </summary>
    Private Sub txt_Fantasia_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fantasia.Validating
        Try
            If Trim(txt_Fantasia.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "", ErrorIconAlignment.MiddleLeft)
                If txt_Fantasia.Text = "" Then txt_Fantasia.Text = txt_Entidade.Text
            End If
        Catch ex As Exception : Trata_Erros("" & ex.Message & vbCrLf &
             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & "", Name, Nothing) : End Try
    End Sub
End Class
