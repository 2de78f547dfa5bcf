' Provides three UI-driven helpers that report progress on frm_Principal's status bar, calling
' Application.DoEvents after each status change so the text repaints during long work. The first
' trims the process working set. The second cancels the production orders linked to an order and
' reverses their stock, cost, kardex and lot movements through the shared connection
' ConexaoBd.CnBanco. It does all of that inside one transaction, and on any exception it tries
' Transacao_Cancelar before reporting through Trata_Erros. The third fills a control with an ISS
' rate by trying several tables in turn until one returns a positive number.
Imports System.Diagnostics.Process
Imports Mivorio.Empresarial.TalsaRo.clsDocFiscal
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Entities.CodigoDeBarras
Imports Mivorio.Empresarial.Entities.Arquivototvs
Imports VelmeZa.Api.V2DTO
Imports Mivorio.Empresarial.IntegracaoApiPE.ApiPainelEstoque
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports System.Linq
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Management
Imports System.Security.Cryptography
Imports dalroLor.frm_Principal
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.IO.Path
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports System.Net.Http
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports LinqToDB

Partial Public Module Procedures

#Region "Memória"
    ''' <summary>
    ''' Passing -1 for both sizes to SetProcessWorkingSetSize asks Windows to trim the current
    ''' process's working set as far as it can, paging memory out rather than freeing objects. Any
    ''' exception is swallowed, so the status bar may be left showing the waiting message.
    ''' </summary>
    Public Sub Libera_Memoria()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Liberando Dados da Memória"
            Application.DoEvents()
            SetProcessWorkingSetSize(System.Diagnostics.Process.GetCurrentProcess.Handle, -1, -1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch _ErrorAplicacao As Exception

        End Try
    End Sub
#End Region

#Region "Cancelar Ordem de Produção Vinculada"
    ''' <summary>
    ''' A non-numeric Cod_Lancamento returns silently before any database access. Origem picks which
    ''' query finds the linked orders, and only 0 (by CD_PEDIDO) builds a query. Formulario is used
    ''' only for its Name in error reports.
    ''' </summary>
    Public Sub Cancelar_Ordem_Producao_Vinculada(ByVal Formulario As System.Windows.Forms.Form, ByVal Cod_Lancamento As String, ByVal Origem As Long)
        If Not IsNumeric(Cod_Lancamento) Then
            Exit Sub
        End If

        Try
            Dim Tabela_OP As New ADODB.Recordset
            Dim Tabela_OP_Produto_Produzido As New ADODB.Recordset
            Dim Tabela_OP_Produto_Consumo As New ADODB.Recordset

            'Atribuindo Conexão
            Tabela_OP.ActiveConnection = ConexaoBd.CnBanco
            ' Client-side cursors let RecordCount return the real row count, which the later "> 0"
            ' checks depend on; a server-side cursor can report -1.
            Tabela_OP.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Tabela_OP_Produto_Produzido.ActiveConnection = ConexaoBd.CnBanco
            Tabela_OP_Produto_Produzido.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Tabela_OP_Produto_Consumo.ActiveConnection = ConexaoBd.CnBanco
            Tabela_OP_Produto_Consumo.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim Sql As String = ""
            With Tabela_OP
                Select Case Origem
                    Case 0
                        'Verificando se Existe Ordem de Produção Vinculada
                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Ordem de Produção Vinculada."
                        Application.DoEvents()
                        Sql = "SELECT CD_ENTRADA FROM DBO.TBL_ORDEM_PRODUCAO WHERE CD_PEDIDO = " & Cod_Lancamento
                End Select

                ' With any Origem other than 0, Sql is still empty when it reaches
                ' Abrir_RecordSet.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Tabela_OP, Sql)
                Sql = String.Empty
            End With


            ' When no orders are linked, nothing is asked and no transaction starts, so only the
            ' cleanup below runs.
            If Tabela_OP.RecordCount > 0 Then
                Dim mensagem As String = ""
                Select Case Origem
                    Case 0
                        mensagem = "Confirma Cancelar ORDENS DE PRODUÇÃO Vinculadas ao Pedido Atual?"
                End Select
                ' DefaultButton2 makes No the default, so pressing Enter does not cancel orders.
                If MsgBox(mensagem, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    ' The transaction opens only after confirmation. Every status update and stock
                    ' reversal for all linked orders is committed together at Transacao_Finalizar
                    ' below.
                    Transacao_Iniciar(New System.Windows.Forms.Form())
                    With Tabela_OP
                        While Not (.EOF)

                            ' For each linked order, CD_STATUS is set to 4 first, then its
                            ' produced items and its consumption items are reversed in that order.
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status OP " & Tabela_OP.Fields("CD_ENTRADA").Value & "."
                            Application.DoEvents()

                            'Atualizando Status dos Pedidos
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO SET CD_STATUS = 4 WHERE CD_ENTRADA = " & Tabela_OP.Fields("CD_ENTRADA").Value)

                            frm_Principal.st_Status.Text = "Aguarde... Cancelando Estoque OP - Produto Produzido " & Tabela_OP.Fields("CD_ENTRADA").Value & "."
                            Application.DoEvents()

                            'Atualizando Estoque
                            With Tabela_OP_Produto_Produzido
                                ' The same recordset is reused for every order, so it must be
                                ' closed before reopening; opening an already open ADO recordset
                                ' raises an error.
                                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                                ' Joins the order header to its produced items so each row carries
                                ' the company, branch and entry date that the stock procedure
                                ' needs, alongside the item id, lot and material.
                                Sql = "SELECT DBO.TBL_ORDEM_PRODUCAO.CD_ENTRADA, DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.CD_ID, " &
                                    "DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.CD_LOTE, DBO.TBL_ORDEM_PRODUCAO.DT_ENTRADA, " &
                                    "DBO.TBL_ORDEM_PRODUCAO.CD_FILIAL, DBO.TBL_ORDEM_PRODUCAO.CD_EMPRESA, " &
                                    "DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.CD_MATERIAL FROM DBO.TBL_ORDEM_PRODUCAO INNER JOIN " &
                                    "DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO ON DBO.TBL_ORDEM_PRODUCAO.CD_ENTRADA = " &
                                    "DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO.CD_ENTRADA WHERE(DBO.TBL_ORDEM_PRODUCAO.CD_ENTRADA = " & Tabela_OP.Fields("CD_ENTRADA").Value & ")"

                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Tabela_OP_Produto_Produzido, Sql)
                                Sql = String.Empty
                            End With

                            ' For each produced item, the stock procedure runs with origin code 4,
                            ' the order number, the item id, the entry date formatted as six-digit
                            ' yyMMdd text, the branch and the material. Then the cost, stock and
                            ' lot kardex rows with that origin and order number are deleted.
                            If Tabela_OP_Produto_Produzido.RecordCount > 0 Then
                                With Tabela_OP_Produto_Produzido
                                    While Not .EOF
                                        'Atualizando Custo Médio e Estoque
                                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 4," & Tabela_OP_Produto_Produzido.Fields("CD_ENTRADA").Value & ", " & Tabela_OP_Produto_Produzido.Fields("CD_ID").Value & ", '" & Format(Tabela_OP_Produto_Produzido.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & Tabela_OP_Produto_Produzido.Fields("CD_FILIAL").Value & ", " & Tabela_OP_Produto_Produzido.Fields("CD_MATERIAL").Value)

                                        'Deletando no Kardex
                                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " &
                                                                  "		WHERE (CD_ORIGEM = 4) AND (CD_LANCAMENTO = " & Tabela_OP_Produto_Produzido.Fields("CD_ENTRADA").Value & ")")
                                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " &
                                                                  "		WHERE (CD_ORIGEM = 4) AND (CD_LANCAMENTO = " & Tabela_OP_Produto_Produzido.Fields("CD_ENTRADA").Value & ")")

                                        'Cancelando Estoque Lote
                                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_ORIGEM = 4) AND (CD_LANCAMENTO = " & Tabela_OP_Produto_Produzido.Fields("CD_ENTRADA").Value & ")")

                                        ' The lot balance is recalculated only when CD_LOTE is
                                        ' numeric, so items with a null or text lot skip it. It
                                        ' runs after the order's lot kardex rows have been
                                        ' deleted.
                                        If IsNumeric(Tabela_OP_Produto_Produzido.Fields("CD_LOTE").Value) Then
                                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & Tabela_OP_Produto_Produzido.Fields("CD_LOTE").Value & ", " & Tabela_OP_Produto_Produzido.Fields("CD_MATERIAL").Value)
                                        End If

                                        ' The kardex deletes filter only by origin and order
                                        ' number, not by item. The first item's pass removes all
                                        ' of the order's rows, and later passes delete nothing.
                                        .MoveNext()
                                    End While
                                End With
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Cancelando Estoque OP - Consumo " & Tabela_OP.Fields("CD_ENTRADA").Value & "."
                            Application.DoEvents()

                            'Atualizando Estoque
                            With Tabela_OP_Produto_Consumo
                                ' Same pattern as the produced items, but reading the consumption
                                ' table and using origin code 46 both in the procedure call and in
                                ' the CD_ORIGEM filter of the deletes.
                                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                                ' Fetches the same columns as the produced-item query, taken from
                                ' the consumption lines of the current order.
                                Sql = "SELECT DBO.TBL_ORDEM_PRODUCAO.CD_ENTRADA, DBO.TBL_ORDEM_PRODUCAO_CONSUMO.CD_ID, " &
                                    "DBO.TBL_ORDEM_PRODUCAO_CONSUMO.CD_LOTE, DBO.TBL_ORDEM_PRODUCAO.DT_ENTRADA, " &
                                    "DBO.TBL_ORDEM_PRODUCAO.CD_FILIAL, DBO.TBL_ORDEM_PRODUCAO.CD_EMPRESA, " &
                                    "DBO.TBL_ORDEM_PRODUCAO_CONSUMO.CD_MATERIAL FROM DBO.TBL_ORDEM_PRODUCAO INNER JOIN " &
                                    "DBO.TBL_ORDEM_PRODUCAO_CONSUMO ON DBO.TBL_ORDEM_PRODUCAO.CD_ENTRADA = " &
                                    "DBO.TBL_ORDEM_PRODUCAO_CONSUMO.CD_ENTRADA WHERE(DBO.TBL_ORDEM_PRODUCAO.CD_ENTRADA = " & Tabela_OP.Fields("CD_ENTRADA").Value & ")"

                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Tabela_OP_Produto_Consumo, Sql)
                                Sql = String.Empty
                            End With

                            If Tabela_OP_Produto_Consumo.RecordCount > 0 Then
                                With Tabela_OP_Produto_Consumo
                                    While Not .EOF
                                        'Atualizando Custo Médio e Estoque
                                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 46," & Tabela_OP_Produto_Consumo.Fields("CD_ENTRADA").Value & ", " & Tabela_OP_Produto_Consumo.Fields("CD_ID").Value & ", '" & Format(Tabela_OP_Produto_Consumo.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & Tabela_OP_Produto_Consumo.Fields("CD_FILIAL").Value & ", " & Tabela_OP_Produto_Consumo.Fields("CD_MATERIAL").Value)

                                        'Deletando no Kardex
                                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " &
                                                                  "		WHERE (CD_ORIGEM = 46) AND (CD_LANCAMENTO = " & Tabela_OP_Produto_Consumo.Fields("CD_ENTRADA").Value & ")")
                                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " &
                                                                  "		WHERE (CD_ORIGEM = 46) AND (CD_LANCAMENTO = " & Tabela_OP_Produto_Consumo.Fields("CD_ENTRADA").Value & ")")

                                        'Cancelando Estoque Lote
                                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_ORIGEM = 46) AND (CD_LANCAMENTO = " & Tabela_OP_Produto_Consumo.Fields("CD_ENTRADA").Value & ")")

                                        ' As above, lot recalculation is skipped unless the
                                        ' consumption line's CD_LOTE is numeric.
                                        If IsNumeric(Tabela_OP_Produto_Consumo.Fields("CD_LOTE").Value) Then
                                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & Tabela_OP_Produto_Consumo.Fields("CD_LOTE").Value & ", " & Tabela_OP_Produto_Consumo.Fields("CD_MATERIAL").Value)
                                        End If

                                        ' Advances the consumption recordset. Leaving it
                                        ' unadvanced would loop forever on the same row.
                                        .MoveNext()
                                    End While
                                End With
                            End If
                            ' The inner With blocks have ended, so this dot refers to Tabela_OP
                            ' and moves to the next linked order.
                            .MoveNext()
                        End While
                    End With
                    ' Commits once after every linked order has been processed. An exception in
                    ' any order sends control to the Catch, so none of the changes are committed.
                    Transacao_Finalizar(New System.Windows.Forms.Form())
                End If
            End If

            'Liberando Memória
            If Tabela_OP.State = ADODB.ObjectStateEnum.adStateOpen Then Tabela_OP.Close()
            ' The recordsets are closed only if open, because the inner two stay closed when no
            ' order was linked or the user answered No.
            Tabela_OP = Nothing
            If Tabela_OP_Produto_Produzido.State = ADODB.ObjectStateEnum.adStateOpen Then Tabela_OP_Produto_Produzido.Close()
            Tabela_OP_Produto_Produzido = Nothing
            If Tabela_OP_Produto_Consumo.State = ADODB.ObjectStateEnum.adStateOpen Then Tabela_OP_Produto_Consumo.Close()
            Tabela_OP_Produto_Consumo = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch _ErrorAplicacao As Exception
            ' The rollback is guarded by its own Try because the failure may have happened before
            ' Transacao_Iniciar ran. A rollback error must not hide the original message passed to
            ' Trata_Erros.
            Try
                Transacao_Cancelar(New System.Windows.Forms.Form())
            Catch

            End Try
            Call Trata_Erros(_ErrorAplicacao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Pesquisa Aliquota ISS - Serviço"
    ''' <summary>
    ''' Writes an ISS rate into Ds_Campo unless the field already holds a positive number. Each
    ''' lookup runs only while the rate found so far is zero or less, and a non-numeric result
    ''' becomes "0" before the next check. Example: the material's AL_ISS is empty, so it becomes
    ''' "0"; no city is passed; the entity returns 2, so the field gets "2" and the branch table is
    ''' never queried.
    ''' </summary>
    Public Sub Get_Aliquota_ISS(ByVal Ds_Campo As System.Windows.Forms.Control, ByVal Cod_Produto As String, ByVal Cod_Entidade As String, Optional ByVal Cod_Cidade_Prestacao_Servico As String = "")
        If Not IsNumeric(Cod_Produto) Or Not IsNumeric(Cod_Entidade) Then Exit Sub

        Try

            If Ds_Campo.Text <> "" Then
                ' Non-numeric text in the field makes CDbl throw, which is caught and reported
                ' through Trata_Erros without changing the field.
                If CDbl(Ds_Campo.Text) > 0 Then
                    Exit Sub
                End If
            End If

            ' Starting at "0" guarantees the material lookup below always runs first.
            Dim Cod_Aliquota As String = "0"

            'Pesquisando se ja existe 
            If CDbl(Cod_Aliquota) <= 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota ISS - Serviço."
                Application.DoEvents()
                Cod_Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "AL_ISS", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Produto, "", "")
                If Not IsNumeric(Cod_Aliquota) Then Cod_Aliquota = "0"
            End If

            ' The service-city step is skipped entirely when the optional argument is blank or not
            ' numeric.
            If Trim(Cod_Cidade_Prestacao_Servico) <> "" AndAlso IsNumeric(Cod_Cidade_Prestacao_Servico) Then
                If CDbl(Cod_Aliquota) <= 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota ISS - Cidade Prestação Serviço."
                    Application.DoEvents()
                    Cod_Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "AL_ISS", "SEL_ENDERECO_CIDADES", "CD_CIDADE = " & Cod_Cidade_Prestacao_Servico, "", "")
                    If Not IsNumeric(Cod_Aliquota) Then Cod_Aliquota = "0"
                End If
            End If


            If CDbl(Cod_Aliquota) <= 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota ISS - Cidade."
                Application.DoEvents()
                Cod_Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "AL_ISS", "SEL_ENTIDADES", "CD_ENTIDADE = " & Cod_Entidade, "", "")
                If Not IsNumeric(Cod_Aliquota) Then Cod_Aliquota = "0"
            End If

            If CDbl(Cod_Aliquota) <= 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota ISS - Filial."
                Application.DoEvents()
                ' The last fallback is keyed by both the service and the current Codigo_Filial, so
                ' the same service can resolve to different rates per branch.
                Cod_Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "AL_ISS", "TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL", "CD_SERVICO = " & Cod_Produto & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                If Not IsNumeric(Cod_Aliquota) Then Cod_Aliquota = "0"
            End If

            ' Receives the first positive rate found, or "0" when every step came back empty,
            ' non-numeric or not positive.
            Ds_Campo.Text = If(Cod_Aliquota <> "", Cod_Aliquota, "0")

            frm_Principal.st_Status.Text = "Pronto."

        Catch _ErrorAplicacao As Exception
            Call Trata_Erros(_ErrorAplicacao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
#End Region

End Module
