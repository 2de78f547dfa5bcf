' Uploads the invoice's NF-e XML to the branch's FTP folder and prepares the duplicata report, all
' as private procedures of the invoice form. Every procedure shares the CnBanco connection, uses
' lbl_Cod.Text as the key of the current invoice entry and reports progress on frm_Principal's
' status bar. SQL is built by joining the text of form controls into the statement.
' Relatorio_Duplicata checks that the entry is invoiced and that its carteira allows duplicatas,
' then calls Gera_Parcelas_Duplicata, which fills TMP_DUPLICATA for the current user. The report
' formula then filters on that same entry and user.
#Region "Bibliotecas"
Imports System.IO
Imports System.Net
Imports ADODB
Imports dalroLor.ConexaoBd
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
#End Region

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

#Region "Procedures"

    ''' <summary>
    ''' Grava Arquivo XML no FTP Online
    ''' </summary>
    Private Sub Arquivo_XML_FTP(ByVal X_Gravar_Novamente As Boolean)
        ' Any exception goes straight to Trata_Erros, which skips the status and cursor resets at
        ' the end of the method.
        Try
            Dim Rst_Recordset As New ADODB.Recordset
            Dim X_SQL As String
            Dim X_Pasta_FTP As String
            Dim X_Entidade_CPF_CNPJ As String
            Dim X_Arquivo_Origem As String
            Dim X_Usuario As String
            Dim X_Senha As String
            Dim X_Chave_Acesso_NFe As String
            Dim X_Arquivo_Gravado As String
            ' This flag decides whether the upload is skipped because it already happened; it
            ' starts False.
            Dim X_Gravou_XML_FTP As Boolean = False

            With Rst_Recordset
                frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações Gravar NF-e OnLine."
                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()

                .ActiveConnection = CnBanco
                ' A client-side cursor lets RecordCount hold the real row count, which the test
                ' below depends on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Reads the FTP settings of branch ed_Filial in company Codigo_Empresa; only the
                ' current (first) row is used.
                X_SQL = "SELECT NR_NOME_ARQUIVOS, DS_ENDERECO_FTP_NFE, DS_ENDERECO_FTP_CTE, X_ENDERECO_FTP_NFE_CNPJ, X_GRAVA_XML_NFE_FTP, X_GRAVA_XML_CTE_FTP, DS_USUARIO_FTP, DS_SENHA_FTP FROM DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS WHERE " _
                        & "(CD_EMPRESA = " & Codigo_Empresa & ")" _
                        & " And (CD_FILIAL = " & ed_Filial.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Recordset, X_SQL)
                X_SQL = String.Empty

                ' If the branch has no settings row, the method ends quietly, with no message even
                ' on a forced resend.
                If .RecordCount > 0 Then
                    If .Fields("X_GRAVA_XML_NFE_FTP").Value = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Grava Arquivo NF-e OnLine."
                        Application.DoEvents()

                        ' A forced resend ignores the stored flag. Otherwise X_GRAVOU_XML_FTP on
                        ' the invoice row is read, so the same XML is not sent twice.
                        If X_Gravar_Novamente Then
                            X_Gravou_XML_FTP = False
                        Else
                            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_GRAVOU_XML_FTP", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "") = False Then
                                X_Gravou_XML_FTP = False
                            Else
                                X_Gravou_XML_FTP = True
                            End If
                        End If

                        If X_Gravou_XML_FTP Then
                            Cursor.Current = Cursors.Default
                            .Close()
                            Exit Sub
                        Else
                            ' Each of the three settings (address, user, password) is checked only
                            ' for DBNull; a missing one closes the recordset and exits without
                            ' uploading.
                            If IsDBNull(.Fields("DS_ENDERECO_FTP_NFE").Value) Then
                                MsgBox("Endereço FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & "Verifique o Cadastro da Filial.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                Cursor.Current = Cursors.Default
                                .Close()
                                Exit Sub
                            End If

                            If IsDBNull(.Fields("DS_USUARIO_FTP").Value) Then
                                MsgBox("Usuário FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & "Verifique o Cadastro da Filial.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                Cursor.Current = Cursors.Default
                                .Close()
                                Exit Sub
                            End If

                            If IsDBNull(.Fields("DS_SENHA_FTP").Value) Then
                                MsgBox("Senha FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & "Verifique o Cadastro da Filial.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                                Cursor.Current = Cursors.Default
                                .Close()
                                Exit Sub
                            End If

                            ' This runs before the local file lookup below.
                            Call Gera_XML_Distribuicao(False)

                            ' Strips ".", "/" and "-" from the client's CPF/CNPJ. For example,
                            ' "12.345.678/0001-90" becomes "12345678000190" (14 digits), and
                            ' "123.456.789-09" becomes "12345678909" (11 digits).
                            X_Entidade_CPF_CNPJ = Replace(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", ""), ".", "")
                            X_Entidade_CPF_CNPJ = Replace(X_Entidade_CPF_CNPJ, "/", "")
                            X_Entidade_CPF_CNPJ = Replace(X_Entidade_CPF_CNPJ, "-", "")

                            X_Pasta_FTP = ""
                            ' When X_ENDERECO_FTP_NFE_CNPJ is set, files go into a subfolder of
                            ' the base address named by the client's digits, e.g. base +
                            ' "/12345678000190".
                            If .Fields("X_ENDERECO_FTP_NFE_CNPJ").Value = True Then
                                X_Pasta_FTP = .Fields("DS_ENDERECO_FTP_NFE").Value & "/" & X_Entidade_CPF_CNPJ
                            Else
                                X_Pasta_FTP = .Fields("DS_ENDERECO_FTP_NFE").Value
                            End If
                            X_Usuario = .Fields("DS_USUARIO_FTP").Value
                            X_Senha = .Fields("DS_SENHA_FTP").Value

                            X_Arquivo_Gravado = "" : X_Arquivo_Origem = ""
                            ' NR_RECIBO_NFE supplies the key that names the local distribution
                            ' file.
                            X_Chave_Acesso_NFe = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_RECIBO_NFE", "TBL_NOTAS_FATURAMENTO", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")", "", "")

                            ' Prefers the authorized "<key>-procNFe.xml" and falls back to the
                            ' signed "<ed_NFE>-nfe_sign.xml". If neither exists, the source path
                            ' stays empty, File.ReadAllBytes raises, and the outer handler reports
                            ' the error.
                            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & X_Chave_Acesso_NFe & "-procNFe.xml") Then
                                X_Arquivo_Origem = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & X_Chave_Acesso_NFe & "-procNFe.xml"
                                X_Arquivo_Gravado = X_Chave_Acesso_NFe & "-procNFe.xml"
                            ElseIf File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & ed_NFE.Text & "-nfe_sign.xml") Then
                                '-- Versões Anteriores, Arquivo Antes da Autorização dele.
                                X_Arquivo_Origem = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & ed_NFE.Text & "-nfe_sign.xml"
                                X_Arquivo_Gravado = ed_NFE.Text & "-nfe_sign.xml"
                            End If

                            ' With naming mode 1, the remote name is replaced by "J" for 14-digit
                            ' CNPJs or "F" otherwise, then the digits padded to 14, then the
                            ' document number padded to 8. For example, CPF 12345678909 with
                            ' document 152 gives "F0001234567890900000152.xml".
                            If .Fields("NR_NOME_ARQUIVOS").Value = 1 Then
                                If Len(X_Entidade_CPF_CNPJ) = 14 Then
                                    X_Arquivo_Gravado = "J" & X_Entidade_CPF_CNPJ.PadLeft(14, "0") & Format(CDbl(ed_Documento.Text), "00000000") & ".xml"
                                Else
                                    X_Arquivo_Gravado = "F" & X_Entidade_CPF_CNPJ.PadLeft(14, "0") & Format(CDbl(ed_Documento.Text), "00000000") & ".xml"
                                End If
                            End If

                            Dim ftpRequest As FtpWebRequest = WebRequest.Create(X_Pasta_FTP)
                            Dim UploadFilePath As String

                            ' The target URL is folder + "/" + remote name. WebRequest.Create
                            ' returns an FtpWebRequest only for an ftp scheme, so the DirectCast
                            ' relies on the configured address using one.
                            UploadFilePath = X_Pasta_FTP & "/" & X_Arquivo_Gravado
                            'Nome e local do arquivo a ser carregado.
                            Dim ftp As FtpWebRequest = DirectCast(WebRequest.Create(UploadFilePath), FtpWebRequest)
                            ftp.Method = WebRequestMethods.Ftp.UploadFile
                            'Especifica o nome de usuário e senha para acessar o servidor FTP.
                            ftp.Credentials = New NetworkCredential(X_Usuario, X_Senha)

                            'Lê o arquivo em um buffer
                            Dim buffer() As Byte = File.ReadAllBytes(X_Arquivo_Origem)

                            ' The whole file is held in memory and written in one call. Only
                            ' WebException is handled here; any other error reaches the outer
                            ' handler.
                            Try
                                'Obtém o gravador usado para fazer upload do arquivo
                                Using Ftp_Stream As Stream = ftp.GetRequestStream

                                    'Grava o conteúdo do arquivo no request stream para fazer upload.
                                    Ftp_Stream.Write(buffer, 0, buffer.Length)
                                End Using
                            Catch ex As WebException
                                ' A "File unavailable" text in the error is shown as a missing
                                ' server folder, typically the per-client subfolder; every other
                                ' FTP error gets a generic message.
                                If ex.Message.ToString.IndexOf("File unavailable") >= 0 Then
                                    MsgBox("Pasta não Está Configurada no FTP para o Cliente/Entidade Atual!" & vbNewLine & "Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP." & vbNewLine & "Erro Original: " & ex.Message, vbExclamation + vbOKOnly, My.Application.Info.Title)
                                Else
                                    MsgBox("Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP" & vbNewLine & "Motivo: " & ex.Message, vbExclamation + vbOKOnly, My.Application.Info.Title)
                                End If
                                ' On failure the flag is not set, so the next non-forced call
                                ' tries the upload again.
                                .Close()
                                frm_Principal.st_Status.Text = "Pronto."
                                Cursor.Current = Cursors.Default
                                Exit Sub
                            End Try

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Envio XML/NF-e OnLine."
                            Application.DoEvents()

                            ' The invoice is marked as uploaded only after the stream was written
                            ' without a WebException; this is the flag read by the check above.
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET X_GRAVOU_XML_FTP = 1 WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                        End If
                    ElseIf X_Gravar_Novamente Then
                        ' Only a forced resend warns that the branch has FTP upload turned off;
                        ' the automatic call stays silent.
                        MsgBox("Filial não Configurada para Gravar Arquivo NF-e OnLine", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    End If
                End If

                .Close()
            End With

            Rst_Recordset = Nothing
            frm_Principal.st_Status.Text = "Pronto."
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the duplicata report: it validates the entry and the carteira, rebuilds the user's
    ''' temporary parcel rows, then hands a record-selection formula to the report.
    ''' </summary>
    Private Sub Relatorio_Duplicata()
        Try
            ' Needs a numeric document number and status 2. Or evaluates both sides, and a
            ' non-numeric ed_Status.Text fails the conversion to 2, which Trata_Erros reports.
            If Not IsNumeric(ed_Documento.Text) Or Not ed_Status.Text = 2 Then
                MsgBox("Lançamento Atual ainda não foi Faturado. Processo não pode ser Realizado.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Rst_Recordset As New ADODB.Recordset
            Dim X_SQL As String

            frm_Principal.st_Status.Text = "Aguarde... Verificando Carteira."
            Application.DoEvents()

            With Rst_Recordset
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Reading the field with no matching carteira row raises an error on EOF, which
                ' goes to Trata_Erros.
                X_SQL = "SELECT X_DUPLICATA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE (CD_CARTEIRA = " & txt_Carteira.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Recordset, X_SQL)
                X_SQL = String.Empty

                ' A carteira with X_DUPLICATA off blocks printing.
                If .Fields("X_DUPLICATA").Value = False Then
                    MsgBox("Não é Permitida a Impressão de Duplicata para a Carteira:" & Chr(13) & Trim(txt_Carteira.Text) & " - " & lbl_Carteira.Text, vbExclamation + vbOKOnly, My.Application.Info.Title)
                    .Close()
                    Exit Sub
                End If

                .Close()
            End With

            Rst_Recordset = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' frm_Chamou becomes the form name plus "_Duplicata", e.g.
            ' "frm_Notas_Faturamento_NFSe_Duplicata", before the print settings form is shown.
            frm_Chamou = Me.Name & "_Duplicata"
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' A False result means Trata_Erros has already reported the error; no report is
            ' opened, and the status bar keeps its last text.
            If Not Gera_Parcelas_Duplicata() Then Exit Sub

            ' Filters on both the entry and Codigo_Usuario, matching the rows
            ' Gera_Parcelas_Duplicata just inserted, so other users' temporary rows for the same
            ' entry are left out.
            Ds_Formula_Relatorio = "{TMP_DUPLICATA.CD_LANCAMENTO} = " & lbl_Cod.Text & " And {TMP_DUPLICATA.CD_USUARIO} = " & Codigo_Usuario

            Centra_Relatorio("rel_Duplicata.lay", "DUPLICATA.", "Duplicata", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True after copying each parcel of the entry into TMP_DUPLICATA, even when there are
    ''' none (the report is then empty), and returns False after reporting any error.
    ''' </summary>
    Private Function Gera_Parcelas_Duplicata() As Boolean
        Try
            Dim X_SQL As String
            Dim Rst_Recordset As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Clears only this user's rows first, so a rerun does not duplicate parcels and other
            ' users' pending reports are untouched.
            CnBanco.Execute("DELETE FROM DBO.TMP_DUPLICATA WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()

            With Rst_Recordset
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Recordset, X_SQL)
                X_SQL = String.Empty

                ' Without parcels the loop is skipped, and the function still succeeds.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        ' One INSERT...SELECT per parcel reads the view
                        ' SEL_NOTAS_FATURAMENTO_DUPLICATA filtered by entry and parcel number. The
                        ' column lists pair by position, so the view's NR_DOCUMENTO fills
                        ' NR_CUPOMFISCAL and DS_LOGOMARCA fills IM_LOGOMARCA. The user code and
                        ' NumeroToExtenso(!VL_PARCELA), computed client-side from the parcel row,
                        ' are embedded as literals.
                        CnBanco.Execute("INSERT INTO DBO.TMP_DUPLICATA (CD_LANCAMENTO, NR_PARCELA, " _
                                        & "    CD_USUARIO, " _
                                        & "        DS_REGIAO, CD_CIDADE_COBRANCA, DS_CIDADE_COBRANCA, DS_UF_COBRANCA, DS_ENDERECO_COBRANCA, DS_BAIRRO_COBRANCA, DS_LETRA_COBRANCA, NR_CEP_COBRANCA, NR_CAIXAPOSTAL_COBRANCA, NR_NUMERO_COBRANCA, DS_COMPLEMENTO_COBRANCA, VL_PARCELA, " _
                                        & "DS_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_NUMERO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, NR_CEP_FILIAL, " _
                                        & "NR_DOCUMENTO, DS_CARTEIRA, DS_CLIENTE, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, NR_NUMERO_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CEP_CLIENTE, " _
                                        & "DT_EMISSAO, CD_CLIENTE, NR_CUPOMFISCAL, NR_PARCELAS, DT_VENCIMENTO, " _
                                        & "     DS_PARCELA_EXTENSO, " _
                                        & "                               IM_LOGOMARCA)" _
                                        & "SELECT " _
                                        & "                        CD_LANCAMENTO, NR_PARCELA, " & Codigo_Usuario & ", " _
                                        & "DS_REGIAO, CD_CIDADE_COBRANCA, DS_CIDADE_COBRANCA, DS_UF_COBRANCA, DS_ENDERECO_COBRANCA, DS_BAIRRO_COBRANCA, DS_LETRA_COBRANCA, NR_CEP_COBRANCA, NR_CAIXAPOSTAL_COBRANCA, NR_NUMERO_COBRANCA, DS_COMPLEMENTO_COBRANCA, VL_PARCELA, " _
                                        & "DS_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_NUMERO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, NR_CEP_FILIAL, " _
                                        & "NR_DOCUMENTO, DS_CARTEIRA, DS_CLIENTE, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, NR_NUMERO_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CEP_CLIENTE, " _
                                        & "DT_EMISSAO, CD_CLIENTE, NR_DOCUMENTO,   " _
                                        & "NR_PARCELAS, DT_VENCIMENTO, " _
                                        & "'" & NumeroToExtenso(!VL_PARCELA) & "', " _
                                        & "DS_LOGOMARCA " _
                                        & "FROM DBO.SEL_NOTAS_FATURAMENTO_DUPLICATA WHERE (CD_LANCAMENTO = " & !CD_LANCAMENTO & ")" _
                                        & " AND (NR_PARCELA = " & !NR_PARCELA & ")")
                        ' Advancing here is what ends the loop at EOF; each iteration issues its
                        ' own statement on CnBanco.
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            Rst_Recordset = Nothing
            frm_Principal.st_Status.Text = "Pronto."
            Return True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the written-out amount (DS_PARCELA_EXTENSO) of every parcel of the current entry
    ''' from its VL_PARCELA, using the same read-then-execute loop as Gera_Parcelas_Duplicata. It
    ''' returns nothing, so callers cannot tell a failure, which only shows through Trata_Erros.
    ''' </summary>
    Private Sub Atualiza_Valor_Extenso_Parcelas()
        Try
            Dim Rst_Recordset As New ADODB.Recordset
            Dim X_SQL As String

            frm_Principal.st_Status.Text = "Aguarde... Traduzindo Valor das Parcelas."
            Application.DoEvents()

            With Rst_Recordset
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Recordset, X_SQL)
                X_SQL = String.Empty

                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        ' Filtering on lbl_Cod.Text instead of !CD_LANCAMENTO gives the same rows,
                        ' because the recordset was selected by that key.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_PARCELAS SET " _
                                        & "DS_PARCELA_EXTENSO = '" & NumeroToExtenso(!VL_PARCELA) & "'" _
                                        & " WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")" _
                                        & " AND (NR_PARCELA = " & !NR_PARCELA & ")")

                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            Rst_Recordset = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
