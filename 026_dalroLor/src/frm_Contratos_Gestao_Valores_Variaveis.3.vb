' Implements the copy, delete and save actions for contract variable-value entries, plus the value
' check that guards saving. The key label lbl_Cod carries the current entry's state: numeric means
' a stored row is loaded, anything else means a new or blank form. When frm_Chamou_Local names the
' contract screen, the entry belongs to the contract open in frm_Contratos_Gestao. In that case
' saving first checks the contract's balance, and both saving and deleting recompute that
' contract's header total afterwards. Every action writes progress to frm_Principal's status bar
' and calls DoEvents so the text paints before blocking database work.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Negocios.Faturamento.Contratos
Partial Public Class frm_Contratos_Gestao_Valores_Variaveis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Duplicates the loaded row on the server with INSERT ... SELECT, keeping every business
    ''' column. Both user columns are set to the current user and both registration and update dates
    ''' to GETDATE(). CD_VALOR_VARIAVEL is left out of the column list, so the database assigns the
    ''' copy its own key.
    ''' </summary>
    Private Sub Copiar_Registro()

        Try

            ' A non-numeric key label means nothing stored is loaded, so there is no row to copy
            ' from.
            If Not IsNumeric(lbl_Cod.Text) Then

                MsgBox("Nenhum Registro Carregado.", 16, My.Application.Info.Title)

                Exit Sub

            End If

            ' Style 36 is the question icon (32) plus Yes/No buttons (4).
            If MsgBox("Confirma Copiar Registro Atual?", 36, My.Application.Info.Title) = vbNo Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."

            Application.DoEvents()

            CnBanco.Execute("INSERT INTO TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS " &
                                           "(CD_ENTIDADE, CD_SERVICO,      CD_USUARIO,        CD_USUARIOAT,            DS_OBS, DT_LANCAMENTO, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_CONVERTIDO, VL_TOTAL_SERVICO, DT_INICIO, DT_FIM, CD_EMPRESA, CD_FILIAL, X_ATIVO, DS_REFERENTE, CD_OBRA, VL_MATERIAIS, CD_CONTRATO_VINCULADO, NR_CONTRATO, CD_VENDEDOR, DS_CODIGO_AUXILIAR)" &
                                    "SELECT                                              CD_ENTIDADE, CD_SERVICO," & Codigo_Usuario & " , " & Codigo_Usuario & " ,  DS_OBS, DT_LANCAMENTO,   GETDATE(), GETDATE(),      NR_QUANTIDADE, VL_UNITARIO, VL_CONVERTIDO, VL_TOTAL_SERVICO, DT_INICIO, DT_FIM, CD_EMPRESA, CD_FILIAL, X_ATIVO, DS_REFERENTE, CD_OBRA, VL_MATERIAIS, CD_CONTRATO_VINCULADO, NR_CONTRATO, CD_VENDEDOR, DS_CODIGO_AUXILIAR " &
                                    "FROM TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS " &
                                    "WHERE CD_VALOR_VARIAVEL = " & lbl_Cod.Text)


            ' The new key is read right after the insert and stored in Codigo_Pesquisado before
            ' Localizar runs, so these calls must keep this order.
            Codigo_Pesquisado = Busca_Identity("TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS")

            MsgBox("Cópia Efetuada com Sucesso!", 64, My.Application.Info.Title)

            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Unlinks time-sheet rows from an entry by setting CD_SERVICO_VARIAVEL to NULL rather than
    ''' deleting them. Excluir passes the entry key taken from lbl_Cod. There is no handler here, so
    ''' a database error surfaces in the caller's Catch.
    ''' </summary>
    Private Sub removerServicoTimeSheet(cdServico As Integer)
        frm_Principal.st_Status.Text = "Aguarde... Atualizando lançamentos Time Sheet."
        Application.DoEvents()

        CnBanco.Execute(String.Format("UPDATE TBL_TIMESHEET SET CD_SERVICO_VARIAVEL = NULL WHERE CD_SERVICO_VARIAVEL = {0}", cdServico))
    End Sub
    ''' <summary>
    ''' Handles two cases. With a stored row loaded, it confirms, deletes the row and moves
    ''' Linha_Atual back one. With an unsaved form, it only confirms cancelling. Both paths then
    ''' unlink time-sheet rows when a key exists, recompute the contract header if needed, reload
    ''' the grid and reset the form with Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            ' Returns quietly when the delete button is disabled, so the action follows the same
            ' state as the button.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                ' Adding 256 makes the second button (No) the default, so pressing Enter does not
                ' delete.
                If MsgBox("Confirma Exclusão do Serviço Variável : " & txt_Servico.Text & " - " & lbl_Servico.Text & "?", 36 + 256, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                Deleta_Dados("TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS", "(CD_VALOR_VARIAVEL = " & lbl_Cod.Text & ")")

                Linha_Atual -= 1

            Else

                If MsgBox("Cancelar Cadastro?", 36 + 256, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' Runs after the delete; for an unsaved form the key is not numeric, so no time-sheet
            ' rows are touched.
            If IsNumeric(lbl_Cod.Text) Then removerServicoTimeSheet(lbl_Cod.Text)

            ' The header is recomputed after the row is gone, so the total no longer includes it.
            ' The company and branch setting NR_PADRAO_VL_TOTAL_CONTRATOS is passed through
            ' unchanged.
            If Trim(frm_Chamou_Local) = "frm_Contratos_Gestao" AndAlso frm_Contratos_Gestao.txt_Codigo.Text <> "" Then
                Dim NR_PADRAO_VL_TOTAL_CONTRATOS = Busca_Campo_Tabela("", "", "NR_PADRAO_VL_TOTAL_CONTRATOS", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                _contratosServico.RecalcularValorContratoCabecalho(Convert.ToInt64(frm_Contratos_Gestao.txt_Codigo.Text), NR_PADRAO_VL_TOTAL_CONTRATOS)
            End If

            Carrega_Grid_Valores_Variaveis()

            Novo(2)

            If txt_Entidade.Enabled = True Then txt_Entidade.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Validates the required boxes and, for contract-linked entries, the remaining balance. It
    ''' then writes through the shared ADO recordset, fills in the new key, refreshes the contract
    ''' header and reloads the record.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sending TAB moves focus off the current box first, so that box's leave handling runs
            ' before the fields are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            ' Each failed check only marks its control on the shared ErrorProvider. Every check
            ' runs before the single test below, so all problems show at once.
            If Not IsNumeric(txt_Entidade.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Servico.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtLancamento.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data do Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' The contract code is required only when not opened from the contract screen, because
            ' then the contract comes from that screen's code box.
            If Trim(frm_Chamou_Local) <> "frm_Contratos_Gestao" Then
                If Not IsNumeric(txt_Contrato.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "Código do Contrato é Obrigatório..", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            ' The new total is the sum of saved entries for this contract and service plus this
            ' entry's value. Saving is blocked when that total would exceed the contracted amount.
            ' Example: contracted 1000, saved 700, this entry 400 gives 1100 > 1000, so it is
            ' blocked. A contracted amount of 0 skips the check entirely.
            If frm_Chamou_Local = "frm_Contratos_Gestao" AndAlso frm_Contratos_Gestao.txt_Codigo.Text <> "" Then


                Dim totalZenvio As Decimal = _contratosServico.BuscarTotalPorContrato(frm_Contratos_Gestao.txt_Codigo.Text, txt_Servico.Text)

                Dim totalLancamentoAtual As Decimal = CalcularValorAtual()

                Dim totalzaVariavel As Decimal = _contratosServico.BuscarValorTotalContratoValoresVariaveis(frm_Contratos_Gestao.txt_Codigo.Text, txt_Servico.Text)
                ' An entry being edited is already in that sum: its stored value gives way to the one being saved.
                If IsNumeric(lbl_Cod.Text) Then totalzaVariavel -= CDec(Executar_Consulta("SELECT COALESCE(SUM(VL_UNITARIO * NR_QUANTIDADE), 0) FROM DBO.TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE CD_VALOR_VARIAVEL = ? AND CD_CONTRATO = ? AND CD_SERVICO = ?",
                                                                             CLng(lbl_Cod.Text), CLng(frm_Contratos_Gestao.txt_Codigo.Text), CLng(txt_Servico.Text)).Fields(0).Value)

                If totalZenvio > 0 AndAlso totalzaVariavel + totalLancamentoAtual > totalZenvio Then
                    MsgBox($"Saldo Contratado insuficiente R$: {Format(Math.Round(totalZenvio, 2), "##,##0.00")} {vbCrLf}Valor Lançado R$ {Format(Math.Round(Math.Round(totalzaVariavel + totalLancamentoAtual, 2), 2), "##,##0.00")} {vbCrLf}Verifique seu Contrato", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If




            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Call Loading_Inicia(False)

            Formata_Campos()

            If Trim(Me.lbl_Cod.Text) <> "" Then
                Call Trim(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "VL_VALOR", "TBL_CONTRATOS_GESTAO_VALORES_FIXOS", "CD_VALOR_FIXO = " & lbl_Cod.Text, "", ""))
            End If

            ' The recordset is opened with cursor type 2 (dynamic) and lock type 2 (pessimistic)
            ' on a key-0 filter. When it is closed, it is opened. For a new entry it is reopened
            ' even if already open. For an edited entry an open recordset is kept as is, so Update
            ' writes to its current row.
            With TbContratos_Gestao_Valores_Variaveis

                Dim SQL As String = ""

                If .State = 0 Then

                    SQL = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE (CD_VALOR_VARIAVEL = 0)"

                    .Open(SQL, , 2, 2)

                    SQL = String.Empty

                ElseIf Not IsNumeric(lbl_Cod.Text) Then

                    .Close()

                    SQL = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE (CD_VALOR_VARIAVEL = 0)"

                    .Open(SQL, , 2, 2)

                    SQL = String.Empty

                End If

                ' Only new rows get AddNew and the creating user; CD_USUARIOAT is rewritten on
                ' every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                .Fields("CD_SERVICO").Value = txt_Servico.Text
                ' Monetary values are rounded through numeroCasasDecimais. Materials and quantity
                ' use CDbl, so an empty box throws and the Catch below cancels the pending edit.
                .Fields("VL_UNITARIO").Value = ConverterValorCasasDecimais(numeroCasasDecimais, txt_VlUnitario.Text)
                .Fields("VL_CONVERTIDO").Value = ConverterValorCasasDecimais(numeroCasasDecimais, txtValorConvertido.Text)
                .Fields("VL_TOTAL_SERVICO").Value = ConverterValorCasasDecimais(numeroCasasDecimais, txtVlTotalServico.Text)
                .Fields("VL_MATERIAIS").Value = CDbl(txt_VlMateriais.Text)
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text

                ' Each optional date, text or code is written as NULL when its box is blank or
                ' invalid, so a cleared box also clears the stored value.
                If IsDate(txt_DtInicial.Text) Then
                    .Fields("DT_INICIO").Value = txt_DtInicial.Text
                Else
                    .Fields("DT_INICIO").Value = DBNull.Value
                End If

                If IsDate(txt_DtFinal.Text) Then
                    .Fields("DT_FIM").Value = txt_DtFinal.Text
                Else
                    .Fields("DT_FIM").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                If Trim(txt_Referente.Text) <> "" Then
                    .Fields("DS_REFERENTE").Value = txt_Referente.Text
                Else
                    .Fields("DS_REFERENTE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Obra.Text) Then
                    .Fields("CD_OBRA").Value = txt_Obra.Text
                Else
                    .Fields("CD_OBRA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Vendedor.Text) Then
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                Else
                    .Fields("CD_VENDEDOR").Value = DBNull.Value
                End If

                If Trim(frm_Chamou_Local) = "frm_Contratos_Gestao" Then
                    .Fields("CD_CONTRATO_VINCULADO").Value = frm_Contratos_Gestao.txt_Codigo.Text
                ElseIf IsNumeric(txt_Contrato.Text) Then
                    .Fields("CD_CONTRATO_VINCULADO").Value = txt_Contrato.Text
                Else
                    .Fields("CD_CONTRATO_VINCULADO").Value = DBNull.Value
                End If

                ' Unlike the optional fields above, the auxiliary code is written only when
                ' filled, so clearing the box leaves a stored value unchanged.
                If Trim(txt_Codigo_Auxiliar.Text) <> "" Then
                    .Fields("DS_CODIGO_AUXILIAR").Value = txt_Codigo_Auxiliar.Text
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row the database-assigned key is read back into lbl_Cod, so a later save
            ' edits this row instead of inserting again.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = TbContratos_Gestao_Valores_Variaveis.Fields("CD_VALOR_VARIAVEL").Value

            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            ' This runs after Update so the header total includes the values just saved.
            If Trim(frm_Chamou_Local) = "frm_Contratos_Gestao" Then
                Dim NR_PADRAO_VL_TOTAL_CONTRATOS = Busca_Campo_Tabela("", "", "NR_PADRAO_VL_TOTAL_CONTRATOS", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                If frm_Contratos_Gestao.txt_Codigo.Text <> "" Then
                    _contratosServico.RecalcularValorContratoCabecalho(Convert.ToInt64(frm_Contratos_Gestao.txt_Codigo.Text), NR_PADRAO_VL_TOTAL_CONTRATOS)
                End If
            End If

            Localizar()

            ' When X_Novo_Registro_Item is set, the key configured in Cd_Novo is sent as a
            ' keystroke to go straight to a new entry.
            If X_Novo_Registro_Item = True Then

                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The edit is cancelled only when the recordset is open and on a row, so a failed save
            ' does not stay pending in the shared recordset.
            If TbContratos_Gestao_Valores_Variaveis.State = 1 AndAlso Not TbContratos_Gestao_Valores_Variaveis.BOF AndAlso Not TbContratos_Gestao_Valores_Variaveis.EOF Then TbContratos_Gestao_Valores_Variaveis.CancelUpdate()

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Function CalcularValorAtual() As Decimal
        ' Counts calendar months, inclusive of both ends: 15/03 to 10/05 gives
        ' 5 - 3 + 1 = 3 months, so a unit value of 100 and quantity 2 give 3 * 100 * 2 = 600. Both
        ' date boxes must hold valid dates, or Convert.ToDateTime throws and Gravar's handler
        ' reports the error.
        Dim meses As Integer = CInt(DateDiff(DateInterval.Month, Convert.ToDateTime(Me.txt_DtInicial.Text), Convert.ToDateTime(Me.txt_DtFinal.Text))) + 1
        ' The text boxes are converted implicitly by the multiplication, so a non-numeric unit
        ' value or quantity also throws here.
        Return meses * Me.txt_VlUnitario.Text * Me.txt_NrQuantidade.Text
    End Function

End Class
