' Validates and saves a branch's additional settings from this form into the
' TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS table through the recordset Tb_DadosAdicionais. Gravar
' first flags invalid inputs on frm_Principal's shared ErrorProvider and stops if any flag remains
' or no branch code is loaded. It then copies every control into the current recordset row, adding
' a row only when none exists for the branch, and calls Localizar to reload. Progress is shown in
' frm_Principal's status bar. Any exception cancels pending field edits and is passed to
' Trata_Erros.
Partial Public Class frm_Filial_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)

        Try
            ' A disabled save button means saving is not allowed, so the whole routine becomes a
            ' no-op.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' The queued Tab keystroke moves focus off the current control, and the DoEvents below
            ' processes it, so that control's leave handling runs before any field is read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            Formata_Campos()

            ' These numeric checks only set an error and do not clear one; Verifica_ErrorProvider
            ' below is what acts on them.
            If Not IsNumeric(txt_LimitePF.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_LimitePF, "Valor do Limite PF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_LimitePJ.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_LimitePJ, "Valor do Limite PJ é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Index 1 of the CT-e FTP combo makes the address mandatory; with any other index,
            ' including -1 when nothing is selected, a stale error on the address is cleared.
            If cmb_Grava_CTE_FTP.SelectedIndex = 1 Then
                If Trim(txt_Endereco_CTE.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_CTE, "Endereço FTP - Gravar Arquivos CT-e é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_CTE, "", ErrorIconAlignment.MiddleLeft)

                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_CTE, "", ErrorIconAlignment.MiddleLeft)
            End If

            If cmb_Grava_NFE_FTP.SelectedIndex = 1 Then
                If Trim(txt_Endereco_NFE.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_NFE, "Endereço FTP - Gravar Arquivos NF-e é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_NFE, "", ErrorIconAlignment.MiddleLeft)

                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_NFE, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' With either FTP combo at index 1, both the FTP user and password become mandatory;
            ' otherwise both errors are cleared.
            If cmb_Grava_NFE_FTP.SelectedIndex = 1 Or cmb_Grava_CTE_FTP.SelectedIndex = 1 Then
                If Trim(txt_Senha.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "Senha FTP - Gravar Arquivos FTP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "", ErrorIconAlignment.MiddleLeft)
                End If

                If Trim(txt_Usuario.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "Nome Usuário FTP - Gravar Arquivos FTP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' The description is required when its box is enabled or the Group IX combo is at
            ' index 1. Whitespace-only text counts as empty.
            If (txt_Grupo_Outros.Enabled Or cmb_Grupo_IX.SelectedIndex = 1) AndAlso Trim(txt_Grupo_Outros.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Outros, "Descrição do Grupo IX é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error left on the shared ErrorProvider, whether set above or earlier, blocks the
            ' save and sends focus back through Seta_Foco_Erro.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The label text is converted to a number implicitly for this comparison, so zero or a
            ' negative code aborts the save. Non-numeric text raises an exception and ends in the
            ' Catch block.
            If lbl_Cod.Text <= 0 Then
                MsgBox("Nenhuma Filial foi Selecionada.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With Tb_DadosAdicionais

                Dim sql As String = ""

                ' State 0 is a closed recordset. It is then opened editable, with cursor type 2
                ' and lock type 2, on the filter CD_FILIAL = 0.
                If .State = 0 Then

                    sql = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS WHERE (CD_FILIAL = 0)"
                    .Open(sql, , 2, 2)
                    sql = String.Empty

                End If

                ' A new row is added only when no row exists for Cod_Filial. In that case
                ' CD_USUARIO records who created it, while CD_USUARIOAT is set on every save.
                ' Otherwise the assignments below overwrite the recordset's current row.
                If Busca_Count("TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & Cod_Filial) <= 0 Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_FILIAL").Value = lbl_Cod.Text '1
                ' CDbl is safe here only because both limits already passed IsNumeric above.
                .Fields("VL_MINIMO_PEDIDO_PJ").Value = CDbl(txt_LimitePJ.Text) '2
                .Fields("VL_MINIMO_PEDIDO_PF").Value = CDbl(txt_LimitePF.Text) '2

                ' Combos are stored as their SelectedIndex, not their text. For example, the
                ' second item is saved as 1, and an empty selection as -1.
                .Fields("X_GRAVA_XML_CTE_FTP").Value = cmb_Grava_CTE_FTP.SelectedIndex '3
                .Fields("X_GRAVA_XML_NFE_FTP").Value = cmb_Grava_NFE_FTP.SelectedIndex '4
                .Fields("X_ENDERECO_FTP_NFE_CNPJ").Value = cmb_Pasta_FTP_NFE_CNPJ.SelectedIndex '5
                .Fields("NR_NOME_ARQUIVOS").Value = cmb_Nome_Arquivos.SelectedIndex '6
                .Fields("X_INTEGRAR_AGCO").Value = cmbIntegracaoAgco.SelectedIndex '5

                ' Each optional text follows the same rule: blank or whitespace-only becomes NULL,
                ' and anything else is stored untrimmed. For example, "  " is saved as NULL and "
                ' ftp " as " ftp ".
                If Trim(txt_Endereco_Demais_Arquivos.Text) <> "" Then '7
                    .Fields("DS_ENDERECO_FTP_DEMAIS_ARQUIVOS").Value = txt_Endereco_Demais_Arquivos.Text
                Else
                    .Fields("DS_ENDERECO_FTP_DEMAIS_ARQUIVOS").Value = DBNull.Value
                End If

                If Trim(txt_Endereco_CTE.Text) <> "" Then '8
                    .Fields("DS_ENDERECO_FTP_CTE").Value = txt_Endereco_CTE.Text
                Else
                    .Fields("DS_ENDERECO_FTP_CTE").Value = DBNull.Value
                End If

                If Trim(txt_Endereco_NFE.Text) <> "" Then '9
                    .Fields("DS_ENDERECO_FTP_NFE").Value = txt_Endereco_NFE.Text
                Else
                    .Fields("DS_ENDERECO_FTP_NFE").Value = DBNull.Value
                End If

                If Trim(txt_Usuario.Text) <> "" Then '10
                    .Fields("DS_USUARIO_FTP").Value = txt_Usuario.Text
                Else
                    .Fields("DS_USUARIO_FTP").Value = DBNull.Value
                End If

                If Trim(txt_Senha.Text) <> "" Then '11
                    .Fields("DS_SENHA_FTP").Value = txt_Senha.Text
                Else
                    .Fields("DS_SENHA_FTP").Value = DBNull.Value
                End If

                If Trim(txt_Endereco_Entrega_Embalagem.Text) <> "" Then '12
                    .Fields("DS_ENDERECO_ENTREGA_EMBALAGEM").Value = txt_Endereco_Entrega_Embalagem.Text
                Else
                    .Fields("DS_ENDERECO_ENTREGA_EMBALAGEM").Value = DBNull.Value
                End If

                If Trim(txt_Database_SKC.Text) <> "" Then '13
                    .Fields("DS_BANCO_DADOS_SKC").Value = txt_Database_SKC.Text
                Else
                    .Fields("DS_BANCO_DADOS_SKC").Value = DBNull.Value
                End If

                If Trim(txt_Senha_SKC.Text) <> "" Then '14
                    .Fields("DS_SENHA_SKC").Value = txt_Senha_SKC.Text
                Else
                    .Fields("DS_SENHA_SKC").Value = DBNull.Value
                End If

                If Trim(txt_Usuario_SKC.Text) <> "" Then '15
                    .Fields("DS_USUARIO_SKC").Value = txt_Usuario_SKC.Text
                Else
                    .Fields("DS_USUARIO_SKC").Value = DBNull.Value
                End If

                If Trim(txt_Porta_SKC.Text) <> "" Then '16
                    .Fields("NR_PORTA_SKC").Value = txt_Porta_SKC.Text
                Else
                    .Fields("NR_PORTA_SKC").Value = DBNull.Value
                End If

                If Trim(txt_Endereco_Servidor_SKC.Text) <> "" Then '17
                    .Fields("DS_ENDERECO_SERVIDOR_SKC").Value = txt_Endereco_Servidor_SKC.Text
                Else
                    .Fields("DS_ENDERECO_SERVIDOR_SKC").Value = DBNull.Value
                End If

                ' Unlike the group flags below, the principal group is stored as the combo's
                ' visible text.
                .Fields("DS_GRUPO_PRINCIPAL_MAPAS_PF").Value = cmb_Grupo_Principal.Text '17

                .Fields("X_GRUPO_I_MAPAS_PF").Value = cmb_Grupo_I.SelectedIndex  '18
                .Fields("X_GRUPO_II_MAPAS_PF").Value = cmb_Grupo_II.SelectedIndex  '19
                .Fields("X_GRUPO_III_MAPAS_PF").Value = cmb_Grupo_III.SelectedIndex  '20
                .Fields("X_GRUPO_IV_MAPAS_PF").Value = cmb_Grupo_IV.SelectedIndex  '21
                .Fields("X_GRUPO_V_MAPAS_PF").Value = cmb_Grupo_V.SelectedIndex  '22
                .Fields("X_GRUPO_VI_MAPAS_PF").Value = cmb_Grupo_VI.SelectedIndex  '23
                .Fields("X_GRUPO_VII_MAPAS_PF").Value = cmb_Grupo_VII.SelectedIndex  '24
                .Fields("X_GRUPO_VIII_MAPAS_PF").Value = cmb_Grupo_VIII.SelectedIndex  '25
                .Fields("X_GRUPO_IX_MAPAS_PF").Value = cmb_Grupo_IX.SelectedIndex  '26

                ' Both stock parameters are stored as the combo text, so any conversion to the
                ' numeric column happens at assignment.
                .Fields("NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO").Value = cmb_Media_Meses_Estoque_Minimo.Text
                .Fields("NR_INDICE_CALCULAR_ESTOQUE_MAXIMO").Value = cmb_Indice_Calcular_Estoque_Maximo.Text

                ' A responsible code that is not numeric, such as an empty box, is saved as NULL
                ' rather than rejected.
                If IsNumeric(txt_RespMapas_PF.Text) Then
                    .Fields("CD_RESPONSAVEL_MAPAS_PF").Value = txt_RespMapas_PF.Text  '27
                Else
                    .Fields("CD_RESPONSAVEL_MAPAS_PF").Value = DBNull.Value  '27
                End If

                If Trim(txt_Grupo_Outros.Text) <> "" Then '28
                    .Fields("DS_GRUPO_IX_MAPAS_PF").Value = txt_Grupo_Outros.Text
                Else
                    .Fields("DS_GRUPO_IX_MAPAS_PF").Value = DBNull.Value
                End If

                If Trim(txt_NrCLF.Text) <> "" Then '29
                    .Fields("NR_LICENCA_MAPAS_PF").Value = txt_NrCLF.Text
                Else
                    .Fields("NR_LICENCA_MAPAS_PF").Value = DBNull.Value
                End If

                ' The update timestamp is refreshed on every save, for inserts and edits alike.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)

                If Trim(txt_DtInicialBasf.Text) <> "" Then
                    ' CDate on an unparseable date throws, which routes to the Catch block and
                    ' discards the whole pending edit.
                    .Fields("DT_INICIAL_BASF").Value = CDate(txt_DtInicialBasf.Text)  '2
                Else
                    .Fields("DT_INICIAL_BASF").Value = DBNull.Value  '2
                End If

                ' Nothing reaches the table until this Update. Every field assignment above stays
                ' pending in the recordset until then.
                .Update()

            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' The saved branch code is stored in Codigo_Pesquisado before Localizar runs, so the
            ' reload that follows has it available.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' CancelUpdate is attempted only when the recordset is open (State 1) and positioned
            ' on a row. This discards the pending AddNew or field changes so a later save does not
            ' start from a half-edited row.
            If Tb_DadosAdicionais.State = 1 AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()
            ' The method name is appended so the error report identifies where the failure
            ' occurred.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

End Class
