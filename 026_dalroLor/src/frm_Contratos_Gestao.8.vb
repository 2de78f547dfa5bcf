' Turns the contract loaded in this form into a service order, and wires the form's print, import,
' equipment-detail and focus-hint events to shared helpers. Gerar_Ordem_Servico checks the payment
' and portfolio codes and warns when an order already exists for the contract. Between
' Transacao_Iniciar and Transacao_Finalizar it inserts the order header from the contract view,
' then service rows from fixed and variable values sharing one item counter, then equipment rows
' when a billing setting enables them. Any exception calls Transacao_Cancelar and closes the open
' recordsets. After a successful finish it stores the new order code in Codigo_Pesquisado and
' opens the service order form.
Imports ADODB

Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The header must be inserted first, because Busca_Identity then supplies the new CD_ORDEM
    ''' that every service and equipment row refers to.
    ''' </summary>
    Private Sub Gerar_Ordem_Servico()

        ' These are declared outside the Try so the Catch block can close whichever recordset was
        ' still open when an error occurred.
        Dim TbLocalFixos As Recordset = Nothing
        Dim TbLocalValores As Recordset = Nothing
        Dim TbLocalEquipamentos As Recordset = Nothing

        Try

            ' When no contract code is loaded, as on an unsaved record, the method returns
            ' silently without touching the database.
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            ' Both checks run before Verifica_ErrorProvider, so every missing field is flagged at
            ' once instead of stopping at the first one.
            If IsNumeric(txt_FrPagto.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Carteira.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim TbLocal As New Recordset
            Dim Cmd As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Application.DoEvents()

            With TbLocal

                .ActiveConnection = CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                ' The contract code is concatenated as a bare number, which relies on the
                ' IsNumeric check at the top of the method.
                Cmd = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE CD_CONTRATO = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLocal, Cmd)

                Cmd = String.Empty

                ' An existing order only produces a warning; execution still reaches the
                ' confirmation below, so confirming creates another order for the same contract.
                If .RecordCount > 0 Then MsgBox("ATENÇÃO! ORDEM DE SERVIÇO JÁ GERADA COM ESSE CONTRATO!" & vbNewLine & "CÓDIGO DO LANÇAMENTO DA ORDEM DE SERVIÇO: " & .Fields("CD_ORDEM").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                .Close()

            End With

            TbLocal = Nothing

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels the
            ' generation.
            If MsgBox("Confirma Geração da Ordem de Serviço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Loading_Inicia(False)

            ' Nothing has been written yet, so returning here leaves the database unchanged.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            Dim X_Cd_Config As String = ""
            Dim X_Cd_Status As String = ""

            Dim Ds_Config As New DataSet
            Ds_Config = Get_Configuracoes_OS()

            ' With no configuration row, X_Cd_Status stays empty and becomes "1" below, and the
            ' empty X_Cd_Config is written as SQL NULL in the header insert.
            If Ds_Config.Tables.Count > 0 Then
                If Ds_Config.Tables(0).Rows.Count > 0 Then
                    X_Cd_Status = Ds_Config.Tables(0).Rows(0).Item("CD_STATUS_PADRAO").ToString
                    X_Cd_Config = Ds_Config.Tables(0).Rows(0).Item("CD_STATUS_SITUACAO").ToString
                End If
            End If

            Dim Ds_Config_Fat As New DataSet
            Ds_Config_Fat = Get_Configuracoes_Faturamento()

            If Ds_Config_Fat.Tables.Count > 0 Then
                If Ds_Config_Fat.Tables(0).Rows.Count > 0 Then
                    ' X_Gerar_Equipamentos_OS is not local to this method, so it keeps its earlier
                    ' value when the billing configuration has no row; text that CBool cannot
                    ' convert throws into the Catch block.
                    X_Gerar_Equipamentos_OS = CBool(Ds_Config_Fat.Tables(0).Rows(0).Item("X_GERAR_EQUIPAMENTOS_ORDEM_SERVICO_CONTRATO").ToString)
                End If
            End If

            If IsNumeric(X_Cd_Status) = False Then X_Cd_Status = "1"

            frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS."

            Application.DoEvents()

            ' INSERT ... SELECT copies company, branch, customer, portfolio, payment form and
            ' notes from the contract view, so the textbox values checked above are not what gets
            ' stored. DATEADD(dd, 0, DATEDIFF(dd, 0, GETDATE())) drops the time part, giving
            ' today's midnight for the issue and entry dates. Equipment code and description are
            ' filled only when txt_Equipamento is numeric, and VL_COTACAO is always 1.
            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO(CD_EMPRESA, CD_FILIAL," &
                               "     CD_USUARIO," &
                               "              CD_USUARIOAT," &
                               "           CD_STATUS," &
                               "                 CD_STATUS_SITUACAO," &
                               "                                                      CD_EQUIPAMENTO," &
                               "                                                                    DS_EQUIPAMENTO," &
                               "                                                                DT_CADASTRO, DT_ATUALIZACAO, CD_CLIENTE, " &
                               " CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO, " &
                               "                                DT_LANCAMENTO, " &
                               "                             DS_CLIENTE, " &
                               " DS_OBS, CD_CONTRATO, VL_COTACAO)" &
                               "SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "   CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & " , " & Codigo_Usuario & ", " & X_Cd_Status & ", " & IIf(Trim(X_Cd_Config) <> "", X_Cd_Config, "NULL") & ", " & IIf(IsNumeric(txt_Equipamento.Text), txt_Equipamento.Text, "NULL") & ", " & IIf(IsNumeric(txt_Equipamento.Text), "'" & Replace(lbl_Equipamento.Text, "'", "''") & "'", "NULL") & ", " & "GETDATE(),   GETDATE(),      CD_ENTIDADE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DATEADD(dd, 0, DATEDIFF(dd, 0, GETDATE())), DATEADD(dd, 0, DATEDIFF(dd, 0, GETDATE())), DS_ENTIDADE, DS_OBS, CD_CONTRATO,     1         FROM DBO.SEL_CONTRATOS_GESTAO WHERE CD_CONTRATO = " & lbl_Cod.Text)

            ' This must directly follow the header insert so the identity read belongs to the row
            ' just created.
            Dim X_Cd_Ordem As Long = Busca_Identity("TBL_ORDEM_SERVICO")

            ' The MD5 is recorded here for the bare header and recorded again after all items are
            ' written.
            GravarMD5(String.Format("CD_ORDEM = {0}", X_Cd_Ordem), "TBL_ORDEM_SERVICO", "")

            frm_Principal.st_Status.Text = "Aguarde Gerando Itens da OS."

            Application.DoEvents()

            Dim X_Cd_Entidade As String

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código da Entidade da Filial."

            Application.DoEvents()

            ' The entity code of the logged-in company and branch is written as CD_TECNICO on
            ' every service row of both loops.
            X_Cd_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            ' One counter numbers the fixed and the variable services in sequence; for example, 3
            ' fixed and 2 variable rows get items 1-3 and 4-5.
            Dim X_Item As Long = 1

            TbLocalFixos = New Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valores Fixos."

            Application.DoEvents()

            With TbLocalFixos

                .ActiveConnection = CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                ' The total is computed in the query; quantity 2 at value 150.5 gives VL_TOTAL
                ' 301. Rows with CD_SERVICO of zero or less are excluded.
                Cmd = "SELECT CD_SERVICO, DS_SERVICO, DS_OBS, NR_QUANTIDADE, VL_VALOR AS VL_UNITARIO, NR_QUANTIDADE *  VL_VALOR AS VL_TOTAL FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE CD_SERVICO > 0 AND CD_CONTRATO = " & lbl_Cod.Text

                .Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Cmd = String.Empty

                ' The client-side cursor makes RecordCount available, and an empty result skips
                ' the loop entirely.
                If .RecordCount > 0 Then

                    Do While Not .EOF

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços da OS - Fixos"

                        Application.DoEvents()

                        ' Numbers go through CDbl and have commas replaced by dots, so a locale
                        ' value such as 301,5 becomes the SQL literal 301.5. Appending "" turns a
                        ' DBNull description into empty text, a null DS_OBS is written as NULL,
                        ' and single quotes are doubled inside text literals.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS(" &
                                    "    CD_ORDEM," &
                                    "            CD_USUARIO," &
                                    "             CD_USUARIOAT," &
                                    "            CD_ITEM," &
                                    "           CD_SERVICO," &
                                    "                           DS_SERVICO," &
                                    "                           DS_OBS," &
                                    "                                                                                 DT_CADASTRO, DT_ATUALIZACAO,      NR_QUANTIDADE," &
                                    "                                                   VL_UNITARIO," &
                                    "                                                   VL_TOTAL," &
                                    "                                                   CD_TECNICO)VALUES " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "           (" & X_Cd_Ordem & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_Item & ", " & .Fields("CD_SERVICO").Value & ", '" & Replace(.Fields("DS_SERVICO").Value & "", "'", "''") & "', " & IIf(IsDBNull(.Fields("DS_OBS").Value), "NULL", "'" & Replace(.Fields("DS_OBS").Value & "", "'", "''") & "'") & ", GETDATE(),    GETDATE(),      " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_UNITARIO").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_TOTAL").Value), ",", ".") & ", " & X_Cd_Entidade & ")")

                        X_Item = X_Item + 1

                        .MoveNext()

                    Loop

                End If

            End With

            TbLocalFixos.Close()

            TbLocalFixos = Nothing

            TbLocalValores = New Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valores Variáveis."

            Application.DoEvents()

            With TbLocalValores

                .ActiveConnection = CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                ' Variable values are selected by the entity typed in txt_Entidade, not by
                ' contract code, and the text is quoted with its single quotes doubled.
                Cmd = "SELECT CD_SERVICO, DS_SERVICO, DS_OBS, NR_QUANTIDADE, VL_UNITARIO, NR_QUANTIDADE *  VL_UNITARIO AS VL_TOTAL FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE CD_SERVICO > 0 AND CD_ENTIDADE = '" & Replace(txt_Entidade.Text, "'", "''") & "'"

                .Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Cmd = String.Empty

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços da OS - Variáveis"

                        Application.DoEvents()

                        ' Same column layout and value conversions as the fixed-value insert,
                        ' continuing the item numbering where that loop stopped.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS(" &
                                    "    CD_ORDEM," &
                                    "            CD_USUARIO," &
                                    "             CD_USUARIOAT," &
                                    "            CD_ITEM," &
                                    "           CD_SERVICO," &
                                    "                           DS_SERVICO," &
                                    "                          DS_OBS," &
                                    "                                                                                  DT_CADASTRO, DT_ATUALIZACAO,      NR_QUANTIDADE," &
                                    "                                                   VL_UNITARIO," &
                                    "                                                   VL_TOTAL," &
                                    "                                                   CD_TECNICO)VALUES " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "           (" & X_Cd_Ordem & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_Item & ", " & .Fields("CD_SERVICO").Value & ", '" & Replace(.Fields("DS_SERVICO").Value & "", "'", "''") & "', " & IIf(IsDBNull(.Fields("DS_OBS").Value), "NULL", "'" & Replace(.Fields("DS_OBS").Value & "", "'", "''") & "'") & ", GETDATE(),    GETDATE(),      " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_UNITARIO").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_TOTAL").Value), ",", ".") & ", " & X_Cd_Entidade & ")")

                        X_Item = X_Item + 1

                        .MoveNext()

                    Loop

                End If

            End With

            TbLocalValores.Close()

            TbLocalValores = Nothing

            ' Equipment rows are copied only when the billing configuration flag read above is
            ' True.
            If X_Gerar_Equipamentos_OS = True Then

                TbLocalEquipamentos = New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valores Variáveis."

                Application.DoEvents()

                With TbLocalEquipamentos

                    .ActiveConnection = CnBanco

                    .CursorLocation = CursorLocationEnum.adUseClient

                    Cmd = "SELECT CD_ITEM, CD_EQUIPAMENTO, DS_EQUIPAMENTO, DS_OBS FROM DBO.TBL_CONTRATOS_GESTAO_EQUIPAMENTOS WHERE CD_CONTRATO = " & lbl_Cod.Text

                    .Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                    Cmd = String.Empty

                    If .RecordCount > 0 Then

                        ' Equipment items restart at 1, numbered independently of the service
                        ' items.
                        X_Item = 1

                        Do While Not .EOF

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços da OS - Variáveis"

                            Application.DoEvents()

                            ' Equipment rows carry no quantity, value or technician;
                            ' CD_EQUIPAMENTO is inserted as the raw field value.
                            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_EQUIPAMENTOS(" &
                                        "    CD_ORDEM," &
                                        "             CD_USUARIO," &
                                        "             CD_USUARIOAT," &
                                        "           CD_ITEM," &
                                        "           CD_EQUIPAMENTO," &
                                        "                           DS_EQUIPAMENTO," &
                                        "                          DS_OBS," &
                                        "                                                                                  DT_CADASTRO, DT_ATUALIZACAO" &
                                        ")" &
                                        "VALUES " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "               (" & X_Cd_Ordem & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_Item & ", " & .Fields("CD_EQUIPAMENTO").Value & ", '" & Replace(.Fields("DS_EQUIPAMENTO").Value & "", "'", "''") & "', " & IIf(IsDBNull(.Fields("DS_OBS").Value), "NULL", "'" & Replace(.Fields("DS_OBS").Value & "", "'", "''") & "'") & ", GETDATE(),   GETDATE())")

                            X_Item = X_Item + 1

                            .MoveNext()

                        Loop

                    End If

                End With

                TbLocalEquipamentos.Close()

                TbLocalEquipamentos = Nothing

            End If

            ' Running GravarMD5 after every row is written records the header and its service rows
            ' in their final state.
            GravarMD5(String.Format("CD_ORDEM = {0}", X_Cd_Ordem), "TBL_ORDEM_SERVICO", "")

            GravarMD5(String.Format("CD_ORDEM = {0}", X_Cd_Ordem), "TBL_ORDEM_SERVICO_SERVICOS", "")

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Loading_Fim and the success message run only when Transacao_Finalizar reports
            ' success.
            If Transacao_Finalizar(Me) = False Then Exit Sub

            Loading_Fim(False)

            MsgBox("ORDEM DE SERVIÇO GERADA COM SUCESSO, CÓDIGO DE LANÇAMENTO: " & X_Cd_Ordem, MsgBoxStyle.Information, My.Application.Info.Title)

            ' The new code goes into the shared Codigo_Pesquisado, and frm_Nome is set to
            ' "CHAMOU_CADASTRO" before the service order form is opened.
            Codigo_Pesquisado = X_Cd_Ordem

            If Codigo_Pesquisado > 0 Then

                frm_Nome = "CHAMOU_CADASTRO"

                ' Disposing the default form instance makes the next reference create a fresh one,
                ' which CentraMDIFilho then shows inside frm_Principal.
                If frm_Ordem_Servico.IsDisposed = False Then
                    frm_Ordem_Servico.Dispose()
                End If

                CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 0)

            End If

            X_Cd_Ordem = 0

        Catch Ex As Exception

            ' The rollback has its own Try so a failure while cancelling cannot hide the original
            ' error reported below.
            Try

                Transacao_Cancelar(Me)

            Catch ex_1 As Exception

            End Try

            ' Recordsets that finished normally were already set to Nothing, so only those left
            ' open at the failure point remain to close.
            Fechar_Recordset(TbLocalFixos)
            Fechar_Recordset(TbLocalValores)
            Fechar_Recordset(TbLocalEquipamentos)

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Imprimir_Mod1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Mod1.Click
        Try

            ' Printing goes through the key mapped to Cd_Imprimir, so this button and the keyboard
            ' shortcut follow the same key-handling path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Mod2_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir_Mod2.Click
        ' Relatorio is called with model number 2.
        Relatorio(2)
    End Sub
    Private Sub btn_Gerar_OS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Gerar_OS.Click
        Gerar_Ordem_Servico()
    End Sub
    Private Sub btn_Importar_Doc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Importar_Doc.Click
        ' Importing is available only for a saved contract; frm_Chamou receives this form's name
        ' before the import form opens.
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

        frm_Chamou = Me.Name
        Centra_Pesquisa_Sem_Maximizar(frm_Importar_Arquivos)
    End Sub
    Private Sub btn_Detalhamento_Equipamentos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Equipamentos.Click

        Try

            ' An unsaved record is saved first with Gravar(0), and if it still has no code
            ' afterwards the detail form is not opened.
            If Not IsNumeric(lbl_Cod.Text) Then

                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Else

                ' With edit permission and btn_Editar disabled, the user is asked whether to save
                ' pending changes before opening the details.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Gravar(0)

                        End If

                    End If

                End If

            End If

            frm_Nome = Me.Name

            Centra_Detalhamento(frm_Contratos_Gestao_Equipamentos, 1)

            ' The contract code is numeric on both branches by this point, so the CLng conversion
            ' here reads it back after the detail form opens and Localizar reloads the record with
            ' it.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ' ComFocus receives the hint text shown while the search code field has focus.
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
End Class
