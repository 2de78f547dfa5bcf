' Handles three steps for one note of the outgoing-invoice form: appending a redispatch carrier's
' registry data to the note's observations, classifying a payment form by its type code, and
' generating, signing and sending an NF-e for one grid row. Gera_NFe reads and may fill the shared
' certificate name in Variaveis, writes the signed key and a history row, then reads the return
' status back from TBL_NOTAS_EMITIDAS and uses it to colour the grid row, reload the grid or start
' later integrations. Each direct UPDATE on TBL_NOTAS_EMITIDAS here is followed by GravarMD5 on
' the same CD_NOTA filter, and each method reports exceptions through Trata_Erros.
Imports Mivorio.Empresarial.Atualizador
Imports Mivorio.Empresarial.Servico
Imports ADODB
Imports System.Text
Imports Mivorio.Empresarial.Servico.DocumentosEdoc

Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one line of carrier data from SEL_ENTIDADES and writes it into DS_OBS of the note;
    ''' Ds_Observacao only decides between overwriting and appending and is never written itself.
    ''' </summary>
    Private Sub Atualiza_Observacoes_Transportador_Redespacho(ByVal Cod_Transportador_Redespacho As String, ByVal Ds_Observacao As String, ByVal Cod_Lancamento_NF As String)
        Try
            ' A non-numeric or non-positive code means no redispatch carrier, so nothing is
            ' queried or written; the comparison below relies on VB converting the string to a
            ' number.
            If Not IsNumeric(Cod_Transportador_Redespacho) Then Exit Sub
            If Cod_Transportador_Redespacho <= 0 Then Exit Sub

            Dim Rst_Tabela As New ADODB.Recordset
            Dim Sql As String = ""
            Dim Ds_Obs As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador Redespacho."
            System.Windows.Forms.Application.DoEvents()

            With Rst_Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT * FROM DBO.SEL_ENTIDADES WHERE (CD_ENTIDADE = " & Cod_Transportador_Redespacho & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, Sql)
            Sql = String.Empty

            ' Null fields are skipped with their separators, e.g. name X, address Rua A, number
            ' 10, city C, UF SP and no IE or CPF/CNPJ gives "Transportador Redespacho - X,Rua A,
            ' 10, C/SP, ". If the carrier is not found, the note is left unchanged.
            If Rst_Tabela.RecordCount > 0 Then
                If Not IsDBNull(Rst_Tabela.Fields("DS_ENTIDADE").Value) Then Ds_Obs = Ds_Obs + "Transportador Redespacho - " & Rst_Tabela.Fields("DS_ENTIDADE").Value & ","
                If Not IsDBNull(Rst_Tabela.Fields("DS_ENDERECO").Value) Then Ds_Obs = Ds_Obs & Rst_Tabela.Fields("DS_ENDERECO").Value & ", "
                If Not IsDBNull(Rst_Tabela.Fields("NR_NUMERO").Value) Then Ds_Obs = Ds_Obs & Rst_Tabela.Fields("NR_NUMERO").Value & ", "
                If Not IsDBNull(Rst_Tabela.Fields("DS_CIDADE").Value) Then Ds_Obs = Ds_Obs & Rst_Tabela.Fields("DS_CIDADE").Value & "/"
                If Not IsDBNull(Rst_Tabela.Fields("DS_UF").Value) Then Ds_Obs = Ds_Obs & Rst_Tabela.Fields("DS_UF").Value & ", "
                If Not IsDBNull(Rst_Tabela.Fields("NR_IE").Value) Then Ds_Obs = Ds_Obs & Rst_Tabela.Fields("NR_IE").Value & ", "
                If Not IsDBNull(Rst_Tabela.Fields("NR_CPFCNPJ").Value) Then Ds_Obs = Ds_Obs & Rst_Tabela.Fields("NR_CPFCNPJ").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações do Lançamento."
                System.Windows.Forms.Application.DoEvents()

                ' With blank form observations the stored DS_OBS is replaced; otherwise the text
                ' is added after a space, and ISNULL keeps a NULL column from turning the whole
                ' concatenation into NULL.
                If Trim(Ds_Observacao) = "" Then
                    ' Single quotes are doubled so carrier names containing apostrophes stay
                    ' inside the SQL literal.
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = '" & Replace(Ds_Obs, "'", "''") & "' WHERE (CD_NOTA = " & Cod_Lancamento_NF & ")")
                Else
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = ISNULL(DS_OBS, '') + ' " & Replace(Ds_Obs, "'", "''") & "' WHERE (CD_NOTA = " & Cod_Lancamento_NF & ")")
                End If

                Call GravarMD5($"CD_NOTA = {Cod_Lancamento_NF}", "TBL_NOTAS_EMITIDAS", "")
            End If

            Rst_Tabela.Close()
            Rst_Tabela = Nothing
            Exit Sub

        Catch vErro As Exception
            Trata_Erros(vErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the payment form's CD_TIPO_PAGAMENTO is 0; when an exception is
    ''' caught the function ends without assignment and returns the Boolean default False.
    ''' </summary>
    Function Verifica_Forma_Pagamento(Cod_Forma_Pagamento As Long) As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
            System.Windows.Forms.Application.DoEvents()

            Dim Rst_Tabela As New ADODB.Recordset
            Dim Sql As String = ""

            With Rst_Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, Sql)
            Sql = String.Empty

            If Rst_Tabela.Fields("CD_TIPO_PAGAMENTO").Value = 0 Then
                Verifica_Forma_Pagamento = True
            Else
                Verifica_Forma_Pagamento = False
            End If

            Rst_Tabela.Close()
            Rst_Tabela = Nothing

        Catch vErro As Exception
            Trata_Erros(vErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Generates, signs and sends the NF-e for one note and reacts to the stored return status;
    ''' listaErros is replaced only when the method reaches its end, so early exits and errors leave
    ''' the caller's builder as it was.
    ''' </summary>
    Private Sub Gera_NFe(Nr_Documento As String, Cod_Lancamento_NF As String, Nr_Linha_Grid_NF As Long, X_Retransmissao As Boolean, ByRef listaErros As StringBuilder)
        Try
            Dim XArquivo_NFe As New nfe
            Dim Ds_Arquivo As String = ""

            Dim Cod_Entidade As Integer = 0
            Dim listaErrosSimplificada As New System.Text.StringBuilder

            ' The flag is inverted, so it is true when the central certificate service is not in
            ' use and a locally installed certificate name is needed.
            Dim usarWebCert As Boolean? = (Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados)
            usarWebCert = Not usarWebCert

            ' The certificate name is looked up once and kept in Variaveis for later calls; if
            ' none is chosen the whole generation is abandoned.
            If usarWebCert AndAlso Trim(Variaveis.Ds_Nome_Certificado) = "" Then

                Variaveis.Ds_Nome_Certificado = XArquivo_NFe.Busca_Nome_X509()

                If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                    Exit Sub
                End If

            End If

            ' A note without a numeric document number still gets its XML built and signed into
            ' the Validacao folder, so it can be checked before it is refused below.
            If Not IsNumeric(Nr_Documento) Then
                XArquivo_NFe.XML_NFE_Outras_Notas_3_10(Ds_Arquivo, Cod_Lancamento_NF)

                If XArquivo_NFe.Assinar(Ds_Arquivo, "0", Variaveis.Ds_Nome_Certificado, "Validacao") <> "" Then
                    XArquivo_NFe.Grava_XML_DataBase(Cod_Lancamento_NF, Ds_Arquivo, My.Application.Info.DirectoryPath & "\NFe\Validacao\" & Ds_Arquivo & "-nfe_sign.xml", 13)
                End If
            End If

            If Not IsNumeric(Nr_Documento) Then
                MsgBox("Lançamento [ " & Cod_Lancamento_NF & " ]  ainda não foi Faturado. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                dgv_Nota.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.LightCoral

                Exit Sub
            End If

            ' The XML builder is called again so that Ds_Arquivo, used below as file name stem and
            ' key, comes from this run.
            Me.Cursor = Cursors.WaitCursor

            Variaveis.frm_Chamou = Me.Name

            XArquivo_NFe.XML_NFE_Outras_Notas_3_10(Ds_Arquivo, Cod_Lancamento_NF)

            ' Only a non-empty result from Assinar leads to saving the key, sending to the
            ' NfeAutorizacao service and storing the signed XML.
            If XArquivo_NFe.Assinar(Ds_Arquivo, "0", Variaveis.Ds_Nome_Certificado, "Assinadas") <> "" Then
                CnBanco.Execute("UPDATE TBL_NOTAS_EMITIDAS SET NR_CHAVE_NFE = '" & Ds_Arquivo & "' WHERE CD_NOTA = " & Cod_Lancamento_NF)
                Call GravarMD5($"CD_NOTA = {Cod_Lancamento_NF}", "TBL_NOTAS_EMITIDAS", "")
                XArquivo_NFe.WS_EnviarNFE_3_10(Variaveis.Ds_Nome_Certificado, XArquivo_NFe.WS_Endereco("NfeAutorizacao", Nothing, 0), Ds_Arquivo, 13, False)

                XArquivo_NFe.Grava_XML_DataBase(Cod_Lancamento_NF, Ds_Arquivo, My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Ds_Arquivo & "-nfe_sign.xml", 13)
            End If

            Codigo_Pesquisado = Cod_Lancamento_NF

            frm_Principal.st_Status.Text = "Aguarde... Gravando Historicos NF-e."
            System.Windows.Forms.Application.DoEvents()

            ' The history row keeps the first 44 characters of Ds_Arquivo as the access key,
            ' whether or not the signing above succeeded.
            CnBanco.Execute("INSERT INTO DBO.TBL_NFE_HISTORICOS (CD_ORIGEM, CD_USUARIO, NR_CHAVE_NFE, NR_DOCUMENTO) VALUES (1, " & Codigo_Usuario & ", '" & Mid(Ds_Arquivo, 1, 44) & "', " & Nr_Documento & ")")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Status da NF-e."
            System.Windows.Forms.Application.DoEvents()

            Dim Status As String
            ' The status is read back from the database rather than taken from the send call, so
            ' whatever the sending step stored decides the branch below.
            Status = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS_NFE_RETORNO", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & Cod_Lancamento_NF, "", "")

            Atualiza_Chave_Lancamento_Serie(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE_NF", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & Cod_Lancamento_NF, "", ""), Nr_Documento, Ds_Arquivo, Status)

            Me.Cursor = Cursors.Default

            ' Status "100" is the authorised case; any other value, including an empty one, goes
            ' to the failure branch.
            If Status = "100" Then

                If Variaveis.X_WebService Then
                    ' A non-numeric note code ends the method here, before the row is coloured and
                    ' before listaErros is replaced.
                    If Not IsNumeric(Cod_Lancamento_NF) Then Exit Sub

                    Dim Mivorio_Tributario As New Mivorio_Tributario
                    Dim Configuracao As New jalneMex.Conexao

                    Configuracao.CnBanco_Principal = ConexaoBd.CnBanco
                    Configuracao.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                    Configuracao.X_Database_Log_Principal = Variaveis.X_Database_Log

                    Get_Exportacao_Arquivos("frm_Integracao_WS_Mivorio_Tributario", False)

                    Call Mivorio_Tributario.LctoFisSai_Faturamento(Cod_Lancamento_NF, True, True)
                End If

                dgv_Nota.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.PaleGreen
                dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("X_TRANSMITIR").Value = True

                If X_Retransmissao Then
                    Dim Ds_Nota As String = ""

                    ' The key for the DANFE is taken from the current grid row, while document
                    ' number and note code come from row Nr_Linha_Grid_NF.
                    If Not IsDBNull(dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value) Then
                        Ds_Nota = dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value
                    End If

                    If dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("CD_STATUS_NFE_RETORNO").Value = 100 Then
                        If MsgBox("Deseja Imprimir a Danfe?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                            Call Relatorio_Danfe(Ds_Nota, dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("NR_DOCUMENTO").Value, dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("CD_LANCAMENTO").Value)
                        End If
                    End If
                End If

                Cod_Entidade = retornarValorConsulta(Of Integer)($"SELECT CD_ENTIDADE FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {Cod_Lancamento_NF}", 0, False)

                ' Automatic e-document sending runs only when integration data exists and asks for
                ' it; its result text goes into the error list.
                If (dadosIntegracao?.integrarAutomaticamente).GetValueOrDefault(False) Then
                    listaErrosSimplificada.AppendLine(EnviarEDoc(Cod_Lancamento_NF, Cod_Entidade))
                End If

            Else
                ' On a failed retransmission every note shown in the grid is reloaded, e.g. codes
                ' 5 and 8 give the filter "(CD_NOTA = 5 OR CD_NOTA = 8)".
                If X_Retransmissao Then
                    Dim Ds_Nota As String = ""

                    For I As Integer = 0 To dgv_Nota.RowCount - 1
                        If Trim(Ds_Nota) = "" Then
                            Ds_Nota = "CD_NOTA = " & dgv_Nota.Rows(I).Cells("CD_LANCAMENTO").Value
                        Else
                            Ds_Nota = Ds_Nota & " OR CD_NOTA = " & dgv_Nota.Rows(I).Cells("CD_LANCAMENTO").Value
                        End If
                    Next

                    ' An empty grid yields no filter, and the method exits without reloading or
                    ' marking the row.
                    If Trim(Ds_Nota) <> "" Then
                        Ds_Nota = "(" & Ds_Nota & ")"
                    Else
                        Exit Sub
                    End If

                    Carrega_Grid_Notas(Ds_Nota)
                End If

                ' This indexes the grid after any reload above, so the row at Nr_Linha_Grid_NF is
                ' the one marked.
                dgv_Nota.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.LightCoral
                dgv_Nota.Rows(Nr_Linha_Grid_NF).Selected = False
            End If

            ' The caller receives a new builder, not additions to the one it passed in.
            listaErros = listaErrosSimplificada

        Catch vErro As Exception
            Trata_Erros(vErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
