' Edits and saves one installment row of an order in table tb17_pedidos_parcelas, for an order
' form named in frm_Chamou_Parcelas ("frm_Pedidos", "frm_Pedidos_Rapido" or "frm_Pedidos_Balcao").
' Gravar validates the screen, inserts or updates the row through the shared ADO recordset
' TbPedidosParcelas, and, when a saved row was already loaded, asks Atualiza_Valor_Parcelas to
' reconcile the order's installments. It then stores the saved id in Codigo_Pesquisado and calls
' Localizar, which reopens the recordset on that id and order number and copies the columns back
' into the controls. Localizar also records the loaded value in Vl_Parcela_Localizada, which the
' next Gravar passes on as the value before editing.
Partial Public Class frm_Pedidos_Parcelas
    Inherits System.Windows.Forms.Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum tipo_Botao As Byte
        ''' <summary>
        ''' The only member; Localizar passes it after a load and after a search that finds nothing.
        ''' </summary>
        b_Inicio = 4
    End Enum

    'Objeto ADO

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim Sql As String

            ' Gravar does nothing while the save button is disabled, so it only runs in a state
            ' where the buttons allow saving.
            If Me.btn_Salvar.Enabled = False Then Exit Sub

            SendKeys.Send(Tab_Close) 'Fecha o calendário

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "GRAVANDO"
            Application.DoEvents()

            ' The value and due-date checks only mark the control and go on; the marks are
            ' gathered by the Verifica_ErrorProvider check further down, which stops the save.
            If txt_VlParcela.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlParcela, "Campo não pode ser zero ou em branco")
            End If

            If Not IsDate(txt_DtVencimento.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtVencimento, "Informe uma data válida")
            End If

            If IsDate(ed_DtEmissao.Text) Then
                If Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) = False Then Exit Sub
            End If

            ' The due date must not precede the issue date on whichever order form opened this
            ' one, e.g. due 05/03 against issued 10/03 is refused; an unknown caller name skips
            ' the check.
            If frm_Chamou_Parcelas = "frm_Pedidos" Then
                If IsDate(txt_DtVencimento.Text) Then
                    If CDate(txt_DtVencimento.Text) < CDate(frm_Pedidos.txt_DtEmissao.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtVencimento, "Data de vencimento menor que data de emissão")
                        Exit Sub
                    End If
                End If
            End If

            If frm_Chamou_Parcelas = "frm_Pedidos_Rapido" Then
                If IsDate(txt_DtVencimento.Text) Then
                    If CDate(txt_DtVencimento.Text) < CDate(frm_Pedidos_Rapido.txt_DtEmissao.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtVencimento, "Data de vencimento menor que data de emissão")
                        Exit Sub
                    End If
                End If
            End If

            If frm_Chamou_Parcelas = "frm_Pedidos_Balcao" Then
                If IsDate(txt_DtVencimento.Text) Then
                    If CDate(txt_DtVencimento.Text) < CDate(frm_Pedidos_Balcao.txt_DtEmissao.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtVencimento, "Data de vencimento menor que data de emissão")
                        Exit Sub
                    End If
                End If
            End If

            ' A non-numeric minimum is replaced by "0,01", written with a comma decimal separator,
            ' so CDbl below can convert it.
            If IsNumeric(Vl_Minimo_Parcela) = False Then
                Vl_Minimo_Parcela = "0,01"
            End If

            frm_Principal.st_Status.Text = "VERIFICANDO VALOR MÍNIMO DAS PARCELAS"
            Application.DoEvents()

            ' E.g. with a minimum of 50,00 an installment of 30,00 shows the message and nothing
            ' is written.
            If CDbl(txt_VlParcela.Text) < CDbl(Vl_Minimo_Parcela) Then
                MsgBox("O valor mínimo de uma parcela é : " & Format(CDbl(Vl_Minimo_Parcela), "#,##0.00"), vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Dim Resposta As MsgBoxResult

                Resposta = MsgBox("Alguns campos obrigatórios estão em branco." & vbCrLf & vbCrLf & _
                                  "Por favor, observe os campos marcados com o ícone ao lado.", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "GRAVANDO"
            Application.DoEvents()

            'Definir a carga dos dados 
            Call Loading_Inicia(False)

            'Carrega o Objeto ADO 
            With TbPedidosParcelas
                ' A filter on id 0 is used only to get an open updatable cursor over the table's
                ' columns when none is open yet, so AddNew below has a recordset to work on.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Sql = "SELECT * from tb17_pedidos_parcelas where id_pedidos_parcelas = 0"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' No numeric installment number means a new row; otherwise the fields below
                ' overwrite the current row that Localizar left in the recordset.
                If IsNumeric(Me.ed_NrParcela.Text) = False Then
                    .AddNew()

                    If frm_Chamou_Parcelas = "frm_Pedidos" Then
                        ' The next item number is scoped to the order id shown in the calling
                        ' form's lbl_Cod.
                        Me.ed_NrParcela.Text = Busca_MaxItem("nr_tb17_item", "tb17_pedidos_parcelas", "id_tb17_pedidos = " & frm_Pedidos.lbl_Cod.Text)
                    End If

                    If frm_Chamou_Parcelas = "frm_Pedidos_Rapido" Then
                        Me.ed_NrParcela.Text = Busca_MaxItem("nr_tb17_item", "tb17_pedidos_parcelas", "id_tb17_pedidos = " & frm_Pedidos_Rapido.lbl_Cod.Text)
                    End If

                    If frm_Chamou_Parcelas = "frm_Pedidos_Balcao" Then
                        Me.ed_NrParcela.Text = Busca_MaxItem("nr_tb17_item", "tb17_pedidos_parcelas", "id_tb17_pedidos = " & frm_Pedidos_Balcao.lbl_Cod.Text)
                    End If

                    .Fields("nr_tb17_item").Value = ed_NrParcela.Text
                    ' The creating user is set only on insert, while id_tb03_usuarios_aut below is
                    ' rewritten on every save.
                    .Fields("id_tb03_usuarios").Value = Codigo_Usuario
                End If

                .Fields("nr_tb17_pedido").Value = ed_Pedido.Text
                .Fields("id_tb03_usuarios_aut").Value = Codigo_Usuario
                .Fields("dt_tb17_vencto").Value = txt_DtVencimento.Text
                .Fields("nr_tb17_item").Value = ed_NrParcela.Text
                .Fields("vl_tb17_duplicata").Value = CDbl(txt_VlParcela.Text)
                .Fields("vl_tb17_duplicata_moeda").Value = CDbl(txt_VlParcela_Moeda.Text)
                ' A blank or non-numeric portfolio is stored as NULL instead of failing the
                ' numeric conversion.
                If IsNumeric(txt_Carteira.Text) = True Then
                    .Fields("id_tb28_pedidos_carteiras").Value = txt_Carteira.Text
                Else
                    .Fields("id_tb28_pedidos_carteiras").Value = System.DBNull.Value
                End If
                ' The update timestamp comes from Busca_DataHora_Servidor, not the local clock.
                .Fields("dt_tb17_bloqueio").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            ' The reconciliation runs only when lbl_ID holds an id, i.e. when an existing row was
            ' loaded, and receives the order total, the payment form and the value held before
            ' this edit.
            Select Case frm_Chamou_Parcelas
                Case "frm_Pedidos"
                    If IsNumeric(lbl_ID.Text) = True Then
                        Atualiza_Valor_Parcelas(Me, ed_Pedido.Text, ed_NrParcela.Text, frm_Pedidos.ed_VlTotalNF.Text, Vl_Parcela_Localizada, dgv_Detalhamento, st_Status, False, frm_Pedidos.txt_FrPagto.Text)
                    End If
                Case "frm_Pedidos_Rapido"
                    If IsNumeric(lbl_ID.Text) = True Then
                        Atualiza_Valor_Parcelas(Me, ed_Pedido.Text, ed_NrParcela.Text, frm_Pedidos_Rapido.ed_VlTotalNF.Text, Vl_Parcela_Localizada, dgv_Detalhamento, st_Status, False, frm_Pedidos_Rapido.txt_FrPagto.Text)
                    End If
                Case "frm_Pedidos_Balcao"
                    If IsNumeric(lbl_ID.Text) = True Then
                        Atualiza_Valor_Parcelas(Me, ed_Pedido.Text, ed_NrParcela.Text, frm_Pedidos_Balcao.ed_VlTotalNF.Text, Vl_Parcela_Localizada, dgv_Detalhamento, st_Status, False, frm_Pedidos_Balcao.txt_FrPagto.Text)
                    End If
            End Select

            frm_Principal.st_Status.Text = "PREPARANDO PARA LOCALIZAR O REGISTRO"

            'Carrega a parcela gravada 
            Codigo_Pesquisado = TbPedidosParcelas.Fields("id_pedidos_parcelas").Value
            Call Localizar()

            Call Carrega_Totais_Parcelas()

            ' Sends Alt plus the configured new-record key when the X_Novo_Registro_Item flag asks
            ' for a blank entry after saving.
            If X_Novo_Registro_Item = True Then SendKeys.Send("%{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            st_Status.Text = "LIBERADO"

        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open (state 1) and positioned
            ' on a row, so the next save starts clean.
            If TbPedidosParcelas.State = 1 AndAlso Not TbPedidosParcelas.BOF AndAlso Not TbPedidosParcelas.EOF Then TbPedidosParcelas.CancelUpdate()
            Trata_Erros(ex.Message & Chr(13) & Chr(13) & "Procedure: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub Localizar()
        Try
            Dim Sql As String

            ' Zero means no row was chosen, so the controls are left as they are.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "LOCALIZANDO PARCELAS DO PEDIDO"
            Application.DoEvents()

            'Definir a carga dos dados
            Call Loading_Inicia(False)

            'Carrega o Objeto ADO 
            With TbPedidosParcelas
                ' The recordset is closed so it can be reopened with the new filter.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' Filtering on both the row id and the order number keeps an id from another order
                ' from loading; CLng throws on a non-numeric order field, which the Catch reports.
                Sql = "SELECT * from tb17_pedidos_parcelas where id_pedidos_parcelas = " & Codigo_Pesquisado & " and nr_tb17_pedido = " & CLng(ed_Pedido.Text) & _
                      " order by id_pedidos_parcelas"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Cleared so a later call without a new choice exits at the zero check.
                Codigo_Pesquisado = Nothing
                Sql = String.Empty

                ' With no match the buttons go to the record-shown state and loading is ended
                ' here, before returning.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(tipo_Botao.b_Inicio)

                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each column is copied only when it holds a number or date, so a NULL column
                ' leaves that control's previous text in place.
                If IsNumeric(.Fields("id_pedidos_parcelas").Value) = True Then lbl_ID.Text = .Fields("id_pedidos_parcelas").Value
                If IsNumeric(.Fields("id_tb28_pedidos_carteiras").Value) = True Then txt_Carteira.Text = .Fields("id_tb28_pedidos_carteiras").Value
                If IsNumeric(.Fields("nr_tb17_item").Value) = True Then ed_NrParcela.Text = .Fields("nr_tb17_item").Value
                If IsNumeric(.Fields("vl_tb17_duplicata").Value) = True Then txt_VlParcela.Text = .Fields("vl_tb17_duplicata").Value
                If IsNumeric(.Fields("vl_tb17_duplicata_moeda").Value) = True Then txt_VlParcela_Moeda.Text = .Fields("vl_tb17_duplicata_moeda").Value
                If IsDate(.Fields("dt_tb17_vencto").Value) = True Then txt_DtVencimento.Text = .Fields("dt_tb17_vencto").Value
                If IsDate(.Fields("dt_tb17_cadastro").Value) = True Then lbl_DtCadastro.Text = .Fields("dt_tb17_cadastro").Value
                If IsDate(.Fields("dt_tb17_bloqueio").Value) = True Then lbl_DtAtualizacao.Text = .Fields("dt_tb17_bloqueio").Value

            End With

            ' Kept as the value before editing; Gravar hands it to Atualiza_Valor_Parcelas after
            ' the next save.
            Vl_Parcela_Localizada = txt_VlParcela.Text
            ' Keeps the calendar picker in step with the loaded due date.
            dtp_Vencimento.Value = CDate(txt_DtVencimento.Text)

            st_Status.Text = "DETALHAMENTO PARCELA"
            Application.DoEvents()

            With TbPedidosParcelas

                ' The user and portfolio labels show the raw ids stored in the row, and are
                ' skipped when the column is NULL.
                If Not IsDBNull(.Fields("id_tb03_usuarios").Value) Then
                    lbl_Usuario.Text = .Fields("id_tb03_usuarios").Value
                End If

                If Not IsDBNull(.Fields("id_tb03_usuarios_aut").Value) Then
                    lbl_UsuarioAt.Text = .Fields("id_tb03_usuarios_aut").Value
                End If

                If Not IsDBNull(.Fields("id_tb28_pedidos_carteiras").Value) Then
                    lbl_Carteira.Text = .Fields("id_tb28_pedidos_carteiras").Value
                End If

            End With

            ' Totals are recalculated after each load so they match the row just shown.
            Call Carrega_Totais_Parcelas()
            Call Controla_Botoes(tipo_Botao.b_Inicio)
            frm_Principal.st_Status.Text = "LIBERADO"

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(13) & "Procedure: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try


    End Sub

End Class
