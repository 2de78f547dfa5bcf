' Prepares one database patch step for a given version string. The single method fills the shared
' arrays Vetor_Tabela and Vetor_View with the names listed for that version and runs that
' version's guarded data changes on CnBanco. It then stores both array lengths in
' Nr_Quantidade_Alteracoes_Tabelas and Nr_Quantidade_Alteracoes_Views. Unless the caller asks only
' for the counts, it goes on to call Atualiza_Scripts, execute statements on CnBanco_Limpa and
' CnBanco, reload Versao_Patch_DB and record history through Historico_Atualizacao. Each data step
' reports progress through lst_Atualizacao and st_Status and appends failures to Erros, so one
' failing step does not stop the next.
Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports System.Security.Cryptography.X509Certificates
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Versao selects the case below by exact string match. X_Verifica_Quantidade_Alteracoes set to
    ''' True stops the method once the two counts are stored, so the caller can read them without
    ''' the later writes. The case-specific data steps inside the Select still run in that mode,
    ''' because the flag is tested only after the Select ends. X_Atualiza_Versao controls the label
    ''' message and the extra CnBanco statement near the end. The arrays and counts are form-level
    ''' state that later code reads, so this method must run before anything that consumes them.
    ''' </summary>
    Private Sub Carrega_Vetor_Alteracoes_Patch(ByVal Versao As String, ByVal X_Verifica_Quantidade_Alteracoes As Boolean, ByVal X_Atualiza_Versao As Boolean)
        Try
            Nr_Quantidade_Alteracoes_Tabelas = 0
            Nr_Quantidade_Alteracoes_Views = 0
            ReDim Vetor_Tabela(0)
            Vetor_Tabela(0) = ""
            ReDim Vetor_View(0)
            Vetor_View(0) = ""
            ' The label is updated before any of the work is done. DoEvents pumps pending window
            ' messages so the text is painted while the long database calls that follow block the
            ' UI thread.
            If X_Atualiza_Versao = True Then
                Me.lbl_Informacao.Text = "Atualizou versão para: " & Versao & ""
                System.Windows.Forms.Application.DoEvents()
            End If
            Select Case Versao
                Case "6.0.20.0"
                    ' ReDim takes the upper bound, not the size, so ReDim Vetor_Tabela(2) creates
                    ' three slots, 0 to 2, and discards the previous contents. For this version
                    ' the later Length reads give 3 tables and 7 views.
                    ReDim Vetor_Tabela(2)
                    ReDim Vetor_View(6)
                    Vetor_Tabela(0) = "META_PASSWORD"
                    Vetor_Tabela(1) = "META_PASSWORD_BKP"
                    Vetor_Tabela(2) = "META_FILE"
                    Vetor_View(0) = "FRW_USER_LOGIN"
                    Vetor_View(1) = "RPT_TOOL_1_SP_BY_MONTH"
                    Vetor_View(2) = "FRW_QTY_USER_DIV_1"
                    Vetor_View(3) = "FRW_QTY_USER_DIV_2"
                    Vetor_View(4) = "FRW_QTY_USER_DIV_3"
                    Vetor_View(5) = "AUD_CAD_SOC_USER_VW"
                    Vetor_View(6) = "AUD_CAD_SOC_CMU_VW"
                ' Two table names and one view name, so the stored counts become 2 and 1. Both
                ' first entries are non-empty, so the later Atualiza_Scripts condition is met when
                ' not only counting.
                Case "6.0.20.1"
                    ReDim Vetor_Tabela(1)
                    ReDim Vetor_View(0)
                    Vetor_Tabela(0) = "PAIS"
                    Vetor_Tabela(1) = "ESTADO"
                    Vetor_View(0) = "FRW_DIVISION"
                ' Length counts slots, not distinct names, so the repeated ORG_REGIONAL adds two
                ' to the table count. The stored counts for this version are 4 and 6.
                Case "6.0.20.2"
                    ReDim Vetor_Tabela(3)
                    ReDim Vetor_View(5)
                    Vetor_Tabela(0) = "ORG_REGIONAL"
                    Vetor_Tabela(1) = "ORG_REGIONAL"
                    Vetor_Tabela(2) = "META_USER_GLOBAL_APPOINT"
                    Vetor_Tabela(3) = "META_USER_REGIONAL_APPOINT"
                    Vetor_View(0) = "FRW_ORGANOGRAM_ORIGIN_1"
                    Vetor_View(1) = "FRW_ORGANOGRAM_ORIGIN_2"
                    Vetor_View(2) = "FRW_ORGANOGRAM_ORIGIN_3"
                    Vetor_View(3) = "FRW_ORG"
                    Vetor_View(4) = "FRW_USER_DIVISION"
                    Vetor_View(5) = "FRW_USER_LOGIN"
                Case "6.0.20.3"
                    ' This version lists 21 table slots and 44 view slots, and names repeat
                    ' several times within them. The table count is therefore 21 and the view
                    ' count 44. Unlike the lighter cases, this case then runs a series of data
                    ' steps. Each step is in its own Try, so a failure is logged and the next step
                    ' still runs.
                    ReDim Vetor_Tabela(20)
                    ReDim Vetor_View(43)
                    Vetor_Tabela(0) = "ORG_REGIONAL"
                    Vetor_Tabela(1) = "ORG_REGIONAL"
                    Vetor_Tabela(2) = "META_USER_GLOBAL_APPOINT"
                    Vetor_Tabela(3) = "META_USER_REGIONAL_APPOINT"
                    Vetor_Tabela(4) = "ORG_USER"
                    Vetor_Tabela(5) = "ORG_DIVISION"
                    Vetor_Tabela(6) = "ORG_CONSULTOR_VISAO_RN"
                    Vetor_Tabela(7) = "ORG_USER_LOG"
                    Vetor_Tabela(8) = "ORG_SEGREGACAO"
                    Vetor_Tabela(9) = "AG_DOMAIN"
                    Vetor_Tabela(10) = "ORG_HIERARQUIA"
                    Vetor_Tabela(11) = "ORG_CONSULTOR_VISAO_RN"
                    Vetor_Tabela(12) = "CAD_SOC"
                    Vetor_Tabela(13) = "ORG_USER"
                    Vetor_Tabela(14) = "AVT_TIPO_ATIVIDADE_CATEGORIA"
                    Vetor_Tabela(15) = "AVT_TIPO_ATIVIDADE_CATEGORIA_DIV"
                    Vetor_Tabela(16) = "AVT_TIPO_EVENTO_CATEGORIA"
                    Vetor_Tabela(17) = "AVT_TIPO_EVENTO_CATEGORIA_DIV"
                    Vetor_Tabela(18) = "ORG_CONSULTOR_VISAO_RN"
                    Vetor_Tabela(19) = "AVT_BOOK"
                    Vetor_Tabela(20) = "AVT_GRADE_HORARIO"
                    Vetor_View(0) = "FRW_ORGANOGRAM_ORIGIN_1"
                    Vetor_View(1) = "FRW_ORGANOGRAM_ORIGIN_2"
                    Vetor_View(2) = "FRW_ORGANOGRAM_ORIGIN_3"
                    Vetor_View(3) = "FRW_ORG"
                    Vetor_View(4) = "FRW_USER_DIVISION"
                    Vetor_View(5) = "FRW_USER_LOGIN"
                    Vetor_View(6) = "RPT_TOOL_1_SP_BY_MONTH"
                    Vetor_View(7) = "FRW_QTY_USER_DIV_1"
                    Vetor_View(8) = "FRW_QTY_USER_DIV_2"
                    Vetor_View(9) = "FRW_QTY_USER_DIV_3"
                    Vetor_View(10) = "AUD_CAD_SOC_USER_VW"
                    Vetor_View(11) = "AUD_CAD_SOC_CMU_VW"
                    Vetor_View(12) = "VW_CAD_SOC_PRIORIDADE_DV"
                    Vetor_View(13) = "AVT_RPT_TYPE_ACT_CAT_VW"
                    Vetor_View(14) = "AVT_TIPO_ATIVIDADE_VW"
                    Vetor_View(15) = "SRV_HIERARQUIA_LEGADO_VW"
                    Vetor_View(16) = "SRV_HIERARQUIA_VW"
                    Vetor_View(17) = "ORG_VIEW_LOGIN"
                    Vetor_View(18) = "AVT_RPT_TYPE_EVE_CAT_VW"
                    Vetor_View(19) = "AVT_TIPO_EVENTO_VW"
                    Vetor_View(20) = "SRV_HIERARQUIA_LEGADO_VW"
                    Vetor_View(21) = "SRV_HIERARQUIA_VW"
                    Vetor_View(22) = "ORG_VIEW_LOGIN"
                    Vetor_View(23) = "ORG_VIEW_LOGIN"
                    Vetor_View(24) = "AUD_CAD_SOC_CMU_VW"
                    Vetor_View(25) = "VW_CAD_SOC_USER_VISAO"
                    Vetor_View(26) = "AVT_RPT_TYPE_ACT_CAT_VW"
                    Vetor_View(27) = "AVT_TIPO_ATIVIDADE_VW"
                    Vetor_View(28) = "SRV_HIERARQUIA_LEGADO_VW"
                    Vetor_View(29) = "SRV_HIERARQUIA_VW"
                    Vetor_View(30) = "ORG_VIEW_LOGIN"
                    Vetor_View(31) = "AVT_RPT_TYPE_EVE_CAT_VW"
                    Vetor_View(32) = "AVT_TIPO_EVENTO_VW"
                    Vetor_View(33) = "SRV_HIERARQUIA_LEGADO_VW"
                    Vetor_View(34) = "SRV_HIERARQUIA_VW"
                    Vetor_View(35) = "ORG_VIEW_LOGIN"
                    Vetor_View(36) = "ORG_VIEW_LOGIN"
                    Vetor_View(37) = "AGN_MONTHLY_VW"
                    Vetor_View(38) = "AGN_WEEKLY_VW"
                    Vetor_View(39) = "ORG_USER"
                    Vetor_View(40) = "ORG_SEGREGACAO"
                    Vetor_View(41) = "AG_DOMAIN"
                    Vetor_View(42) = "AVT_BOOK_VW"
                    Vetor_View(43) = "AVT_GRADE_HORARIO"

                    ' The INSERT is executed only when the Busca_Count result for META_ITEM with
                    ' ITEM_NAME='DATA_SETTLEMENT' is above zero. The row written uses getdate()
                    ' for UP_DATE and the fixed values shown for the other columns.
                    Try
                        If Procedures.Busca_Count("META_ITEM", "ITEM_NAME='DATA_SETTLEMENT'") > 0 Then
                            ' Items.Add returns the index of the new entry. Selecting the last
                            ' index (Count - 1) highlights the newest line, so the list follows
                            ' the progress. The same add/select/status/DoEvents sequence repeats
                            ' before every step in this method.
                            Dim item As Integer = Me.lst_Atualizacao.Items.Add("Adicionando Novos dados DATA_SETTLEMENT ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Adicionando Novos dados DATA_SETTLEMENT "
                            System.Windows.Forms.Application.DoEvents()

                            CnBanco.Execute("INSERT INTO [META_ITEM] (RECORD_STATUS, UP_EMPLOYEE_ID, UP_DATE,  ITEM_NAME, ITEM_ABBREVIATION, ITEM_LANGUAGE, DESCRIPTION, ITEM_TYPE) VALUES ('A', 1, getdate(), 'DATA_SETTLEMENT', 'DASE', '1', 'Data de referencia de desligado', 'cad_soc_' )")

                        End If
                    Catch EX As Exception
                        ' On failure the step adds a list line, and the method name taken by
                        ' reflection is joined with the exception message and appended to Erros.
                        ' Execution then continues with the next Try block rather than leaving the
                        ' Select.
                        Dim item As Integer = Me.lst_Atualizacao.Items.Add("Erro na inclusão DATA_SETTLEMENT ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "" & EX.Message & ""
                    End Try

                    Try
                        ' The guard counts rows in META_ITEM. The delete below touches
                        ' only AUD_CRITICA and META_ITEM.
                        If Procedures.Busca_Count("META_ITEM", "ITEM_NAME='MIGRATION_GROUP'") > 0 Then
                            ' The progress line is shown before the delete runs, so a failure
                            ' leaves both this line and the error line in the list.
                            Me.lst_Atualizacao.Items.Add("Excluindo MIGRATION_GROUP ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo MIGRATION_GROUP "
                            System.Windows.Forms.Application.DoEvents()
                            ' The two DELETE statements are concatenated into one command string
                            ' and sent with a single Execute call. The AUD_CRITICA rows come
                            ' before the META_ITEM rows for the same ITEM_NAME.
                            Dim strSQL As String = "DELETE FROM [AUD_CRITICA] WHERE ITEM_NAME = 'MIGRATION_GROUP'"
                            strSQL &= "DELETE FROM META_ITEM WHERE ITEM_NAME = 'MIGRATION_GROUP'"
                            CnBanco.Execute(strSQL)
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão MIGRATION_GROUP ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        ' The error text names the item, so entries in Erros can be told apart
                        ' when several steps fail in one run.
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão MIGRATION_GROUP: " & EX.Message & ""
                    End Try

                    Try
                        ' This step has the same shape as the MIGRATION_GROUP step: the count
                        ' check on META_ITEM, then one Execute call that removes the AUD_CRITICA
                        ' rows before the META_ITEM rows for PURCHASING_GROUP.
                        If Procedures.Busca_Count("META_ITEM", "ITEM_NAME='PURCHASING_GROUP'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo PURCHASING_GROUP ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo PURCHASING_GROUP "
                            System.Windows.Forms.Application.DoEvents()
                            Dim strSQL As String = "DELETE FROM [AUD_CRITICA] WHERE ITEM_NAME = 'PURCHASING_GROUP'"
                            strSQL &= "DELETE FROM META_ITEM WHERE ITEM_NAME = 'PURCHASING_GROUP'"
                            CnBanco.Execute(strSQL)
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão PURCHASING_GROUP ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão PURCHASING_GROUP: " & EX.Message & ""
                    End Try

                    Try
                        ' The guarded pair of deletes is repeated for SEGMENTATION_SOURCE_3. The
                        ' guard reads META_ITEM, while the delete also reaches AUD_CRITICA.
                        If Procedures.Busca_Count("META_ITEM", "ITEM_NAME='SEGMENTATION_SOURCE_3'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo SEGMENTATION_SOURCE_3 ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo SEGMENTATION_SOURCE_3 "
                            System.Windows.Forms.Application.DoEvents()
                            Dim strSQL As String = "DELETE FROM [AUD_CRITICA] WHERE ITEM_NAME = 'SEGMENTATION_SOURCE_3'"
                            strSQL &= "DELETE FROM META_ITEM WHERE ITEM_NAME = 'SEGMENTATION_SOURCE_3'"
                            CnBanco.Execute(strSQL)
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão SEGMENTATION_SOURCE_3 ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão SEGMENTATION_SOURCE_3: " & EX.Message & ""
                    End Try

                    Try
                        ' The guarded delete pair, this time for FRACTION. The same block appears
                        ' again further down with an identical guard and identical statements.
                        If Procedures.Busca_Count("META_ITEM", "ITEM_NAME='FRACTION'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo FRACTION ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo FRACTION "
                            System.Windows.Forms.Application.DoEvents()
                            Dim strSQL As String = "DELETE FROM [AUD_CRITICA] WHERE ITEM_NAME = 'FRACTION'"
                            strSQL &= "DELETE FROM META_ITEM WHERE ITEM_NAME = 'FRACTION'"
                            CnBanco.Execute(strSQL)
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão FRACTION ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão FRACTION: " & EX.Message & ""
                    End Try

                    Try
                        ' The guarded delete pair for AREA_CODE_OF_CUSTOMER_COMPANY, with the same
                        ' logging on success and on failure as the other item deletions.
                        If Procedures.Busca_Count("META_ITEM", "ITEM_NAME='AREA_CODE_OF_CUSTOMER_COMPANY'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo AREA_CODE_OF_CUSTOMER_COMPANY ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo AREA_CODE_OF_CUSTOMER_COMPANY "
                            System.Windows.Forms.Application.DoEvents()
                            Dim strSQL As String = "DELETE FROM [AUD_CRITICA] WHERE ITEM_NAME = 'AREA_CODE_OF_CUSTOMER_COMPANY'"
                            strSQL &= "DELETE FROM META_ITEM WHERE ITEM_NAME = 'AREA_CODE_OF_CUSTOMER_COMPANY'"
                            CnBanco.Execute(strSQL)
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão AREA_CODE_OF_CUSTOMER_COMPANY ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão AREA_CODE_OF_CUSTOMER_COMPANY: " & EX.Message & ""
                    End Try

                    Try
                        ' The guarded delete pair for ID_MOVE. If its count check itself throws,
                        ' control goes to this block's Catch and nothing is deleted.
                        If Procedures.Busca_Count("META_ITEM", "ITEM_NAME='ID_MOVE'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo ID_MOVE ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo ID_MOVE "
                            System.Windows.Forms.Application.DoEvents()
                            Dim strSQL As String = "DELETE FROM [AUD_CRITICA] WHERE ITEM_NAME = 'ID_MOVE'"
                            strSQL &= "DELETE FROM META_ITEM WHERE ITEM_NAME = 'ID_MOVE'"
                            CnBanco.Execute(strSQL)
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão ID_MOVE ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão ID_MOVE: " & EX.Message & ""
                    End Try

                    Try
                        ' This block repeats the FRACTION step with the same guard and statements.
                        ' It acts only if its own count check is still above zero when it runs, so
                        ' its outcome depends on what the earlier FRACTION block left behind.
                        If Procedures.Busca_Count("META_ITEM", "ITEM_NAME='FRACTION'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo FRACTION ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo FRACTION "
                            System.Windows.Forms.Application.DoEvents()
                            Dim strSQL As String = "DELETE FROM [AUD_CRITICA] WHERE ITEM_NAME = 'FRACTION'"
                            strSQL &= "DELETE FROM META_ITEM WHERE ITEM_NAME = 'FRACTION'"
                            CnBanco.Execute(strSQL)
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão FRACTION ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão FRACTION: " & EX.Message & ""
                    End Try

                    Try
                        ' The guarded delete pair for TO_MOVE, which is the last of the META_ITEM
                        ' item removals in this case.
                        If Procedures.Busca_Count("META_ITEM", "ITEM_NAME='TO_MOVE'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo TO_MOVE ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo TO_MOVE "
                            System.Windows.Forms.Application.DoEvents()
                            Dim strSQL As String = "DELETE FROM [AUD_CRITICA] WHERE ITEM_NAME = 'TO_MOVE'"
                            strSQL &= "DELETE FROM META_ITEM WHERE ITEM_NAME = 'TO_MOVE'"
                            CnBanco.Execute(strSQL)
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão TO_MOVE ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão TO_MOVE: " & EX.Message & ""
                    End Try

                    Try
                        ' This step targets a different table. The guard counts
                        ' META_UPLOAD_POSITION rows with UPLOAD_POSITION='AREA_BENEFIT', and a
                        ' single DELETE on that table follows, with no AUD_CRITICA statement.
                        If Procedures.Busca_Count("META_UPLOAD_POSITION", "UPLOAD_POSITION='AREA_BENEFIT'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo AREA_BENEFIT - META_UPLOAD_POSITION ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo AREA_BENEFIT - META_UPLOAD_POSITION "
                            System.Windows.Forms.Application.DoEvents()
                            CnBanco.Execute("DELETE FROM [META_UPLOAD_POSITION] WHERE UPLOAD_POSITION = 'AREA_BENEFIT'")
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão AREA_BENEFIT - META_UPLOAD_POSITION ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão AREA_BENEFIT - META_UPLOAD_POSITION: " & EX.Message & ""
                    End Try

                    Try
                        If Procedures.Busca_Count("REPLACEMENT", "CODE='CAL'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo CAL ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo CAL "
                            System.Windows.Forms.Application.DoEvents()
                            CnBanco.Execute("DELETE FROM [REPLACEMENT] WHERE CODE = 'CAL'")
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão CAL ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão CAL: " & EX.Message & ""
                    End Try

                Case ""
                    ' This case sizes the arrays to 9 and 22 slots, giving counts of 9 and 22. It
                    ' then runs a block of guarded Execute calls, followed by two comparison
                    ' passes between a recordset on CnBanco_Limpa and one on CnBanco.
                    ReDim Vetor_Tabela(8)
                    ReDim Vetor_View(21)
                    Vetor_Tabela(0) = ""
                    Vetor_Tabela(1) = ""
                    Vetor_Tabela(2) = ""
                    Vetor_Tabela(3) = ""
                    Vetor_Tabela(4) = ""
                    Vetor_Tabela(5) = ""
                    Vetor_Tabela(6) = ""
                    Vetor_Tabela(7) = ""
                    Vetor_Tabela(8) = ""
                    Vetor_View(0) = ""
                    Vetor_View(1) = ""
                    Vetor_View(2) = ""
                    Vetor_View(3) = ""
                    Vetor_View(4) = ""
                    Vetor_View(5) = ""
                    Vetor_View(6) = ""
                    Vetor_View(7) = ""
                    Vetor_View(8) = ""
                    Vetor_View(9) = ""
                    Vetor_View(10) = ""
                    Vetor_View(11) = ""
                    Vetor_View(12) = ""
                    Vetor_View(13) = ""
                    Vetor_View(14) = ""
                    Vetor_View(15) = ""
                    Vetor_View(16) = ""
                    Vetor_View(17) = ""
                    Vetor_View(18) = ""
                    Vetor_View(19) = ""
                    Vetor_View(20) = ""
                    Vetor_View(21) = ""

                    Try
                        Me.lst_Atualizacao.Items.Add("")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.st_Status.Text = ""
                        System.Windows.Forms.Application.DoEvents()
                        ' These guards are the reverse of the ones above: each Execute runs only
                        ' when its Busca_Count result is zero or below. All ten share one Try, so
                        ' the first failure skips every remaining call in the block and logs a
                        ' single error.
                        If Procedures.Busca_Count("", "") <= 0 Then
                            CnBanco.Execute("")
                        End If
                        If Procedures.Busca_Count("", "") <= 0 Then
                            CnBanco.Execute("")
                        End If
                        If Procedures.Busca_Count("", "") <= 0 Then
                            CnBanco.Execute("")
                        End If
                        If Procedures.Busca_Count("", "") <= 0 Then
                            CnBanco.Execute("")
                        End If
                        If Procedures.Busca_Count("", "") <= 0 Then
                            CnBanco.Execute("")
                        End If
                        If Procedures.Busca_Count("", "") <= 0 Then
                            CnBanco.Execute("")
                        End If
                        If Procedures.Busca_Count("", "") <= 0 Then
                            CnBanco.Execute("")
                        End If
                        If Procedures.Busca_Count("", "") <= 0 Then
                            CnBanco.Execute("")
                        End If
                        If Procedures.Busca_Count("", "") <= 0 Then
                            CnBanco.Execute("")
                        End If
                        If Procedures.Busca_Count("", "") <= 0 Then
                            CnBanco.Execute("")
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "" & EX.Message & ""
                    End Try

                    ' The recordset is declared outside the Try so that the Finally block can
                    ' still reach it and close it after an exception.
                    Dim rs_Remoto As New ADODB.Recordset
                    Try
                        ' Conectar_Remoto is called before the recordset is bound to
                        ' CnBanco_Limpa. Any exception it raises goes to this Try's Catch, and
                        ' both passes are then skipped.
                        Conectar_Remoto()
                        Dim strSQL As String = ""
                        With rs_Remoto
                            .ActiveConnection = CnBanco_Limpa
                            ' A client-side cursor makes RecordCount return the real row count and
                            ' lets Filter work on the fetched rows. ADO gives client cursors a
                            ' static cursor, so the adOpenDynamic request is served as static.
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            Me.lst_Atualizacao.Items.Add("")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = ""
                            System.Windows.Forms.Application.DoEvents()
                            ' Open fails on a recordset that is already open, so the state is
                            ' checked and the recordset closed first. Both passes on this object
                            ' follow the same rule.
                            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                                .Close()
                            End If
                            strSQL = ""
                            .Open(strSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                            strSQL = String.Empty
                            ' When the first remote query returns no rows, the whole first pass,
                            ' including opening rs_Local1, is skipped.
                            If .RecordCount > 0 Then
                                ' The local rows are loaded once into rs_Local1 on CnBanco. Each
                                ' remote row is then matched with Filter instead of a separate
                                ' query, so the work costs one query per side rather than one per
                                ' row.
                                Dim rs_Local1 As New ADODB.Recordset
                                With rs_Local1
                                    .ActiveConnection = CnBanco
                                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                                    strSQL = ""
                                    .Open(strSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                                    strSQL = String.Empty
                                End With
                                ' Inside this loop, .Fields and .EOF refer to rs_Remoto again,
                                ' because the inner With for rs_Local1 has already ended.
                                Do While Not .EOF
                                    Me.st_Status.Text = "" & .Fields("").Value & ""
                                    System.Windows.Forms.Application.DoEvents()
                                    ' Setting Filter replaces any previous filter, so each remote
                                    ' row is tested on its own. RecordCount then counts only the
                                    ' matching local rows, and zero means no local match.
                                    rs_Local1.Filter = "" & .Fields("").Value
                                    If rs_Local1.RecordCount <= 0 Then
                                        Me.lst_Atualizacao.Items.Add("" & .Fields("").Value & "")
                                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                                        Me.st_Status.Text = "" & .Fields("").Value & ""
                                        System.Windows.Forms.Application.DoEvents()
                                        ' The Execute runs only for remote rows without a local
                                        ' match. Its statement is built from two field values of
                                        ' the current remote row.
                                        CnBanco.Execute("" & .Fields("").Value & "" & .Fields("").Value & "")
                                    End If
                                    ' Without MoveNext the loop would never reach EOF and would
                                    ' execute the same row forever.
                                    .MoveNext()
                                Loop
                                ' rs_Local1 is closed only on the normal path. An exception inside
                                ' the loop jumps to the Catch without reaching this line.
                                rs_Local1.Close()
                            End If
                            Me.lst_Atualizacao.Items.Add("")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = ""
                            System.Windows.Forms.Application.DoEvents()
                            ' The second pass reuses rs_Remoto, so the first result set is closed
                            ' before the next Open.
                            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                                .Close()
                            End If
                            strSQL = ""
                            .Open(strSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                            strSQL = String.Empty
                            If .RecordCount > 0 Then
                                ' This has the same structure as the first pass, with rs_Local2 on
                                ' CnBanco. The Execute for an unmatched row here is built from
                                ' three field values instead of two.
                                Dim rs_Local2 As New ADODB.Recordset
                                With rs_Local2
                                    .ActiveConnection = CnBanco
                                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                    If .State = ADODB.ObjectStateEnum.adStateOpen Then
                                        .Close()
                                    End If
                                    strSQL = ""
                                    .Open(strSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                                    strSQL = String.Empty
                                End With
                                Do While Not .EOF
                                    Me.st_Status.Text = "" & .Fields("").Value & ""
                                    System.Windows.Forms.Application.DoEvents()
                                    ' The filter is rebuilt from the current remote row on every
                                    ' iteration. A remote row with no local counterpart leads to
                                    ' exactly one Execute call.
                                    rs_Local2.Filter = "" & .Fields("").Value
                                    If rs_Local2.RecordCount <= 0 Then
                                        Me.lst_Atualizacao.Items.Add("" & .Fields("").Value & "")
                                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                                        Me.st_Status.Text = "" & .Fields("").Value & ""
                                        System.Windows.Forms.Application.DoEvents()
                                        CnBanco.Execute("" & .Fields("").Value & "" & .Fields("").Value & "" & .Fields("").Value & "")
                                    End If
                                    .MoveNext()
                                Loop
                                rs_Local2.Close()
                            End If
                            ' Runs only when both passes finish. If an exception occurs, the
                            ' Finally block below closes the recordset.
                            rs_Remoto.Close()
                            ' Once this is set to Nothing, the IsNot Nothing test in Finally is
                            ' False, so a recordset already closed here is not touched again.
                            rs_Remoto = Nothing
                        End With
                    Catch EX As Exception
                        ' A failure anywhere in the two passes logs one error and abandons the
                        ' rest of both passes. The Select then ends and the counts from the ReDim
                        ' lines above are still stored.
                        Me.lst_Atualizacao.Items.Add("")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "" & EX.Message & ""
                    Finally
                        ' AndAlso short-circuits, so State is never read when rs_Remoto is
                        ' Nothing.
                        If rs_Remoto IsNot Nothing AndAlso rs_Remoto.State = ADODB.ObjectStateEnum.adStateOpen Then
                            rs_Remoto.Close()
                        End If
                    End Try

                Case "6.0.22.0"
                    ' This version gives 22 table slots and 31 view slots. View names such as
                    ' VW_UPD_COMP_ASSO_BY_MONTH occur twice, and each occurrence is counted.
                    ReDim Vetor_Tabela(21)
                    ReDim Vetor_View(30)
                    Vetor_Tabela(0) = "ORG_DIVISION"
                    Vetor_Tabela(1) = "MEDICION_CYCLE_LOG"
                    Vetor_Tabela(2) = "MEDICION_APPRAISAL_TYPE_LOG"
                    Vetor_Tabela(3) = "MEDICION_STAGE_LOG"
                    Vetor_Tabela(4) = "MEDICION_STAGE_SCORE_TYPE_LOG"
                    Vetor_Tabela(5) = "MEDICION_KPI_CLUSTER_LOG"
                    Vetor_Tabela(6) = "MEDICION_KPI_COMSUMPTION_LOG"
                    Vetor_Tabela(7) = "MEDICION_KPI_PROFILE_LOG"
                    Vetor_Tabela(8) = "MEDICION_KPI_PROFILE_ITEM_LOG"
                    Vetor_Tabela(9) = "MEDICION_STAGE_SCORE_TYPE_LOG"
                    Vetor_Tabela(10) = "MEDICION_COMPETENCE_PROFILE_ITEM"
                    Vetor_Tabela(11) = "MEDICION_COMPETENCE_PROFILE_LOG"
                    Vetor_Tabela(12) = "MEDICION_COMPETENCE_CATEGORY_LOG"
                    Vetor_Tabela(13) = "MEDICION_COMPETENCE_LOG"
                    Vetor_Tabela(14) = "SRV_HISTOGRAM_FAKE_BASE"
                    Vetor_Tabela(15) = "SRV_HISTOGRAM_FAKE_FUNCTION"
                    Vetor_Tabela(16) = "SRV_HISTOGRAM_FAKE_NAME"
                    Vetor_Tabela(17) = "SRV_HISTOGRAM_FAKE_REGIONAL"
                    Vetor_Tabela(18) = "SRV_HISTOGRAM_FAKE_SPECIALTY"
                    Vetor_Tabela(19) = "SRV_HISTOGRAM_LEGAL_PERSON_CNPJ"
                    Vetor_Tabela(20) = "META_NATIONALITY_DICTIONARY"
                    ' An empty entry still occupies a slot, so Length gives 22 for this array. The
                    ' later Atualiza_Scripts check looks only at slot 0.
                    Vetor_Tabela(21) = ""

                    Vetor_View(0) = "VW_CAD_SOC_PRIORIDADE_DV"
                    Vetor_View(1) = "AUD_CAD_SOC_CMU_VW"
                    Vetor_View(2) = "VW_CAD_SOC_USER_VISAO"
                    Vetor_View(3) = "FRW_ORG"
                    Vetor_View(4) = "ORG_USER_LOG"
                    Vetor_View(5) = "VW_Cad_Soc_Priori_Positio"
                    Vetor_View(6) = "VW_Cad_Soc_User_View"
                    Vetor_View(7) = "VW_Aud_Cad_Soc_Cmu"
                    Vetor_View(8) = "VW_User_History"
                    Vetor_View(9) = "VW_User_Login"
                    Vetor_View(10) = "AUD_USER_VW"
                    Vetor_View(11) = "MED_PROCESS_SPECIALTY_FILTER"
                    Vetor_View(12) = "VW_UPD_COMP_ASSO_BY_MONTH"
                    Vetor_View(13) = "VW_UPD_MISSION_BY_MONTH"
                    Vetor_View(14) = "VW_UPD_ATTRIBUTION_BY_MONTH"
                    Vetor_View(15) = "VW_UPD_RESPONSABILITY_BY_MONTH"
                    Vetor_View(16) = "VW_UPD_TARGET_BY_MONTH"
                    Vetor_View(17) = "VW_EXPECTATION_BY_MONTH"
                    Vetor_View(18) = "VW_CONSIDERATION_BY_MONTH"
                    Vetor_View(19) = "VW_ASSIGNMENT_BY_MONTH"
                    Vetor_View(20) = "VW_COMMENT_BY_MONTH"
                    Vetor_View(21) = "VW_UPD_KEY_RESULT_BY_MONTH"
                    Vetor_View(22) = "VW_MED_PROCESS_DEPENDS_BY_MONTH"
                    Vetor_View(23) = "VW_UPD_COMP_ASSO_BY_MONTH"
                    Vetor_View(24) = "VW_UPD_MISSION_BY_MONTH"
                    Vetor_View(25) = "VW_UPD_ATTRIBUTION_BY_MONTH"
                    Vetor_View(26) = "VW_UPD_RESPONSABILITY_BY_MONTH"
                    Vetor_View(27) = "VW_UPD_KEY_RESULT_BY_MONTH"
                    Vetor_View(28) = "VW_MED_PROCESS_DEPENDS_BY_MONTH"
                    Vetor_View(29) = "FRW_ORGANOGRAM_ORIGIN_1"
                    Vetor_View(30) = "VW_APR_USER_LOGIN"

                    Try
                        If Procedures.Busca_Count("META_UPLOAD_POSITION", "UPLOAD_POSITION='SECTION_EMPLOYEE_CMU'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo SECTION_EMPLOYEE_CMU - META_UPLOAD_POSITION ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo SECTION_EMPLOYEE_CMU - META_UPLOAD_POSITION "
                            System.Windows.Forms.Application.DoEvents()
                            CnBanco.Execute("DELETE FROM [META_UPLOAD_POSITION] WHERE UPLOAD_POSITION = 'SECTION_EMPLOYEE_CMU'")
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão SECTION_EMPLOYEE_CMU - META_UPLOAD_POSITION ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão SECTION_EMPLOYEE_CMU - META_UPLOAD_POSITION: " & EX.Message & ""
                    End Try

                Case "6.0.26.0"
                    ' Only the arrays are filled for this version, with 21 table slots and 41 view
                    ' slots. No data steps run here, so the case has no Try blocks of its own.
                    ReDim Vetor_Tabela(20)
                    ReDim Vetor_View(40)
                    Vetor_Tabela(0) = "CAD_SOC"
                    Vetor_Tabela(1) = "AUD_CRITICA"
                    Vetor_Tabela(2) = "AUD_CRITICA_CAMPO"
                    Vetor_Tabela(3) = "AUD_CRITICA_CAMPO"
                    Vetor_Tabela(4) = "META_BASE_ORIGINS"
                    Vetor_Tabela(5) = "CAD_SOC"
                    Vetor_Tabela(6) = "GMF_DATES"
                    Vetor_Tabela(7) = "AUD_CRITICA"
                    Vetor_Tabela(8) = "AUD_CRITICAS_PROCESSO_DIVISAO"
                    Vetor_Tabela(9) = "AUD_DICIONARIO_CRITICAS"
                    Vetor_Tabela(10) = "CAD_SOC"
                    Vetor_Tabela(11) = "CAD_SOC_SYNC"
                    Vetor_Tabela(12) = "AUD_FAIXA_CONFIANCA"
                    Vetor_Tabela(13) = "REL_CADASTRAIS_GRUPOS"
                    Vetor_Tabela(14) = "AUD_SOURCE_SYSTEM_DOMAIN"
                    Vetor_Tabela(15) = "AUD_USER_ADMIN_MASTER_DIV"
                    Vetor_Tabela(16) = "AUD_USER_ADMIN_DIV"
                    Vetor_Tabela(17) = "AUD_DIV_ADMIN"
                    Vetor_Tabela(18) = "PROJ_WORK_BREAKDOWN_STRUCTURE"
                    Vetor_Tabela(19) = "PROJ_WORK_BREAKDOWN_STRUCTURE"
                    Vetor_Tabela(20) = "WRK_BUDGET_ITEM"

                    Vetor_View(0) = "AUNAVWNDR_VIEW.76293226376411670853692204DF719754"
                    Vetor_View(1) = "VW_GORID_LEGAL_PERSON_SYNC"
                    Vetor_View(2) = "AUNAVWNDR_VIEW.76293226376411670853692204DF719754"
                    Vetor_View(3) = "AUNAVWNDR_VIEW.76293226376411670853692204DF719754"
                    Vetor_View(4) = "AUD_DIV_ADMIN"
                    Vetor_View(5) = "FRW_ORGANOGRAM_ORIGIN_1"
                    Vetor_View(6) = "AUNAVWNDR_VIEW.76293226376411670853692204DF719754"
                    Vetor_View(7) = "CAD_SOC_CMU_LOC_DIV_VW"
                    Vetor_View(8) = "ORG_VIEW_LOGIN"
                    Vetor_View(9) = "AUNAVWNDR_VIEW.76293226376411670853692204DF719754"
                    Vetor_View(10) = "CAD_SOC_CMU_LOC_VW"
                    Vetor_View(11) = "AUNAVWNDR_VIEW.76293226376411670853692204DF719754"
                    Vetor_View(12) = "CAD_SOC_CMU_LOC_VW"
                    Vetor_View(13) = "AUNAVWNDR_VIEW.76293226376411670853692204DF719754"
                    Vetor_View(14) = "CAD_SOC_CMU_LOC_DIV_VW"
                    Vetor_View(15) = "AUNAVWNDR_VIEW.76293226376411670853692204DF719754"
                    Vetor_View(16) = "MNT_WRK_PROJECT"
                    Vetor_View(17) = "AUNAVWNDR_VIEW.76293226376411670853692204DF719754"
                    Vetor_View(18) = "MNT_NA_NODE"
                    Vetor_View(19) = "MNT_NA_MBS_VW"
                    Vetor_View(20) = "MNT_WRK_COMPLETED"
                    Vetor_View(21) = "MNT_NA_NODE"
                    Vetor_View(22) = "MNT_NA_MBS_VW"
                    Vetor_View(23) = "MNT_WRK_COMPLETED"
                    Vetor_View(24) = "MNT_NODE"
                    Vetor_View(25) = "MNT_WRK_PROJECT"
                    Vetor_View(26) = "MNT_PLANNING_VW"
                    Vetor_View(27) = "MNT_NODE"
                    Vetor_View(28) = "MNT_NODE"
                    Vetor_View(29) = "MNT_WRK_PROJECT"
                    Vetor_View(30) = "MNT_PLANNING_VW"
                    Vetor_View(31) = "MNT_NODE"
                    Vetor_View(32) = "MNT_NODE"
                    Vetor_View(33) = "MNT_WRK_PROJECT"
                    Vetor_View(34) = "MNT_PLANNING_VW"
                    Vetor_View(35) = "MNT_NODE"
                    Vetor_View(36) = "VW_CAD_SOC_SYNC_BY_SOURCE_2"
                    Vetor_View(37) = "MNT_NA_NODE"
                    Vetor_View(38) = "MNT_NODE"
                    Vetor_View(39) = "MNT_WRK_PROJECT"
                    Vetor_View(40) = "MNT_PLANNING_VW"

                Case "6.0.25.0"
                    ' The arrays are sized to 39 and 73 slots, and those sizes are what Length
                    ' reports later, whatever each slot holds.
                    ReDim Vetor_Tabela(38)
                    ReDim Vetor_View(72)
                    Vetor_Tabela(0) = "PROC_CLAS"
                    Vetor_Tabela(1) = "SRV_HIERARQUIA_LEGADO"
                    Vetor_Tabela(2) = "SRV_HIERARQUIA"
                    Vetor_Tabela(3) = "ORG_HIERARQUIA"
                    Vetor_Tabela(4) = "ORG_AREA"
                    Vetor_Tabela(5) = "ORG_TYPE"
                    Vetor_Tabela(6) = "ORG_PROCESS_DIVISION"
                    Vetor_Tabela(7) = "ORG_PROCESS_REGIONAL"
                    Vetor_Tabela(8) = "ORG_PROCESS_GLOBAL"
                    Vetor_Tabela(9) = "ORG_INFORMATION_DIVISION"
                    Vetor_Tabela(10) = "ORG_INFORMATION_GLOBAL"
                    Vetor_Tabela(11) = "ORG_INFORMATION_REGIONAL"
                    Vetor_Tabela(12) = "ORG_CONSULTOR_VISAO_DIV"
                    Vetor_Tabela(13) = "ORG_CONSULTOR_VISAO_RN"
                    Vetor_Tabela(14) = "ORG_DIVISION_ADMINISTRATOR"
                    Vetor_Tabela(15) = "PROC_CLAS"
                    Vetor_Tabela(16) = "PROC_SATIS_USER"
                    Vetor_Tabela(17) = "PROC_SATIS_USER_PROC_CLAS"
                    Vetor_Tabela(18) = "AUD_AMOSTRAGEM"
                    Vetor_Tabela(19) = "AUD_AMOSTRAGEM"
                    Vetor_Tabela(20) = "VW_Aud_Amostragem"
                    Vetor_Tabela(21) = "Aud_Critico"
                    Vetor_Tabela(22) = "AUD_MOTIVO_INATIVIDADE"
                    Vetor_Tabela(23) = "Aud_Motivo_Inativ_Parecer"
                    Vetor_Tabela(24) = "Aud_Cargo_Cad"
                    Vetor_Tabela(25) = "AUD_CATEGORIA_PARECER"
                    Vetor_Tabela(26) = "AUD_CATEGORIA_PARECER_DIV"
                    Vetor_Tabela(27) = "AUD_CATEGORIA_PARECER"
                    Vetor_Tabela(28) = "AUD_CATEGORIA_PARECER_DIV"
                    Vetor_Tabela(29) = "ORG_PROCESS_DIVISION"
                    Vetor_Tabela(30) = "ORG_PROCESS_REGIONAL"
                    Vetor_Tabela(32) = "ORG_PROCESS_HIERARCHY_DIVISION"
                    Vetor_Tabela(33) = "SRV_HIERARQUIA_LEGADO"
                    Vetor_Tabela(34) = "SRV_HIERARQUIA"
                    Vetor_Tabela(35) = "ORG_HIERARQUIA"
                    Vetor_Tabela(36) = "ORG_AREA"
                    Vetor_Tabela(37) = "ORG_TYPE"
                    Vetor_Tabela(38) = "AUD_BANCOS"

                    Vetor_View(0) = "REL_CONTROLE_PROCESSOS_OUT"
                    Vetor_View(1) = "ORG_VIEW_LOGIN"
                    Vetor_View(2) = "SRV_HIERARQUIA_LEGADO_VW"
                    Vetor_View(3) = "SRV_HIERARQUIA_VW"
                    Vetor_View(4) = "ORG_VIEW_LOGIN"
                    Vetor_View(5) = "FRW_MENU_INDICATOR_1"
                    Vetor_View(6) = "FRW_MENU_INDICATOR_2"
                    Vetor_View(7) = "FRW_MENU_INDICATOR_3"
                    Vetor_View(8) = "FRW_MENU_INDICATOR_4"
                    Vetor_View(9) = "FRW_MENU_INDICATOR_5"
                    Vetor_View(10) = "FRW_MENU_INDICATOR_6"
                    Vetor_View(11) = "FRW_MENU_INDICATOR_7"
                    Vetor_View(12) = "FRW_MENU_INDICATOR_8"
                    Vetor_View(13) = "FRW_MENU_INDICATOR_9"
                    Vetor_View(14) = "FRW_MENU_INDICATOR_10"
                    Vetor_View(15) = "FRW_MENU_INDICATOR_11"
                    Vetor_View(16) = "FRW_MENU_INDICATOR"
                    Vetor_View(17) = "MNT_INCREMENT_SYNTHETIC_VW"
                    Vetor_View(18) = "MNT_INCREMENT_SYNTHETIC_VW"
                    Vetor_View(19) = "VW_APR_USER_LOGIN"
                    Vetor_View(20) = "RPT_TOOL_1_TOTAL_POS"
                    Vetor_View(21) = "RPT_TOOL_2_TOTAL_POS"
                    Vetor_View(22) = "RPT_TOOL_3_TOTAL_POS"
                    Vetor_View(23) = "RPT_TOOL_4_TOTAL_POS"
                    Vetor_View(24) = "RPT_TOOL_5_TOTAL_POS"
                    Vetor_View(25) = "RPT_TOOL_6_TOTAL_POS"
                    Vetor_View(26) = "RPT_TOOL_7_TOTAL_POS"
                    Vetor_View(27) = "RPT_TOOL_8_TOTAL_POS"
                    Vetor_View(28) = "RPT_TOOL_9_TOTAL_POS"
                    Vetor_View(29) = "RPT_TOOL_10_TOTAL_POS"
                    Vetor_View(30) = "RPT_TOOL_11_TOTAL_V2"
                    Vetor_View(31) = "SRV_HIERARQUIA_LEGADO_VW"
                    Vetor_View(32) = "SRV_HIERARQUIA_VW"
                    Vetor_View(33) = "ORG_VIEW_LOGIN"
                    Vetor_View(34) = "SRV_HIERARQUIA_LEGADO_VW"
                    Vetor_View(35) = "SRV_HIERARQUIA_VW"
                    Vetor_View(36) = "ORG_VIEW_LOGIN"
                    Vetor_View(37) = "RPT_TOOL_1_TOTAL"
                    Vetor_View(38) = "RPT_TOOL_2_TOTAL"
                    Vetor_View(39) = "RPT_TOOL_3_TOTAL"
                    Vetor_View(40) = "RPT_TOOL_4_TOTAL"
                    Vetor_View(41) = "RPT_TOOL_5_TOTAL"
                    Vetor_View(42) = "RPT_TOOL_6_TOTAL"
                    Vetor_View(43) = "RPT_TOOL_7_TOTAL"
                    Vetor_View(44) = "RPT_TOOL_8_TOTAL"
                    Vetor_View(45) = "RPT_TOOL_9_TOTAL"
                    Vetor_View(46) = "RPT_TOOL_10_TOTAL"
                    Vetor_View(47) = "RPT_TOOL_11_TOTAL"
                    Vetor_View(48) = "RPT_TOOL_1_TOTAL"
                    Vetor_View(49) = "RPT_TOOL_2_TOTAL"
                    Vetor_View(50) = "RPT_TOOL_3_TOTAL"
                    Vetor_View(51) = "RPT_TOOL_4_TOTAL_POS"
                    Vetor_View(52) = "RPT_TOOL_5_TOTAL_POS"
                    Vetor_View(53) = "RPT_TOOL_6_TOTAL_POS"
                    Vetor_View(54) = "RPT_TOOL_7_TOTAL_POS"
                    Vetor_View(55) = "RPT_TOOL_8_TOTAL_POS"
                    Vetor_View(56) = "RPT_TOOL_9_TOTAL_POS"
                    Vetor_View(57) = "RPT_TOOL_10_TOTAL_POS"
                    Vetor_View(58) = "RPT_TOOL_11_TOTAL_POS"
                    Vetor_View(59) = "SRV_HIERARQUIA_LEGADO_VW"
                    Vetor_View(60) = "SRV_HIERARQUIA_VW"
                    Vetor_View(61) = "ORG_VIEW_LOGIN"
                    Vetor_View(62) = "SRV_HIERARQUIA_LEGADO_VW"
                    Vetor_View(63) = "SRV_HIERARQUIA_VW"
                    Vetor_View(64) = "ORG_VIEW_LOGIN"
                    Vetor_View(65) = "RPT_TOOL_11_TOTAL"
                    Vetor_View(66) = "RPT_TOOL_11_TOTAL_POS"
                    Vetor_View(67) = "AUD_POSITION_VW"
                    Vetor_View(68) = "ORG_PROCESS_DIVISION"
                    Vetor_View(69) = "RPT_TOOL_11_TOTAL"
                    Vetor_View(70) = "SRV_HIERARQUIA_LEGADO_VW"
                    Vetor_View(71) = "SRV_HIERARQUIA_VW"
                    Vetor_View(72) = "ORG_VIEW_LOGIN"

                    Try
                        If Procedures.Busca_Count("META_UPLOAD_POSITION", "UPLOAD_POSITION='POSITION_BENEFIT_2'") > 0 Then
                            Me.lst_Atualizacao.Items.Add("Excluindo POSITION_BENEFIT_2 - META_UPLOAD_POSITION ")
                            Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                            Me.st_Status.Text = "Excluindo POSITION_BENEFIT_2 - META_UPLOAD_POSITION "
                            System.Windows.Forms.Application.DoEvents()
                            CnBanco.Execute("DELETE FROM [META_UPLOAD_POSITION] WHERE UPLOAD_POSITION = 'POSITION_BENEFIT_2'")
                        End If
                    Catch EX As Exception
                        Me.lst_Atualizacao.Items.Add("Erro na exclusão POSITION_BENEFIT_2 - META_UPLOAD_POSITION ")
                        Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                        Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "Erro na exclusão POSITION_BENEFIT_2 - META_UPLOAD_POSITION: " & EX.Message & ""
                    End Try

            End Select

            Nr_Quantidade_Alteracoes_Tabelas = Vetor_Tabela.Length
            Nr_Quantidade_Alteracoes_Views = Vetor_View.Length
            ' In counting-only mode the method ends here with the arrays and counts filled.
            ' Version statements, history and the reload of Versao_Patch_DB are all skipped.
            If Not X_Verifica_Quantidade_Alteracoes Then
                ' And evaluates both comparisons. Atualiza_Scripts is called only when both first
                ' slots are non-empty, so a version with a non-empty table name but an empty first
                ' view skips it.
                If Vetor_Tabela(0) <> "" And Vetor_View(0) <> "" Then
                    Atualiza_Scripts(False)
                End If
                ' The flag records whether the write block below threw, because the history call
                ' after it must know this.
                Dim Falha_Gravacao As Boolean = False
                Try
                    ' The statement on CnBanco_Limpa runs first. If it throws, the CnBanco
                    ' statements after it are skipped and the flag is set.
                    CnBanco_Limpa.Execute("")
                    ' This extra statement, which embeds Versao, runs only when the caller asked
                    ' for the version to be updated.
                    If X_Atualiza_Versao Then
                        Me.st_Status.Text = "" & Versao & ""
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("" & Versao & "")
                    End If
                    Me.st_Status.Text = "" & Versao & ""
                    System.Windows.Forms.Application.DoEvents()
                    ' The Busca_Count result, which is filtered using Versao, selects one of two
                    ' statements. Both embed Versao and the two counts, in a different order, so
                    ' the counts computed above reach the database through whichever branch runs.
                    If Procedures.Busca_Count("", "" & Versao & "") <= 0 Then
                        CnBanco.Execute("" & Versao & "" & Nr_Quantidade_Alteracoes_Tabelas & "" & Nr_Quantidade_Alteracoes_Views & "")
                    Else
                        CnBanco.Execute("" & Nr_Quantidade_Alteracoes_Tabelas & "" & Nr_Quantidade_Alteracoes_Views & "" & Versao & "")
                    End If
                Catch EX As Exception
                    ' This failure adds a list entry and an entry in Me.Erros, and the
                    ' history call below is skipped.
                    Me.lst_Atualizacao.Items.Add("")
                    Me.lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
                    Me.Erros &= "" & System.Reflection.MethodBase.GetCurrentMethod.Name & "" & EX.Message & ""
                    ' Setting the flag here is what stops Historico_Atualizacao from running after
                    ' a failed write.
                    Falha_Gravacao = True
                End Try
                Me.st_Status.Text = ""
                System.Windows.Forms.Application.DoEvents()
                ' Versao_Patch_DB is reloaded whether or not the write block succeeded, so it
                ' reflects what the database holds after this step.
                Versao_Patch_DB = Procedures.Busca_Campo_Tabela("", "", "")
                ' History is recorded only when the store block above succeeded.
                If Not Falha_Gravacao Then
                    ' Historico_Atualizacao receives the same Versao that drove the Select, and it
                    ' is reached only in the full mode with all writes done.
                    Me.Historico_Atualizacao(Versao, "")
                End If
            End If
        Catch ex As Exception
            ' Exceptions not caught by the inner blocks, for example from Atualiza_Scripts or
            ' Busca_Campo_Tabela, end the method here. The message and the method name are joined
            ' with " / " and passed to Trata_Erros, and the remaining steps are skipped.
            Trata_Erros(ex.Message & " / " & Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub
End Class
