' Saves one purchase-order item from this form's fields into TBL_COMPRAS_ORDEM_COMPRA_ITENS
' through the shared ADODB recordset TbOrdemCompraItens, then recalculates the item's taxes and
' the order totals. Gravar first marks invalid fields in the main form's ErrorProvider and stops
' before writing if any mark remains. It may also clear the freight, other and discount values on
' the order header. It then adds or edits the row, updates it, and runs the tax rules, the tax
' service and the totals procedure. Last, it moves back to the saved item, reloads totals and may
' open cost detailing or start a new item. It reads and writes controls on
' frm_Compras_Ordem_Compra, so the header form's fields and this form must refer to the same
' order.
Imports System
Imports ADODB
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Drawing.Printing
Imports System.Management
Imports System.Data.OleDb
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic
Imports System.Convert
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

#Region "Procedimentos"


    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Any call made while saving is disabled returns without validating or writing
            ' anything.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' When no items are waiting to be imported from a file, a TAB moves focus off the
            ' current control, so its leave handling runs before the values below are read.
            If Not ValidaExisteItensAImportarArquivo() Then
                SendKeys.Send("{TAB}")
            End If

            Formata_Campos()

            Dim RsTmp As Recordset
            Dim X_Comando As String
            Dim rRET


            ' DoEvents lets the status bar repaint before the database lookups that follow.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            '<<<<<<<<          ----->    Verifica Campos Obrigatórios      <-----         >>>>>>>>>>>>>>\
            If Not IsNumeric(txt_Produto.Text) Then
                ' Checks do not stop at the first problem. Each one only marks its control, and
                ' all marks are reviewed together at Verifica_ErrorProvider.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' CDbl throws on empty or non-numeric text, and the exception goes straight to the
            ' Catch block and Trata_Erros.
            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If X_Obrigatorio_Centro_Custo Then
                If Not IsNumeric(txt_Centro_Custo.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Centro de Custo é Obrigatório de Acordo com as Configurações.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This is the only check that leaves at once, before the accumulated marks are
            ' reviewed, when the order's issue date falls outside the allowed edit window.
            If IsDate(frm_Compras_Ordem_Compra.txt_DtEmissao.Text) Then
                If Verifica_Dias_Alterar_Dados(Me, frm_Compras_Ordem_Compra.txt_DtEmissao.Text) = False Then
                    Exit Sub
                End If
            End If

            ' The unit price in currency is required only when the header has a numeric currency
            ' code.
            If IsNumeric(frm_Compras_Ordem_Compra.txt_Moeda.Text) Then
                If CDbl(txt_VlUnitario_Moeda.Text) <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Unidade_Conversao.Text) And IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Unidade de Conversão."
                Application.DoEvents()

                ' Looks up the product's registered unit in TBL_MATERIAIS. For example, if product
                ' 150 has unit 3 and the conversion unit typed is 3, the field is marked.
                If Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, txt_Unidade_Conversao.Text, "CD_UNIDADE", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "") = txt_Unidade_Conversao.Text Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "Unidade de Conversão não Pode ser Igual ao do Cadastro do Produto.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Its return value is not used here. It runs before the ErrorProvider review, passing
            ' the current row ID and the grid rows to compare CD_MATERIAL against.
            Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, True)

            ' If any control is still marked, the user is told and focus goes to the first error,
            ' and nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Formata_Campos()

            If X_Verificar_Permissao_Quantidade Then
                If Verifica_Permissao_Quantidade_Compra(Me.txt_Produto.Text, Me.txt_NrQuantidade.Text) = False Then
                    Exit Sub
                End If
            End If

            ' This runs after the field and permission checks, so the header freight, other and
            ' discount values are cleared only once those checks have passed.
            If Verifica_Frete() = True Then
                ' Answering No leaves both the header and the item unchanged.
                If MsgBox("Os Valores de Frete Conhecimento, Frete NF, Valor de Outras e Seguro serão Apagados devido o Calculo do Rateio?" & Chr(13) & "Confirma Operação?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                '-> Se Confirmou e Existir Valor de Frete a Remove da Ordem de Compra
                CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET AL_ICMS_FRETEAP = 0, VL_FRETEAP = 0, VL_FRETE = 0, VL_OUTRAS = 0, VL_DESCONTO = 0 WHERE CD_ORDEM_COMPRA = " & CLng(ed_Ordem_Compra.Text), rRET)
                ' The header form's fields are set to match the zeroed database values, in the
                ' comma-decimal format the form uses.
                frm_Compras_Ordem_Compra.txt_VlFrete_Conhecimento.Text = "0,00"
                frm_Compras_Ordem_Compra.txt_VlFrete_NF.Text = "0,00"
                frm_Compras_Ordem_Compra.txt_VlOutras.Text = "0,00"
                frm_Compras_Ordem_Compra.txt_VlDesconto.Text = "0,00"
                frm_Compras_Ordem_Compra.txt_AliquotaICMS_Conhecimento_Frete.Text = "0,00"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            X_Comando = ""
            ' RsTmp and TbOrdemCompraItens point to the same recordset, so the fields set below
            ' through TbOrdemCompraItens go into the row that RsTmp adds or edits.
            RsTmp = TbOrdemCompraItens

            ' State 0 means closed. It is opened filtered on order 0, with a dynamic,
            ' pessimistic-lock cursor, only to serve as a base for AddNew.
            If RsTmp.State = 0 Then
                X_Comando = "SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE (CD_ORDEM_COMPRA = 0)"
                RsTmp.Open(X_Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                X_Comando = String.Empty
            ElseIf IsNumeric(lbl_ID.Text) = False Then
                RsTmp.Close()
                X_Comando = "SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE (CD_ORDEM_COMPRA = 0)"
                RsTmp.Open(X_Comando, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                X_Comando = String.Empty
            End If

            If Not IsNumeric(lbl_ID.Text) Then
                ' The item number comes from Busca_MaxItem on the order in
                ' frm_Compras_Ordem_Compra.lbl_Cod, while CD_ORDEM_COMPRA is taken from
                ' ed_Ordem_Compra, so both must hold the same order code.
                RsTmp.AddNew()
                RsTmp.Fields("CD_USUARIO").Value = Codigo_Usuario

                '-> Pega o Código Maximo do Item
                ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_ORDEM_COMPRA_ITENS", "CD_ORDEM_COMPRA = " & frm_Compras_Ordem_Compra.lbl_Cod.Text)
            End If

            TbOrdemCompraItens.Fields("CD_ORDEM_COMPRA").Value = ed_Ordem_Compra.Text
            TbOrdemCompraItens.Fields("CD_ITEM").Value = ed_Item.Text
            TbOrdemCompraItens.Fields("CD_USUARIOAT").Value = Codigo_Usuario

            TbOrdemCompraItens.Fields("CD_MATERIAL").Value = txt_Produto.Text
            TbOrdemCompraItens.Fields("DS_MATERIAL").Value = lbl_Produto.Text
            TbOrdemCompraItens.Fields("DS_UNIDADE").Value = lbl_Unidade.Text
            ' Quantity and value text such as "1.234,56" is converted with CDbl under the current
            ' culture, and any unparsable text raises an error into the Catch block.
            TbOrdemCompraItens.Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
            TbOrdemCompraItens.Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
            TbOrdemCompraItens.Fields("NR_QUANTIDADE_CONVERTIDA").Value = CDbl(lbl_NrQuantidade_Convertida.Text)
            TbOrdemCompraItens.Fields("VL_UNITARIO_CONVERTIDO").Value = CDbl(lbl_VlUnitario_Convertido.Text)
            TbOrdemCompraItens.Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
            TbOrdemCompraItens.Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
            TbOrdemCompraItens.Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)
            TbOrdemCompraItens.Fields("AL_ICMS").Value = CDbl(txt_AliquotaICMS.Text)
            TbOrdemCompraItens.Fields("AL_ICMS_SUBST").Value = CDbl(txt_AliquotaICMS_ST.Text)
            TbOrdemCompraItens.Fields("AL_IPI").Value = CDbl(txt_AliquotaIPI.Text)
            TbOrdemCompraItens.Fields("AL_FUNRURAL").Value = CDbl(txt_AliquotaFunrural.Text)
            TbOrdemCompraItens.Fields("PR_REDUCAO").Value = CDbl(txt_PrReducao.Text)
            TbOrdemCompraItens.Fields("VL_ICMS_SUBST").Value = CDbl(txt_VlSubstTributaria.Text)
            TbOrdemCompraItens.Fields("PR_PIS").Value = CDbl(txt_PrPis.Text)
            TbOrdemCompraItens.Fields("PR_COFINS").Value = CDbl(txt_PrCofins.Text)
            TbOrdemCompraItens.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value = CDbl(txt_PrMargem_ST.Text)

            ' Optional codes are stored as NULL unless the text is numeric, so a blank field
            ' clears a code saved earlier.
            If IsNumeric(txt_Centro_Custo.Text) Then
                TbOrdemCompraItens.Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text
            Else
                TbOrdemCompraItens.Fields("CD_CENTRO_CUSTO").Value = System.DBNull.Value
            End If

            If IsNumeric(txt_Conta_Gerencial.Text) Then
                TbOrdemCompraItens.Fields("CD_CONTA_GERENCIAL").Value = txt_Conta_Gerencial.Text
            Else
                TbOrdemCompraItens.Fields("CD_CONTA_GERENCIAL").Value = System.DBNull.Value
            End If

            If IsNumeric(txt_Unidade_Conversao.Text) Then
                TbOrdemCompraItens.Fields("CD_UNIDADE_CONVERSAO").Value = txt_Unidade_Conversao.Text
            Else
                TbOrdemCompraItens.Fields("CD_UNIDADE_CONVERSAO").Value = System.DBNull.Value
            End If

            If IsNumeric(txt_Ordem_Servico.Text) Then
                TbOrdemCompraItens.Fields("CD_ORDEM_SERVICO").Value = txt_Ordem_Servico.Text
            Else
                TbOrdemCompraItens.Fields("CD_ORDEM_SERVICO").Value = System.DBNull.Value
            End If

            ' The CME description is saved only together with a numeric CME code, and both are
            ' cleared together.
            If IsNumeric(txt_CME.Text) Then
                TbOrdemCompraItens.Fields("DS_CME").Value = lbl_CME.Text
                TbOrdemCompraItens.Fields("CD_CME").Value = txt_CME.Text
            Else
                TbOrdemCompraItens.Fields("CD_CME").Value = System.DBNull.Value
                TbOrdemCompraItens.Fields("DS_CME").Value = System.DBNull.Value
            End If

            ' Text that is blank or only spaces becomes NULL, but any other text is stored
            ' untrimmed.
            If Not Trim(txt_OBS.Text) = "" Then
                TbOrdemCompraItens.Fields("DS_OBS").Value = txt_OBS.Text
            Else
                TbOrdemCompraItens.Fields("DS_OBS").Value = System.DBNull.Value
            End If

            TbOrdemCompraItens.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

            TbOrdemCompraItens.Fields("VL_DESCONTO_ITEM").Value = CDbl(txt_VlDesconto.Text)
            TbOrdemCompraItens.Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)

            ' Delivery date comes from the item's own date, then from the header's expected
            ' delivery date, and is NULL when neither is a valid date.
            If IsDate(txt_DtEntrega.Text) Then
                TbOrdemCompraItens.Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
            ElseIf IsDate(frm_Compras_Ordem_Compra.txt_DtEntrega_Prevista.Text) Then
                TbOrdemCompraItens.Fields("DT_ENTREGA").Value = frm_Compras_Ordem_Compra.txt_DtEntrega_Prevista.Text
            Else
                TbOrdemCompraItens.Fields("DT_ENTREGA").Value = System.DBNull.Value
            End If

            ' The row is written here, and the new row's CD_ID becomes readable from
            ' TbOrdemCompraItens afterwards.
            RsTmp.Update()
            RsTmp = Nothing

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."

            ' Tax rules run only after the row exists, since they work from the order code and
            ' item number just saved.
            Regra_Calculo_Impostos(Me, frm_Compras_Ordem_Compra.lbl_Cod.Text, Me.ed_Item.Text, 6, False)

            With New Mivorio.Empresarial.Servico.Impostos(GetConnectionString())
                ' CInt throws for codes outside Integer range, and the row already saved stays in
                ' place.
                .ProcessarValoresImpostosOrdemCompra(CInt(frm_Compras_Ordem_Compra.lbl_Cod.Text), CInt(Me.ed_Item.Text), CInt(Me.txt_Produto.Text))
            End With

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()

            ' Totals are recomputed by the stored procedure after the tax steps, so they include
            ' the item's updated taxes.
            Call CnBanco.Execute("SP_TOTAL_COMPRAS_ORDEM_COMPRA " & CLng(frm_Compras_Ordem_Compra.lbl_Cod.Text), rRET)

            ' A new item takes its generated CD_ID, which makes the next save an edit. Both
            ' branches then relocate the saved item by its item number.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = TbOrdemCompraItens.Fields("CD_ID").Value
                Variaveis.Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            Else
                Variaveis.Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' A nonzero regime value in CDbl counts as True. For example, 0 skips cost detailing
            ' and 1 allows it.
            If CDbl(Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, txt_Unidade_Conversao.Text, "NR_REGIME_APURACAO_CUSTOS", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")) Then
                If X_Detalhar_Abrir_Custos_Automaticamente_Itens_Ordem_Compra Then
                    ' Cost detailing needs a saved row with an ID.
                    If Not IsNumeric(lbl_ID.Text) Then
                        Exit Sub
                    End If

                    ' This form's name is recorded in Variaveis.frm_Chamou before the cost
                    ' breakdown form is opened.
                    Variaveis.frm_Chamou = Me.Name

                    Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                End If
            End If

            '-> Verifica se Novo Itens
            If Not ValidaExisteItensAImportarArquivo() = True AndAlso Variaveis.X_Novo_Registro_Item Then
                ' Sends the key configured for "new" so the form moves to a fresh item. This
                ' happens only in new-item mode and when no file import is pending.
                SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
            End If

            ' Item incluido manualmente e tem item a importar arquivo, ao gravar, tira essa linha com dados.
            If _importarItensArquivo = True Then
                ' The product code just saved is passed on so the matching pending imported line
                ' can be handled.
                Call ValidaAjusteManualItemImportadoArquivo(Me.txt_Produto.Text)
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 means open. Pending edits are cancelled only when the recordset sits on a
            ' real row, so a failed save does not leave a half-filled row for the next Update.
            If TbOrdemCompraItens.State = 1 AndAlso Not TbOrdemCompraItens.BOF AndAlso Not TbOrdemCompraItens.EOF Then TbOrdemCompraItens.CancelUpdate()
            ' The status bar is left at its last message, because "Pronto." is set only on
            ' success.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
