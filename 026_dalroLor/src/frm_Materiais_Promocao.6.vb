' Handles the promotion-materials form's lookups, code search and bulk import of promotional
' prices. The subgroup, promotion and code boxes validate their text by querying the database
' through a client-side ADO recordset: they fill description labels or dates, or cancel the focus
' change when nothing matches. Lookup buttons and the search key store this form's name in
' Variaveis.frm_Nome before opening a search form. Importing reads a semicolon-delimited file and
' inserts one promotion row per valid line. A file whose first line starts with the
' eight-character marker is first rewritten into that layout by the conversion routine, which
' hands back the new path by reference. The item grid is then reloaded.
Imports System.Reflection
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Materiais_Promocao
    Inherits Form

    ''*************************************************************************************************************************************************************************************************
    ''*************************************************************************************************************************************************************************************************
    ''----------------------------------------------------------------------------------------------------------------<  SubGrupo  >-----------------------------------------------------------------------------------------------------------------
    ''*************************************************************************************************************************************************************************************************
    ''*************************************************************************************************************************************************************************************************

    Private Sub txt_SubGrupo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating

        ' Any exception is passed to Trata_Erros and e.Cancel stays False, so a database failure
        ' never traps focus in the box.
        Try
            ' When the box holds Variaveis.txt_DescCampo, validation is skipped and the label and
            ' error icon are left as they are.
            If txt_SubGrupo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric text, including an empty box, takes the Else branch. That clears the
            ' description and error icon and lets the field be left blank.
            If IsNumeric(txt_SubGrupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                ' DoEvents lets the status text repaint before the synchronous query blocks the UI
                ' thread.
                Application.DoEvents()

                Dim Rs_SubGrupo As New Recordset
                Dim Sql As String

                With Rs_SubGrupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' With a client-side cursor, ADO reports the real row count, so the
                    ' RecordCount test below can tell "none found" from "found".
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_SUBGRUPO, " & _
                                 "DS_SUBGRUPO " & _
                          "FROM DBO.TBL_MATERIAIS_SUBGRUPO " & _
                          "WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text
                    Call Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rs_SubGrupo, Sql)
                    Sql = String.Empty

                    ' With zero rows, the error icon is shown and e.Cancel keeps focus in the box
                    ' until a matching code or non-numeric text is entered.
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's description is used; the query filters on a single
                        ' code.
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed on both branches before the reference is dropped.
                    .Close()
                    Rs_SubGrupo = Nothing
                End With
            Else
                lbl_SubGrupo.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click

        Try

            ' The form name is stored before the search form opens; the promotion lookup and the
            ' multiple-deletion form do the same.
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''*************************************************************************************************************************************************************************************************
    ''*************************************************************************************************************************************************************************************************
    ''----------------------------------------------------------------------------------------------------------------<  Promocao  >-----------------------------------------------------------------------------------------------------------------
    ''*************************************************************************************************************************************************************************************************
    ''*************************************************************************************************************************************************************************************************

    Private Sub txt_Promocao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Promocao.GotFocus
        Call Procedures.ComFocus(Me, txt_Promocao, "Código da Promoção.", 1)
    End Sub

    Private Sub txt_Promocao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Promocao.LostFocus
        Call Procedures.SemFocus(Me, txt_Promocao, 1)
    End Sub

    Private Sub txt_Promocao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Promocao.KeyPress
        ' The typed character code goes through Funcoes.Numeros, and whatever code it returns
        ' replaces the keystroke.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Promocao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Promocao.KeyDown
        Try

            ' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the same lookup as the
            ' button, with the key event passed as its EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Promocao_Click(sender, e)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Promocao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Promocao.Validating
        Try
            ' Same flow as the subgroup box: skip on txt_DescCampo, accept non-numeric text, and
            ' otherwise look the code up and cancel on no match.
            If txt_Promocao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Promocao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Promoção."
                Application.DoEvents()

                Dim Rs_Promocao As New Recordset
                Dim Sql As String = ""

                With Rs_Promocao
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' DT_VALIDADE is fetched with the name so that a found promotion can pre-fill
                    ' the date range below.
                    Sql = "SELECT CD_NOME_PROMOCAO, " & _
                                 "DS_NOME_PROMOCAO, " & _
                                 "DT_VALIDADE " & _
                          "FROM DBO.TBL_MATERIAIS_PROMOCAO_NOME " & _
                          "WHERE CD_NOME_PROMOCAO = " & txt_Promocao.Text
                    Call Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rs_Promocao, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        lbl_Promocao.Text = .Fields("DS_NOME_PROMOCAO").Value

                        ' The validity date goes into the start box only when that box is blank,
                        ' so a start date the user already typed is kept.
                        If IsDate(.Fields("DT_VALIDADE").Value) Then
                            If String.IsNullOrWhiteSpace(txt_DtInicio.Text) Then
                                txt_DtInicio.Text = .Fields("DT_VALIDADE").Value
                            End If
                        End If

                        ' The end box, unlike the start box, is overwritten with the validity date
                        ' every time a promotion with a date is found.
                        If IsDate(.Fields("DT_VALIDADE").Value) Then
                            txt_DtFim.Text = .Fields("DT_VALIDADE").Value
                        End If

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rs_Promocao = Nothing
                End With
            Else
                lbl_Promocao.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Promocao_Click(sender As Object, e As EventArgs) Handles btn_Promocao.Click

        Try

            Variaveis.frm_Nome = Me.Name
            ' The promotion lookup uses the shared three-column search form, given the name
            ' "frm_Materiais_Promocao_Nome".
            Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Promocao_Nome", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''*************************************************************************************************************************************************************************************************
    ''*************************************************************************************************************************************************************************************************
    ''-----------------------------------------------------------------------------------------------------------------<  Tratamentos  >-----------------------------------------------------------------------------------------------------------------
    ''*************************************************************************************************************************************************************************************************
    ''*************************************************************************************************************************************************************************************************

    Private Sub Importar_Produtos(ByVal Ds_Arquivo As String)

        ' Declared outside the Try so the Finally block can close it whether the import succeeds
        ' or fails.
        Dim Arq_Import As IO.StreamReader = Nothing

        Try
            ' MsgBox style 48 is the exclamation icon; a missing file ends the import before
            ' anything is read.
            If Not IO.File.Exists(Ds_Arquivo) Then
                MsgBox("Arquivo de Importação dos Materiais não Localizado!", 48, My.Application.Info.Title)
                Exit Sub
            End If

            ' Style 36 is Yes/No (4) plus the question icon (32); answering No leaves the database
            ' untouched.
            If MsgBox("Confirma Importar Arquivo de Produtos em Promoção?", 36, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            Dim Caminho_Arquivo As String = Ds_Arquivo
            ' This reader only peeks at the first line to choose the layout; the actual import
            ' reopens the file from the start.
            Dim Arq_Verifica As IO.StreamReader = IO.File.OpenText(Ds_Arquivo)

            '-------------------------> Tratamento Arquivo Tipo Valtra para Padraonizar 
            If Mid(Arq_Verifica.ReadLine, 1, 8) = "?AGCONET" Then
                Call Gera_leiaute_Padrao_Arquivo_Valtra(Ds_Arquivo, Caminho_Arquivo)
                If Caminho_Arquivo = Ds_Arquivo Then
                    Arq_Verifica.Close()
                    Exit Sub
                End If
            End If

            Arq_Verifica.Close()

            ' Opens either the original file or the converted one, depending on the check above.
            Arq_Import = IO.File.OpenText(Caminho_Arquivo)

            ' ReadLine returns Nothing at end of file, which ends the While loop; an empty file
            ' inserts nothing but still reports success.
            Dim Registro As String = Arq_Import.ReadLine
            Dim Campos_Arquivo() As String
            Dim Cd_Produto As String = ""
            Dim Vl_Promocao As String = ""
            Dim Dt_Inicio As String = ""
            Dim Dt_Fim As String = ""
            Dim Cd_Forma_Pagamento As String = ""
            Dim Cd_SubGrupo As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Dados."
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            While Not Registro Is Nothing

                ' Only lines that split into 4, 5 or 6 fields are imported; any other field count
                ' is skipped silently.
                Campos_Arquivo = Split(Registro, ";")

                If Campos_Arquivo.Length = 4 Or Campos_Arquivo.Length = 5 Or Campos_Arquivo.Length = 6 Then

                    Cd_Produto = Campos_Arquivo.GetValue(0)
                    Vl_Promocao = Campos_Arquivo.GetValue(1)
                    ' Each DDMMYYYY field is cut at positions 1, 3 and 5 into DD/MM/YYYY text for
                    ' CDate below. A field that is too short or not a date makes CDate throw,
                    ' which aborts the rest of the import while rows already inserted remain.
                    Dt_Inicio = Mid(Campos_Arquivo.GetValue(2), 1, 2) & "/" & Mid(Campos_Arquivo.GetValue(2), 3, 2) & "/" & Mid(Campos_Arquivo.GetValue(2), 5, 4)
                    Dt_Fim = Mid(Campos_Arquivo.GetValue(3), 1, 2) & "/" & Mid(Campos_Arquivo.GetValue(3), 3, 2) & "/" & Mid(Campos_Arquivo.GetValue(3), 5, 4)
                    ' Payment form and subgroup are optional trailing fields; when absent they
                    ' stay empty and are stored as NULL.
                    Cd_Forma_Pagamento = If(Campos_Arquivo.Length > 4, Campos_Arquivo(4), "")
                    Cd_SubGrupo = If(Campos_Arquivo.Length > 5, Campos_Arquivo(5), "")


                    ' A code of "0" in either optional field also means "none" and becomes NULL in
                    ' the insert.
                    If Cd_Forma_Pagamento = "0" Then
                        Cd_Forma_Pagamento = ""
                    End If

                    If Cd_SubGrupo = "0" Then
                        Cd_SubGrupo = ""
                    End If

                    ' Rows are inserted only when the product code is at most nine characters and
                    ' both it and the price are numeric; other rows are dropped without notice.
                    If Len(Cd_Produto) <= 9 AndAlso (IsNumeric(Cd_Produto) And IsNumeric(Vl_Promocao)) Then


                        ' The current user is written as both creator and last updater.
                        ' Non-numeric payment or subgroup codes become SQL NULL. The decimal comma
                        ' is swapped for a dot, so "7777,55" is sent as 7777.55. Dates go in as
                        ' quoted yyMMdd text, and both timestamps come from the server's
                        ' GETDATE().
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_PROMOCAO (CD_MATERIAL, " & _
                                             "        CD_USUARIO, " & _
                                             "        CD_USUARIOAT, " & _
                                             "        CD_FORMA_PAGAMENTO, " & _
                                             "        CD_SUBGRUPO, " & _
                                             "        VL_PROMOCIONAL, " & _
                                             "        DT_INICIO, " & _
                                             "        DT_FIM, " & _
                                             "        DT_CADASTRO, " & _
                                             "        DT_ATUALIZACAO)" & _
                                             "SELECT                              " & Cd_Produto & ", " & _
                                                                                      Variaveis.Codigo_Usuario & ", " & _
                                                                                      Variaveis.Codigo_Usuario & ", " & _
                                                                                      IIf(IsNumeric(Cd_Forma_Pagamento), Cd_Forma_Pagamento, "NULL") & ", " & _
                                                                                      IIf(IsNumeric(Cd_SubGrupo), Cd_SubGrupo, "NULL") & ", " & _
                                                                                      Replace(Vl_Promocao, ",", ".") & ",  '" & _
                                                                                      Format((CDate(Dt_Inicio)), "yyMMdd") & "', '" & _
                                                                                      Format((CDate(Dt_Fim)), "yyMMdd") & "', " & _
                                                                                      "GETDATE(),   " & _
                                                                                      "GETDATE()")
                    End If

                End If
                ' The required fields are cleared before the next line; the two optional fields
                ' are always reassigned inside the If.
                Vl_Promocao = ""
                Cd_Produto = ""
                Dt_Inicio = ""
                Dt_Fim = ""
                Registro = Arq_Import.ReadLine

            End While

            Call Procedures.Loading_Fim(False)

            MsgBox("Importação Executada com Sucesso!", vbInformation, My.Application.Info.Title)

            ' The grid is reloaded so the newly inserted promotions show at once.
            Call Carrega_Grid_Itens(True, False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' The Finally block closes the import reader even when a parse or insert error aborted
            ' the loop.
            If Arq_Import IsNot Nothing Then Arq_Import.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads a fixed-width file and writes each priced item line, with its material code resolved,
    ''' as a six-field semicolon line to a fixed output file. Ds_Caminho_Novo is set to that file
    ''' only after the whole file has been written. On error, the exception is reported and the
    ''' caller's path is left unchanged, which Importar_Produtos uses to stop.
    ''' </summary>
    Private Sub Gera_leiaute_Padrao_Arquivo_Valtra(Ds_Caminho_Arquivo, ByRef Ds_Caminho_Novo)

        Dim Arq_Original As IO.StreamReader = Nothing
        Dim Arq_Padrao As IO.StreamWriter = Nothing
        Try
            Arq_Original = IO.File.OpenText(Ds_Caminho_Arquivo)
            Dim Ds_Caminho_Arq = "C:\Exp\Lista_Promocao_Valtra.txt"
            ' The output file is overwritten on each run and written as ASCII, so any non-ASCII
            ' character is replaced with a question mark.
            Arq_Padrao = New IO.StreamWriter(Ds_Caminho_Arq, False, System.Text.Encoding.ASCII)
            Dim Registro As String
            Dim Ds_Retorno As String = String.Empty
            Dim Rs_Pesq As New Recordset
            Dim Sql As String = String.Empty
            Dim Dt_Inicio As String = String.Empty
            Dim Dt_Fim As String = String.Empty
            ' The server's current date supplies the default month range for lines whose dates are
            ' all zeros.
            Dim Dt_Atual As DateTime = Funcoes.Busca_DataHora_Servidor(4)

            ' A single recordset is reused for every line; it is closed before each reopen (State
            ' 1 means open).
            With Rs_Pesq
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With


            Call Procedures.Loading_Inicia(False)
            frm_Principal.st_Status.Text = "Aguarde... Gerando Lista Padrão de Importação."
            Application.DoEvents()

            Registro = Arq_Original.ReadLine

            While Not Registro Is Nothing
                ' Only lines starting with "I" produce output. "A" and "E" lines match an empty
                ' Case, and any other first character is ignored.
                Select Case Mid(Registro, 1, 1)
                    Case Is = "I"
                        With Rs_Pesq

                            ' The value in columns 73–81 is compared numerically with zero after
                            ' swapping dot for comma. Zero-priced lines are skipped, and a
                            ' non-numeric value throws, which ends the conversion.
                            If Replace(Mid(Registro, 73, 9), ".", ",") > 0 Then

                                If .State = 1 Then .Close()

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material Lista Valtra: " & _
                                                                                       Mid(Registro, 60, 32)
                                Application.DoEvents()

                                ' The material is looked up by the trimmed identifier in columns
                                ' 2–26; single quotes are doubled so the SQL literal stays well
                                ' formed.
                                Sql = "SELECT CD_MATERIAL FROM DBO.SEL_MATERIAIS WHERE " & _
                                      "(CD_IDENTIFICACAO = '" & Replace(Trim(Mid(Registro, 2, 25)), "'", "''") & "')"

                                Call Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rs_Pesq, Sql)
                                Sql = String.Empty

                                ' Lines whose identifier matches no material are dropped from the
                                ' output.
                                If .RecordCount > 0 Then

                                    .MoveFirst()

                                    Ds_Retorno = .Fields("CD_MATERIAL").Value & ";"
                                    ' The price is rebuilt as columns 73–78, a comma, then columns
                                    ' 80–81. For example, "001234" and "56" become "001234,56",
                                    ' which Importar_Produtos later sends as 001234.56.
                                    Ds_Retorno = Ds_Retorno & Mid(Registro, 73, 6) & "," & Mid(Registro, 80, 2) & ";"
                                    ' The start and end dates are six-digit DDMMYY fields in
                                    ' columns 90–95 and 96–101.
                                    Dt_Inicio = Mid(Registro, 90, 6)
                                    Dt_Fim = Mid(Registro, 96, 6)

                                    ' An all-zero start date defaults to the first day of the
                                    ' server's current month; otherwise it is split into DD/MM/YY.
                                    If Dt_Inicio = "000000" Then
                                        Dt_Inicio = Convert.ToDateTime("01/" & Dt_Atual.ToString("MM/yyyy"))
                                    Else
                                        Dt_Inicio = Mid(Dt_Inicio, 1, 2) & "/" & _
                                                    Mid(Dt_Inicio, 3, 2) & "/" & _
                                                    Mid(Dt_Inicio, 5, 2)
                                    End If

                                    ' An all-zero end date defaults to the last day of the
                                    ' server's month via DaysInMonth; for a 30-day month it
                                    ' becomes day 30.
                                    If Dt_Fim = "000000" Then
                                        Dt_Fim = Convert.ToDateTime(Date.DaysInMonth(Dt_Atual.Year, Dt_Atual.Month) & "/" & Dt_Atual.ToString("MM/yyyy"))
                                    Else
                                        Dt_Fim = Mid(Dt_Fim, 1, 2) & "/" & _
                                                 Mid(Dt_Fim, 3, 2) & "/" & _
                                                 Mid(Dt_Fim, 5, 2)
                                    End If

                                    ' Dates are written as ddMMyyyy, the eight-digit form the
                                    ' import slices at positions 1, 3 and 5.
                                    Ds_Retorno = Ds_Retorno & Format((CDate(Dt_Inicio)), "ddMMyyyy") & ";"
                                    Ds_Retorno = Ds_Retorno & Format((CDate(Dt_Fim)), "ddMMyyyy") & ";"
                                    ' The extra separator leaves two empty trailing fields, so
                                    ' each line splits into six fields and the importer stores
                                    ' payment form and subgroup as NULL.
                                    Ds_Retorno = Ds_Retorno & ";" '-----------------------------> Cd_Forma_Pagamento e Cd_SubGrupo Não Usados "Valtra" 

                                    '-------------------------> Grava Registro no Arquivo Novo

                                    Arq_Padrao.WriteLine(Ds_Retorno)

                                End If

                            End If
                        End With

                    Case Is = "A", Is = "E"
                End Select
                Registro = Arq_Original.ReadLine
            End While
            ' The writer is closed before the path is handed back, so the importer can open the
            ' finished file.
            Arq_Padrao.Close()

            ' This assignment is the success signal to the caller and is reached only after the
            ' whole file has been converted.
            Ds_Caminho_Novo = Ds_Caminho_Arq

            frm_Principal.st_Status.Text = "Aguarde... Geração Arquivo Padrão finalizado."
            Application.DoEvents()

            Call Procedures.Loading_Fim(False)

        Catch ex As Exception
            ' Loading_Fim is called here as well as on the normal path, so the loading indicator
            ' is ended after an error too.
            Call Procedures.Loading_Fim(False)
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' After a successful run, the second Close on the already closed writer has no effect.
            If Arq_Original IsNot Nothing Then Arq_Original.Close()
            If Arq_Padrao IsNot Nothing Then Arq_Padrao.Close()
        End Try

    End Sub

    Private Sub btn_LocalizarArquivo_Click(sender As Object, e As EventArgs) Handles btn_LocalizarArquivo.Click

        Try


            ' The dialog starts in the application's folder; the filter pattern "*.txt*" also
            ' matches extensions that begin with txt.
            Dim openFile As New OpenFileDialog
            openFile.Title = "Selecione o Arquivo"
            openFile.InitialDirectory = My.Application.Info.DirectoryPath
            openFile.Filter = "Arquivo Materiais (*.txt*) |*.txt*"

            ' The import runs only when the user confirms a file; cancelling the dialog does
            ' nothing.
            If openFile.ShowDialog() = Windows.Forms.DialogResult.OK Then Call Importar_Produtos(openFile.FileName)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_ExemploLayout_Click(sender As Object, e As EventArgs) Handles btn_ExemploLayout.Click
        ' The help text describes the semicolon layout that Importar_Produtos parses: four
        ' required fields, two optional ones, and dates as eight-digit DDMMYYYY.
        MsgBox("Layout Importação Produtos em Promoção" & vbCrLf & vbCrLf & _
               "1º Campo: Código do Produto (Máximo de Nove [ 9 ] Dígitos)." & vbCrLf & _
               "2º Campo: Valor de Venda (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ])." & vbCrLf & _
               "3º Campo: Data Inicial da Promoção (Tamanho de Oito [ 8 ] Dígitos, no Formato DDMMYYYY [Dia Mes Ano])." & vbCrLf & _
               "4º Campo: Data Final da Promoção (Tamanho de Oito [ 8 ] Dígitos, no Formato DDMMYYYY [Dia Mes Ano])." & vbCrLf & _
               "5º Campo: Código do Forma de Pagamento (Máximo de Nove [ 9 ] Dígitos)." & vbCrLf & _
               "6º Campo: Código do SubGrupo (Máximo de Nove [ 9 ] Dígitos)." & vbCrLf & vbCrLf & _
               "Os Campos Devem Ser Separados por Ponto e Vírgula [ ; ]." & vbCrLf & vbCrLf & _
               "Exemplo: " & vbCrLf & _
               "999;7777,55;01032011;31032011;111;2222", vbInformation, My.Application.Info.Title)
    End Sub

    Private Sub btn_Agrupamento_Promocao_Click(sender As Object, e As EventArgs) Handles btn_Agrupamento_Promocao.Click

        ' The grid is reloaded after the grouping form is shown, so any changes made there appear
        ' here.
        Call Procedures.Centra_Detalhamento(frm_Materiais_Promocao_Agrupamento, 3)
        Call Carrega_Grid_Itens(True, False)

    End Sub

    Private Sub btn_Exclusao_Multipla_Click(sender As Object, e As EventArgs) Handles btn_Exclusao_Multipla.Click
        ' The form name is stored before the modal deletion form opens, as with the lookup
        ' buttons.
        Variaveis.frm_Nome = Me.Name
        Procedures.CentraMDIFilho_Modal(frm_Materiais_Promocao_Exclusao_Multipla)

    End Sub


    Private Sub txt_PrMaximoDesconto_Produto_Promocao_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.GotFocus
        Call Procedures.ComFocus(Me, txt_PrMaximoDesconto_Produto_Promocao, "Percentual Máximo de Desconto Produto Promoção.", 0)
    End Sub

    Private Sub txt_PrMaximoDesconto_Produto_Promocao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.KeyPress, txtQuantidadeMinima.KeyPress
        ' Both boxes share this handler, so the active control's current text is passed to
        ' NumerosD along with the typed character code.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMaximoDesconto_Produto_Promocao_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.LostFocus
        Call Procedures.SemFocus(Me, txt_PrMaximoDesconto_Produto_Promocao, 1)
    End Sub

    Private Sub txt_PrMaximoDesconto_Produto_Promocao_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMaximoDesconto_Produto_Promocao.Validating

        ' Validation only reformats the fields; it never sets e.Cancel.
        Call Formata_Campos()

    End Sub

    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        Call Carrega_Grid_Itens(True, False)
    End Sub

    Private Sub txt_Nome_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_Produto.GotFocus
        Call Procedures.ComFocus(Me, txt_Nome_Produto, "Nome do Material em Promoção.", 0)
    End Sub

    Private Sub txt_Nome_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nome_Produto.KeyPress
        ' Each typed character is replaced by what Funcoes.Letras returns for it with False.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Nome_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_Produto.LostFocus
        Call Procedures.SemFocus(Me, txt_Nome_Produto, 1)
    End Sub

#Region "Campos Controle com Localização Registro Financeiro"

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call Procedures.ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call Procedures.SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating

        Try
            ' As in the other boxes, the txt_DescCampo text skips the search entirely, and even
            ' the "Pronto." status is not set.
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Codigo.Text) Then

                Dim Rs_Pesq As New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim sql As String

                With Rs_Pesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is matched against CD_ID; a non-numeric entry never reaches this
                    ' query.
                    sql = "SELECT CD_ID FROM DBO.TBL_MATERIAIS_PROMOCAO WHERE (CD_ID = " & txt_Codigo.Text & ")"
                    Call Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rs_Pesq, sql)
                    sql = String.Empty

                    If .RecordCount > 0 Then

                        ' Localizar loads the record identified by Variaveis.Codigo_Pesquisado, so
                        ' the value must be stored before the call.
                        Variaveis.Codigo_Pesquisado = .Fields("CD_ID").Value  '-----------------------------------> Carrega Registro Localizado
                        Call Localizar()

                    Else
                        ' With no match, the user is warned, the box is cleared and Novo(0) resets
                        ' the form; focus is not cancelled.
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & _
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If

                    .Close()
                    Rs_Pesq = Nothing
                End With

            End If
            ' The status is reset for both numeric and non-numeric input, but not when the code
            ' above throws.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Controle Tab "

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try

            ' The search key on the branch box opens the same lookup as the branch button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call Procedures.ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call Procedures.SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Same digit filter as the promotion and code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region


End Class
