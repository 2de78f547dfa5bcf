' Handles the per-field input events of the form for vehicles linked to a carrier: entering and
' leaving a field, filtering keystrokes, search keys and validation. The model, owner, management
' account and cost centre code fields open a search window from their button or from the
' Cd_Campo_Pesq key. The model, owner and account codes are also looked up on Validating through
' the shared connection CnBanco. Each lookup either fills its description label or flags the field
' through frm_Principal.ErrorProvider and keeps focus there. The search-code field instead loads
' an existing vehicle through Localizar or resets the form with Novo(0), and every exception goes
' to Trata_Erros with the handler name appended.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Transportador_Veiculos
    Inherits System.Windows.Forms.Form

#Region "Comandos Para Campo Modelo"
    Private Sub txt_Modelo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Modelo.GotFocus
        ComFocus(Me, txt_Modelo, "Código do Estado / UF do Veiculo.", 1)
    End Sub
    Private Sub txt_Modelo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Modelo.LostFocus
        SemFocus(Me, txt_Modelo, 1)
    End Sub
    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq runs the same code as clicking the search button,
    ''' passing the KeyEventArgs on as plain EventArgs; any other key passes through untouched.
    ''' </summary>
    Private Sub txt_Modelo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Modelo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Modelo_Click(sender, e)
            End If
        Catch ex As System.Exception
            ' The handler's own name is read by reflection and appended to the message, so
            ' Trata_Erros gets both what failed and where, along with this form's name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The typed character is turned into its code with AscW, passed through Numeros and turned
    ''' back with ChrW, so whatever Numeros returns replaces the key the text box receives.
    ''' </summary>
    Private Sub txt_Modelo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Modelo.KeyPress
        'Retorna Somente Valores Numéricos
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Runs when focus tries to leave the model field: a numeric code is looked up and either its
    ''' description goes to lbl_Modelo or the field is flagged and focus is held.
    ''' </summary>
    Private Sub txt_Modelo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Modelo.Validating
        Try
            ' Text equal to txt_DescCampo skips all checks, leaving the label and error mark as
            ' they were.
            If txt_Modelo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Modelo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo."
                ' DoEvents lets the status bar repaint the waiting message before the blocking
                ' database call.
                Application.DoEvents()
                Dim SQL As String
                Dim RD_Modelo As New Recordset
                With RD_Modelo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The code is concatenated straight into the statement; the IsNumeric check
                    ' above is what keeps letters out of it.
                    SQL = "SELECT DS_MODELO_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS_MODELOS WHERE CD_MODELO_VEICULO = " & txt_Modelo.Text
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RD_Modelo, SQL)
                    SQL = String.Empty
                    ' The client-side cursor makes RecordCount available right after opening; zero
                    ' rows means no model has this code.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the text box until the code is
                        ' corrected. An empty box still lets the user leave, because IsNumeric("")
                        ' is False and the Else branch runs instead.
                        e.Cancel = True
                    Else
                        ' On a match the description is copied to the label, and an empty message
                        ' clears any earlier error mark.
                        lbl_Modelo.Text = .Fields.Item("DS_MODELO_VEICULO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closing and releasing happen only on the normal path; if opening or reading
                    ' throws, the Catch runs and these lines are skipped.
                    .Close()
                End With
                RD_Modelo = Nothing
            Else
                ' Non-numeric text, including an empty box, is accepted without a query; the label
                ' and error mark are cleared so no stale description stays beside an empty code.
                lbl_Modelo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Modelo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Modelo.Click
        Try
            ' frm_Nome is set before the search window opens, tagged with this form's name plus
            ' "_Modelo". The owner lookup uses "_Proprietario" and the account lookup the bare
            ' form name, so the value tells which field asked.
            frm_Nome = Me.Name & "_Modelo"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Estados", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Comandos Para Base Campo Numero Do Motor"
    Private Sub txt_NrMotor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrMotor.GotFocus
        ComFocus(Me, txt_NrMotor, "Número do Motor.", 1)
    End Sub
    Private Sub txt_NrMotor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrMotor.LostFocus
        SemFocus(Me, txt_NrMotor, 1)
    End Sub
    ''' <summary>
    ''' The motor number, power, gearbox, weight and value fields pass the character itself through
    ''' Letras with False, rather than its code through Numeros.
    ''' </summary>
    Private Sub txt_NrMotor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrMotor.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region

#Region "Comandos Para Base de Dados Campo Potência"
    Private Sub txt_Potencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Potencia.GotFocus
        ComFocus(Me, txt_Potencia, "Potência do Veículo.", 1)
    End Sub
    Private Sub txt_Potencia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Potencia.LostFocus
        SemFocus(Me, txt_Potencia, 1)
    End Sub
    Private Sub txt_Potencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Potencia.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region

#Region "Comandos Para Campo Câmbio da Tabela de Dados"
    Private Sub txt_Cambio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cambio.GotFocus
        ComFocus(Me, txt_Cambio, "Câmbio.", 1)
    End Sub
    Private Sub txt_Cambio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cambio.LostFocus
        SemFocus(Me, txt_Cambio, 1)
    End Sub
    Private Sub txt_Cambio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cambio.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region

#Region "Comandos Para Campo Proprietario da Tabela de Dados"
    Private Sub txt_Proprietario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Proprietario.GotFocus
        ComFocus(Me, txt_Proprietario, "Código do Proprietário.", 1)
    End Sub
    Private Sub txt_Proprietario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Proprietario.LostFocus
        SemFocus(Me, txt_Proprietario, 1)
    End Sub
    Private Sub txt_Proprietario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Proprietario.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Proprietario_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Proprietario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Proprietario.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same lookup pattern as the model field, applied to the owner code against TBL_ENTIDADES.
    ''' </summary>
    Private Sub txt_Proprietario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Proprietario.Validating
        Try
            If txt_Proprietario.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Proprietario.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Proprietário."
                Application.DoEvents()
                Dim SQL As String
                Dim RD_Proprietario As New Recordset
                With RD_Proprietario
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The X_TRANSPORTADOR = 1 condition means an existing entity without that flag
                    ' counts as not found. For example, entity 42 with X_TRANSPORTADOR = 0 returns
                    ' zero rows, shows "Nenhum Registro com este Código." and keeps focus.
                    SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES " & _
                          "WHERE CD_ENTIDADE = " & txt_Proprietario.Text & " AND X_TRANSPORTADOR = 1"
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RD_Proprietario, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Proprietario, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' DS_ENTIDADE is shown; CD_ENTIDADE is selected but not read here.
                        lbl_Proprietario.Text = .Fields.Item("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Proprietario, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RD_Proprietario = Nothing
            Else
                lbl_Proprietario.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Proprietario, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Proprietario_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Proprietario.Click
        Try
            frm_Nome = Me.Name & "_Proprietario"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Comandos Para Base Campo Codigo"
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' Search-only code field: a numeric code is checked against TBL_ENTIDADES_VEICULOS and, if
    ''' present, that vehicle is loaded into the form. As the message below tells the user, the code
    ''' is never used to create a record.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            ' Returns early when Verifica_Formulario_Ativo reports False for this form, so no
            ' lookup, message or status reset happens.
            If Not Verifica_Formulario_Ativo(Me) Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim RD_Dados As New Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                Dim SQL As String
                With RD_Dados
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT CD_VEICULO" & _
                          " FROM DBO.TBL_ENTIDADES_VEICULOS" & _
                          " WHERE (CD_VEICULO = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RD_Dados, SQL)
                    SQL = String.Empty
                    If .RecordCount > 0 Then
                        ' The code read back from the table is stored in Codigo_Pesquisado just
                        ' before Localizar is called, and Localizar takes no arguments.
                        Codigo_Pesquisado = .Fields.Item("CD_VEICULO").Value
                        Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' Focus moves to the carrier field only when it is enabled; the search
                        ' code is then cleared and Novo(0) is called to start a blank entry.
                        If txt_Transportador.Enabled Then Call txt_Transportador.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
                RD_Dados = Nothing
            End If
            ' "Pronto." is written whether or not a record was found, and also for non-numeric
            ' input; only the two early Exit Sub paths skip it.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Comandos Para Campo Placa da Tabela de Dados"
    ''' <summary>
    ''' Answers whether a plate may be saved. It returns True when there is nothing to compare, when
    ''' no other vehicle of the same carrier has that plate, or when the user confirms the
    ''' duplicate, and False when the user declines. After an exception, Trata_Erros reports it and
    ''' the function ends with no Return, which yields the Boolean default False.
    ''' </summary>
    Private Function Verifica_Veiculo_Duplicado(ByVal Nr_Placa As String) As Boolean
        Dim RD_Dados As New Recordset
        Try
            ' A blank plate is never checked and counts as allowed.
            If Trim(Nr_Placa) = "" Then Return True
            Dim SQL As String = String.Empty
            With RD_Dados
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Duplicates are searched within one carrier only, so the same plate under a
                ' different CD_TRANSPORTADOR never triggers the question.
                If Trim(txt_Transportador.Text) <> "" AndAlso IsNumeric(txt_Transportador.Text) Then
                    ' A numeric vehicle code means an existing record is being edited, so its own
                    ' row is excluded. For example, editing vehicle 15 of carrier 3 with plate
                    ' ABC1234 asks only if another vehicle of carrier 3 has ABC1234. In both
                    ' queries single quotes in the plate are doubled, so O'X stays one SQL string
                    ' literal.
                    If Trim(txt_Codigo.Text) <> "" AndAlso IsNumeric(txt_Codigo.Text) Then
                        'QUANDO FOR ALTERAÇÃO
                        SQL = "SELECT CD_VEICULO, NR_PLACA FROM [dbo].[TBL_ENTIDADES_VEICULOS] WHERE NR_PLACA = '" & Replace(Nr_Placa, "'", "''") & "' AND CD_TRANSPORTADOR = " & CLng(txt_Transportador.Text) & " AND CD_VEICULO != " & CLng(txt_Codigo.Text) & ""
                    Else
                        'QUANDO FOR NOVO
                        SQL = "SELECT CD_VEICULO, NR_PLACA FROM [dbo].[TBL_ENTIDADES_VEICULOS] WHERE NR_PLACA = '" & Replace(Nr_Placa, "'", "''") & "' AND CD_TRANSPORTADOR = " & CLng(txt_Transportador.Text) & ""
                    End If
                Else
                    ' Without a numeric carrier code there is nothing to scope the search by, so
                    ' the plate is allowed unchecked.
                    Return True
                End If
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RD_Dados, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    ' Only the first matching vehicle's code is shown. DefaultButton2 makes No the
                    ' default, so pressing Enter refuses the duplicate.
                    If MsgBox("Placa já Cadastrada Para Esse Transportador Para o Veículo: " & .Fields.Item("CD_VEICULO").Value & vbCr & vbCr & "Confirma Cadastrar Placa Duplicada?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            End With
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Finally runs after every Return above and after an error, so Fechar_Recordset gets
            ' the recordset on all paths. That includes the early Return True paths where nothing
            ' was opened.
            Fechar_Recordset(RD_Dados)
        End Try
    End Function
    Private Sub txt_Placa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Placa.Validating
        Try
            ' A blank plate leaves the error mark as it is; any other text clears it. No duplicate
            ' check runs from this handler.
            If Trim(txt_Placa.Text) = "" Then Exit Sub
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Placa, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Comandos Para Base Campo Numero Peso Bruto"
    Private Sub txt_NrPeso_Bruto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.GotFocus
        ComFocus(Me, txt_NrPeso_Bruto, "Peso Bruto.", 1)
    End Sub
    Private Sub txt_NrPeso_Bruto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.LostFocus
        SemFocus(Me, txt_NrPeso_Bruto, 1)
    End Sub
    Private Sub txt_NrPeso_Bruto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Bruto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NrPeso_Bruto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Bruto.Validating
        Try
            ' Formata_Campos is called only when the field is left blank; a typed value is left as
            ' entered.
            If Trim(txt_NrPeso_Bruto.Text) = "" Then Call Formata_Campos()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Comandos Para Campo TaraVeiculo da Tabela de Dados"
    Private Sub txt_TaraVeiculo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TaraVeiculo.GotFocus
        ' Help text passed here is the same one the gross weight field uses.
        ComFocus(Me, txt_TaraVeiculo, "Peso Bruto.", 1)
    End Sub
    Private Sub txt_TaraVeiculo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TaraVeiculo.LostFocus
        SemFocus(Me, txt_TaraVeiculo, 1)
    End Sub
    Private Sub txt_TaraVeiculo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TaraVeiculo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_TaraVeiculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TaraVeiculo.Validating
        Try
            ' As with gross weight, only a blank tare triggers Formata_Campos.
            If Trim(txt_TaraVeiculo.Text) = "" Then Call Formata_Campos()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Comandos Para Campo Valor de Aquisição do Veiculo da Tabela de Dados"
    Private Sub txt_Vl_Aquisicao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Aquisicao.GotFocus
        ComFocus(Me, txt_Vl_Aquisicao, "Valor Aquisição do Veículo.", 1)
    End Sub
    Private Sub txt_Vl_Aquisicao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_Aquisicao.LostFocus
        SemFocus(Me, txt_Vl_Aquisicao, 1)
    End Sub
    Private Sub txt_Vl_Aquisicao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vl_Aquisicao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Vl_Aquisicao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Aquisicao.Validating
        Try
            ' As with the weight fields, only a blank acquisition value triggers Formata_Campos.
            If Trim(txt_Vl_Aquisicao.Text) = "" Then Call Formata_Campos()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Comandos Para Campo Conta_Gerencial"
    Private Sub txt_Conta_Gerencial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.GotFocus
        ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub
    Private Sub txt_Conta_Gerencial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.LostFocus
        SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub
    Private Sub txt_Conta_Gerencial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Gerencial_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Its Handles clause ties this handler to txt_Conta_Gerencial's KeyPress; it applies the same
    ''' code-to-Numeros filtering as the other code fields.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same lookup pattern as the model field, with the account also required to belong to the
    ''' current company.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            If txt_Conta_Gerencial.Text = txt_DescCampo Then Exit Sub
            ' Unlike the model and owner fields, non-numeric text here leaves lbl_Conta_Gerencial
            ' and the error mark unchanged, since there is no Else branch.
            If IsNumeric(txt_Conta_Gerencial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()
                Dim SQL As String
                Dim RD_Conta_Gerencial As New Recordset
                With RD_Conta_Gerencial
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Codigo_Empresa restricts the match; the same account code under another
                    ' company returns zero rows and is rejected.
                    SQL = "SELECT DS_CONTA_GERENCIAL" & _
                          " FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL" & _
                          " WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & _
                          " AND CD_EMPRESA = " & Codigo_Empresa
                    ' Opened directly instead of through Abrir_RecordSet. With a client cursor
                    ' location, ADO supplies a static cursor whatever cursor type is requested,
                    ' which is why RecordCount below is usable.
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RD_Conta_Gerencial = Nothing
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Gerencial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            ' Here frm_Nome gets the bare form name with no field suffix, and Centra_Pesquisa gets
            ' an empty string where the other lookups pass a form name.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Comandos Para Campo Centro De Custos"
    Private Sub txt_Centro_Custo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.GotFocus
        ' The cost centre and search-code fields pass 0 as the last ComFocus argument, where the
        ' other fields pass 1.
        ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custos.", 0)
    End Sub
    Private Sub txt_Centro_Custo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.LostFocus
        SemFocus(Me, txt_Centro_Custo, 1)
    End Sub
    Private Sub txt_Centro_Custo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The search key opens the cost centre lookup through btn_Centro_Custo_Click, as the other
    ''' code fields do through their own buttons.
    ''' </summary>
    Private Sub txt_Centro_Custo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
