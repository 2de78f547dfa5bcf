' Methods of the purchase entry invoice form behind its toolbar actions: enabling the origin and
' destination fields by fiscal code, printing, entering edit mode, cancelling edits and deleting
' an entry together with its dependent records. Each action takes the current record key from
' lbl_Cod, and a non-numeric value there means the entry has not been stored yet. Cancelar and
' Excluir set the shared Codigo_Pesquisado before calling Localizar, so they work from the stored
' record. Editing and deleting are gated by the enabled state of their buttons, which
' Controla_Botoes sets. Each action catches exceptions and passes them to Trata_Erros with the
' method name.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Empresas
Imports Mivorio.Empresarial.Entities.Estoques
Imports Mivorio.Empresarial.Entities.Compras
Imports Mivorio.Empresarial.Entities.Fornecedores
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Empresas
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
Imports Mivorio.Empresarial.Negocios.Fornecedores
Imports Mivorio.Empresarial.Negocios.Produtos
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region 'Declarações

#Region "Métodos"

    ''' <summary>
    ''' Habilitar is the caller's request. The fields are turned on only when the txt_Sintegra text
    ''' also matches one of the ten listed codes in Funcoes.Contains: Habilitar True with code 9
    ''' enables them, and with code 1 disables them.
    ''' </summary>
    Private Sub ControlarCamposHabilitadosSintegraSped(ByVal Habilitar As Boolean)
        Dim AtivarCampos As Boolean = Habilitar AndAlso Funcoes.Contains(txt_Sintegra.Text, New Long() {7, 8, 9, 10, 11, 26, 27, 57, 63, 67})
        ' IIf returns an Object that is converted to Color here. Enabled boxes get the normal
        ' window background, and disabled ones get the button face colour so they look read-only.
        Dim BackColorStatus As Color = IIf(AtivarCampos, SystemColors.Window, SystemColors.ButtonFace)

        'Filial de Origem
        lab_Fornecedor_Destino.Enabled = AtivarCampos
        txt_Fornecedor_Destino.Enabled = AtivarCampos
        lbl_Fornecedor_Destino.Enabled = AtivarCampos
        btn_Fornecedor_Destino.Enabled = AtivarCampos
        txt_Fornecedor_Destino.BackColor = BackColorStatus

        'Municipio de Origem
        labelMunicipioOrigem.Enabled = AtivarCampos
        txtMunicipioOrigem.Enabled = AtivarCampos
        btnMunicipioOrigem.Enabled = AtivarCampos
        lblMunicipioOrigem.Enabled = AtivarCampos
        txtMunicipioOrigem.BackColor = BackColorStatus

        'Municipio Destino
        labelMunicipioDestino.Enabled = AtivarCampos
        txtMunicipioDestino.Enabled = AtivarCampos
        btnMunicipioDestino.Enabled = AtivarCampos
        lblMunicipioDestino.Enabled = AtivarCampos
        txtMunicipioDestino.BackColor = BackColorStatus

        ' When the fields are turned off, their codes and descriptions are cleared and their error
        ' icons are reset through Provider_Erro with an empty message. This leaves no value or
        ' warning in a field the user can no longer edit.
        If Not AtivarCampos Then
            txt_Fornecedor_Destino.Text = ""
            lbl_Fornecedor_Destino.Text = ""
            txtMunicipioOrigem.Text = ""
            lblMunicipioOrigem.Text = ""
            txtMunicipioDestino.Text = ""
            lblMunicipioDestino.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txtMunicipioOrigem, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txtMunicipioDestino, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
    ''' <summary>
    ''' Prints the entry. It makes sure the entry is stored first, then opens the print
    ''' configuration and runs a report filtered to this entry's key.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' An unsaved entry is saved with Gravar(0) first. If lbl_Cod is still not numeric
            ' afterwards, the save did not produce a key and printing stops.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' A stored entry is offered for saving only when the user's permission row has
                ' X_ALTERAR set and btn_Editar is disabled. Answering No prints without saving.
                If TbPermissoes.Fields("X_ALTERAR").Value = CBool(True) _
                    AndAlso Not btn_Editar.Enabled Then

                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' DoEvents lets the status bar message repaint before the report setup runs.
            Application.DoEvents()
            ' frm_Chamou and Ds_Formula_Relatorio are shared variables set before Centra_Relatorio
            ' runs.
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Selection formula for the report. For key 1532 it becomes
            ' "{SEL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA} = 1532".
            Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA} = " & lbl_Cod.Text

            ' When _adequacaoRamoAtividadeServico.ExisteAdequacao is true, the liquidation note
            ' layout and titles are used. Otherwise the standard entry invoice layout is used.
            If _adequacaoRamoAtividadeServico.ExisteAdequacao Then
                Call Centra_Relatorio("rel_NotaLiquidacao.lay", "DADOS DA NOTA DE LIQUIDAÇÃO", "Relatório de Nota de Liquidação", Nothing, "", 0)
            Else
                Call Centra_Relatorio("rel_NotaFiscal_Entrada.lay", "DADOS DA NOTA FISCAL DE ENTRADA.", "Relatório de Nota Fiscal de Entrada", Nothing, "", 0)
            End If

        Catch ex As Exception
            ' Same error pattern as every action here: the message and the current method name go
            ' to Trata_Erros with the form name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the form into edit mode after checking the button state, the entry status and the
    ''' allowed editing period.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' Checking the button here means a call from anywhere else does nothing while editing
            ' is not allowed.
            If Not btn_Editar.Enabled Then Exit Sub

            ' ed_Status is text compared with numbers through implicit conversion, so "2" and "99"
            ' both match. The message treats these statuses as finalized.
            If ed_Status.Text = 2 Or ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " & txt_Documento.Text & " FINALIZADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Verifica_Dias_Alterar_Dados receives the registration date, and a False result
            ' cancels the edit.
            If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then Exit Sub

            ' Button state 3 is the state used for editing, and Cancelar uses state 1.
            Call Controla_Botoes(3)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Discards on-screen changes. A stored entry is reloaded from the database, and an unsaved one
    ''' has its form reset.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                ' Localizar reads Codigo_Pesquisado, so it must be set first. CLng cannot fail
                ' here because IsNumeric was checked.
                Codigo_Pesquisado = CLng(lbl_Cod.Text)

                Call Localizar()
            Else

                ' There is no stored record to reload, so the form goes through Type_Cast and
                ' button state 1 instead.
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the stored entry after a series of blocking checks. Then it removes child records
    ''' before the entry header. An unsaved entry only asks to abandon the registration.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            'Trata Segundo Tipo de Controle de Periodo Fiscal (Data de Vencimento)
            If Nr_Metodo_Periodo_Contabil = 0 Then
                ' Nr_Metodo_Periodo_Contabil chooses the date tested against the fiscal period: 0
                ' uses the emission date, and any other value uses the entry date. A True result
                ' aborts the deletion.
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtEmissao.Text) Then Exit Sub
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtEntrada.Text) Then Exit Sub
            End If

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox(CorrigirMensagemConformeRamoAtividade("Confirma Exclusão do Lançamento de Entrada Número : ") & txt_Documento.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                ' The record is reloaded so the status check below uses the stored status rather
                ' than on-screen edits.
                Call Localizar()

                If ed_Status.Text = 2 Or ed_Status.Text = 99 Then
                    MsgBox("ATENÇÃO! STATUS DO LANÇAMENTO NÃO PERMITE EXCLUSÃO!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If

                Dim Tb As New Recordset
                Dim Ultimo_Titulo_Gerado As String

                With Tb
                    .ActiveConnection = cnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    If .State = 1 Then .Close()

                    ' First block: any write-off row in the payables write-offs for a payable
                    ' generated by this entry stops the deletion.
                    Ultimo_Titulo_Gerado = "SELECT dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO, " & _
                                           "dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_ENTRADA_COMPRA " & _
                                           "FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_APAGAR ON " & _
                                           "dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO " & _
                                           "WHERE dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_ENTRADA_COMPRA = " & lbl_Cod.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, Ultimo_Titulo_Gerado)
                    ' The same string variable holds each SQL text in turn and is cleared after
                    ' each query.
                    Ultimo_Titulo_Gerado = String.Empty

                    If .RecordCount > 0 Then
                        MsgBox("Atenção! Impossível Deletar. Titulo já Baixado pelo Financeiro.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    Else  'Pergunta se existe GNRE Amarrada a Nota
                        ' The recordset is reused. With no paid payables it is reopened on the
                        ' GNRE link, so the RecordCount test below refers to the GNRE query.
                        If .State = 1 Then .Close()

                        Ultimo_Titulo_Gerado = "SELECT CD_GNRE FROM dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE WHERE CD_ENTRADA = " & lbl_Cod.Text
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, Ultimo_Titulo_Gerado)
                        Ultimo_Titulo_Gerado = String.Empty
                    End If

                    Dim Codigo_Gnre As String = ""

                    If .RecordCount > 0 Then
                        ' Only the first linked GNRE row is used. Codigo_Gnre stays "" when there
                        ' is none, which makes the later IsNumeric test skip the GNRE cleanup.
                        Codigo_Gnre = .Fields("CD_GNRE").Value

                        If .State = 1 Then .Close()

                        ' Second block: payables generated for that GNRE that already have
                        ' write-offs also stop the deletion.
                        Ultimo_Titulo_Gerado = "SELECT dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO, " & _
                                               "dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_ENTRADA_COMPRA " & _
                                               "FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_APAGAR ON " & _
                                               "dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO " & _
                                               "WHERE dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_GNRE = " & Codigo_Gnre
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, Ultimo_Titulo_Gerado)
                        Ultimo_Titulo_Gerado = String.Empty

                        If .RecordCount > 0 Then
                            MsgBox("Atenção! Impossível Deletar. Titulo possui [ GNRE ] já Baixado pelo Financeiro.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        End If
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem NF Outras Vinculada."
                    Application.DoEvents()

                    'Verifica se Existe NF Outras Vinculado
                    Dim Codigo_NFOutras As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NOTA", "TBL_NOTAS_EMITIDAS", "CD_NOTA_ENTRADA_IMPORTADA = " & lbl_Cod.Text, "", "")

                    If Codigo_NFOutras <> "" Then
                        ' Only a numeric, nonzero note code blocks the deletion, so a code of "0"
                        ' lets it continue.
                        If IsNumeric(Codigo_NFOutras) And Codigo_NFOutras <> 0 Then
                            'Existe NF Outras Vinculado ao Lançamento Atual!
                            'Impossível Excluir.
                            Call MsgBox("Existe NF Outras Vinculado ao Lançamento Atual!" & vbNewLine &
                                        "Impossível Excluir." & vbNewLine &
                                        "Lançamento NF Outras Nr.: " & Codigo_NFOutras, vbExclamation + vbOKOnly, My.Application.Info.Title)
                            Exit Sub
                        End If
                    End If

                    Call Procedures.Loading_Inicia(False)

                    Dim Tb_Parcelas As New Recordset
                    With Tb_Parcelas

                        .ActiveConnection = cnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        If .State = 1 Then .Close()

                        ' Each payable generated by this entry is removed with its installments
                        ' first, then its header row, so no installment is left without its
                        ' payable.
                        Ultimo_Titulo_Gerado = "SELECT CD_LANCAMENTO FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_ENTRADA_COMPRA = " & lbl_Cod.Text
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Parcelas, Ultimo_Titulo_Gerado)
                        Ultimo_Titulo_Gerado = String.Empty

                        'Apaga As Parcelas dos Titulos Gerados nas PS
                        If .RecordCount > 0 Then
                            While Not .EOF
                                Call Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO", .Fields("CD_LANCAMENTO").Value)
                                cnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value)

                                .MoveNext()
                            End While
                        End If

                        ' GNRE payables are removed the same way, but only when a GNRE code was
                        ' found above.
                        If IsNumeric(Codigo_Gnre) Then
                            If .State = 1 Then .Close()
                            Ultimo_Titulo_Gerado = "SELECT CD_LANCAMENTO FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_GNRE = " & Codigo_Gnre
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Parcelas, Ultimo_Titulo_Gerado)
                            Ultimo_Titulo_Gerado = String.Empty

                            If .RecordCount > 0 Then
                                While Not .EOF
                                    Call Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO", .Fields("CD_LANCAMENTO").Value)

                                    cnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value)

                                    .MoveNext()
                                End While
                            End If
                        End If

                        'Apaga a Conferencia da Nota
                        If .State = 1 Then .Close()

                        ' Conference items are deleted before their conference header, one
                        ' conference at a time.
                        Ultimo_Titulo_Gerado = "SELECT CD_CONFERENCIA FROM dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA WHERE CD_ENTRADA = " & lbl_Cod.Text
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Parcelas, Ultimo_Titulo_Gerado)
                        Ultimo_Titulo_Gerado = String.Empty

                        If .RecordCount > 0 Then
                            While Not .EOF
                                Call Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", "CD_CONFERENCIA", .Fields("CD_CONFERENCIA").Value)

                                cnBanco.Execute("DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA WHERE CD_CONFERENCIA = " & .Fields("CD_CONFERENCIA").Value)

                                .MoveNext()
                            End While
                        End If

                        'Verifica se os itens da NF possui Ordem de Compra e atualiza o status da Ordem de Compra para Aberto ou Parcialmente Rececibido
                        _comprasServico.DesvincularOrdensCompra(CInt(txt_Codigo.Text))

                        ' The remaining tables keyed by this entry are cleared before the entry
                        ' header itself, which is deleted last.
                        Call Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE", "CD_ENTRADA", lbl_Cod.Text)
                        Call Deleta_RegTabela("TBL_COMPRAS_ORDEM_COMPRA_ITENS_NF_ENTRADA", "CD_LANCAMENTO_ENTRADA", lbl_Cod.Text)
                        Call Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "CD_ENTRADA", lbl_Cod.Text)
                        Call Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", "CD_ENTRADA", lbl_Cod.Text)
                        Call Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA", lbl_Cod.Text)
                        Call Deleta_RegTabela("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", "CD_ENTRADA_COMPRA", lbl_Cod.Text)
                        Call Deleta_RegTabela("TBL_NFE_MANIFESTO_DESTINATARIO", "CD_ENTRADA", lbl_Cod.Text)
                        Call Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO", "CD_ENTRADA", lbl_Cod.Text)

                        'Deletar Informações das Notas de Conhecimentos Vinculado a Nota de Entrada.
                        Call Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_NF_CONHECIMENTO", "CD_ENTRADA", lbl_Cod.Text)

                        'Apaga a Biblioteca de Documentos
                        Call Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" & Me.Name & "' AND CD_REFERENCIA = " & lbl_Cod.Text & ")")

                        'Apaga os Custos Envolvidos
                        Call Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ") AND (CD_ORIGEM = 1)")

                        'Apaga as Notas de Outras envolvidas
                        Call Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_OUTRAS_NF", "(CD_ENTRADA = " & lbl_Cod.Text & ")")

                        'Deleta qualquer lançamento Contábil, Caso Esteja integrado.
                        Call Deleta_Dados("TBL_CONTABIL_LANCAMENTOS_CTB", "CD_LANCAMENTO = " & lbl_Cod.Text & " AND CD_ORIGEM = 30")

                        'Apaga as Ordens de Compra Envolvidas
                        Call Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_ORDEM_COMPRA", "CD_NOTA_ENTRADA = " & lbl_Cod.Text)
                        ' A second pass on the same order link table matches by document number,
                        ' supplier and CD_NOTA_EMPRESARIAL. Val turns empty or non-numeric text
                        ' into 0, so an empty document number gives "CD_NOTA_ENTRADA = 0".
                        Call Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_ORDEM_COMPRA", "(CD_NOTA_ENTRADA = " & Val(txt_Documento.Text) & ") AND (CD_FORNECEDOR = " & Val(txt_Fornecedor.Text) & ") AND (CD_NOTA_EMPRESARIAL = " & lbl_Cod.Text & ")")

                        'Por último apaga a NE de Entrada.
                        Call Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA", "(CD_ENTRADA = " & lbl_Cod.Text & ")")

                        ' The inner recordset is closed and released before the outer one.
                        .Close()
                    End With
                    Tb_Parcelas = Nothing

                    .Close()
                End With
                Tb = Nothing
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Both paths, after a deletion or an abandoned registration, end by resetting the form
            ' with Novo(2).
            Call Novo(2)
            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region 'Métodos

End Class
