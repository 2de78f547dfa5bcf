Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Negocios.Certificado
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Invoices the entry: runs the checks (saved, not imported, not yet invoiced, with value, not
    ''' already sent to SEFAZ, customer not blocked, fields valid, CFOPs, stock, export data,
    ''' financial pending items and credit limit, active series), numbers the document, moves the
    ''' stock, generates the receivables and slips and prints the invoice. X_NFe or X_NFSe when the
    ''' invoicing precedes an electronic document; X_Reprocessar_Faturamento keeps the number
    ''' already given.
    ''' </summary>
    Private Sub Documento_NotaFiscal(ByVal X_NFe As Boolean, ByVal X_NFSe As Boolean, ByVal X_Reprocessar_Faturamento As Boolean)
        Try
            If X_Lancamento_Incompleto() Then Exit Sub
            If X_Documento_Importado() Then Exit Sub
            If X_Nota_Faturada(X_NFe, X_NFSe) Then Exit Sub
            ' An electronic document already invoiced goes on to its transmission as it is.
            If X_Nota_Eletronica_Faturada(X_NFe) Then Exit Sub
            If X_Documento_Sem_Valor() Then Exit Sub
            If X_Documento_Faturado_Sefaz() Then Exit Sub
            If X_Faturamento_Bloqueado_Para_Cliente() Then Exit Sub
            If X_Campos_Nao_Validados() Then Exit Sub
            If X_Material_Sem_CFOP() Then Exit Sub
            If Not X_Produto_Tem_Estoque() Then Exit Sub
            If X_Exportacao_Documento_Fatura AndAlso X_Falta_Dados_Exportacao_Alerta() Then Exit Sub
            If Finalizar_Por_Pendencia_Financeira(X_NFe, X_NFSe) Then Exit Sub
            If Finalizar_Por_Passar_Limite_Credito(X_NFe, X_NFSe) Then Exit Sub
            If Not X_Confirmar_Faturar_Lancamento(X_Reprocessar_Faturamento) Then Exit Sub

            Dim X_NotaFiscal As Boolean = True

            If Not Faturar_Lancamento(X_Reprocessar_Faturamento, X_NotaFiscal, X_NFe) Then
                Erro_Faturar_Nota()
                Exit Sub
            End If

            If Not Atualizar_Estoque() OrElse Not Atualizar_Estoque_Servico() Then
                Erro_Faturar_Nota()
                Exit Sub
            End If

            ReterImpostosCumulativosSobreServicos()

            If Not Verificar_Forma_Pagamento() Then
                Erro_Faturar_Nota()
                Exit Sub
            End If

            Atualizar_Numero_Parcelas()
            Verificar_Existencia_Parcelas()
            Atualizar_Valor_Ultima_Venda()

            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()

            Gera_Dados_Boleto_Automatico()
            Verificar_Impressao_Boleto_Duplicata()
            Gerar_Venda_Ordem()
            Verificar_Serie_Imprime_Fatura(X_NotaFiscal, X_NFe, X_NFSe)

            Atualizar_Menu_Status("Pronto.")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the entry the next number of its series (NR_ULTIMA_NOTA + 1) and the next NSU, unless
    ''' it already has a number. 1 when the entry is numbered, 0 when the number is taken by another
    ''' entry or the series is not linked to the branch.
    ''' </summary>
    Private Function Documento_NotaFiscal_Numero(ByVal X_NFe As Boolean) As Byte
        Return Numerar_Documento(txt_SerieNF.Text)
    End Function

    ''' <summary>
    ''' Reprocessing keeps the number the entry already has; only an entry without one is numbered.
    ''' </summary>
    Private Function Documento_NotaFiscal_Numero_Reprocessar(ByVal X_NFe As Boolean) As Byte
        If IsNumeric(ed_Documento.Text) Then Return 1
        Return Documento_NotaFiscal_Numero(X_NFe)
    End Function

    ''' <summary>
    ''' Numbers the entry in the series chosen to send the service data (Cod_Serie_Enviar_Dados_NFSE)
    ''' when only the NFS-e data is generated.
    ''' </summary>
    Private Sub Documento_NotaFiscal_Numero_Enviar_NFSE()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Numerar_Documento(CStr(Cod_Serie_Enviar_Dados_NFSE)) = 1 Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function Numerar_Documento(ByVal Cod_Serie_NF As String) As Byte
        Dim Nr_Sequencia As Long = 1
        Try
            Dim Cod_Filial As Long = CLng(ed_Filial.Text)
            Dim Cod_Serie As Long = CLng(Cod_Serie_NF)
            Dim Cod_Lancamento_NF As Long = CLng(lbl_Cod.Text)
            Dim numeroDocumento As String = ed_Documento.Text

            Dim Tabela As New Recordset
            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tabela, "SELECT ISNULL(NR_ULTIMA_NOTA,0) AS NR_DOCUMENTO, ISNULL(NR_ULTIMA_NSU,0) AS NR_NSU FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_SERIE = " & Cod_Serie & ") AND (CD_EMPRESA = " & CLng(Codigo_Empresa) & ") AND (CD_FILIAL = " & Cod_Filial & ")")
                If .RecordCount > 0 Then
                    If Not IsNumeric(numeroDocumento) Then
                        numeroDocumento = .Fields("NR_DOCUMENTO").Value + 1
                        If Not Busca_Duplicidade_Lancamento_Serie(Cod_Serie, numeroDocumento, "NFV", Cod_Lancamento_NF, Codigo_Empresa, Cod_Filial) Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_DOCUMENTO = " & CLng(numeroDocumento) & " WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")
                            CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NOTA = " & CLng(numeroDocumento) & " WHERE (CD_SERIE = " & Cod_Serie & ") AND (CD_EMPRESA = " & CLng(Codigo_Empresa) & ") AND (CD_FILIAL = " & Cod_Filial & ")")
                            Gravar_Lancamento_Serie(Cod_Serie, numeroDocumento, "NFV", Cod_Lancamento_NF, Codigo_Empresa, Cod_Filial)
                            ed_Documento.Text = numeroDocumento
                        Else
                            Exibe_Duplicidade_Lancamento_Serie(Cod_Serie, numeroDocumento, "NFV", Cod_Lancamento_NF, Codigo_Empresa, Cod_Filial)
                            Nr_Sequencia = 0
                        End If
                    End If
                    If Nr_Sequencia = 1 Then
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_NSU = " & .Fields("NR_NSU").Value + 1 & ", DT_GERACAO_NSU = GETDATE() WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")
                        CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NSU = " & .Fields("NR_NSU").Value + 1 & " WHERE (CD_SERIE = " & Cod_Serie & ") AND (CD_EMPRESA = " & CLng(Codigo_Empresa) & ") AND (CD_FILIAL = " & Cod_Filial & ")")
                    End If
                Else
                    MsgBox("Série da Nota Fiscal Informada no Lançamento " & Cod_Lancamento_NF & " não está Vinculada a Filial Atual", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Nr_Sequencia = 0
                End If
                .Close()
            End With
            GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento_NF}", "TBL_NOTAS_FATURAMENTO", "")
        Catch ex As Exception
            Nr_Sequencia = 0
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        Return CByte(Nr_Sequencia)
    End Function

    ''' <summary>
    ''' Issues the NF-e of the entry: invoices it first when needed, then builds the XML, signs it,
    ''' stores the access key and sends it to SEFAZ; the return is read back into the entry (screen
    ''' 16 of the nfe class) and the entry reloaded.
    ''' </summary>
    Private Sub Documento_NFE()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If _statusNfe = EStatusNfe.Autorizada Then
                MsgBox("NF-e do Lançamento Atual já Autorizada.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            Documento_NotaFiscal(True, False, False)

            If Not IsNumeric(ed_Documento.Text) Then
                MsgBox("Lançamento Atual ainda não foi Faturado. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim oBj_Nfe As New nfe
            Dim Chave As String = ""

            If CentralCertificadosServico.ObterUsoCentralCertificados() = False AndAlso Trim(Ds_Nome_Certificado) = "" Then
                Ds_Nome_Certificado = oBj_Nfe.Busca_Nome_X509()
                If Trim(Ds_Nome_Certificado) = "" Then Exit Sub
            End If

            Atualizar_Menu_Status("Aguarde... Gerando XML da NF-e.")
            Cursor = Cursors.WaitCursor
            frm_Chamou = Me.Name

            oBj_Nfe.CriaXmlNfeFaturamento(Chave, lbl_Cod.Text)

            If oBj_Nfe.Assinar(Chave, "0", Ds_Nome_Certificado, "Assinadas") <> "" Then
                Dim cmd As New ADODB.Command
                cmd.ActiveConnection = CnBanco
                cmd.CommandText = "UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_CHAVE_NFE = ? WHERE CD_LANCAMENTO = ?"
                cmd.Parameters.Append(cmd.CreateParameter("NR_CHAVE_NFE", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Chave.Length), Chave))
                cmd.Parameters.Append(cmd.CreateParameter("CD_LANCAMENTO", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(lbl_Cod.Text)))
                cmd.Execute()
                GravarMD5($"CD_LANCAMENTO = {CLng(lbl_Cod.Text)}", "TBL_NOTAS_FATURAMENTO", "")

                Atualizar_Menu_Status("Aguarde... Transmitindo NF-e.")
                oBj_Nfe.WS_EnviarNFE_3_10(Ds_Nome_Certificado, oBj_Nfe.WS_Endereco("NfeAutorizacao"), Chave, 16)
                oBj_Nfe.Grava_XML_DataBase(CLng(lbl_Cod.Text), Chave, My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Chave & "-nfe_sign.xml", 16)
            Else
                MsgBox("Não foi possível assinar a NF-e com o certificado digital.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            Cursor = Cursors.Default

            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()

            Atualizar_Menu_Status("Pronto.")

        Catch ex As Exception
            Cursor = Cursors.Default
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
