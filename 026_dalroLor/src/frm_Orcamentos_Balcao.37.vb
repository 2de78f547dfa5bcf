' Cancels an invoice by sending an electronic cancellation event and then undoing, in the
' database, what the invoice produced. An nfe object builds the cancellation event XML, signs it,
' checks it against a schema, sends it and then queries the protocol. The database cleanup runs
' only if the status stored for the invoice reads 101 after those calls. The cleanup removes
' receivable titles and their settlements, records the cancellation, recalculates stock, removes
' cash and accounting entries, and resets linked records. A pipe-separated trace of the steps
' reached is built along the way and written to TBL_LOG in the Finally block, whatever the
' outcome.
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Imaging
Imports System.Text
Imports System.IO
Imports System.Net.Mail
Imports System.Xml
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoFendaNor
Imports Mivorio.Empresarial.IntegracaoFendaNor.Models.Enums
Imports Mivorio.Empresarial.IntegracaoFendaNor.Models.Response
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.IntegracaoTalroLix.Models
Imports Mivorio.Empresarial.IntegracaoTalroLix.Services
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Design
Imports Mivorio.ViaCep.Services
Imports Mivorio.ViaCep.Models
Imports Mivorio.Empresarial.Utilitarios
Imports System.Data.Linq
Imports LinqToDB
Imports calviFen.DeclaracaoImportacao.Models
Imports calviFen.DeclaracaoImportacao.Services
Imports Mivorio.Empresarial.Utilitarios.Repositorios
Imports ADODB
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports nMivorio.ServicosBancarios.Models
Imports nMivorio.ServicosBancarios.Services
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.FormBase
Imports System.Runtime.InteropServices.ComTypes
Imports Mivorio.Empresarial.TalsaRo.Models
Imports Mivorio.Empresarial.TalsaRo.Services

Partial Public Class frm_Orcamentos_Balcao
    ''' <summary>
    ''' Ds_Motivo is passed ByVal, so the reason read from the signed event XML replaces it only
    ''' inside this method; callers never see the new value.
    ''' </summary>
    Private Sub Documento_Cancela_Nota_Faturamento(ByVal Cod_Lancamento As String, Ds_Motivo As String)

        ' Holds the trace of steps reached. A run that gets through two stock items starts
        ' "XML_Cancelamento_Evento|WS_Consulta_NFE_2|CD_STATUS_NFE_RETORNO=101|TbTituloAReceber|TbEstoque_Calcula2|...".
        ' An exception appends its full text. Finally saves the trace as DS_DADOS_ATUAIS.
        Dim st_Titulos As New System.Text.StringBuilder
        Dim Rst_Notas As ADODB.Recordset
        Dim Comando_SQL As String

        Try

            ' Each status message is followed by DoEvents so the main form's label repaints while
            ' this long method holds the UI thread. The same pair repeats before every phase
            ' below.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Dados."
            Application.DoEvents()

            'CD_LANCAMENTO 
            If IsNumeric(Cod_Lancamento) = False Then
                ' A non-numeric code stops here before any XML or database work. Exit Sub inside
                ' Try still runs Finally, so a log row with an empty trace is written anyway.
                Exit Sub
            End If

            frm_Chamou = Me.Name

            Cod_LancamentoNFVenda = Cod_Lancamento

            MsgBox("ATENÇÃO!" & vbCrLf & vbCrLf &
                   "OS LANÇAMENTOS FINANCEIROS/ADIANTAMENTOS GERADOS SERÃO EXCLUÍDOS." & vbCrLf &
                   "FAVOR AVISAR O DEPARTAMENTO FINANCEIRO O NÚMERO DAS NOTAS CANCELADAS PARA VERIFICAÇÃO.", vbInformation, My.Application.Info.Title)

            'NUMERO..
            Dim Numero As String
            ' The NF-e key names every file used below, in the form "<key>-ped-can.xml" under the
            ' application's NFe\Canceladas folder.
            Numero = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CHAVE_NFE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento, "", "")

            Dim Arquivo As New nfe

            ' If the flag comes back Nothing, Not gives Nothing and the AndAlso result is Nothing
            ' or False, which If treats as false. In that case the certificate prompt is skipped
            ' just as when central certificates are in use.
            Dim xUsoCentralCertificados As Boolean? = Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados
            If Not xUsoCentralCertificados AndAlso Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                Variaveis.Ds_Nome_Certificado = Arquivo.Busca_Nome_X509()

                ' With no certificate name, signing cannot proceed, so the method leaves before
                ' any event is built.
                If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                    Exit Sub
                End If
            End If


            ' Builds the cancellation event XML for this invoice. It must exist before Assinar,
            ' which signs it into the Canceladas folder.
            Arquivo.XML_Cancelamento_Evento(Cod_Lancamento, Numero, 17)

            st_Titulos.Append("XML_Cancelamento_Evento|")

            System.Threading.Thread.Sleep(200)

            frm_Chamou = Me.Name
            ' An empty return from Assinar is treated as failure: nothing is validated or sent,
            ' and the method exits through Finally.
            If Arquivo.Assinar(Numero, "5", Variaveis.Ds_Nome_Certificado, "Canceladas") <> "" Then

                ' The schema file name ends with the layout version read from SEL_NFE_LAYOUT for
                ' envEvento. If DS_VERSAO were 1.00, the path would end in
                ' "eventoCancNFe_v1.00.xsd". A signed file that fails validation is never sent.
                If Not Arquivo.ValidaXml(My.Application.Info.DirectoryPath + "\NFe\Canceladas\" & Numero & "-ped-can.xml", My.Application.Info.DirectoryPath + "\NFe\Schemas\eventoCancNFe_v" & Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_VERSAO", "SEL_NFE_LAYOUT", "DS_LAYOUT = 'envEvento'", "", "") & ".xsd", 0) Then
                    Exit Sub
                End If

                Arquivo.WS_Cancelamento_NFE_Evento(Variaveis.Ds_Nome_Certificado, Arquivo.WS_Endereco("RecepcaoEvento", Nothing, 0), Numero, 18, False)
            Else
                Exit Sub
            End If

            ' The protocol is queried right after sending. The check below reads the status stored
            ' in TBL_NOTAS_FATURAMENTO, not a return value from these calls.
            Arquivo.WS_Consulta_NFE_3_10(Variaveis.Ds_Nome_Certificado, Arquivo.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), Numero, 18, Variaveis.X_Recepcao_NFE_Eventos)

            st_Titulos.Append("WS_Consulta_NFE_2|")

            ' Any stored return status other than 101 ends the method here, so none of the
            ' financial, stock or accounting cleanup below happens.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS_NFE_RETORNO", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento, "", "") <> 101 Then
                st_Titulos.Append("CD_STATUS_NFE_RETORNO<>101|")
                Exit Sub
            Else

                'FAZ A LEITURA DO XML PARA IDENTIFICAR O MOTIVO.

                Arquivo.Grava_XML_Cancelamento_Database(Cod_Lancamento, Numero, My.Application.Info.DirectoryPath + "\NFe\Canceladas\" & Numero & "-ped-can.xml", 18)

                ' Scans the signed event file for each xJust element. ReadElementString advances
                ' the reader past the element. Each match rewrites DS_MOTIVO_CANCELAMENTO with
                ' apostrophes doubled for the SQL literal, so the last xJust found is the one
                ' kept.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath + "\NFe\Canceladas\" & Numero & "-ped-can.xml") Then

                    Dim Arquivo_XML_LEITURA As New XmlTextReader(My.Application.Info.DirectoryPath + "\NFe\Canceladas\" & Numero & "-ped-can.xml")

                    While Arquivo_XML_LEITURA.Read

                        If Arquivo_XML_LEITURA.Name = "xJust" Then
                            Ds_Motivo = Arquivo_XML_LEITURA.ReadElementString("xJust")

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Motivo do Cancelamento ."
                            Application.DoEvents()
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_MOTIVO_CANCELAMENTO = '" & Replace(Ds_Motivo, "'", "''") & "' WHERE CD_LANCAMENTO = " & Cod_Lancamento)

                        End If

                    End While

                    Arquivo_XML_LEITURA.Close()

                    ' GravarMD5 is called again for this invoice row after it changes, here after
                    ' the reason update and again after the status update further down.
                    GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento}", "TBL_NOTAS_FATURAMENTO", "")

                End If

            End If

            st_Titulos.Append("CD_STATUS_NFE_RETORNO=101|")

            Rst_Notas = New Recordset

            Comando_SQL = ""

            With Rst_Notas
                .ActiveConnection = CnBanco
                ' A client-side cursor makes ADO report a real RecordCount, which the "> 0" tests
                ' below rely on; a server-side forward-only cursor would report -1. The same setup
                ' is used for every recordset in this method.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Verificando Títulos a Receber."
            Application.DoEvents()

            Comando_SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_NOTA_FATURAMENTO = " & Cod_Lancamento & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Notas, Comando_SQL)

            Comando_SQL = String.Empty

            If Rst_Notas.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando Baixa Títulos a Receber."
                Application.DoEvents()

                Dim Rst_Baixas As ADODB.Recordset

                Rst_Baixas = New Recordset

                With Rst_Baixas
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Comando_SQL = "SELECT CD_LANCAMENTO, NR_PARCELA, CD_ITEM FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = " & Rst_Notas.Fields("CD_LANCAMENTO").Value & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Baixas, Comando_SQL)

                Comando_SQL = String.Empty

                If Rst_Baixas.RecordCount > 0 Then

                    ' For each settlement row, dependent credit-limit, advance and split-cost rows
                    ' are deleted first, then the settlement rows for that parcel, so no child row
                    ' is left pointing at a removed settlement.
                    While Not Rst_Baixas.EOF

                    Deleta_Dados("TBL_ENTIDADES_LIMITE_CREDITO", "(CD_LANCAMENTO_CR = " & Rst_Notas.Fields("CD_LANCAMENTO").Value & ") AND (CD_ITEM_BAIXA = " & Rst_Baixas.Fields("CD_ITEM").Value & ") AND (NR_PARCELA_BAIXA = " & Rst_Baixas.Fields("NR_PARCELA").Value & ")")
                    Deleta_Dados("DBO.TBL_ENTIDADES_ADIANTAMENTOS", "(CD_LCTO_CR = " & Rst_Notas.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " & Rst_Baixas.Fields("NR_PARCELA").Value & ") AND (CD_ITEM = " & Rst_Baixas.Fields("CD_ITEM").Value & ") AND (X_ADTO_CLIENTE = 1)")
                    Deleta_Dados("DBO.TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & Rst_Notas.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " & Rst_Baixas.Fields("NR_PARCELA").Value & ") AND (CD_ITEM_PARCELA = " & Rst_Baixas.Fields("CD_ITEM").Value & ") AND (CD_ORIGEM = 11)")

                    Deleta_Dados("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "(CD_LANCAMENTO = " & Rst_Notas.Fields("CD_LANCAMENTO").Value & ") AND (CD_ITEM = " & Rst_Baixas.Fields("CD_ITEM").Value & ") AND (NR_PARCELA = " & Rst_Baixas.Fields("NR_PARCELA").Value & ")")
                    Deleta_Dados("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "(CD_LANCAMENTO = " & Rst_Notas.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " & Rst_Baixas.Fields("NR_PARCELA").Value & ")")

                    Rst_Baixas.MoveNext()

                    End While

                End If

                ' After the settlements, receipts, parcel history, agenda entries and parcels go
                ' before the receivable header itself, again removing child rows ahead of their
                ' parent.
                Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR", Rst_Notas.Fields("CD_LANCAMENTO").Value)
                Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO", "CD_LANCAMENTO", Rst_Notas.Fields("CD_LANCAMENTO").Value)
                Deleta_RegTabela("TBL_AGENDA_COMPROMISSOS", "CD_LANCAMENTO_CR", Rst_Notas.Fields("CD_LANCAMENTO").Value)
                Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO ", Rst_Notas.Fields("CD_LANCAMENTO").Value)

                CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = " & Rst_Notas.Fields("CD_LANCAMENTO").Value & ")")

                Rst_Baixas.Close()
                Rst_Baixas = Nothing

            End If

            Rst_Notas.Close()
            Rst_Notas = Nothing

            st_Titulos.Append("TbTituloAReceber|")

            frm_Principal.st_Status.Text = "Aguarde... Verificando Documento."
            Application.DoEvents()

            Dim Documento As ADODB.Recordset

            Documento = New Recordset

            With Documento
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Comando_SQL = "SELECT NR_DOCUMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Documento, Comando_SQL)

            Comando_SQL = String.Empty

            ' A copy of the invoice goes into TBL_NOTAS_CANCELADAS only when it has a document
            ' number above zero. CD_CLIENTE is mapped to CD_ENTIDADE and the current user's code
            ' is stamped into the row.
            If Documento.Fields("NR_DOCUMENTO").Value > 0 Then
                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_CANCELADAS (CD_ORIGEM, CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_USUARIO,             " & _
                                "NR_DOCUMENTO, DT_EMISSAO) SELECT                                1,         CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  " & Codigo_Usuario & ", NR_DOCUMENTO, DT_EMISSAO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")")
            End If

            Documento.Close()
            Documento = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Documento."
            Application.DoEvents()

            ' The status change comes after the cancelled-note copy above, which selects from this
            ' same row.
            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = 4 WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")")

            GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento}", "TBL_NOTAS_FATURAMENTO", "")

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Estoque."
            Application.DoEvents()

            Dim Rst_Estoque As ADODB.Recordset

            Rst_Estoque = New Recordset

            With Rst_Estoque
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Comando_SQL = "SELECT DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ID, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ALMOXARIFADO, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LOTE, DBO.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, DBO.TBL_NOTAS_FATURAMENTO.CD_FILIAL, DBO.TBL_NOTAS_FATURAMENTO.CD_EMPRESA, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL " & _
               "FROM DBO.TBL_NOTAS_FATURAMENTO INNER JOIN DBO.TBL_NOTAS_FATURAMENTO_ITENS ON DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO " & _
               "WHERE(DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = " & Cod_Lancamento & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Estoque, Comando_SQL)
            Comando_SQL = String.Empty

            st_Titulos.Append("TbEstoque_Calcula" & Rst_Estoque.RecordCount & "|")

            If Rst_Estoque.RecordCount > 0 Then

                While Not Rst_Estoque.EOF

                    ' For each invoice item, the stock procedure receives company, origin 41, the
                    ' invoice code, item id, the emission date as six digits yyMMdd, branch and
                    ' material.
                    CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rst_Estoque.Fields("CD_EMPRESA").Value & ", 41," & Rst_Estoque.Fields("CD_LANCAMENTO").Value & ", " & Rst_Estoque.Fields("CD_ID").Value & ", '" & Format(Rst_Estoque.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & Rst_Estoque.Fields("CD_FILIAL").Value & ", " & Rst_Estoque.Fields("CD_MATERIAL").Value)

                    ' These kardex deletes filter only on origin 41 and the invoice code, so every
                    ' item pass removes the same invoice-wide set of rows.
                    CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_CUSTO  			  WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                    CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  			  WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                    CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES  	  WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")
                    CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")")

                    ' Lot and warehouse recalculation runs only when the item carries a numeric
                    ' code, so items with a null or blank lot or warehouse are skipped.
                    If IsNumeric(Rst_Estoque.Fields("CD_LOTE").Value) = True Then CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & Rst_Estoque.Fields("CD_LOTE").Value & ", " & Rst_Estoque.Fields("CD_MATERIAL").Value)
                    If IsNumeric(Rst_Estoque.Fields("CD_ALMOXARIFADO").Value) = True Then CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & Rst_Estoque.Fields("CD_ALMOXARIFADO").Value & ", " & Rst_Estoque.Fields("CD_MATERIAL").Value)

                    ' Each item adds its lot and warehouse codes, and the invoice code twice (once
                    ' from the row and once from the argument), to the trace.
                    st_Titulos.Append("CD_LANCAMENTO" & Rst_Estoque.Fields("CD_LANCAMENTO").Value & "|")
                    st_Titulos.Append("CD_LANCAMENTO" & Cod_Lancamento & "|")
                    st_Titulos.Append("CD_LOTE" & Rst_Estoque.Fields("CD_LOTE").Value & "|")
                    st_Titulos.Append("CD_ALMOXARIFADO" & Rst_Estoque.Fields("CD_ALMOXARIFADO").Value & "|")

                    Rst_Estoque.MoveNext()

                End While

            End If

            Rst_Estoque.Close()
            Rst_Estoque = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lançamento Caixa."
            Application.DoEvents()

            Dim Rst_Caixa As ADODB.Recordset

            Rst_Caixa = New Recordset

            With Rst_Caixa
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Comando_SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_NOTA_FATURAMENTO = " & Cod_Lancamento & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Caixa, Comando_SQL)

            Comando_SQL = String.Empty

            If Rst_Caixa.RecordCount > 0 Then

                ' For each cash entry linked to the invoice, its origin-3 accounting entries are
                ' removed before the cash entry itself.
                While Not Rst_Caixa.EOF

                    frm_Principal.st_Status.Text = "Aguarde... Cancelando Lançamento Contábil - Caixa."
                    Application.DoEvents()

                    CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & Rst_Caixa.Fields("CD_LANCAMENTO").Value & " AND CD_ORIGEM = 3")

                    frm_Principal.st_Status.Text = "Aguarde... Cancelando Caixa."
                    Application.DoEvents()

                    CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_LANCAMENTO = " & Rst_Caixa.Fields("CD_LANCAMENTO").Value)

                    Rst_Caixa.MoveNext()

                End While

            End If

            Rst_Caixa.Close()
            Rst_Caixa = Nothing

            st_Titulos.Append("TbCaixaDiario|")

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Contabilização do Lançamento."
            Application.DoEvents()

            ' This removes the invoice's own accounting entries (origin 1), separate from the
            ' cash-entry accounting removed in the loop above.
            CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 1")

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Dados Relacionados."
            Application.DoEvents()

            CnBanco.Execute("DELETE FROM DBO.TBL_CONTROLE_ENTREGAS WHERE CD_NOTA_FATURAMENTO = " & Cod_Lancamento)
            CnBanco.Execute("DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 2")
            CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS WHERE CD_LANCAMENTO = " & Cod_Lancamento)
            CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO WHERE CD_LANCAMENTO_FATURAMENTO = " & Cod_Lancamento)

            Dim Nr_Lancamento As String

            ' CD_CEREAIS links the invoice to a grain movement. Only a numeric value triggers the
            ' reset, which clears the movement's NF-e number and sets its status to 4.
            Nr_Lancamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CEREAIS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento, "", "")

            If IsNumeric(Nr_Lancamento) = True Then
                CnBanco.Execute("UPDATE DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA SET NR_NFE = NULL, CD_STATUS = 4 WHERE (CD_LANCAMENTO = " & Nr_Lancamento & ")")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Itens Pedido Parcial."
            Application.DoEvents()

            ' Partial-order item rows are flagged as cancelled rather than deleted.
            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_FATURAMENTO SET X_CANCELADO = 1 WHERE CD_LANCAMENTO_FATURAMENTO = " & Cod_Lancamento)

            ' The cumulative retention rows are removed only when the PIS/Cofins/CSLL rule is
            ' switched on in Variaveis.
            If Variaveis.X_Regra_Pis_Cofins_CSLL = True Then

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Retenção Pis/Cofins/Csll."
                Application.DoEvents()

                CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_RETENCAO_IMPOSTOS_CUMULATIVO WHERE CD_LANCAMENTO = " & Cod_Lancamento)

            End If

        Catch ex As Exception

            ' The exception text is added to the trace before Trata_Erros, so the log row written
            ' in Finally carries it.
            st_Titulos.Append("Exception:" & String.Format("{0}", ex.ToString()))

            Call Trata_Erros(ex.Message & vbCrLf &
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

            ' Exit Sub here still passes through Finally, so the trace is logged on failure too.
            Exit Sub

        Finally

            ' Writes the trace to TBL_LOG on every exit path: normal end, early Exit Sub or
            ' exception. lbl_Cod.Text is the table key, and apostrophes in the trace are doubled.
            ' The empty Catch means a failure while logging never reaches the caller.
            Try

                Dim Cm As String = "insert into TBL_LOG(CD_USUARIO, CD_CHAVE_TABELA,   CD_FORMULARIO, DS_FORMULARIO, DS_NOMEFORM, DT_LOG,    DS_CAMPO, DS_DADOS_ATUAIS,       DS_DADOS_ANTERIORES, DS_TABELA) values " &
                                   $"(0,		   {lbl_Cod.Text}, 0,			 '{Me.Name}',   '',          GETDATE(), '',       '{st_Titulos.ToString.Replace("'", "''")}',	 '',				  '')"

                CnBanco.Execute(Cm)

            Catch

            End Try

        End Try

    End Sub
End Class
