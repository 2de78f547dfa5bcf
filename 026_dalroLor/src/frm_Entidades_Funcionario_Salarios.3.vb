' Edits an employee's salary records through one ADO recordset, TbEntidades_Dependentes, which the
' form's methods share. Localizar opens that recordset on the row chosen in Codigo_Pesquisado and
' copies its columns into the controls. Gravar then writes the controls back either into that open
' row or into a new row added to an empty query, and reloads the saved row through Localizar. Novo
' clears the screen and, after a delete, closes the recordset so the next save adds a row.
' Carrega_Totais_Itens fills the grid from the ed_Entidade code and Atualiza_Item renumbers
' CD_ITEM, so ed_Entidade must hold the employee before either runs.
Partial Public Class frm_Entidades_Funcionario_Salarios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the salary record CD_ID = Codigo_Pesquisado into the screen, keeping its recordset open
    ''' for Gravar, as the dependants screen does with its own table.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Codigo_Pesquisado must be set by the caller first; a zero does nothing, but the
            ' Finally block still calls Loading_Fim.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim Comando As New ADODB.Command
            Comando.ActiveConnection = ConexaoBd.CnBanco
            Comando.CommandText = "SELECT * FROM DBO.TBL_ENTIDADES_FUNCIONARIOS_SALARIOS WHERE (CD_ID = ?)"
            Comando.Parameters.Append(Comando.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(Codigo_Pesquisado)))
            ' Cleared once the parameter has taken its value, so a second call without a new code
            ' exits at the zero check.
            Codigo_Pesquisado = 0

            With TbEntidades_Dependentes
                ' State 1 is adStateOpen; the previous row's recordset is closed so Open can reuse
                ' the same object.
                If .State = 1 Then .Close()
                ' A dynamic, pessimistically locked cursor keeps this row editable, and Gravar
                ' later assigns its fields and calls Update on the same recordset.
                .Open(Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                If .RecordCount > 0 Then
                    ' A DBNull column leaves the control's text unchanged instead of writing an
                    ' empty string.
                    Dim Ler = Sub(Campo As Control, Coluna As String)
                                  If Not IsDBNull(TbEntidades_Dependentes.Fields(Coluna).Value) Then Campo.Text = CStr(TbEntidades_Dependentes.Fields(Coluna).Value)
                              End Sub
                    Ler(lbl_ID, "CD_ID") : Ler(ed_Item, "CD_ITEM")
                    Ler(txt_Funcao, "CD_FUNCAO") : Ler(txt_Departamento, "CD_DEPARTAMENTO")
                    Ler(txt_DtAdmissao, "DT_ADMISSAO") : Ler(txt_DtDemissao, "DT_DEMISSAO") : Ler(txt_DtAlteracao, "DT_ALTERACAO")
                    Ler(txt_OBS, "DS_OBS") : Ler(txt_VlSalario, "VL_SALARIO") : Ler(txt_Emergencia, "DS_EMERGENCIA_AVISAR")
                    Ler(txt_Formacao_Academica, "DS_FORMACAO_ACADEMICA") : Ler(txt_OrgaoProfissional, "DS_ORGAOPROFISSIONAL")
                    Ler(txt_Registro_Nacional, "DS_REGISTRONACIONAL") : Ler(txt_Titulo_Eleitoral, "DS_TITULO_ELEITOR")
                    Ler(txt_Fator_RH, "DS_FATOR_RH") : Ler(txt_Tipo_Sanguineo, "DS_TIPO_SANGUINEO")
                    Ler(txt_PIS, "DS_PIS") : Ler(txt_Banco_PIS, "DS_BANCO_PIS")
                    Ler(txt_Zona, "DS_ZONA_ELEITORAL") : Ler(txt_Secao, "DS_SESSAO_ELEITORAL")
                    Ler(txt_CTPS, "DS_CTPS") : Ler(txt_Serie, "DS_SERIE") : Ler(txt_UF_TitEleitor, "CD_ESTADO")
                    Ler(txt_CargaHoraria, "NR_CARGA_HORARIA") : Ler(txt_Banco, "CD_BACEN")
                    Ler(txt_Agencia, "NR_AGENCIA") : Ler(txt_Conta, "NR_CONTA_CORRENTE")
                    ' Gravar stores SelectedIndex in this column, so a stored 1 reselects the
                    ' combo's second item.
                    If IsNumeric(.Fields("NR_TIPO_CONTA").Value) Then cmb_TipoConta.SelectedIndex = CInt(.Fields("NR_TIPO_CONTA").Value)
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
            End With

            ' Records the active control's text after loading, so the value held in txt_DescCampo
            ' is the loaded text rather than the text shown before.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' The grid is refreshed each time a record is shown, and Carrega_Totais_Itens
            ' reselects the Linha_Atual row.
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Call Loading_Fim(False)
        End Try
    End Sub

    ''' <summary>Clears the screen for a new record: 0 from the buttons (offers to save an edit), 2 after a delete (closes the recordset).</summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            ' From the buttons, a disabled Novo button stops everything, and a disabled Editar
            ' button means an edit is open, so the user may save it first.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            ' With the recordset closed, Gravar finds State 0 and opens an empty query, so the
            ' next save adds a row instead of writing into the deleted one.
            If Comando = 2 Then
                If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Lists the employee's salary records (SEL_ENTIDADES_FUNCIONARIOS_SALARIOS) in the grid, keeping the current row selected.</summary>
    Private Sub Carrega_Totais_Itens()
        Try
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            ' Val gives 0 for a blank or non-numeric ed_Entidade, so the query then asks for
            ' entity 0.
            dgv_Detalhamento.DataSource = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.SEL_ENTIDADES_FUNCIONARIOS_SALARIOS WHERE (CD_ENTIDADE = ?) ORDER BY CD_ITEM", CLng(Val(ed_Entidade.Text))))
            ' Only an index inside the grid is used: with 3 rows, Linha_Atual 2 selects the third
            ' row and 3 is ignored; 0 leaves the selection as the grid set it.
            If Linha_Atual > 0 AndAlso Linha_Atual < dgv_Detalhamento.Rows.Count Then
                ' Row 0 is deselected explicitly so only the Linha_Atual row stays selected.
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>After a delete, numbers the employee's remaining records 1, 2, 3... again (CD_ITEM).</summary>
    Private Sub Atualiza_Item()
        Try
            ' The ascending order matters: with distinct items 1, 3, 4 the loop sets 1→1, 3→2,
            ' 4→3, and each new number is never above the current one, so it never matches a row
            ' not yet renumbered.
            Dim Itens = Tabela_Recordset(Executar_Consulta("SELECT CD_ITEM FROM DBO.TBL_ENTIDADES_FUNCIONARIOS_SALARIOS WHERE (CD_ENTIDADE = ?) ORDER BY CD_ITEM", CLng(Val(ed_Entidade.Text))))
            Dim Item As Long = 1
            For Each Linha As DataRow In Itens.Rows
                ' Each row is located by its old CD_ITEM within the same entity and given the next
                ' counter value.
                Executar_Consulta("UPDATE DBO.TBL_ENTIDADES_FUNCIONARIOS_SALARIOS SET CD_ITEM = ? WHERE (CD_ENTIDADE = ?) AND (CD_ITEM = ?)", Item, CLng(Val(ed_Entidade.Text)), CLng(Linha("CD_ITEM")))
                Item += 1
            Next
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the form, then writes every control into the shared recordset, either as a new row
    ''' or into the row Localizar opened, and reloads the saved row.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab keystroke so focus leaves the control being typed in.
            SendKeys.Send("{TAB}")
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If IsNumeric(txt_Funcao.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Funcao, "Código da Função é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Departamento.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Código do Departamnto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsDate(txt_DtAdmissao.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtAdmissao, "Data de Admissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The check is passed the whole form, not only the three fields above, so any control
            ' already flagged on the provider also blocks the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim SQL_Texto As String = ""

            With TbEntidades_Dependentes
                '---- Consulta Vazia apenas para Trazer Estrutura da Tabela ----
                If .State = 0 Then
                    SQL_Texto = "SELECT * FROM DBO.TBL_ENTIDADES_FUNCIONARIOS_SALARIOS WHERE (CD_ID = 0)"

                    .Open(SQL_Texto, , 2, 2)
                    SQL_Texto = String.Empty
                End If

                ' A non-numeric lbl_ID means no record was loaded, so a row is added with the
                ' creating user and the next item number for this entity; otherwise the loaded row
                ' is edited in place.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_FUNCIONARIOS_SALARIOS", "CD_ENTIDADE = " & CLng(Val(ed_Entidade.Text)))
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text

                .Fields("CD_FUNCAO").Value = txt_Funcao.Text
                .Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text

                .Fields("DT_ADMISSAO").Value = txt_DtAdmissao.Text

                ' The two optional dates become NULL when their text is not a valid date, so a
                ' cleared field clears the column.
                If IsDate(txt_DtDemissao.Text) = True Then
                    .Fields("DT_DEMISSAO").Value = txt_DtDemissao.Text
                Else
                    .Fields("DT_DEMISSAO").Value = DBNull.Value
                End If
                If IsDate(txt_DtAlteracao.Text) = True Then
                    .Fields("DT_ALTERACAO").Value = txt_DtAlteracao.Text
                Else
                    .Fields("DT_ALTERACAO").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' A non-numeric salary makes CDbl throw, which sends control to the Catch block
                ' and its CancelUpdate.
                .Fields("VL_SALARIO").Value = CDbl(txt_VlSalario.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' A blank optional text field is skipped, so on an edit the column keeps its
                ' previous value rather than becoming NULL.
                If Trim(txt_Emergencia.Text) <> "" Then .Fields("DS_EMERGENCIA_AVISAR").Value = txt_Emergencia.Text


                If Trim(txt_Formacao_Academica.Text) <> "" Then .Fields("DS_FORMACAO_ACADEMICA").Value = txt_Formacao_Academica.Text
                If Trim(txt_OrgaoProfissional.Text) <> "" Then .Fields("DS_ORGAOPROFISSIONAL").Value = txt_OrgaoProfissional.Text
                If Trim(txt_Registro_Nacional.Text) <> "" Then .Fields("DS_REGISTRONACIONAL").Value = txt_Registro_Nacional.Text
                If Trim(txt_Titulo_Eleitoral.Text) <> "" Then .Fields("DS_TITULO_ELEITOR").Value = txt_Titulo_Eleitoral.Text
                If Trim(txt_Fator_RH.Text) <> "" Then .Fields("DS_FATOR_RH").Value = txt_Fator_RH.Text
                If Trim(txt_Tipo_Sanguineo.Text) <> "" Then .Fields("DS_TIPO_SANGUINEO").Value = txt_Tipo_Sanguineo.Text
                If Trim(txt_PIS.Text) <> "" Then .Fields("DS_PIS").Value = txt_PIS.Text
                If Trim(txt_Banco_PIS.Text) <> "" Then .Fields("DS_BANCO_PIS").Value = txt_Banco_PIS.Text
                If Trim(txt_Zona.Text) <> "" Then .Fields("DS_ZONA_ELEITORAL").Value = txt_Zona.Text
                If Trim(txt_Secao.Text) <> "" Then .Fields("DS_SESSAO_ELEITORAL").Value = txt_Secao.Text
                If Trim(txt_CTPS.Text) <> "" Then .Fields("DS_CTPS").Value = txt_CTPS.Text
                If Trim(txt_Serie.Text) <> "" Then .Fields("DS_SERIE").Value = txt_Serie.Text

                If Trim(txt_UF_TitEleitor.Text) <> "" Then .Fields("CD_ESTADO").Value = txt_UF_TitEleitor.Text

                ' CStr follows the current culture, so under a comma-decimal culture "8,5" becomes
                ' 8.5, then "8,5", then "8.5" after the replace.
                .Fields("NR_CARGA_HORARIA").Value = Replace(CStr(CDbl(txt_CargaHoraria.Text)), ",", ".")

                '---- DADOS BANCARIOS ----
                If Trim(txt_Banco.Text) <> "" Then .Fields("CD_BACEN").Value = txt_Banco.Text

                If Trim(txt_Agencia.Text) <> "" Then .Fields("NR_AGENCIA").Value = txt_Agencia.Text
                If Trim(txt_Conta.Text) <> "" Then .Fields("NR_CONTA_CORRENTE").Value = txt_Conta.Text
                ' SelectedIndex is -1 when no account type is chosen, and that value is stored as
                ' is.
                .Fields("NR_TIPO_CONTA").Value = cmb_TipoConta.SelectedIndex

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After Update the recordset holds the saved row, so its CD_ID gives the new key; both
            ' branches reload through Localizar, which reopens the recordset on that row.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = CStr(TbEntidades_Dependentes.Fields("CD_ID").Value)

                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            End If

            ' Localizar already refreshes the grid, so this reloads it a second time after the
            ' save.
            Carrega_Totais_Itens()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending field changes are discarded only when the recordset is open and on a row, so
            ' a failed save does not leave that row half-assigned.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Trata_Erros(ex.Message & (vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

End Class
