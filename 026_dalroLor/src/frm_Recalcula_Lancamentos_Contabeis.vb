' Rebuilds accounting entries in TBL_CONTABIL_LANCAMENTOS_CTB for each source kind the user ticks,
' limited by an optional date range and optional company and branch code lists. btn_Executar_Click
' checks the configuration flag and the code fields, asks for confirmation, and then handles each
' ticked kind in turn: it deletes that kind's entries by CD_ORIGEM and calls a Recalcula_* method.
' Each of those methods builds its own filter from the same form fields, reads the source rows
' into a client-side ADO recordset, and passes each row's key to a new
' jalneMex.Contabilizacao.Contabilizacao object through ProcessarLancamento. Unless
' chk_LimparLancamentosInformadosManualmente is ticked, both the deletes and the reselection leave
' out entries flagged X_CONTABILIZACAO_MANUAL. The loops share two counters that drive the
' progress shown in the title bar and in txt_Processados.
Imports ADODB
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports calviFen.IntegracaoContabil.Contabilidade
Imports Mivorio.Empresarial.DBO

''' <summary>
''' Window for recalculating accounting entries; all SQL is built from its text fields and run
''' through the shared connection CnBanco.
''' </summary>
Public Class frm_Recalcula_Lancamentos_Contabeis

    ''' <summary>
    ''' Permission row for this form and user, filled by Get_Permissao_Usuario during Load and
    ''' closed in FormClosed.
    ''' </summary>
    Private TbPermissoes As Recordset = New Recordset
    ''' <summary>
    ''' Index of the row being processed, starting at 1; each recalculation loop resets it before
    ''' use.
    ''' </summary>
    Private Nr_Registro_Atual As Long
    ''' <summary>
    ''' Row count of the recordset being processed, used as the divisor for the progress percentage;
    ''' each loop overwrites it, so it only describes the loop currently running.
    ''' </summary>
    Private Nr_Registro As Long


#Region " Configuracao "

    ''' <summary>
    ''' Opens the permission row for this form name and Codigo_Usuario in TbPermissoes and marks the
    ''' title " - SOMENTE LEITURA" when include, delete and alter are all false.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' A client-side cursor is set before the open so the whole result is fetched into
            ' TbPermissoes.
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter uses Me.Name, so the permission rows must be stored under this form's
            ' exact name.
            Dim SQL_String As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL_String)

            SQL_String = String.Empty

            ' Reads the current (first) row; read-only is shown only when all three flags are
            ' false, so any one true flag keeps the normal title.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Takes icons from the image list of frm_Principal; the indices 7, 20 and 9 select by
    ''' position, so reordering that list changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Releases the permission recordset and then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Recalcula_Lancamentos_Contabeis_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' ADO raises an error when Close is called on a recordset that is not open, so the
            ' state is checked first.
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()

            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Recalcula_Lancamentos_Contabeis_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the form setup in order: permissions first, then menu tips, icons, stored form settings
    ''' and the focus helper; any exception stops the remaining steps and goes to Trata_Erros.
    ''' </summary>
    Private Sub frm_Recalcula_Lancamentos_Contabeis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Reads sales invoices whose emission date, compared as a date only, falls between the two
    ''' typed dates, for the typed company and branch codes when given. It then asks for the cost
    ''' split of each CD_LANCAMENTO found. The query is built here from the form fields rather than
    ''' from the argument. An empty result makes no calls.
    ''' </summary>
    private Sub RecalcularDesdobramentoCustoNotaFiscal(filtros as String)

        ' The base clause lets every later clause begin with AND; with no fields filled it selects
        ' every invoice with a positive CD_LANCAMENTO.
        Dim filtroNotas As String = "(CD_LANCAMENTO > 0)"

        ' The date clause is added only when the final date is a date, and it converts
        ' txt_DtInicial as well, so it relies on the Validating handlers having copied a date into
        ' the initial field. The "s" format gives a sortable date and time string, and both sides
        ' are cast to DATE so times of day do not matter.
        If IsDate(txt_DtFinal.Text) Then filtroNotas = filtroNotas & " AND (CONVERT(DATE,DT_EMISSAO) BETWEEN CONVERT(DATE,'" & CDate(txt_DtInicial.Text).ToString("s") & "') AND CONVERT(DATE,'" & CDate(txt_DtFinal.Text).ToString("s") & "'))"
        ' A list typed with semicolons becomes an OR chain: "1;3" gives (CD_EMPRESA = 1 OR
        ' CD_EMPRESA = 3); the outer parentheses keep the OR from escaping the AND chain.
        If Trim(txt_Empresa.Text) <> "" Then filtroNotas = filtroNotas & " AND (CD_EMPRESA = " & Replace(txt_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
        If Trim(txt_Filial.Text) <> "" Then filtroNotas = filtroNotas & " AND (CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"

        ' Returns the matching CD_LANCAMENTO values as a list of Integer, in the order the query
        ' yields them.
        Dim cdLancamentos As List(Of Integer) =
                RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of Integer) _
                    ($"SELECT CD_LANCAMENTO FROM TBL_NOTAS_FATURAMENTO WHERE {filtroNotas}")
        ' Calls Gera_Desdobramento_Custos_Automatico once per code, with the code as the second
        ' argument and zero for the others.
        cdLancamentos.ForEach(Sub(x) Gera_Desdobramento_Custos_Automatico(0,x,0,0,0))

    End Sub

    ''' <summary>
    ''' True when the text holds only digits, semicolons and spaces; Nothing and an empty string
    ''' pass. "1;3" passes, while "1,3" or "1-3" fail on the comma or dash.
    ''' </summary>
    Private Function Codigos_Validos(ByVal Texto As String) As Boolean
        If Texto Is Nothing Then Return True
        For Each Caractere As Char In Texto
            ' Any other character rejects the whole text at once.
            If Not ((Caractere >= "0"c AndAlso Caractere <= "9"c) OrElse Caractere = ";"c OrElse Caractere = " "c) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Runs the whole rebuild for the ticked boxes in a fixed order.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click

        ' X_Contabilizar comes from the system configuration; when it is false nothing is deleted
        ' or rebuilt.
        If Not X_Contabilizar Then
            MsgBox("CONFIGURAÇÕES NÃO PERMITEM CONTABILIZAR LANÇAMENTOS!VERIFIQUE AS CONFIGURAÇÕES PADRÃO DO SISTEMA.[ Menu / Administração / Configurações - Padrão do Sistema]", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Exit Sub
        End If

        ' Both code fields are checked before the confirmation and before any SQL is built,
        ' because their text is spliced into every filter.
        If Not Codigos_Validos(txt_Empresa.Text) OrElse Not Codigos_Validos(txt_Filial.Text) Then
            MsgBox("Códigos de Empresa ou Filial inválidos.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Exit Sub
        End If

        ' Answering No leaves before any DELETE runs.
        If MsgBox("Confirma Operação de Recontabilização?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

        Dim FiltroLancamentosContabil As String

        ' This filter is appended after "(CD_ORIGEM = n) ", so it starts with AND.
        FiltroLancamentosContabil = " AND (CD_LANCAMENTO > 0)"

        ' Compares DT_LANCAMENTO of the existing entries as full DATETIME values; style 102 reads
        ' the yyyy-MM-dd text, and both bounds fall at midnight of their day.
        If IsDate(txt_DtFinal.Text) Then FiltroLancamentosContabil = FiltroLancamentosContabil & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
        ' Same OR chain as elsewhere: "2;5" becomes (CD_EMPRESA = 2 OR CD_EMPRESA = 5).
        If Trim(txt_Empresa.Text) <> "" Then FiltroLancamentosContabil = FiltroLancamentosContabil & " AND (CD_EMPRESA = " & Replace(txt_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
        If Trim(txt_Filial.Text) <> "" Then FiltroLancamentosContabil = FiltroLancamentosContabil & " AND (CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
        ' With the box unchecked, manual entries (flag 1) survive the deletes; with it checked
        ' they are deleted and rebuilt like the rest.
        If Not chk_LimparLancamentosInformadosManualmente.Checked Then
            FiltroLancamentosContabil += " AND (X_CONTABILIZACAO_MANUAL IS NULL OR X_CONTABILIZACAO_MANUAL = 0) "
        End If


        ' Each Recalcula_* method catches its own errors, so a failure inside one is reported and
        ' the next ticked step still runs; only a failing DELETE in this block jumps to the Catch,
        ' which skips the later steps and the success message. Deletes already run stay done.
        Try

            frm_Principal.st_Status.Text = "Limpando Tabela de Lançamento Contábeis."
            Application.DoEvents()

            ' The origin code in each DELETE must match the one the paired method uses in its NOT
            ' IN subquery (8 here), so both change together. The DELETE runs before the rebuild,
            ' so whatever the rebuild writes for this origin is not caught by it.
            If chk_Contas_APagar.Checked = True Then
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 8) " & FiltroLancamentosContabil)
                Call Recalcula_Contas_APagar_Cabecalho()
            End If

            ' Origin 5 pairs with the exclusion in Recalcula_Contas_APagar_Baixas.
            If chk_Contas_APagar_Baixas.Checked = True Then
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 5) " & FiltroLancamentosContabil)
                Call Recalcula_Contas_APagar_Baixas()
            End If


            ' Origin 7 pairs with the exclusion in Recalcula_Contas_AReceber_Cabecalho.
            If chk_Contas_AReceber.Checked = True Then
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 7) " & FiltroLancamentosContabil)
                Call Recalcula_Contas_AReceber_Cabecalho()
            End If

            ' Receivable settlements are spread over two origin codes, 6 and 9, and both are
            ' cleared before the one rebuild, which excludes manual entries of both codes.
            If chk_Contas_AReceber_Baixas.Checked = True Then
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 6) " & FiltroLancamentosContabil)
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 9) " & FiltroLancamentosContabil)
                Call Recalcula_Contas_AReceber_Baixas()
            End If


            ' Origins 2 and 3 are cleared together; entries are rebuilt before exits, and
            ' Recalcula_Tesouraria_LD_Saidas excludes by code 2 while
            ' Recalcula_Tesouraria_LD_Entradas excludes by code 3.
            If chk_Tesouraria_Ld.Checked = True Then
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 2) " & FiltroLancamentosContabil)
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 3) " & FiltroLancamentosContabil)

                Call Recalcula_Tesouraria_LD_Entradas()
                Call Recalcula_Tesouraria_LD_Saidas()
            End If

            ' Origin 4 pairs with the exclusion on CD_TRANSFERENCIA in
            ' Recalcula_Tesouraria_Transferencias.
            If chk_Tesouraria_Transf.Checked = True Then
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 4) " & FiltroLancamentosContabil)
                Call Recalcula_Tesouraria_Transferencias()
            End If

            ' Origin 1 pairs with the exclusion in Recalcula_Notas_Faturamento.
            If chk_Notas_Faturamento.Checked = True Then
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 1) " & FiltroLancamentosContabil)
                Call Recalcula_Notas_Faturamento()
            End If


            ' Origin 30 pairs with the exclusion on CD_ENTRADA in Recalcula_Entradas_Compras.
            If chk_Notas_Entradas.Checked = True Then
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 30) " & FiltroLancamentosContabil)
                Call Recalcula_Entradas_Compras()
            End If

            ' The cost-split table is cleared with the same date, company and branch clauses as
            ' the entries.
            If ckxNotaFiscalDesdobramento.Checked Then

                ' Replace strips the manual-flag clause so it never applies to
                ' TBL_CUSTOS_DESDOBRADOS; when the box is ticked the clause is absent and Replace
                ' changes nothing.
                CnBanco.Execute("DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_ORIGEM =2) " & FiltroLancamentosContabil.Replace("AND (X_CONTABILIZACAO_MANUAL IS NULL OR X_CONTABILIZACAO_MANUAL = 0)",""))
                RecalcularDesdobramentoCustoNotaFiscal(FiltroLancamentosContabil)

            End If


            ' The two enum values make Recalcular_Lancamentos_Contabeis take its other-notes path,
            ' with CD_NOTA as the key in DBO.TBL_NOTAS_EMITIDAS.
            If chk_Outras_Notas.Checked = True Then

                Dim OrigensOutrasNotas As List(Of OrigemDoLancamento) =
                        New List(Of OrigemDoLancamento) _
                            From {OrigemDoLancamento.OutrasNotasEntrada,
                                  OrigemDoLancamento.OutrasNotasSaida}

                ' Codes 31 and 32 are both cleared because each note is later sent to one of the
                ' two, depending on its document type.
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 31) " & FiltroLancamentosContabil)
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 32) " & FiltroLancamentosContabil)
                Call Recalcular_Lancamentos_Contabeis("Outras Notas", "DBO.TBL_NOTAS_EMITIDAS", "CD_NOTA", OrigensOutrasNotas)

            End If


            ' A list holding only the requisition value sends every row of DBO.TBL_REQUISICAO down
            ' the requisition path.
            If chk_Requisicoes.Checked = True Then

                Dim OrigensDeRequisicoes As List(Of OrigemDoLancamento) =
                        New List(Of OrigemDoLancamento) _
                            From {OrigemDoLancamento.RequisicaoDeContabilizacao}

                ' Origin 51 matches the exclusion used for requisitions in
                ' Recalcular_Lancamentos_Contabeis.
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE (CD_ORIGEM = 51) " & FiltroLancamentosContabil)
                Call Recalcular_Lancamentos_Contabeis("Requisições", "DBO.TBL_REQUISICAO", "CD_REQUISICAO", OrigensDeRequisicoes)

            End If

            ' Shown whenever no DELETE failed, even if one of the rebuild methods reported an
            ' error through its own handler.
            MsgBox("Movimentação dos Lançamentos Contábeis Gerado com Sucesso!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds payable-title header entries: it filters TBL_FINANCEIRO_TITULOS_APAGAR by emission
    ''' date, company and branch, and sends each CD_LANCAMENTO to Contabilizacao with origin
    ''' C_APAGAR_CABECALHO.
    ''' </summary>
    Private Sub Recalcula_Contas_APagar_Cabecalho()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - Cabec. Contas a Pagar."
            Application.DoEvents()

            Dim FiltroCntaPagar As String

            ' Columns are qualified with the table name here and in the clauses below.
            FiltroCntaPagar = "(dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO > 0)"

            ' Uses the title's DT_EMISSAO, while the DELETE in btn_Executar_Click used
            ' DT_LANCAMENTO of the entries, so both date fields must hold matching values for the
            ' delete and the rebuild to cover the same rows.
            If IsDate(txt_DtFinal.Text) Then FiltroCntaPagar = FiltroCntaPagar & " AND (dbo.TBL_FINANCEIRO_TITULOS_APAGAR.DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            If Trim(txt_Empresa.Text) <> "" Then FiltroCntaPagar = FiltroCntaPagar & " AND (dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA = " & Replace(txt_Empresa.Text, ";", " OR dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA = ") & ")"
            If Trim(txt_Filial.Text) <> "" Then FiltroCntaPagar = FiltroCntaPagar & " AND (dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL = ") & ")"
            If Not chk_LimparLancamentosInformadosManualmente.Checked Then
                ' Skips titles that already have a manual entry of origin 8, which are the entries
                ' the DELETE left in place, so they are not processed a second time.
                FiltroCntaPagar += " AND TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO NOT IN ( " & _
                                     "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                     "WHERE CD_ORIGEM = 8 AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                   ") "
            End If


            frm_Principal.st_Status.Text = "Aguarde... Recalculando Cabecalho Contas a Pagar."
            Application.DoEvents()

            Dim Tb_Contas_APagar As Recordset = New Recordset
            Dim SQL_String As String

            ' A client-side cursor makes RecordCount return the real number of rows, which the
            ' progress display divides by.
            With Tb_Contas_APagar
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL_String = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE " & FiltroCntaPagar
            ' Opened read-only; the loop only reads keys from it.
            Tb_Contas_APagar.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQL_String = String.Empty

            ' With no rows the loop is skipped, but the status is still reset and the recordset
            ' closed below.
            If Tb_Contas_APagar.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Recalculando Contas a Pagar Cab."
                Application.DoEvents()

                Nr_Registro = Tb_Contas_APagar.RecordCount
                Nr_Registro_Atual = 1

                While Not Tb_Contas_APagar.EOF

                    ' Progress is Nr_Registro_Atual / Nr_Registro as a percentage: row 3 of 8
                    ' gives 37.5, shown by the "Standard" format as 37.50.
                    Me.Text = "Contas a Pagar Cab. - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "Standard") & "% Concluído"

                    txt_Processados.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    ' DoEvents lets the window repaint between rows; the click handler stays on
                    ' the call stack while this runs.
                    Application.DoEvents()

                    ' A new Contabilizacao is built for every title and processed at once; the
                    ' manual checkbox is passed on as the last argument.
                    Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.C_APAGAR_CABECALHO, Tb_Contas_APagar!CD_LANCAMENTO, True, chk_LimparLancamentosInformadosManualmente.Checked).ProcessarLancamento()

                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Tb_Contas_APagar.MoveNext()

                End While

            End If

            ' Clears the progress state in the status bar and releases the recordset on the normal
            ' path.
            frm_Principal.st_Status.Text = "Pronto.."
            Tb_Contas_APagar.Close()
            Tb_Contas_APagar = Nothing

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds entries for payable settlements: it joins each settlement to its title, filters by
    ''' payment date and by the title's company and branch, and processes each row by title,
    ''' installment and item with origin C_APAGAR_BAIXAS.
    ''' </summary>
    Private Sub Recalcula_Contas_APagar_Baixas()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - Baixas Contas a Pagar."
            Application.DoEvents()

            Dim FiltroBxContaPagar As String

            ' Base clause on the parent title table, since the settlement is reached through the
            ' join.
            FiltroBxContaPagar = "(dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO > 0)"

            ' The date range applies to DT_PAGAMENTO of the settlement, not to the title's
            ' emission date.
            If IsDate(txt_DtFinal.Text) Then FiltroBxContaPagar = FiltroBxContaPagar & " AND (dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            If Trim(txt_Empresa.Text) <> "" Then FiltroBxContaPagar = FiltroBxContaPagar & " AND (dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA = " & Replace(txt_Empresa.Text, ";", " OR dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA = ") & ")"
            If Trim(txt_Filial.Text) <> "" Then FiltroBxContaPagar = FiltroBxContaPagar & " AND (dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL = ") & ")"
            If Not chk_LimparLancamentosInformadosManualmente.Checked Then
                ' The settlement's CD_LANCAMENTO equals the title's through the join, so a manual
                ' origin-5 entry on the title excludes all of that title's settlements.
                FiltroBxContaPagar += " AND TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO NOT IN ( " & _
                                      "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                      "WHERE CD_ORIGEM = 5 AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                   ") "
            End If

            frm_Principal.st_Status.Text = "Aguarde... Recalculando Baixas Contas a Pagar."
            Application.DoEvents()

            Dim Tb_Contas_APagar As Recordset = New Recordset
            Dim SQL_String As String

            With Tb_Contas_APagar
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Only CD_LANCAMENTO, NR_PARCELA and CD_ITEM are read in the loop; each title yields
            ' one row per settlement.
            SQL_String = "SELECT TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_TABELA_CONTABIL, dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_ITEM, dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA, dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL " & _
                         "FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS INNER JOIN " & _
                         "dbo.TBL_FINANCEIRO_TITULOS_APAGAR ON dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO " & _
                         "WHERE " & FiltroBxContaPagar

            Tb_Contas_APagar.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQL_String = String.Empty

            If Tb_Contas_APagar.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Recalculando Baixas Contas A Pagar."
                Application.DoEvents()

                Nr_Registro = Tb_Contas_APagar.RecordCount
                Nr_Registro_Atual = 1

                While Not Tb_Contas_APagar.EOF

                    Me.Text = "Contas a Pagar Baixas. - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "Standard") & "% Concluído"

                    txt_Processados.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    Application.DoEvents()

                    ' Unlike the header methods, this passes installment and item instead of the
                    ' two flags, so each settlement row is processed on its own.
                    Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.C_APAGAR_BAIXAS, Tb_Contas_APagar!CD_LANCAMENTO, Tb_Contas_APagar!NR_PARCELA, Tb_Contas_APagar!CD_ITEM).ProcessarLancamento()

                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Tb_Contas_APagar.MoveNext()

                End While

            End If

            frm_Principal.st_Status.Text = "Pronto.."
            Tb_Contas_APagar.Close()
            Tb_Contas_APagar = Nothing

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds receivable-title header entries from TBL_FINANCEIRO_TITULOS_ARECEBER, filtered by
    ''' emission date, company and branch, with origin C_ARECEBER_CABECALHO for each CD_LANCAMENTO.
    ''' </summary>
    Private Sub Recalcula_Contas_AReceber_Cabecalho()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - Cabec. Contas a Receber."
            Application.DoEvents()

            Dim FiltroCntaAReceber As String

            FiltroCntaAReceber = "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO > 0)"

            ' Filters on the title's DT_EMISSAO between the two dates, both taken at midnight.
            If IsDate(txt_DtFinal.Text) Then FiltroCntaAReceber = FiltroCntaAReceber & " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            If Trim(txt_Empresa.Text) <> "" Then FiltroCntaAReceber = FiltroCntaAReceber & " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA = " & Replace(txt_Empresa.Text, ";", " OR dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA = ") & ")"
            If Trim(txt_Filial.Text) <> "" Then FiltroCntaAReceber = FiltroCntaAReceber & " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL = ") & ")"
            If Not chk_LimparLancamentosInformadosManualmente.Checked Then
                ' Excludes titles holding a manual entry of origin 7, matching the entries the
                ' DELETE kept.
                FiltroCntaAReceber += " AND TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO NOT IN ( " & _
                                     "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                     "WHERE CD_ORIGEM = 7 AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                   ") "
            End If


            frm_Principal.st_Status.Text = "Aguarde... Recalculando Cabecalho Contas a Receber."
            Application.DoEvents()

            Dim Tb_Contas_AReceber As Recordset = New Recordset
            Dim SQL_String As String

            With Tb_Contas_AReceber
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL_String = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE " & FiltroCntaAReceber
            Tb_Contas_AReceber.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQL_String = String.Empty

            ' An empty result skips straight to resetting the status and closing.
            If Tb_Contas_AReceber.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Recalculando Contas a Receber Cab."
                Application.DoEvents()

                Nr_Registro = Tb_Contas_AReceber.RecordCount
                Nr_Registro_Atual = 1

                While Not Tb_Contas_AReceber.EOF

                    Me.Text = "Contas a Receber Cab. - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "Standard") & "% Concluído"

                    txt_Processados.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    Application.DoEvents()

                    ' One Contabilizacao per title, with True and the manual checkbox as the final
                    ' arguments.
                    Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.C_ARECEBER_CABECALHO, Tb_Contas_AReceber!CD_LANCAMENTO, True, chk_LimparLancamentosInformadosManualmente.Checked).ProcessarLancamento()

                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Tb_Contas_AReceber.MoveNext()

                End While

            End If

            frm_Principal.st_Status.Text = "Pronto.."
            Tb_Contas_AReceber.Close()
            Tb_Contas_AReceber = Nothing

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds receivable settlement entries: it joins titles to their settlements, filters by
    ''' payment date and the title's company and branch, and picks the origin per row depending on
    ''' whether the title is tied to an invoice.
    ''' </summary>
    Private Sub Recalcula_Contas_AReceber_Baixas()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - Baixas Contas a Receber."
            Application.DoEvents()

            Dim FiltroBxContaAReceber As String

            FiltroBxContaAReceber = "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO > 0)"

            ' The range applies to the settlement's DT_PAGAMENTO.
            If IsDate(txt_DtFinal.Text) Then FiltroBxContaAReceber = FiltroBxContaAReceber & " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            If Trim(txt_Empresa.Text) <> "" Then FiltroBxContaAReceber = FiltroBxContaAReceber & " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA = " & Replace(txt_Empresa.Text, ";", " OR dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA = ") & ")"
            If Trim(txt_Filial.Text) <> "" Then FiltroBxContaAReceber = FiltroBxContaAReceber & " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL = ") & ")"
            If Not chk_LimparLancamentosInformadosManualmente.Checked Then
                ' Two exclusions are added because settlement entries can carry origin 6 or 9;
                ' both test the same title code, since the join equates the settlement and title
                ' CD_LANCAMENTO.
                FiltroBxContaAReceber += " AND TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO NOT IN ( " & _
                                         "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                         "WHERE CD_ORIGEM = 6 AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                       ") "
                FiltroBxContaAReceber += " AND TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO NOT IN ( " & _
                                         "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                         "WHERE CD_ORIGEM = 9 AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                       ") "

            End If

            frm_Principal.st_Status.Text = "Aguarde... Recalculando Baixas Contas a Receber."
            Application.DoEvents()

            Dim Tb_Contas_AReceber As Recordset = New Recordset
            Dim SQL_String As String

            With Tb_Contas_AReceber
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' CD_NOTA_FATURAMENTO comes from the title and decides the origin used in the loop.
            SQL_String = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO, TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_TABELA_CONTABIL, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_ITEM, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL " & _
                              "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                              "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO " & _
                              "WHERE " & FiltroBxContaAReceber

            Tb_Contas_AReceber.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQL_String = String.Empty

            If Tb_Contas_AReceber.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Recalculando Baixas do Contas a Receber."
                Application.DoEvents()

                Nr_Registro = Tb_Contas_AReceber.RecordCount
                Nr_Registro_Atual = 1

                While Not Tb_Contas_AReceber.EOF

                    Me.Text = "Contas a Receber Baixas. - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "Standard") & "% Concluído"

                    txt_Processados.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    Application.DoEvents()

                    ' ADO returns a null column as DBNull, so IsDBNull is the test. A title with
                    ' no invoice is processed as C_ARECEBER_BAIXA_ADIANTAMENTO keyed by the title
                    ' code; otherwise as C_ARECEBER_BAIXA_NOTAFATURAMENTO keyed by the invoice
                    ' code, with installment and item in both cases.
                    If IsDBNull(Tb_Contas_AReceber!CD_NOTA_FATURAMENTO) Then
                        Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.C_ARECEBER_BAIXA_ADIANTAMENTO, Tb_Contas_AReceber!CD_LANCAMENTO, Tb_Contas_AReceber!NR_PARCELA, Tb_Contas_AReceber!CD_ITEM).ProcessarLancamento()
                    Else
                        Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.C_ARECEBER_BAIXA_NOTAFATURAMENTO, Tb_Contas_AReceber!CD_NOTA_FATURAMENTO, Tb_Contas_AReceber!NR_PARCELA, Tb_Contas_AReceber!CD_ITEM).ProcessarLancamento()
                    End If

                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Tb_Contas_AReceber.MoveNext()

                End While

            End If

            frm_Principal.st_Status.Text = "Pronto.."
            Tb_Contas_AReceber.Close()
            Tb_Contas_AReceber = Nothing

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds entries for daily cash-account rows with a positive exit amount, filtered by
    ''' DT_LANCAMENTO, company and branch, using origin C_TESOURARIA_SAIDAS keyed by CD_LANCAMENTO.
    ''' </summary>
    Private Sub Recalcula_Tesouraria_LD_Saidas()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - Tesouraria LD. Saídas."
            Application.DoEvents()

            Dim FiltroTesLDSaida As String

            FiltroTesLDSaida = "(CD_LANCAMENTO > 0)"

            If IsDate(txt_DtFinal.Text) Then FiltroTesLDSaida = FiltroTesLDSaida & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            If Trim(txt_Empresa.Text) <> "" Then FiltroTesLDSaida = FiltroTesLDSaida & " AND (CD_EMPRESA = " & Replace(txt_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            If Trim(txt_Filial.Text) <> "" Then FiltroTesLDSaida = FiltroTesLDSaida & " AND (CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            If Not chk_LimparLancamentosInformadosManualmente.Checked Then
                ' Excludes rows with a manual entry of origin 2, the code this method shares with
                ' the DELETE.
                FiltroTesLDSaida += " AND TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS.CD_LANCAMENTO NOT IN ( " & _
                                    "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                    "WHERE CD_ORIGEM = 2 AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                   ") "
            End If

            frm_Principal.st_Status.Text = "Aguarde... Recalculando Tesouraria LD. Saidas"
            Application.DoEvents()

            Dim Tb_Tesouraria_Saidas As Recordset = New Recordset
            Dim SQL_String As String

            With Tb_Tesouraria_Saidas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The VL_SAIDA condition comes first and the filter follows after AND; a row with both
            ' amounts positive would also be picked by Recalcula_Tesouraria_LD_Entradas.
            SQL_String = "SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (VL_SAIDA > 0) AND " & FiltroTesLDSaida
            Tb_Tesouraria_Saidas.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQL_String = String.Empty

            If Tb_Tesouraria_Saidas.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Recalculando Tesouraria LD. Saidas"
                Application.DoEvents()

                Nr_Registro = Tb_Tesouraria_Saidas.RecordCount
                Nr_Registro_Atual = 1

                While Not Tb_Tesouraria_Saidas.EOF

                    Me.Text = "Tesouraria Ld. Saidas. - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "Standard") & "% Concluído"

                    txt_Processados.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro

                    Application.DoEvents()


                    ' Each exit row gets its own Contabilizacao keyed by CD_LANCAMENTO.
                    Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.C_TESOURARIA_SAIDAS, Tb_Tesouraria_Saidas!CD_LANCAMENTO, True, chk_LimparLancamentosInformadosManualmente.Checked).ProcessarLancamento()

                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Tb_Tesouraria_Saidas.MoveNext()

                End While

            End If

            frm_Principal.st_Status.Text = "Pronto.."
            Tb_Tesouraria_Saidas.Close()
            Tb_Tesouraria_Saidas = Nothing

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the exit method but for rows with a positive entry amount, excluding manual entries
    ''' of origin 3 and using C_TESOURARIA_ENTRADAS.
    ''' </summary>
    Private Sub Recalcula_Tesouraria_LD_Entradas()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - Tesouraria LD. Entradas."
            Application.DoEvents()

            Dim FiltroTesLDEntrada As String

            FiltroTesLDEntrada = "(CD_LANCAMENTO > 0)"

            If IsDate(txt_DtFinal.Text) Then FiltroTesLDEntrada = FiltroTesLDEntrada & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            If Trim(txt_Empresa.Text) <> "" Then FiltroTesLDEntrada = FiltroTesLDEntrada & " AND (CD_EMPRESA = " & Replace(txt_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            If Trim(txt_Filial.Text) <> "" Then FiltroTesLDEntrada = FiltroTesLDEntrada & " AND (CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            If Not chk_LimparLancamentosInformadosManualmente.Checked Then
                FiltroTesLDEntrada += " AND TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS.CD_LANCAMENTO NOT IN ( " & _
                                      "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                      "WHERE CD_ORIGEM = 3 AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                   ") "
            End If

            frm_Principal.st_Status.Text = "Aguarde... Recalculando Tesouraria LD. Entradas"
            Application.DoEvents()

            Dim Tb_Tesouraria_Entradas As Recordset = New Recordset
            Dim SQL_String As String

            With Tb_Tesouraria_Entradas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' VL_ENTRADA > 0 is the only difference in the selection from the exit query.
            SQL_String = "SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (VL_ENTRADA > 0) " & _
                         " AND " & FiltroTesLDEntrada
            Tb_Tesouraria_Entradas.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQL_String = String.Empty

            If Tb_Tesouraria_Entradas.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Recalculando Tesouraria LD. Entradas"
                Application.DoEvents()

                Nr_Registro = Tb_Tesouraria_Entradas.RecordCount
                Nr_Registro_Atual = 1

                While Not Tb_Tesouraria_Entradas.EOF

                    Me.Text = "Tesouraria Ld. Entradas. - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "Standard") & "% Concluído"

                    txt_Processados.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    Application.DoEvents()


                    ' Keyed by CD_LANCAMENTO with the same trailing flags as the other daily-entry
                    ' calls.
                    Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.C_TESOURARIA_ENTRADAS, Tb_Tesouraria_Entradas!CD_LANCAMENTO, True, chk_LimparLancamentosInformadosManualmente.Checked).ProcessarLancamento()

                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Tb_Tesouraria_Entradas.MoveNext()

                End While

            End If

            frm_Principal.st_Status.Text = "Pronto.."
            Tb_Tesouraria_Entradas.Close()
            Tb_Tesouraria_Entradas = Nothing

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds entries for account transfers keyed by CD_TRANSFERENCIA, filtered by transfer date,
    ''' company and the branches of the two accounts involved, using origin
    ''' C_TESOURARIA_TRANFERENCIAS.
    ''' </summary>
    Private Sub Recalcula_Tesouraria_Transferencias()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - Tesouraria Transferências."
            Application.DoEvents()

            Dim FiltroTesTrasf As String

            FiltroTesTrasf = "(CD_TRANSFERENCIA > 0)"

            If IsDate(txt_DtFinal.Text) Then FiltroTesTrasf = FiltroTesTrasf & " AND (DT_TRANSFERENCIA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            ' Here the list becomes an IN clause: "1;3" gives CD_EMPRESA IN (1,3).
            If Trim(txt_Empresa.Text) <> "" Then FiltroTesTrasf = FiltroTesTrasf & " AND (CD_EMPRESA IN (" & Replace(txt_Empresa.Text, ";", ",") & "))"
            ' The subquery returns the branches of the exit and entry accounts that are in the
            ' typed list; a transfer is kept when its own CD_FILIAL is one of them. With "2;4", a
            ' transfer from a branch-2 account matches when its CD_FILIAL is 2.
            If Trim(txt_Filial.Text) <> "" Then FiltroTesTrasf = FiltroTesTrasf & " AND (CD_FILIAL IN (SELECT CD_FILIAL FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE IN(TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS.CD_CONTA_CORRENTE_SAIDA, TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS.CD_CONTA_CORRENTE_ENTRADA) AND CD_FILIAL IN (" & Replace(txt_Filial.Text, ";", ",") & "))) "
            If Not chk_LimparLancamentosInformadosManualmente.Checked Then
                ' The transfer code is compared with CD_LANCAMENTO of manual origin-4 entries, so
                ' those entries store the transfer code in that column.
                FiltroTesTrasf += " AND TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS.CD_TRANSFERENCIA NOT IN ( " & _
                                  "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                  "WHERE CD_ORIGEM = 4 AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                   ") "
            End If

            frm_Principal.st_Status.Text = "Aguarde... Recalculando Tesouraria Transferências."
            Application.DoEvents()

            Dim Tb_Tesouraria_Transferencia As Recordset = New Recordset
            Dim SQL_String As String

            With Tb_Tesouraria_Transferencia
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL_String = "SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE " & FiltroTesTrasf
            Tb_Tesouraria_Transferencia.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQL_String = String.Empty

            If Tb_Tesouraria_Transferencia.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Recalculando Tesouraria Transferências"
                Application.DoEvents()

                Nr_Registro = Tb_Tesouraria_Transferencia.RecordCount
                Nr_Registro_Atual = 1

                While Not Tb_Tesouraria_Transferencia.EOF

                    Me.Text = "Tesouraria Transferências. - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "Standard") & "% Concluído"

                    txt_Processados.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro

                    Application.DoEvents()


                    ' Passes CD_TRANSFERENCIA, not a CD_LANCAMENTO, as the key.
                    Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.C_TESOURARIA_TRANFERENCIAS, Tb_Tesouraria_Transferencia!CD_TRANSFERENCIA, True, chk_LimparLancamentosInformadosManualmente.Checked).ProcessarLancamento()

                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Tb_Tesouraria_Transferencia.MoveNext()

                End While

            End If

            frm_Principal.st_Status.Text = "Pronto.."
            Tb_Tesouraria_Transferencia.Close()
            Tb_Tesouraria_Transferencia = Nothing

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds sales invoice entries for invoices with CD_STATUS = 2 in the date, company and
    ''' branch range, using origin NOTA_DE_SAIDA keyed by CD_LANCAMENTO.
    ''' </summary>
    Private Sub Recalcula_Notas_Faturamento()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - Notas de Venda."
            Application.DoEvents()

            Dim FiltroNtFaturamento As String

            FiltroNtFaturamento = "(CD_LANCAMENTO > 0)"

            ' Filters on the invoice's DT_EMISSAO.
            If IsDate(txt_DtFinal.Text) Then FiltroNtFaturamento = FiltroNtFaturamento & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            If Trim(txt_Empresa.Text) <> "" Then FiltroNtFaturamento = FiltroNtFaturamento & " AND (CD_EMPRESA = " & Replace(txt_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            If Trim(txt_Filial.Text) <> "" Then FiltroNtFaturamento = FiltroNtFaturamento & " AND (CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            If Not chk_LimparLancamentosInformadosManualmente.Checked Then
                ' Skips invoices that already have a manual origin-1 entry.
                FiltroNtFaturamento += " AND TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO NOT IN ( " & _
                                       "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                       "WHERE CD_ORIGEM = 1 AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                   ") "
            End If


            frm_Principal.st_Status.Text = "Aguarde... Recalculando Notas de Venda."
            Application.DoEvents()

            Dim Tb_Notas_Faturamento As Recordset = New Recordset
            Dim SQL_String As String

            With Tb_Notas_Faturamento
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Only three columns are fetched; the loop reads just CD_LANCAMENTO.
            SQL_String = "SELECT CD_LANCAMENTO, CD_FILIAL, CD_TABELA_CONTABIL FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_STATUS = 2) AND " & FiltroNtFaturamento
            Tb_Notas_Faturamento.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQL_String = String.Empty

            If Tb_Notas_Faturamento.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Recalculando Notas de Faturamento"
                Application.DoEvents()

                Nr_Registro = Tb_Notas_Faturamento.RecordCount
                Nr_Registro_Atual = 1

                While Not Tb_Notas_Faturamento.EOF

                    Me.Text = "Notas de Faturamento. - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "Standard") & "% Concluído"

                    txt_Processados.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    Application.DoEvents()


                    ' One Contabilizacao per selected invoice.
                    Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.NOTA_DE_SAIDA, Tb_Notas_Faturamento!CD_LANCAMENTO, True, chk_LimparLancamentosInformadosManualmente.Checked).ProcessarLancamento()
                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Tb_Notas_Faturamento.MoveNext()

                End While

            End If

            frm_Principal.st_Status.Text = "Pronto.."
            Tb_Notas_Faturamento.Close()
            Tb_Notas_Faturamento = Nothing

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds purchase entry-note entries from TBL_COMPRAS_NOTAFISCAL_ENTRADA, filtered by entry
    ''' date, company and branch, using origin NOTAS_ENTRADA keyed by CD_ENTRADA.
    ''' </summary>
    Private Sub Recalcula_Entradas_Compras()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - Notas de Entrada."
            Application.DoEvents()

            Dim FiltroNtEntrada As String

            FiltroNtEntrada = "(CD_ENTRADA > 0)"

            ' The date range applies to DT_ENTRADA.
            If IsDate(txt_DtFinal.Text) Then FiltroNtEntrada = FiltroNtEntrada & " AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            ' Company and branch lists become IN clauses, for example "1;3" gives IN (1,3).
            If Trim(txt_Empresa.Text) <> "" Then FiltroNtEntrada = FiltroNtEntrada & " AND (CD_EMPRESA IN (" & Replace(txt_Empresa.Text, ";", ",") & "))"
            If Trim(txt_Filial.Text) <> "" Then FiltroNtEntrada = FiltroNtEntrada & " AND (CD_FILIAL IN (" & Replace(txt_Filial.Text, ";", ",") & "))"
            If Not chk_LimparLancamentosInformadosManualmente.Checked Then
                ' Compares CD_ENTRADA with manual origin-30 entries, so those entries store the
                ' entry code as CD_LANCAMENTO.
                FiltroNtEntrada += " AND TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA NOT IN ( " & _
                                       "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                       "WHERE CD_ORIGEM = 30 AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                   ") "
            End If


            frm_Principal.st_Status.Text = "Aguarde... Recalculando Notas de Entrada."
            Application.DoEvents()

            Dim Tb_Notas_Entradas As Recordset = New Recordset
            Dim SQL_String As String

            With Tb_Notas_Entradas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL_String = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE " & FiltroNtEntrada
            Tb_Notas_Entradas.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQL_String = String.Empty

            If Tb_Notas_Entradas.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Recalculando Notas de Entrada."
                Application.DoEvents()

                Nr_Registro = Tb_Notas_Entradas.RecordCount
                Nr_Registro_Atual = 1

                While Not Tb_Notas_Entradas.EOF

                    Me.Text = "Notas de Entrada. - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "Standard") & "% Concluído"

                    txt_Processados.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    Application.DoEvents()

                    ' Keyed by CD_ENTRADA.
                    Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.NOTAS_ENTRADA, Tb_Notas_Entradas!CD_ENTRADA, True, chk_LimparLancamentosInformadosManualmente.Checked).ProcessarLancamento()
                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Tb_Notas_Entradas.MoveNext()

                End While

            End If

            frm_Principal.st_Status.Text = "Pronto.."
            Tb_Notas_Entradas.Close()
            Tb_Notas_Entradas = Nothing

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Eventos do Mapa de Campos do Formulário"
    ' Data Inicial
    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtInicial.GotFocus
        ' Shows the field hint through ComFocus when the initial date gets focus.
        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Replaces the typed character with the one whose code Numeros returns for it.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Keeps the two dates paired: a valid initial date fills an empty or invalid final date, and
    ''' clearing the initial date clears the final date too, which turns off every date filter
    ''' because they all test txt_DtFinal.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtInicial.Validating
        Try

            If Trim(txt_DtInicial.Text) <> "" Then
                ' When Format_Data rejects the text, Cancel keeps focus in the field.
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' Copying the date gives a one-day range when only the initial date is typed.
                If Not IsDate(txt_DtFinal.Text) Then txt_DtFinal.Text = txt_DtInicial.Text

            Else
                txt_DtFinal.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Format_Data runs on the initial date again once the final date may have been filled.
            If Trim(txt_DtInicial.Text) <> "" Then
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Data Final
    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtFinal.GotFocus
        ' Hint for the final date field.
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub
    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub
    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        ' Same key filter as the initial date.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Mirror of the initial-date handler: a valid final date fills an invalid initial date. A
    ''' blank final date leaves the initial one as typed, but the date filters are still skipped
    ''' because they test txt_DtFinal.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtFinal.Validating
        Try

            If Trim(txt_DtFinal.Text) <> "" Then
                ' An invalid final date cancels validation and keeps focus here.
                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then e.Cancel = True : Exit Sub
                If Not IsDate(txt_DtInicial.Text) Then txt_DtInicial.Text = txt_DtFinal.Text
            Else
                txt_DtFinal.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_DtFinal.Text) <> "" Then
                ' This check runs Format_Data on txt_DtInicial, which may have just been copied
                ' from the final date.
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then e.Cancel = True
            End If


        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Cód. Empresa
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Empresa.GotFocus
        ' Hint for the company code; the last argument is 1 here, where the date fields pass 0.
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub
    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Same key filter as the date fields.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The search key held in Cd_Campo_Pesq opens the company search, as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)
        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a single numeric company code and shows its description, keeping focus when no
    ''' company has that code. A list such as "1;3" is not numeric, so it clears the description and
    ''' is accepted without a lookup.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Empresa.Validating
        Try

            ' Validation stops when the text equals txt_DescCampo.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim Tb_Empresa As New Recordset
                Dim SQL_String As String

                With Tb_Empresa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The lookup runs only for numeric text, which is placed straight into the query.
                SQL_String = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                Tb_Empresa.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                SQL_String = String.Empty

                ' No row means an unknown code: the error icon is shown and Cancel keeps focus.
                If Tb_Empresa.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else : lbl_Empresa.Text = Tb_Empresa.Fields("DS_EMPRESA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If

                Tb_Empresa.Close()
                Tb_Empresa = Nothing

            Else
                ' Non-numeric or empty text clears the label and the error icon.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Empresa.Click
        Try
            ' Records this form's name in frm_Nome before Centra_Pesquisa opens frm_PesqEmpresa.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Cód. Filial
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Filial.GotFocus
        ' Hint for the branch code.
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The same search key opens the branch search.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a single numeric branch code and shows its description, keeping focus when it is
    ''' not found; lists and empty text clear the label instead.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Filial.Validating
        Try

            ' Validation stops when the text equals txt_DescCampo.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            '----------------------------------- CONSISTÊNCIA DE EDIÇÃO -------------------------------------------

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Tb_Filial As New Recordset, SQL_String As String
                With Tb_Filial
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The branch is looked up under the company typed in txt_Empresa when it is a
                ' single code, and under Codigo_Empresa otherwise.
                SQL_String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & If(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, CStr(Codigo_Empresa))
                Tb_Filial.Open(SQL_String, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                SQL_String = String.Empty

                ' Zero rows under the chosen company marks the field and keeps focus.
                If Tb_Filial.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else : lbl_Filial.Text = Tb_Filial.Fields("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If

                Tb_Filial.Close()
                Tb_Filial = Nothing

            Else
                ' Non-numeric text clears the label and the error icon.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Filial.Click
        Try
            ' Sets frm_Nome to this form before opening frm_PesqFilial.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds entries for a table keyed by Campo, taking rows with CD_STATUS other than 4 in the
    ''' date, company and branch range. The Origens list chooses both the manual-entry exclusion and
    ''' how each row is processed: requisitions, or other notes split by document type.
    ''' </summary>
    Private Sub Recalcular_Lancamentos_Contabeis(
        ByVal DescricaoDaOrigem As String,
        ByVal Tabela As String,
        ByVal Campo As String,
        ByVal Origens As List(Of OrigemDoLancamento))

        ' Declared outside Try so the Finally block can close it on every path.
        Dim TbCont As New Recordset
        Dim filtroComplementar As String = String.Empty
        ' Base clause on the key column: Campo "CD_NOTA" gives "(CD_NOTA > 0)".
        Dim filtroCampoSelect As String = "(" & Campo & " > 0)"

        Try

            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - " & DescricaoDaOrigem
            Application.DoEvents()

            ' Every table sent here is filtered on DT_EMISSAO.
            If IsDate(txt_DtFinal.Text) Then filtroCampoSelect = filtroCampoSelect & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            If Trim(txt_Empresa.Text) <> "" Then filtroCampoSelect = filtroCampoSelect & " AND (CD_EMPRESA = " & Replace(txt_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            If Trim(txt_Filial.Text) <> "" Then filtroCampoSelect = filtroCampoSelect & " AND (CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            If Not chk_LimparLancamentosInformadosManualmente.Checked Then
                ' The exclusion column is fixed by the origin list, not taken from Campo: other
                ' notes use CD_NOTA with origins 31 and 32, and any other list uses CD_REQUISICAO
                ' with origin 51.
                If Origens.Contains(OrigemDoLancamento.OutrasNotasEntrada) Or Origens.Contains(OrigemDoLancamento.OutrasNotasSaida) Then
                    filtroCampoSelect += " AND CD_NOTA NOT IN ( " & _
                                        "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                                        "WHERE CD_ORIGEM IN (31, 32) AND X_CONTABILIZACAO_MANUAL = 1 " & _
                                    ") "
                Else
                    filtroCampoSelect += " AND CD_REQUISICAO NOT IN ( " & _
                        "SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB " & _
                        "WHERE CD_ORIGEM IN (51) AND X_CONTABILIZACAO_MANUAL = 1 " & _
                    ") "

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Recalculando " & DescricaoDaOrigem
            Application.DoEvents()

            ' Client-side cursor so RecordCount is exact for the progress display.
            With TbCont
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Builds, for example, "SELECT * FROM DBO.TBL_REQUISICAO WHERE (CD_REQUISICAO > 0) ...
            ' AND CD_STATUS <> 4", leaving out rows with status 4.
            filtroComplementar = String.Format("SELECT * FROM {0} WHERE {1} AND CD_STATUS <> 4 ", Tabela, filtroCampoSelect)
            TbCont.Open(filtroComplementar, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            filtroComplementar = String.Empty

            If TbCont.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Recalculando " & DescricaoDaOrigem
                Application.DoEvents()

                Nr_Registro = TbCont.RecordCount
                Nr_Registro_Atual = 1

                While Not TbCont.EOF

                    ' The title shows DescricaoDaOrigem with the percentage, as in the other
                    ' loops.
                    Me.Text = DescricaoDaOrigem & " - " & Format(((Nr_Registro_Atual / Nr_Registro) * 100), "Standard") & "% Concluído"

                    txt_Processados.Text = "Registro: " & Nr_Registro_Atual & " de " & Nr_Registro
                    Application.DoEvents()

                    ' Requisitions are tested first, so a list holding both kinds would treat
                    ' every row as a requisition; a list with neither kind walks the rows without
                    ' processing any.
                    If Origens.Where(Function(o) o = OrigemDoLancamento.RequisicaoDeContabilizacao).Count() > 0 Then ' Contabiliza requisições
                        Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.REQUISICOES, TbCont!CD_REQUISICAO, True, chk_LimparLancamentosInformadosManualmente.Checked).ProcessarLancamento()
                    ElseIf Origens.Where(Function(o) o = OrigemDoLancamento.OutrasNotasEntrada OrElse o = OrigemDoLancamento.OutrasNotasSaida).Count() > 0 Then ' Contabiliza outras notas
                        ' Reads CD_OPERACAO of the row's document type from TBL_TIPO_DOCUMENTOS; a
                        ' trimmed value of "1" sends the note as OUTRAS_NOTAS_ENTRADA and any
                        ' other value, blank included, as OUTRAS_NOTAS_SAIDA.
                        If Trim(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_OPERACAO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & TbCont!CD_TIPODOCUMENTO, "", "")) = "1" Then
                            Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.OUTRAS_NOTAS_ENTRADA, TbCont!CD_NOTA, True, chk_LimparLancamentosInformadosManualmente.Checked).ProcessarLancamento()
                        Else : Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.OUTRAS_NOTAS_SAIDA, TbCont!CD_NOTA, True, chk_LimparLancamentosInformadosManualmente.Checked).ProcessarLancamento()
                        End If
                    End If


                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    TbCont.MoveNext()

                End While

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception : Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

            ' Finally runs on success and on error, so the recordset is closed by Fechar_Recordset
            ' either way.
            Fechar_Recordset(TbCont)
            TbCont = Nothing

        End Try


    End Sub

End Class
