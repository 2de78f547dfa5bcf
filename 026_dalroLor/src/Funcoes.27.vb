' Puts a budget (orçamento) or a requisition into the credit-analysis status, then blocks while
' polling the database once per second until someone records an authorizing user or a refusal
' reason. Both checks follow the same order. First they find the TBL_STATUS_ORDEM_SERVICO row
' flagged X_ANALISE_CREDITO = 1, creating it if missing, and stamp it on the record whose code is
' in the open form's lbl_Cod label. Then they poll, and on refusal they zero the discounts and
' show the reason. Throughout, frm_Principal's status text plus Application.DoEvents keep the
' window repainting during the blocking work. A small helper also returns embedded resource
' streams.
Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports System.Data.SqlClient
Imports MRG.Controls.UI
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Threading

Imports System.Security.Cryptography
Imports Mivorio.Empresarial.Utilitarios

Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Net.Mail
Imports Mivorio.Empresarial.UI
Imports Newtonsoft.Json

Imports Mivorio.Empresarial.Entities
Imports Newtonsoft.Json.Linq

Imports System.Net.Http
Imports System.Net.Http.Headers
Imports nMivorio.Feed
Imports System.Drawing.Imaging

Imports AutoMapper

Imports dalroLor.ExcecoesBaseDados

Imports Mivorio.Empresarial.IntegradorTerceiroDocFiscal
Imports Mivorio.Empresarial.IntegracaoBigData.Historicos
Imports Mivorio.Empresarial.BD.Model

Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._3._10.TiposBasicos
Imports Mivorio.Empresarial.TalsaRo.DocumentosEletronicosWS
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._3._10.NfeAutorizacao.TiposBasicos
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._3._10.Utils
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._3._10
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.IntegracaoNps.D1.Models.Chamado
Imports Mivorio.Empresarial.IntegracaoNps.D1

Partial Public Module Funcoes

    ''' <summary>
    ''' Returns False on refusal, on a missing status or on any exception. It returns True once
    ''' CD_USUARIO_AUTORIZOU turns numeric, and also when no TBL_ORCAMENTOS row matches lbl_Cod,
    ''' because the poll is then skipped. bHouveAlteracao only turns False together with bFluxoOk,
    ''' so it is still True whenever the item loop hands it to Atualiza_Registro_D4.
    ''' </summary>
    Public Function Verifica_Orcamento_Autorizado() As Boolean
        Dim bFluxoOk As Boolean = True
        Dim bHouveAlteracao As Boolean = True
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Situação de Análise de Crédito."
            Application.DoEvents()
            ' Busca_Campo_Tabela fetches CD_STATUS for the credit-analysis flag. Any non-numeric
            ' result, such as an empty string when no row exists, leads to the insert below.
            Dim sAtualizaOS_Para As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_STATUS", "TBL_STATUS_ORDEM_SERVICO", "X_ANALISE_CREDITO = 1", "", "")
            If Not IsNumeric(sAtualizaOS_Para) Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Status de Geração de Orçamento."
                Application.DoEvents()
                ' Creates the status row with the current user as both creator and last updater.
                ' The lookup is then repeated so the database-assigned CD_STATUS is read back.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_STATUS_ORDEM_SERVICO(    CD_USUARIO,             CD_USUARIOAT,        DS_STATUS,           X_ANALISE_CREDITO)" & vbCrLf &
                                          "VALUES                                  (" & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", 'ANALISE DE CREDITO', 1)")
                frm_Principal.st_Status.Text = "Aguarde... Buscando Situação de Análise de Crédito."
                Application.DoEvents()
                sAtualizaOS_Para = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_STATUS", "TBL_STATUS_ORDEM_SERVICO", "X_ANALISE_CREDITO = 1", "", "")
            End If
            ' Second check for when the insert still left no findable row. The user is warned and
            ' the update and poll are skipped, but the item MD5 near the end is still
            ' recalculated.
            If Not IsNumeric(sAtualizaOS_Para) Then
                MsgBox("Situação de Análise de Crédito não Localizado! Verifique o Cadastro de Situações." & vbNewLine & "[Menu / Faturamento / Cadastros / Situações OS/Orçamentos]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                bFluxoOk = False
                bHouveAlteracao = False
            End If

            If bFluxoOk Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Situaçao do Orçamento!"
                Application.DoEvents()

                ' The code from lbl_Cod is concatenated straight into the SQL, so the label must
                ' hold a bare number. The MD5 of the header is rewritten right after, since the
                ' row just changed.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS_SITUACAO = " & sAtualizaOS_Para & " WHERE CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text)

                '--ATUALIZA MD5 DO ORCAMENTO
                Procedures.GravarMD5("CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text, "TBL_ORCAMENTOS", "")

                '--------------------------------------------------------------------------------------------------------------------
                '--VERIFICA SE FOI AUTORIZADO
                '--------------------------------------------------------------------------------------------------------------------
                Dim rst_Libera_Orcamento As New ADODB.Recordset
                Dim sSQL As String = ""
                With rst_Libera_Orcamento
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                    sSQL = "SELECT CD_USUARIO_AUTORIZOU, DS_MOTIVO_NAO_AUTORIZACAO FROM DBO.TBL_ORCAMENTOS WHERE (CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text & ")"
                    ' A client-side cursor makes RecordCount reliable, and it lets Requery refresh
                    ' the single row on each poll.
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rst_Libera_Orcamento, sSQL)
                    sSQL = String.Empty
                    If .RecordCount > 0 Then
                        Dim bAutorizado As Boolean = False
                        ' Each pass waits one second, requeries and leaves as authorized as soon
                        ' as CD_USUARIO_AUTORIZOU is numeric. The loop runs only while
                        ' DS_MOTIVO_NAO_AUTORIZACAO is NULL, so it ends only when one of the two
                        ' columns is written. If both appear in the same requery, authorization
                        ' wins because it is tested first.
                        Do
                            frm_Principal.st_Status.Text = "Aguarde... Verificando se Orçamento foi Autorizado!"
                            Application.DoEvents()
                            System.Threading.Thread.Sleep(1000)
                            .Requery()

                            If IsNumeric(.Fields("CD_USUARIO_AUTORIZOU").Value) Then
                                bFluxoOk = True
                                bAutorizado = True
                                Exit Do
                            End If
                        Loop While IsDBNull(.Fields("DS_MOTIVO_NAO_AUTORIZACAO").Value)

                        ' Reached when the loop ended because a refusal reason was found rather
                        ' than an authorizing user.
                        If Not bAutorizado Then
                            frm_Principal.st_Status.Text = "Aguarde... Limpando Motivo não Autorização!"
                            Application.DoEvents()
                            ' Clearing the reason in the database matters for the next call. A
                            ' leftover reason would end the next poll after its first requery with
                            ' a refusal. The header's discount value and percentage are reset at
                            ' the same time.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_DESCONTO = 0, PR_DESCONTO = 0, DS_MOTIVO_NAO_AUTORIZACAO = NULL WHERE (CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text & ")")

                            '--ATUALIZA MD5 DO ORCAMENTO
                            Procedures.GravarMD5("CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text, "TBL_ORCAMENTOS", "")

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Itens do Orçamento!"
                            Application.DoEvents()

                            Dim rst_Orcamento_Itens As New ADODB.Recordset
                            With rst_Orcamento_Itens
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                If .State = 1 Then .Close()
                                sSQL = "SELECT CD_ID FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text & ")"
                                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rst_Orcamento_Itens, sSQL)
                                sSQL = String.Empty
                                ' Each item's discount is zeroed by its own CD_ID, and
                                ' Atualiza_Registro_D4 is called per item with the budget code and
                                ' item id.
                                If .RecordCount > 0 Then
                                    Do Until .EOF
                                        frm_Principal.st_Status.Text = "Aguarde... Zerando Desconto Itens!"
                                        Application.DoEvents()
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE (CD_ID = " & .Fields("CD_ID").Value & ")")
                                        Procedures.Atualiza_Registro_D4(frm_Orcamentos.lbl_Cod.Text, CStr(rst_Orcamento_Itens.Fields("CD_ID").Value), "ORCAMENTO_ITEM", bHouveAlteracao, IsNumeric(bHouveAlteracao))
                                        .MoveNext()
                                    Loop
                                End If
                                ' The item recordset is closed here, before the message box,
                                ' whatever the item count was.
                                Fechar_Recordset(rst_Orcamento_Itens)
                            End With

                            MsgBox("DESCONTO FINANCEIRO NÃO AUTORIZADO!" & vbNewLine & vbNewLine & "Motivo: " & rst_Libera_Orcamento.Fields("DS_MOTIVO_NAO_AUTORIZACAO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            bFluxoOk = False
                        End If
                        ' Only the polling recordset is closed here. When RecordCount was 0 it is
                        ' left open and simply goes out of scope.
                        .Close()
                        rst_Libera_Orcamento = Nothing
                    End If
                End With
            End If
            '--ATUALIZA MD5 ITENS DO ORCAMENTO
            Procedures.GravarMD5("CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text, "TBL_ORCAMENTOS_ITENS", "")

            ' Item MD5 is rewritten on every path that reaches here, including when the status
            ' lookup failed.
            Return bFluxoOk
        Catch ex As Exception
            ' Errors go through Trata_Erros, tagged with this method's name, and the caller
            ' receives False.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the budget check, applied to TBL_REQUISICAO and frm_Requisicao.lbl_Cod. It
    ''' differs in three ways: it writes no MD5, the header discount column is VL_DESCONTO_ITEM and
    ''' no Atualiza_Registro_D4 call is made per item.
    ''' </summary>
    Public Function Verifica_Requisicao_Autorizado() As Boolean
        Dim bFluxoOk As Boolean = True
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Situação de Análise de Crédito."
            Application.DoEvents()
            ' The same credit-analysis status row is shared with budgets, so whichever check runs
            ' first may be the one that creates it.
            Dim sAtualizaOS_Para As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_STATUS", "TBL_STATUS_ORDEM_SERVICO", "X_ANALISE_CREDITO = 1", "", "")
            If Not IsNumeric(sAtualizaOS_Para) Then
                frm_Principal.st_Status.Text = "Aguarde... Gravando Status de Geração de Requisição."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_STATUS_ORDEM_SERVICO(    CD_USUARIO,             CD_USUARIOAT,        DS_STATUS,           X_ANALISE_CREDITO)" & vbCrLf &
                                          "VALUES                                  (" & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", 'ANALISE DE CREDITO', 1)")
                frm_Principal.st_Status.Text = "Aguarde... Buscando Situação de Análise de Crédito."
                Application.DoEvents()
                sAtualizaOS_Para = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_STATUS", "TBL_STATUS_ORDEM_SERVICO", "X_ANALISE_CREDITO = 1", "", "")
            End If
            ' Without a numeric status the requisition is left untouched and False is returned.
            If Not IsNumeric(sAtualizaOS_Para) Then
                MsgBox("Situação de Análise de Crédito não Localizado! Verifique o Cadastro de Situações." & vbNewLine & "[Menu / Faturamento / Cadastros / Situações OS/Orçamentos/Requisições]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                bFluxoOk = False
            End If

            If bFluxoOk Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Situaçao da Requisição!"
                Application.DoEvents()

                ' lbl_Cod is concatenated directly, so it must contain a numeric requisition code.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET CD_STATUS_SITUACAO = " & sAtualizaOS_Para & " WHERE CD_REQUISICAO = " & frm_Requisicao.lbl_Cod.Text)

                '--------------------------------------------------------------------------------------------------------------------
                '--VERIFICA SE FOI AUTORIZADO
                '--------------------------------------------------------------------------------------------------------------------
                Dim rst_Libera_Requisicao As New ADODB.Recordset
                Dim sSQL As String = ""
                With rst_Libera_Requisicao
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                    sSQL = "SELECT CD_USUARIO_AUTORIZOU, DS_MOTIVO_NAO_AUTORIZACAO FROM DBO.TBL_REQUISICAO WHERE (CD_REQUISICAO = " & frm_Requisicao.lbl_Cod.Text & ")"
                    ' A client-side cursor is used so that RecordCount and Requery behave as they
                    ' do in the budget poll.
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rst_Libera_Requisicao, sSQL)
                    sSQL = String.Empty
                    If .RecordCount > 0 Then
                        Dim bAutorizado As Boolean = False
                        ' Polls each second with no other exit: it stops on a numeric
                        ' CD_USUARIO_AUTORIZOU (authorized) or on a non-NULL refusal reason.
                        Do
                            frm_Principal.st_Status.Text = "Aguarde... Verificando se Requisição foi Autorizado!"
                            Application.DoEvents()
                            System.Threading.Thread.Sleep(1000)
                            .Requery()

                            If IsNumeric(.Fields("CD_USUARIO_AUTORIZOU").Value) Then
                                bFluxoOk = True
                                bAutorizado = True
                                Exit Do
                            End If
                        Loop While IsDBNull(.Fields("DS_MOTIVO_NAO_AUTORIZACAO").Value)

                        If Not bAutorizado Then
                            frm_Principal.st_Status.Text = "Aguarde... Limpando Motivo não Autorização!"
                            Application.DoEvents()
                            ' The header's item-discount value is reset and the reason cleared, so
                            ' the next call starts polling from a NULL reason.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO SET VL_DESCONTO_ITEM = 0, DS_MOTIVO_NAO_AUTORIZACAO = NULL WHERE (CD_REQUISICAO = " & frm_Requisicao.lbl_Cod.Text & ")")

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Itens do Requisição!"
                            Application.DoEvents()

                            Dim rst_Requisicao_Itens As New ADODB.Recordset
                            With rst_Requisicao_Itens
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                If .State = 1 Then .Close()
                                sSQL = "SELECT CD_ID FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = " & frm_Requisicao.lbl_Cod.Text & ")"
                                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rst_Requisicao_Itens, sSQL)
                                sSQL = String.Empty
                                ' Each item's discount value and percentage are zeroed one row at
                                ' a time by CD_ID.
                                If .RecordCount > 0 Then
                                    Do Until .EOF
                                        frm_Principal.st_Status.Text = "Aguarde... Zerando Desconto Itens!"
                                        Application.DoEvents()
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO_ITENS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE (CD_ID = " & .Fields("CD_ID").Value & ")")
                                        .MoveNext()
                                    Loop
                                End If
                                Fechar_Recordset(rst_Requisicao_Itens)
                            End With

                            MsgBox("DESCONTO FINANCEIRO NÃO AUTORIZADO!" & vbNewLine & vbNewLine & "Motivo: " & rst_Libera_Requisicao.Fields("DS_MOTIVO_NAO_AUTORIZACAO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            bFluxoOk = False
                        End If
                        .Close()
                        rst_Libera_Requisicao = Nothing
                    End If
                End With
            End If
            ' True when authorized or when no matching requisition row was found; False after a
            ' refusal or a missing status.
            Return bFluxoOk
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return False
        End Try
    End Function

    '-------------------------------------------------------------------------------------------------------------------------------------
    '--FUNCAO QUE RETORNA STREAM CONTENDO UM RECURSO EMBUTIDO NO ASSEMBLY
    '-------------------------------------------------------------------------------------------------------------------------------------
    Public Function GetEmbeddedResourceStream(ByVal ResourceName As String) As Stream
        ' Looks the name up in this executable's manifest, which needs the full manifest name,
        ' usually prefixed with the default namespace. It returns Nothing when no resource
        ' matches, and the caller owns the stream and must dispose it.
        Return Assembly.GetExecutingAssembly().GetManifestResourceStream(ResourceName)
    End Function

End Module
