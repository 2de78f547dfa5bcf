' Builds a transfer invoice from the request on screen. The destination branch's entity and
' freight, and the company's transfer document type, are read before the transaction starts.
' Inside one transaction it inserts the note header, one item per staged product row of this user,
' and the request's new status, committing only when every item has a numeric CME. After the
' commit it runs the cost apportionment, totals and tax-rule steps on the new note, records its
' hash again and opens it in frm_Outras_Notas.
Imports ADODB

Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Transfer invoice (TBL_NOTAS_EMITIDAS) of the request on screen, as the pending-transfers
    ''' search generates it: the recipient is the destination branch's entity, type, wallet, payment
    ''' and CME come from the transfer document type, each product staged in TMP_IMPORTAR_LANCAMENTOS
    ''' becomes an item (CME of the product by the recipient's state when the staged row has none),
    ''' the request is marked as invoiced and the new note is opened.
    ''' </summary>
    Private Sub Gera_Nota_Outras()
        Try
            Dim Rst As New Recordset
            Rst.ActiveConnection = CnBanco
            Rst.CursorLocation = CursorLocationEnum.adUseClient
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst,
                            "SELECT ENTIDADES.CD_ENTIDADE, COALESCE(ENTIDADES.CD_FRETE, 0) AS CD_FRETE FROM TBL_EMPRESAS_FILIAIS FILIAIS JOIN TBL_ENTIDADES ENTIDADES ON FILIAIS.CD_ENTIDADE = ENTIDADES.CD_ENTIDADE WHERE FILIAIS.CD_FILIAL = " & CLng(txt_Filial_Destino.Text))
            If Rst.RecordCount = 0 Then
                Rst.Close()
                MsgBox("Entidade da Filial de Destino não Localizada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' The entity code is used both as the note's recipient and, below, as CD_VENDEDOR of
            ' the header and the items.
            Dim Codigo_Entidade As String = CStr(Rst.Fields("CD_ENTIDADE").Value)
            Dim Codigo_Frete As String = CStr(Rst.Fields("CD_FRETE").Value)
            Rst.Close()

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst,
                            "SELECT CD_TIPODOCUMENTO, CD_CARTEIRA, CD_FORMA_PAGAMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE X_TRANSFERENCIA = 1 AND CD_EMPRESA = " & Codigo_Empresa)
            Dim Tipo_Documento As String = CStr(Rst.Fields("CD_TIPODOCUMENTO").Value)
            Dim Carteira As String = CStr(Rst.Fields("CD_CARTEIRA").Value)
            Dim Forma_Pagamento As String = CStr(Rst.Fields("CD_FORMA_PAGAMENTO").Value)
            Rst.Close()

            ' True when the recipient's state equals the state shown in the main form's status
            ' bar. It selects the same-state (DUF) or other-state (FUF) CME columns below.
            Dim Mesma_UF As Boolean = Busca_UF_Entidades(Me, Codigo_Entidade) = frm_Principal.st_UF.Text

            Ajusta_NrItens()

            Call Loading_Inicia()
            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()

            ' Style 112 gives the date as yyyymmdd text, so the SUBSTRING keeps all eight
            ' characters and both dates carry no time. The request number is appended to the
            ' observation and its quotes are doubled so the text stays one SQL literal.
            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_ORIGEM_DADOS, CD_STATUS, CD_TIPODOCUMENTO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_VENDEDOR, CD_SOLICITACAO, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS) VALUES (" &
                            Codigo_Empresa & ", " & Codigo_Filial & ", " & Codigo_Entidade & ", 21, 1, " & Tipo_Documento & ", " & Carteira & ", " & Forma_Pagamento & ", " & Codigo_Frete & ", " & Codigo_Entidade & ", " & CLng(txt_Codigo.Text) & ", " &
                            Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(), GETDATE(), '" &
                            Replace(Trim(txt_OBS.Text & " Solicitação Transferência Nr. " & txt_Codigo.Text), "'", "''") & "')")
            ' The number Busca_Identity returns for TBL_NOTAS_EMITIDAS is taken as the new note,
            ' and every item below is bound to it.
            Dim NR_Nota As String = Busca_Identity("TBL_NOTAS_EMITIDAS")
            GravarMD5($"CD_NOTA = {NR_Nota}", "TBL_NOTAS_EMITIDAS")

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst,
                            "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, VL_UNITARIO, CD_CME, DS_CME, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_ITEM")
            ' Num_Item only advances for inserted rows, so skipped service rows leave no gaps.
            ' Staged items 1 (product), 2 (service) and 3 (product) become note items 1 and 2. A
            ' null X_SERVICO counts as not a service.
            Dim Num_Item As Integer = 1
            Do While Not Rst.EOF
                If Not CBool(If(IsDBNull(Rst.Fields("X_SERVICO").Value), False, Rst.Fields("X_SERVICO").Value)) Then
                    Dim CME As String = Convert.ToString(Rst.Fields("CD_CME").Value)
                    Dim Desc_CME As String = Convert.ToString(Rst.Fields("DS_CME").Value)
                    ' A staged CME that is empty or not numeric falls back to the product's own
                    ' CME and description for the recipient's state, read from SEL_MATERIAIS.
                    If Not IsNumeric(CME) Then
                        CME = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, If(Mesma_UF, "CD_CME_DUF", "CD_CME_FUF"), "SEL_MATERIAIS", "CD_MATERIAL = " & Rst.Fields("CD_MATERIAL").Value, "", "")
                        Desc_CME = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, If(Mesma_UF, "DS_CME_DUF", "DS_CME_FUF"), "SEL_MATERIAIS", "CD_MATERIAL = " & Rst.Fields("CD_MATERIAL").Value, "", "")
                    End If
                    ' Without a numeric CME the whole transaction is cancelled. No header or
                    ' earlier item of this note remains, and the request keeps its status.
                    If Not IsNumeric(CME) Then
                        Call Transacao_Cancelar(Me)
                        Dim Produto As String = Convert.ToString(Rst.Fields("DS_MATERIAL").Value)
                        Rst.Close()
                        Call Loading_Fim()
                        MsgBox("Natureza do Estoque do Produto: " & Produto & " não está Configurado no Cadastro de Produtos!" & vbNewLine & "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    ' The document type's price for the product at this branch is used first. A
                    ' non-numeric, zero or negative result falls back to the staged unit value.
                    Dim Vl_Unitario As String = Get_Valor_Unitario_Tipo_Documento(CLng(Tipo_Documento), CStr(Rst.Fields("CD_MATERIAL").Value), Codigo_Filial, "")
                    If Not IsNumeric(Vl_Unitario) OrElse CDbl(Vl_Unitario) <= 0 Then Vl_Unitario = CStr(Rst.Fields("VL_UNITARIO").Value)
                    ' CDbl followed by Replace turns a comma decimal into a dot for the SQL
                    ' literal, so 12,5 becomes 12.5. The item's VL_TOTAL is NR_QUANTIDADE times
                    ' that value, for example 3 × 12.5 = 37.5.
                    Dim Unitario_Sql As String = Replace(CDbl(Vl_Unitario), ",", ".")

                    ' The item is copied from the staged row selected by user and CD_ITEM. Null
                    ' ICMS, substitution and reduction values are stored as 0.
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, CD_ITEM, CD_VENDEDOR, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, CD_CME, DS_CME, PR_COMISSAO, CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, AL_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, PR_REDUCAO, AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, CD_ALMOXARIFADO, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO) " &
                                    "SELECT " & NR_Nota & ", " & Num_Item & ", " & Codigo_Entidade & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & CME & ", '" & Replace(Desc_CME, "'", "''") & "', PR_COMISSAO, CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE, ISNULL(AL_ICMS, 0), ISNULL(Al_ICMS_SUBST, 0), ISNULL(AL_MARGEM_SUBST, 0), ISNULL(PR_REDUCAO, 0), AL_IPI, " &
                                    Unitario_Sql & ", NR_QUANTIDADE * " & Unitario_Sql & ", VL_DESCONTO, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, CD_ALMOXARIFADO, DS_OBSNF, GETDATE() " &
                                    "FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst.Fields("CD_ITEM").Value)
                    GravarMD5($"CD_NOTA = {NR_Nota} AND CD_ITEM = {Num_Item}", "TBL_NOTAS_EMITIDAS_ITENS")
                    Num_Item += 1
                End If
                Rst.MoveNext()
            Loop
            Rst.Close()

            ' Status 2 is written inside the same transaction, so it only persists together with
            ' the note.
            CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO SET CD_STATUS = 2 WHERE CD_SOLICITACAO = " & CLng(txt_Codigo.Text))

            If Not Transacao_Finalizar(Me) Then Exit Sub
            Call Loading_Fim()

            ' These steps run after the commit, on the stored header and items. GravarMD5 on the
            ' header is repeated after them; its first call was made right after the insert.
            CnBanco.Execute($"EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS {NR_Nota}, -1 ")
            CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & NR_Nota)
            Call Verifica_Regra_Impostos(Me, NR_Nota, 2)
            GravarMD5($"CD_NOTA = {NR_Nota}", "TBL_NOTAS_EMITIDAS")

            MsgBox("NOTA FISCAL DE TRANSFERÊNCIA GERADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            ' The note number and frm_Nome are set before frm_Outras_Notas is shown, and any open
            ' instance of that form is disposed first.
            Codigo_Pesquisado = CType(NR_Nota, Long)
            frm_Nome = "CHAMOU_CADASTRO"
            If frm_Outras_Notas.IsDisposed = False Then frm_Outras_Notas.Dispose()
            Call CentraMDIFilho(frm_Principal, frm_Outras_Notas)
        Catch ex As Exception
            ' The cancel has its own Try, so a failure there still lets Loading_Fim and
            ' Trata_Erros run.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Loading_Fim()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
