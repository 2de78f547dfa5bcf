' Creates an inbound purchase entry that returns a previously located outgoing note, either a
' sales invoice when Ds_Origem_Nota_Devolucao is "NFV" or another issued note otherwise. The user
' picks total or partial return, which selects a document type, and that type's default CME
' becomes the fallback nature. Inside one transaction the header is copied, its new key is read
' back, and each item is copied with its own return CME. Tax and total procedures run per item,
' followed by cost apportionment, rounding and the header discount. Codigo_Pesquisado holds the
' source note on entry and the new entry afterwards, so Localizar reloads the form on the result.
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.FormBase
Imports Mivorio.Pequenas_Empresas
Imports Mivorio.Empresarial.Negocios
Imports System.Data.SqlClient
Imports Mivorio.Empresarial
Partial Public Class frm_NotaFiscal_Entrada
    ''' <summary>
    ''' Reads Codigo_Pesquisado, Ds_Origem_Nota_Devolucao, Codigo_Filial, Codigo_Empresa and
    ''' Codigo_Usuario as form state, and writes every change through CnBanco.
    ''' </summary>
    Private Sub Gerar_Nota_Devolucao()
        Try
            ' When no record has been located the method does nothing and shows no message.
            If Not IsNumeric(Codigo_Pesquisado) Then
                'Não há pesquisa (localização) de tabelas!
            Else
                Dim _Numero_Lancamento_NF As Long
                Dim _Codigo_Tipo_Documento As String = ""

                ' Yes picks the document type whose CD_TIPO_DEVOLUCAO is 5 (total return), No
                ' picks the one with 6 (partial return); both lookups return the code as text.
                If MsgBox("É uma Devolução Total de Venda / Outras Notas?" & vbCrLf & vbCrLf & "SIM - Devolução Total." & vbCrLf & "NÃO - Devolução Parcial.", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    _Codigo_Tipo_Documento = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_TIPODOCUMENTO", "TBL_TIPO_DOCUMENTOS", "CD_TIPO_DEVOLUCAO = 5", "", "")
                Else
                    _Codigo_Tipo_Documento = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_TIPODOCUMENTO", "TBL_TIPO_DOCUMENTOS", "CD_TIPO_DEVOLUCAO = 6", "", "")
                End If

                ' A non-numeric result, such as an empty string when no type matches, skips all
                ' work and shows the configuration message at the end.
                If IsNumeric(_Codigo_Tipo_Documento) Then
                    If Codigo_Pesquisado > 0 Then
                        Dim _Recordset As New Recordset
                        Dim _Codigo_Natureza As Long
                        Dim _Descricao_Natureza As String = ""
                        Dim _Codigo_Natureza_Padrao As Long
                        Dim _Descricao_Natureza_Padrao As String = ""
                        Dim _SQL As String = ""

                        Try
                        ' A client-side cursor is set so that RecordCount is filled when the item
                        ' query is checked later.
                        With _Recordset
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando CME do Tipo de Documento."
                            Application.DoEvents()

                            ' The same recordset is reused for the CME query and the item query,
                            ' so it is closed before each reopen.
                            If .State = ObjectStateEnum.adStateOpen Then .Close()

                            _SQL = "SELECT CD_CME, DS_CME FROM DBO.SEL_TIPO_DOCUMENTOS WHERE (CD_TIPODOCUMENTO = " & _Codigo_Tipo_Documento & ")"

                            Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _Recordset, _SQL)

                            _SQL = String.Empty

                            ' The transaction has not started yet, so cancelling here leaves
                            ' nothing to roll back; the Finally block still closes the recordset.
                            If IsNumeric(!CD_CME.Value) Then
                                _Codigo_Natureza = !CD_CME.Value
                                _Descricao_Natureza = !DS_CME.Value
                                ' The defaults are kept separately because the item loop
                                ' overwrites _Codigo_Natureza and _Descricao_Natureza for each
                                ' item.
                                _Codigo_Natureza_Padrao = _Codigo_Natureza
                                _Descricao_Natureza_Padrao = _Descricao_Natureza
                            Else
                                MsgBox("Atenção! Natureza Não Configurada no Cadastro de Tipo de Documento [" & _Codigo_Tipo_Documento & "]. Operação Cancelada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                Exit Sub
                            End If

                            ' From this point on, any exception reaches the outer Catch, which
                            ' cancels the transaction.
                            If Not Transacao_Iniciar(Me) Then Exit Sub

                            frm_Principal.st_Status.Text = "Aguarde... Importando NF para Entrada de Mercadoria - Devolução."

                            Application.DoEvents()

                            ' The sales branch copies from SEL_NOTAS_FATURAMENTO keyed by
                            ' CD_LANCAMENTO, with CD_CLIENTE as supplier, origin 9 and a link in
                            ' CD_NOTA_FATURAMENTO_DEVOLUCAO. The other branch uses
                            ' SEL_NOTAS_EMITIDAS keyed by CD_NOTA, with CD_ENTIDADE, origin 8 and
                            ' CD_NOTA_EMITIDA_DEVOLUCAO. Both set status 1, document number 0 and
                            ' an entry date equal to the source emission date.
                            If Ds_Origem_Nota_Devolucao = "NFV" Then
                                CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_FILIAL,             CD_EMPRESA,             CD_TIPODOCUMENTO,       CD_ORIGEM_DADOS, CD_STATUS, CD_FORNECEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_SINTEGRA,     CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO, DT_ENTRADA, DS_ESPECIE,    DS_SERIE,        DS_OBS,                                                       NR_DOCUMENTO, NR_ITENS, VL_MATERIAIS, VL_TOTAL,     CD_NOTA_FATURAMENTO_DEVOLUCAO, VL_ICMS_SUBST)" & _
                                                "SELECT                                      " & Codigo_Filial & ", " & Codigo_Empresa & ", " & _Codigo_Tipo_Documento & ", 9,               1,         CD_CLIENTE,    CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_SINTEGRA, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DT_EMISSAO, DT_EMISSAO, DS_ESPECIE_NF, NR_SERIE_DANFE, 'Devolucao de Venda NF Nr. ' + CONVERT(VARCHAR, NR_DOCUMENTO), 0,            NR_ITENS, VL_PRODUTOS,  VL_TOTAL, " & Codigo_Pesquisado & " , VL_ICMS_SUBST FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Codigo_Pesquisado)
                            Else
                                CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_FILIAL,             CD_EMPRESA,             CD_TIPODOCUMENTO,       CD_ORIGEM_DADOS, CD_STATUS, CD_FORNECEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_SINTEGRA,     CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO, DT_ENTRADA, DS_ESPECIE,    DS_SERIE,        DS_OBS,                                                        NR_DOCUMENTO, NR_ITENS, VL_MATERIAIS, VL_TOTAL,     CD_NOTA_EMITIDA_DEVOLUCAO, VL_ICMS_SUBST)" & _
                                                "SELECT                                      " & Codigo_Filial & ", " & Codigo_Empresa & ", " & _Codigo_Tipo_Documento & ", 8,               1,         CD_ENTIDADE,   CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_SINTEGRA, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DT_EMISSAO, DT_EMISSAO, DS_ESPECIE_NF, NR_SERIE_DANFE, 'Devolucao de Outras NF Nr. ' + CONVERT(VARCHAR, NR_DOCUMENTO), 0,            NR_ITENS, VL_PRODUTOS,  VL_TOTAL, " & Codigo_Pesquisado & "    , VL_ICMS_SUBST FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = " & Codigo_Pesquisado)
                            End If

                            ' Read immediately after the header insert so that the key belongs to
                            ' that row; every later item insert and procedure call is keyed on it.
                            _Numero_Lancamento_NF = Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA")

                            frm_Principal.st_Status.Text = "Aguarde... Importando Materiais."

                            Application.DoEvents()

                            ' Closes the CME result before the item query reopens the same
                            ' recordset.
                            If .State = ObjectStateEnum.adStateOpen Then .Close()

                            ' Item rows come from the source note's own item table, filtered by
                            ' the same key used for the header.
                            If Ds_Origem_Nota_Devolucao = "NFV" Then
                                _SQL = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, AL_IPI, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, CD_LOTE, VL_FCP_ST, VL_FCP_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, CD_CME FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"
                            Else
                                _SQL = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, AL_IPI, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, CD_LOTE, VL_FCP_ST, VL_FCP_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, CD_CME FROM DBO.TBL_NOTAS_EMITIDAS_ITENS    WHERE (CD_NOTA       = " & Codigo_Pesquisado & ")"
                            End If

                            Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _Recordset, _SQL)

                            _SQL = String.Empty

                            ' With no items the header still exists, and the apportionment,
                            ' rounding and discount steps below run on it anyway.
                            If .RecordCount > 0 Then
                                Do Until .EOF
                                    ' ISNULL gives 0 when the origin CME has no return CME, which
                                    ' uses the document type's nature.
                                    Dim _CD_CME_Devolucao As Integer = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(String.Format("SELECT ISNULL(CD_CME_DEVOLUCAO, 0) FROM TBL_CME  WHERE CD_CME = {0}", _Recordset!CD_CME.Value))

                                    ' Items whose CME has no return CME go back to the document
                                    ' type's CME.
                                    If _CD_CME_Devolucao > 0 Then
                                        ' The description is fetched separately so that DS_CME on
                                        ' the item matches the return CME, not the one on the
                                        ' source item.
                                        _Codigo_Natureza = _CD_CME_Devolucao
                                        _Descricao_Natureza = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT DS_CME FROM TBL_CME WHERE CD_CME = {0}", _CD_CME_Devolucao))
                                    Else
                                        ' The defaults are restored explicitly, otherwise an item
                                        ' without a return CME would inherit the previous item's
                                        ' return CME.
                                        _Codigo_Natureza = _Codigo_Natureza_Padrao
                                        _Descricao_Natureza = _Descricao_Natureza_Padrao
                                    End If

                                    ' The two inserts differ only in CD_LOTE, which is left out
                                    ' when the source lot is not numeric, for example Null.
                                    ' Numeric fields have "," replaced by "." so that a value
                                    ' rendered as 12,5 reaches SQL as 12.5. Text fields double
                                    ' single quotes, and the & "" turns Null into an empty string.
                                    If IsNumeric(!CD_LOTE.Value) Then
                                        ' CD_ITEM is written to both CD_ITEM and
                                        ' CD_ITEM_DEVOLUCAO, so each entry item keeps the number
                                        ' of the source item it returns.
                                        CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_USUARIO,             CD_USUARIOAT,          CD_ENTRADA,           CD_ITEM,                          CD_ITEM_DEVOLUCAO,               CD_CME,          CD_MATERIAL,                          DS_CME,            DS_MATERIAL,                            DS_UNIDADE,                          NR_QUANTIDADE,                                             VL_UNITARIO,                                             VL_TOTAL,                                             AL_ICMS,                                             AL_IPI,                                             VL_FRETENF,                                           VL_SEGURO,                                             VL_OUTROS,                                             VL_DESCONTO_ITEM,                                                      CD_LOTE,                                  VL_FCP_ST,                                            VL_FCP_ICMS,                                              Al_ICMS_SUBST,                                            AL_MARGEM_SUBST) " & _
                                                        "VALUES                                           (" & Codigo_Usuario & ", " & Codigo_Usuario & "," & _Numero_Lancamento_NF & ", " & !CD_ITEM.Value & ", " & !CD_ITEM.Value & ", " & _Codigo_Natureza & ", " & !CD_MATERIAL.Value & ", '" & Replace(_Descricao_Natureza, "'", "''") & "', '" & Replace(!DS_MATERIAL.Value & "", "'", "''") & "', '" & Replace(!DS_UNIDADE.Value & "", "'", "''") & "', " & Replace(!NR_QUANTIDADE.Value, ",", ".") & ", " & Replace(!VL_UNITARIO.Value, ",", ".") & ", " & Replace(!VL_TOTAL.Value, ",", ".") & ", " & Replace(!AL_ICMS.Value, ",", ".") & ", " & Replace(!AL_IPI.Value, ",", ".") & ", " & Replace(!VL_FRETE.Value, ",", ".") & ", " & Replace(!VL_SEGURO.Value, ",", ".") & ", " & Replace(!VL_OUTRAS.Value, ",", ".") & ", " & Replace(!VL_DESCONTO_ITEM.Value, ",", ".") & ", " & !CD_LOTE.Value & ", " & Replace(!VL_FCP_ST.Value, ",", ".") & ", " & Replace(!VL_FCP_ICMS.Value, ",", ".") & ", " & Replace(!Al_ICMS_SUBST.Value, ",", ".") & ", " & Replace(!AL_MARGEM_SUBST.Value, ",", ".") & ")")
                                    Else
                                        CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_USUARIO,             CD_USUARIOAT,          CD_ENTRADA,           CD_ITEM,                          CD_ITEM_DEVOLUCAO,               CD_CME,          CD_MATERIAL,                          DS_CME,            DS_MATERIAL,                            DS_UNIDADE,                          NR_QUANTIDADE,                                             VL_UNITARIO,                                             VL_TOTAL,                                             AL_ICMS,                                             AL_IPI,                                             VL_FRETENF,                                           VL_SEGURO,                                             VL_OUTROS,                                             VL_DESCONTO_ITEM,                                                              VL_FCP_ST,                                             VL_FCP_ICMS,                                             Al_ICMS_SUBST,                                             AL_MARGEM_SUBST) " & _
                                                        "VALUES                                           (" & Codigo_Usuario & ", " & Codigo_Usuario & "," & _Numero_Lancamento_NF & ", " & !CD_ITEM.Value & ", " & !CD_ITEM.Value & ", " & _Codigo_Natureza & ", " & !CD_MATERIAL.Value & ", '" & Replace(_Descricao_Natureza, "'", "''") & "', '" & Replace(!DS_MATERIAL.Value & "", "'", "''") & "', '" & Replace(!DS_UNIDADE.Value & "", "'", "''") & "', " & Replace(!NR_QUANTIDADE.Value, ",", ".") & ", " & Replace(!VL_UNITARIO.Value, ",", ".") & ", " & Replace(!VL_TOTAL.Value, ",", ".") & ", " & Replace(!AL_ICMS.Value, ",", ".") & ", " & Replace(!AL_IPI.Value, ",", ".") & ", " & Replace(!VL_FRETE.Value, ",", ".") & ", " & Replace(!VL_SEGURO.Value, ",", ".") & ", " & Replace(!VL_OUTRAS.Value, ",", ".") & ", " & Replace(!VL_DESCONTO_ITEM.Value, ",", ".") & ", " & Replace(!VL_FCP_ST.Value, ",", ".") & ", " & Replace(!VL_FCP_ICMS.Value, ",", ".") & ", " & Replace(!Al_ICMS_SUBST.Value, ",", ".") & ", " & Replace(!AL_MARGEM_SUBST.Value, ",", ".") & ")")
                                    End If

                                    frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                                    Application.DoEvents()

                                    ' Taxes are calculated per item right after its insert, using
                                    ' the nature chosen for that item and the material of the
                                    ' current recordset row.
                                    CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA " & _Numero_Lancamento_NF & "," & .Fields("CD_ITEM").Value & "," & _Codigo_Natureza & "," & .Fields("CD_MATERIAL").Value)

                                    frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                                    Application.DoEvents()

                                    ' Totals are recalculated after every item, so the header
                                    ' reflects all items inserted so far.
                                    CnBanco.Execute("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & _Numero_Lancamento_NF)

                                    .MoveNext()
                                Loop
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Rateando Custo Compras."
                            Application.DoEvents()

                            ' Cost apportionment runs once over the whole entry after all items
                            ' exist; -1 is passed as the procedure's second argument.
                            CnBanco.Execute($"SP_RATEIO_CUSTO_COMPRAS_NOTAFISCAL_ENTRADA {_Numero_Lancamento_NF}, -1")

                            frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Descontos."
                            Application.DoEvents()

                            ' The four rounding procedures follow the apportionment and run in
                            ' sequence for discount, other charges, freight and insurance.
                            CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_DESCONTO " & _Numero_Lancamento_NF)

                            frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Outras."
                            Application.DoEvents()

                            CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_OUTRAS " & _Numero_Lancamento_NF)

                            frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Frete."
                            Application.DoEvents()

                            CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_FRETE " & _Numero_Lancamento_NF)

                            frm_Principal.st_Status.Text = "Aguarde... Calculando Arredondamento Seguro."
                            Application.DoEvents()

                            CnBanco.Execute("SP_ARREDONDA_TBL_COMPRAS_NOTAFISCAL_ENTRADA_VL_SEGURO " & _Numero_Lancamento_NF)

                            ' Starts as "0" and is replaced by the source note's VL_DESCONTO, read
                            ' as text from the same table family as the header.
                            Dim ValorDescontoNota As String = "0"

                            frm_Principal.st_Status.Text = "Aguarde... Rateando Descontos."
                            Application.DoEvents()

                            If Ds_Origem_Nota_Devolucao = "NFV" Then
                                ' The header discount is taken from the source note rather than
                                ' summed from items. The method name is passed as a fixed literal
                                ' here, not through reflection.
                                ValorDescontoNota = Busca_Campo_Tabela("Gera_Nota_Devolucao", Me.Name, "VL_DESCONTO", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Codigo_Pesquisado, "", "")
                            Else
                                ValorDescontoNota = Busca_Campo_Tabela("Gera_Nota_Devolucao", Me.Name, "VL_DESCONTO", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & Codigo_Pesquisado, "", "")
                            End If

                            ' The discount is written after the total and rounding procedures, so
                            ' those procedures do not run again with it.
                            CnBanco.Execute("UPDATE TBL_COMPRAS_NOTAFISCAL_ENTRADA SET VL_DESCONTO = " & Replace(ValorDescontoNota, ",", ".") & " WHERE CD_ENTRADA = " & _Numero_Lancamento_NF)

                            ' Commits the transaction. If the commit reports failure, the method
                            ' leaves without the success message and without reloading the form.
                            If Not Transacao_Finalizar(Me) Then Exit Sub

                            MsgBox("NOTA FISCAL DE DEVOLUÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

                            frm_Principal.st_Status.Text = "Pronto."

                            Application.DoEvents()
                        End With
                        Finally
                            ' Runs on every exit path, including the early Exit Sub statements and
                            ' exceptions, so the recordset is not left open.
                            If _Recordset.State = ObjectStateEnum.adStateOpen Then _Recordset.Close()
                        End Try
                    End If

                    ' Replaces the searched source note with the new entry's key, so Localizar
                    ' shows the generated return.
                    Codigo_Pesquisado = _Numero_Lancamento_NF

                    Call Localizar()
                Else
                    MsgBox("Nenhum Tipo de Documento Configurado para Devolução de Venda/Outras!" & vbCrLf & "Verifique o Cadastro de Tipo de Documentos." & vbCrLf & "[Menu / Faturamento / Cadastros / Tipo de Documento].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If
        Catch _Erro As Exception
            ' Cancelling is wrapped so that an error raised during rollback, for example when the
            ' failure happened before the transaction began, does not hide the original exception.
            Try
                Transacao_Cancelar(Me)
            Catch ex As Exception

            End Try

            ' The original error message is reported together with the current method name and the
            ' form name.
            Trata_Erros(_Erro.Message + vbNewLine +
                        "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
