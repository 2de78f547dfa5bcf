' Builds a distribution XML for one NF-e, picked on whichever form the module-level string
' frm_Chamou names, and writes it as a -procNFe.xml file under NFe\Distribuicao in the application
' folder. The steps run in a fixed order. First an optional WS_Consulta_Rapida call through an nfe
' object, then a read of protocol fields from SEL_NOTAS_FATURAMENTO or SEL_NOTAS_EMITIDAS, then an
' Abrir_XML call, and last a search for the signed file in Arquivos and then NFe\Assinadas. Unless
' the note is model 62, the signed content loses its XML declaration and is wrapped in nfeProc,
' with a protNFe block built from the database values when the file has none. Ds_Nome_Certificado
' is shared module state, filled once and reused. The status bar of frm_Principal shows each
' stage, and any exception goes to Trata_Erros after the output stream is closed.
Partial Public Module Procedures
#Region "Geração de XML Distribuição"


    ''' <summary>
    ''' X_Distribuir only decides whether the certificate lookup and web-service query run first.
    ''' The database read, the Abrir_XML call and the file writing happen either way, as long as
    ''' frm_Chamou is not "enviar_Email".
    ''' </summary>
    Public Sub Gera_XML_Distribuicao(X_Distribuir As Boolean)
        ' The one writer for the output file. It is opened in only one of the two writing
        ' branches, and the Catch block closes it if an exception is thrown while it is open.
        Dim ms As System.IO.StreamWriter
        ' These locals hold the database values that go into the generated protNFe block. They
        ' keep their defaults (0 and empty strings) when the query returns no row, so a block can
        ' still be written, just with empty tags.
        Dim xStatus As Integer = 0
        Dim xMotivo As String = ""
        Dim xChave As String = ""
        Dim xProtocolo As String = ""
        Dim xProtDataHora As String = ""
        Dim xProtRecibo As String = ""
        Dim xStatus_Ambiente As String = ""
        Dim xVerAplic As String = ""
        Dim xDigVal As String = ""
        ' Every failure below, from a form cell, the database or file IO, ends in the single Catch
        ' at the bottom. That Catch reports it instead of passing it to the caller.
        Try

            ' When the e-mail form is the caller, the whole body is skipped and only the status
            ' text is set to "Pronto.".
            If frm_Chamou <> "enviar_Email" Then

                ' One nfe instance does both the web-service query and the later Abrir_XML call
                ' for this run.
                Dim objNFe As New nfe

                'VERIFICAR SE É PARA ASSINAR CERTIFICADO DIGITAL
                If X_Distribuir Then
                    ' Ds_Nome_Certificado is module state, so the name found here is kept for
                    ' later calls and the lookup runs only while it is blank.
                    If Trim(Ds_Nome_Certificado) = "" Then
                        Ds_Nome_Certificado = objNFe.Busca_Nome_X509()
                        ' If no certificate name can be found, the routine returns at once. The
                        ' status bar keeps whatever text it had, and no file is written.
                        If Trim(Ds_Nome_Certificado) = "" Then Exit Sub
                    End If
                    ' Each caller supplies the access key a different way: the ed_NFE text box on
                    ' single-note forms, or the NR_CHAVE_NFE cell of the grid's current row. The
                    ' last integer argument differs by form and by origin. This query runs before
                    ' the database read and the file search below.
                    Select Case frm_Chamou
                        'NOTAS FISCAIS DE SAIDAS E SIMILARES
                        Case "frm_Outras_Notas", "frm_Outras_Notas_Danfe"
                            ' Every branch asks WS_Endereco for the "NfeConsultaProtocolo" address
                            ' with the same Nothing, 0 arguments. Only the key and the trailing
                            ' integer change from case to case.
                            objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_Outras_Notas.ed_NFE.Text, 0)
                        Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_Danfe"
                            objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_Notas_Faturamento.ed_NFE.Text, 1)
                        Case "frm_Pedidos_Faturamento_Agrupado_Danfe"
                            ' The grid row's DS_ORIGEM_NF cell picks the code: "NFV" rows pass 2
                            ' and all other rows pass 10. The same test chooses between the two
                            ' tables in the query below.
                            If dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                                objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 2)
                            Else
                                objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 10)
                            End If
                        Case "frm_Notas_Faturamento_Dinamico_Danfe"
                            objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 2)
                        Case "frm_Outras_Notas_Dinamico_Danfe"
                            objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 2)
                        ' Same split as above for collective printing, but with codes 11 and 12
                        ' instead.
                        Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"
                            If dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                                objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 11)
                            Else
                                objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 12)
                            End If
                            'MANIFESTO DE DOCUMENTOS FISCAIS ELETRONICOS
                        Case "frm_NFe_Gerenciamento_Faturamento"
                            ' These four cases find the row as Rows(CurrentRow.Index), which is
                            ' the current row itself. Faturamento variants pass 1 and Outras
                            ' variants pass 0, matching the codes used for the single-note forms.
                            objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value, 1)
                        Case "frm_NFe_Armazena_XML_Faturamento"
                            objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value, 1)
                        Case "frm_NFe_Gerenciamento_Outras"
                            objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value, 0)
                        Case "frm_NFe_Armazena_XML_Outras"
                            objNFe.WS_Consulta_Rapida(Ds_Nome_Certificado, objNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value, 0)
                    End Select

                End If

                ' The recordset is local to this routine. It is closed and released as soon as the
                ' fields have been copied into the x-variables.
                Dim Rst As New ADODB.Recordset
                Dim ds_SQL As String = ""

                With Rst

                    ' CnBanco is a connection held outside this routine and must already be open
                    ' when this runs.
                    .ActiveConnection = CnBanco

                    ' A client-side cursor makes RecordCount return the real row count. Under ADO
                    ' a server-side forward-only cursor can report -1, and the test further down
                    ' would then skip the fields.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' DoEvents lets the status bar repaint before the blocking query. The same
                    ' pattern is used before each later stage.
                    dalroLor.frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do XML NF-e."
                    Application.DoEvents()

                    ' The query depends on the caller. Faturamento-type sources read
                    ' SEL_NOTAS_FATURAMENTO by CD_LANCAMENTO, and other notes read
                    ' SEL_NOTAS_EMITIDAS by CD_NOTA. Every branch selects the same nine columns,
                    ' so the field reads below work for all of them.
                    Select Case frm_Chamou

                        Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_Danfe"
                            ' Each column is wrapped in ISNULL(...,0), so missing values come back
                            ' as 0 instead of DBNull. For example, a note with no receipt number
                            ' yields xProtRecibo = "0", which the IsNumeric/CDbl test further down
                            ' treats as "no receipt".
                            ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                    "WHERE CD_LANCAMENTO = " & dalroLor.frm_Notas_Faturamento.lbl_Cod.Text

                        ' The key is the form's lbl_Cod text, joined directly into the SQL. That
                        ' label must hold a plain number for the statement to parse.
                        Case "frm_Outras_Notas", "frm_Outras_Notas_Danfe"
                            ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                    "FROM DBO.SEL_NOTAS_EMITIDAS " & _
                                    "   WHERE CD_NOTA       = " & dalroLor.frm_Outras_Notas.lbl_Cod.Text

                        Case "frm_Pedidos_Faturamento_Agrupado_Danfe"
                            ' The origin test must match the one in the web-service block above,
                            ' so that the database row and the queried key refer to the same note.
                            If dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                                ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                        "WHERE CD_LANCAMENTO = " & dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value

                            Else
                                ' For rows not marked "NFV", the grid's CD_LANCAMENTO cell is
                                ' matched against CD_NOTA in the emitted-notes table.
                                ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                    "FROM DBO.SEL_NOTAS_EMITIDAS " & _
                                        "WHERE CD_NOTA = " & dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                            End If

                        Case "frm_Notas_Faturamento_Dinamico_Danfe"
                            ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                    "WHERE CD_LANCAMENTO = " & dalroLor.frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value

                        Case "frm_Outras_Notas_Dinamico_Danfe"
                            ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                    "FROM DBO.SEL_NOTAS_EMITIDAS " & _
                                    "WHERE CD_NOTA = " & dalroLor.frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value

                        Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"
                            If dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                                ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                        "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                        "WHERE CD_LANCAMENTO = " & dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                            Else
                                ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                        "FROM DBO.SEL_NOTAS_EMITIDAS " & _
                                        "WHERE CD_NOTA = " & dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                            End If

                            'MANIFESTO DE DOCUMENTOS FISCAIS ELETRONICOS
                        Case "frm_NFe_Gerenciamento_Faturamento"
                            ' The management and stored-XML screens use the CD_LANCAMENTO cell of
                            ' the current grid row. Faturamento variants read
                            ' SEL_NOTAS_FATURAMENTO.
                            ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                        "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                            "WHERE CD_LANCAMENTO       = " & dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("CD_LANCAMENTO").Value

                        Case "frm_NFe_Armazena_XML_Faturamento"
                            ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                        "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                                            "WHERE CD_LANCAMENTO       = " & dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow().Index).Cells("CD_LANCAMENTO").Value

                        Case "frm_NFe_Gerenciamento_Outras"
                            ' Outras variants read SEL_NOTAS_EMITIDAS, matching the same grid cell
                            ' against CD_NOTA.
                            ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                       "FROM DBO.SEL_NOTAS_EMITIDAS " & _
                                       "   WHERE CD_NOTA       = " & dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("CD_LANCAMENTO").Value

                        Case "frm_NFe_Armazena_XML_Outras"
                            ds_SQL = "SELECT ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " & _
                                            "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " & _
                                            "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " & _
                                            "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " & _
                                            "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " & _
                                            "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " & _
                                            "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " & _
                                            "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " & _
                                            "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " & _
                                      "FROM DBO.SEL_NOTAS_EMITIDAS " & _
                                      "   WHERE CD_NOTA       = " & dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow().Index).Cells("CD_LANCAMENTO").Value
                    End Select

                    ' The current method's name is passed as the first argument. At run time it
                    ' evaluates to "Gera_XML_Distribuicao".
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst, ds_SQL)
                    ' The query text is cleared as soon as it has been used to open the recordset.
                    ds_SQL = String.Empty

                    ' Only the first row is read. If no row matches, the x-variables keep their
                    ' defaults from the top of the routine.
                    If .RecordCount > 0 Then

                        ' CD_STATUS_NFE_RETORNO must convert to an integer. The ISNULL default of
                        ' 0 gives cStat 0.
                        xStatus = CInt(.Fields("CD_STATUS_NFE_RETORNO").Value)
                        xMotivo = .Fields("DS_STATUS_NFE_RETORNO").Value
                        ' Because of the ISNULL wrapper, this column comes back as 0 instead of
                        ' DBNull when unset, so xChave becomes "0" rather than staying empty.
                        If Not IsDBNull(.Fields("NR_CHAVE_NFE").Value) Then
                            xChave = .Fields("NR_CHAVE_NFE").Value
                        End If
                        xProtocolo = .Fields("NR_PROTOCOLO_NFE").Value
                        ' The timestamp is built as date text "yyyy-MM-dd", then "T", then time
                        ' text "HH:mm:ss", for a 19-character local value with no offset. The
                        ' offset is added later, and only for version 4.00 files.
                        xProtDataHora = Mid(Replace(Format(CDate(.Fields("DT_PROTOCOLO_NFE").Value), "yyyy-MM-dd"), "/", "-"), 1, 10) & "T" & Mid(Format(CDate(.Fields("DT_PROTOCOLO_NFE").Value), "HH:mm:ss"), 1, 10)
                        xProtRecibo = .Fields("NR_RECIBO_NFE").Value
                        ' tpAmb, verAplic and digVal in the generated block are taken unchanged
                        ' from these three columns.
                        xStatus_Ambiente = .Fields("NR_AMBIENTE_NFE").Value
                        xVerAplic = .Fields("DS_VERSAO_NFE").Value
                        xDigVal = .Fields("DS_DIGEST_VALUE_NFE").Value

                    End If

                    ' The recordset is released here, before any file work starts.
                    .Close()
                    Rst = Nothing

                End With

                ' Abrir_XML gets a record identifier, the access key, a per-form integer code and
                ' two False flags. It runs before the signed file is searched for below. The
                ' management and stored-XML screens pass the CD_ID cell with code 3 instead of
                ' CD_LANCAMENTO.
                Select Case frm_Chamou

                    Case "frm_Outras_Notas", "frm_Outras_Notas_Danfe"
                        objNFe.Abrir_XML(dalroLor.frm_Outras_Notas.lbl_Cod.Text, dalroLor.frm_Outras_Notas.ed_NFE.Text, 0, False, False)

                    Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_Danfe"
                        objNFe.Abrir_XML(dalroLor.frm_Notas_Faturamento.lbl_Cod.Text, dalroLor.frm_Notas_Faturamento.ed_NFE.Text, 1, False, False)

                    Case "frm_Pedidos_Faturamento_Agrupado_Danfe"
                        ' Same "NFV" split as in the query blocks: 2 for "NFV" rows and 10 for the
                        ' rest.
                        If dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                            objNFe.Abrir_XML(dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 2, False, False)
                        Else
                            objNFe.Abrir_XML(dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 10, False, False)
                        End If

                    Case "frm_Notas_Faturamento_Dinamico_Danfe"
                        ' A DBNull key in the dynamic billing grid leaves the Select without
                        ' calling Abrir_XML. The same guard appears when the file name is chosen
                        ' below.
                        If IsDBNull(dalroLor.frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value) Then Exit Select
                        objNFe.Abrir_XML(dalroLor.frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, dalroLor.frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 2, False, False)

                    Case "frm_Outras_Notas_Dinamico_Danfe"
                        ' This dynamic Outras form passes 13 here, while its web-service call
                        ' above passed 2.
                        objNFe.Abrir_XML(dalroLor.frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, dalroLor.frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 13, False, False)

                    Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"
                        If dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                            objNFe.Abrir_XML(dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 11, False, False)
                        Else
                            objNFe.Abrir_XML(dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, 12, False, False)
                        End If

                        'MANIFESTO DE DOCUMENTOS FISCAIS ELETRONICOS
                    Case "frm_NFe_Gerenciamento_Faturamento"
                        ' All four management and stored-XML cases pass code 3, whether the note
                        ' is Faturamento or Outras.
                        objNFe.Abrir_XML(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("CD_ID").Value, dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value, 3, False, False)

                    Case "frm_NFe_Armazena_XML_Faturamento"
                        objNFe.Abrir_XML(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow().Index).Cells("CD_ID").Value, dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value, 3, False, False)

                    Case "frm_NFe_Gerenciamento_Outras"
                        objNFe.Abrir_XML(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("CD_ID").Value, dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value, 3, False, False)

                    Case "frm_NFe_Armazena_XML_Outras"
                        objNFe.Abrir_XML(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow().Index).Cells("CD_ID").Value, dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value, 3, False, False)

                End Select

                ' Ln_Arquivo ends up holding the signed XML body, or stays empty if no signed file
                ' is found. Documento_Fiscal is the key used to build that file's name.
                Dim Ln_Arquivo As String = "", Documento_Fiscal As String = ""

                ' The file name key comes from the same text box or grid cell used for the
                ' web-service query. For the collective-print form, both origins read
                ' NR_CHAVE_NFE.
                Select Case frm_Chamou
                    'NOTAS FISCAIS DE SAIDAS E SIMILARES
                    Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_Danfe"
                        Documento_Fiscal = dalroLor.frm_Notas_Faturamento.ed_NFE.Text
                    Case "frm_Outras_Notas", "frm_Outras_Notas_Danfe"
                        Documento_Fiscal = dalroLor.frm_Outras_Notas.ed_NFE.Text
                    Case "frm_Pedidos_Faturamento_Agrupado_Danfe"
                        Documento_Fiscal = dalroLor.frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value
                    Case "frm_Notas_Faturamento_Dinamico_Danfe"
                        ' With a DBNull key, Documento_Fiscal stays empty. The file checked for is
                        ' then "\Arquivos\-nfe_sign.xml", and if it is absent nothing is written.
                        If IsDBNull(dalroLor.frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value) Then Exit Select
                        Documento_Fiscal = dalroLor.frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value
                    Case "frm_Outras_Notas_Dinamico_Danfe"
                        Documento_Fiscal = dalroLor.frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value
                    Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"
                        Documento_Fiscal = dalroLor.frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value
                        'MANIFESTO DE DOCUMENTOS FISCAIS ELETRONICOS
                    Case "frm_NFe_Gerenciamento_Faturamento"
                        Documento_Fiscal = dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value
                    Case "frm_NFe_Armazena_XML_Faturamento"
                        Documento_Fiscal = dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value
                    Case "frm_NFe_Gerenciamento_Outras"
                        Documento_Fiscal = dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value
                    Case "frm_NFe_Armazena_XML_Outras"
                        Documento_Fiscal = dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value
                End Select

                ' The Arquivos folder is checked first and NFe\Assinadas second. When both hold
                ' the key's -nfe_sign.xml, the Arquivos copy is used.
                If IO.File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & Documento_Fiscal & "-nfe_sign.xml") Then

                    ' The whole file is read into one string and the reader is closed before any
                    ' output file is created.
                    Dim mr As IO.StreamReader = IO.File.OpenText(My.Application.Info.DirectoryPath & "\Arquivos\" & Documento_Fiscal & "-nfe_sign.xml")

                    Ln_Arquivo = mr.ReadToEnd

                    mr.Close()

                    ' Splitting on "?>" drops the XML declaration, so the body can be embedded
                    ' inside nfeProc. With a declaration present, element 1 keeps the text between
                    ' the first "?>" and any later one. With none, element 0 is the whole file.
                    Dim xDelimitador() As String = Split(Ln_Arquivo, "?>")
                    If xDelimitador.Count > 1 Then
                        Ln_Arquivo = xDelimitador(1)
                    Else
                        Ln_Arquivo = xDelimitador(0)
                    End If

                ElseIf IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Documento_Fiscal & "-nfe_sign.xml") Then

                    ' The fallback folder is read the same way as the Arquivos copy, including the
                    ' declaration strip.
                    Dim mr As IO.StreamReader = IO.File.OpenText(My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Documento_Fiscal & "-nfe_sign.xml")

                    Ln_Arquivo = mr.ReadToEnd

                    mr.Close()

                    ' Same declaration strip as for the Arquivos copy.
                    Dim xDelimitador() As String = Split(Ln_Arquivo, "?>")
                    If xDelimitador.Count > 1 Then
                        Ln_Arquivo = xDelimitador(1)
                    Else
                        Ln_Arquivo = xDelimitador(0)
                    End If

                End If

                '==================================================================================================================
                'ROTINA PARA VERIFICAR SE O TIMEZONE DA XML E IGUAL O TIMEZONE DA MAQUINA
                '==================================================================================================================
                Dim UTCTimeZoneUsuario As System.TimeZone = System.TimeZone.CurrentTimeZone
                ' ModeloNota stays empty when the body has no <mod> tag. Such files take the
                ' wrapping branch below.
                Dim ModeloNota As String = ""
                ' IndexOf is 0-based, Mid is 1-based and "<mod>" is 5 characters long. So if
                ' "<mod>" starts at index 10, Mid starts at position 16, which is index 15. That
                ' is the first character after the tag, and the two characters taken there are the
                ' model value.
                If Ln_Arquivo.Contains("<mod>") Then ModeloNota = Mid(Ln_Arquivo, Ln_Arquivo.IndexOf("<mod>") + 6, 2)

                ' The output folder is created only when there is content to write, so a run with
                ' no signed file leaves the disk untouched.
                If Trim(Ln_Arquivo) <> "" AndAlso Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao") Then System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Distribuicao")

                ' Non-empty content that is not model 62 gets wrapped. Model 62 content falls to
                ' the ElseIf below and is copied unchanged.
                If Trim(Ln_Arquivo) <> "" And ModeloNota <> "62" Then

                    dalroLor.frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição."
                    Application.DoEvents()

                    ' The output name depends on the caller. Most callers use xProtRecibo. The
                    ' management screen lets cmb_Nome_Arquivos pick the receipt, the access key or
                    ' NR_DOCUMENTO. Any existing file with that name is overwritten by CreateText.
                    Select Case frm_Chamou
                        Case "frm_NFe_Gerenciamento_Faturamento", "frm_NFe_Gerenciamento_Outras"
                            ' A receipt that is not numeric or not above zero is replaced by the
                            ' row's access key. For example, the ISNULL default "0" fails
                            ' CDbl("0") > 0, so the file is named after the key.
                            xProtRecibo = If(IsNumeric(xProtRecibo) AndAlso CDbl(xProtRecibo) > 0, xProtRecibo, dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value)
                            ' The combo index decides the name: 0 uses the receipt chosen above, 1
                            ' uses the access key, and 2 uses the NR_DOCUMENTO cell.
                            Select Case dalroLor.frm_NFe_Gerenciamento.cmb_Nome_Arquivos.SelectedIndex
                                Case 0
                                    ms = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & xProtRecibo & "-procNFe.xml")
                                Case 1
                                    ms = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value & "-procNFe.xml")
                                Case 2
                                    ' Index 2 names the file after the grid's NR_DOCUMENTO cell
                                    ' rather than any value read from the database.
                                    ms = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_DOCUMENTO").Value & "-procNFe.xml")
                            End Select
                        ' The stored-XML screen has no name choice and always uses xProtRecibo,
                        ' with no fallback to the key.
                        Case "frm_NFe_Armazena_XML_Faturamento", "frm_NFe_Armazena_XML_Outras"
                            ms = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & xProtRecibo & "-procNFe.xml")
                        ' All single-note, dynamic and collective-print callers name the file
                        ' after the receipt number read from the database. With an unset receipt,
                        ' that name is "0-procNFe.xml".
                        Case Else
                            ms = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & xProtRecibo & "-procNFe.xml")
                    End Select

                    dalroLor.frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição - NF-e."
                    Application.DoEvents()


                    ' nfeProc is opened only when the signed body does not already contain one, so
                    ' a file that already holds a full distribution XML is not wrapped twice.
                    If Not Ln_Arquivo.Contains("<nfeProc") Then
                        ' The versao attribute comes from the main form's st_Versao_NFE text with
                        ' the "Versão NF-e: " prefix removed. For example, "Versão NF-e: 4.00"
                        ' gives versao="4.00".
                        ms.Write("<nfeProc versao=""" & dalroLor.frm_Principal.st_Versao_NFE.Text.Replace("Versão NF-e: ", "") & """ xmlns=""http://www.portalfiscal.inf.br/nfe"">")
                    End If

                    dalroLor.frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição - Dados."
                    Application.DoEvents()

                    ' ASSINATURA RELATIVO A UM DEFEITO MARCADO PELA SERPRO

                    If Not String.IsNullOrWhiteSpace(xProtocolo) Then
                        ' If the body has an infProt whose Id is exactly the protocol number, "ID"
                        ' is put in front of it. For example, Id="123" becomes Id="ID123". A body
                        ' without that exact attribute is left alone.
                        If Ln_Arquivo.Contains("<infProt Id=""" & xProtocolo & """") Then
                            Ln_Arquivo = Ln_Arquivo.Replace("<infProt Id=""" & xProtocolo & """", "<infProt Id=""ID" & xProtocolo & """")
                        End If
                    End If

                    ' The body goes out after the optional nfeProc opening tag and before any
                    ' generated protNFe block, so the signed NFe comes first inside the wrapper.
                    ms.Write(Ln_Arquivo)

                    ' A protNFe block is built only when the body does not already contain one.
                    ' Its fields come from the database row, not from the file.
                    If Not Ln_Arquivo.Contains("<protNFe") Then

                        dalroLor.frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição - Versão."
                        Application.DoEvents()

                        ' protNFe takes the same version text as nfeProc, read again from the main
                        ' form's status label.
                        ms.Write(String.Format("<protNFe versao=""{0}"" xmlns=""http://www.portalfiscal.inf.br/nfe"" >", dalroLor.frm_Principal.st_Versao_NFE.Text.Replace("Versão NF-e: ", "")))

                        dalroLor.frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição - Protocolo."
                        Application.DoEvents()

                        ' The child elements are written in a fixed order: tpAmb, verAplic, chNFe,
                        ' dhRecbto, nProt, digVal, cStat, xMotivo.
                        ms.Write("<infProt>")
                        ms.Write("<tpAmb>" & xStatus_Ambiente & "</tpAmb>")
                        ms.Write("<verAplic>" & xVerAplic & "</verAplic>")
                        ms.Write("<chNFe>" & xChave & "</chNFe>")

                        ' The version is found by searching the body with quotes removed, so
                        ' versao="4.00" matches versao=4.00. Version 1.10 and unknown versions get
                        ' the bare local timestamp.
                        If Replace(Ln_Arquivo, """", "").IndexOf("versao=1.10") >= 0 Then
                            ms.Write("<dhRecbto>" & xProtDataHora & "</dhRecbto>")
                        ElseIf Replace(Ln_Arquivo, """", "").IndexOf("versao=4.00") >= 0 Then
                            ' For version 4.00 the current machine's UTC offset, such as "-03:00",
                            ' is added. It comes from Now, not from the stored protocol time.
                            ms.Write("<dhRecbto>" & xProtDataHora & Now.ToString("zzz") & "</dhRecbto>")
                        Else
                            ms.Write("<dhRecbto>" & xProtDataHora & "</dhRecbto>")
                        End If
                        ' The protocol, digest and status come straight from the database. When
                        ' the query found no row, these are the empty or zero defaults.
                        ms.Write("<nProt>" & xProtocolo & "</nProt>")
                        ms.Write("<digVal>" & xDigVal & "</digVal>")
                        ' cStat is the integer xStatus written in its decimal form.
                        ms.Write("<cStat>" & xStatus & "</cStat>")
                        ms.Write("<xMotivo>" & xMotivo & "</xMotivo>")
                        ms.Write("</infProt>")
                        ms.Write("</protNFe>")
                    End If

                    ' Like the opening tag, the closing nfeProc is written only when the body has
                    ' none. Both checks look at the same Ln_Arquivo string, so they normally
                    ' agree.
                    If Not Ln_Arquivo.Contains("</nfeProc") Then ms.Write("</nfeProc>")

                    ' Closing the writer flushes the text to disk. An exception before this point
                    ' leaves the closing to the Catch block.
                    ms.Close()

                ElseIf Trim(Ln_Arquivo) <> "" Then

                    ' Model 62 content uses the same naming rules as the wrapping branch, but the
                    ' body is written as read, without its XML declaration and with no nfeProc or
                    ' protNFe added.
                    Select Case frm_Chamou
                        Case "frm_NFe_Gerenciamento_Faturamento", "frm_NFe_Gerenciamento_Outras"
                            ' Same receipt-or-key fallback as in the wrapping branch. For example,
                            ' "0" is replaced by the row's access key.
                            xProtRecibo = If(IsNumeric(xProtRecibo) AndAlso CDbl(xProtRecibo) > 0, xProtRecibo, dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value)
                            Select Case dalroLor.frm_NFe_Gerenciamento.cmb_Nome_Arquivos.SelectedIndex
                                Case 0
                                    ms = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & xProtRecibo & "-procNFe.xml")
                                Case 1
                                    ms = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_CHAVE_NFE").Value & "-procNFe.xml")
                                Case 2
                                    ms = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(dalroLor.frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow().Index).Cells("NR_DOCUMENTO").Value & "-procNFe.xml")
                            End Select
                        Case "frm_NFe_Armazena_XML_Faturamento", "frm_NFe_Armazena_XML_Outras"
                            ms = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & xProtRecibo & "-procNFe.xml")
                        Case Else
                            ms = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & xProtRecibo & "-procNFe.xml")
                    End Select
                    ' The body is written without the Id prefix change made in the other branch.
                    ms.Write(Ln_Arquivo)
                    ms.Close()

                End If

            End If

            ' This runs both after a normal finish and when the e-mail caller skips the work. It
            ' does not run after the early Exit Sub or an exception.
            dalroLor.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The inner Try covers the case where ms was never opened or is already closed. Any
            ' error from closing is swallowed, so the original exception is the one reported.
            Try

                ' Closing here releases the output file if an error happened part-way through
                ' writing, leaving whatever text had been flushed.
                ms.Close()
                ms = Nothing

            Catch : End Try

            ' The report combines the exception message with the method name taken at run time,
            ' and the error is not rethrown to the caller.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub

#End Region
End Module
