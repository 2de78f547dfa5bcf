' Maintains the withheld-tax settings that generate payables for one company, one item per row,
' through the form-level ADODB recordset TbFluxograma that Gravar and Localizar share. Gravar
' checks the required codes, then inserts or updates the row. It then hands the row's id to
' Localizar through Codigo_Pesquisado, and Localizar reloads the form from the SEL_ view, which
' adds descriptive DS_ columns. Carrega_Grid_Itens lists every item of the company taken from
' ed_Empresa. Whether lbl_ID holds a number decides between insert and update. Closing the form
' releases both shared recordsets.
Imports ADODB

Partial Public Class frm_Empresa_Configuracao_Imposto_Retido_CP
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Exits while the Save button is disabled, so a shortcut key cannot save when the form
            ' is not in an editable state.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Moves focus out of the control being edited before the fields are checked.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the slower work that follows.
            System.Windows.Forms.Application.DoEvents()

            ' Each of the three codes is checked, so empty or non-numeric text gets its own error
            ' mark; all three are marked before the form decides to stop.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código da Entidade é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Carteira.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider decides from the marks on the whole form; if any remain,
            ' nothing is written and Seta_Foco_Erro handles focus.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SQL As String

            With TbFluxograma
                ' State 1 is an open recordset and 0 a closed one; closing first makes sure the
                ' reopen below points at the row being saved.
                If .State = 1 Then .Close()
                If .State = 0 Then
                    ' A new record has a non-numeric lbl_ID, so the query becomes WHERE (CD_ID =
                    ' 0) and AddNew appends a row. The pessimistic dynamic cursor lets the row be
                    ' edited and written back in place.
                    SQL = String.Format("SELECT * FROM DBO.TBL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP WHERE (CD_ID = {0})", If(IsNumeric(lbl_ID.Text), lbl_ID.Text, 0))
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If
                ' CD_USUARIO is set only when the row is inserted, so it keeps the creator;
                ' CD_USUARIOAT below is overwritten on every save.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' The combo index is cast straight to the enum, so the combo's item order must
                ' match the enum values; the New instance is replaced at once.
                Dim tipoData As New TipoDataImpostoRetido
                tipoData = CType(cmbTipoData.SelectedIndex, TipoDataImpostoRetido)

                Dim calculoVencimento As New DataCalculoVencimento
                calculoVencimento = CType(cmbCalculoVencimento.SelectedIndex, DataCalculoVencimento)

                .Fields("CD_EMPRESA").Value = ed_Empresa.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = txt_Cliente.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                ' The raw SelectedIndex is stored, so the order of cmb_Tipo_Imposto items defines
                ' the stored codes, and Localizar maps them back the same way.
                .Fields("NR_TIPO_IMPOSTO_RETIDO").Value = cmb_Tipo_Imposto.SelectedIndex
                .Fields("NR_TIPO_DATA").Value = tipoData
                .Fields("NR_CALCULO_VENCIMENTO").Value = calculoVencimento

                ' The due day falls back to 1 when the box is empty or non-numeric.
                If IsNumeric(txt_NrDia_Vencimento.Text) Then
                    .Fields("NR_DIA_VENCIMENTO").Value = txt_NrDia_Vencimento.Text
                Else
                    .Fields("NR_DIA_VENCIMENTO").Value = 1
                End If

                ' Optional codes are stored as NULL when not numeric; on reload Localizar then
                ' skips them and leaves those boxes as they were.
                If IsNumeric(txt_Conta_CTB.Text) Then
                    .Fields("CD_CONTA_CONTABIL_BAIXA").Value = txt_Conta_CTB.Text
                Else
                    .Fields("CD_CONTA_CONTABIL_BAIXA").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Codigo_Imposto.Text) Then
                    .Fields("CD_IMPOSTO_RETIDO").Value = txt_Codigo_Imposto.Text
                Else
                    .Fields("CD_IMPOSTO_RETIDO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Variacao_Imposto.Text) Then
                    .Fields("NR_VARIACAO_IMPOSTO_RETIDO").Value = txt_Variacao_Imposto.Text
                Else
                    .Fields("NR_VARIACAO_IMPOSTO_RETIDO").Value = System.DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor rather than the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' A single Update writes either the new row or the edited one.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the new id is read from Busca_Identity on the table. Both branches
            ' set Codigo_Pesquisado before Localizar because Localizar reads it and then resets it
            ' to 0.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = CStr(Busca_Identity("TBL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP"))
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Call Localizar()
            Else
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Call Localizar()
            End If

            ' The grid is refreshed after the reload so it includes the row just saved.
            Call Carrega_Grid_Itens()


            ' When X_Novo_Registro_Item is set, the key for Cd_Novo is sent so a new item starts
            ' right after saving.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' CancelUpdate needs an open recordset positioned on a row, so it is called only when
            ' BOF and EOF are both false.
            If TbFluxograma.State = 1 AndAlso Not TbFluxograma.BOF AndAlso Not TbFluxograma.EOF Then TbFluxograma.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose id is in Codigo_Pesquisado; 0 means there is nothing to look up.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SQLPesquisa As String = ""

            With TbFluxograma

                If .State = 1 Then .Close()

                SQLPesquisa = "SELECT * FROM DBO.SEL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(SQLPesquisa, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Reset right after opening, so a later call without a new id stops at the guard
                ' above.
                Codigo_Pesquisado = 0
                SQLPesquisa = String.Empty

                ' When nothing is found, buttons go to state 4 and the loading display ends; the
                ' form keeps whatever it showed before.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each value is copied only when it is numeric or a date, so a NULL column leaves
                ' the control's current text unchanged.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = CStr(.Fields("CD_ID").Value)
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = CStr(.Fields("CD_ITEM").Value)
                End If

                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then
                    txt_Cliente.Text = CStr(.Fields("CD_ENTIDADE").Value)
                End If

                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                    txt_Carteira.Text = CStr(.Fields("CD_CARTEIRA").Value)
                End If

                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    txt_FrPagto.Text = CStr(.Fields("CD_FORMA_PAGAMENTO").Value)
                End If

                If IsNumeric(.Fields("CD_CONTA_CONTABIL_BAIXA").Value) Then
                    txt_Conta_CTB.Text = CStr(.Fields("CD_CONTA_CONTABIL_BAIXA").Value)
                End If

                If IsNumeric(.Fields("NR_TIPO_IMPOSTO_RETIDO").Value) Then
                    ' Restores the combo from the stored index, the reverse of the SelectedIndex
                    ' write in Gravar.
                    cmb_Tipo_Imposto.SelectedIndex = CInt(.Fields("NR_TIPO_IMPOSTO_RETIDO").Value)
                End If

                If IsNumeric(.Fields("NR_DIA_VENCIMENTO").Value) Then
                    txt_NrDia_Vencimento.Text = CStr(.Fields("NR_DIA_VENCIMENTO").Value)
                End If

                If IsNumeric(.Fields("CD_IMPOSTO_RETIDO").Value) Then
                    txt_Codigo_Imposto.Text = CStr(.Fields("CD_IMPOSTO_RETIDO").Value)
                End If

                If IsNumeric(.Fields("NR_VARIACAO_IMPOSTO_RETIDO").Value) Then
                    txt_Variacao_Imposto.Text = CStr(.Fields("NR_VARIACAO_IMPOSTO_RETIDO").Value)
                End If

                If IsNumeric(.Fields("NR_TIPO_DATA").Value) Then
                    cmbTipoData.SelectedIndex = CInt(.Fields("NR_TIPO_DATA").Value)
                End If

                If IsNumeric(.Fields("NR_CALCULO_VENCIMENTO").Value) Then
                    cmbCalculoVencimento.SelectedIndex = CInt(.Fields("NR_CALCULO_VENCIMENTO").Value)
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = CStr(.Fields("DT_CADASTRO").Value)
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = CStr(.Fields("DT_ATUALIZACAO").Value)
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Description labels come from the view's joined DS_ columns; a NULL leaves the
                ' label as it was.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Cliente.Text = CStr(.Fields("DS_ENTIDADE").Value)
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = CStr(.Fields("DS_CARTEIRA").Value)
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = CStr(.Fields("DS_FORMA_PAGAMENTO").Value)
                If Not IsDBNull(.Fields("DS_CONTA_CONTABIL_BAIXA").Value) Then lbl_Conta_CTB.Text = CStr(.Fields("DS_CONTA_CONTABIL_BAIXA").Value)

            End With

            ' The header company is refilled from frm_Empresa after every load.
            Call Carrega_Dados_Cabecalho()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the user's request for a new record: nothing happens while btn_Novo is
    ''' disabled. When btn_Editar is disabled, the user is asked whether to save first. Comando 2
    ''' also closes the shared recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If

                End If
            End If

            If Comando = 2 Then
                ' Closing it here means the next Gravar reopens it for the right row.
                If TbFluxograma.State = 1 Then TbFluxograma.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ' ed_Empresa feeds CD_EMPRESA in Gravar and the company filter in Carrega_Grid_Itens
            ' and Atualiza_Item.
            ed_Empresa.Text = frm_Empresa.lbl_Cod.Text
            lbl_Empresa.Text = frm_Empresa.txt_Empresa.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Grid_Itens()

        Try

            Dim SQL As String

            Dim ds As New DataSet
            Dim bs As New BindingSource

            ' CLng throws on an empty or non-numeric company code; the Catch below then reports
            ' the error.
            SQL = "SELECT * FROM DBO.SEL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP WHERE (CD_EMPRESA = " & CLng(ed_Empresa.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            ' Set_Data_Pesquisa fills ds under the table name that the DataMember below looks up.
            Call Set_Data_Pesquisa(SQL, ds, "SEL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP", 0)

            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP").TableName
            dgv_Detalhamento.DataSource = bs

            ' Linha_Atual restores the earlier selection; row 0 is deselected first. For example,
            ' Linha_Atual 3 leaves row 3 selected instead of row 0.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Call Loading_Fim(False)

            SQL = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Renumbers the company's CD_ITEM values to 1..n, keeping their ascending order.
    ''' </summary>
    Private Sub Atualiza_Item()

        Dim tbl As New Recordset

        Try

            Dim SQL As String

            With tbl

                .ActiveConnection = CnBanco
                ' A CursorLocation of 3 is a client-side cursor, which holds the rows read at open
                ' and gives RecordCount a real value.
                .CursorLocation = 3

                SQL = "SELECT * FROM DBO.TBL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP WHERE (CD_EMPRESA = " & CLng(ed_Empresa.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbl, SQL)

                SQL = String.Empty

                If .RecordCount <= 0 Then
                Else
                    Dim i As Integer = 1

                    .MoveFirst()
                    Do While Not .EOF

                        ' Each row is matched by its old item number. With items 1, 3 and 4, the
                        ' updates change 1 to 1, 3 to 2 and 4 to 3; the client cursor still
                        ' iterates over the original values.
                        CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP SET CD_ITEM = " & i & " WHERE (CD_EMPRESA = " & CLng(ed_Empresa.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        i += 1
                        .MoveNext()

                    Loop
                End If

                .Close()

            End With

            tbl = Nothing

        Catch ex As Exception
            ' On failure, the local recordset is closed before the error is reported.
            Fechar_Recordset(tbl)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub Alinha_Header()

        Try

            ' Centers the headers of three columns by name; each must exist in the bound data, or
            ' the Catch reports the error.
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_DIA_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_TIPO_IMPOSTO_RETIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Turns off automatic column creation, so later rebinding does not add columns for
            ' every field of the source.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Empresa_Configuracao_Imposto_Retido_CP_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Both shared recordsets are closed when open and released before Libera_Form runs.
            If TbFluxograma.State = 1 Then TbFluxograma.Close()
            TbFluxograma = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
