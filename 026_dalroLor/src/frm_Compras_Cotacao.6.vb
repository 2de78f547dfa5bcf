' Manages purchase quotation records in a form. It recomputes the on-screen totals, copies a
' quotation and its item rows into a new record, pulls supplier defaults and a currency rate into
' the input fields, and moves a quotation's status to 2 or 4. The current record's key is read
' from lbl_Cod's text. Every database write runs between Transacao_Iniciar and
' Transacao_Finalizar, and Transacao_Cancelar is attempted when an exception is caught. After a
' copy or a status change, Codigo_Pesquisado is set before Localizar is called, and every method
' reports exceptions through Trata_Erros with its own method name.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Microsoft.Web.WebView2.Core
Imports Mivorio.Empresarial.Bibliotecas
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

#Region "DECLARAÇÔES DE LOCAIS"

#End Region

#Region "DECLARAÇÕES PRIVADAS"
    
    ''' <summary>
    ''' Sums the quotation's columns over every row of TBL_COMPRAS_COTACAO with the current
    ''' CD_COTACAO and writes each total into its ed_ field. ISNULL(SUM(...),0) makes an unmatched
    ''' key produce zeros instead of NULLs, so the field assignments still get numbers. CLng on a
    ''' non-numeric lbl_Cod throws, which sends control straight to the catch block.
    ''' </summary>
    Private Sub Carrega_Totais()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)
            Dim SQL As String
            With TbCotacao_Total
                ' TbCotacao_Total is kept between calls, so it is closed if still open (ADO state
                ' 1) before being reopened with the new SQL.
                If .State = 1 Then .Close()
                SQL = "SELECT ISNULL(SUM(NR_ITENS),0) AS NR_ITENS, ISNULL(SUM(VL_MATERIAIS),0) AS VL_MATERIAIS," _
                    & " ISNULL(SUM(VL_BASE_ICMS),0) AS VL_BASE_ICMS, ISNULL(SUM(VL_BASE_ICMS_SUBST),0) AS VL_BASE_ICMS_SUBST," _
                    & " ISNULL(SUM(VL_ICMS),0) AS VL_ICMS, ISNULL(SUM(VL_IPI),0) AS VL_IPI," _
                    & " ISNULL(SUM(VL_ICMS_SUBST),0)  AS VL_ICMS_SUBST, ISNULL(SUM(VL_TOTAL),0) AS VL_TOTAL" _
                    & " FROM DBO.TBL_COMPRAS_COTACAO" _
                    & " WHERE (CD_COTACAO = " & CLng(lbl_Cod.Text) & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbCotacao_Total, SQL)
                SQL = String.Empty
            End With
            With TbCotacao_Total
                ' Re-executes the query on the just-opened recordset before the fields are read.
                .Requery()
                ed_VlBase_ICMS.Text = .Fields("VL_BASE_ICMS").Value
                ed_VlICMS.Text = .Fields("Vl_ICMS").Value
                ed_VlBase_ICMS_Subst.Text = .Fields("VL_BASE_ICMS_SUBST").Value
                ed_VlICMS_Subst.Text = .Fields("Vl_ICMS_SUBST").Value
                ed_VlIPI.Text = .Fields("Vl_IPI").Value
                ed_VlProdutos.Text = .Fields("VL_MATERIAIS").Value
                ed_VlTotalNF.Text = .Fields("VL_TOTAL").Value
                ed_NrItens.Text = .Fields("NR_ITENS").Value
            End With
            ' Runs only after every raw value has been placed, so it works on the new totals.
            Call Formata_Campos()
            Loading_Fim(False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Duplicates the loaded quotation as a new record, asking for confirmation first. The header
    ''' copy keeps most columns as they are but forces CD_STATUS and CD_ORIGEM_DADOS to 1, sets both
    ''' user columns to Codigo_Usuario and sets both dates to GETDATE(). The item rows are then
    ''' copied under the new key with their CD_ITEM values unchanged.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            System.Windows.Forms.Application.DoEvents()
            ' A failed transaction start exits before either insert runs.
            If Not Transacao_Iniciar(Me) Then Exit Sub
            Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_COTACAO (CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_STATUS, CD_USUARIO," _
                                                      & "             CD_USUARIOAT,       DS_COMPRADOR, DS_CABECALHO, DS_SOLICITACAO, DT_CADASTRO, DT_ATUALIZACAO," _
                                                      & " DS_OBS, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_PRAZO_ENTREGA, VL_FRETE, DS_IMPOSTOS," _
                                                      & " VL_OUTRAS, NR_ITENS, VL_BASE_ICMS, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_MATERIAIS, VL_BASE_IPI," _
                                                      & " VL_TOTAL, CD_MOEDA, DT_EMISSAO, VL_COTACAO, DS_COTACAO_MULTIPLA, VL_FRETEAP, AL_ICMS_FRETEAP," _
                                                      & " VL_BASE_ICMS_SUBST, CD_ORIGEM_DADOS, CD_SOLICITACAO, DS_REQUISITANTE )" _
                                             & "SELECT                               CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, 1, " _
                                             &       "    " & Codigo_Usuario & ", " & Codigo_Usuario & "," _
                                             &       " DS_COMPRADOR, DS_CABECALHO, DS_SOLICITACAO, GETDATE(), " _
                                             &       "       GETDATE(), DS_OBS, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_PRAZO_ENTREGA, VL_FRETE, DS_IMPOSTOS," _
                                             &       " VL_OUTRAS, NR_ITENS, VL_BASE_ICMS, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_MATERIAIS, VL_BASE_IPI," _
                                             &       " VL_TOTAL, CD_MOEDA, DT_EMISSAO, VL_COTACAO, DS_COTACAO_MULTIPLA, VL_FRETEAP, AL_ICMS_FRETEAP," _
                                             &       " VL_BASE_ICMS_SUBST, 1              , CD_SOLICITACAO ,DS_REQUISITANTE" _
                                             & " FROM DBO.TBL_COMPRAS_COTACAO" _
                                             & " WHERE (CD_COTACAO = " & lbl_Cod.Text & ")")
            ' Must run after the header insert and before the item insert, because its result
            ' becomes the CD_COTACAO of every copied item row. It also leaves Codigo_Pesquisado
            ' set for the Localizar call after commit.
            Codigo_Pesquisado = Busca_Identity("TBL_COMPRAS_COTACAO")
            ' Copies every item row of the source quotation. If the source has no items, this
            ' inserts nothing and the copy has only a header.
            Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_COTACAO_ITENS (    CD_COTACAO,            CD_ITEM,     CD_USUARIO," _
                                                                      & "             CD_USUARIOAT,       CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO," _
                                                                      & " NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, AL_IPI, PR_REDUCAO, VL_BASE_ICMS," _
                                                                      & " VL_BASE_IPI, VL_ICMS, VL_ICMS_SUBST, VL_IPI, VL_FRETE," _
                                                                      & " VL_OUTRAS, VL_CUSTO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_OBS, VL_PIS, VL_COFINS," _
                                                                      & " PR_PIS, PR_COFINS, NR_MARGEM_SITUACAO_TRIBUTARIA, VL_FRETEAP, VL_FRETEAP_PIS, VL_FRETEAP_COFINS," _
                                                                      & " VL_FRETEAP_ICMS, AL_ICMS_SUBST, VL_BASE_ICMS_SUBST, CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL)" _
                                             & "SELECT                                     " & Codigo_Pesquisado & ", CD_ITEM, " _
                                             &       "" & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, GETDATE(), " _
                                             &       "  GETDATE(),      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, AL_IPI, PR_REDUCAO, VL_BASE_ICMS," _
                                             &       " VL_BASE_IPI, VL_ICMS, VL_ICMS_SUBST, VL_IPI, VL_FRETE," _
                                             &       " VL_OUTRAS, VL_CUSTO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_OBS, VL_PIS, VL_COFINS," _
                                             &       " PR_PIS, PR_COFINS, NR_MARGEM_SITUACAO_TRIBUTARIA, VL_FRETEAP, VL_FRETEAP_PIS, VL_FRETEAP_COFINS," _
                                             &       " VL_FRETEAP_ICMS, AL_ICMS_SUBST, VL_BASE_ICMS_SUBST, CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL" _
                                             & " FROM DBO.TBL_COMPRAS_COTACAO_ITENS" _
                                             & " WHERE (CD_COTACAO = " & lbl_Cod.Text & ")")
            ' The success message and Localizar are reached only when the commit succeeds.
            If Not Transacao_Finalizar(Me) Then Exit Sub
            Call MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            ' The rollback has its own Try so that an error while rolling back cannot replace the
            ' original exception passed to Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the displayed total is zero or negative and False otherwise. For example,
    ''' a total of 0 gives True and a total of 150 gives False. If the text cannot be converted by
    ''' CDbl, Trata_Erros runs and the function returns Boolean's default, False.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try
            If CDbl(ed_VlTotalNF.Text) <= 0 Then
                Verifica_Itens = True
            Else
                Verifica_Itens = False
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Fills payment and freight fields from the supplier's default data in SEL_FORNECEDORES. It
    ''' does this only when the supplier code is numeric and a row is found; with no row, the fields
    ''' are left as they were.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Fornecedor()
        Try
            If Not IsNumeric(txt_Fornecedor.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            System.Windows.Forms.Application.DoEvents()
            Dim TbBusca As New ADODB.Recordset
            Dim SQL As String = ""
            With TbBusca
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is set so that RecordCount gives the real number of rows,
                ' which the check below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                SQL = "SELECT CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS" _
                    & " FROM DBO.SEL_FORNECEDORES" _
                    & " WHERE CD_ENTIDADE  = " & txt_Fornecedor.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbBusca, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    ' A wallet code is applied only when it is numeric and ValidarCarteira returns
                    ' a positive value. In every other case both the code and the description are
                    ' cleared, so no stale value remains.
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                        If ValidarCarteira(CInt(.Fields("CD_CARTEIRA").Value)) > 0 Then
                            txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                            lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_Carteira.Text = ""
                            lbl_Carteira.Text = ""
                        End If
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If
                    ' Follows the same rule as the wallet: it must be numeric and
                    ' ValidarFormaDePagamento must return a positive value, or the code and label
                    ' are emptied.
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                        If ValidarFormaDePagamento(CInt(.Fields("CD_FORMA_PAGAMENTO").Value)) > 0 Then
                            txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                            lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_FrPagto.Text = ""
                            lbl_FrPagto.Text = ""
                        End If
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If
                    ' A missing or non-numeric freight code falls back to 1, so the validation
                    ' call below always has a value to check.
                    If IsNumeric(.Fields("CD_FRETE").Value) Then
                        txt_Frete.Text = .Fields("CD_FRETE").Value
                    Else
                        txt_Frete.Text = 1
                    End If
                    ' The supplier's note is shown only when the column is not NULL.
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        MsgBox(.Fields("DS_OBS").Value, vbInformation, My.Application.Info.Title)
                    End If
                    txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    ' Calls the freight field's Validating handler directly with a fresh
                    ' CancelEventArgs, so the logic tied to the freight code runs for the value
                    ' just set.
                    Call txt_Frete_Validating(Me, New System.ComponentModel.CancelEventArgs)
                End If
                .Close()
                TbBusca = Nothing
            End With
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills txt_VlCotacao with a currency rate. It needs a numeric currency code and a valid
    ''' emission date, or it does nothing.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()
        Try
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub
            If Not IsDate(txt_DtEmissao.Text) Then Exit Sub
            ' Runs before the lookup as well as after it, so the fields are in the state
            ' Formata_Campos produces both before and after the rate is filled in.
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            System.Windows.Forms.Application.DoEvents()
            ' Busca_Count first checks that at least one positive rate exists for the currency. If
            ' so, TOP 1 with ORDER BY DT_COTACAO DESC picks the most recently dated positive rate.
            ' For example, an older rate of 5.10 and a newer rate of 5.25 give 5.25. With no
            ' positive rate, the value falls back to 1.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & (txt_Moeda.Text) & "") > 0 Then
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                txt_VlCotacao.Text = 1
            End If
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the loaded quotation's CD_STATUS to 2 after confirmation. Only a status already equal
    ''' to 2 is refused; every other value passes this check. A non-numeric ed_Status makes CDbl
    ''' throw, which ends in Trata_Erros.
    ''' </summary>
    Private Sub Finaliza_Cotacao()
        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If CDbl(ed_Status.Text) = 2 Then

                MsgBox("A COTAÇÃO DE COMPRA JÁ ESTA FINALIZADA.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)

                Exit Sub

            End If

            If MsgBox("Confirma Finalizar a Cotação de Compra?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Cotação de Compra."
            System.Windows.Forms.Application.DoEvents()

            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' The status UPDATE is the only statement inside this transaction.
            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO" _
                                        & " SET CD_STATUS = 2" _
                                        & " WHERE CD_COTACAO = " & lbl_Cod.Text)

            If Not Transacao_Finalizar(Me) Then Exit Sub

            ' Set from the current key after commit so that Localizar receives the same quotation.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Call Localizar()

        Catch ex As System.Exception

            Try

                Call Transacao_Cancelar(Me)

            Catch

            End Try

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Sets the quotation's status to 4, and only when the current status is 2. For example, status
    ''' 1 is refused with a message, while status 2 becomes 4 after confirmation.
    ''' </summary>
    Private Sub Cancela_Cotacao()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If CDbl(ed_Status.Text) <> 2 Then
                MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Confirma Cancelar a Cotação de Compra?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Cotação de Compra."
            System.Windows.Forms.Application.DoEvents()
            If Not Transacao_Iniciar(Me) Then Exit Sub
            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO" _
                                        & " SET CD_STATUS = 4" _
                                        & " WHERE CD_COTACAO = " & lbl_Cod.Text)
            If Not Transacao_Finalizar(Me) Then Exit Sub
            ' As in Finaliza_Cotacao, the current key is stored before Localizar so that the same
            ' record is used.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
        Catch ex As System.Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
