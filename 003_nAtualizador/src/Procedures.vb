''' <summary>
''' Shared helpers for the application's forms and for database lookups. The UI helpers tint a field
''' while it has focus, set or clear ErrorProvider messages, and write progress text to
''' frm_Principal.st_Status. The form-wide helpers then scan a form's text boxes for those messages,
''' either to decide whether it can be saved or to move focus to the first field in error. The query
''' helpers run single-value SELECTs through ADODB recordsets bound to the two shared connections,
''' CnBanco and CnBanco_Log. Most routines catch exceptions and pass them to Trata_Erros, so a
''' failing call shows a message box and then returns its type's default value.
''' </summary>
Module Procedures

    Private Declare Function GetFileVersionInfoSize Lib "coredll" (ByVal path As String, ByRef lpHandle As Integer) As Integer
    Private Declare Function GetFileVersionInfo Lib "coredll" (ByVal path As String, ByVal handle As Integer, ByVal size As Integer, ByRef lpData As Byte()) As Boolean

#Region " Variaveis"

    ''' <summary>
    ''' Main connection, bound by Busca_Identity, Busca_Count, Busca_Campo_Tabela and
    ''' Busca_DataHora_Servidor; it must already be open when they are called, because each one
    ''' opens its recordset on it.
    ''' </summary>
    Public CnBanco As New ADODB.Connection
    ''' <summary>
    ''' Second connection, bound only by Busca_Count_Log and Busca_Campo_Tabela_Log.
    ''' </summary>
    Public CnBanco_Log As New ADODB.Connection

#End Region 'Variaveis

#Region " Public Function & Sub"
    ''' <summary>
    ''' Called when a field gains focus; SemFocus undoes the tint on leave, and only Comando 0 also
    ''' shows Info in the status bar.
    ''' </summary>
    Public Sub ComFocus(ByVal Campo As System.Windows.Forms.Control, ByVal Info As String, ByVal Comando As Integer)
        Try

            'Altera cor fundo
            Campo.BackColor = System.Drawing.Color.Lavender

            ' Any value of Comando other than 0 changes the background colour and nothing else.
            Select Case Comando
                Case 0
                    frm_Principal.st_Status.Text = Info
            End Select


        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    ''' <summary>
    ''' An empty Mensagem makes ErrorProvider.SetError clear the icon. In that case txt_DescCampo
    ''' receives the field's current text instead of the message.
    ''' </summary>
    Public Sub Provider_Erro(ByVal Provider As System.Windows.Forms.ErrorProvider, ByVal Campo As System.Windows.Forms.Control, ByVal Mensagem As String)

        Try
            'seta allinhamento
            Provider.SetIconAlignment(Campo, ErrorIconAlignment.MiddleLeft)

            'hamamos class provider e passamos o campo e a string que esta na funcao
            Provider.SetError(Campo, Mensagem)

            'verifica se mensagem nao e vazio
            If Mensagem <> "" Then
                'se for diferente de vazio entao pode preencher a variavel que estamos usando para exibir qual e o campo dessa mensagem
                txt_DescCampo = Mensagem
            Else
                'pega qual e o campo
                txt_DescCampo = Campo.Text
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Tipo 1 and 2 both restore white. Any other Tipo leaves the colour that ComFocus set.
    ''' </summary>
    Public Sub SemFocus(ByVal Campo As System.Windows.Forms.Control, ByVal Tipo As Byte)
        Try

            Select Case Tipo
                Case 1
                    'Altera cor fundo
                    Campo.BackColor = Drawing.Color.White
                Case 2
                    'Altera cor fundo
                    Campo.BackColor = Drawing.Color.White
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the cursor first so a wait cursor doesn't stay over the message box. If showing the
    ''' box throws, a plain box with Err.Description is tried instead.
    ''' </summary>
    Public Sub Trata_Erros(ByVal Erro As String)
        Try
            Cursor.Current = Cursors.Default
            MsgBox("Ocorreu o seguinte erro: " & vbCrLf & Erro, MsgBoxStyle.Critical, My.Application.Info.Title)
        Catch
            Cursor.Current = Cursors.Default
            MsgBox("Ocurreu o seguinte erro ao tentar mostrar a mensagem: " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Keystroke filter that passes Backspace (8), Escape (27) and digits '0' to '9' (48 to 57)
    ''' through unchanged. Any other code gives 0, so 'A' (65) returns 0 and '5' (53) returns 53.
    ''' </summary>
    Public Function Numeros(ByVal Codigo As Integer) As Integer
        Try

            If Codigo = System.Windows.Forms.Keys.Back Then '8
                Return Codigo
            ElseIf Codigo = System.Windows.Forms.Keys.Escape Then
                Return Codigo
            End If

            If Codigo < 48 Or Codigo > 57 Then  '0=48 - 9=57 
                Return 0
            Else
                Return Codigo
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' Returns True if any TextBox on the form has a non-blank error. It checks top-level controls
    ''' and one level inside GroupBox and Panel; deeper nesting is not visited. It does not stop at
    ''' the first error, and on an exception it returns False.
    ''' </summary>
    Public Function Verifica_ErrorProvider(ByVal Formulario As Form, ByVal Provider As System.Windows.Forms.ErrorProvider) As Boolean
        Dim Objeto As Object
        Dim tem_erro As Boolean

        Try

            frm_Principal.st_Status.Text = "Validando Campos..."
            ' DoEvents lets the status text repaint before the scan starts.
            Application.DoEvents()

            tem_erro = False

            For Each Objeto In Formulario.Controls

                ' TypeName compares the exact class name, so a control of a class derived from
                ' TextBox has a different name and is skipped.
                If TypeName(Objeto) = "TextBox" Then
                    If Trim(Provider.GetError(CType(Objeto, System.Windows.Forms.Control))) <> "" Then
                        tem_erro = True
                    End If
                End If

                If TypeName(Objeto) = "GroupBox" Then
                    Dim Valor As Object
                    ' Objeto.Controls is late-bound, since Objeto is typed Object; this only
                    ' compiles with Option Strict Off.
                    For Each Valor In Objeto.Controls
                        If TypeName(Valor) = "TextBox" Then
                            If Trim(Provider.GetError(CType(Valor, System.Windows.Forms.Control))) <> "" Then
                                tem_erro = True
                            End If
                        End If
                    Next
                End If

                If TypeName(Objeto) = "Panel" Then
                    For Each Objeto2 In Objeto.Controls
                        If TypeName(Objeto2) = "TextBox" Then
                            If Trim(Provider.GetError(CType(Objeto2, System.Windows.Forms.Control))) <> "" Then
                                tem_erro = True
                            End If
                        End If
                    Next
                End If

            Next

            Return tem_erro

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' Moves focus to the top-level TextBox with an error that has the lowest TabIndex. With errors
    ''' at TabIndex 5 and then 2, focus goes to 5 and then 2, ending at 2. Unlike
    ''' Verifica_ErrorProvider, it skips GroupBox and Panel contents and doesn't trim the message.
    ''' </summary>
    Public Sub Seta_Foco_Erro(ByVal Provider As System.Windows.Forms.ErrorProvider, ByVal Formulario As Form)

        Dim Objeto As Object
        ' 9999 acts as the starting minimum, so the first field in error wins unless its TabIndex
        ' is 9999 or more.
        Dim Pos As Long = 9999

        Try

            For Each Objeto In Formulario.Controls

                Dim Erro As String

                If TypeName(Objeto) = "TextBox" Then

                    Erro = Provider.GetError(CType(Objeto, System.Windows.Forms.Control))

                    If Erro <> "" Then

                        If Pos > Objeto.TabIndex Then
                            Objeto.Focus()
                            Pos = Objeto.TabIndex
                        End If

                    End If

                End If

            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces each accented letter with the plain letter at the same index in the second table.
    ''' For example, "Ação" becomes "Acao". There is no Try, so a Nothing palavra throws out of this
    ''' function.
    ''' </summary>
    Public Function TirarAcento(ByVal palavra As String) As String

        '-------------------Retira Acentos--------------------------
        Dim car_acento As String = "àèìòùÀÈÌÒÙáéíóúç" +
                                   "ÁÉÍÓÚâêîôûÂÊÎÔÛÇãõÃÕ" +
                                   "äëïöüÄËÏÖÜ``´´^^~~"

        ' This table has 46 characters against 54 in car_acento, so the last eight entries (the
        ' loose accent marks `, ´, ^ and ~) have no partner.
        Dim car_sem_acento As String = "aeiouAEIOUaeiouc" +
                                       "AEIOUaeiouAEIOUCaoAO" +
                                       "aeiouAEIOU"

        Dim i As Integer
        Dim posicao As Integer
        Dim nova_str As String = Nothing

        For i = 0 To (palavra.Length - 1)

            If car_acento.IndexOf(Convert.ToChar(palavra.Substring(i, 1))) >= 0 Then
                posicao = car_acento.IndexOf(Convert.ToChar(palavra.Substring(i, 1)))
                ' When posicao falls past the end of car_sem_acento, the character is dropped
                ' rather than copied, so "~a" gives "a".
                If posicao < car_sem_acento.Length Then nova_str = nova_str + car_sem_acento.Substring(posicao, 1)
            Else
                nova_str = nova_str + palavra.Substring(i, 1)
            End If

        Next

        ' For an empty palavra the loop never runs and the function returns Nothing, not "".
        Return nova_str

        '-------------------------------------------------

    End Function

    ''' <summary>
    ''' Uses SQL Server's IDENT_CURRENT, which returns the last identity value generated for the
    ''' table in any session. The result is 0 for an empty Tabela, a NULL result or an error.
    ''' </summary>
    Public Function Busca_Identity(ByVal Tabela As String) As Long

        Dim sql As String

        Try

            If Len(Tabela) = 0 Then
                Exit Function
            End If

            frm_Principal.st_Status.Text = "Atualizando Sequencia..."
            Application.DoEvents()

            Dim rs As New ADODB.Recordset

            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                sql = "Select IDENT_CURRENT('" & Tabela & "') As [Codigo]"
                .Open(sql, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockReadOnly)
                sql = vbNullString
                If Not IsDBNull(.Fields("Codigo").Value) Then
                    Busca_Identity = .Fields("Codigo").Value
                End If
                .Close()
            End With
            rs = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function

    ''' <summary>
    ''' Filtro is inserted verbatim as the WHERE clause, and a blank Filtro counts all rows.
    ''' Count(*) always yields one row, so the field read needs no empty check. The result is 0 on
    ''' an empty Tabela or an error.
    ''' </summary>
    Public Function Busca_Count(ByVal Tabela As String, ByVal Filtro As String) As Long

        Dim sql As String

        Try

            If Len(Tabela) = 0 Then
                Exit Function
            End If

            Dim rs As New ADODB.Recordset

            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Trim(Filtro) <> "" Then
                    sql = "Select Count(*) as [Quantos] From " & Tabela & " Where " & Filtro
                Else
                    sql = "Select Count(*) as [Quantos] From " & Tabela
                End If
                .Open(sql, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockReadOnly)
                sql = vbNullString
                Busca_Count = .Fields("Quantos").Value
                .Close()
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function

    ''' <summary>
    ''' Returns Chave from the first row, so Chave must be a single column name that is also the
    ''' result's field name. No rows gives "". A NULL first value, or an empty Tabela, skips every
    ''' assignment and returns Nothing.
    ''' </summary>
    Public Function Busca_Campo_Tabela(ByVal Chave As String, ByVal Tabela As String, ByVal Filtro As String) As String

        Dim sql As String

        Try

            If Len(Tabela) = 0 Then
                Exit Function
            End If

            Dim rs As New ADODB.Recordset

            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Trim(Filtro) <> "" Then
                    sql = "Select " & Chave & " From " & Tabela & " Where " & Filtro
                Else
                    sql = "Select " & Chave & " From " & Tabela
                End If
                .Open(sql, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockReadOnly)
                sql = vbNullString

                ' RecordCount gives a real count here because the cursor is client-side.
                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields(Chave).Value) Then
                        Busca_Campo_Tabela = .Fields(Chave).Value
                        .Close()
                        Exit Function
                    End If
                Else
                    Busca_Campo_Tabela = ""
                    .Close()
                    Exit Function
                End If

                .Close()
            End With
            rs = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function

    ''' <summary>
    ''' Same as Busca_Count, but the query runs on CnBanco_Log.
    ''' </summary>
    Public Function Busca_Count_Log(ByVal Tabela As String, ByVal Filtro As String) As Long

        Dim sql As String

        Try

            If Len(Tabela) = 0 Then
                Exit Function
            End If

            Dim rs As New ADODB.Recordset

            With rs
                .ActiveConnection = CnBanco_Log
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Trim(Filtro) <> "" Then
                    sql = "Select Count(*) as [Quantos] From " & Tabela & " Where " & Filtro
                Else
                    sql = "Select Count(*) as [Quantos] From " & Tabela
                End If
                .Open(sql, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockReadOnly)
                sql = vbNullString
                Busca_Count_Log = .Fields("Quantos").Value
                .Close()
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function

    ''' <summary>
    ''' Same as Busca_Campo_Tabela on CnBanco_Log, except that an empty Tabela returns ""
    ''' explicitly.
    ''' </summary>
    Public Function Busca_Campo_Tabela_Log(ByVal Chave As String, ByVal Tabela As String, ByVal Filtro As String) As String

        Dim sql As String

        Try

            If Len(Tabela) = 0 Then
                Busca_Campo_Tabela_Log = ""
                Exit Function
            End If

            Dim rs As New ADODB.Recordset

            With rs
                .ActiveConnection = CnBanco_Log
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If Trim(Filtro) <> "" Then
                    sql = "Select " & Chave & " From " & Tabela & " Where " & Filtro
                Else
                    sql = "Select " & Chave & " From " & Tabela
                End If
                .Open(sql, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockReadOnly)
                sql = vbNullString

                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields(Chave).Value) Then
                        Busca_Campo_Tabela_Log = .Fields(Chave).Value
                        .Close()
                        Exit Function
                    End If
                Else
                    Busca_Campo_Tabela_Log = ""
                    .Close()
                    Exit Function
                End If

                .Close()
            End With
            rs = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Function

    ''' <summary>
    ''' Reads the server clock through GetDate(). Comando 1 gives whole seconds, 2 and 3 give the
    ''' date at midnight, 4 gives hours and minutes, and 5 gives the full value. Any other Comando
    ''' returns the default Date.
    ''' </summary>
    Public Function Busca_DataHora_Servidor(ByVal Comando As Byte) As Date

        Try

            Dim rs As New ADODB.Recordset
            Dim sql As String = ""

            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                sql = "Select GetDate() As [DataHora]"
                .Open(sql, CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockReadOnly)
                sql = vbNullString
                Select Case Comando
                    Case 1
                        Dim dt As Date = .Fields("DataHora").Value
                        ' Ticks Mod TicksPerSecond is the sub-second part, and subtracting it
                        ' trims the value. For example, 10:15:42.730 becomes 10:15:42.
                        Busca_DataHora_Servidor = dt.AddTicks(-(dt.Ticks Mod TimeSpan.TicksPerSecond))
                    Case 2, 3
                        Busca_DataHora_Servidor = CDate(.Fields("DataHora").Value).Date
                    Case 4
                        ' Format produces a string such as "10:15", which is converted implicitly
                        ' back to Date on return, so seconds and fractions are lost.
                        Busca_DataHora_Servidor = Format(.Fields("DataHora").Value, "HH:mm")
                    Case 5
                        Busca_DataHora_Servidor = .Fields("DataHora").Value
                End Select
                .Close()
            End With


            rs = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & "Function -> " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Function

    ''' <summary>
    ''' Name of the file at the end of an address, e.g. "http://host/pasta/nMivorio.exe" gives "nMivorio.exe".
    ''' </summary>
    Public Function Get_File_Name(ByVal Endereco As String) As String
        ' With no separator, LastIndexOfAny gives -1, so the start index is 0 and the whole string
        ' is returned. An address ending in a slash gives "".
        Return Endereco.Substring(Endereco.LastIndexOfAny(New Char() {"/"c, "\"c}) + 1)
    End Function

#End Region 'Public Function & Sub

End Module
