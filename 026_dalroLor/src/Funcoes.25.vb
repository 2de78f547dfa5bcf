' Uploads the files of one fiscal note to the TBL_ARMAZENAMENTO_ARQUIVOS table in a separate
' online database, keyed by the note's access key. The files are the XML, the DANFE PDF, the
' boleto PDF and the cancellation XML, or for incoming notes an XML kept in the document library.
' Armazena_XML_WCF first checks internet access, the X_Armazena_XML switch and the entry code,
' then reads the note header from the main connection using a query chosen by Nr_Origem. It finds
' or regenerates the files on disk for that origin and gives up with False when none exist.
' Otherwise it opens or reuses the online connection and inserts or updates the row, adding a
' separate cancelled row for two origins. A connection opened here is closed in Finally.
Imports System.IO

Partial Public Module Funcoes

    Public Function Armazena_XML_WCF(ByVal Nr_Origem As Long,
                                     ByVal Nr_Chave_NFE As String,
                                     ByVal Cod_Entidade As String,
                                     ByVal CodigoLancamento As String,
                                     Optional ByVal cnBanco_XML As ADODB.Connection = Nothing) As Boolean

        ' Full paths of the files found for upload; an empty value means that file was not found
        ' for this origin, and later steps test for that.
        Dim Arquivo_XML As String
        Dim Arquivo_Danfe As String
        Dim Arquivo_Boleto As String
        Dim Arquivo_CancelamentoXML As String
        Dim DS_bytes() As Byte
        Dim fs As FileStream
        Dim mstream As MemoryStream
        Dim File_Info As String
        ' Sizes in kilobytes, kept as text because they come from dividing the byte length held in
        ' File_Info by 1024.
        Dim File_Tamanho_XML As String
        Dim File_Tamanho_Danfe As String
        Dim File_Tamanho_Boleto As String
        Dim File_Tamanho_CancelamentoXML As String
        Dim ConexaoArmazena_XML As String
        ' True only when this method opened cnBanco_XML itself, so Finally closes that connection
        ' but leaves a caller's connection open.
        Dim Fechar_Conexao_XML As Boolean = False

        Try

            ' Returns the default False without any message when there is no internet connection.
            If Not Verifica_Conexao_Internet() Then Exit Function

            ' Storage must be switched on, and the switch is compared as the literal text "True",
            ' so any other value such as "1" turns the feature off.
            If X_Armazena_XML <> "True" Then

                Armazena_XML_WCF = False

                Exit Function

            End If

            ' CodigoLancamento is concatenated straight into numeric WHERE clauses, so a code such
            ' as "12a" is rejected here before any SQL is built.
            If Not IsNumeric(CodigoLancamento) Then

                Armazena_XML_WCF = False

                Exit Function

            End If

            ' Each Exit Function after this point calls Loading_Fim first, and so does the normal
            ' end.
            Call Loading_Inicia(False)

            '---------------------------------------------
            'Recuperar Arquivo XML de Acordo com Tabela
            '---------------------------------------------

            Dim rsArquivo As New ADODB.Recordset

            ' One SQL buffer is reused for every query in the method and is emptied after each
            ' query is opened.
            Dim X_Sql As String

            X_Sql = ""

            With frm_Principal.st_Status

                .Text = "Aguarde... Pesquisando Dados NF [Armazenameto XML]."

            End With

            ' DoEvents lets the status label repaint while the calls that follow hold the UI
            ' thread; the same pattern comes before each slow step below.
            Application.DoEvents()

            ' Chooses the header query by origin. Three origins read SEL_NOTAS_FATURAMENTO by
            ' CD_LANCAMENTO; OUTRAS_LANCAMENTO and DEVOLUCAO read SEL_NOTAS_EMITIDAS by CD_NOTA;
            ' CTE reads the stored file from the document library.
            Select Case Nr_Origem

                Case ORIGEM_XML.NOTAS_FATURAMENTO_LANCAMENTO
                    X_Sql = "Select DS_FILIAL, NR_CPFCNPJ_FILIAL, " &
                                "               DS_CLIENTE, " &
                                "                       NR_CPFCNPJ_CLIENTE, NR_DOCUMENTO, NR_CHAVE_NFE, DT_EMISSAO, VL_TOTAL " &
                            "FROM DBO.SEL_NOTAS_FATURAMENTO " &
                            "WHERE NR_CHAVE_NFE Is Not NULL And CD_LANCAMENTO = " & CodigoLancamento

                Case ORIGEM_XML.OUTRAS_LANCAMENTO
                    ' The entity columns are aliased to DS_CLIENTE and NR_CPFCNPJ_CLIENTE so that
                    ' the upload code later reads the same field names as it does for the
                    ' invoicing views.
                    X_Sql = "Select DS_FILIAL, NR_CPFCNPJ_FILIAL, " &
                                "DS_ENTIDADE As DS_CLIENTE, " &
                                "NR_CPFCNPJ_ENTIDADE As NR_CPFCNPJ_CLIENTE, NR_DOCUMENTO, NR_CHAVE_NFE, DT_EMISSAO, VL_TOTAL " &
                            "FROM DBO.SEL_NOTAS_EMITIDAS    " &
                            "WHERE NR_CHAVE_NFE Is Not NULL And CD_NOTA = " & CodigoLancamento

                Case ORIGEM_XML.CUPOM_FISCAL
                    X_Sql = "Select DS_FILIAL, NR_CPFCNPJ_FILIAL, " &
                                "               DS_CLIENTE, " &
                                "                       NR_CPFCNPJ_CLIENTE, NR_DOCUMENTO, NR_CHAVE_NFE, DT_EMISSAO, VL_TOTAL " &
                            "FROM DBO.SEL_NOTAS_FATURAMENTO " &
                            "WHERE NR_CHAVE_NFE Is Not NULL And CD_LANCAMENTO = " & CodigoLancamento

                Case ORIGEM_XML.FATURAMENTO
                    X_Sql = "Select DS_FILIAL, NR_CPFCNPJ_FILIAL, " &
                                "               DS_CLIENTE, " &
                                "                       NR_CPFCNPJ_CLIENTE, NR_DOCUMENTO, NR_CHAVE_NFE, DT_EMISSAO, VL_TOTAL " &
                            "FROM DBO.SEL_NOTAS_FATURAMENTO " &
                            "WHERE NR_CHAVE_NFE Is Not NULL And CD_LANCAMENTO = " & CodigoLancamento

                Case ORIGEM_XML.DEVOLUCAO
                    X_Sql = "Select DS_FILIAL, NR_CPFCNPJ_FILIAL, " &
                                "DS_ENTIDADE As DS_CLIENTE, " &
                                "NR_CPFCNPJ_ENTIDADE As NR_CPFCNPJ_CLIENTE, NR_DOCUMENTO, NR_CHAVE_NFE, DT_EMISSAO, VL_TOTAL " &
                            "FROM DBO.SEL_NOTAS_EMITIDAS    " &
                            "WHERE NR_CHAVE_NFE Is Not NULL And CD_NOTA = " & CodigoLancamento

                Case ORIGEM_XML.CTE
                    ' For CTE this first query returns the stored XML blob of the entry form, not
                    ' header data; the header is queried later, once the blob has been written to
                    ' disk.
                    X_Sql = "Select IM_ARQUIVO, DS_ARQUIVO, DS_EXTENSAO_ARQUIVO " &
                            "FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS " &
                            "WHERE (IM_ARQUIVO Is Not NULL) " &
                            "And (DS_FORM = 'frm_NotaFiscal_Entrada') " &
                            "AND (DS_ARQUIVO = 'NFe - Arquivo XML') " &
                            "AND (CD_REFERENCIA = " & CodigoLancamento & ")"

            End Select

            With frm_Principal.st_Status

                .Text = "Aguarde... Verificando Dados da NF [Armazenar XML]."

            End With

            Application.DoEvents()

            With rsArquivo

                ' Reads come from the main database connection. A client-side cursor is used so
                ' that RecordCount gives the real row count instead of -1.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' A State of 1 means the recordset is open, so it is closed before being reused.
                If .State = 1 Then .Close()

                ' Passes this method's name, found through reflection, together with the SQL to
                ' the shared recordset opener.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, rsArquivo, X_Sql)

                X_Sql = String.Empty

                ' The whole upload runs only when the header query found the entry; the Else
                ' branch below only shows a message.
                If .RecordCount > 0 Then

                    ' Resets every path and size variable so that the emptiness tests further down
                    ' reflect only what this origin found.
                    File_Info = ""
                    File_Tamanho_XML = ""
                    File_Tamanho_Danfe = ""
                    File_Tamanho_Boleto = ""
                    File_Tamanho_CancelamentoXML = ""
                    Arquivo_XML = ""
                    Arquivo_Danfe = ""
                    Arquivo_Boleto = ""
                    Arquivo_CancelamentoXML = ""

                    Select Case Nr_Origem

                        Case ORIGEM_XML.NOTAS_FATURAMENTO_LANCAMENTO

                            ' These are called before the existence checks below, which see only
                            ' the files that are on disk after these calls return.
                            Call Gera_XML_Distribuicao(False)

                            Call Gera_XML_Cancelamento_Distribuicao(False)

                            With frm_Principal.st_Status

                                .Text = "Aguarde... Buscando Código do Recibo NF-e."

                            End With

                            Application.DoEvents()

                            Dim CD_CONTROLE_RECIBO As String

                            CD_CONTROLE_RECIBO = ""

                            ' Both branches read NR_RECIBO_NFE from TBL_NOTAS_FATURAMENTO with the
                            ' same filter; only the form name passed as the second argument
                            ' differs with the calling screen.
                            Select Case Variaveis.frm_Chamou

                                Case "frm_NFe_Armazena_XML_Faturamento"

                                    CD_CONTROLE_RECIBO = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                                             "frm_NFe_Armazena_XML_Faturamento",
                                                                             "NR_RECIBO_NFE",
                                                                             "TBL_NOTAS_FATURAMENTO",
                                                                             "(CD_LANCAMENTO = " & CodigoLancamento & ")",
                                                                             "", "")
                                Case Else

                                    CD_CONTROLE_RECIBO = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                                             "frm_Notas_Faturamento",
                                                                             "NR_RECIBO_NFE",
                                                                             "TBL_NOTAS_FATURAMENTO",
                                                                             "(CD_LANCAMENTO = " & CodigoLancamento & ")",
                                                                             "", "")

                            End Select

                            ' Prefers the processed XML, which is named by receipt number, and
                            ' falls back to the signed XML, which is named by access key. If
                            ' neither exists, the method warns, closes the recordset and returns
                            ' False.
                            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & CD_CONTROLE_RECIBO & "-procNFe.xml") Then

                                Arquivo_XML = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & CD_CONTROLE_RECIBO & "-procNFe.xml"

                            Else

                                If File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml") Then

                                    Arquivo_XML = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml"

                                Else

                                    Call Loading_Fim(False)

                                    MsgBox("Não foi Possível Armazenar o XML OnLine! [Arquino XML não Localizado]", vbExclamation + vbOKOnly, My.Application.Info.Title)

                                    If .State = 1 Then .Close()

                                    rsArquivo = Nothing

                                    Armazena_XML_WCF = False

                                    Exit Function

                                End If

                            End If

                            ' The cancellation XML is optional; when it is present, it is later
                            ' saved as its own row marked cancelled.
                            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Chave_NFE & "-ped-can.xml") Then

                                Arquivo_CancelamentoXML = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Chave_NFE & "-ped-can.xml"

                            End If

                            ' The calling screen decides the DANFE folder, Arquivos for the
                            ' storage screen and RelatoriosPDF otherwise, and whether the boleto
                            ' is regenerated before the check.
                            Select Case Variaveis.frm_Chamou

                                Case "frm_NFe_Armazena_XML_Faturamento"

                                    ' The DANFE file name carries the session ID, so a PDF left by
                                    ' another session is not picked up.
                                    If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf") Then

                                        Arquivo_Danfe = My.Application.Info.DirectoryPath & "\Arquivos\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf"

                                    End If

                                    Dim X_Enviar_Boleto_PDF As String

                                    X_Enviar_Boleto_PDF = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                                             "frm_NFe_Armazena_XML_Faturamento",
                                                                             "X_ENVIAR_BOLETO_PDF",
                                                                             "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(Cod_Entidade),
                                                                             "", "")

                                    ' The entity's text flag is compared as a Boolean, so the
                                    ' boleto image is regenerated only when the flag converts to
                                    ' True; the existence check that follows decides whether it is
                                    ' attached.
                                    If X_Enviar_Boleto_PDF = True Then

                                        Call Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CodigoLancamento, CodigoLancamento)

                                    End If

                                    ' The boleto file name combines the entry code and the
                                    ' session, for example entry 15 in session 7 gives
                                    ' Boleto_15_7.pdf.
                                    If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & "Boleto_" & CodigoLancamento & "_" & Variaveis.Sessao_ID & ".pdf") Then

                                        Arquivo_Boleto = My.Application.Info.DirectoryPath & "\Arquivos\" & "Boleto_" & CodigoLancamento & "_" & Variaveis.Sessao_ID & ".pdf"

                                    End If

                                Case Else

                                    If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf") Then

                                        Arquivo_Danfe = My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf"

                                    End If

                                    ' On other screens a boleto that already exists is reused, and
                                    ' the entity flag is consulted only when the file is missing.
                                    If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & "Boleto_" & CodigoLancamento & "_" & Variaveis.Sessao_ID & ".pdf") Then

                                        Arquivo_Boleto = My.Application.Info.DirectoryPath & "\Arquivos\" & "Boleto_" & CodigoLancamento & "_" & Variaveis.Sessao_ID & ".pdf"

                                    Else

                                        Dim X_Enviar_Boleto_PDF_ As String

                                        X_Enviar_Boleto_PDF_ = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                                             "frm_NFe_Armazena_XML_Faturamento",
                                                                             "X_ENVIAR_BOLETO_PDF",
                                                                             "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(Cod_Entidade),
                                                                             "", "")

                                        If X_Enviar_Boleto_PDF_ = True Then

                                            Call Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CodigoLancamento, CodigoLancamento)

                                        End If

                                        If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & "Boleto_" & CodigoLancamento & "_" & Variaveis.Sessao_ID & ".pdf") Then

                                            Arquivo_Boleto = My.Application.Info.DirectoryPath & "\Arquivos\" & "Boleto_" & CodigoLancamento & "_" & Variaveis.Sessao_ID & ".pdf"

                                        End If

                                    End If

                            End Select

                        ' Follows the invoicing flow, but reads the receipt from
                        ' TBL_NOTAS_EMITIDAS by CD_NOTA and never looks for a boleto.
                        Case ORIGEM_XML.OUTRAS_LANCAMENTO

                            Call Gera_XML_Distribuicao(False)

                            Call Gera_XML_Cancelamento_Distribuicao(False)

                            With frm_Principal.st_Status

                                .Text = "Aguarde... Buscando Código do Recibo NF-e."

                            End With

                            Application.DoEvents()

                            Dim CD_CONTROLE_RECIBO As String

                            CD_CONTROLE_RECIBO = ""

                            Select Case Variaveis.frm_Chamou

                                Case "frm_NFe_Armazena_XML_Outras"

                                    CD_CONTROLE_RECIBO = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                                             "frm_NFe_Armazena_XML_Outras",
                                                                             "NR_RECIBO_NFE",
                                                                             "TBL_NOTAS_EMITIDAS",
                                                                             "(CD_NOTA = " & CodigoLancamento & ")",
                                                                             "", "")
                                Case Else

                                    CD_CONTROLE_RECIBO = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                                             "frm_Outras_Notas",
                                                                             "NR_RECIBO_NFE",
                                                                             "TBL_NOTAS_EMITIDAS",
                                                                             "(CD_NOTA = " & CodigoLancamento & ")",
                                                                             "", "")
                            End Select


                            ' Same lookup order as above: the processed XML by receipt first, then
                            ' the signed XML by key, and otherwise a warning with a False result.
                            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & CD_CONTROLE_RECIBO & "-procNFe.xml") Then


                                Arquivo_XML = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & CD_CONTROLE_RECIBO & "-procNFe.xml"

                            Else

                                If File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml") Then

                                    Arquivo_XML = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml"

                                Else

                                    Call Loading_Fim(False)

                                    MsgBox("Não foi Possível Armazenar o XML OnLine! [Arquino XML não Localizado]", vbExclamation + vbOKOnly, My.Application.Info.Title)

                                    If .State = 1 Then .Close()

                                    rsArquivo = Nothing

                                    Armazena_XML_WCF = False

                                    Exit Function

                                End If

                            End If

                            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Chave_NFE & "-ped-can.xml") Then

                                Arquivo_CancelamentoXML = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Chave_NFE & "-ped-can.xml"

                            End If

                            Select Case Variaveis.frm_Chamou

                                Case "frm_NFe_Armazena_XML_Outras"

                                    If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf") Then

                                        Arquivo_Danfe = My.Application.Info.DirectoryPath & "\Arquivos\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf"

                                    End If

                                Case Else

                                    If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf") Then

                                        Arquivo_Danfe = My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf"

                                    End If

                            End Select

                        ' A fiscal coupon uploads only a boleto; its name carries only the session
                        ' ID and has no entry code.
                        Case ORIGEM_XML.CUPOM_FISCAL

                            If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Boleto_" & Variaveis.Sessao_ID & ".pdf") Then

                                Arquivo_Boleto = My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Boleto_" & Variaveis.Sessao_ID & ".pdf"

                            End If

                        ' Here and for DEVOLUCAO only the cancellation XML is gathered, so
                        ' Arquivo_XML stays empty and the method returns False at the check below
                        ' if that file is missing.
                        Case ORIGEM_XML.FATURAMENTO

                            Call Gera_XML_Cancelamento_Distribuicao(False)

                            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Chave_NFE & "-ped-can.xml") Then

                                Arquivo_CancelamentoXML = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Chave_NFE & "-ped-can.xml"

                            End If

                        Case ORIGEM_XML.DEVOLUCAO

                            Call Gera_XML_Cancelamento_Distribuicao(False)

                            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Chave_NFE & "-ped-can.xml") Then

                                Arquivo_CancelamentoXML = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & Nr_Chave_NFE & "-ped-can.xml"

                            End If

                        ' Writes the library blob to a local file under Arquivos, then replaces
                        ' rsArquivo with the entry header that the Case Else upload reads.
                        Case ORIGEM_XML.CTE

                            If Not IsDBNull(.Fields("IM_ARQUIVO").Value) Then

                                If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Arquivos") Then

                                    System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Arquivos")

                                End If

                                ' The WHERE clause fixes DS_ARQUIVO, so the path is Arquivos\NFe -
                                ' Arquivo XML followed by the stored extension.
                                Arquivo_XML = My.Application.Info.DirectoryPath & "\Arquivos\" & .Fields("DS_ARQUIVO").Value & .Fields("DS_EXTENSAO_ARQUIVO").Value

                                ' FileMode.OpenOrCreate below would leave the tail of a longer old
                                ' file in place, so the old copy is deleted before the write.
                                If File.Exists(Arquivo_XML) Then

                                    '----------------------------------------------------------------------
                                    'Apaga Versão do Aquirvo Anterior para Nova leitura.
                                    '----------------------------------------------------------------------

                                    File.Delete(Arquivo_XML)

                                End If

                                ' The MemoryStream built from these bytes is used only for its
                                ' Length, which equals the length of the array.
                                DS_bytes = .Fields("IM_ARQUIVO").Value

                                '-------------
                                'Abrir Image
                                '-------------
                                mstream = New MemoryStream(DS_bytes)

                                ' CreateText creates an empty file and closes it, and the
                                ' FileStream then writes the whole blob from offset 0.
                                File.CreateText(Arquivo_XML).Close()

                                fs = New FileStream(Arquivo_XML, FileMode.OpenOrCreate, FileAccess.Write)
                                fs.Write(DS_bytes, 0, mstream.Length)
                                fs.Close()

                                ' Reuses rsArquivo for the incoming-note header, giving supplier
                                ' and branch columns in place of the client columns used for
                                ' outgoing notes.
                                X_Sql = "SELECT DS_FORNECEDOR, NR_CPFCNPJ_FORNECEDOR, DS_FILIAL, NR_CPFCNPJ_FILIAL, " &
                                                      "NR_DOCUMENTO, " &
                                                      "NR_CHAVE_NFE, DT_EMISSAO, VL_TOTAL " &
                                       "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA " &
                                       "WHERE (NR_CHAVE_NFE IS NOT NULL) AND (CD_ENTRADA = " & CodigoLancamento & ")"

                                If .State = 1 Then .Close()

                                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                     "",
                                                     0,
                                                     rsArquivo, X_Sql)

                                X_Sql = String.Empty

                                ' Without the entry header there is nothing to fill the online row
                                ' with, so the method warns and returns False.
                                If .RecordCount <= 0 Then

                                    Call Loading_Fim(False)

                                    MsgBox("Lançamento não Localizado para Armazenamento XML!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                                    rsArquivo.Close()

                                    rsArquivo = Nothing

                                    Armazena_XML_WCF = False

                                    Exit Function


                                End If

                            End If

                    End Select

                    ' Nothing to upload for this origin; the method returns False without showing
                    ' a message.
                    If Trim(Arquivo_Boleto) = "" And Trim(Arquivo_Danfe) = "" And Trim(Arquivo_XML) = "" And Trim(Arquivo_CancelamentoXML) = "" Then

                        Call Loading_Fim(False)

                        If .State = 1 Then .Close()

                        rsArquivo = Nothing

                        Armazena_XML_WCF = False

                        Exit Function

                    End If

                    With frm_Principal.st_Status

                        .Text = "Aguarde... Abrindo Conexão Servidor XML."

                    End With

                    Application.DoEvents()

                    ' A connection passed in by the caller is reused as it is. Otherwise one is
                    ' opened here with timeouts of 120 seconds, a client-side cursor (3), and the
                    ' flag that makes Finally close it.
                    If cnBanco_XML Is Nothing Then

                        ConexaoArmazena_XML = "Provider=SQLOLEDB.1;Password = <PASSWORD>;Persist Security Info = True; User ID = Armazena_XML;Initial Catalog = nArmazena_XML; Data Source = licencas.example,391"

                        cnBanco_XML = New ADODB.Connection()

                        If cnBanco_XML.State = 1 Then

                            cnBanco_XML.Close()

                        End If

                        cnBanco_XML.ConnectionTimeout = 120
                        cnBanco_XML.CommandTimeout = 120
                        cnBanco_XML.CursorLocation = 3

                        cnBanco_XML.ConnectionString = ConexaoArmazena_XML
                        cnBanco_XML.Open()

                        Fechar_Conexao_XML = True

                        ' The connection text is cleared once Open has used it.
                        ConexaoArmazena_XML = String.Empty

                    End If

                    With frm_Principal.st_Status

                        .Text = "Aguarde... Pesquisando Arquivo XML OnLine."

                    End With

                    Application.DoEvents()

                    Dim rsArquivoXml As New ADODB.Recordset

                    Select Case Nr_Origem

                        ' The outgoing-note origins write emitter and recipient from the branch
                        ' and client columns; CTE falls to Case Else.
                        Case ORIGEM_XML.NOTAS_FATURAMENTO_LANCAMENTO,
                             ORIGEM_XML.OUTRAS_LANCAMENTO,
                             ORIGEM_XML.CUPOM_FISCAL,
                             ORIGEM_XML.FATURAMENTO,
                             ORIGEM_XML.DEVOLUCAO


                            With rsArquivoXml

                                .ActiveConnection = cnBanco_XML
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                If .State = 1 Then .Close()

                                ' Apostrophes in the key are doubled so that the key stays inside
                                ' the SQL literal.
                                X_Sql = "SELECT * FROM DBO.TBL_ARMAZENAMENTO_ARQUIVOS " &
                                        "WHERE (NR_CHAVE_ACESSO = '" & Replace(Nr_Chave_NFE, "'", "''") & "')"

                                ' For these two origins only the active row is matched, so the
                                ' note row and its cancellation row are kept apart. For
                                ' FATURAMENTO and DEVOLUCAO every row with the key matches, and
                                ' the current one is overwritten with the cancellation.
                                If Nr_Origem = ORIGEM_XML.NOTAS_FATURAMENTO_LANCAMENTO Or Nr_Origem = ORIGEM_XML.OUTRAS_LANCAMENTO Then X_Sql = X_Sql & " AND (ISNULL(X_CANCELADO, 0) = 0)"

                                .Open(X_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                                X_Sql = String.Empty

                                With frm_Principal.st_Status

                                    .Text = "Aguarde... Gravando Arquivo XML OnLine."

                                End With

                                Application.DoEvents()

                                ' Acts as an upsert: a new row is added only when none matched,
                                ' otherwise the current row is edited and saved by the Update
                                ' below.
                                If .RecordCount <= 0 Then .AddNew()

                                ' Names are cut to their first 100 characters before they are
                                ' stored.
                                .Fields("DS_EMITENTE").Value = Mid(rsArquivo.Fields("DS_FILIAL").Value, 1, 100)
                                .Fields("DS_DESTINATARIO").Value = Mid(rsArquivo.Fields("DS_CLIENTE").Value, 1, 100)
                                .Fields("DT_EMISSAO").Value = rsArquivo.Fields("DT_EMISSAO").Value
                                .Fields("NR_CPFCNPJ_EMITENTE").Value = rsArquivo.Fields("NR_CPFCNPJ_FILIAL").Value
                                .Fields("NR_CPFCNPJ_DESTINATARIO").Value = rsArquivo.Fields("NR_CPFCNPJ_CLIENTE").Value
                                .Fields("NR_TIPO_ARQUIVO").Value = 0
                                .Fields("NR_CHAVE_ACESSO").Value = Nr_Chave_NFE
                                .Fields("NR_DOCUMENTO").Value = rsArquivo.Fields("NR_DOCUMENTO").Value
                                .Fields("VL_TOTAL").Value = rsArquivo.Fields("VL_TOTAL").Value
                                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                                Select Case Nr_Origem

                                    Case ORIGEM_XML.NOTAS_FATURAMENTO_LANCAMENTO,
                                         ORIGEM_XML.OUTRAS_LANCAMENTO

                                        If Trim(Arquivo_XML) <> "" Then

                                            ' The byte length divided by 1024 is stored as
                                            ' kilobytes, for example 3072 bytes gives 3.
                                            File_Info = My.Computer.FileSystem.GetFileInfo(Arquivo_XML).Length
                                            File_Info = File_Info / 1024

                                            File_Tamanho_XML = File_Info

                                            '------------------------------------------------------------------------------------------
                                            'Leitura dos Bytes Arquivo Humanizado.
                                            '------------------------------------------------------------------------------------------

                                            fs = New FileStream(Arquivo_XML, IO.FileMode.Open, IO.FileAccess.Read)
                                            ' A VB array bound is its last index, so Length - 1
                                            ' gives exactly Length bytes, which are then read in a
                                            ' single Read call.
                                            Dim ArquivoBuffer1(fs.Length - 1) As Byte
                                            fs.Read(ArquivoBuffer1, 0, ArquivoBuffer1.Length)

                                            fs.Close()

                                            .Fields("IM_XML").Value = ArquivoBuffer1
                                            .Fields("NR_TAMANHO_XML").Value = File_Tamanho_XML

                                        End If

                                        ' The DANFE is stored only for these two origins, in the
                                        ' same row as the XML.
                                        If Trim(Arquivo_Danfe) <> "" Then

                                            File_Info = My.Computer.FileSystem.GetFileInfo(Arquivo_Danfe).Length
                                            File_Info = File_Info / 1024

                                            File_Tamanho_Danfe = File_Info

                                            '------------------------------------------------------------------------------------------
                                            'Leitura dos Bytes Arquivo Humanizado.
                                            '------------------------------------------------------------------------------------------

                                            fs = New FileStream(Arquivo_Danfe, IO.FileMode.Open, IO.FileAccess.Read)
                                            Dim ArquivoBuffer2(fs.Length - 1) As Byte
                                            fs.Read(ArquivoBuffer2, 0, ArquivoBuffer2.Length)

                                            fs.Close()

                                            .Fields("IM_DANFE").Value = ArquivoBuffer2
                                            .Fields("NR_TAMANHO_DANFE").Value = File_Tamanho_Danfe

                                        End If

                                End Select

                                ' The boleto is attached for invoicing entries and fiscal coupons;
                                ' OUTRAS_LANCAMENTO never sets Arquivo_Boleto.
                                Select Case Nr_Origem

                                    Case ORIGEM_XML.NOTAS_FATURAMENTO_LANCAMENTO,
                                         ORIGEM_XML.CUPOM_FISCAL

                                        If Trim(Arquivo_Boleto) <> "" Then

                                            File_Info = My.Computer.FileSystem.GetFileInfo(Arquivo_Boleto).Length
                                            File_Info = File_Info / 1024

                                            File_Tamanho_Boleto = File_Info

                                            '------------------------------------------------------------------------------------------
                                            'Leitura dos Bytes Arquivo Humanizado.
                                            '------------------------------------------------------------------------------------------

                                            fs = New FileStream(Arquivo_Boleto, IO.FileMode.Open, IO.FileAccess.Read)
                                            Dim ArquivoBuffer3(fs.Length - 1) As Byte
                                            fs.Read(ArquivoBuffer3, 0, ArquivoBuffer3.Length)

                                            fs.Close()

                                            .Fields("IM_BOLETO").Value = ArquivoBuffer3
                                            .Fields("NR_TAMANHO_BOLETO").Value = File_Tamanho_Boleto

                                        End If

                                End Select

                                ' For these origins the cancellation XML replaces IM_XML in the
                                ' matched row, and the row is marked X_CANCELADO = 1.
                                Select Case Nr_Origem

                                    Case ORIGEM_XML.FATURAMENTO,
                                         ORIGEM_XML.DEVOLUCAO

                                        If Trim(Arquivo_CancelamentoXML) <> "" Then

                                            File_Info = My.Computer.FileSystem.GetFileInfo(Arquivo_CancelamentoXML).Length
                                            File_Info = File_Info / 1024

                                            File_Tamanho_CancelamentoXML = File_Info

                                            '------------------------------------------------------------------------------------------
                                            'Leitura dos Bytes Arquivo Humanizado.
                                            '------------------------------------------------------------------------------------------

                                            fs = New FileStream(Arquivo_CancelamentoXML, IO.FileMode.Open, IO.FileAccess.Read)
                                            Dim ArquivoBuffer4(fs.Length - 1) As Byte
                                            fs.Read(ArquivoBuffer4, 0, ArquivoBuffer4.Length)

                                            fs.Close()

                                            .Fields("IM_XML").Value = ArquivoBuffer4
                                            .Fields("NR_TAMANHO_XML").Value = File_Tamanho_CancelamentoXML
                                            .Fields("X_CANCELADO").Value = 1

                                        End If

                                End Select

                                ' One Update saves every field set above, whether the row was
                                ' added or already existed.
                                .Update()

                                '-----------------------------------
                                'Adicionar Arquivo de Cancelamento
                                '-----------------------------------

                                Select Case Nr_Origem

                                    Case ORIGEM_XML.NOTAS_FATURAMENTO_LANCAMENTO,
                                         ORIGEM_XML.OUTRAS_LANCAMENTO

                                        ' The recordset is reopened on the cancelled row for this
                                        ' key, so the active row saved above stays separate from
                                        ' its cancellation.
                                        If Trim(Arquivo_CancelamentoXML) <> "" Then

                                            If .State = 1 Then .Close()

                                            X_Sql = "SELECT * FROM DBO.TBL_ARMAZENAMENTO_ARQUIVOS " &
                                                    "WHERE (NR_CHAVE_ACESSO = '" & Replace(Nr_Chave_NFE, "'", "''") & "') AND (X_CANCELADO = 1)"

                                            .Open(X_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                                            X_Sql = String.Empty

                                            With frm_Principal.st_Status

                                                .Text = "Aguarde... Gravando Arquivo XML OnLine."

                                            End With

                                            Application.DoEvents()

                                            ' A cancelled row is created the first time only;
                                            ' later runs overwrite the same row.
                                            If .RecordCount <= 0 Then .AddNew()

                                            .Fields("DS_EMITENTE").Value = Mid(rsArquivo.Fields("DS_FILIAL").Value, 1, 100)
                                            .Fields("DS_DESTINATARIO").Value = Mid(rsArquivo.Fields("DS_CLIENTE").Value, 1, 100)
                                            .Fields("DT_EMISSAO").Value = rsArquivo.Fields("DT_EMISSAO").Value
                                            .Fields("NR_CPFCNPJ_EMITENTE").Value = rsArquivo.Fields("NR_CPFCNPJ_FILIAL").Value
                                            .Fields("NR_CPFCNPJ_DESTINATARIO").Value = rsArquivo.Fields("NR_CPFCNPJ_CLIENTE").Value
                                            .Fields("NR_TIPO_ARQUIVO").Value = 0
                                            .Fields("NR_CHAVE_ACESSO").Value = Nr_Chave_NFE
                                            .Fields("NR_DOCUMENTO").Value = rsArquivo.Fields("NR_DOCUMENTO").Value
                                            .Fields("VL_TOTAL").Value = rsArquivo.Fields("VL_TOTAL").Value
                                            .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                                            ' The size is recalculated from the cancellation file,
                                            ' in kilobytes as for the other files.
                                            File_Info = My.Computer.FileSystem.GetFileInfo(Arquivo_CancelamentoXML).Length
                                            File_Info = File_Info / 1024

                                            File_Tamanho_CancelamentoXML = File_Info

                                            '------------------------------------------------------------------------------------------
                                            'Leitura dos Bytes Arquivo Humanizado.
                                            '------------------------------------------------------------------------------------------

                                            fs = New FileStream(Arquivo_CancelamentoXML, IO.FileMode.Open, IO.FileAccess.Read)
                                            Dim ArquivoBuffer5(fs.Length - 1) As Byte
                                            fs.Read(ArquivoBuffer5, 0, ArquivoBuffer5.Length)

                                            fs.Close()

                                            .Fields("IM_XML").Value = ArquivoBuffer5
                                            .Fields("NR_TAMANHO_XML").Value = File_Tamanho_CancelamentoXML

                                            .Fields("X_CANCELADO").Value = 1

                                            .Update()

                                        End If

                                End Select

                                ' The session DANFE in RelatoriosPDF is removed once uploaded; the
                                ' copy under Arquivos is left in place.
                                If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf") Then

                                    File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_ONLINE_" & Variaveis.Sessao_ID & ".pdf")

                                End If

                            End With

                        ' Reached for CTE. The supplier is written as the emitter and the branch
                        ' as the recipient, the reverse of the outgoing branches, using the
                        ' columns reopened at the CTE step.
                        Case Else

                            With rsArquivoXml

                                .ActiveConnection = cnBanco_XML
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                If .State = 1 Then .Close()

                                X_Sql = "SELECT * FROM DBO.TBL_ARMAZENAMENTO_ARQUIVOS " &
                                        "WHERE (NR_CHAVE_ACESSO = '" & Replace(Nr_Chave_NFE, "'", "''") & "')"

                                .Open(X_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                                X_Sql = String.Empty

                                With frm_Principal.st_Status

                                    .Text = "Aguarde... Gravando Arquivo XML OnLine."

                                End With

                                Application.DoEvents()

                                If .RecordCount <= 0 Then .AddNew()

                                .Fields("DS_EMITENTE").Value = Mid(rsArquivo.Fields("DS_FORNECEDOR").Value, 1, 100)
                                .Fields("DS_DESTINATARIO").Value = Mid(rsArquivo.Fields("DS_FILIAL").Value, 1, 100)
                                .Fields("DT_EMISSAO").Value = rsArquivo.Fields("DT_EMISSAO").Value
                                .Fields("NR_CPFCNPJ_EMITENTE").Value = rsArquivo.Fields("NR_CPFCNPJ_FORNECEDOR").Value
                                .Fields("NR_CPFCNPJ_DESTINATARIO").Value = rsArquivo.Fields("NR_CPFCNPJ_FILIAL").Value
                                .Fields("NR_TIPO_ARQUIVO").Value = 0
                                .Fields("NR_CHAVE_ACESSO").Value = Nr_Chave_NFE
                                .Fields("NR_DOCUMENTO").Value = rsArquivo.Fields("NR_DOCUMENTO").Value
                                .Fields("VL_TOTAL").Value = rsArquivo.Fields("VL_TOTAL").Value
                                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                                ' Uploads the XML written from the library blob; no DANFE, boleto
                                ' or cancellation flag is set for this origin.
                                If Trim(Arquivo_XML) <> "" Then

                                    File_Info = My.Computer.FileSystem.GetFileInfo(Arquivo_XML).Length
                                    File_Info = File_Info / 1024

                                    File_Tamanho_XML = File_Info

                                    '------------------------------------------------------------------------------------------
                                    'Leitura dos Bytes Arquivo Humanizado.
                                    '------------------------------------------------------------------------------------------

                                    fs = New FileStream(Arquivo_XML, IO.FileMode.Open, IO.FileAccess.Read)
                                    Dim ArquivoBuffer As Byte() = New Byte(fs.Length - 1) {}
                                    fs.Read(ArquivoBuffer, 0, ArquivoBuffer.Length)

                                    fs.Close()

                                    .Fields("IM_XML").Value = ArquivoBuffer
                                    .Fields("NR_TAMANHO_XML").Value = File_Tamanho_XML

                                End If

                                .Update()

                            End With

                    End Select

                    ' Closes the online recordset in both branches before the header recordset is
                    ' closed.
                    Fechar_Recordset(rsArquivoXml)

                Else

                    ' Reached when the header query returns no rows; only a warning is shown here.
                    MsgBox("Lançamento não Localizado para Armazenamento XML!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                End If

                rsArquivo.Close()

                rsArquivo = Nothing

            End With

            Call Loading_Fim(False)

            ' Set only when no exception was raised and no early exit was taken.
            Armazena_XML_WCF = True

        Catch ex As Exception

            ' On any exception the message and this method's name go to Trata_Erros, and the
            ' result keeps its default False.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
                             "", Nothing)

        Finally

            ' Runs after Exit Function inside Try as well. AndAlso skips the State check when no
            ' connection was opened here, so a caller's connection is never closed.
            If Fechar_Conexao_XML AndAlso cnBanco_XML.State = 1 Then cnBanco_XML.Close()

        End Try

    End Function

End Module
