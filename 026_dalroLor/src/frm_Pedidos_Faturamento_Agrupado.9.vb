' Emits the NF-e for one row of the grouped billing form's note grid and records the outcome on
' that row. Gera_NFe checks whether the entity may be invoiced and makes sure a certificate name
' is set. It re-queries the authority when the stored status is pending, then builds, signs, sends
' and stores the XML through an nfe instance. Afterwards it writes history, refreshes the key and
' status, and paints the dgv_Nota row. The form-level X_Gerar_Outras flag chooses between the
' sales-billing path and the other-notes path throughout. Ds_Tabela_Gerar_NF and Ds_Campo_Gerar_NF
' name the table and key column whose status and key are read and updated.
Imports System.Data.SqlClient
Imports System.Xml
Imports Mivorio.Empresarial
Imports ADODB
Imports jalneMex

Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Métodos para classe Generic"

    ''' <summary>
    ''' Nr_Linha_Grid_NF indexes both dgv_Pedidos and dgv_Nota, and also Vetor_Falha_NFe, so the
    ''' three must stay row-aligned. X_Retransmissao reloads the pending list afterwards and offers
    ''' the DANFE print.
    ''' </summary>
    Private Sub Gera_NFe(Nr_Documento As String, Cod_Lancamento_NF As String, Nr_Linha_Grid_NF As Long, X_Retransmissao As Boolean)
        Try

            Dim NFe As New nfe
            ' Ds_Senha starts empty and is handed to every nfe call; after signing it is the value
            ' written as NR_CHAVE_NFE and used in the signed file names.
            Dim Ds_Senha = ""

            Dim Cd_Entidade As Long
            ' A non-numeric entity becomes the literal NULL, and "CD_ENTIDADE = NULL" matches no
            ' row in SQL. InvariantCulture keeps separators out of the number, so " 42 " becomes
            ' "42".
            Dim Ds_Filtro_Entidade = If(Long.TryParse(Trim(txt_Entidade.Text), Cd_Entidade), Cd_Entidade.ToString(Globalization.CultureInfo.InvariantCulture), "NULL")

            If retornarValorConsulta(Of Boolean)(String.Format("SELECT X_BLOQUEAR_NF_VENDA FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", Ds_Filtro_Entidade), False, False) Then
                MsgBox("Não permitida geração de Nota Fiscal para a entidade selecionada! Verifique a configuração ou altere a entidade.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' A certificate name is only looked up when the certificate center is off and none is
            ' cached. The lookup result is kept in Variaveis, and an empty result aborts the whole
            ' emission.
            If Not Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados AndAlso Trim(Variaveis.Ds_Nome_Certificado) = "" Then

                Variaveis.Ds_Nome_Certificado = NFe.Busca_Nome_X509()

                If Trim(Ds_Nome_Certificado) = "" Then

                    Exit Sub

                End If

            End If

            'Atribui Serie ao Controle com A Serie da Grid
            lbl_Serie_NF.Text = txt_SerieNF.Text

            ' For other-origin notes the series from the order grid overrides the typed series,
            ' but only when the cell holds a number.
            If X_Gerar_Outras Then

                If IsNumeric(dgv_Pedidos.Rows(Nr_Linha_Grid_NF).Cells("CD_SERIE_NF").Value) Then

                    lbl_Serie_NF.Text = dgv_Pedidos.Rows(Nr_Linha_Grid_NF).Cells("CD_SERIE_NF").Value

                End If

            End If

            ' St_Status_NFE stays empty unless the pending-status branch below fills it, so the
            ' later "<> 100" test normally lets the note be sent.
            Dim St_Status_NFE = ""
            Dim Ds_Serie_Nota = ""
            Dim Ds_Versao = ""

            If IsDBNull(dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("CD_STATUS_NFE_RETORNO").Value) = False Then

                ' Statuses 103, 104 and 105 trigger a protocol query before anything is resent, so
                ' a note the authority already handled is not sent twice.
                If dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("CD_STATUS_NFE_RETORNO").Value = "103" Or
                   dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("CD_STATUS_NFE_RETORNO").Value = "104" Or
                   dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("CD_STATUS_NFE_RETORNO").Value = "105" Then

                    Variaveis.frm_Chamou = Name

                    Cursor.Current = Cursors.WaitCursor

                    ' The last four characters of the version label pick the web service call,
                    ' e.g. a label ending "4.00" gives "4.00". Any other version skips the query
                    ' entirely.
                    Ds_Versao = Microsoft.VisualBasic.Right(frm_Principal.st_Versao_NFE.Text, 4)

                    Select Case Ds_Versao

                        Case Is = "1.00"

                            If X_Gerar_Outras = False Then

                                ' The trailing numeric argument is 2 on the sales path and 10 when
                                ' X_Gerar_Outras is set; the same pairing repeats in every nfe
                                ' call below.
                                NFe.WS_Consulta_NFE(Variaveis.Ds_Nome_Certificado, NFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), Ds_Senha, 2)

                            Else

                                NFe.WS_Consulta_NFE(Variaveis.Ds_Nome_Certificado, NFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), Ds_Senha, 10)

                            End If

                        Case Is = "3.10", "4.00"

                            If X_Gerar_Outras = False Then

                                NFe.WS_Consulta_NFE_3_10(Variaveis.Ds_Nome_Certificado, NFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), Ds_Senha, 2, X_Recepcao_NFE_Eventos)

                            Else

                                NFe.WS_Consulta_NFE_3_10(Variaveis.Ds_Nome_Certificado, NFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), Ds_Senha, 10, X_Recepcao_NFE_Eventos)

                            End If

                    End Select

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Status da NF-e."

                    Application.DoEvents()

                    ' Re-reads the status the query just stored, so a 100 here makes the send step
                    ' further down be skipped.
                    St_Status_NFE = Busca_Campo_Tabela(NameOf(Gera_NFe), Name, "CD_STATUS_NFE_RETORNO", Ds_Tabela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF, "", "")

                End If

            End If

            ' Without a numeric document number the XML is still built, signed into the Validacao
            ' folder and saved. The user sees the validation result before the exit at the next
            ' check.
            If IsNumeric(Nr_Documento) = False Then

                If X_Gerar_Outras = False Then

                    NFe.CriaXmlNfeFaturamento(Ds_Senha, Cod_Lancamento_NF)

                Else

                    'Esta é a função correta para quando o código de registro é o código da saída de uma outra nota de outras origens
                    NFe.XML_NFE_Outras_Notas_3_10(Ds_Senha, Cod_Lancamento_NF)

                End If

                If NFe.Assinar(Ds_Senha, 0, Ds_Nome_Certificado, "Validacao") <> "" Then

                    If X_Gerar_Outras = False Then

                        NFe.Grava_XML_DataBase(Cod_Lancamento_NF, Ds_Senha, My.Application.Info.DirectoryPath & "\NFe\Validacao\" & Ds_Senha & "-nfe_sign.xml", 2)

                    Else

                        NFe.Grava_XML_DataBase(Cod_Lancamento_NF, Ds_Senha, My.Application.Info.DirectoryPath & "\NFe\Validacao\" & Ds_Senha & "-nfe_sign.xml", 10)

                    End If

                End If

            End If

            ' The validation pass above has already run, so exiting here leaves the row coral with
            ' only validation XML stored.
            If IsNumeric(Nr_Documento) = False Then

                MsgBox("Lançamento [ " & Cod_Lancamento_NF & " ]  ainda não foi Faturado. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                dgv_Nota.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.LightCoral

                Exit Sub

            End If

            Me.Cursor = Cursors.WaitCursor

            lbl_Codigo_Lancamento_NF.Text = Cod_Lancamento_NF

            Variaveis.frm_Chamou = Name

            If X_Gerar_Outras = False Then

                NFe.CriaXmlNfeFaturamento(Ds_Senha, Cod_Lancamento_NF)

            Else

                'Esta é a função correta para quando o código de registro é o código da saída de uma outra nota de outras origens
                NFe.XML_NFE_Outras_Notas_3_10(Ds_Senha, Cod_Lancamento_NF)

            End If

            If St_Status_NFE <> "100" Then

                ' Signing into the Assinadas folder must succeed before the key is stored and the
                ' note is sent; an empty return skips sending, storing and the XML save.
                If NFe.Assinar(Ds_Senha, 0, Ds_Nome_Certificado, "Assinadas") <> "" Then

                    dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "-"

                    ' The key is written before sending so later status and history steps can find
                    ' the note by NR_CHAVE_NFE.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET NR_CHAVE_NFE = '" & Ds_Senha & "' WHERE " & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF)

                    If X_Gerar_Outras = False Then

                        NFe.WS_EnviarNFE_3_10(Variaveis.Ds_Nome_Certificado, NFe.WS_Endereco("NFeAutorizacao", Nothing, 0), Ds_Senha, 2, False)

                    Else

                        NFe.WS_EnviarNFE_3_10(Variaveis.Ds_Nome_Certificado, NFe.WS_Endereco("NFeAutorizacao", Nothing, 0), Ds_Senha, 10, False)

                    End If

                    ' Waits one second between sending and fetching the authorization result.
                    System.Threading.Thread.Sleep(1000)

                    If X_Gerar_Outras = False Then

                        NFe.WS_Retorno_NFE_3_10(Variaveis.Ds_Nome_Certificado, NFe.WS_Endereco("NFeRetAutorizacao", Nothing, 0), Ds_Senha, 2, X_Recepcao_NFE_Eventos)

                    Else

                        NFe.WS_Retorno_NFE_3_10(Variaveis.Ds_Nome_Certificado, NFe.WS_Endereco("NFeRetAutorizacao", Nothing, 0), Ds_Senha, 10, X_Recepcao_NFE_Eventos)

                    End If

                    If X_Gerar_Outras = False Then

                        NFe.Grava_XML_DataBase(Cod_Lancamento_NF, Ds_Senha, My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Ds_Senha & "-nfe_sign.xml", 2)

                    Else

                        NFe.Grava_XML_DataBase(Cod_Lancamento_NF, Ds_Senha, My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Ds_Senha & "-nfe_sign.xml", 10)

                    End If

                End If

            End If

            Codigo_Pesquisado = Cod_Lancamento_NF

            frm_Principal.st_Status.Text = "Aguarde... Gravando Historicos NF-e."

            Application.DoEvents()

            '0 - Proprio 1 - Terceiro
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NFE_HISTORICOS (CD_ORIGEM, CD_USUARIO, NR_CHAVE_NFE, NR_DOCUMENTO) VALUES (1, " & Codigo_Usuario & ", '" & Mid(Ds_Senha, 1, 44) & "', " & Nr_Documento & ")")

            If X_Gerar_Outras = False Then

                ' The series is read from TBL_NOTAS_FATURAMENTO by CD_LANCAMENTO, or from
                ' TBL_NOTAS_EMITIDAS by CD_NOTA for other notes.
                Ds_Serie_Nota = Busca_Campo_Tabela(NameOf(Gera_NFe), Name, "CD_SERIE_NF", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF, "", "")

            Else

                Ds_Serie_Nota = Busca_Campo_Tabela(NameOf(Gera_NFe), Name, "CD_SERIE_NF", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & Cod_Lancamento_NF, "", "")

            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Status da NF-e."

            Application.DoEvents()

            ' Status is read again after sending, so the branch below reflects the authority's
            ' latest answer rather than the earlier query.
            St_Status_NFE = Busca_Campo_Tabela(NameOf(Gera_NFe), Name, "CD_STATUS_NFE_RETORNO", Ds_Tabela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF, "", "")

            Atualiza_Chave_Lancamento_Serie(Ds_Serie_Nota, Nr_Documento, Ds_Senha, St_Status_NFE)

            Me.Cursor = Cursors.Default

            ' Status 100 marks the row green and flags it for printing; any other value marks it
            ' as a failure.
            If St_Status_NFE = "100" Then

                If X_WebService Then

                    ' A non-numeric launch code leaves the method here, before the integration
                    ' call and before the row is painted green.
                    If IsNumeric(Cod_Lancamento_NF) = False Then

                        Exit Sub

                    End If

                    ' When X_WebService is set, the output fiscal entry is posted through
                    ' Mivorio_Tributario, using the billing method or the other-notes method
                    ' according to X_Gerar_Outras.
                    Dim Mivorio_Tributario As New Mivorio_Tributario
                    Dim Conexao As New Conexao
                    Conexao.CnBanco_Principal = ConexaoBd.CnBanco
                    Conexao.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                    Conexao.X_Database_Log_Principal = X_Database_Log

                    Get_Exportacao_Arquivos(NameOf(frm_Integracao_WS_Mivorio_Tributario), False)

                    If X_Gerar_Outras = False Then

                        Mivorio_Tributario.LctoFisSai_Faturamento(Cod_Lancamento_NF, True, True)

                    Else

                        Mivorio_Tributario.LctoFisSai_Outras_Notas_Saidas(Cod_Lancamento_NF, True)

                    End If

                End If

                dgv_Nota.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.PaleGreen

                dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("X_IMPRIMIR").Value = True

                If X_Retransmissao Then

                    Me.Cursor = Cursors.Default

                    ' The key comes from the current row and is captured before
                    ' Get_Notas_Pendentes reloads the grid.
                    Dim Ds_Chave_NFe As String = ""

                    If Not IsDBNull(dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value) Then

                        Ds_Chave_NFe = dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value

                    End If

                    Dim Notas_Venda_Sel = ""
                    Dim Notas_Outros_Sel = ""

                    ' Rebuilds comma lists of launch codes split by origin, NFV for sales and NFO
                    ' for other notes, to reload the pending grid.
                    For i = 0 To dgv_Nota.RowCount - 1

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then

                            Notas_Venda_Sel &= dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value & ","

                        End If

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFO" Then

                            Notas_Outros_Sel &= dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value & ","

                        End If


                    Next

                    If Trim(Notas_Venda_Sel) <> "" Then

                        ' Drops the trailing comma, e.g. "12,15," becomes "12,15"; an empty list
                        ' is left empty.
                        Notas_Venda_Sel = Mid(Notas_Venda_Sel, 1, Len(Notas_Venda_Sel) - 1)

                    End If

                    If Trim(Notas_Outros_Sel) <> "" Then

                        Notas_Outros_Sel = Mid(Notas_Outros_Sel, 1, Len(Notas_Outros_Sel) - 1)

                    End If

                    Get_Notas_Pendentes(Notas_Venda_Sel, Notas_Outros_Sel)

                    ' Reads the status again from the reloaded grid at the same index before
                    ' offering the DANFE print.
                    If dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("CD_STATUS_NFE_RETORNO").Value = 100 Then

                        If MsgBox("Deseja Imprimir a Danfe?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                        Relatorio_Danfe(0, Ds_Chave_NFe, dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("NR_DOCUMENTO").Value, dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("CD_LANCAMENTO").Value)

                    End If

                End If

            Else

                dgv_Nota.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.LightCoral

                dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NF-e"

                ' The nfe error text goes into the row cell and into Vetor_Falha_NFe at the same
                ' index, where the failure button can show it.
                dgv_Nota.Rows(Nr_Linha_Grid_NF).Cells("DS_ERRO_VALIDACAO").Value = NFe.Erros

                dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = True

                Vetor_Falha_NFe(Nr_Linha_Grid_NF) = NFe.Erros

                Application.DoEvents()

                If X_Retransmissao Then

                    ' Same list rebuild as the success path, so a failed retransmission also
                    ' refreshes the pending grid.
                    Dim Notas_Venda_Sel = ""
                    Dim Notas_Outros_Sel = ""

                    For i = 0 To dgv_Nota.RowCount - 1

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then

                            Notas_Venda_Sel &= dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value & ","

                        End If

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFO" Then

                            Notas_Outros_Sel &= dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value & ","

                        End If

                    Next

                    If Trim(Notas_Venda_Sel) <> "" Then

                        Notas_Venda_Sel = Mid(Notas_Venda_Sel, 1, Len(Notas_Venda_Sel) - 1)

                    End If

                    If Trim(Notas_Outros_Sel) <> "" Then

                        Notas_Outros_Sel = Mid(Notas_Outros_Sel, 1, Len(Notas_Outros_Sel) - 1)

                    End If

                    Get_Notas_Pendentes(Notas_Venda_Sel, Notas_Outros_Sel)

                End If

                ' The row is painted coral again after the reload, and its selection is cleared.
                dgv_Nota.Rows(Nr_Linha_Grid_NF).DefaultCellStyle.BackColor = Color.LightCoral

                dgv_Nota.Rows(Nr_Linha_Grid_NF).Selected = False

            End If

        Catch ex As Exception

            ' Any exception is reported with the method name; the grid and the cursor keep
            ' whatever state they had when it was thrown.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & NameOf(Gera_NFe), Name, Nothing)


        End Try

    End Sub

#End Region

End Class
