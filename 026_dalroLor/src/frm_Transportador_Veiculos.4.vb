' Loads one vehicle record into the form and resets the form for a new entry. Localizar takes the
' key in the shared Variaveis.Codigo_Pesquisado, reads that row from the SEL_ENTIDADES_VEICULOS
' view into the form-level recordset TbVeiculos, copies each column into its control, then calls
' Controla_Botoes(4). Novo can offer to save through Gravar, closes TbVeiculos when given 2, and
' calls Controla_Botoes(1). Both methods report progress on the main form's status bar and send
' any exception to Procedures.Trata_Erros. The caller must set Codigo_Pesquisado before Localizar
' runs, because Localizar clears it once the query is open.
Imports ADODB
Imports MRG.Controls.UI
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports nMivorio.TabOrder.Business

Partial Public Class frm_Transportador_Veiculos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from the recordset in two phases: first the editable fields, then the
    ''' description labels. If no row matches, the first field read on the empty recordset raises an
    ''' error, and the handler catches it.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A key of zero means no record was chosen, so the method leaves without touching any
            ' control.
            If Variaveis.Codigo_Pesquisado = 0 Then GoTo Fim_Rotina

            'Preencher a lista para validacao de UPPER automatico
            Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            Dim SQL As String = ""

            With TbVeiculos
                ' An ADODB Recordset cannot be opened while it is already open, so any earlier
                ' result is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' The numeric key is joined straight into the text. For example, 57 gives WHERE
                ' (CD_VEICULO = 57).
                SQL = "SELECT * FROM DBO.SEL_ENTIDADES_VEICULOS WHERE (" & "CD_VEICULO" & " = " & Variaveis.Codigo_Pesquisado & ")"

                ' The recordset stays open after this method returns. Novo(2) is what closes it.
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Clearing the key means a repeat call with no new search exits at the zero check.
                Variaveis.Codigo_Pesquisado = 0

                SQL = String.Empty

                ' Each column is copied only when it passes its numeric, date or non-null check. A
                ' column that fails keeps whatever text the control already had, because controls
                ' are not cleared first.
                If IsNumeric(.Fields("CD_VEICULO").Value) Then lbl_Cod.Text = .Fields("CD_VEICULO").Value
                If IsNumeric(.Fields("CD_VEICULO").Value) Then txt_Codigo.Text = .Fields("CD_VEICULO").Value
                If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                If IsNumeric(.Fields("CD_UF_PLACA").Value) Then txt_UFVeiculo.Text = .Fields("CD_UF_PLACA").Value
                If IsNumeric(.Fields("NR_QUILOMETRAGEM").Value) Then txt_Quilometragem.Text = .Fields("NR_QUILOMETRAGEM").Value
                If IsNumeric(.Fields("NR_PESO_BRUTO").Value) Then txt_NrPeso_Bruto.Text = .Fields("NR_PESO_BRUTO").Value
                If IsNumeric(.Fields("VL_TARA_VEICULO").Value) Then txt_TaraVeiculo.Text = .Fields("VL_TARA_VEICULO").Value
                ' The stored flag becomes the combo index, so a value of 1 selects the second
                ' entry.
                If Not IsDBNull(.Fields("X_SUGERIR_PESO_TARA_VEICULO").Value) Then cmb_SugerirTara.SelectedIndex = Convert.ToInt32(.Fields("X_SUGERIR_PESO_TARA_VEICULO").Value)
                If IsNumeric(.Fields("VL_AQUISICAO_VEICULO").Value) Then txt_Vl_Aquisicao.Text = .Fields("VL_AQUISICAO_VEICULO").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_VEICULO").Value) Then txt_Veiculo.Text = .Fields("DS_VEICULO").Value
                If Not IsDBNull(.Fields("NR_PLACA").Value) Then txt_Placa.Text = .Fields("NR_PLACA").Value
                If Not IsDBNull(.Fields("NR_ANTT").Value) Then txt_ANTT.Text = .Fields("NR_ANTT").Value
                If Not IsDBNull(.Fields("DS_MARCA_VEICULO").Value) Then txt_Marca.Text = .Fields("DS_MARCA_VEICULO").Value
                If Not IsDBNull(.Fields("DS_MOTORISTA").Value) Then txt_Motorista.Text = .Fields("DS_MOTORISTA").Value
                If Not IsDBNull(.Fields("NR_SERIE").Value) Then txt_NrSerie.Text = .Fields("NR_SERIE").Value
                If Not IsDBNull(.Fields("NR_CHASSI").Value) Then txt_Numero_Chassi.Text = .Fields("NR_CHASSI").Value
                If IsNumeric(.Fields("CD_UF_PLACA_REBOQUE").Value) Then txt_UFReboque.Text = .Fields("CD_UF_PLACA_REBOQUE").Value
                If Not IsDBNull(.Fields("NR_PLACA_REBOQUE").Value) Then txt_Placa_Reboque.Text = .Fields("NR_PLACA_REBOQUE").Value
                If Not IsDBNull(.Fields("NR_ANTT_REBOQUE").Value) Then txt_AnttReboque.Text = .Fields("NR_ANTT_REBOQUE").Value
                If IsNumeric(.Fields("CD_UF_PLACA_REBOQUE_EXTRA").Value) Then txt_UFReboque_Extra.Text = .Fields("CD_UF_PLACA_REBOQUE_EXTRA").Value
                If Not IsDBNull(.Fields("NR_PLACA_REBOQUE_EXTRA").Value) Then txt_Placa_Reboque_Extra.Text = .Fields("NR_PLACA_REBOQUE_EXTRA").Value
                If Not IsDBNull(.Fields("NR_ANTT_REBOQUE_EXTRA").Value) Then txt_AnttReboque_Extra.Text = .Fields("NR_ANTT_REBOQUE_EXTRA").Value
                If Not IsDBNull(.Fields("NR_ANO_FABRICACAO").Value) Then txt_Ano_Fabricacao.Text = .Fields("NR_ANO_FABRICACAO").Value
                If Not IsDBNull(.Fields("NR_ANO_MODELO").Value) Then txt_Ano_Modelo.Text = .Fields("NR_ANO_MODELO").Value
                If Not IsDBNull(.Fields("NR_RENAVAM").Value) Then txt_RENAVAM.Text = .Fields("NR_RENAVAM").Value
                If IsNumeric(.Fields("CD_PROPRIETARIO").Value) Then txt_Proprietario.Text = .Fields("CD_PROPRIETARIO").Value
                If IsNumeric(.Fields("CD_MODELO_VEICULO").Value) Then txt_Modelo.Text = .Fields("CD_MODELO_VEICULO").Value
                If Not IsDBNull(.Fields("DS_COMBUSTIVEL").Value) Then cmb_Combustivel.Text = .Fields("DS_COMBUSTIVEL").Value
                If Not IsDBNull(.Fields("NR_MOTOR").Value) Then txt_NrMotor.Text = .Fields("NR_MOTOR").Value
                If Not IsDBNull(.Fields("DS_POTENCIA").Value) Then txt_Potencia.Text = .Fields("DS_POTENCIA").Value
                If Not IsDBNull(.Fields("DS_CAMBIO").Value) Then txt_Cambio.Text = .Fields("DS_CAMBIO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_SAIDA").Value) Then txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO_SAIDA").Value
                ' The label takes the description column, but the check is on the code column. The
                ' same pattern is used for the management account below.
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_SAIDA").Value) Then lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                ' DBNull.ToString gives an empty string, so a null CPF is skipped. Mid is 1-based,
                ' so "12345678901" is shown as "123.456.789-01".
                If Not String.IsNullOrEmpty(.Fields("NR_CPF").Value.ToString()) Then txtCPF.Text = String.Format("{0}.{1}.{2}-{3}", Mid(.Fields("NR_CPF").Value.ToString(), 1, 3), Mid(.Fields("NR_CPF").Value.ToString(), 4, 3), Mid(.Fields("NR_CPF").Value.ToString(), 7, 3), Mid(.Fields("NR_CPF").Value.ToString(), 10, 2))
                If IsNumeric(.Fields("NR_RG").Value) Then txtRG.Text = .Fields("NR_RG").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_SAIDA").Value) Then txt_Conta_Gerencial.Text = .Fields("CD_CONTA_GERENCIAL_SAIDA").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_SAIDA").Value) Then lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                If IsNumeric(.Fields("CD_CIDADE").Value) Then txt_Cidade.Text = .Fields("CD_CIDADE").Value
                If IsNumeric(.Fields("CD_CIDADE_EMPLACAMENTO").Value) Then txt_Cidade_Emplacamento.Text = .Fields("CD_CIDADE_EMPLACAMENTO").Value

                ' These two columns have no null check. A null here raises an error, the catch
                ' handles it, and the labels after this point are never filled.
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                cmb_TipoHorimetro.SelectedIndex = .Fields("NR_TIPO_HORIMETRO").Value

                ' Second phase fills the read-only description labels that sit beside the code
                ' fields.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_TRANSPORTADOR").Value) Then lbl_Transportador.Text = .Fields("DS_TRANSPORTADOR").Value
                If Not IsDBNull(.Fields("DS_UF_PLACA").Value) Then lbl_UFVeiculo.Text = .Fields("DS_UF_PLACA").Value
                If Not IsDBNull(.Fields("DS_UF_PLACA_REBOQUE").Value) Then lbl_UFReboque.Text = .Fields("DS_UF_PLACA_REBOQUE").Value
                If Not IsDBNull(.Fields("DS_UF_PLACA_REBOQUE_EXTRA").Value) Then lbl_UFReboque_Extra.Text = .Fields("DS_UF_PLACA_REBOQUE_EXTRA").Value
                If Not IsDBNull(.Fields("DS_MODELO_VEICULO").Value) Then lbl_Modelo.Text = .Fields("DS_MODELO_VEICULO").Value
                If Not IsDBNull(.Fields("DS_PROPRIETARIO").Value) Then lbl_Proprietario.Text = .Fields("DS_PROPRIETARIO").Value
                ' City and state are joined for display, for example "Campinas / SP".
                If Not IsDBNull(.Fields("DS_CIDADE").Value) Then lbl_Cidade.Text = .Fields("DS_CIDADE").Value & " / " & .Fields("DS_UF").Value
                If Not IsDBNull(.Fields("DS_CIDADE_EMPLACAMENTO").Value) Then lbl_Cidade_Emplacamento.Text = .Fields("DS_CIDADE_EMPLACAMENTO").Value & " / " & .Fields("DS_UF_EMPLACAMENTO").Value

            End With

            ' Keeps the focused control's text in a shared variable for use elsewhere.
            If Me.ActiveControl IsNot Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text

            ' Sets the buttons to mode 4 only after a successful load. Error paths return before
            ' this call.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

            Exit Sub

' Target of the zero-key jump, so the early exit skips the button and status changes.
Fim_Rotina:

            Exit Sub

        Catch ex As Exception
            ' The message carries the current method's name, obtained by reflection, so the error
            ' log shows which routine failed.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the behaviour: 0 checks the button states and may prompt to save, 2 closes
    ''' the open recordset, and any value runs the reset below.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' With Novo disabled, a new entry is not allowed, so the status text is restored
                ' and the method stops.
                If Not btn_Novo.Enabled Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub
                ' When Editar is disabled, the user is asked whether to save, and Gravar(0) runs
                ' before the form resets.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing releases the row loaded by Localizar, so no stale record stays attached
                ' to the form.
                If TbVeiculos.State = ADODB.ObjectStateEnum.adStateOpen Then TbVeiculos.Close()
            End If

            'Preencher a lista para validacao de UPPER automatico
            Procedures.Type_Cast(Me)

            ' Mode 1 switches the buttons for entering a new record. It runs after the optional
            ' save, so that save happens before the reset.
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
