' Loads the notes offered for collective printing into the grid and decides whether the chosen
' series is handled as NF-e or NFS-e. Verifica_Serie_NF sets the shared X_Serie_NFSE and
' X_Serie_NFE flags. Carrega_Grid_Notas reads those flags to choose status conditions and query
' shape. It builds one filter for SEL_NOTAS_FATURAMENTO and one for SEL_NOTAS_EMITIDAS from the
' search fields, then binds the result through Ds_Nota and Bs_Nota. Converte_Codigo and
' Monta_Filtro_Codigos turn typed codes into numeric SQL conditions. They throw on bad input, and
' that exception ends in Carrega_Grid_Notas's handler.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.[Shared]
Imports SummaryDataGrid
Imports nMivorio.Bibliotecas
Imports Mivorio.Empresaria.DBO
Imports System.Management
Imports nMivorio.ServicosBancarios
Imports ADODB
Imports Microsoft.VisualBasic.FileIO
Imports Mivorio.Empresarial.Bibliotecas
Imports WindowsFormsIntegration

Partial Public Class frm_Impressao_Coletiva_Notas_Fiscais
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    ''' <summary>
    ''' Each button image is taken by a fixed position in the main form's shared image list, so
    ''' inserting or reordering images there changes these buttons.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            ' The navigator gets the whole list so its own items can pick images by index.
            Me.nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            Me.btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            Me.btn_Abrir.Image = frm_Principal.img_Menus.Images(78)
            Me.btn_Email.Image = frm_Principal.img_Menus.Images(153)

        Catch ex As Exception
            ' Errors are reported with the running method's name, read by reflection, so the
            ' message stays correct if the method is renamed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets X_Serie_NFSE and X_Serie_NFE from the species recorded for the typed series in the
    ''' current company and branch, and reads only active series.
    ''' </summary>
    Private Sub Verifica_Serie_NF()

        Try
            ' A non-numeric or blank series skips the database and is treated as NF-e, the same
            ' default used when no active series matches.
            If Not IsNumeric(Me.txt_SerieNF.Text) Then
                X_Serie_NFSE = False
                X_Serie_NFE = True
            Else
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Verificando Série NF."
                System.Windows.Forms.Application.DoEvents()

                Dim rsConsulta As New ADODB.Recordset
                Dim wSql As String = ""

                With rsConsulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is needed so RecordCount below returns the real row
                    ' count; a server-side cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The series text is concatenated straight into the SQL, which relies on the
                ' IsNumeric check above.
                wSql = "SELECT DS_ESPECIE_NF" & _
                       " FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS" & _
                       " WHERE CD_SERIE = " & Me.txt_SerieNF.Text & _
                       " AND CD_FILIAL = " & Codigo_Filial & _
                       " AND CD_EMPRESA = " & Codigo_Empresa & _
                       " AND X_ATIVO = 1"


                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConsulta, wSql)

                wSql = String.Empty

                ' Only the first row's species is read. "NFSE" gives NFSE True and NFE False,
                ' "NFE" gives the reverse, and any other value or NULL leaves both False.
                If rsConsulta.RecordCount > 0 Then

                    If Not IsDBNull(rsConsulta.Fields("DS_ESPECIE_NF").Value) Then
                        If rsConsulta.Fields("DS_ESPECIE_NF").Value = "NFSE" Then
                            X_Serie_NFSE = True
                        Else
                            X_Serie_NFSE = False
                        End If
                    Else
                        X_Serie_NFSE = False
                    End If

                    If Not IsDBNull(rsConsulta.Fields("DS_ESPECIE_NF").Value) Then
                        If rsConsulta.Fields("DS_ESPECIE_NF").Value = "NFE" Then
                            X_Serie_NFE = True
                        Else
                            X_Serie_NFE = False
                        End If
                    Else
                        X_Serie_NFE = False
                    End If

                Else
                    ' Missing or inactive series fall back to NF-e.
                    X_Serie_NFSE = False
                    X_Serie_NFE = True
                End If

                rsConsulta.Close()
                rsConsulta = Nothing
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The X_Serie_NFSE and X_Serie_NFE flags tested below are the ones left by the last
    ''' Verifica_Serie_NF call. This method refreshes them before building the filters, and again at the end.
    ''' </summary>
    Private Sub Carrega_Grid_Notas()

        ' Records whether Loading_Inicia ran, so the Catch block closes the loading indicator only
        ' when it was opened.
        Dim wCarregando As Boolean = False

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Notas Fiscais."
            System.Windows.Forms.Application.DoEvents()

            Formata_Campos()

            '-- Carrega Grid de Visualização
            If Not IsNumeric(Me.txt_SerieNF.Text) Then
                ' The series is mandatory because both the NF-e/NFS-e decision and the CD_SERIE_NF
                ' filter depend on it.
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Valida ErrorProvider
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' This exit happens before Loading_Inicia, so no loading indicator is left open.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)
            wCarregando = True

            ' The flags must be refreshed here because every filter and query choice below reads
            ' them.
            Call Verifica_Serie_NF()

            ' wFiltroNfF filters the billing view (origin NFV), and wFiltroNfO filters the
            ' issued-notes view (origin NFO).
            Dim wFiltroNfF As String = ""
            Dim wFiltroNfO As String = ""

            ' Resets the NF-e failure array to a single element before a new load.
            ReDim Vetor_Falha_NFe(0)

            ' The failure-button column starts hidden for each new search.
            dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = False

            ' Three modes follow. NF-e keeps authorized notes (status 2 with return 100), neither
            ' flag keeps notes not yet authorized, and NFS-e keeps status 2 with NFS-e status 4.
            If X_Serie_NFSE = False Then

                If X_Serie_NFE = True Then
                    wFiltroNfF = "(CD_LANCAMENTO > 0) AND (VL_TOTAL > 0) AND (CD_STATUS = 2 AND CD_STATUS_NFE_RETORNO = 100)"
                    ' Index 1 of cmb_Nome_Arquivos drops the VL_TOTAL > 0 condition for issued
                    ' notes only; any other index inserts it through {0}.
                    wFiltroNfO = String.Format("(CD_NOTA > 0) {0} AND (CD_STATUS = 2 AND CD_STATUS_NFE_RETORNO = 100)", If(cmb_Nome_Arquivos.SelectedIndex = 1, String.Empty, " AND VL_TOTAL > 0 "))

                Else
                    ' SQL evaluates AND before OR, so this reads as CD_STATUS = 1, or (CD_STATUS =
                    ' 2 and return IS NULL), or return <> 100.
                    wFiltroNfF = "(CD_LANCAMENTO > 0) AND (VL_TOTAL > 0) AND (CD_STATUS = 1 OR CD_STATUS = 2 AND CD_STATUS_NFE_RETORNO IS NULL OR CD_STATUS_NFE_RETORNO <> 100)"
                    wFiltroNfO = String.Format("(CD_NOTA > 0) {0} AND (CD_STATUS = 1 OR CD_STATUS = 2 AND CD_STATUS_NFE_RETORNO IS NULL OR CD_STATUS_NFE_RETORNO <> 100)", If(cmb_Nome_Arquivos.SelectedIndex = 1, String.Empty, " AND VL_TOTAL > 0 "))
                End If
            Else
                ' wFiltroNfO stays empty in NFS-e mode because the NFS-e query below reads only
                ' the billing view.
                wFiltroNfF = "(CD_LANCAMENTO > 0) AND (VL_TOTAL > 0) AND (CD_STATUS = 2 AND CD_STATUS_NFSE = 4)"
            End If

            ' The filter is added only when the final date parses. A blank or invalid initial date
            ' leaves the range open at the start. Dates are written as yyyy-MM-dd so the literal
            ' does not depend on the workstation culture.
            If IsDate(Me.txt_DtEmissao_Final.Text) Then
                If IsDate(Me.txt_DtEmissao_Inicial.Text) Then
                    wFiltroNfF = wFiltroNfF & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
                    wFiltroNfO = wFiltroNfO & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
                Else
                    ' With only a final date, just the upper bound is applied.
                    wFiltroNfF = wFiltroNfF & " AND (DT_EMISSAO <= CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
                    wFiltroNfO = wFiltroNfO & " AND (DT_EMISSAO <= CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
                End If
            End If

            ' The document range needs both ends. It filters NR_DOCUMENTO in the billing view but
            ' CD_NOTA in the issued view. A non-integer value raises FormatException from
            ' Converte_Codigo.
            If Trim(Me.txt_Doc_Inicial.Text) <> "" And Trim(Me.txt_Doc_Final.Text) <> "" Then
                wFiltroNfF = wFiltroNfF & " AND ((NR_DOCUMENTO >= " & Converte_Codigo(Me.txt_Doc_Inicial.Text) & ") AND (NR_DOCUMENTO <= " & Converte_Codigo(Me.txt_Doc_Final.Text) & "))"
                wFiltroNfO = wFiltroNfO & "  AND ((CD_NOTA >= " & Converte_Codigo(Me.txt_Doc_Inicial.Text) & ") AND (CD_NOTA <= " & Converte_Codigo(Me.txt_Doc_Final.Text) & "))"
            End If

            ' CDbl formats with the workstation culture, so a decimal comma is swapped for a dot
            ' for SQL; for example, 1500,75 becomes 1500.75. A final value of zero skips the
            ' range.
            If CDbl(Me.txt_VlFinal.Text) > 0 Then
                wFiltroNfF = wFiltroNfF & " AND (VL_TOTAL BETWEEN " & Replace(CDbl(Me.txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(Me.txt_VlFinal.Text), ",", ".") & ")"
                wFiltroNfO = wFiltroNfO & " AND (VL_TOTAL BETWEEN " & Replace(CDbl(Me.txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(Me.txt_VlFinal.Text), ",", ".") & ")"
            End If

            ' The company filter is always applied, whatever else is blank.
            wFiltroNfF = wFiltroNfF & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            wFiltroNfO = wFiltroNfO & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"

            If Trim(Me.txt_Filial.Text) <> "" Then
                ' Each code filter is wrapped in parentheses so the ORs from Monta_Filtro_Codigos
                ' stay inside their own AND term.
                wFiltroNfF = wFiltroNfF & " AND (" & Monta_Filtro_Codigos("CD_FILIAL", Me.txt_Filial.Text) & ")"
                wFiltroNfO = wFiltroNfO & " AND (" & Monta_Filtro_Codigos("CD_FILIAL", Me.txt_Filial.Text) & ")"
            End If

            If Trim(Me.txt_Entidade.Text) <> "" Then
                ' The same codes match CD_CLIENTE in the billing view and CD_ENTIDADE in the
                ' issued view.
                wFiltroNfF = wFiltroNfF & " AND (" & Monta_Filtro_Codigos("CD_CLIENTE", Me.txt_Entidade.Text) & ")"
                wFiltroNfO = wFiltroNfO & " AND (" & Monta_Filtro_Codigos("CD_ENTIDADE", Me.txt_Entidade.Text) & ")"
            End If

            If Trim(Me.txt_FrPagto.Text) <> "" Then
                wFiltroNfF = wFiltroNfF & " AND (" & Monta_Filtro_Codigos("CD_FORMA_PAGAMENTO", Me.txt_FrPagto.Text) & ")"
                wFiltroNfO = wFiltroNfO & " AND (" & Monta_Filtro_Codigos("CD_FORMA_PAGAMENTO", Me.txt_FrPagto.Text) & ")"
            End If

            If Trim(Me.txt_Carteira.Text) <> "" Then
                wFiltroNfF = wFiltroNfF & " AND (" & Monta_Filtro_Codigos("CD_CARTEIRA", Me.txt_Carteira.Text) & ")"
                wFiltroNfO = wFiltroNfO & " AND (" & Monta_Filtro_Codigos("CD_CARTEIRA", Me.txt_Carteira.Text) & ")"
            End If

            If Trim(Me.txt_SerieNF.Text) <> "" Then
                wFiltroNfF = wFiltroNfF & " AND (" & Monta_Filtro_Codigos("CD_SERIE_NF", Me.txt_SerieNF.Text) & ")"
                wFiltroNfO = wFiltroNfO & " AND (" & Monta_Filtro_Codigos("CD_SERIE_NF", Me.txt_SerieNF.Text) & ")"
            End If

            If Trim(Me.txt_Vendedor.Text) <> "" Then
                wFiltroNfF = wFiltroNfF & " AND (" & Monta_Filtro_Codigos("CD_VENDEDOR", Me.txt_Vendedor.Text) & ")"
                wFiltroNfO = wFiltroNfO & " AND (" & Monta_Filtro_Codigos("CD_VENDEDOR", Me.txt_Vendedor.Text) & ")"
            End If

            If Trim(Me.txt_Regiao.Text) <> "" Then
                wFiltroNfF = wFiltroNfF & " AND (" & Monta_Filtro_Codigos("CD_REGIAO", Me.txt_Regiao.Text) & ")"
                wFiltroNfO = wFiltroNfO & " AND (" & Monta_Filtro_Codigos("CD_REGIAO", Me.txt_Regiao.Text) & ")"
            End If

            If Trim(Me.txt_TipoDoc.Text) <> "" Then
                ' Document type exists only as an issued-notes filter.
                wFiltroNfO = wFiltroNfO & " AND (" & Monta_Filtro_Codigos("CD_TIPODOCUMENTO", Me.txt_TipoDoc.Text) & ")"
            End If

            Dim wOpc As Integer
            wOpc = Me.cmb_Nome_Arquivos.SelectedIndex

            ' Index 0 replaces the issued filter with a match on key -1. Indexes 1 to 3 do that to
            ' the billing filter instead, and 2 and 3 also narrow issued notes to CD_OPERACAO 2 or
            ' 1. Index 4 and any other value keep both filters as built. In NFS-e mode only the
            ' billing query runs, so indexes 1 to 3 reduce it to key -1.
            Select Case wOpc
                Case 0
                    wFiltroNfO = "(CD_NOTA = -1)"
                Case 1
                    wFiltroNfF = "(CD_LANCAMENTO = -1)"
                Case 2
                    wFiltroNfF = "(CD_LANCAMENTO = -1)"
                    wFiltroNfO = wFiltroNfO & " AND (CD_OPERACAO = 2)"
                Case 3
                    wFiltroNfF = "(CD_LANCAMENTO = -1)"
                    wFiltroNfO = wFiltroNfO & " AND (CD_OPERACAO = 1)"
                Case 4
            End Select

            Dim rsNotaF As New ADODB.Recordset
            Dim wSQL As String = ""

            ' Clears the dataset so rows from the previous search are not merged with the new
            ' ones.
            Call Ds_Nota.Clear()

            If X_Serie_NFSE = False Then
                ' Both halves of the UNION ALL must return the same columns in the same order.
                ' Issued notes lack NFS-e data, so they supply constant 0 and '' and rename their
                ' entity columns to the client names. ORDER BY sorts the combined result.
                wSQL = "SELECT CD_LANCAMENTO, " & _
                       "       CD_FILIAL, " & _
                       "       CD_EMPRESA, " & _
                       "       CD_CARTEIRA, " & _
                       "       DS_ESPECIE_NF, " & _
                       "       'NFV' AS DS_ORIGEM_NF, " & _
                       "       CD_SERIE_NF, " & _
                       "       DS_CARTEIRA, " & _
                       "       CD_FORMA_PAGAMENTO, " & _
                       "       DS_FORMA_PAGAMENTO, " & _
                       "       NR_CHAVE_NFE, " & _
                       "       0 AS X_IMPRIMIR, " & _
                       "       CD_STATUS_NFSE, " & _
                       "       ISNULL(CD_STATUS_NFE_RETORNO, '') AS CD_STATUS_NFE_RETORNO, " & _
                       "       DS_STATUS_NFE_RETORNO, " & _
                       "       NR_DOCUMENTO, " & _
                       "       DT_EMISSAO, " & _
                       "       CD_CLIENTE, " & _
                       "       DS_CLIENTE, " & _
                       "       VL_TOTAL, " & _
                       "       'Falha NF-e' AS BTN_VISUALIZAR_FALHA_VALIDACAO , " & _
                       "       NR_LOTE_NFSE  " & _
                       "  FROM DBO.SEL_NOTAS_FATURAMENTO" & _
                       " WHERE (" & wFiltroNfF & ")" & _
                       " UNION ALL" & _
                       " SELECT CD_NOTA AS CD_LANCAMENTO, " & _
                       "        CD_FILIAL, " & _
                       "        CD_EMPRESA, " & _
                       "        CD_CARTEIRA, " & _
                       "        DS_ESPECIE_NF, " & _
                       "        'NFO' AS DS_ORIGEM_NF, " & _
                       "        CD_SERIE_NF, " & _
                       "        DS_CARTEIRA, " & _
                       "        CD_FORMA_PAGAMENTO, " & _
                       "        DS_FORMA_PAGAMENTO, " & _
                       "        NR_CHAVE_NFE, " & _
                       "        0 AS X_IMPRIMIR, " & _
                       "        0 AS CD_STATUS_NFSE, " & _
                       "        ISNULL(CD_STATUS_NFE_RETORNO, '') AS CD_STATUS_NFE_RETORNO, " & _
                       "        DS_STATUS_NFE_RETORNO, " & _
                       "        NR_DOCUMENTO, " & _
                       "        DT_EMISSAO, " & _
                       "        CD_ENTIDADE AS CD_CLIENTE, " & _
                       "        DS_ENTIDADE AS DS_CLIENTE, " & _
                       "        VL_TOTAL, " & _
                       "        'Falha NF-e' AS BTN_VISUALIZAR_FALHA_VALIDACAO ," & _
                       "        '' AS NR_LOTE_NFSE " & _
                       "  FROM DBO.SEL_NOTAS_EMITIDAS    WHERE (" & wFiltroNfO & ")" & _
                       " ORDER BY DT_EMISSAO DESC"

            Else
                ' Shows the NFS-e verification text when present, otherwise the NF-e return text.
                ' X_Serie_NFSE is True in this branch, so the button caption is always 'Falha
                ' NFS-e'.
                wSQL = "SELECT CD_LANCAMENTO, " & _
                        "       CD_FILIAL, " & _
                        "       CD_EMPRESA, " & _
                        "       CD_CARTEIRA, " & _
                        "       DS_ESPECIE_NF, " & _
                        "       'NFV' AS DS_ORIGEM_NF, " & _
                        "       CD_SERIE_NF, " & _
                        "       DS_CARTEIRA, " & _
                        "       CD_FORMA_PAGAMENTO, " & _
                        "       DS_FORMA_PAGAMENTO, " & _
                        "       NR_CHAVE_NFE, " & _
                        "       0 AS X_IMPRIMIR, " & _
                        "       ISNULL(CD_STATUS_NFSE, 0) AS CD_STATUS_NFSE, " & _
                        "       ISNULL(CD_STATUS_NFE_RETORNO, '') AS CD_STATUS_NFE_RETORNO, " & _
                       "        CASE WHEN DS_VERIFICACAO_NFSE IS NULL THEN" & _
                       "                    DS_STATUS_NFE_RETORNO" & _
                       "             ELSE" & _
                       "                    DS_VERIFICACAO_NFSE" & _
                       "        END AS DS_STATUS_NFE_RETORNO," & _
                        "       NR_DOCUMENTO, " & _
                        "       DT_EMISSAO, " & _
                        "       CD_CLIENTE, " & _
                        "       DS_CLIENTE, " & _
                        "       VL_TOTAL, " & _
                        "       " & IIf(Not X_Serie_NFSE, "'Falha NF-e'", "'Falha NFS-e'") & " AS BTN_VISUALIZAR_FALHA_VALIDACAO, " & _
                        "       NR_LOTE_NFSE  " & _
                        "  FROM DBO.SEL_NOTAS_FATURAMENTO" & _
                        " WHERE (" & wFiltroNfF & ")" & _
                        " ORDER BY DT_EMISSAO DESC"

            End If

            ' Both query shapes load into a table named SEL_NOTAS_FATURAMENTO, which the binding
            ' below depends on.
            Call Set_Data_Pesquisa(wSQL, Ds_Nota, "SEL_NOTAS_FATURAMENTO", 0)

            ' DataSource must be set before DataMember names a table of that dataset.
            Me.Bs_Nota.DataSource = Ds_Nota
            Me.Bs_Nota.DataMember = Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").TableName

            ' Navigator and grid share one BindingSource, so they move and filter together.
            Me.nav_Bar.BindingSource = Bs_Nota

            Me.dgv_Nota.DataSource = Bs_Nota

            ' Return code 101 is hidden on the client side only; those rows stay in Ds_Nota.
            Bs_Nota.Filter = "CD_STATUS_NFE_RETORNO <> 101"

            ' Blanks the failure-button caption on each row the grid shows after the filter above.
            For I As Integer = 0 To dgv_Nota.RowCount - 1
                Me.dgv_Nota.Rows(I).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = ""
            Next

            Call Loading_Fim(False)
            ' Refreshes the flags again after loading, as the summary above notes.
            Call Verifica_Serie_NF()

            wSQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Closes the indicator only if it was opened, then reports the error. A
            ' FormatException from a typed code also ends here.
            If wCarregando Then Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the trimmed text re-emitted as a plain integer, so only digits and an optional
    ''' leading minus reach the SQL. For example, " 42 " gives "42".
    ''' </summary>
    Private Function Converte_Codigo(ByVal wValor As String) As String
        Dim wCodigo As Long
        ' Only a leading sign is allowed after trimming: "4.2", "1,000" and an empty string fail.
        If Not Long.TryParse(Trim(wValor), System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture, wCodigo) Then
            Throw New FormatException("Código inválido: " & wValor)
        End If
        Return wCodigo.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Turns a semicolon-separated code list into OR'ed equalities. For example, ("CD_FILIAL",
    ''' "1;3") gives "CD_FILIAL = 1 OR CD_FILIAL = 3".
    ''' </summary>
    Private Function Monta_Filtro_Codigos(ByVal wCampo As String, ByVal wCodigos As String) As String
        Dim wItens As New System.Collections.Generic.List(Of String)
        ' Each item is converted separately, so an empty item, as from a trailing ";", throws
        ' FormatException.
        For Each wItem As String In wCodigos.Split(";"c)
            wItens.Add(wCampo & " = " & Converte_Codigo(wItem))
        Next
        ' The caller must wrap the result in parentheses before joining it with AND.
        Return String.Join(" OR ", wItens)
    End Function

#End Region

End Class
