' Resolves report file paths under the application's rpt folder and copies a form's custom report
' from the database into rpt\Personalizado. Also turns typed time and date text into formatted
' control text, shows or clears ErrorProvider icons on frm_Principal, and filters keystrokes by
' returning the key code to keep or zero to drop it. The database methods build SQL text, open an
' ADODB recordset with a client-side cursor on the shared CnBanco connection through
' Abrir_RecordSet, read the first row and close it. Most methods catch exceptions and pass the
' message plus the method name to Trata_Erros. Methods that query first write a status message and
' call DoEvents so the status bar repaints before the blocking call.
Imports dalroLor.ConexaoBd
Imports ADODB
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports System.Math

Partial Public Module Funcoes
    ''' <summary>
    ''' Estilo picks the folder search order: 0 returns an empty string without checking, 1 tries
    ''' Personalizado then Grafico, 2 tries Texto then Personalizado. When nothing is found or the
    ''' style is unknown, it shows a message, calls Loading_Fim(False) and returns an empty string,
    ''' so callers must treat an empty result as "no report". Example: Estilo 1 with the file only
    ''' under Grafico returns DirectoryPath &amp; "\rpt\Grafico\" &amp; Relatorio.
    ''' </summary>
    Public Function Configura_Relatorio(ByVal Estilo As Byte, ByVal Relatorio As String) As String
        Try
            Select Case Estilo
                Case 0
                    Return ""
                Case 1
                    ' Dir$ returns an empty string when no file matches, so a zero length means
                    ' the file is absent. Personalizado is checked first, so a copy written there
                    ' by Get_Relatorio_Personalizado_Geral wins over the Grafico layout.
                    If Len(Dir$(My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Relatorio)) > 0 Then
                        Return My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Relatorio
                    Else
                        If Len(Dir$(My.Application.Info.DirectoryPath & "\rpt\Grafico\" & Relatorio)) > 0 Then
                            Return My.Application.Info.DirectoryPath & "\rpt\Grafico\" & Relatorio
                        Else
                            MsgBox(String.Format("RELATÓRIO NÃO LOCALIZADO!{0}{1}", vbCrLf, Relatorio), MsgBoxStyle.Critical, My.Application.Info.Title)
                            Call Loading_Fim(False)
                            Return ""
                        End If
                    End If
                Case 2
                    ' For the text style the order is reversed compared with style 1: Texto is
                    ' preferred and Personalizado is only the fallback.
                    If Len(Dir$(My.Application.Info.DirectoryPath & "\rpt\Texto\" & Relatorio)) > 0 Then
                        Return My.Application.Info.DirectoryPath & "\rpt\Texto\" & Relatorio
                    Else
                        If Len(Dir$(My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Relatorio)) > 0 Then
                            Return My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Relatorio
                        Else
                            MsgBox(String.Format("RELATÓRIO NÃO LOCALIZADO!{0}{1}", vbCrLf, Relatorio), MsgBoxStyle.Critical, My.Application.Info.Title)
                            Call Loading_Fim(False)
                            Return ""
                        End If
                    End If
                Case Else
                    MsgBox("COMANDO NÃO IDENTIFICADO." & Chr(13) & "ENTRE EM CONTATO COM O ADMINISTRADOR DO SISTEMA.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Call Loading_Fim(False)
                    Return ""
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Looks up the row for this form's Name in TBL_FORMULARIOS and returns its report file name,
    ''' or an empty string when there is no row, the name is null or an error occurs. When both the
    ''' name and the stored bytes are present, the bytes are written to rpt\Personalizado under that
    ''' name, replacing any existing copy. When no name is found, the file named after the form with
    ''' ".lay" is deleted instead.
    ''' </summary>
    Public Function Get_Relatorio_Personalizado_Geral(ByVal Formulario As System.Windows.Forms.Form) As String
        Dim Relatorio As String = ""
        Dim Rst_Form As Recordset = Nothing

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Relatório Personalizado Geral."
            System.Windows.Forms.Application.DoEvents()
            Rst_Form = New Recordset

            'Declara as variáveis para o comando SQL
            Dim Ds_Sql As String = ""

            'Especifica que o objeto RecordSet será constituído de uma conexão com SQL Server 
            Rst_Form.ActiveConnection = CnBanco

            'Define o tipo de cursor a ser utilizado 
            Rst_Form.CursorLocation = CursorLocationEnum.adUseClient

            ' Single quotes in the form name are doubled, so a quote in the name stays inside the
            ' SQL string literal.
            Ds_Sql = "SELECT DS_NOME_RELATORIO, IM_RELATORIO FROM DBO.TBL_FORMULARIOS " & _
                        "WHERE DS_NOMEFORM = '" & Replace(Formulario.Name, "'", "''") & "'"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Form, Ds_Sql)

            Ds_Sql = String.Empty

            If Rst_Form.RecordCount > 0 Then

                If Not IsDBNull(Rst_Form.Fields("DS_NOME_RELATORIO").Value) Then
                    Relatorio = Rst_Form.Fields("DS_NOME_RELATORIO").Value

                    ' The report-name test repeats the one just made, so in practice only the
                    ' IM_RELATORIO null check decides whether a file is written.
                    If Not IsDBNull(Rst_Form.Fields("DS_NOME_RELATORIO").Value) AndAlso Not IsDBNull(Rst_Form.Fields("IM_RELATORIO").Value) Then
                        ' Both folders are created if missing, even though only Personalizado
                        ' receives a file here.
                        If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\rpt\Personalizado\") Then
                            Call System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\rpt\Personalizado\")
                        End If
                        If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\rpt\Grafico\") Then
                            Call System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\rpt\Grafico\")
                        End If
                        ' The old file is deleted and CreateText recreates it empty. The
                        ' FileStream opened with OpenOrCreate therefore writes into an empty file,
                        ' and no bytes from a longer older copy remain at the end.
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Rst_Form.Fields("DS_NOME_RELATORIO").Value) Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Rst_Form.Fields("DS_NOME_RELATORIO").Value)
                        End If
                        Dim Dados() As Byte = CType(Rst_Form.Fields("IM_RELATORIO").Value, Byte())
                        Dim Fonte As System.IO.MemoryStream = New System.IO.MemoryStream(Dados)
                        System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Rst_Form.Fields("DS_NOME_RELATORIO").Value).Close()
                        Dim Arquivo As System.IO.FileStream = New System.IO.FileStream(My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Rst_Form.Fields("DS_NOME_RELATORIO").Value, FileMode.OpenOrCreate, FileAccess.Write)
                        ' Fonte is used only for its Length, which equals the length of Dados, so
                        ' the whole byte array is written.
                        Arquivo.Write(Dados, 0, Fonte.Length)
                        Arquivo.Close()
                    End If
                Else
                    ' The empty Catch ignores any failure to delete, such as a locked file, and
                    ' the method still returns an empty name.
                    Try
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Formulario.Name & ".lay") Then
                            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Formulario.Name & ".lay")
                        End If
                    Catch
                    End Try
                End If
            Else
                Try
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Formulario.Name & ".lay") Then
                        System.IO.File.Delete(My.Application.Info.DirectoryPath & "\rpt\Personalizado\" & Formulario.Name & ".lay")
                    End If
                Catch
                End Try
            End If
            ' This closes the recordset on the normal path. The Catch below uses Fechar_Recordset
            ' because an exception may occur before the recordset is open.
            Rst_Form.Close()
            Rst_Form = Nothing
        Catch ex As Exception
            Fechar_Recordset(Rst_Form)
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
        Return Relatorio
    End Function
    ''' <summary>
    ''' Colons are removed and the remaining digits are rebuilt into H:MM:SS according to their
    ''' count. Examples: "0830" becomes "08:30:00", "083" becomes "08:30:00", and "83015" becomes
    ''' "8:30:15", taking one digit for the hour. Other lengths, including 0 and more than 6, are
    ''' left as stripped. Hora is ByVal, so only CP_Data.Text receives the result, truncated to 8
    ''' characters.
    ''' </summary>
    Public Function Format_Hora(ByVal CP_Data As Control, ByVal Hora As String) As Boolean
        Try
            Hora = Replace(Hora, ":", "")
            Select Case Len(Hora)
                Case 1
                    Hora = Hora + "0:00:00"
                Case 2
                    Hora = Hora + ":00:00"
                Case 3
                    Hora = Mid(Hora, 1, 2) + ":" + Mid(Hora, 3, 1) + "0:00"
                Case 4
                    Hora = Mid(Hora, 1, 2) + ":" + Mid(Hora, 3, 2) + ":00"
                Case 5
                    Hora = Mid(Hora, 1, 1) + ":" + Mid(Hora, 2, 2) + ":" + Mid(Hora, 4, 2)
                Case 6
                    Hora = Mid(Hora, 1, 2) + ":" + Mid(Hora, 3, 2) + ":" + Mid(Hora, 5, 2)
            End Select
            If IsDate(Hora) = True Then
                CP_Data.Text = Mid(Hora, 1, 8)
                ' An empty message clears any error icon left on the control by an earlier invalid
                ' entry.
                Call Provider_Erro(frm_Principal.ErrorProvider, CP_Data, "", ErrorIconAlignment.MiddleLeft)
                Return True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, CP_Data, "A Hora Informada é Inválida.", ErrorIconAlignment.MiddleLeft)
                Return False
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, CP_Data.FindForm.Name, Nothing)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Accepts day and month at minimum. Four characters are read as ddMM, and the year is taken
    ''' from Busca_DataHora_Servidor(1), not the local clock. Six are read as ddMMyy. Eight are
    ''' accepted as dd/MM/yy when slashes sit at positions 3 and 6, otherwise read as ddMMyyyy.
    ''' Longer text must already have those slashes. Seven characters fall through unchanged to
    ''' IsDate. A valid result is written back as dd/MM/yyyy.
    ''' </summary>
    Public Function Format_Data(ByVal CP_Data As Control, ByVal Data As String) As Boolean
        Try
            Select Case (Len(Data))
                ' Fewer than four characters cannot hold both day and month, so validation stops
                ' here with the error icon set.
                Case Is < 4
                    Call Provider_Erro(frm_Principal.ErrorProvider, CP_Data, "Digite pelo menos o dia e mês desejado.", ErrorIconAlignment.MiddleLeft)
                    Return False
                Case 4
                    Data = Mid(Data, 1, 2) + "/" + Mid(Data, 3, 2) + "/" + CStr((DateAndTime.Year(Busca_DataHora_Servidor(1))))
                Case 5

                    Call Provider_Erro(frm_Principal.ErrorProvider, CP_Data, "Digite pelo menos o dia e mês desejado.", ErrorIconAlignment.MiddleLeft)
                    Return False
                Case 6
                    Data = Mid(Data, 1, 2) + "/" + Mid(Data, 3, 2) + "/" + Mid(Data, 5, 2)
                Case 8
                    If Not ((Mid(Data, 3, 1) = "/") And (Mid(Data, 6, 1) = "/")) Then
                        Data = Left(Data, 2) + "/" + Mid(Data, 3, 2) + "/" + Right(Data, 4)
                    End If
                Case Is > 8
                    If Not ((Mid(Data, 3, 1) = "/") And (Mid(Data, 6, 1) = "/")) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, CP_Data, "Digite pelo menos o dia e mês desejado.", ErrorIconAlignment.MiddleLeft)
                        Return False
                    End If

            End Select

            ' IsDate and CDate parse with the current culture, so the dd/MM order built above
            ' assumes a culture that reads day before month.
            If IsDate(Data) = True Then
                CP_Data.Text = Format(CDate(Data), "dd/MM/yyyy")
                Call Provider_Erro(frm_Principal.ErrorProvider, CP_Data, "", ErrorIconAlignment.MiddleLeft)
                Return True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, CP_Data, "A Data Informada é Inválida.", ErrorIconAlignment.MiddleLeft)
                Return False
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, CP_Data.FindForm.Name, Nothing)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' An empty field on either side counts as valid, since there is nothing to compare. The same
    ''' date on both sides also passes. There is no Try, so text that CDate cannot convert raises an
    ''' exception to the caller.
    ''' </summary>
    Public Function ValidarDataEntrega(ByVal campoDataEmissao As Control, ByVal campoDataEntrega As Control) As Boolean
        If campoDataEmissao.Text = "" Or campoDataEntrega.Text = "" Then
            Return True
        ElseIf CDate(campoDataEntrega.Text) < CDate(campoDataEmissao.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, campoDataEntrega, "A Data de Entrega não pode ser menor que a Data de Emissão.", ErrorIconAlignment.MiddleLeft)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Non-numeric text returns False before any query runs. The caller supplies the whole SQL text
    ''' in query. When a row exists, the label shows the column named by campos(0) from the first
    ''' row; otherwise the label is cleared and an error icon set. Both outcomes return True. After
    ''' an exception the function ends without a Return and yields False, the Boolean default.
    ''' </summary>
    Public Function ValidarCampoTextoPesquisa(ByVal txtCampo As Control, ByVal lblCampo As Control, ByVal query As String, ByVal campos() As String) As Boolean
        Try
            If Not IsNumeric(txtCampo.Text) Then
                Return False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
            System.Windows.Forms.Application.DoEvents()
            Dim Rst_Form As New Recordset

            'Especifica que o objeto RecordSet será constituído de uma conexão com SQL Server 
            Rst_Form.ActiveConnection = CnBanco

            'Define o tipo de cursor a ser utilizado 
            Rst_Form.CursorLocation = CursorLocationEnum.adUseClient

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Form, query)

            If Rst_Form.RecordCount = 0 Then
                lblCampo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCampo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
            Else
                ' The interpolated string is just campos(0), so the first element must name a
                ' column selected by query.
                lblCampo.Text = Rst_Form.Fields($"{campos(0)}").Value
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCampo, "", ErrorIconAlignment.MiddleLeft)
            End If

            Rst_Form.Close()
            Rst_Form = Nothing

            Return True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Checks whether any parcel of the receivable title, matched by code and branch, is flagged
    ''' X_BOLETO_AGRUPADO = 1. TipoLancamento chooses which key column matches CodigoLancamento: the
    ''' invoicing-note column for NOTA_FATURAMENTO and the issued-note column otherwise. Both values
    ''' are quoted with doubled apostrophes. TOP (1) 1 stops at the first match, and
    ''' retornarValorConsulta converts the single value to Boolean.
    ''' </summary>
    Public Function LancamentoPossuiParcelasAgrupadas(ByVal CodigoLancamento As String, ByVal CodigoFilial As String, ByVal TipoLancamento As TipoLancamentoBoletoAgrupado) As Boolean
        Dim condicao As String = IIf(TipoLancamento = TipoLancamentoBoletoAgrupado.NOTA_FATURAMENTO, "CD_NOTA_FATURAMENTO", "CD_NOTA_EMITIDA")

        Dim query As New System.Text.StringBuilder
        query.Append("SELECT TOP (1) 1 ")
        query.Append("  FROM TBL_FINANCEIRO_TITULOS_ARECEBER TITULOS_ARECEBER ")
        query.Append("  JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS TITULOS_ARECEBER_PARCELAS ")
        query.Append("    ON TITULOS_ARECEBER.CD_LANCAMENTO = TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO ")
        query.Append($"WHERE TITULOS_ARECEBER.{condicao} = '{Replace(CodigoLancamento, "'", "''")}' ")
        query.Append($"  AND TITULOS_ARECEBER.CD_FILIAL = '{Replace(CodigoFilial, "'", "''")}' ")
        query.Append("   AND TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO = 1 ")

        Return retornarValorConsulta(Of Boolean)(query.ToString(), False, False)
    End Function
    ''' <summary>
    ''' Returns True only for characters that are neither letters, digits nor control characters,
    ''' such as punctuation, symbols and spaces. For example, '-' gives True, while 'a', '5' and
    ''' backspace give False.
    ''' </summary>
    Public Function IsAlfanumerico(ByVal letra As Char) As Boolean
        Return (Not Char.IsLetterOrDigit(letra) AndAlso Not Char.IsControl(letra))
    End Function
    ''' <summary>
    ''' Converts one typed character into the text to insert, where an empty string means the key is
    ''' dropped. An apostrophe is dropped every time. A comma is dropped only when X_Remove_Virgula
    ''' is True. Otherwise Variaveis.Nr_Formato_Letras selects the case.
    ''' </summary>
    Public Function Letras(ByVal Texto As Char, Optional ByVal X_Remove_Virgula As Boolean = False) As String
        Dim Contador As Integer = 1

        Try
            'MIVORIO_DB_INTEGRA_DIRECIONAL QUANDO OS APOSTROFES NAO FOREM REMOVIDOS
            If Texto.ToString.IndexOf("'") >= 0 Then
                Letras = ""
                Exit Function
            End If
            If X_Remove_Virgula = True Then
                If Texto.ToString.IndexOf(",") >= 0 Then
                    Letras = ""
                    Exit Function
                End If
            End If
            ' Values 2 and 3 both return the character unchanged. Any other value matches no Case,
            ' and the function returns Nothing.
            Select Case Variaveis.Nr_Formato_Letras
                Case 0 'Maísculo
                    Letras = Char.ToUpper(Texto)
                Case 1 'Minúsculo
                    Letras = Char.ToLower(Texto)
                Case 2 'Normal
                    Letras = Texto
                Case 3 'Inicial
                    Letras = Texto
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Letras = ""
        End Try
    End Function
    ''' <summary>
    ''' Keeps backspace, escape and the digit codes 48 to 57 and returns 0 for everything else. For
    ''' example, 65 gives 0 and 53 gives 53. After an exception the result is 0, the Integer
    ''' default.
    ''' </summary>
    Public Function Numeros(ByVal Codigo As Integer) As Integer
        Try
            Select Case Codigo
                Case 8 ' Tecla Backspace
                    Numeros = Codigo
                Case 27 ' Tecla Escape
                    Numeros = Codigo
                Case Is < 48, Is > 57
                    Numeros = 0
                Case Else
                    Numeros = Codigo
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function
    Public Function NumerosComPonto(ByVal Codigo As Integer) As Integer
        Try
            ' Select Case takes the first matching branch. The explicit codes 3, 22, 24, 27 and
            ' the '.', '-' and '/' characters (46, 45, 47) therefore pass before the range test
            ' zeroes other codes below 48.
            Select Case Codigo
                Case 8 ' Tecla Backspace
                    NumerosComPonto = Codigo
                Case 3, 22, 24
                    NumerosComPonto = Codigo
                Case 27
                    NumerosComPonto = Codigo
                Case 46, 45, 47
                    NumerosComPonto = Codigo
                Case Is < 48, Is > 57
                    NumerosComPonto = 0
                Case Else
                    NumerosComPonto = Codigo
            End Select


        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Like Numeros, but also accepts one comma. The comma (44) is refused when Ds_Numero, the
    ''' control's current text, already contains one. For example, typing a comma into "12,5"
    ''' returns 0.
    ''' </summary>
    Public Function NumerosD(ByVal Codigo As Integer, ByVal Ds_Numero As String) As Integer
        Try
            Select Case Codigo
                Case 8 ' Tecla Backspace
                    NumerosD = Codigo
                Case 27 ' Tecla Escape
                    NumerosD = Codigo
                Case 44 'Virgula
                    If Ds_Numero.ToUpper.IndexOf(",") >= 0 Then
                        NumerosD = 0
                        Exit Function
                    Else
                        NumerosD = Codigo
                    End If
                Case Is < 48, Is > 57
                    NumerosD = 0
                Case Else
                    NumerosD = Codigo
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Returns the character to keep, or Chr(0) to discard it, since a rejected key leaves
    ''' KeyAsciiRetorno at 0. Digits, backspace and escape pass. A comma passes only if the text has
    ''' none yet. A minus passes only when the caret is at position 0 and the text has no minus. For
    ''' example, '-' with text "12" and SelectionStart 2 returns Chr(0). There is no Try in this
    ''' method.
    ''' </summary>
    Public Function NumerosReal(ByVal KeyChar As Char, ByVal ControlText As String, ByVal SelectionStart As Integer) As Char

        Dim KeyAscii As Integer = Convert.ToInt32(KeyChar)

        Dim KeyAsciiRetorno As Integer = 0

        Select Case KeyAscii
            Case 8, 27 ' Tecla Backspace Or Tecla Escape
                KeyAsciiRetorno = KeyAscii

            Case 48 To 57
                KeyAsciiRetorno = KeyAscii

            Case 44

                If ControlText.ToUpper.IndexOf(",") < 0 Then
                    KeyAsciiRetorno = KeyAscii
                End If

            Case 45

                If (SelectionStart = 0) AndAlso Not (ControlText.ToUpper.IndexOf("-") >= 0) Then
                    KeyAsciiRetorno = KeyAscii
                End If

        End Select

        Return Convert.ToChar(KeyAsciiRetorno)

    End Function
    ''' <summary>
    ''' Unlike NumerosD, a comma is accepted every time, with no check for a comma already in the
    ''' text.
    ''' </summary>
    Public Function NumerosD_Grid(ByVal Codigo As Integer) As Integer
        Try
            Select Case Codigo
                Case 8 ' Tecla Backspace
                    NumerosD_Grid = Codigo
                Case 27 ' Tecla Escape
                    NumerosD_Grid = Codigo
                Case 44 'Virgula
                    NumerosD_Grid = Codigo
                Case Is < 48, Is > 57
                    NumerosD_Grid = 0
                Case Else
                    NumerosD_Grid = Codigo
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Besides digits, backspace and escape, only the semicolon (59) is kept.
    ''' </summary>
    Public Function NumerosP(ByVal Codigo As Integer) As Integer
        Try
            Select Case Codigo
                Case 8 ' Tecla Backspace
                    NumerosP = Codigo
                Case 27 ' Tecla Escape
                    NumerosP = Codigo
                Case 59 'Ponto e vírgula
                    NumerosP = Codigo
                Case Is < 48, Is > 57
                    NumerosP = 0
                Case Else
                    NumerosP = Codigo
            End Select


        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Returns the entity's NR_MELHOR_DIA, with ISNULL turning a null value into 0. A missing
    ''' entity also gives 0, and so does an exception, since the Catch has no Return and Long
    ''' defaults to 0. The entity code is numeric and is concatenated without quotes.
    ''' </summary>
    Public Function Calcula_Melhor_Dia(ByVal Cd_Entidade As Long) As Long
        Try
            Dim Rst_Melhor_Dia As New Recordset
            Dim Ds_Sql As String = ""
            Dim CD_Dia As Long = 0

            'Especifica que o objeto RecordSet será constituído de uma conexão com SQL Server 
            With Rst_Melhor_Dia
                .ActiveConnection = CnBanco
                'Define o tipo de cursor a ser utilizado 
                .CursorLocation = CursorLocationEnum.adUseClient

                Ds_Sql = "SELECT ISNULL(NR_MELHOR_DIA,0) AS NR_MELHOR_DIA FROM DBO.TBL_ENTIDADES " & _
                         "WHERE (CD_ENTIDADE = " & Cd_Entidade & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Rst_Melhor_Dia, Ds_Sql)
                ' Resets the shared Codigo_Pesquisado to 0 as a side effect on every successful
                ' query, whatever the result.
                Codigo_Pesquisado = 0
                Ds_Sql = String.Empty

                If .RecordCount > 0 Then
                    CD_Dia = .Fields("NR_MELHOR_DIA").Value
                Else
                    CD_Dia = 0
                End If

                .Close()
            End With

            Rst_Melhor_Dia = Nothing
            Return CD_Dia

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

End Module
