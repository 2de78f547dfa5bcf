' Updates data that depends on a purchase invoice's items. One routine reads the invoice's items
' and, for each item flagged for it, writes a replacement cost to the material record. The other
' loads the same items through the purchases service and passes those whose nature enables markup
' pricing to Gera_Markup, either one item at a time or as one batch. Both routines use the invoice
' code in lbl_Cod, show progress on the main form's status bar, and call DoEvents so the bar
' repaints. A helper builds the query for the branch's markup calculation mode, which decides
' whether the markup routine first waits for pending costs.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Compras
Imports System.Text

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    '21/06/2022 - Chamado 14030
    Private Sub Atualiza_Valor_Reposicao()
        Dim rst As Recordset = Nothing

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Valor de Reposição."
            Application.DoEvents()
            rst = New Recordset
            rst.ActiveConnection = CnBanco
            rst.CursorLocation = CursorLocationEnum.adUseClient
            Dim Comando As String = ""
            ' CInt on lbl_Cod throws if the code is not numeric, and the Catch below reports it.
            Comando = "SELECT CD_ID, CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_CME, VL_UNITARIO, VL_UNITARIO_CONVERTIDO, DS_REGRA_CUSTO_FINAL, " &
                      "X_ATUALIZA_VALOR_REPOSICAO " &
                      "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & CInt(lbl_Cod.Text)
            ' The client-side cursor set above gives ADO an accurate RecordCount for the check
            ' that follows.
            Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, Comando)
            Comando = String.Empty
            If rst.RecordCount > 0 Then
                While Not rst.EOF
                    If rst.Fields("X_ATUALIZA_VALOR_REPOSICAO").Value = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor de Reposição."
                        Application.DoEvents()
                        ' The converted unit price is used when it is positive, and the raw unit
                        ' price otherwise. CStr follows the current culture, so 12.5 may become
                        ' "12,5", and Replace turns it into the SQL literal 12.5.
                        If CDbl(rst.Fields("VL_UNITARIO_CONVERTIDO").Value) > 0 Then
                            CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_CUSTO_REPOSICAO = " &
                                            Replace(CStr(CDbl(rst.Fields("VL_UNITARIO_CONVERTIDO").Value)), ",", ".") &
                                            " WHERE CD_MATERIAL = " & rst.Fields("CD_MATERIAL").Value)
                        Else
                            CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_CUSTO_REPOSICAO = " &
                                            Replace(CStr(CDbl(rst.Fields("VL_UNITARIO").Value)), ",", ".") &
                                            " WHERE CD_MATERIAL = " & rst.Fields("CD_MATERIAL").Value)
                        End If
                        ' Runs once for each material whose cost was just written, using that
                        ' material's filter and the table name.
                        Call GravarMD5($"CD_MATERIAL = {rst.Fields("CD_MATERIAL").Value}", "TBL_MATERIAIS", "")
                    End If
                    rst.MoveNext()
                End While
            End If
            rst.Close()
            rst = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        Finally
            ' On success rst is already Nothing, so this only closes a recordset left open by an
            ' exception.
            If rst IsNot Nothing AndAlso rst.State = ObjectStateEnum.adStateOpen Then rst.Close()
        End Try
    End Sub

    Private Sub Atualiza_Valores_Markup()
        Try
            Dim _notasCompraItens = _buscarComprasServico.ObterNotaCompraItens(CInt(lbl_Cod.Text))
            Dim _notasCompraItens_Markup = New List(Of Tabelas.NotaCompraItens)()

            ' Nullable Boolean for the current user, Nothing when no user matches Codigo_Usuario.
            ' True collects items for one batch call, False sends each item on its own.
            Dim autorizaMarkupEmMassa = _contextoIoc.
                                        BuscarTodosRegistros(Of Tabelas.GerenciadorEmpresa.Usuario)().
                                        FirstOrDefault(Function(x) x.Codigo = Codigo_Usuario)?.AutorizaMarkupEmMassa

            For Each item In _notasCompraItens
                frm_Principal.st_Status.Text = "Aguarde... Validando Cálculo do Markup e Pesquisando Custo Pendente Produto."
                Application.DoEvents()

                If item.NaturezaMaterial.CalcularPrecoVendaMarkup Then
                    Dim formaCalculoMarkup As Integer = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(GeraConsultaFormaCalculoMarkup())
                    ' In mode 1 the loop polls Get_Custo_Pendente once a second until it returns
                    ' False or the server limit is reached. With a limit of 30 it waits about 30
                    ' seconds at most, then continues anyway.
                    If formaCalculoMarkup = 1 Then
                        Dim segundos As Long = 0
                        While Get_Custo_Pendente(CStr(item.CodigoMaterial))
                            If segundos >= Nr_Segundos_Servidor_Aplicacao Then Exit While

                            Threading.Thread.Sleep(1000)
                            segundos += 1
                        End While
                    End If

                    ' Items are collected only when the permission is 0 or 1. Any other value
                    ' skips markup for the item.
                    Select Case Nr_Permissao_Gerar_Markup
                        Case 0, 1
                            _notasCompraItens_Markup.Add(item)
                            ' When the flag is False, the list holds only this item, which is sent
                            ' and then cleared.
                            If Not autorizaMarkupEmMassa Then
                                Threading.Thread.Sleep(500)
                                Gera_Markup(_notasCompraItens_Markup, txt_Documento.Text, lbl_Fornecedor.Text, autorizaMarkupEmMassa.Value)
                                _notasCompraItens_Markup.Clear()
                            End If
                    End Select
                End If
            Next

            ' When the flag is True, every collected item goes to Gera_Markup in a single call
            ' after the loop.
            If autorizaMarkupEmMassa AndAlso _notasCompraItens_Markup.Any() Then
                Threading.Thread.Sleep(500)
                Gera_Markup(_notasCompraItens_Markup, txt_Documento.Text, lbl_Fornecedor.Text, autorizaMarkupEmMassa.Value)
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Function GeraConsultaFormaCalculoMarkup() As String
        Dim _sqlQuery = New StringBuilder()

        _sqlQuery.AppendLine("SELECT NR_FORMA_CALCULO")
        _sqlQuery.AppendLine(" FROM TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP")
        ' CInt on txt_Filial throws on non-numeric text, and the calling routine's Catch handles
        ' it.
        _sqlQuery.AppendLine($"WHERE (CD_EMPRESA = {Codigo_Empresa}) AND " &
                             $"(CD_FILIAL = {CInt(txt_Filial.Text)})")

        Return _sqlQuery.ToString()
    End Function

End Class
