' Uploads an issued note's XML file to an FTP folder configured for the branch, and loads a
' filtered list of issued notes into the form's grid. Carrega_Grid_Notas first normalizes the
' value boxes through Formata_Campos. It then either uses a filter passed by the caller or builds
' a SQL WHERE clause from the date, number, value and code-list controls, sending each code list
' through Filtro_Lista_Codigos, and binds the SEL_NOTAS_EMITIDAS view to dgv_Nota through Ds_Nota
' and Bs_Nota. Arquivo_XML_FTP reads the branch's FTP settings, decides from a re-send flag and
' the note's X_GRAVOU_XML_FTP column whether to upload, picks a local XML file and a remote name,
' uploads the file and marks the note as sent. Most methods report progress in
' frm_Principal.st_Status and pass unexpected exceptions to Trata_Erros.
Imports System.IO
Imports System.Net
Imports System.Runtime.Serialization.Formatters.Binary
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.CompilerServices
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.Repositorio
Imports System.IO.Packaging
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.TalsaRo
Imports nMivorio.Feed

Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' X_Gravar_Novamente forces an upload even when the note is already flagged as sent.
    ''' Cod_Cliente selects the entity whose CPF/CNPJ shapes the folder and file name. Nr_Chave_NFE
    ''' and Nr_Documento feed file naming, and Cod_Lancamento_NF identifies the note row in
    ''' TBL_NOTAS_EMITIDAS.
    ''' </summary>
    Private Sub Arquivo_XML_FTP(ByVal X_Gravar_Novamente As Boolean, ByVal Cod_Cliente As String, ByVal Nr_Chave_NFE As String, ByVal Nr_Documento As String, Cod_Lancamento_NF As String)
        Try
            Dim X_Pode_Gravar As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações Gravar NF-e OnLine."
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' DoEvents lets the status bar and cursor repaint before the blocking query runs.
            Application.DoEvents()

            Dim rst_Empresa As New ADODB.Recordset
            Dim sSQL As String = ""

            With rst_Empresa
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Settings come from the single row keyed by the global Codigo_Empresa and
                ' Codigo_Filial; it holds the upload switch, FTP folder, per-CNPJ subfolder
                ' switch, naming mode, user and password.
                sSQL = "SELECT NR_NOME_ARQUIVOS, " &
                       "DS_ENDERECO_FTP_NFE, " &
                       "DS_ENDERECO_FTP_CTE, " &
                       "X_ENDERECO_FTP_NFE_CNPJ, " &
                       "X_GRAVA_XML_NFE_FTP, " &
                       "X_GRAVA_XML_CTE_FTP, " &
                       "DS_USUARIO_FTP, " &
                       "DS_SENHA_FTP " &
                       "FROM DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS " &
                       "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") " &
                       "AND (CD_FILIAL = " & Codigo_Filial & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst_Empresa, sSQL)

                sSQL = String.Empty

                ' With no settings row, nothing is uploaded and no message is shown; the recordset
                ' is still closed further down.
                If .RecordCount > 0 Then
                    If .Fields("X_GRAVA_XML_NFE_FTP").Value = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Grava Arquivo NF-e OnLine."
                        Application.DoEvents()

                        ' A True X_Pode_Gravar means the upload is skipped. A re-send request
                        ' always proceeds. Otherwise the note's X_GRAVOU_XML_FTP decides: False
                        ' proceeds, True closes the recordset and leaves quietly.
                        If X_Gravar_Novamente = True Then
                            X_Pode_Gravar = False
                        Else
                            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_GRAVOU_XML_FTP", "TBL_NOTAS_EMITIDAS", "CD_LANCAMENTO = " & Cod_Lancamento_NF, "", "")) = False Then
                                X_Pode_Gravar = False
                            Else
                                X_Pode_Gravar = True
                            End If
                        End If

                        If X_Pode_Gravar = True Then
                            .Close()
                            Cursor.Current = Cursors.Default

                            Exit Sub
                        End If

                        ' The three required settings are checked in turn. The first null one
                        ' closes the recordset, warns the user and exits before any file or
                        ' network work.
                        If IsDBNull(.Fields("DS_ENDERECO_FTP_NFE").Value) = True Then
                            .Close()
                            MsgBox("Endereço FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine &
                                   "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine &
                                   "Verifique o Cadastro da Filial.",
                                   vbExclamation,
                                   My.Application.Info.Title)

                            Cursor.Current = Cursors.Default

                            Exit Sub
                        End If

                        If IsDBNull(.Fields("DS_USUARIO_FTP").Value) = True Then
                            .Close()
                            MsgBox("Usuário FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine &
                                   "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine &
                                   "Verifique o Cadastro da Filial.",
                                   vbExclamation,
                                   My.Application.Info.Title)

                            Cursor.Current = Cursors.Default

                            Exit Sub
                        End If

                        If IsDBNull(.Fields("DS_SENHA_FTP").Value) = True Then
                            .Close()
                            MsgBox("Senha FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine &
                                   "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine &
                                   "Verifique o Cadastro da Filial.",
                                   vbExclamation,
                                   My.Application.Info.Title)

                            Cursor.Current = Cursors.Default

                            Exit Sub
                        End If

                        ' Runs before the local XML file is looked up below.
                        Gera_XML_Distribuicao(False)

                        ' Strips ".", "/" and "-" from the document number, so
                        ' "12.345.678/0001-90" becomes "12345678000190" (14 digits); the result is
                        ' used for both the subfolder and the file name.
                        Dim NR_CPFCNPJ As String = Replace(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cod_Cliente, "", ""), ".", "")
                        NR_CPFCNPJ = Replace(NR_CPFCNPJ, "/", "")
                        NR_CPFCNPJ = Replace(NR_CPFCNPJ, "-", "")

                        Dim ENDERECO_FTP As String = ""

                        ' With the per-CNPJ switch on, the target becomes the base folder plus
                        ' "/12345678000190" for the example above.
                        If .Fields("X_ENDERECO_FTP_NFE_CNPJ").Value = True Then
                            ENDERECO_FTP = .Fields("DS_ENDERECO_FTP_NFE").Value & "/" & NR_CPFCNPJ
                        Else
                            ENDERECO_FTP = .Fields("DS_ENDERECO_FTP_NFE").Value
                        End If

                        Dim USUARIO_FTP As String = .Fields("DS_USUARIO_FTP").Value
                        Dim SENHA_FTP As String = .Fields("DS_SENHA_FTP").Value
                        Dim ARQUIVO_ORIGEM As String = ""
                        Dim NOME_ARQUIVO_FTP As String = ""

                        ' The receipt-named file in the Distribuicao folder is preferred, and the
                        ' signed file named by access key in Assinadas is the fallback. If neither
                        ' exists, ARQUIVO_ORIGEM stays empty and File.ReadAllBytes throws; the
                        ' outer Catch then reports it, with no upload and no status update.
                        Dim Nr_Recibo_NFe As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_RECIBO_NFE", "TBL_NOTAS_EMITIDAS", "(CD_LANCAMENTO = " & Cod_Lancamento_NF & ")", "", "")

                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Recibo_NFe & "-procNFe.xml") Then
                            ARQUIVO_ORIGEM = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Recibo_NFe & "-procNFe.xml"
                            NOME_ARQUIVO_FTP = Nr_Recibo_NFe & "-procNFe.xml"
                        ElseIf System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml") Then
                            ARQUIVO_ORIGEM = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml"
                            NOME_ARQUIVO_FTP = Nr_Chave_NFE & "-nfe_sign.xml"
                        End If

                        ' Naming mode 1 replaces the name: "J" for a 14-digit number, otherwise
                        ' "F", then the number padded to 14 digits, then the note number padded to
                        ' 8. For example, CNPJ 12345678000190 with note 1234 gives
                        ' "J1234567800019000001234.xml". An 11-digit CPF 12345678901 gives
                        ' "F00012345678901" followed by the padded note number.
                        If .Fields("NR_NOME_ARQUIVOS").Value = 1 Then
                            If Len(NR_CPFCNPJ) = 14 Then
                                NOME_ARQUIVO_FTP = "J" & NR_CPFCNPJ.PadLeft(14, "0"c) & Format(CDbl(Nr_Documento), "00000000") & ".xml"
                            Else
                                NOME_ARQUIVO_FTP = "F" & NR_CPFCNPJ.PadLeft(14, "0"c) & Format(CDbl(Nr_Documento), "00000000") & ".xml"
                            End If

                        End If

                        Dim request As FtpWebRequest = DirectCast(WebRequest.Create(ENDERECO_FTP), FtpWebRequest)

                        ' The upload URI is the chosen folder plus "/" plus the file name, and the
                        ' credentials come from the branch settings.
                        Dim req As FtpWebRequest = DirectCast(WebRequest.Create(ENDERECO_FTP & "/" & NOME_ARQUIVO_FTP), FtpWebRequest)

                        req.Method = WebRequestMethods.Ftp.UploadFile

                        req.Credentials = New NetworkCredential(USUARIO_FTP, SENHA_FTP)

                        Dim bs As Byte() = File.ReadAllBytes(ARQUIVO_ORIGEM)
                        Dim ftpStreamt As Stream = Nothing

                        Try
                            ' The whole file is written to the request stream in one call.
                            ftpStreamt = req.GetRequestStream()

                            ftpStreamt.Write(bs, 0, bs.Length)

                            ftpStreamt.Close()
                            ftpStreamt.Dispose()
                        Catch wEx As WebException
                            ' A WebException whose message contains "File unavailable" is reported
                            ' as a missing client folder, and any other WebException gets a
                            ' generic message. Both paths close the recordset and exit without
                            ' setting X_GRAVOU_XML_FTP, so a later call tries again. Other
                            ' exception types go to the outer Catch.
                            If wEx.Message.ToString.IndexOf("File unavailable") >= 0 Then
                                MsgBox("Pasta não Está Configurada no FTP para o Cliente/Entidade Atual!" & vbNewLine &
                                       "Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP." &
                                       vbNewLine & "Erro Original: " & wEx.Message,
                                       vbExclamation, My.Application.Info.Title)
                            Else
                                MsgBox("Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP" & vbNewLine &
                                       "Motivo: " & wEx.Message,
                                       vbExclamation,
                                       My.Application.Info.Title)
                            End If

                            .Close()
                            Exit Sub
                        Finally
                            ' Disposes the stream on both the success and the WebException paths.
                            ' On success it was already closed, and a second Dispose on a Stream
                            ' has no further effect.
                            If ftpStreamt IsNot Nothing Then ftpStreamt.Dispose()
                        End Try

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Envio XML/NF-e OnLine."
                        Application.DoEvents()

                        ' The sent flag is set only after the write succeeded, matching the row by
                        ' CD_NOTA against Cod_Lancamento_NF. GravarMD5 then gets the same
                        ' condition and table.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET X_GRAVOU_XML_FTP = 1 WHERE CD_NOTA = " & Cod_Lancamento_NF)

                        Call GravarMD5(String.Format("CD_NOTA = {0}", Cod_Lancamento_NF), "TBL_NOTAS_EMITIDAS", "")
                    Else
                        ' When uploads are switched off, the user is warned only on an explicit
                        ' re-send; calls without that flag stay silent.
                        If X_Gravar_Novamente = True Then
                            MsgBox("Filial não Configurada para Gravar Arquivo NF-e OnLine", vbExclamation, My.Application.Info.Title)
                        End If
                    End If
                End If

                .Close()
            End With

            rst_Empresa = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty Filtro makes the method build the WHERE clause from the form's controls. A
    ''' non-empty Filtro is used verbatim, and all filter controls, including the status options,
    ''' are ignored.
    ''' </summary>
    Private Sub Carrega_Grid_Notas(ByVal Filtro As String)
        Try
            Dim Rst_Temp As ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Carregando Notas Fiscais."
            Application.DoEvents()

            ' Runs first so that txt_VlFinal holds a number for the "> 0" test further down.
            Formata_Campos()

            ' Stops before Loading_Inicia, so no Loading_Fim is needed on this path.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            If txtCarga.Text <> "" Then
                ' Drops a trailing ";" because Split would otherwise yield an empty last item,
                ' which Filtro_Lista_Codigos rejects with an exception.
                If txtCarga.Text.Last = ";" Then
                    txtCarga.Text = txtCarga.Text.Remove(txtCarga.Text.Length - 1)
                End If
            End If

            Call Loading_Inicia(False)

            If Trim(Filtro) = "" Then
                ' The failure vector is reset and the button column hidden only when the filter is
                ' built here.
                ReDim Vetor_Falha_NFe(0)

                dgv_Nota.Columns.Item("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = False

                If X_Exibir_NF_Pendentes.Checked = True Then
                    ' Since AND binds tighter than OR in SQL, the pending filter reads as
                    ' (CD_STATUS = 1 AND return code IS NULL) OR return code <> 100, and the third
                    ' option groups the same way.
                    Filtro = "(CD_NOTA > 0) AND (VL_TOTAL > 0) AND (CD_STATUS = 1 AND CD_STATUS_NFE_RETORNO IS NULL OR CD_STATUS_NFE_RETORNO <> 100)"
                ElseIf X_Exibir_NF_Faturadas.Checked = True Then
                    Filtro = "(CD_NOTA > 0) AND (VL_TOTAL > 0) AND (CD_STATUS = 2 AND CD_STATUS_NFE_RETORNO = 100)"
                Else
                    Filtro = "(CD_NOTA > 0) AND (VL_TOTAL > 0) AND (CD_STATUS = 1 OR CD_STATUS = 2 AND CD_STATUS_NFE_RETORNO IS NULL OR CD_STATUS_NFE_RETORNO <> 100)"
                End If

                ' Both dates must parse, and a single date is ignored. Emission is compared on the
                ' date part in yyyy-MM-dd form.
                If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then
                    Filtro = Filtro & " AND " &
                             "(DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
                End If

                If IsDate(txt_DtLancamento_Inicial.Text) And IsDate(txt_DtLancamento_Final.Text) Then
                    ' Registration dates are widened to 00:00:00 on the first day and 23:59:59 on
                    ' the last, so every record of the final day is included.
                    Filtro = Filtro & " AND " &
                             "(DT_CADASTRO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtLancamento_Inicial.Text & " 00:00:00"), "yyyyMMdd HH:mm:ss") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtLancamento_Final.Text & " 23:59:59"), "yyyyMMdd HH:mm:ss") & "', 102))"
                End If

                If IsNumeric(txt_NrInicial.Text) And IsNumeric(txt_NrFinal.Text) Then
                    ' Invariant culture puts "." as the decimal separator whatever the machine's
                    ' culture.
                    Filtro = Filtro & " AND " &
                             "(NR_DOCUMENTO BETWEEN " & CDec(txt_NrInicial.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND " & CDec(txt_NrFinal.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                End If

                ' The value range applies only when the final value is above zero. Commas become
                ' dots, so 1234,5 on a comma-decimal culture reaches SQL as 1234.5.
                If txt_VlFinal.Text > 0 Then
                    Filtro = Filtro & " AND " &
                             "(VL_TOTAL BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                End If

                ' The current company restriction is always appended on the built path.
                Filtro = Filtro & " AND " &
                         "(CD_EMPRESA = " & Codigo_Empresa & ")"

                ' Each code box accepts a semicolon-separated list, expanded to an OR group.
                If Trim(txt_Filial.Text) <> "" Then
                    Filtro = Filtro & " AND " &
                             Filtro_Lista_Codigos("CD_FILIAL", txt_Filial.Text)
                End If

                If Trim(txt_Entidade.Text) <> "" Then
                    Filtro = Filtro & " AND " &
                             Filtro_Lista_Codigos("CD_ENTIDADE", txt_Entidade.Text)
                End If

                If Trim(txt_FrPagto.Text) <> "" Then
                    Filtro = Filtro & " AND " &
                             Filtro_Lista_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
                End If

                If Trim(txt_Carteira.Text) <> "" Then
                    Filtro = Filtro & " AND " &
                             Filtro_Lista_Codigos("CD_CARTEIRA", txt_Carteira.Text)
                End If

                If Trim(txt_SerieNF.Text) <> "" Then
                    Filtro = Filtro & " AND " &
                             Filtro_Lista_Codigos("CD_SERIE_NF", txt_SerieNF.Text)
                End If

                If Trim(txt_Vendedor.Text) <> "" Then
                    Filtro = Filtro & " AND " &
                             Filtro_Lista_Codigos("CD_VENDEDOR", txt_Vendedor.Text)
                End If

                If Trim(txt_Regiao.Text) <> "" Then
                    Filtro = Filtro & " AND " &
                             Filtro_Lista_Codigos("CD_REGIAO", txt_Regiao.Text)
                End If

                If Trim(txt_Grupo.Text) <> "" Then
                    Filtro = Filtro & " AND " &
                             Filtro_Lista_Codigos("CD_GRUPO", txt_Grupo.Text)
                End If

                If Trim(txtCarga.Text) <> "" Then
                    Filtro = Filtro & " AND " &
                             Filtro_Lista_Codigos("CD_CARGA", txtCarga.Text)
                End If
            End If

            Rst_Temp = New ADODB.Recordset

            ' Cleared before Set_Data_Pesquisa refills the SEL_NOTAS_EMITIDAS table, so earlier
            ' results do not remain.
            Ds_Nota.Clear()

            ' X_TRANSMITIR and CD_STATUS_NFSE are fixed zero columns for the grid. ISNULL replaces
            ' a missing return code before the client-side filter below. Rows come newest emission
            ' first.
            Set_Data_Pesquisa("SELECT " &
                              "CD_NOTA AS CD_LANCAMENTO, " &
                              "CD_FILIAL, " &
                              "CD_EMPRESA, " &
                              "CD_CARTEIRA, " &
                              "DS_ESPECIE_NF, " &
                              "CD_SERIE_NF, " &
                              "DS_CARTEIRA, " &
                              "CD_FORMA_PAGAMENTO, " &
                              "DS_FORMA_PAGAMENTO, " &
                              "NR_CHAVE_NFE, " &
                              "0 AS X_TRANSMITIR, " &
                              "0 AS CD_STATUS_NFSE, " &
                              "ISNULL(CD_STATUS_NFE_RETORNO, '') AS CD_STATUS_NFE_RETORNO, " &
                              "DS_STATUS_NFE_RETORNO, " &
                              "NR_DOCUMENTO, " &
                              "DT_EMISSAO, " &
                              "CD_ENTIDADE AS CD_CLIENTE, " &
                              "DS_ENTIDADE AS DS_CLIENTE, " &
                              "DS_FANTASIA_ENTIDADE, " &
                              "CD_CARGA ," &
                              "VL_TOTAL, " &
                              "'Falha NF-e' AS BTN_VISUALIZAR_FALHA_VALIDACAO, " &
                              "X_INTEGRADO_EDOC, " &
                              "DT_CADASTRO " &
                              "FROM DBO.SEL_NOTAS_EMITIDAS " &
                              "WHERE (" & Filtro & ") " &
                              "ORDER BY DT_EMISSAO DESC",
                              Ds_Nota,
                              "SEL_NOTAS_EMITIDAS",
                              0)

            Bs_Nota.DataSource = Ds_Nota
            Bs_Nota.DataMember = Ds_Nota.Tables("SEL_NOTAS_EMITIDAS").TableName

            dgv_Nota.DataSource = Bs_Nota

            ' This client-side filter hides return code 101 on top of the SQL filter, and it
            ' applies to caller-supplied filters too.
            Bs_Nota.Filter = "CD_STATUS_NFE_RETORNO <> 101"

            ' Blanks the button text on each visible row; RowCount already reflects the Bs_Nota
            ' filter.
            For X = 0 To dgv_Nota.RowCount - 1
                dgv_Nota.Rows(X).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = ""
            Next

            Call Loading_Fim(False)

            Dim sSQL As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Splits Lista on ";", trims each item and parses it as a Long with invariant culture, so only
    ''' the parsed integer, not the raw text, reaches the clause. For example, Campo "CD_FILIAL"
    ''' with "3; 7" returns "(CD_FILIAL = 3 OR CD_FILIAL = 7)". An empty or non-integer item throws
    ''' ArgumentException naming it, which Carrega_Grid_Notas catches and reports without reloading
    ''' the grid.
    ''' </summary>
    Private Function Filtro_Lista_Codigos(ByVal Campo As String, ByVal Lista As String) As String
        Dim Condicoes As New System.Collections.Generic.List(Of String)

        For Each Item As String In Lista.Split(";"c)
            Dim Codigo As Long

            If Not Long.TryParse(Item.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Codigo) Then
                Throw New ArgumentException("Código Inválido no Filtro: " & Item)
            End If

            Condicoes.Add(Campo & " = " & Codigo.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next

        Return "(" & String.Join(" OR ", Condicoes) & ")"
    End Function

    ''' <summary>
    ''' Each named column must exist in dgv_Nota; a missing one throws on lookup, is reported
    ''' through Trata_Erros, and skips the remaining lines, including AutoGenerateColumns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("DS_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Nota.Columns("DS_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Nota.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("DS_ESPECIE_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("DS_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Nota.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Nota.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric value boxes become 0, then "Standard" formatting adds two decimals and group
    ''' separators, so 1234.5 shows as "1,234.50" under en-US.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0

            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The three key tests are independent, and each requires Shift to be up. Reloading happens
    ''' only when the selected tab's caption is "Notas Fiscais", and the empty filter makes
    ''' Carrega_Grid_Notas rebuild it from the controls. Handled stays False so the key still
    ''' reaches the focused control.
    ''' </summary>
    Private Sub frm_Outras_Notas_Dinamico_KeyDown(sender As Object,
                                                  e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Select Case tab_Principal.SelectedTab.Text
                    Case "Notas Fiscais"
                        Call Carrega_Grid_Notas("")
                End Select
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "", "")
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Dinamico_KeyPress(sender As Object,
                                                   e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            'PRESSIONAR A TECLA ENTER PARA PASSAR O CURSOS PARA O PRÓXIMO CAMPOS DA TELA
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
