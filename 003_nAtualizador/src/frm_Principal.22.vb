' Partial form code that runs database maintenance steps for an updater and fills its startup
' screen. Atualiza_Procedures copies stored procedure source read through CnBanco_Limpa into the
' database on CnBanco, altering names that already exist and creating the rest, then runs
' Atualizacao_Procedures. The other routines drop tmp_ tables, fill freight and additional invoice
' rows, reset a tax code on matching invoice items, check nt_programas for open sessions, and load
' connection names from an XML file. Progress goes to st_Status, lst_Atualizacao and the progress
' bars, with Application.DoEvents between steps so the form repaints. Failures are appended to the
' shared Erros text, and several routines also pass them to Trata_Erros.
Imports ADODB
Imports System.IO
Imports System.Xml
Imports nAtualizador.Procedures

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Variaveis Private"
#End Region

#Region "Controles"
#End Region

#Region "Atualizacao Procedures"
    ''' <summary>
    ''' Handles one name of Vetor_Procedure at a time. A failure on one name is logged to Erros and
    ''' the loop moves on to the next name, while a failure outside the loop ends the whole routine
    ''' through the outer handler. Ds_Log_Database receives the Erros text on both the success path
    ''' and the failure path.
    ''' </summary>
    Private Sub Atualiza_Procedures()

        Dim RsProcedures As ADODB.Recordset
        Dim Sql As String
        Dim Ds_Restore_Client_Database As String

        Try

            Ds_Restore_Client_Database = ""

            Conectar_Remoto()

            st_Status.Text = "Atualizando Procedures do nMivorio"
            Application.DoEvents()

            RsProcedures = New ADODB.Recordset

            Sql = ""
            With RsProcedures
                ' Source text is read through CnBanco_Limpa, while every CREATE or ALTER below
                ' runs on CnBanco.
                .ActiveConnection = CnBanco_Limpa
                ' A client-side cursor gives a static copy, so RecordCount holds the real row
                ' count tested below even though a dynamic cursor type is requested at Open.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            bar_Progresso.Value = 0
            ' One step per procedure name; the bar advances after each name whether or not it
            ' succeeded.
            bar_Progresso.Maximum = Vetor_Procedure.Length

            For I = 0 To Vetor_Procedure.Length - 1

                bar_Progresso_Tabela.Value = 0

                ' Every path through the body ends in Exit While, so each name is attempted
                ' exactly once per pass of the For.
                While True

                    Try

                        lst_Atualizacao.Items.Add("Atualizando a Procedure : " & Vetor_Procedure(I))
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        st_Status.Text = "Atualizando Procedures do nMivorio"
                        Application.DoEvents()

                        ' The same recordset object is reused for every name, so the previous
                        ' result must be closed before Open is called again.
                        If RsProcedures.State = ADODB.ObjectStateEnum.adStateOpen Then
                            RsProcedures.Close()
                        End If

                        ' Single quotes in the name are doubled, so a name such as a'b becomes
                        ' 'a''b' inside the literal. Ordering by colid keeps the pieces of a long
                        ' definition in sequence.
                        Sql = "select name, convert(text,text)text from sysobjects so join syscomments sc on so.id = sc.id where name = '" & Replace(Vetor_Procedure(I), "'", "''") & "' order by sc.colid"

                        RsProcedures.Open(Sql, CursorType:=CursorTypeEnum.adOpenDynamic, LockType:=LockTypeEnum.adLockReadOnly)

                        Sql = String.Empty

                        Dim Ct_Total_Registro As Long = 0

                        ' A name with no rows in syscomments is skipped silently: nothing is
                        ' executed and no message is added to the list.
                        If RsProcedures.RecordCount > 0 Then

                            bar_Progresso_Tabela.Maximum = RsProcedures.RecordCount

                            ' Counts matching objects by name alone, without a type filter; a
                            ' positive count chooses the ALTER path below.
                            Ct_Total_Registro = Busca_Count("sysobjects", "name = '" & Replace(Vetor_Procedure(I), "'", "''") & "'")

                            ' A long procedure is stored in several rows, joined here in colid order.
                            Dim Ds_Texto_Procedure As String = ""
                            Do While Not RsProcedures.EOF
                                Ds_Texto_Procedure = Ds_Texto_Procedure & RsProcedures.Fields("Text").Value
                                RsProcedures.MoveNext()
                            Loop

                            ' The replacement is case-sensitive (Binary) and starts at the first
                            ' character. A count of 1 replaces only the first uppercase CREATE in
                            ' the text.
                            Ds_Restore_Client_Database = Replace(Ds_Texto_Procedure, "CREATE", "ALTER", 1, 1, CompareMethod.Binary)

                            If Ct_Total_Registro > 0 Then
                                lst_Atualizacao.Items.Add("   Procedure existe, atualizando - " & Vetor_Procedure(I))
                                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                                st_Status.Text = "Atualizando Procedures do nMivorio"
                                Application.DoEvents()
                                ' An existing procedure runs the rewritten ALTER text; a missing
                                ' one runs the original CREATE text. CREATE and ALTER PROCEDURE
                                ' must start their batch, so the SET runs on its own before them.
                                CnBanco.Execute("SET QUOTED_IDENTIFIER ON")
                                CnBanco.Execute(Ds_Restore_Client_Database)
                            Else
                                lst_Atualizacao.Items.Add("   Procedure nao existe, criando - " & Vetor_Procedure(I))
                                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                                st_Status.Text = "Atualizando Procedures do nMivorio"
                                Application.DoEvents()
                                CnBanco.Execute("SET QUOTED_IDENTIFIER ON")
                                CnBanco.Execute(Ds_Texto_Procedure)
                            End If

                            bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1

                        End If

                        Exit While

                    Catch ex As Exception

                        ' Inner failures are only recorded in Erros and do not call Trata_Erros,
                        ' so they surface only through the log text.
                        Erros = Erros & vbNewLine & "Problema ao recuperar a procedure"
                        Erros = Erros & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name
                        Erros = Erros & vbNewLine & ex.Message
                        Erros = Erros & vbNewLine

                        Exit While

                    End Try

                End While

                bar_Progresso.Value = bar_Progresso.Value + 1

            Next

            If RsProcedures.State = ADODB.ObjectStateEnum.adStateOpen Then
                RsProcedures.Close()
            End If
            RsProcedures = Nothing

            lst_Atualizacao.Items.Add("Atualizando Procedures")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            st_Status.Text = "Atualizando Procedures do nMivorio"
            Application.DoEvents()
            ' Runs once, after every name has been handled, so it sees the definitions the loop
            ' just created or altered. If it fails, the outer handler records the error and sets
            ' Ds_Log_Database.
            CnBanco.Execute("Exec Atualizacao_Procedures")
            Ds_Restore_Client_Database = String.Empty

            ' Copies the accumulated text, which also holds anything other routines appended to
            ' Erros earlier.
            Ds_Log_Database = Erros

            st_Status.Text = String.Empty
        Catch ex As Exception

            Erros = Erros & vbNewLine & "Problema ao atualizar os dados"
            Erros = Erros & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name
            Erros = Erros & vbNewLine & ex.Message
            Erros = Erros & vbNewLine

            Ds_Log_Database = Erros

            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub
#End Region

#Region "Limpa Tabela Temporaria"
    ''' <summary>
    ''' Drops every user table whose name starts with tmp_ on CnBanco. Each DROP has its own
    ''' handler, so a table that cannot be dropped is logged and the remaining ones are still tried.
    ''' </summary>
    Private Sub Limpa_Tabela_Temporaria()
        Dim Ds_Select_Tabela As String
        Dim RsTabela As ADODB.Recordset
        Dim RsTempTabela As ADODB.Recordset

        Try

            Cursor.Current = Cursors.WaitCursor
            Me.lbl_Informacao.Text = "Atualizando Tabelas"
            st_Status.Text = "Limpando a Tabela Temporaria"
            Application.DoEvents()

            Ds_Select_Tabela = ""
            RsTabela = New ADODB.Recordset
            With RsTabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Both variables refer to the same Recordset object, so opening through RsTempTabela
            ' while reading RsTabela, or calling MoveNext on either, acts on one cursor.
            RsTempTabela = RsTabela

            If RsTabela.State = ADODB.ObjectStateEnum.adStateOpen Then
                RsTabela.Close()
            End If

            ' In LIKE the underscore is a wildcard, so it is bracketed to match a literal "tmp_"
            ' prefix only.
            Ds_Select_Tabela = "SELECT * FROM sysobjects so WHERE type = 'U' AND so.name LIKE '" & "tmp[_]" & "%' ORDER BY 1"
            RsTempTabela.Open(Ds_Select_Tabela, CursorType:=CursorTypeEnum.adOpenDynamic, LockType:=LockTypeEnum.adLockReadOnly)

            Ds_Select_Tabela = String.Empty

            ' Rows come from the client-side static copy, so dropping tables while walking the
            ' list does not change the rows still to be visited.
            If RsTabela.RecordCount > 0 Then

                bar_Progresso.Value = 0
                bar_Progresso.Maximum = RsTabela.RecordCount

                Do While Not RsTabela.EOF

                    st_Status.Text = "Limpando a Tabela Temporaria [" & RsTabela.Fields("name").Value & "]"
                    Application.DoEvents()
                    Try
                        ' Closing brackets in the name are doubled so the bracketed identifier
                        ' stays intact, e.g. tmp_a]b becomes [tmp_a]]b].
                        CnBanco.Execute("DROP TABLE [" & Replace(RsTabela.Fields("name").Value, "]", "]]") & "]")
                    Catch ex As Exception
                        lst_Atualizacao.Items.Add("Erro tentando realizar a atualizacao da tabela - " & RsTabela.Fields("name").Value & ".")
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        Erros = Erros & vbNewLine & "Problema ao deletar a tabela temporaria"
                        Erros = Erros & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name
                        Erros = Erros & vbNewLine & "Tabela " & RsTabela.Fields("name").Value
                        Erros = Erros & vbNewLine
                        Erros = Erros & vbNewLine & ex.Message
                        Erros = Erros & vbNewLine
                    End Try
                    bar_Progresso.Value = bar_Progresso.Value + 1
                    RsTempTabela.MoveNext()

                Loop

            End If

            ' Releasing RsTempTabela leaves the object reachable through RsTabela, which is closed
            ' and released next.
            RsTempTabela = Nothing

            If RsTabela.State = ADODB.ObjectStateEnum.adStateOpen Then
                RsTabela.Close()
            End If

            RsTabela = Nothing

            Cursor.Current = Cursors.Default

        Catch ex As Exception

            ' An error outside the per-table handler logs the routine name to the list and Erros,
            ' then leaves without calling Trata_Erros.
            lst_Atualizacao.Items.Add("Erro tentando processar " & System.Reflection.MethodBase.GetCurrentMethod().Name & ".")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            Erros = Erros & vbNewLine & "Problema ao deletar a tabela temporaria"
            Erros = Erros & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name
            Erros = Erros & vbNewLine & ex.Message
            Erros = Erros & vbNewLine
            Exit Sub

        End Try

    End Sub
#End Region

#Region "Atualiza Tabela de Frete"
    ''' <summary>
    ''' All statements share one Try, so the first failing statement skips every later section and
    ''' its message goes to Trata_Erros. The literals 4, 26 and 3 are both tested in the counts and
    ''' written into the rows, which keeps later runs steering to the update branches.
    ''' </summary>
    Private Sub Atualiza_Tabela_Frete()

        Try

            st_Status.Text = "Atualizando a Tabela FRETE_NOTA ..."
            Application.DoEvents()
            ' The insert branch runs when no CD_FRETE 4 rows are found. Once any exist, the else
            ' branch adds rows for invoices that have none, then updates the rows.
            If Busca_Count("frete_nota", "CD_FRETE = 4") <= 0 Then
                ' Copies every SERIE 'E' invoice in Wfat_Nota with zero totals and the current
                ' time.
                CnBanco.Execute("insert into frete_nota (NR_NOTA, SERIE, CD_DEPOSITO, CD_FRETE, DATA_HORA_FRETE, TOTAL_NOTA, PC_FRETE, VL_FRETE) " & vbNewLine &
                                "SELECT NR_NOTA, SERIE, CD_DEPOSITO, 4, getdate(), 0, 0, 0 FROM Wfat_Nota where SERIE = 'E'")
            Else
                ' The NOT EXISTS key is NR_NOTA, SERIE, CD_DEPOSITO and CD_FRETE, so running this
                ' again inserts no duplicates for invoices already present.
                CnBanco.Execute("insert into frete_nota (NR_NOTA, SERIE, CD_DEPOSITO, CD_FRETE, DATA_HORA_FRETE, TOTAL_NOTA, PC_FRETE, VL_FRETE) " & vbNewLine &
                                "SELECT wn.NR_NOTA, wn.SERIE, wn.CD_DEPOSITO, 4, getdate(), 0, 0, 0 FROM Wfat_Nota wn where wn.SERIE = 'E' " & vbNewLine &
                                "and not exists (select 1 from frete_nota fn where fn.NR_NOTA = wn.NR_NOTA and fn.SERIE = wn.SERIE and fn.CD_DEPOSITO = wn.CD_DEPOSITO and fn.CD_FRETE = 4)")
                ' The correlated subquery copies TOTAL_NOTA from the matching Wfat_Nota row,
                ' including rows just inserted above. A frete_nota row with no matching invoice
                ' gets NULL, and more than one match makes SQL Server raise an error, which lands
                ' in the handler below.
                CnBanco.Execute("update frete_nota set DATA_HORA_FRETE = getdate(), " & vbNewLine &
                                "TOTAL_NOTA = (SELECT TOTAL_NOTA FROM WFAT_NOTA WHERE WFAT_NOTA.NR_NOTA = frete_nota.NR_NOTA AND WFAT_NOTA.SERIE = FRETE_NOTA.SERIE AND WFAT_NOTA.CD_DEPOSITO = FRETE_NOTA.CD_DEPOSITO) " & vbNewLine &
                                "WHERE CD_FRETE = 4 AND frete_nota.SERIE = 'E'")
            End If

            If Busca_Count("frete_nota_rt", " and CD_FRETE = 4") <= 0 Then
                ' Same copy as the frete_nota insert, without the date and total columns.
                CnBanco.Execute("insert into frete_nota_rt (NR_NOTA, SERIE, CD_DEPOSITO, CD_FRETE, PC_FRETE, VL_FRETE) " & vbNewLine &
                                "SELECT NR_NOTA, SERIE, CD_DEPOSITO, 4, 0, 0 FROM Wfat_Nota where SERIE = 'E'")
            Else
                CnBanco.Execute("")
            End If

            If Busca_Count("nota_fiscal_adicional", " and FINALIDADE = 3 AND CD_PARAMETRO = 26") <= 0 Then
                ' Adds one parameter 26 row per SERIE 'E' invoice that also has a nota_fiscal row,
                ' since the inner join drops invoices without one. CONTEUDO holds PC_FRETE as text
                ' of up to 20 characters, and SERIE_NOTA comes from nota_fiscal.
                CnBanco.Execute("insert nota_fiscal_adicional ( " & vbNewLine &
                                "	NR_NOTA, " & vbNewLine &
                                "	SERIE, " & vbNewLine &
                                "	CD_DEPOSITO, " & vbNewLine &
                                "	CD_PARAMETRO, " & vbNewLine &
                                "	CONTEUDO, " & vbNewLine &
                                "	STATUS, " & vbNewLine &
                                "	USUARIO, " & vbNewLine &
                                "	DT_USUARIO, " & vbNewLine &
                                "	[PROGRAMA], " & vbNewLine &
                                "	REG, " & vbNewLine &
                                "	CD_MODELO_NOTA_FISCAL, " & vbNewLine &
                                "	DT_ENVIO, " & vbNewLine &
                                "	FINALIDADE, " & vbNewLine &
                                "	SERIE_NOTA " & vbNewLine &
                                ") " & vbNewLine &
                                "select " & vbNewLine &
                                "	wn.NR_NOTA, " & vbNewLine &
                                "	wn.SERIE, " & vbNewLine &
                                "	wn.CD_DEPOSITO, " & vbNewLine &
                                "	26, " & vbNewLine &
                                "	cast(PC_FRETE as varchar(20)), " & vbNewLine &
                                "	1, " & vbNewLine &
                                "	'R2D2', " & vbNewLine &
                                "	getdate(), " & vbNewLine &
                                "	'R2D2', " & vbNewLine &
                                "	1, " & vbNewLine &
                                "	cd_modelo_nota_fiscal, " & vbNewLine &
                                "	null, " & vbNewLine &
                                "	3, " & vbNewLine &
                                "	nf.serie " & vbNewLine &
                                "from " & vbNewLine &
                                "	wfat_nota wn " & vbNewLine &
                                "	join nota_fiscal nf on nf.nr_nota = wn.nr_nota and nf.serie = wn.serie and nf.cd_deposito = wn.cd_deposito " & vbNewLine &
                                "where wn.SERIE = 'E'")
            Else
                ' Refreshes CONTEUDO from frete_nota_rt with the same three-column match; a row
                ' with no frete_nota_rt partner gets NULL. Rows inserted by the other branch are
                ' only refreshed on a later run that reaches this branch.
                CnBanco.Execute("update nota_fiscal_adicional set CONTEUDO = (select cast(PC_FRETE as varchar(20)) " & vbNewLine &
                                "                                               from frete_nota_rt " & vbNewLine &
                                "                                               where frete_nota_rt.NR_NOTA = nota_fiscal_adicional.NR_NOTA " & vbNewLine &
                                "                                                 and frete_nota_rt.SERIE = nota_fiscal_adicional.SERIE " & vbNewLine &
                                "                                                 and frete_nota_rt.CD_DEPOSITO = nota_fiscal_adicional.CD_DEPOSITO) " & vbNewLine &
                                "where nota_fiscal_adicional.SERIE = 'E' " & vbNewLine &
                                "  and FINALIDADE = 3 " & vbNewLine &
                                "  AND CD_PARAMETRO = 26")
            End If

            If Busca_Count("frete_nota", "") <= 0 Then
                CnBanco.Execute("")
            Else
                CnBanco.Execute("")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub
#End Region

#Region "Atualizacao Update_CST"
    ''' <summary>
    ''' Sets cst_icms to '40' on each item whose header has qt_lancamento = 53, first in the
    ''' wfat_nota tables and then in the nota_fiscal tables, with the same three-column join. Both
    ''' statements share one Try, so a failure in the first skips the second.
    ''' </summary>
    Private Sub Update_CST()
        Dim Sql As String
        Try
            st_Status.Text = "Atualizando CST de exportações "
            Application.DoEvents()

            Sql = ""

            ' The <> '40' filter limits the write to items that differ, so a rerun changes
            ' nothing; items whose cst_icms is NULL also fail that test and are left as they are.
            Sql = "update wfat_nota_item set cst_icms = '40' " & vbNewLine &
                  "from wfat_nota" & vbNewLine &
                  "join wfat_nota_item on wfat_nota.nr_nota = wfat_nota_item.nr_nota  " & vbNewLine &
                  "                        and wfat_nota.serie = wfat_nota_item.serie  " & vbNewLine &
                  "                        and wfat_nota.cd_deposito = wfat_nota_item.cd_deposito " & vbNewLine &
                  "where wfat_nota.qt_lancamento = 53 " & vbNewLine &
                  "  and wfat_nota_item.cst_icms <> '40'"

            CnBanco.Execute(Sql)
            Sql = String.Empty

            st_Status.Text = "Atualizando CST de exportações para notas canceladas"
            Application.DoEvents()

            Sql = "update nota_fiscal_item set cst_icms = '40' " & vbNewLine &
                  "from nota_fiscal " & vbNewLine &
                  "join nota_fiscal_item on nota_fiscal.nr_nota = nota_fiscal_item.nr_nota  " & vbNewLine &
                  "                        and nota_fiscal.serie = nota_fiscal_item.serie  " & vbNewLine &
                  "                        and nota_fiscal.cd_deposito = nota_fiscal_item.cd_deposito " & vbNewLine &
                  "where nota_fiscal.qt_lancamento = 53 " & vbNewLine &
                  "  and nota_fiscal_item.cst_icms <> '40'"

            CnBanco.Execute(Sql)
            Sql = String.Empty

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
#End Region

#Region "Verifica se o Sistema Esta Aberto"
    ''' <summary>
    ''' Returns True only when the query finds no nt_programas rows. It returns False when rows are
    ''' found and also when any step fails, so an error is treated like an open session.
    ''' </summary>
    Private Function Busca_Programa_Aberto() As Boolean

        Dim Sql As String
        Dim RsNTProgramasClient As ADODB.Recordset

        Try

            ' Conectar runs first because the filter uses CnBanco.DefaultDatabase and the
            ' recordset binds to CnBanco.
            Conectar()

            RsNTProgramasClient = New ADODB.Recordset
            Sql = ""
            With RsNTProgramasClient
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            st_Status.Text = "Verificando outros equipamento conectados"
            Application.DoEvents()

            ' With nTProgramas.ini in the program folder, rows from any host on the same database
            ' count; without it, only rows for this computer's name are checked. A row from
            ' another computer therefore blocks only when the file is present.
            If File.Exists(My.Application.Info.DirectoryPath & "\nTProgramas.ini") Then

                Sql = "select [programa] from nt_programas(nolock) WHERE BANCO = '" & Replace(CnBanco.DefaultDatabase, "'", "''") & "'"

            Else

                Sql = "select [programa] from nt_programas(nolock)" & vbNewLine &
                      "WHERE HOST_NAME = '" & Replace(My.Computer.Name, "'", "''") & "' and BANCO = '" & Replace(CnBanco.DefaultDatabase, "'", "''") & "'"

            End If

            ' RecordCount is reliable here because the client-side cursor location set above
            ' yields a static cursor despite the forward-only type requested.
            RsNTProgramasClient.Open(Sql, CursorType:=CursorTypeEnum.adOpenForwardOnly, LockType:=LockTypeEnum.adLockReadOnly)
            Sql = String.Empty

            If RsNTProgramasClient.RecordCount > 0 Then
                RsNTProgramasClient.Close()
                Return False
            Else
                RsNTProgramasClient.Close()
                Return True
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False

        End Try

    End Function
#End Region

#Region "Carrega Configuracao no Formulario"
    ''' <summary>
    ''' Shows the welcome panel over the whole form and hides the selection panel. Setting index 0
    ''' on cmb_Origem fails when that list is empty, and the message is shown with MsgBox rather
    ''' than through Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Configuracao()

        Try

            Me.pnl_BemVindo.Dock = DockStyle.Fill
            Me.pnl_BemVindo.Visible = True
            ' Refresh repaints the panel at once instead of waiting for the next pass of the
            ' message loop.
            Me.pnl_BemVindo.Refresh()

            Me.pnl_Selecao.Visible = False

            Me.cmb_Origem.SelectedIndex = 0

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub
#End Region

#Region "Carrega Conexoes com o Banco"
    ''' <summary>
    ''' Reads nQConfig.ini as XML even though its extension is ini. If the file is absent the
    ''' routine returns before clearing cmb_Conexao, so earlier items stay in place.
    ''' </summary>
    Private Sub Carrega_Combo()

        Dim XmlLeitor As XmlTextReader = Nothing

        Try

            If Not File.Exists(Me.Dir_nMivorio & "\nQConfig.ini") Then
                Exit Sub
            End If

            XmlLeitor = New XmlTextReader(Me.Dir_nMivorio & "\nQConfig.ini")
            Me.cmb_Conexao.Items.Clear()
            ' The placeholder takes index 0, so connection names start at index 1 and selecting 0
            ' below shows the placeholder.
            Me.cmb_Conexao.Items.Add("Selecione a Conexao")

            Do While XmlLeitor.Read

                If XmlLeitor.NodeType = XmlNodeType.Element Then
                    ' Mid from position 11 takes everything after the ten-character prefix, e.g.
                    ' an element named Conexao_DbLoja adds Loja. Only element nodes are tested,
                    ' and a name repeated in the file is listed twice.
                    If Mid(XmlLeitor.Name, 1, 10) = "Conexao_Db" Then
                        Me.cmb_Conexao.Items.Add(Mid(XmlLeitor.Name, 11, Len(XmlLeitor.Name)))
                    End If
                End If

            Loop

            Me.cmb_Conexao.SelectedIndex = 0

            XmlLeitor.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & System.Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            ' The Finally block closes the reader on the error path as well as after the normal
            ' close above.
            If XmlLeitor IsNot Nothing Then
                XmlLeitor.Close()
            End If
        End Try

    End Sub
#End Region

End Class
