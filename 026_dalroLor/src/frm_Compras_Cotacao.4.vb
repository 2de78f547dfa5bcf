' Saves a purchase quotation header from the form's text boxes through the ADODB recordset
' TbCotacao. It inserts a new row when lbl_Cod does not hold a number, and otherwise writes into
' the row the recordset is already on. The method flags required fields on the shared error
' provider and reopens the recordset for inserts. It then copies each field, storing empty
' optional values as database nulls, and reloads the saved quotation through Localizar.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial
Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

#Region "Procedimentos Proprios"
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Returns at once while the save button is disabled, so this routine can run only when
            ' the button itself could.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a TAB keystroke to move focus off the current control before the field values
            ' are read.
            SendKeys.Send("{TAB}")

            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' None of these checks exits. Each one only marks its control on the error provider,
            ' so every missing field is flagged in one pass and all of them are judged together at
            ' the Verifica_ErrorProvider check.
            If Not IsNumeric(txt_Fornecedor.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Trim$(txt_Comprador.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Comprador, "Nome do Comprador é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEmissao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)


            ' A valid emission date can still be refused by Verifica_Dias_Alterar_Dados, and then
            ' the save stops without a message from this method.
            If IsDate(txt_DtEmissao.Text) Then If Verifica_Dias_Alterar_Dados(Me, txt_DtEmissao.Text) = False Then Exit Sub


            ' If any control is still flagged, the user is warned, focus moves through
            ' Seta_Foco_Erro, and nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim strSQl As String = ""

            With TbCotacao

                ' State 0 is a closed recordset. It is opened with a filter on code 0, so AddNew
                ' gets the table's columns without loading the table.
                If .State = 0 Then
                    strSQl = "SELECT * FROM DBO.TBL_COMPRAS_COTACAO WHERE (CD_COTACAO = 0)"
                    .Open(strSQl, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    strSQl = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    strSQl = "SELECT * FROM DBO.TBL_COMPRAS_COTACAO WHERE (CD_COTACAO = 0)"
                    .Open(strSQl, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    strSQl = String.Empty
                End If

                ' Only inserts set the creating user and origin 0. Edits keep the stored values.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_STATUS").Value = ed_Status.Text
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_STATUS").Value = ed_Status.Text
                .Fields("CD_FORNECEDOR").Value = txt_Fornecedor.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                ' Optional codes are stored as DBNull whenever the text is blank or not numeric.
                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Solicitacao.Text) Then
                    .Fields("CD_SOLICITACAO").Value = txt_Solicitacao.Text
                Else
                    .Fields("CD_SOLICITACAO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Carteira.Text) Then
                    .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                Else
                    .Fields("CD_CARTEIRA").Value = DBNull.Value
                End If
                If IsNumeric(txt_FrPagto.Text) Then
                    .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                Else
                    .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                End If
                If IsNumeric(txt_PrEntrega.Text) Then
                    .Fields("CD_PRAZO_ENTREGA").Value = txt_PrEntrega.Text
                Else
                    .Fields("CD_PRAZO_ENTREGA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Frete.Text) Then
                    .Fields("CD_FRETE").Value = txt_Frete.Text
                Else
                    .Fields("CD_FRETE").Value = DBNull.Value
                End If
                ' These amounts go through CDbl with no check, so text that cannot convert throws
                ' and falls into the Catch block.
                .Fields("VL_FRETE").Value = CDbl(txt_VlFrete_NF.Text)
                .Fields("VL_FRETEAP").Value = CDbl(txt_VlFrete_Conhecimento.Text)
                .Fields("AL_ICMS_FRETEAP").Value = CDbl(txt_AliquotaICMS_Conhecimento_Frete.Text)
                .Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
                .Fields("DS_COMPRADOR").Value = txt_Comprador.Text
                .Fields("DS_REQUISITANTE").Value = txtRequisitante.Text

                If Trim$(txt_Referente.Text) <> "" Then
                    .Fields("DS_REFERENTE").Value = txt_Referente.Text
                Else
                    .Fields("DS_REFERENTE").Value = DBNull.Value
                End If

                If Trim$(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                If Trim$(txt_Impostos.Text) <> "" Then
                    .Fields("DS_IMPOSTOS").Value = txt_Impostos.Text
                Else
                    .Fields("DS_IMPOSTOS").Value = DBNull.Value
                End If

                ' The update timestamp is rewritten on every save, whether inserting or editing.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After Update on an insert, the recordset's CD_COTACAO holds the new code, which is
            ' copied to both the label and the code box.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbCotacao.Fields("CD_COTACAO").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If
            ' Codigo_Pesquisado must be set before Localizar, which reloads the quotation just
            ' saved.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' State 1 is open. Pending changes are cancelled only when there is a current record,
            ' so a failed save does not leave a half-filled row in the recordset.
            If TbCotacao.State = 1 AndAlso Not TbCotacao.BOF AndAlso Not TbCotacao.EOF Then TbCotacao.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
