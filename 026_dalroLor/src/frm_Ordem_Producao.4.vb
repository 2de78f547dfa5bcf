' Copies the production order shown on the form into a new order, within one database transaction.
' The header row is inserted first. Its new key, read back through Busca_Identity, becomes
' CD_ENTRADA for the copied produced-product rows. When the source order is flagged X_PARCIAL and
' the user accepts, only the unproduced balance of each product is copied and Ficha_Tecnica runs
' in place of the consumption copy. Otherwise every produced-product and consumption row is copied
' as is. Any exception cancels the transaction and is reported through Trata_Erros.
Imports System.Reflection
Imports System.Drawing
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Negocios
Imports Mivorio.Repositorio
Imports Mivorio.Bibliotecas.Funcoes
Imports Mivorio.Empresarial.TalsaRo.Utils
Imports Mivorio.Empresarial.Utilitarios.Enumeradores
Imports Mivorio.Empresarial.Utilitarios.Mensagens
Imports Mivorio.Empresarial.Utilitarios.MensagensUsuario
Imports System.Drawing.Drawing2D
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

#Region " Atributos "

#End Region

#Region " Propriedades "

#End Region

#Region " Construtor "

#End Region

#Region " Métodos "


    ''' <summary>
    ''' Reads the source order key from lbl_Cod.Text and the partial flag from the database. It
    ''' records the new order key in Codigo_Pesquisado and finishes by calling Localizar once the
    ''' transaction is committed.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            ' Runs before any other check, so a record outside the editable period is rejected
            ' even before the "no record loaded" message can appear.
            If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then Exit Sub

            ' lbl_Cod.Text is concatenated straight into every WHERE clause below, so a
            ' non-numeric value must stop the copy here.
            If IsNumeric(lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            ' From here on, every database write belongs to this transaction. Each failure path
            ' after this point goes through the Catch, which calls Transacao_Cancelar.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            ' Reads X_PARCIAL of the source order into a Boolean. True means the order was flagged
            ' as produced in a smaller quantity than requested, which enables the balance-only
            ' copy path.
            Dim ParcialOk As Boolean = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_PARCIAL", "DBO.TBL_ORDEM_PRODUCAO", "CD_ENTRADA = " & lbl_Cod.Text, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            ' The copy runs synchronously on the UI thread, so DoEvents is what lets the status
            ' bar text repaint between stages.
            Application.DoEvents()

            ' Three header variants follow. Partial and accepted links the new order to a previous
            ' one. Partial and declined becomes a plain copy. Not partial is also a plain copy,
            ' but it stamps DT_ENTRADA with GETDATE() instead of today's date literal.
            If ParcialOk = True Then
                ' The question defaults to No (DefaultButton2), so pressing Enter falls through to
                ' the plain full copy.
                If MsgBox("Quantidade Solicitada a Produzir Inferior ao Solicitado!" + vbNewLine + vbNewLine + "CONFIRMA GERAR ORDEM DE PRODUÇÃO DO SALDO A PRODUZIR?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                    ' When the form shows no numeric previous order, the current order is the
                    ' first in its chain. CD_ORDEM_ANTERIOR is then set to lbl_Cod.Text, and
                    ' X_REPROCESSAMENTO_MATERIAL is carried over.
                    If IsNumeric(txt_Ordem_Anterior.Text) = False Then
                        ' Both user columns get Codigo_Usuario, CD_STATUS and CD_ORIGEM_DADOS are
                        ' fixed at 1, and DT_ENTREGA is left NULL. DT_ENTRADA is today's date sent
                        ' as a 'yyyyMMdd' literal formatted with InvariantCulture, so it does not
                        ' depend on the client's regional settings.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO " &
                                       "(CD_USUARIO, " &
                                       "CD_USUARIOAT, " &
                                       "CD_EMPRESA, " &
                                       "CD_FILIAL, " &
                                       "CD_STATUS, " &
                                       "CD_CLIENTE, " &
                                       "DT_ENTREGA, " &
                                       "DT_ENTRADA, " &
                                       "DS_OBS, " &
                                       "DT_CADASTRO, " &
                                       "DT_ATUALIZACAO, " &
                                       "VL_ORDEM_PRODUCAO, " &
                                       "DS_COMENTARIOS, " &
                                       "CD_TRANSPORTADOR, " &
                                       "CD_OBRA, " &
                                       "CD_ORIGEM_DADOS, " &
                                       "CD_ORDEM_ANTERIOR, " &
                                       "X_REPROCESSAMENTO_MATERIAL)" &
                                   "SELECT " &
                                       "                          " & Codigo_Usuario & ", " &
                                       "" & Codigo_Usuario & ", " &
                                       "CD_EMPRESA, " &
                                       "CD_FILIAL, " &
                                       "1, " &
                                       "        CD_CLIENTE, " &
                                       "NULL      ,'" & Now.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' , " &
                                       "DS_OBS, " &
                                       "GETDATE(),   " &
                                       "GETDATE(),      " &
                                       "VL_ORDEM_PRODUCAO, " &
                                       "DS_COMENTARIOS, " &
                                       "CD_TRANSPORTADOR, " &
                                       "CD_OBRA, " &
                                       "1,           " & lbl_Cod.Text & ", " &
                                       "X_REPROCESSAMENTO_MATERIAL " &
                                   "FROM DBO.TBL_ORDEM_PRODUCAO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")")
                    Else
                        ' The source already has a previous order, so its CD_ORDEM_ANTERIOR is
                        ' copied unchanged and every balance order points back to the same earlier
                        ' order. X_REPROCESSAMENTO_MATERIAL is not copied in this variant.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO " &
                                       "(CD_USUARIO, " &
                                       "CD_USUARIOAT, " &
                                       "CD_EMPRESA, " &
                                       "CD_FILIAL, " &
                                       "CD_STATUS, " &
                                       "CD_CLIENTE, " &
                                       "DT_ENTREGA, " &
                                       "DT_ENTRADA, " &
                                       "DS_OBS, " &
                                       "DT_CADASTRO, " &
                                       "DT_ATUALIZACAO, " &
                                       "VL_ORDEM_PRODUCAO, " &
                                       "DS_COMENTARIOS, " &
                                       "CD_TRANSPORTADOR, " &
                                       "CD_OBRA, " &
                                       "CD_ORIGEM_DADOS, " &
                                       "CD_ORDEM_ANTERIOR)" &
                                   "SELECT " &
                                       "                          " & Codigo_Usuario & ", " &
                                       "" & Codigo_Usuario & ", " &
                                       "CD_EMPRESA, " &
                                       "CD_FILIAL, " &
                                       "1, " &
                                       "        CD_CLIENTE, " &
                                       "NULL      ,'" & Now.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' , " &
                                       "DS_OBS, " &
                                       "GETDATE(),   " &
                                       "GETDATE(),      " &
                                       "VL_ORDEM_PRODUCAO, " &
                                       "DS_COMENTARIOS, " &
                                       "CD_TRANSPORTADOR, " &
                                       "CD_OBRA, " &
                                       "1,               CD_ORDEM_ANTERIOR " &
                                   "FROM DBO.TBL_ORDEM_PRODUCAO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")")
                    End If
                Else
                    ' Resetting the flag makes the product loop copy full quantities and makes the
                    ' consumption rows be copied, exactly as for an order that was never partial.
                    ParcialOk = False
                    ' This is the same plain header copy as the non-partial case, with no
                    ' CD_ORDEM_ANTERIOR. It differs only in using the 'yyyyMMdd' literal for
                    ' DT_ENTRADA, which records the date at midnight rather than the server's
                    ' current time.
                    CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO " &
                                       "(CD_USUARIO, " &
                                       "CD_USUARIOAT, " &
                                       "CD_EMPRESA, " &
                                       "CD_FILIAL, " &
                                       "CD_STATUS, " &
                                       "CD_CLIENTE, " &
                                       "DT_ENTREGA, " &
                                       "DT_ENTRADA, " &
                                       "DS_OBS, " &
                                       "DT_CADASTRO, " &
                                       "DT_ATUALIZACAO, " &
                                       "VL_ORDEM_PRODUCAO, " &
                                       "DS_COMENTARIOS, " &
                                       "CD_TRANSPORTADOR, " &
                                       "CD_OBRA, " &
                                       "CD_ORIGEM_DADOS)" &
                                   "SELECT " &
                                       "                          " & Codigo_Usuario & ", " &
                                       "" & Codigo_Usuario & ", " &
                                       "    CD_EMPRESA, " &
                                       "CD_FILIAL, " &
                                       "1, " &
                                       "        CD_CLIENTE, " &
                                       "NULL      ,'" & Now.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' , " &
                                       "DS_OBS, " &
                                       "GETDATE(),   " &
                                       "GETDATE(),      " &
                                       "VL_ORDEM_PRODUCAO, " &
                                       "DS_COMENTARIOS, " &
                                       "CD_TRANSPORTADOR, " &
                                       "CD_OBRA, " &
                                       "1                 " &
                                   "FROM DBO.TBL_ORDEM_PRODUCAO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")")
                End If
            Else
                ' Non-partial header copy. DT_ENTRADA, DT_CADASTRO and DT_ATUALIZACAO all take the
                ' server's GETDATE(), and DT_ENTREGA is cleared to NULL.
                CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO " &
                                   "(CD_USUARIO, " &
                                   "CD_USUARIOAT, " &
                                   "CD_EMPRESA, " &
                                   "CD_FILIAL, " &
                                   "CD_STATUS, " &
                                   "CD_CLIENTE, " &
                                   "DT_ENTREGA, " &
                                   "DT_ENTRADA, " &
                                   "DS_OBS, " &
                                   "DT_CADASTRO, " &
                                   "DT_ATUALIZACAO, " &
                                   "VL_ORDEM_PRODUCAO, " &
                                   "DS_COMENTARIOS, " &
                                   "CD_TRANSPORTADOR, " &
                                   "CD_OBRA, " &
                                   "CD_ORIGEM_DADOS)" &
                               "SELECT " &
                                   "                          " & Codigo_Usuario & ", " &
                                   "" & Codigo_Usuario & ", " &
                                   "CD_EMPRESA, " &
                                   "CD_FILIAL, " &
                                   "1, " &
                                   "        CD_CLIENTE, " &
                                   "NULL      , GETDATE() , " &
                                   "DS_OBS, " &
                                   "GETDATE(),   " &
                                   "GETDATE(),      " &
                                   "VL_ORDEM_PRODUCAO, " &
                                   "DS_COMENTARIOS, " &
                                   "CD_TRANSPORTADOR, " &
                                   "CD_OBRA, " &
                                   "1                 " &
                               "FROM DBO.TBL_ORDEM_PRODUCAO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")")
            End If
            ' Must run right after the header INSERT and before any child insert. The value it
            ' returns is written as CD_ENTRADA on every copied produced-product row, and also on
            ' the consumption rows when they are copied.
            Codigo_Pesquisado = Busca_Identity("TBL_ORDEM_PRODUCAO")

            ' One recordset is reused for both child tables. It is closed and reopened before each
            ' query, and closed once at the end.
            Dim rc_Aux As New Recordset
            rc_Aux.ActiveConnection = CnBanco
            ' A client-side cursor is used because, with ADO, that gives an accurate RecordCount
            ' for the > 0 checks below.
            rc_Aux.CursorLocation = CursorLocationEnum.adUseClient

            Dim Sql As String

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos Produzidos."
            Application.DoEvents()

            With rc_Aux
                ' State 1 is ADO's open state. Closing first keeps the reused recordset from
                ' failing when it is reopened with a new query.
                If .State = 1 Then .Close()
                ' The source rows are only read here to drive the loop. Each iteration then issues
                ' its own INSERT ... SELECT against the same table, filtered by the same order
                ' key.
                Sql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & lbl_Cod.Text
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc_Aux, Sql)
                Sql = String.Empty

                ' For an order with no produced products, nothing is inserted and the copied order
                ' keeps only its header, plus consumption or Ficha_Tecnica below.
                If .RecordCount > 0 Then
                    While .EOF = False
                        ' ParcialOk here reflects the user's answer. It is False if the order was
                        ' not partial or if the user declined the balance copy.
                        If ParcialOk = True Then
                            ' The balance test is built on the client from the recordset values,
                            ' formatted with InvariantCulture so the decimal separator is always a
                            ' dot. For example, 10 requested and 7.5 produced gives "IF (10 - 7.5)
                            ' > 0". That inserts one row with 2.5 as both requested and produced
                            ' quantity, and with a unit cost of 4, VL_TOTAL_CUSTO_CONSUMO becomes
                            ' 4 * 2.5 = 10. A row with 10 requested and 10 produced gives 0 and is
                            ' skipped. A NULL quantity makes CDbl throw, which rolls the whole
                            ' copy back through the Catch.
                            CnBanco.Execute(" IF (" & CDbl(rc_Aux.Fields("NR_QUANTIDADE_SOLICITADA").Value).ToString(System.Globalization.CultureInfo.InvariantCulture) & " - " & CDbl(rc_Aux.Fields("NR_QUANTIDADE_PRODUZIDA").Value).ToString(System.Globalization.CultureInfo.InvariantCulture) & ") > 0 " &
                                            "BEGIN " &
                                            " INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                                           "(CD_ENTRADA, " &
                                           "CD_MATERIAL, " &
                                           "CD_ITEM, " &
                                           "CD_LOTE, " &
                                           "CD_USUARIO, " &
                                           "CD_USUARIOAT, " &
                                           "DS_MATERIAL, " &
                                           "DS_UNIDADE, " &
                                           "NR_QUANTIDADE_PRODUZIDA, " &
                                           "DT_CADASTRO, " &
                                           "DT_ATUALIZACAO, " &
                                           "VL_TOTAL_CUSTO_CONSUMO, " &
                                           "VL_UNITARIO_CUSTO_CONSUMO, " &
                                           "DS_OBS, " &
                                           "NR_QUANTIDADE_SOLICITADA, " &
                                           "CD_ALMOXARIFADO) " &
                                       "SELECT " &
                                           "                                           " & Codigo_Pesquisado & ", " &
                                           "CD_MATERIAL, " &
                                           "CD_ITEM, " &
                                           "CD_LOTE, " &
                                           "" & Codigo_Usuario & ", " &
                                           "" & Codigo_Usuario & ", " &
                                           "DS_MATERIAL, " &
                                           "DS_UNIDADE, " &
                                           "(NR_QUANTIDADE_SOLICITADA - NR_QUANTIDADE_PRODUZIDA), " &
                                           "GETDATE(),   " &
                                           "GETDATE(),      " &
                                           "(VL_UNITARIO_CUSTO_CONSUMO * (NR_QUANTIDADE_SOLICITADA - NR_QUANTIDADE_PRODUZIDA)), " &
                                           "VL_UNITARIO_CUSTO_CONSUMO, " &
                                           "DS_OBS, " &
                                           "(NR_QUANTIDADE_SOLICITADA - NR_QUANTIDADE_PRODUZIDA), " &
                                           "CD_ALMOXARIFADO " &
                                       "FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & rc_Aux.Fields("CD_ITEM").Value & ") " &
                                            "END")
                        Else
                            ' Full copy of the product row. Quantities and cost totals are carried
                            ' over unchanged, and CD_ENTRADA is replaced by the new key. Unlike
                            ' the balance branch, CD_ALMOXARIFADO is not in the column list.
                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                                           "(CD_ENTRADA, " &
                                           "CD_MATERIAL, " &
                                           "CD_ITEM, " &
                                           "CD_LOTE, " &
                                           "CD_USUARIO, " &
                                           "CD_USUARIOAT, " &
                                           "DS_MATERIAL, " &
                                           "DS_UNIDADE, " &
                                           "NR_QUANTIDADE_PRODUZIDA, " &
                                           "DT_CADASTRO, " &
                                           "DT_ATUALIZACAO, " &
                                           "VL_TOTAL_CUSTO_CONSUMO, " &
                                           "VL_UNITARIO_CUSTO_CONSUMO, " &
                                           "DS_OBS, " &
                                           "NR_QUANTIDADE_SOLICITADA)" &
                                       "SELECT " &
                                           "                                           " & Codigo_Pesquisado & ", " &
                                           "CD_MATERIAL, " &
                                           "CD_ITEM, " &
                                           "CD_LOTE, " &
                                           "" & Codigo_Usuario & ", " &
                                           "" & Codigo_Usuario & ", " &
                                           "DS_MATERIAL, " &
                                           "DS_UNIDADE, " &
                                           "NR_QUANTIDADE_PRODUZIDA, " &
                                           "GETDATE(),   " &
                                           "GETDATE(),      " &
                                           "VL_TOTAL_CUSTO_CONSUMO, " &
                                           "VL_UNITARIO_CUSTO_CONSUMO, " &
                                           "DS_OBS, " &
                                           "NR_QUANTIDADE_SOLICITADA " &
                                       "FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & rc_Aux.Fields("CD_ITEM").Value & ")")
                        End If

                        ' Advancing is required for the While to reach EOF. Each pass inserts at
                        ' most the source rows matching this row's CD_ITEM.
                        .MoveNext()
                    End While
                End If
            End With

            ' The balance path copies no consumption rows from the source. Instead it calls
            ' Ficha_Tecnica while the transaction is still open, so its work is committed or
            ' cancelled together with the copy.
            If ParcialOk = True Then
                Ficha_Tecnica()
            Else
                ' Reached for every non-balance copy, including a partial order whose balance copy
                ' the user declined.
                frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produto Consumo."
                Application.DoEvents()

                With rc_Aux
                    ' The recordset still holds the product rows from the previous stage, so it is
                    ' closed before being reopened on the consumption table.
                    If .State = 1 Then .Close()
                    Sql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = " & lbl_Cod.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc_Aux, Sql)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        While .EOF = False
                            ' Consumption rows are matched by CD_ID instead of CD_ITEM. Each keeps
                            ' its CD_ITEM_PRODUZIDO and CD_ITEM_SUBSTITUTO links along with its
                            ' quantities and costs (FT and recorded, average and total), with only
                            ' CD_ENTRADA, the users and the dates replaced.
                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO " &
                                               "(CD_ENTRADA, " &
                                               "CD_MATERIAL, " &
                                               "CD_ITEM, " &
                                               "CD_LOTE, " &
                                               "CD_USUARIO, " &
                                               "CD_USUARIOAT, " &
                                               "DS_MATERIAL, " &
                                               "DS_UNIDADE, " &
                                               "DT_CADASTRO, " &
                                               "DT_ATUALIZACAO, " &
                                               "NR_QUANTIDADE_FT, " &
                                               "NR_QUANTIDADE_APONTADA, " &
                                               "VL_CUSTO_MEDIO, " &
                                               "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, " &
                                               "VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                               "CD_ITEM_PRODUZIDO, " &
                                               "DS_OBS, " &
                                               "CD_ITEM_SUBSTITUTO)" &
                                           "SELECT " &
                                               "                                  " & Codigo_Pesquisado & ", " &
                                               "CD_MATERIAL, " &
                                               "CD_ITEM, " &
                                               "CD_LOTE, " &
                                               "" & Codigo_Usuario & ", " &
                                               "" & Codigo_Usuario & ", " &
                                               "DS_MATERIAL, " &
                                               "DS_UNIDADE, " &
                                               "GETDATE(),   " &
                                               "GETDATE(),      " &
                                               "NR_QUANTIDADE_FT, " &
                                               "NR_QUANTIDADE_APONTADA, " &
                                               "VL_CUSTO_MEDIO, " &
                                               "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, " &
                                               "VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                               "CD_ITEM_PRODUZIDO, " &
                                               "DS_OBS, " &
                                               "CD_ITEM_SUBSTITUTO " &
                                           "FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ") AND (CD_ID = " & rc_Aux.Fields("CD_ID").Value & ")")

                            ' Advancing moves the loop to the next consumption row of the source
                            ' order, until EOF ends it.
                            .MoveNext()
                        End While
                    End If

                End With
            End If


            ' Close is called unconditionally. This relies on the recordset having been opened at
            ' least once above, which the product query always does.
            rc_Aux.Close()
            rc_Aux = Nothing

            ' If the commit reports failure, the routine leaves without the success message,
            ' without refreshing and without resetting the status bar.
            If Transacao_Finalizar(Me) = False Then Exit Sub

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            ' Codigo_Pesquisado still holds the new order's key when Localizar is called.
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Cancelling is wrapped in its own Try, so an error raised while cancelling cannot
            ' stop the original error from being reported on the next line.
            Try : Transacao_Cancelar(Me) : Catch : End Try
            ' The report combines the exception message with the method name, and passes the form
            ' name so the error can be traced to this screen.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
