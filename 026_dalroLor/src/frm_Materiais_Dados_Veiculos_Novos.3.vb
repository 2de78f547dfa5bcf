' Edits, cancels, deletes and saves the new-vehicle data attached to the material whose code is
' shown in lbl_Cod, keeping that data in one row of TBL_MATERIAIS_VEICULOS_NOVOS per material.
' Alterar blocks editing when the material already appears on an NF-e with return status 100 or
' 101, unless a global flag allows it, and then switches the buttons into edit mode. Gravar marks
' empty or invalid fields through the ErrorProvider on frm_Principal, writes the row through the
' Tb_DadosAdicionais recordset, and then reloads it. Cancelar and Gravar both reload by setting
' Variaveis.Codigo_Pesquisado before calling Localizar, so that value must be set first. Each
' method sends its errors to Procedures.Trata_Erros together with its own method name.
Partial Public Class frm_Materiais_Dados_Veiculos_Novos
    Inherits System.Windows.Forms.Form

    Private Sub Alterar()
        Try
            ' The invoice check runs only when the permission flag is False; when it is True, the
            ' code goes straight to the button check below.
            If Variaveis.X_Permite_Alterar_Veiculos_Novos = False Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF-e Emitida."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim CodLanFat As String = ""
                Dim RsFat As New ADODB.Recordset
                Dim Sql As String = ""

                With RsFat
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count instead of
                    ' -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Val and then CLng turn the label into a whole number, so "123" gives 123 and
                    ' text without leading digits gives 0. TOP 1 with DESC returns the newest
                    ' launch code among the items whose NF-e return status is 100 or 101.
                    Sql = "SELECT TOP 1 CD_LANCAMENTO FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE CD_MATERIAL = " & CLng(Val(lbl_Cod.Text)) & " AND (CD_STATUS_NFE_RETORNO = 100 OR CD_STATUS_NFE_RETORNO = 101) ORDER BY CD_LANCAMENTO DESC"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsFat, Sql)

                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' CodLanFat stays an empty string when no invoice item matches.
                        CodLanFat = .Fields("CD_LANCAMENTO").Value
                    End If

                    .Close()
                End With

                RsFat = Nothing

                ' IsNumeric("") is False, so editing goes ahead when nothing was found. A found
                ' launch code stops the edit and is shown to the user.
                If IsNumeric(CodLanFat) = True Then
                    MsgBox("EXISTE NOTA FISCAL EMITIDA PARA PARA O PRODUTO ATUAL!" & vbNewLine & "IMPOSSÍVEL FAZER ALTERAÇÕES." & vbNewLine & "Cód. Lançamento de Venda: " & CodLanFat, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

            End If

            ' Even after the invoice check passes, nothing changes while the edit button is
            ' disabled.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Codigo_Marca.Enabled = True Then txt_Codigo_Marca.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A numeric code means a stored record is on screen, so cancelling reloads it through
            ' Localizar. Otherwise the form is passed to Type_Cast and the buttons are reset with
            ' mode 1.
            If IsNumeric(lbl_Cod.Text) = True Then
                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Call Procedures.Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' Deleting is ignored while the delete button is disabled.
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                ' Answering No leaves the method before any data is touched.
                If MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & lbl_Material.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Procedures.Loading_Inicia(False)
                ' Removes every row for this material from TBL_MATERIAIS_VEICULOS_NOVOS. Without a
                ' numeric code, the branch below only asks whether to abandon the entry.
                Call Procedures.Deleta_Dados("TBL_MATERIAIS_VEICULOS_NOVOS", "(CD_MATERIAL = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Both branches end here unless the user answered No, and Novo(2) resets the form.
            Novo(2)
            If txt_Codigo_Marca.Enabled = True Then txt_Codigo_Marca.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sending TAB moves focus off the control being typed in, so it loses focus before
            ' Formata_Campos runs and the checks below read the fields.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' Each failed check only attaches an error icon through Provider_Erro and does not
            ' exit. The decision to stop is made later by Verifica_ErrorProvider.
            If IsNumeric(txt_NrAno_Fabricacao.Text) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrAno_Fabricacao, "Ano de Fabricação é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_NrAno_Modelo_Fabricacao.Text) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrAno_Modelo_Fabricacao, "Ano do Modelo de Fabricação é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_NrCapacidade_Lotacao.Text) = False Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrCapacidade_Lotacao, "Capacidade de Lotação é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Trim(txt_NrCor.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrCor, "Código da Cor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Cor.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cor, "Descrição é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Serie.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Trim(txt_NrChassi.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrChassi, "Número do Chassi é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Trim(txt_NrMotor.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrMotor, "Número do Motor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Distancia_Eixos.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Distancia_Eixos, "Distância entre Eixos é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Tipo_Pintura.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pintura, "Tipo de Pintura é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' A code of 0 stops the save with its own message before the pending field errors are
            ' reported.
            If lbl_Cod.Text <= 0 Then
                MsgBox("Nenhum Material foi Selecionado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            Else
                ' When any control still carries an error, focus moves to it and nothing is
                ' written.
                If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Call Procedures.Loading_Inicia(False)

            With Tb_DadosAdicionais
                Dim Sql As String = ""

                ' When the recordset is closed, it is opened dynamic and pessimistic on a filter
                ' for material 0, ready for AddNew. When it is already open, it is reused as it
                ' is, and its current row is the one overwritten.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Sql = "SELECT * FROM DBO.TBL_MATERIAIS_VEICULOS_NOVOS WHERE (CD_MATERIAL = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, ADODB.CommandTypeEnum.adCmdUnspecified)
                    Sql = String.Empty
                End If

                ' When no row exists for Cod_Material, AddNew creates one and records the creating
                ' user. Every save, new or existing, stamps CD_USUARIOAT.
                If Funcoes.Busca_Count("TBL_MATERIAIS_VEICULOS_NOVOS", "CD_MATERIAL = " & Cod_Material) <= 0 Then
                    .AddNew()
                    Tb_DadosAdicionais.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                End If

                Tb_DadosAdicionais.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                Tb_DadosAdicionais.Fields("CD_MATERIAL").Value = lbl_Cod.Text
                ' Combo items carry a code prefix. Mid(text, 1, 1) keeps the first character and
                ' Mid(text, 1, 2) keeps the first two, so an item starting "02" saves "02".
                Tb_DadosAdicionais.Fields("NR_TIPO_OPERACAO").Value = Mid(cmb_Tipo_Operacao.Text, 1, 1)
                Tb_DadosAdicionais.Fields("DS_CHASSI").Value = txt_NrChassi.Text
                ' A non-numeric colour code is stored as 0 instead of raising an error. The brand
                ' code and seating capacity below work the same way.
                If IsNumeric(txt_NrCor.Text) Then
                    Tb_DadosAdicionais.Fields("NR_COR").Value = txt_NrCor.Text
                Else
                    Tb_DadosAdicionais.Fields("NR_COR").Value = 0
                End If
                Tb_DadosAdicionais.Fields("DS_COR").Value = txt_Cor.Text
                ' These numeric fields are not checked above. CDbl raises an exception on empty or
                ' non-numeric text, which sends the save to the Catch block.
                Tb_DadosAdicionais.Fields("NR_POTENCIA").Value = CDbl(txt_NrPotencia_Motor.Text)
                Tb_DadosAdicionais.Fields("NR_CILINDRADAS").Value = CDbl(txt_NrCilindradas.Text)
                Tb_DadosAdicionais.Fields("NR_PESO_LIQUIDO").Value = CDbl(txt_NrPeso_Liquido.Text)
                Tb_DadosAdicionais.Fields("NR_PESO_BRUTO").Value = CDbl(txt_NrPeso_Bruto.Text)
                Tb_DadosAdicionais.Fields("NR_SERIE").Value = txt_Serie.Text
                Tb_DadosAdicionais.Fields("NR_TIPO_COMBUSTIVEL").Value = Mid(cmb_Tipo_Combustivel.Text, 1, 2)
                Tb_DadosAdicionais.Fields("NR_MOTOR").Value = txt_NrMotor.Text
                Tb_DadosAdicionais.Fields("NR_CAPACIDADE_TRACAO").Value = CDbl(txt_NrCapacidade_Tracao.Text)
                Tb_DadosAdicionais.Fields("NR_DISTANCIA_EIXOS").Value = txt_Distancia_Eixos.Text
                Tb_DadosAdicionais.Fields("NR_ANO_MODELO").Value = txt_NrAno_Modelo_Fabricacao.Text
                Tb_DadosAdicionais.Fields("NR_ANO_FABRICACAO").Value = txt_NrAno_Fabricacao.Text
                Tb_DadosAdicionais.Fields("NR_TIPO_PINTURA").Value = txt_Tipo_Pintura.Text
                Tb_DadosAdicionais.Fields("NR_TIPO_VEICULO").Value = Mid(cmb_Tipo_Veiculo.Text, 1, 2)
                Tb_DadosAdicionais.Fields("NR_ESPECIE_VEICULO").Value = Mid(cmb_Especie_Veiculo.Text, 1, 1)
                Tb_DadosAdicionais.Fields("NR_CONDICAO_CHASSI").Value = Mid(cmb_Condicao_Chassi.Text, 1, 1)
                Tb_DadosAdicionais.Fields("NR_CONDICAO_VEICULO").Value = Mid(cmb_Condicao_Veiculo.Text, 1, 1)
                If IsNumeric(txt_Codigo_Marca.Text) Then
                    Tb_DadosAdicionais.Fields("NR_CODIGO_MARCA").Value = txt_Codigo_Marca.Text
                Else
                    Tb_DadosAdicionais.Fields("NR_CODIGO_MARCA").Value = 0
                End If

                Tb_DadosAdicionais.Fields("NR_CODIGO_COR").Value = Mid(cmb_Codigo_Cor.Text, 1, 2)
                If IsNumeric(txt_NrCapacidade_Lotacao.Text) Then
                    Tb_DadosAdicionais.Fields("NR_CAPACIDADE_LOTACAO").Value = CDbl(txt_NrCapacidade_Lotacao.Text)
                Else
                    Tb_DadosAdicionais.Fields("NR_CAPACIDADE_LOTACAO").Value = 0
                End If

                Tb_DadosAdicionais.Fields("DS_RESTRICAO").Value = Mid(cmb_Restricoes.Text, 1, 1)

                ' The update time comes from the server through Busca_DataHora_Servidor(1), not
                ' from the local clock.
                Tb_DadosAdicionais.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(1)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloads the saved record, so the screen shows what the database now holds.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' CancelUpdate runs only when the recordset is open and positioned on a row. It
            ' discards the partly assigned field values so the next save does not inherit them.
            If Tb_DadosAdicionais.State <> ADODB.ObjectStateEnum.adStateClosed AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
