' Copies one company's stock natures (TBL_CME rows) into another company, along with their
' standard messages and, per destination branch, their accounting setup. Two company boxes are
' checked one at a time by Validating handlers that look up TBL_EMPRESAS, and their errors are
' collected on the main form's ErrorProvider. btn_Executar_Click rechecks both boxes and then
' opens a recordset of destination branches and one of source natures. It walks the natures,
' inserting new rows with codes taken in sequence from Busca_MaxItem. It finishes by writing one
' summary row to the log database when that database is flagged as present.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB

Public Class frm_CME_Duplicar

    ''' <summary>
    ''' Permission recordset shared across the form's lifetime: Load passes it to
    ''' Get_Permissao_Usuario, and FormClosed closes it if it is still open.
    ''' </summary>
    Dim TbPermissoes As New Recordset

    ''' <summary>
    ''' Reads this form's permission row for the current user and appends " - SOMENTE LEITURA" to
    ''' the caption when the insert, delete and alter flags are all False. No path in the file calls
    ''' it; Load uses Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' Only the first returned row is inspected, so the query is expected to match at most
            ' one row for this form name and user code.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseServer

                Dim Query As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                "WHERE (DS_NOMEFORM = '" & Name & "') " & _
                "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, Query)
                Query = String.Empty

                ' The And between the three comparisons means a single True flag is enough to keep
                ' the caption unchanged.
                If .Fields("X_INCLUIR").Value = False And _
                   .Fields("X_EXCLUIR").Value = False And _
                   .Fields("X_ALTERAR").Value = False Then

                    Text = Text & " - SOMENTE LEITURA"

                End If

            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Points the menu bar and its buttons at the shared image list on frm_Principal, so the icons
    ''' follow whatever that list holds at the given indices.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            ' The numeric positions index frm_Principal.img_Menus directly; reordering that list
            ' changes which icon each button shows.
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Releases the permission recordset before Libera_Form runs, and checks the state first
    ''' because Close is only called on an open recordset.
    ''' </summary>
    Private Sub frm_CME_Duplicar_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            ' Dropping the reference after closing means the field is Nothing for anything that
            ' runs after the form has closed.
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Form-level key handler that passes every key press to Enter_Tab.
    ''' </summary>
    Private Sub frm_CME_Duplicar_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Load order: permissions are fetched into TbPermissoes first, then menu tips, icons and saved
    ''' form settings are applied, and Cria_TxtFoco runs last.
    ''' </summary>
    Private Sub frm_CME_Duplicar_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the duplication. It validates the inputs and asks for confirmation, then inserts one
    ''' new TBL_CME row per source nature that has not yet been copied to the destination company.
    ''' It also copies that nature's standard messages and its accounting rows per destination
    ''' branch, counts the copies, and logs the run.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As System.EventArgs) Handles btn_Executar.Click

        ' Both recordsets are declared outside the Try so the Finally block can reach them on
        ' every exit path.
        Dim TbFiliais As New Recordset
        Dim TbCME As New Recordset

        Try

            ' All three checks run before any of them is acted on, so several boxes can be flagged
            ' in one click.
            If IsNumeric(txt_Empresa.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa de Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Empresa_Destino.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "Código da Empresa de Destino é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Compares trimmed text, not numbers. " 5" against "5" is caught as the same company,
            ' but "05" against "5" is not.
            If Trim(txt_Empresa.Text) = Trim(txt_Empresa_Destino.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "Código da Empresa de Origem não pode ser Igual ao da Empresa de Destino.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Stops before any database work while any error is still set on the shared
            ' ErrorProvider, and moves focus to the flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Both early exits happen before Loading_Inicia, so neither needs a matching
            ' Loading_Fim.
            If MsgBox("Confirma Duplicar Naturezas de Estoque?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filiais Empresa de Destino."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Query As String = ""
            Dim Contador As Long = 0

            ' Destination branches are loaded once and reused for every copied nature; the cursor
            ' is rewound after each pass.
            With TbFiliais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseServer
                Query = "SELECT CD_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = " & txt_Empresa_Destino.Text
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbFiliais, Query)
                Query = String.Empty
            End With

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Naturezas de Estoque Empresa de Origem."
            Application.DoEvents()

            With TbCME
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseServer
                Query = "SELECT CD_CME FROM DBO.TBL_CME WHERE CD_EMPRESA = " & txt_Empresa.Text
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbCME, Query)

                ' With no source natures the else branch ends the loading display, warns, and
                ' exits; the Finally block then closes TbFiliais, which is still open.
                If .RecordCount > 0 Then

                    Dim Num_Registros As Long = .RecordCount
                    Dim Item_CME As Long

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Última Natureza de Estoque."
                    Application.DoEvents()

                    ' The returned value is used unchanged as the code of the first inserted row
                    ' and is raised by one only after each successful copy. If it returns 120 and
                    ' three natures are copied, they get 120, 121 and 122.
                    Item_CME = Busca_MaxItem("CD_CME", "TBL_CME", "")

                    ' Each pass handles one source nature. Natures already copied are skipped
                    ' without using up a code or raising the counter.
                    Do While .EOF = False
                        ' Progress is position over total. At position 3 of 8 it is 3 / 8 * 100 =
                        ' 37.5, shown as 37.50 by the "Standard" format. The caption from the last
                        ' pass is also what the log stores as DS_FORMULARIO.
                        Text = "Duplicando Naturezas de Estoque - " & Format(CInt(.AbsolutePosition) / Num_Registros * 100, "Standard") & "% Concluído"

                        txt_Processados.Text = "Registro: " & CInt(.AbsolutePosition) & " de " & Num_Registros
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque [" & .Fields("CD_CME").Value & "] já está Configurada."
                        Application.DoEvents()

                        ' A nature counts as already copied when a destination-company row has
                        ' CD_CME_DUPLICADA equal to this source code. Rerunning the form therefore
                        ' copies only the natures added since the last run.
                        If Busca_Count("TBL_CME", "CD_CME_DUPLICADA = " & .Fields("CD_CME").Value & " AND CD_EMPRESA = " & txt_Empresa_Destino.Text) <= 0 Then

                            frm_Principal.st_Status.Text = "Aguarde... Duplicando Naturezas de Estoque."
                            Application.DoEvents()

                            ' The new row takes Item_CME as its code, the destination company, the
                            ' source code in CD_CME_DUPLICADA, the current user in both user
                            ' columns and the server time in both dates. Every other column is
                            ' read from the source row, selected by CD_CME alone.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_CME " &
                            "(CD_CME, " &
                            "         CD_EMPRESA, " &
                            "                          CD_CME_DUPLICADA, " &
                            "          CD_TRANSACAO, " &
                            "CD_CFOP_CONTRIBUINTE, " &
                            "CD_CFOP_NAO_CONTRIBUINTE, " &
                            "CD_CFOP_SERVICO, " &
                            "CD_CFOP_ECF, " &
                            "    CD_USUARIO, " &
                            "            CD_USUARIOAT, " &
                            "      CD_TABELA_CONTABIL, " &
                            "DS_SITTRIBUTARIA, " &
                            "DS_CME, " &
                            "DS_EXTENSAO_CONTABIL, " &
                            "DT_CADASTRO, " &
                            "DT_ATUALIZACAO, " &
                            "X_ESTOQUE, " &
                            "X_ATIVO, " &
                            "X_IPI, " &
                            "X_ICMS_CONTRIBUINTE, " &
                            "X_ICMS_NAO_CONTRIBUINTE, " &
                            "X_SITTRIBUTARIA, " &
                            "X_FATURAMENTO, " &
                            "X_REDICMS, " &
                            "X_DIFALIQUOTA, " &
                            "X_COFINS, " &
                            "X_PIS, " &
                            "X_CUSTO_MEDIO, " &
                            "X_ZONA_FRANCA, " &
                            "X_IPI_BICMS, " &
                            "X_FUNRURAL, " &
                            "X_IRRF, " &
                            "NR_MOD_BC, " &
                            "NR_MOD_BCST, " &
                            "X_CONTABILIDADE, " &
                            "CD_SITTRIBUTARIA_IPI_ENTRADA, " &
                            "CD_SITTRIBUTARIA_IPI_SAIDA, " &
                            "CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA, " &
                            "CD_SITTRIBUTARIA_PIS_COFINS_SAIDA, " &
                            "X_INFORMAR_CONTA_CTB_ENTRADAS, " &
                            "X_II, " &
                            "CD_INTF_BASE_ICMS, " &
                            "CD_INTF_DIF_BICMS_VLCONTABIL, " &
                            "X_PRE_EMPREGO, " &
                            "X_CALC_PRECO_VENDA_MARKUP, " &
                            "X_ROYALTIE, " &
                            "DS_EXTENSAO_CONTABIL_AVISTA, " &
                            "X_REGRA_VENDA_SUBGRUPO, " &
                            "X_CSLL, " &
                            "X_INSS, " &
                            "CD_TIPO_BASE_INSS, " &
                            "X_EXIBIR_REL_FISCAL, " &
                            "X_VENDA_ORDEM, " &
                            "CD_TIPO_DOCUMENTO_VENDA_ORDEM, " &
                            "X_SCANC, " &
                            "X_ISIMP, " &
                            "NR_OPERACAO_ANP, " &
                            "NR_OPERACAO_ANP_NAO_REGULADO, " &
                            "X_MOSTRAR_LMP, " &
                            "NR_BASE_ICMSST_SCANC, " &
                            "X_VENDA_FORA, " &
                            "CD_TABELA_CONTABIL_APRAZO, " &
                            "X_MOVIMENTA_LIMITE_CREDITO, " &
                            "X_DIFERIMENTO_PARCIAL_ICMS, " &
                            "NR_PERCENTUAL_DIFERIDO, " &
                            "X_ZERA_BASE_VALOR_ICMS, " &
                            "X_EXPORTACAO, " &
                            "X_CREDITA_IPI, " &
                            "CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS, " &
                            "CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS, " &
                            "X_DESABILITA_CALCULO_IMPOSTOS, " &
                            "X_TOTAL_PRODUTO_NFE)" &
                            "SELECT               " & Item_CME & ", " &
                            txt_Empresa_Destino.Text & ", " & .Fields("CD_CME").Value & ", " &
                            "CD_TRANSACAO, " &
                            "CD_CFOP_CONTRIBUINTE, " &
                            "CD_CFOP_NAO_CONTRIBUINTE, " &
                            "CD_CFOP_SERVICO, " &
                            "CD_CFOP_ECF, " &
                            Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                            "CD_TABELA_CONTABIL, " &
                            "DS_SITTRIBUTARIA, " &
                            "DS_CME, " &
                            "DS_EXTENSAO_CONTABIL, " &
                            "GETDATE(),   " &
                            "GETDATE(),      " &
                            "X_ESTOQUE, " &
                            "X_ATIVO, " &
                            "X_IPI, " &
                            "X_ICMS_CONTRIBUINTE, " &
                            "X_ICMS_NAO_CONTRIBUINTE, " &
                            "X_SITTRIBUTARIA, " &
                            "X_FATURAMENTO, " &
                            "X_REDICMS, " &
                            "X_DIFALIQUOTA, " &
                            "X_COFINS, " &
                            "X_PIS, " &
                            "X_CUSTO_MEDIO, " &
                            "X_ZONA_FRANCA, " &
                            "X_IPI_BICMS, " &
                            "X_FUNRURAL, " &
                            "X_IRRF, " &
                            "NR_MOD_BC, " &
                            "NR_MOD_BCST, " &
                            "X_CONTABILIDADE, " &
                            "CD_SITTRIBUTARIA_IPI_ENTRADA, " &
                            "CD_SITTRIBUTARIA_IPI_SAIDA, " &
                            "CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA, " &
                            "CD_SITTRIBUTARIA_PIS_COFINS_SAIDA, " &
                            "X_INFORMAR_CONTA_CTB_ENTRADAS, " &
                            "X_II, " &
                            "CD_INTF_BASE_ICMS, " &
                            "CD_INTF_DIF_BICMS_VLCONTABIL, " &
                            "X_PRE_EMPREGO, " &
                            "X_CALC_PRECO_VENDA_MARKUP, " &
                            "X_ROYALTIE, " &
                            "DS_EXTENSAO_CONTABIL_AVISTA, " &
                            "X_REGRA_VENDA_SUBGRUPO, " &
                            "X_CSLL, " &
                            "X_INSS, " &
                            "CD_TIPO_BASE_INSS, " &
                            "X_EXIBIR_REL_FISCAL, " &
                            "X_VENDA_ORDEM, " &
                            "CD_TIPO_DOCUMENTO_VENDA_ORDEM, " &
                            "X_SCANC, " &
                            "X_ISIMP, " &
                            "NR_OPERACAO_ANP, " &
                            "NR_OPERACAO_ANP_NAO_REGULADO, " &
                            "X_MOSTRAR_LMP, " &
                            "NR_BASE_ICMSST_SCANC, " &
                            "X_VENDA_FORA, " &
                            "CD_TABELA_CONTABIL_APRAZO, " &
                            "X_MOVIMENTA_LIMITE_CREDITO, " &
                            "X_DIFERIMENTO_PARCIAL_ICMS, " &
                            "NR_PERCENTUAL_DIFERIDO, " &
                            "X_ZERA_BASE_VALOR_ICMS, " &
                            "X_EXPORTACAO, " &
                            "X_CREDITA_IPI, " &
                            "CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS, " &
                            "CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS, " &
                            "X_DESABILITA_CALCULO_IMPOSTOS, " &
                            "X_TOTAL_PRODUTO_NFE " &
                            "FROM DBO.TBL_CME WHERE CD_CME = " & .Fields("CD_CME").Value)

                            frm_Principal.st_Status.Text = "Aguarde... Duplicando Mensagens Padrão Naturezas de Estoque."
                            Application.DoEvents()

                            ' Copies every standard message linked to the source code onto the new
                            ' code. A source with no messages inserts nothing.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_CME_MENSAGEM_PADRAO " &
                            "(CD_CME, " &
                            "     CD_MENSAGEM)" &
                            "SELECT                               " & Item_CME & ", CD_MENSAGEM " &
                            "FROM DBO.TBL_CME_MENSAGEM_PADRAO WHERE CD_CME = " & .Fields("CD_CME").Value)

                            ' Runs only when the destination company has branches; with none, the
                            ' nature and its messages are still copied and counted.
                            If TbFiliais.RecordCount > 0 Then

                                Do While TbFiliais.EOF = False

                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações de Contabilização."
                                    Application.DoEvents()

                                    ' A branch is skipped if the new code already has an
                                    ' accounting row for it, so each branch is filled at most once
                                    ' per new code.
                                    If Busca_Count("TBL_CME_CONTABILIZACAO", "CD_CME = " & Item_CME & " AND CD_FILIAL = " & TbFiliais.Fields("CD_FILIAL").Value) <= 0 Then

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Configurações de Contabilização."
                                        Application.DoEvents()

                                        ' The SELECT filters only by the source code, so every
                                        ' accounting row of the source, whatever its branch, is
                                        ' copied and stamped with the current destination branch.
                                        ' One source row and four destination branches give four
                                        ' new rows.
                                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_CME_CONTABILIZACAO" &
                                        "(CD_CME, " &
                                        "         CD_FILIAL, " &
                                        "                             CD_USUARIO, " &
                                        "            CD_USUARIOAT, " &
                                        "      CD_TABELA_CONTABIL_VENDAS, " &
                                        "CD_TABELA_CONTABIL_VENDAS_ICMS, " &
                                        "CD_TABELA_CONTABIL_VENDAS_PIS, " &
                                        "CD_TABELA_CONTABIL_VENDAS_COFINS, " &
                                        "CD_TABELA_CONTABIL_VENDAS_ISS, " &
                                        "CD_TABELA_CONTABIL_VENDAS_SIT_TRIBUTARIA, " &
                                        "CD_TABELA_CONTABIL_COMPRAS, " &
                                        "CD_TABELA_CONTABIL_COMPRAS_ICMS, " &
                                        "CD_TABELA_CONTABIL_COMPRAS_PIS, " &
                                        "CD_TABELA_CONTABIL_COMPRAS_COFINS, " &
                                        "CD_TABELA_CONTABIL_COMPRAS_FUNRURAL, " &
                                        "CD_TABELA_CONTABIL_COMPRAS_SIT_TRIBUTARIA, " &
                                        "DT_CADASTRO, " &
                                        "DT_ATUALIZACAO)" &
                                        "SELECT                             " & Item_CME & ", " &
                                        TbFiliais.Fields("CD_FILIAL").Value & ", " &
                                        Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                        "CD_TABELA_CONTABIL_VENDAS, " &
                                        "CD_TABELA_CONTABIL_VENDAS_ICMS, " &
                                        "CD_TABELA_CONTABIL_VENDAS_PIS, " &
                                        "CD_TABELA_CONTABIL_VENDAS_COFINS, " &
                                        "CD_TABELA_CONTABIL_VENDAS_ISS, " &
                                        "CD_TABELA_CONTABIL_VENDAS_SIT_TRIBUTARIA, " &
                                        "CD_TABELA_CONTABIL_COMPRAS, " &
                                        "CD_TABELA_CONTABIL_COMPRAS_ICMS, " &
                                        "CD_TABELA_CONTABIL_COMPRAS_PIS, " &
                                        "CD_TABELA_CONTABIL_COMPRAS_COFINS, " &
                                        "CD_TABELA_CONTABIL_COMPRAS_FUNRURAL, " &
                                        "CD_TABELA_CONTABIL_COMPRAS_SIT_TRIBUTARIA, " &
                                        "GETDATE(),   " &
                                        "GETDATE() " &
                                        "FROM DBO.TBL_CME_CONTABILIZACAO WHERE CD_CME = " & .Fields("CD_CME").Value)

                                    End If

                                    TbFiliais.MoveNext()
                                Loop

                                ' Rewinds the branch cursor so the next copied nature walks all
                                ' branches again from the first.
                                TbFiliais.MoveFirst()

                            End If

                            ' Both values move only inside the copy branch. Contador is the count
                            ' shown at the end, and Item_CME stays one above the last code used.
                            Contador += 1
                            Item_CME += 1

                        End If

                        .MoveNext()
                    Loop

                    ' The log is written only when the global flag says the log database exists;
                    ' otherwise the user is warned and the copied rows are left as they are.
                    If X_Database_Log = False Then
                        MsgBox("Banco de Dados de Log não Localizado!" & vbNewLine &
                        "[Contate o Administrador do Sistema].",
                        MsgBoxStyle.Exclamation,
                        My.Application.Info.Title)
                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                        Application.DoEvents()

                        ' The form's registry code is looked up by form name, and the log row is
                        ' written only when that lookup yields a number.
                        Dim Cd_Formulario As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Name, "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Name & "'", "", "")
                        If IsNumeric(Cd_Formulario) = True Then

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                            Application.DoEvents()

                            ' One summary row is written per run, even when every nature was
                            ' skipped. The logged login has each single quote doubled so it can
                            ' sit inside the SQL literal.
                            ConexaoBd.CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " &
                            "(    CD_USUARIO, " &
                            "        CD_CHAVE_TABELA, " &
                            "CD_FORMULARIO, " &
                            "          DS_FORMULARIO, " &
                            "     DS_NOMEFORM, " &
                            "      DS_DATABASE_LOG, " &
                            "             DT_LOG, " &
                            "    DS_CAMPO, " &
                            "                           DS_DADOS_ATUAIS, " &
                            " DS_DADOS_ANTERIORES, " &
                            "         DS_TABELA, " &
                            "                      DS_LOGIN)" &
                            "VALUES                  (" & Codigo_Usuario & ", 1,           " &
                            Cd_Formulario & ", '" & Name & "',  '" & Text & "', '" & ConexaoBd.CnBanco.DefaultDatabase & "', GETDATE(), 'TXT_NATUREZA_ESTOQUE_DUPLICAR', '" &
                            Query & "',    'NATUREZA_ESTOQUE_DUPLICAR',  'NATUREZA_ESTOQUE_DUPLICAR', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
                        End If
                    End If

                    ' Cleared only after the log insert, which needs the SELECT text still held in
                    ' Query.
                    Query = String.Empty

                Else
                    ' Ends the loading display before the message box so the warning is not shown
                    ' beneath it.
                    Loading_Fim(False)
                    MsgBox("Nenhuma Natureza de Estoque Localizada para a Empresa de Origem Informada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    TbCME = Nothing
                    Exit Sub
                End If

                ' The recordsets are closed and set to Nothing on the success path, so the Finally
                ' calls receive Nothing for both.
                .Close()
                TbCME = Nothing
            End With

            TbFiliais.Close()
            TbFiliais = Nothing

            ' Lbl_Empresa_Destino holds the company name filled in by the destination Validating
            ' handler.
            Loading_Fim(False)
            MsgBox("Natureza de Estoque Duplicadas com Sucesso!" & vbNewLine &
            "Empresa: " & lbl_Empresa_Destino.Text & "." & vbNewLine &
            "Número de Naturezas de Estoque Duplicadas: " & Contador, MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        Finally
            ' Runs on success, on the empty-source exit and after an exception, so recordsets left
            ' open by a failure get closed.
            Fechar_Recordset(TbFiliais)
            Fechar_Recordset(TbCME)
        End Try

    End Sub

    ''' <summary>
    ''' Focus handlers pass the box and a hint text to the shared ComFocus and SemFocus helpers,
    ''' with mode 1 in both.
    ''' </summary>
    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Código da Empresa de Origem.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the character whose code Numeros returns for the typed
    ''' one, so the box holds whatever Numeros allows.
    ''' </summary>
    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The shared search key opens the company search in the same way as clicking its button.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the origin box against TBL_EMPRESAS and shows the company name. Only a numeric code
    ''' that is not found, or an exception, sets e.Cancel and keeps focus in the box; an empty or
    ''' non-numeric entry is flagged but focus may leave.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating

        Dim TbEmpresa As Recordset = Nothing
        Try

            ' An empty box is flagged and its label cleared, with no database lookup.
            If txt_Empresa.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa de Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa.Text = ""
                Exit Sub
            End If

            ' When the text equals the shared txt_DescCampo value, validation ends here and the
            ' label and error state stay as they were.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa de Origem."
                Application.DoEvents()

                TbEmpresa = New Recordset
                Dim Query As String
                With TbEmpresa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                    Query = "SELECT CD_EMPRESA, " &
                    "DS_EMPRESA " &
                    "FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbEmpresa, Query)
                    Query = String.Empty

                    ' A missing company cancels validation so focus stays in the box until a valid
                    ' code is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        ' The success path calls Provider_Erro with an empty message for this box,
                        ' instead of one of the error texts used elsewhere.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TbEmpresa = Nothing
                End With
            Else
                ' Non-numeric text is flagged and the label cleared without a query, and
                ' validation is not cancelled.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa de Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' On failure the recordset is closed and validation cancelled, so an exception leaves
            ' focus in the box.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
            Fechar_Recordset(TbEmpresa)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Before opening the search, sets the shared frm_Nome to the form name plus "_Origem". The
    ''' destination button uses "_Destino", so the two calls differ only in that value.
    ''' </summary>
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click

        Try
            frm_Nome = Name & "_Origem"
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same focus handling as the origin box, with the destination hint text.
    ''' </summary>
    Private Sub txt_Empresa_Destino_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa_Destino.GotFocus
        ComFocus(Me, txt_Empresa_Destino, "Código da Empresa de Destino.", 1)
    End Sub

    Private Sub txt_Empresa_Destino_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa_Destino.LostFocus
        SemFocus(Me, txt_Empresa_Destino, 1)
    End Sub

    ''' <summary>
    ''' Same character filter as the origin box.
    ''' </summary>
    Private Sub txt_Empresa_Destino_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa_Destino.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_Destino_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa_Destino.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Destino_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors txt_Empresa_Validating for the destination box and fills lbl_Empresa_Destino, which
    ''' the final success message uses.
    ''' </summary>
    Private Sub txt_Empresa_Destino_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa_Destino.Validating

        Dim TbEmpresa As Recordset = Nothing
        Try

            ' An empty destination is flagged and its label cleared without a query, and
            ' validation is not cancelled.
            If txt_Empresa_Destino.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "Código da Empresa de Destino é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Empresa_Destino.Text = ""
                Exit Sub
            End If

            If txt_Empresa_Destino.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa_Destino.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa de Destino."
                Application.DoEvents()

                TbEmpresa = New Recordset
                Dim Query As String
                With TbEmpresa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                    Query = "SELECT CD_EMPRESA, " &
                    "DS_EMPRESA " &
                    "FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa_Destino.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbEmpresa, Query)
                    Query = String.Empty

                    ' A missing destination company cancels validation, holding focus in this box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa_Destino.Text = .Fields("DS_EMPRESA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TbEmpresa = Nothing
                End With
            Else
                lbl_Empresa_Destino.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "Código da Empresa de Destino é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
            Fechar_Recordset(TbEmpresa)
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Sets frm_Nome to the form name plus "_Destino" before opening the same company search form.
    ''' </summary>
    Private Sub btn_Empresa_Destino_Click(sender As Object, e As EventArgs) Handles btn_Empresa_Destino.Click

        Try
            frm_Nome = Name & "_Destino"
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#Region " Log / Histórico de Alterações "

    ''' <summary>
    ''' Sets frm_Nome to the plain form name and opens the change-history search form.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        frm_Nome = Name
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

#End Region

End Class
