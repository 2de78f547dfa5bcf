' Three batch routines on this form each ask the user to confirm, check the shared date, company
' and branch fields, then select a list of fiscal note numbers and pass them one by one to a
' Mivorio_Tributario instance. Each list comes from an inner query on a header table (EMFI for
' outgoing and incoming other notes, CMFI for purchases) placed inside an outer query on a
' documents table, so only numbers found in both are processed. Progress is kept in the
' Nr_Registro and Nr_Registro_Atual counters and shown in the title, txt_Processados and
' ProgressBar. An exception inside a routine closes its open recordset and is passed to
' Trata_Erros.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Math
Imports ADODB
Imports System.Windows.Forms.MessageBox
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Reflection

Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    Private Const MSG_CAMPO_VAZIO As String = "Campo Obrigatório"
    Private Const MSG_DATA_INVALIDA As String = "Data Inválida!"
    Private Const MSG_ERRO_PROVIDER As String = "Existem Campos que ainda não Foram Válidados. Favor Corrigir!"
    ''' <summary>
    ''' Prefix of the window title while a batch runs; the percentage text is added after it for
    ''' each record.
    ''' </summary>
    Private Const TITULO_TELA As String = "Integração WS Mivorio Tributário"

    ''' <summary>
    ''' Asks for confirmation, checks the screen fields, then runs each outgoing "other notes"
    ''' document found for the company, branch, emission period and optional series through
    ''' Mivorio_Tributario, one at a time.
    ''' </summary>
    Private Sub Gerar_Arquivo_Saidas_Outras()

        ' Declared outside Try so the Catch block can close it if the failure happens after Open.
        Dim Rs_Arquivo As Recordset = Nothing

        Try

            ' Answering No leaves before any field is checked or any query is run.
            If MsgBox("Confirma a geração do arquivo de Notas Fiscais de Saidas - Outras Notas?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            'Validação dos parâmetros de tela *************************************************
            If Not IsDate(txt_DtInicial.Text) Then
                ' All four checks run without returning early, so every bad field gets its error
                ' mark at once; only the combined check further down stops the routine.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, MSG_DATA_INVALIDA)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, MSG_DATA_INVALIDA)
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, MSG_CAMPO_VAZIO)
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, MSG_CAMPO_VAZIO)
            End If

            ' The date fields are converted with CDate only after this point, so the routine must
            ' exit here when a date was flagged.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox(MSG_ERRO_PROVIDER, vbExclamation, My.Application.Info.Title)

                'Seta o foco do primeiro controle que contem erro
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If


            ' vSql is an inner query returning the note numbers of group SAIDA_OUTRAS_NOTAS for
            ' the typed branch and company, emitted within the period; it is not run alone but
            ' placed inside the IN clause below.
            Dim vSql As String

            '*********************************************************************************

            vSql = "SELECT CDNOTFIS FROM EMFI WHERE FIGrNota = 'SAIDA_OUTRAS_NOTAS' "
            vSql = vSql & "AND CDFILIA = '" & txt_Filial.Text & "' AND CDEMPR = '" & txt_Empresa.Text & "' "
            ' The escaped slashes in MM\/dd\/yyyy force a literal slash whatever the culture,
            ' matching SQL Server style 101 (mm/dd/yyyy); so a date CDate reads as day 5 of month
            ' 3 is sent as 03/05/yyyy and the server reads the same day.
            vSql = vSql & "AND DTEMISSA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "MM\/dd\/yyyy") & "', 101) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "MM\/dd\/yyyy") & "', 101) "


            ' The series is optional: a blank or non-numeric txt_SerieNF adds no filter, so every
            ' series in the period is taken.
            If IsNumeric(txt_SerieNF.Text) Then
                vSql += "AND CdSeNota = '" & txt_SerieNF.Text & "' "
            End If

            Rs_Arquivo = New ADODB.Recordset

            With Rs_Arquivo
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which sizes
                ' the progress bar and the counters; a server-side cursor can report -1 instead.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The outer query keeps only numbers that also exist in DOCUMENTOS_OUTRAS_NOTAS,
                ' sorts them so notes are processed in ascending number order, and labels each row
                ' with a fixed ARQUIVO value.
                Dim SQL As String = "SELECT CDNOTFIS, 'SAIDA_OUTRAS_NOTAS' AS ARQUIVO FROM DOCUMENTOS_OUTRAS_NOTAS WHERE CDNOTFIS IN (" & vSql & ") ORDER BY CDNOTFIS"

                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    ' These counters are not local and are used by all three routines; each run
                    ' resets them here.
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount

                    Application.DoEvents()

                    ' One Mivorio_Tributario instance serves the whole batch; each note is passed
                    ' by its number with False as the second argument.
                    Dim objArquivo As New Mivorio_Tributario

                    .MoveFirst()

                    Do While Not .EOF

                        ' The percentage uses the record about to be processed, so with 4 notes
                        ' the title shows 025 for the first and 100 for the last, before that note
                        ' is done; the 000 format pads to three digits.
                        Me.Text = TITULO_TELA & " - " & Format(((Nr_Registro_Atual) / Nr_Registro) * 100, "000") & "% Processado..."
                        txt_Processados.Text = "Registro " & CStr(Nr_Registro_Atual) & " de " & CStr(Nr_Registro) & " - Nota Fiscal Nr. " & .Fields("CDNOTFIS").Value

                        ' DoEvents lets the form repaint the title, text box and progress bar
                        ' before the call that may take a while.
                        Application.DoEvents()

                        Call objArquivo.LctoFisSai_Outras_Notas_Saidas(.Fields("CDNOTFIS").Value, False)

                        ' Value ends equal to Maximum, since it rises once per row and Maximum was
                        ' set to RecordCount.
                        ProgressBar.Value += 1
                        Nr_Registro_Atual += 1

                        Application.DoEvents()

                        .MoveNext()
                    Loop

                    ' Reached only when the call returned without an exception for every note; a
                    ' failure on any note jumps to Catch and the remaining notes are not
                    ' processed.
                    MsgBox("Arquivo gerado com sucesso!", vbInformation, My.Application.Info.Title)

                Else
                    ' An empty result still goes on to close the recordset below.
                    MsgBox("Nenhum registro encontrado para a geração do arquivo!", vbExclamation, My.Application.Info.Title)
                End If

                .Close()

                Rs_Arquivo = Nothing

            End With

        Catch ex As Exception
            ' Closes only when the recordset exists and is open, since the failure may come before
            ' New or before Open succeeded.
            If Rs_Arquivo IsNot Nothing AndAlso Rs_Arquivo.State <> ObjectStateEnum.adStateClosed Then Rs_Arquivo.Close()
            ' The current method name is added to the message so the error report shows which of
            ' the three routines failed.
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as Gerar_Arquivo_Saidas_Outras, but for group ENTRADA_OUTRAS_NOTAS, and each note
    ''' goes to LctoFisSai_Outras_Notas_Entradas.
    ''' </summary>
    Private Sub Gerar_Arquivo_Entrada_Outras()

        Dim Rs_Arquivo As Recordset = Nothing

        Try
            If MsgBox("Confirma a geração do arquivo de Notas Fiscais de Entradas - Outras Notas?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            'Validação dos parâmetros de tela *************************************************
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, MSG_DATA_INVALIDA)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, MSG_DATA_INVALIDA)
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, MSG_CAMPO_VAZIO)
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, MSG_CAMPO_VAZIO)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox(MSG_ERRO_PROVIDER, vbExclamation, My.Application.Info.Title)

                'Seta o foco do primeiro controle que contem erro
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If


            ' Only the group value differs from the outgoing query; the same branch, company,
            ' emission period and optional series filters apply.
            Dim vSql As String

            '*********************************************************************************

            vSql = "SELECT CDNOTFIS FROM EMFI WHERE FIGrNota = 'ENTRADA_OUTRAS_NOTAS' "
            vSql = vSql & "AND CDFILIA = '" & txt_Filial.Text & "' AND CDEMPR = '" & txt_Empresa.Text & "' "
            vSql = vSql & "AND DTEMISSA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "MM\/dd\/yyyy") & "', 101) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "MM\/dd\/yyyy") & "', 101) "

            If IsNumeric(txt_SerieNF.Text) Then
                vSql += "AND CdSeNota = '" & txt_SerieNF.Text & "' "
            End If

            Rs_Arquivo = New ADODB.Recordset

            With Rs_Arquivo
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim SQL As String = "SELECT CDNOTFIS, 'ENTRADA_OUTRAS_NOTAS' AS ARQUIVO FROM DOCUMENTOS_OUTRAS_NOTAS WHERE CDNOTFIS IN (" & vSql & ") ORDER BY CDNOTFIS"

                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount

                    Application.DoEvents()

                    Dim objArquivo As New Mivorio_Tributario

                    .MoveFirst()

                    Do While Not .EOF

                        Me.Text = TITULO_TELA & " - " & Format(((Nr_Registro_Atual) / Nr_Registro) * 100, "000") & "% Processado..."
                        txt_Processados.Text = "Registro " & CStr(Nr_Registro_Atual) & " de " & CStr(Nr_Registro) & " - Nota Fiscal Nr. " & .Fields("CDNOTFIS").Value

                        Application.DoEvents()

                        ' Same False second argument as in the outgoing routine.
                        Call objArquivo.LctoFisSai_Outras_Notas_Entradas(.Fields("CDNOTFIS").Value, False)

                        ProgressBar.Value += 1
                        Nr_Registro_Atual += 1

                        Application.DoEvents()

                        .MoveNext()
                    Loop

                    MsgBox("Arquivo gerado com sucesso!", vbInformation, My.Application.Info.Title)

                Else
                    MsgBox("Nenhum registro encontrado para a geração do arquivo!", vbExclamation, My.Application.Info.Title)
                End If

                .Close()

                Rs_Arquivo = Nothing

            End With


        Catch ex As Exception
            If Rs_Arquivo IsNot Nothing AndAlso Rs_Arquivo.State <> ObjectStateEnum.adStateClosed Then Rs_Arquivo.Close()
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Purchases variant: reads CMFI and DOCUMENTOS_COMPRAS keyed by NUMERONF, filters the period
    ''' on DTCONSIG instead of DTEMISSA, and applies no series filter even when txt_SerieNF is
    ''' filled.
    ''' </summary>
    Private Sub Gerar_Arquivo_Entradas_Compras()

        Dim Rs_Arquivo As Recordset = Nothing

        Try
            If MsgBox("Confirma a geração do arquivo de Notas Fiscais de Compras - Entradas?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            'Validação dos parâmetros de tela *************************************************
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, MSG_DATA_INVALIDA)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, MSG_DATA_INVALIDA)
            End If

            If Not IsNumeric(txt_Empresa.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, MSG_CAMPO_VAZIO)
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, MSG_CAMPO_VAZIO)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox(MSG_ERRO_PROVIDER, vbExclamation, My.Application.Info.Title)

                'Seta o foco do primeiro controle que contem erro
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If


            Dim vSql As String

            '*********************************************************************************

            vSql = "SELECT NUMERONF FROM CMFI WHERE CmGruImp = 'COMPRAS_ENTRADAS' "
            vSql = vSql & "AND CDFILIA = '" & txt_Filial.Text & "' AND CDEMPR = '" & txt_Empresa.Text & "' "
            ' Same MM\/dd\/yyyy and style 101 pairing as the other routines, applied here to
            ' DTCONSIG.
            vSql = vSql & "AND DTCONSIG BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "MM\/dd\/yyyy") & "', 101) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "MM\/dd\/yyyy") & "', 101) "


            Rs_Arquivo = New ADODB.Recordset

            With Rs_Arquivo
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim SQL As String = "SELECT NUMERONF, 'COMPRAS_ENTRADAS' AS ARQUIVO FROM DOCUMENTOS_COMPRAS WHERE NUMERONF IN (" & vSql & ") ORDER BY NUMERONF"

                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    Nr_Registro = .RecordCount
                    Nr_Registro_Atual = 1
                    ProgressBar.Visible = True
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = .RecordCount

                    Application.DoEvents()

                    Dim objArquivo As New Mivorio_Tributario

                    .MoveFirst()

                    Do While Not .EOF

                        Me.Text = TITULO_TELA & " - " & Format(((Nr_Registro_Atual) / Nr_Registro) * 100, "000") & "% Processado..."
                        txt_Processados.Text = "Registro " & CStr(Nr_Registro_Atual) & " de " & CStr(Nr_Registro) & " - Nota Fiscal Nr. " & .Fields("NUMERONF").Value

                        Application.DoEvents()

                        ' Unlike the other-notes calls, this one passes a third argument, True,
                        ' after False.
                        Call objArquivo.LctoFisEnt_Compras(.Fields("NUMERONF").Value, False, True)

                        ProgressBar.Value += 1
                        Nr_Registro_Atual += 1

                        Application.DoEvents()

                        .MoveNext()
                    Loop

                    MsgBox("Arquivo gerado com sucesso!", vbInformation, My.Application.Info.Title)

                Else
                    MsgBox("Nenhum registro encontrado para a geração do arquivo!", vbExclamation, My.Application.Info.Title)
                End If

                ' Close runs on both the found and the empty branch; the Catch block closes the
                ' recordset only when this line was not reached.
                .Close()

                Rs_Arquivo = Nothing

            End With

        Catch ex As Exception
            If Rs_Arquivo IsNot Nothing AndAlso Rs_Arquivo.State <> ObjectStateEnum.adStateClosed Then Rs_Arquivo.Close()
            Call Trata_Erros(ex.Message & vbNewLine & Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name)
        End Try

    End Sub

End Class
