' Generates service orders from the contracts ticked in the dgv_Nota grid, alongside a few smaller
' handlers of the same contract maintenance form. The generate handler validates the payment
' fields and asks for confirmation. It then stores the ticked contract numbers in a per-user work
' table and reads them back grouped, so each distinct contract is handled in one pass. For each
' contract it opens its own transaction, inserts the order header, its fixed and variable service
' lines and, when the billing setting asks for it, its equipment lines, then commits and records
' MD5 data. Status-bar text plus DoEvents keep the user informed, and the Finally block ends the
' loading indicator and hands every recordset to Fechar_Recordset whichever path was taken.
Imports ADODB

Partial Public Class frm_Contratos_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns without touching the database when validation fails or the user answers No. Later, a
    ''' False from Transacao_Iniciar or Transacao_Finalizar ends the handler mid-loop, and contracts
    ''' committed in earlier iterations keep their orders.
    ''' </summary>
    Private Sub btn_Gerar_Ordem_Servico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Gerar_Ordem_Servico.Click
        ' Declared before Try and initialised to Nothing, so the Finally block can pass each one
        ' to Fechar_Recordset even when an exception occurs before it is opened.
        Dim rsOS_Contratos As Recordset = Nothing
        Dim rsValorFixo As ADODB.RecordsetClass = Nothing
        Dim rsValorVariavel As ADODB.RecordsetClass = Nothing
        Dim rsOS_Equipamentos As ADODB.RecordsetClass = Nothing
        ' Set right after Loading_Inicia and cleared after Loading_Fim, so Finally ends the
        ' loading indicator only when it is still showing, for instance after an early Exit Sub
        ' inside the loop or an exception.
        Dim blnLoading As Boolean = False
        Try
            '----> Validações .NET
            '------------------------------------------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the work that follows runs on the UI
            ' thread.
            Application.DoEvents()


            ' Or evaluates both tests, and both fields are flagged together whenever either one is
            ' not numeric. The CInt calls on these two fields further down rely on this check.
            If Not IsNumeric(txt_FrPagto.Text) Or Not IsNumeric(txt_Carteira.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Rst As New Recordset
            Dim SQL As String = ""

            Dim CD_CONTRATO As String = String.Empty
            Dim ovOrdemServico As Long
            ' Line counter within one order. It is set to 1 per contract and shared by fixed and
            ' variable services, so their CD_ITEM values continue: 2 fixed and 3 variable services
            ' become items 1 to 5.
            Dim ovItemOrdemServico As Long

            ' Despite its name, it collects the generated order numbers, each preceded by a space,
            ' for the final success message.
            Dim Erros As String = String.Empty

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            '----> Confirma a Geração das Ordens de Serviço
            '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If MsgBox("Confirma Geração da Ordem de Serviço? " & _
                      "Serão geradas Ordens de Serviço agrupadas pelo CONTRATO selecionado, indiferente " & _
                      "da quantidade de serviços selecionados", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                ' Answering No, which is the default button because of vbDefaultButton2, leaves
                ' the database untouched.
                Exit Sub
            End If


            '========================================================================================================================================================
            'GRAVAR ORDEM DE SERVIÇO
            '========================================================================================================================================================

            '--------> Recupera as Configurações do Módulo de Ordem de Serviço
            '----------------------------------------------------------------------------------------------------------------------------------------
            Dim stStatusOS As String = ""
            Dim stStatusSituacao As String = ""
            Dim rsConfOS As New DataSet
            ' Only the first row of the first table is read. With no table or no rows both status
            ' values stay empty and are handled later: a non-numeric status becomes 1 and an empty
            ' situation becomes NULL.
            rsConfOS = Get_Configuracoes_OS()

            If rsConfOS.Tables.Count > 0 Then
                If rsConfOS.Tables(0).Rows.Count > 0 Then
                    stStatusOS = rsConfOS.Tables(0).Rows(0)("CD_STATUS_PADRAO").ToString
                    stStatusSituacao = rsConfOS.Tables(0).Rows(0)("CD_STATUS_SITUACAO").ToString
                End If
            End If
            '----------------------------------------------------------------------------------------------------------------------------------------

            '----> Recupera configuração se utiliza equipamentos da nota de entrada
            '-------------------------------------------------------------------------------------------------------------------------------------------------------
            Dim X_GERAR_EQUIPAMENTOS_ORDEM_SERVICO_CONTRATO As Boolean = False
            Dim rsConf As New DataSet
            rsConf = Get_Configuracoes_Faturamento()
            If rsConf.Tables.Count > 0 Then
                If rsConf.Tables(0).Rows.Count > 0 Then
                    ' The flag stays False when the billing settings return nothing. A column
                    ' value that CBool cannot convert raises an exception that reaches the Catch
                    ' block before the work table is touched.
                    X_GERAR_EQUIPAMENTOS_ORDEM_SERVICO_CONTRATO = CBool(rsConf.Tables(0).Rows(0)("X_GERAR_EQUIPAMENTOS_ORDEM_SERVICO_CONTRATO").ToString)
                End If
            End If
            '-------------------------------------------------------------------------------------------------------------------------------------------------------

            '----> Limpa o controle de Ordens de Serviço.
            '-------------------------------------------------------------------------------------------------------------------------------------------------------
            CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_OS WHERE CD_USUARIO = " & Codigo_Usuario)

            '----> Grava os Contratos selecionados.
            '-------------------------------------------------------------------------------------------------------------------------------------------------------
            For i As Integer = 0 To dgv_Nota.RowCount - 1

                ' By this point the user's earlier rows in TMP_CONTRATOS_OS have been deleted, so
                ' the table holds only this click's selection. A DBNull check box is skipped, and
                ' only a value equal to True adds the row's contract.
                If Not IsDBNull(dgv_Nota.Rows(i).Cells("X_ATUALIZAR").Value) Then
                    If dgv_Nota.Rows(i).Cells("X_ATUALIZAR").Value = True Then
                        CD_CONTRATO = dgv_Nota.Rows(i).Cells("CD_CONTRATO").Value
                        ' A contract ticked on several rows is inserted several times; the GROUP
                        ' BY in the read-back query collapses those duplicates into one order.
                        CnBanco.Execute(" INSERT INTO DBO.TMP_CONTRATOS_OS (CD_USUARIO,             NR_CONTRATO) VALUES                       (" & Codigo_Usuario & ", " & _
                                        CD_CONTRATO & ")")
                    End If
                End If

            Next i

            '----> Pesquisa os Contratos vinculados a OS.
            '------------------------------------------------------------------------------------------
            rsOS_Contratos = New Recordset
            With rsOS_Contratos
                .ActiveConnection = CnBanco
                ' A client-side cursor gives RecordCount a real count, which the If below relies
                ' on; every recordset opened later uses the same setting for its own count test.
                .CursorLocation = CursorLocationEnum.adUseClient
                SQL = "SELECT NR_CONTRATO FROM DBO.TMP_CONTRATOS_OS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY NR_CONTRATO"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            End With
            SQL = String.Empty
            Erros = String.Empty


            '----> Inicializa o loading
            '---------------------------------------------------------------------------------------------------------
            Loading_Inicia(False)
            blnLoading = True

            '----> Caso tenha contratos na base, vai iterar os mesmos
            '------------------------------------------------------------------------------------------------------------------------------------------------------
            If rsOS_Contratos.RecordCount > 0 Then
                While Not rsOS_Contratos.EOF

                    '----> Recebe os datos conforme contrato
                    CD_CONTRATO = rsOS_Contratos("NR_CONTRATO").Value

                    ' Each contract runs in its own transaction started here and committed by
                    ' Transacao_Finalizar, so a failure on a later contract does not undo orders
                    ' already committed for earlier ones.
                    If Not Transacao_Iniciar(Me) Then Exit Sub
                    '======================================================================================

                    '----> Grava a OS - Cabeçalho
                    '------------------------------------------------------------------------------------------------------------------------
                    If Not IsNumeric(stStatusOS) Then
                        ' Fallback status used when the configured default is empty or not
                        ' numeric, because the value is concatenated unquoted into the INSERT.
                        stStatusOS = "1"
                    End If


                    frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS."
                    Application.DoEvents()

                    Dim cmdOrdemServico As New ADODB.Command
                    cmdOrdemServico.ActiveConnection = CnBanco
                    cmdOrdemServico.CommandType = CommandTypeEnum.adCmdText
                    ' The header is copied from SEL_CONTRATOS_GESTAO for this contract: company,
                    ' branch, customer code and name, notes and contract come from the view, while
                    ' user, status, situation and the fixed VL_COTACAO of 1 come from here.
                    ' Equipment columns stay NULL. The DATEADD/DATEDIFF pair strips the time, so
                    ' DT_EMISSAO and DT_LANCAMENTO hold today at midnight while DT_CADASTRO and
                    ' DT_ATUALIZACAO keep the full GETDATE().
                    cmdOrdemServico.CommandText = ("INSERT INTO DBO.TBL_ORDEM_SERVICO(CD_EMPRESA, CD_FILIAL, " & _
                                                     "    CD_USUARIO,              CD_USUARIOAT,           CD_STATUS,                 CD_STATUS_SITUACAO,                                                      " & _
                                                     "CD_EQUIPAMENTO, DS_EQUIPAMENTO, DT_CADASTRO, DT_ATUALIZACAO, CD_CLIENTE,      CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,      " & _
                                                     "DT_EMISSAO,                                 DT_LANCAMENTO,                              DS_CLIENTE,  DS_OBS, CD_CONTRATO, VL_COTACAO)" & _
                                                     "SELECT							   CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & " , " & Codigo_Usuario & ", " & stStatusOS & ", " & _
                                                     IIf(Trim(stStatusSituacao) <> "", stStatusSituacao, "NULL") & ",     NULL,          NULL,          GETDATE(),   GETDATE(),      CD_ENTIDADE, ?, " & _
                                                     "?, DATEADD(dd, 0, DATEDIFF(dd, 0, GETDATE())), DATEADD(dd, 0, DATEDIFF(dd, 0, GETDATE())), DS_ENTIDADE, DS_OBS, CD_CONTRATO,      1 " & _
                                                     "        FROM DBO.SEL_CONTRATOS_GESTAO WHERE CD_CONTRATO = " & CD_CONTRATO)
                    ' The two ? placeholders are positional, so carteira must be appended before
                    ' forma de pagamento to match CD_CARTEIRA and CD_FORMA_PAGAMENTO in the column
                    ' list; both CInt calls depend on the IsNumeric check at the start.
                    cmdOrdemServico.Parameters.Append(cmdOrdemServico.CreateParameter("CD_CARTEIRA", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , CInt(txt_Carteira.Text)))
                    cmdOrdemServico.Parameters.Append(cmdOrdemServico.CreateParameter("CD_FORMA_PAGAMENTO", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , CInt(txt_FrPagto.Text)))
                    ' The new order number is read by Busca_Identity right after this insert and
                    ' before any other insert, and it becomes CD_ORDEM for every line written
                    ' below.
                    cmdOrdemServico.Execute()

                    '----> Obtem o código IDENTITY gerado
                    '--------------------------------------------------------------------------------------------------
                    ovOrdemServico = Busca_Identity("TBL_ORDEM_SERVICO")
                    ''----------------------------------------------------------------------------------------------------

                    ''----> Grava MD5 da tabela
                    ''-------------------------------------------------------------------------------------------------------------------------------------------
                    Call GravarMD5(String.Format("CD_ORDEM = {0}", ovOrdemServico), "TBL_ORDEM_SERVICO", "")
                    '-------------------------------------------------------------------------------------------------------------------------------------------

                    frm_Principal.st_Status.Text = "Aguarde Gerando Itens da OS."
                    Application.DoEvents()

                    '----> Pesquisa Código da entidade da filial logada.
                    '---------------------------------------------------------------------------------------------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código da Entidade da Filial."
                    Application.DoEvents()


                    ' The branch's entity code is written as CD_TECNICO on every service line of
                    ' this order; it is looked up once per contract and concatenated unquoted.
                    Dim stCD_ENTIDADE_FILIAL As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

                    ovItemOrdemServico = 1
                    '=============================================================================================================
                    rsValorFixo = New ADODB.RecordsetClass
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valores Fixos."
                    Application.DoEvents()

                    With rsValorFixo
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' VL_TOTAL is computed in the query as quantity times VL_VALOR, which is
                        ' renamed VL_UNITARIO so the fixed and variable inserts read the same
                        ' field names; CD_SERVICO > 0 keeps rows without a service code out.
                        SQL = "SELECT CD_SERVICO, DS_SERVICO, DS_OBS, NR_QUANTIDADE, VL_VALOR AS VL_UNITARIO, NR_QUANTIDADE *  VL_VALOR AS VL_TOTAL FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE CD_SERVICO > 0 AND CD_CONTRATO = " & CD_CONTRATO
                        .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    End With
                    SQL = String.Empty


                    If rsValorFixo.RecordCount > 0 Then
                        While Not rsValorFixo.EOF

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços da OS - Fixos"
                            Application.DoEvents()

                            ' Text fields have each single quote doubled so they fit inside a SQL
                            ' string literal, and DBNull notes become NULL. Numbers go through
                            ' CDbl and have comma replaced by dot, because the number-to-string
                            ' conversion follows the current culture: under a comma decimal
                            ' separator 12.5 would read 12,5 and split the VALUES list, so it is
                            ' written back as 12.5.
                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS(    CD_ORDEM,            CD_USUARIO,             CD_USUARIOAT,            CD_ITEM,           CD_SERVICO,                           DS_SERVICO,                           DS_OBS,                                                                                 DT_CADASTRO, DT_ATUALIZACAO,      NR_QUANTIDADE,                                                   VL_UNITARIO,                                                   VL_TOTAL,                                                   CD_TECNICO)VALUES " & _
                                            "						           (" & ovOrdemServico & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & ovItemOrdemServico & ", " & rsValorFixo.Fields("CD_SERVICO").Value & ", '" & Replace(rsValorFixo.Fields("DS_SERVICO").Value & "", "'", "''") & "', " & _
                                                           IIf(IsDBNull(rsValorFixo.Fields("DS_OBS").Value), "NULL", "'" & Replace(rsValorFixo.Fields("DS_OBS").Value & "", "'", "''") & "'") & ", GETDATE(),    GETDATE(),      " & _
                                                           Replace(CDbl(rsValorFixo.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & _
                                                           Replace(CDbl(rsValorFixo.Fields("VL_UNITARIO").Value), ",", ".") & ", " & _
                                                           Replace(CDbl(rsValorFixo.Fields("VL_TOTAL").Value), ",", ".") & ", " & _
                                                           stCD_ENTIDADE_FILIAL & ")")



                            ' Not reset before the variable services, so their items continue
                            ' after the fixed ones.
                            ovItemOrdemServico = ovItemOrdemServico + 1
                            rsValorFixo.MoveNext()
                        End While
                    End If

                    ' Closed and set to Nothing here, so on the normal path Finally finds nothing
                    ' open for this recordset.
                    rsValorFixo.Close()
                    rsValorFixo = Nothing

                    '=============================================================================================================
                    rsValorVariavel = New ADODB.RecordsetClass
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valores Variáveis."
                    Application.DoEvents()

                    With rsValorVariavel
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Variable values are matched on CD_CONTRATO_VINCULADO rather than
                        ' CD_CONTRATO, and VL_TOTAL is quantity times VL_UNITARIO.
                        SQL = "SELECT CD_SERVICO, DS_SERVICO, DS_OBS, NR_QUANTIDADE, VL_UNITARIO, NR_QUANTIDADE *  VL_UNITARIO AS VL_TOTAL FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE CD_SERVICO > 0 AND CD_CONTRATO_VINCULADO = " & CD_CONTRATO
                        .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    End With
                    SQL = String.Empty


                    If rsValorVariavel.RecordCount > 0 Then
                        While Not rsValorVariavel.EOF

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços da OS - Variáveis"
                            Application.DoEvents()

                            ' Same statement layout as the fixed-value insert, so both kinds of
                            ' line land in TBL_ORDEM_SERVICO_SERVICOS with one continuous CD_ITEM
                            ' sequence.
                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS(    CD_ORDEM,            CD_USUARIO,             CD_USUARIOAT,            CD_ITEM,           CD_SERVICO,                           DS_SERVICO,                          DS_OBS,                                                                                  DT_CADASTRO, DT_ATUALIZACAO,      NR_QUANTIDADE,                                                   VL_UNITARIO,                                                   VL_TOTAL,                                                   CD_TECNICO)VALUES " & _
                                            "						           (" & ovOrdemServico & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & ovItemOrdemServico & ", " & rsValorVariavel.Fields("CD_SERVICO").Value & ", '" & Replace(rsValorVariavel.Fields("DS_SERVICO").Value & "", "'", "''") & "', " & _
                                                           IIf(IsDBNull(rsValorVariavel.Fields("DS_OBS").Value), "NULL", "'" & Replace(rsValorVariavel.Fields("DS_OBS").Value & "", "'", "''") & "'") & ", GETDATE(),    GETDATE(),      " & _
                                                           Replace(CDbl(rsValorVariavel.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & _
                                                           Replace(CDbl(rsValorVariavel.Fields("VL_UNITARIO").Value), ",", ".") & ", " & _
                                                           Replace(CDbl(rsValorVariavel.Fields("VL_TOTAL").Value), ",", ".") & ", " & _
                                                           stCD_ENTIDADE_FILIAL & ")")



                            ovItemOrdemServico = ovItemOrdemServico + 1
                            rsValorVariavel.MoveNext()
                        End While
                    End If

                    rsValorVariavel.Close()
                    rsValorVariavel = Nothing

                    '=============================================================================================================

                    If X_GERAR_EQUIPAMENTOS_ORDEM_SERVICO_CONTRATO Then

                        rsOS_Equipamentos = New ADODB.RecordsetClass
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valores Variáveis."
                        Application.DoEvents()

                        With rsOS_Equipamentos
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            ' Equipment rows come from the contract's equipment table; their
                            ' CD_ITEM is read but the inserted item number comes from the local
                            ' counter.
                            SQL = "SELECT CD_ITEM, CD_EQUIPAMENTO, DS_EQUIPAMENTO, DS_OBS FROM DBO.TBL_CONTRATOS_GESTAO_EQUIPAMENTOS WHERE CD_CONTRATO = " & CD_CONTRATO
                            .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        End With
                        SQL = String.Empty


                        If rsOS_Equipamentos.RecordCount > 0 Then

                            ' Restarts at 1 because equipment lines go to their own table with
                            ' separate numbering: 5 service lines and 2 equipment lines give
                            ' service items 1 to 5 and equipment items 1 to 2.
                            ovItemOrdemServico = 1

                            While Not rsOS_Equipamentos.EOF

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços da OS - Variáveis"
                                Application.DoEvents()

                                ' Unlike service lines, no quantity or value is written here, only
                                ' the equipment code, description and notes.
                                CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS(    CD_ORDEM,             CD_USUARIO,             CD_USUARIOAT,           CD_ITEM,           CD_EQUIPAMENTO,                           DS_EQUIPAMENTO,                          DS_OBS,                                                                                  DT_CADASTRO, DT_ATUALIZACAO)VALUES " & _
                                                "						               (" & ovOrdemServico & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & ovItemOrdemServico & ", " & rsOS_Equipamentos.Fields("CD_EQUIPAMENTO").Value & ", '" & Replace(rsOS_Equipamentos.Fields("DS_EQUIPAMENTO").Value & "", "'", "''") & "', " & _
                                                               IIf(IsDBNull(rsOS_Equipamentos.Fields("DS_OBS").Value), "NULL", "'" & Replace(rsOS_Equipamentos.Fields("DS_OBS").Value & "", "'", "''") & "'") & ", GETDATE(),   GETDATE())")

                                ovItemOrdemServico = ovItemOrdemServico + 1
                                rsOS_Equipamentos.MoveNext()
                            End While

                        End If

                        rsOS_Equipamentos.Close()
                        rsOS_Equipamentos = Nothing

                    End If


                    '----------------------------------------------------------------------------------------------------------------------------------------------------------------
                    '----------------------------------------------------------------------------------------------------------------------------------------------------------------

                    frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                    ' When the commit fails, the transaction is cancelled and the handler stops
                    ' without the success message; orders committed in earlier iterations remain.
                    If Not Transacao_Finalizar(Me) Then
                        Transacao_Cancelar(Me)
                        Exit Sub
                    End If

                    ' The order number is added only after a successful commit, so the message
                    ' lists committed orders only.
                    Erros += " " & ovOrdemServico


                    ' Advancing first does not affect the MD5 call below, which uses
                    ' ovOrdemServico, still holding this contract's order. That call runs after
                    ' the commit, outside the transaction, whereas the header's MD5 was recorded
                    ' inside it.
                    rsOS_Contratos.MoveNext()

                    '================================================================================
                    '----> Grava MD5 da tabela de itens de serviços gerada
                    Call GravarMD5(String.Format("CD_ORDEM = {0}", ovOrdemServico), "TBL_ORDEM_SERVICO_SERVICOS", "")
                End While

                ' Shown once after all contracts. With no contract ticked, RecordCount is 0, no
                ' order is created and no message appears, and the loading indicator is left to
                ' Finally.
                MsgBox("ORDENS DE SERVIÇO GERADAS COM SUCESSO: " & vbCrLf & Erros, vbInformation + vbOKOnly, My.Application.Info.Title)

                Loading_Fim(False)
                blnLoading = False
            End If

            ' Reached on the normal path only; after an early exit the recordset is still open and
            ' goes to Fechar_Recordset in Finally.
            rsOS_Contratos.Close()
            rsOS_Contratos = Nothing

        Catch ex As Exception
            Try
                ' Cancelling is wrapped in its own Try, so an exception raised while cancelling
                ' does not replace the original error passed to Trata_Erros.
                Transacao_Cancelar(Me)
            Catch ex2 As Exception
            End Try
            Call Trata_Erros(ex.Message & Chr(13) + Chr(10) & _
                      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Runs only when the indicator was started and not yet ended. Recordsets already
            ' closed on the normal path reach Fechar_Recordset as Nothing.
            If blnLoading Then Loading_Fim(False)
            Fechar_Recordset(rsValorFixo)
            Fechar_Recordset(rsValorVariavel)
            Fechar_Recordset(rsOS_Equipamentos)
            Fechar_Recordset(rsOS_Contratos)
        End Try
    End Sub

    Private Sub btn_Servico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Servico.Click
        Try

            ' The calling form's name is stored in the shared frm_Nome before the service search
            ' form is opened through Centra_Pesquisa.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqServicos, "frm_Contratos_Manutencao", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) + Chr(10) & _
                      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Nota_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Nota.CellContentClick
        Try
            '----> Coluna altera seleção da linha
            '---------------------------------------------------------------------------------
            If dgv_Nota.Columns(e.ColumnIndex).Name = "X_ATUALIZAR" Then
                ' Deselecting the row keeps a click on the X_ATUALIZAR check box from also leaving
                ' the row selected.
                dgv_Nota.Rows(e.RowIndex).Selected = False

                ' A DataGridView check box commits its value only when editing ends; EndEdit
                ' commits it now, so the generate handler reads the ticked state the user sees.
                dgv_Nota.EndEdit()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) + Chr(10) & _
                      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Only reports the error: it marks txt_Valor with the greater-than-zero message, warns the
    ''' user, moves focus through Seta_Foco_Erro and reformats the fields, without testing the value
    ''' itself.
    ''' </summary>
    Private Sub txt_Valor_Erro()
        Try
            '----> Provider de Erro
            '---------------------------------------------------------------------------
            Provider_Erro(frm_Principal.ErrorProvider, txt_Valor, _
                          "O Valor deve ser maior que 0.", ErrorIconAlignment.MiddleLeft)


            MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", _
                   vbExclamation + vbOKOnly, My.Application.Info.Title)

            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            '---------------> Formata os campos
            '----------------------------------------------
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) + Chr(10) & _
                      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Valor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Valor.GotFocus
        ' Hands ComFocus the form, the value field and its hint text each time the field gains
        ' focus.
        Call ComFocus(Me, txt_Valor, "Informe o Valor para Atualização do Serviço.", 0)
    End Sub

End Class
