' Form logic for the service lines of an invoice. On show it loads permissions and configuration,
' binds the ADODB recordsets to CnBanco and opens the invoice header for the lancamento code taken
' from the calling form. Keyboard shortcuts are routed to the form's Novo, Gravar, Alterar,
' Excluir and Cancelar actions. For each item, Comissao_Vendedor_Agrupado writes vendor commission
' rows and then opens the commission detail form. Atualiza_Observacao builds DS_INFO_ADICIONAL_NFE
' from a configured rule and relies on Substituir_Dados to fill its placeholders. Closing the form
' releases the header lock and all recordsets.
Imports System.Text.RegularExpressions
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

    'Variavel para SQL.

    Private Sub Comissao_Vendedor_Agrupado()
        Try
            ' A numeric service code in txt_Servico is required, because it is concatenated
            ' directly into the TBL_MATERIAIS lookup below. Without it, no commission row is
            ' written.
            If Not IsNumeric(txt_Servico.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Verificando Comissão Agrupada."
            Application.DoEvents()

            ' The lancamento, item, vendor and client codes are converted once here. They are then
            ' reused unchanged in every lookup and INSERT in this method.
            Dim Id_Lancamento As Long = Funcoes.ToLong(ed_Lancamento.Text, False)
            Dim Id_Item_Venda As Long = Funcoes.ToLong(ed_Item.Text, False)
            Dim Id_Vendedor As Long = Funcoes.ToLong(txt_Vendedor.Text, False)
            Dim Id_Cliente As Long = Funcoes.ToLong(ed_Cliente.Text, False)

            ' If commission rows already exist for this lancamento and item pair, the method does
            ' nothing more. Running it again for the same item therefore never duplicates rows.
            If Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES", "CD_LANCAMENTO = " & Id_Lancamento & " AND " & "CD_ITEM_VENDA = " & Id_Item_Venda) > 0 Then
                Exit Sub
            Else
                Dim Qt_Cont As Long = 0
                frm_Principal.st_Status.Text = "Aguarde... Buscando Código SubGrupo."
                Application.DoEvents()
                ' This is the material's subgroup. It is used later to pick the commission rows
                ' configured for this vendor and this subgroup.
                Dim Cd_SubGrupo = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Servico.Text, "", "")
                Dim Tb_Tem_SubGrupo As New Recordset
                Dim TbComissao As New Recordset
                Dim ComandoSql As String = ""
                Dim Vl_Vendedor_Cliente As String

                frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Cliente."
                Application.DoEvents()
                ' This is the vendor registered on the client entity. It is compared with the
                ' vendor typed on the item to detect a changed vendor.
                Vl_Vendedor_Cliente = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_VENDEDOR", "TBL_ENTIDADES", "CD_ENTIDADE = " & Id_Cliente, "", "")

                'Se Alterou o Vendedor do Item Grava.
                If Vl_Vendedor_Cliente <> txt_Vendedor.Text Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Divide Comissão."
                    Application.DoEvents()
                    ' This is the split path: the item vendor differs from the client's vendor and
                    ' the company flag is true. The client's vendor gets CD_ITEM 1, and only when
                    ' its code is numeric. The item vendor gets Qt_Cont + 1. So with a numeric
                    ' client vendor the rows are numbered 1 and 2, otherwise the item vendor alone
                    ' gets 1. A non-convertible flag value makes CBool throw, which the outer
                    ' Catch reports.
                    If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DIVIDE_COMISSAO_VENDEDOR", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                        Application.DoEvents()
                        If IsNumeric(Vl_Vendedor_Cliente) Then
                            ' These two inserts supply no PR_COMISSAO, unlike the table-driven
                            ' inserts further down.
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES" &
                                            " (    " _
                                            & "CD_LANCAMENTO, " _
                                            & "                 " _
                                            & "CD_ITEM_VENDA, " _
                                            & "     " _
                                            & "CD_ITEM, " _
                                            & "   " _
                                            & "CD_VENDEDOR, " _
                                            & "                 " _
                                            & "CD_USUARIO, " _
                                            & "            " _
                                            & "CD_USUARIOAT)VALUES                                                (" _
                                            & Id_Lancamento & ", " _
                                            & Id_Item_Venda & ", " _
                                            & "1,      " _
                                            & Vl_Vendedor_Cliente & "," _
                                            & Codigo_Usuario & "," _
                                            & Codigo_Usuario & ")")
                            Qt_Cont = 1
                        End If
                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES" &
                                        " (    " _
                                        & "CD_LANCAMENTO, " _
                                        & "                 " _
                                        & "CD_ITEM_VENDA, " _
                                        & "           " _
                                        & "CD_ITEM, " _
                                        & "                      " _
                                        & "CD_VENDEDOR, " _
                                        & "                 " _
                                        & "CD_USUARIO, " _
                                        & "            " _
                                        & "CD_USUARIOAT)VALUES                                                (" _
                                        & Id_Lancamento & ", " _
                                        & Id_Item_Venda & ", " _
                                        & Qt_Cont + 1 & ", " _
                                        & Id_Vendedor & "," _
                                        & Codigo_Usuario & "," _
                                        & Codigo_Usuario & ")")
                        ' After a split, the method returns here. The subgroup and table-driven
                        ' path below is skipped entirely.
                        frm_Chamou = "frm_Notas_Faturamento_NFSe"
                        Centra_Detalhamento(frm_Notas_Faturamento_Servicos_Comissao, 0)
                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    End If
                End If

                ' This counts how many of the vendor's commission rows are tied to a specific
                ' subgroup (CD_SUBGRUPO > 0). A non-numeric result is treated as 0. The count
                ' decides whether the generic fallback query below may run.
                Dim Vl_Qt_Vendedores_SubGrupo As String
                frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedores do Cliente por SubGrupo."
                Application.DoEvents()
                Vl_Qt_Vendedores_SubGrupo = Funcoes.Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & Id_Vendedor & " AND CD_SUBGRUPO > 0")
                If Not IsNumeric(Vl_Qt_Vendedores_SubGrupo) Then Vl_Qt_Vendedores_SubGrupo = 0
                frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedores do Cliente."
                Application.DoEvents()
                ' The table-driven path only runs when the vendor has at least one configured
                ' commission row.
                If Funcoes.Busca_Count("TBL_ENTIDADES_VENDEDORES_COMISSOES", "CD_VENDEDOR = " & Id_Vendedor) > 0 Then
                    With Tb_Tem_SubGrupo
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        st_Status.Text = "Aguarde... Buscando Vendedores por SubGrupo"
                        Application.DoEvents()
                        If .State = 1 Then .Close()
                        ' The first attempt looks only at rows that match the material's subgroup.
                        ComandoSql = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES WHERE CD_VENDEDOR = " & Id_Vendedor & " AND CD_SUBGRUPO = " & Cd_SubGrupo
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Tem_SubGrupo, ComandoSql)
                        ComandoSql = String.Empty
                        ' Numbering restarts at 1 and rises by one per inserted row. For example,
                        ' three matching rows become CD_ITEM 1, 2 and 3.
                        If .RecordCount > 0 Then
                            Qt_Cont = 1
                            st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                            Application.DoEvents()
                            While Not .EOF
                                ' PR_COMISSAO passes through CDbl and then Replace. When the
                                ' current culture writes decimals with a comma, 2,5 becomes 2.5,
                                ' so the SQL literal parses as one number instead of splitting
                                ' into two values.
                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES" &
                                        " (    " _
                                        & "CD_LANCAMENTO, " _
                                        & "                 " _
                                        & "CD_ITEM_VENDA, " _
                                        & "          " _
                                        & "CD_ITEM, " _
                                        & "                   " _
                                        & "CD_VENDEDOR, " _
                                        & "                        " _
                                        & "CD_USUARIO, " _
                                        & "            " _
                                        & "CD_USUARIOAT, " _
                                        & "           " _
                                        & "PR_COMISSAO)VALUES                                                (" _
                                        & Id_Lancamento & ", " _
                                        & Id_Item_Venda & "," _
                                        & Qt_Cont & ", " _
                                        & .Fields.Item("CD_ENTIDADE").Value & "," _
                                        & Codigo_Usuario & "," _
                                        & Codigo_Usuario & ", " _
                                        & Replace(CDbl(.Fields.Item("PR_COMISSAO").Value), ",", ".") _
                                        & ")")
                                Qt_Cont = Qt_Cont + 1
                                .MoveNext()
                            End While
                        Else
                            ' The fallback to all of the vendor's rows is used only when the
                            ' vendor has no subgroup-specific rows at all. Example: the vendor has
                            ' rows only for subgroup 5 and the material is subgroup 7. The count
                            ' is 1, nothing is inserted, Qt_Cont stays 0 and the detail form is
                            ' not opened.
                            If CDbl(Vl_Qt_Vendedores_SubGrupo) <= 0 Then
                                st_Status.Text = "Aguarde... Buscando Vendedores"
                                Application.DoEvents()
                                If .State = 1 Then .Close()
                                ComandoSql = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES_COMISSOES WHERE CD_VENDEDOR = " & Id_Vendedor
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Tem_SubGrupo, ComandoSql)
                                ComandoSql = String.Empty
                                If .RecordCount > 0 Then
                                    Qt_Cont = 1
                                    st_Status.Text = "Aguarde... Gravando Comissão dos Vendedores."
                                    Application.DoEvents()
                                    While Not .EOF
                                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES" &
                                        " (    " _
                                        & "CD_LANCAMENTO, " _
                                        & "                 " _
                                        & "CD_ITEM_VENDA, " _
                                        & "          " _
                                        & "CD_ITEM, " _
                                        & "                   " _
                                        & "CD_VENDEDOR, " _
                                        & "                        " _
                                        & "CD_USUARIO, " _
                                        & "            " _
                                        & "CD_USUARIOAT, " _
                                        & "           " _
                                        & "PR_COMISSAO)VALUES                                                (" _
                                        & Id_Lancamento & ", " _
                                        & Id_Item_Venda & "," _
                                        & Qt_Cont & ", " _
                                        & .Fields.Item("CD_ENTIDADE").Value & "," _
                                        & Codigo_Usuario & "," _
                                        & Codigo_Usuario & ", " _
                                        & Replace(CDbl(.Fields.Item("PR_COMISSAO").Value), ",", ".") _
                                        & ")")
                                        Qt_Cont = Qt_Cont + 1
                                        .MoveNext()
                                    End While
                                End If
                            End If
                        End If
                        ' The recordset is closed inside the With block because the variable is
                        ' set to Nothing right after.
                        .Close()
                    End With
                    Tb_Tem_SubGrupo = Nothing 'Libera Recordset
                    ' Qt_Cont is above zero only when one of the queries returned rows. Only then
                    ' is the commission detail form shown.
                    If Qt_Cont > 0 Then
                        frm_Chamou = "frm_Notas_Faturamento_NFSe"
                        Centra_Detalhamento(frm_Notas_Faturamento_Servicos_Comissao, 0)
                    End If
                End If
                ' The table-driven path reports progress on this form's own st_Status, while the
                ' earlier steps report on frm_Principal.st_Status.
                st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the method name and are not rethrown.
            ' The calling code continues normally.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Ds_Regra is passed ByRef, so the caller's string is rewritten in place. The day, month and
    ''' year come from the server clock, not the local machine. Example: on the fifth day of the
    ''' third month, "DIA/MES" becomes "5/3", with no leading zeros because CStr of an Integer adds
    ''' none.
    ''' </summary>
    Private Sub Substituir_Dados(ByRef Ds_Regra As String)
        Try
            Dim Data_Hora_Servidor As Date = Funcoes.Busca_DataHora_Servidor(4)
            ' VL_PRODUTOS is replaced by the quoted sum of VL_TOTAL over the invoice's items. This
            ' uses plain Replace, so it matches anywhere in the text.
            If Ds_Regra.Contains("VL_PRODUTOS") Then
                Dim Soma_Produtos = Funcoes.Sum_Campo_Tabela("VL_TOTAL", "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & Funcoes.ToLong(ed_Lancamento.Text, False))
                Ds_Regra = Replace(Ds_Regra, "VL_PRODUTOS", "'" & Soma_Produtos & "'")
            End If
            ' The \b word boundaries keep tokens such as DIAS or MESES intact. Contains is only a
            ' quick pre-check before running the regex.
            If Ds_Regra.Contains("DIA") Then Ds_Regra = Regex.Replace(Ds_Regra, "\bDIA\b", CStr(Data_Hora_Servidor.Day))
            If Ds_Regra.Contains("MES") Then Ds_Regra = Regex.Replace(Ds_Regra, "\bMES\b", CStr(Data_Hora_Servidor.Month))
            If Ds_Regra.Contains("ANO") Then Ds_Regra = Regex.Replace(Ds_Regra, "\bANO\b", CStr(Data_Hora_Servidor.Year))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Atualiza_Observacao()
        Try
            ' Both a numeric item and a numeric service are needed. The item code keys the UPDATEs
            ' and the service code selects the rule.
            If Not IsNumeric(ed_Item.Text) Then Exit Sub
            If Not IsNumeric(txt_Servico.Text) Then Exit Sub

            Dim Ds_Mensagem_Formatada As String = ""
            Dim Ds_Tabelas As New DataSet
            ' Only the first row of the first table is read. A missing table or row leaves the
            ' rule empty, which sends control to the Else branch.
            Ds_Tabelas = Funcoes.Get_Configuracoes_Materiais_Servicos(txt_Servico.Text)
            If Ds_Tabelas.Tables.Count > 0 Then
                If Ds_Tabelas.Tables(0).Rows.Count > 0 Then
                    Ds_Mensagem_Formatada = Ds_Tabelas.Tables(0).Rows.Item(0).Item("DS_REGRA_OBS_IMPOSTOS_SERVICOS").ToString()
                End If
            End If
            If Not Trim(Ds_Mensagem_Formatada) = "" Then
                ' The rule text is rewritten into a T-SQL string expression. Example: "[ISS
                ' ]+@VL_ISS" becomes "'ISS  ' + CONVERT(VARCHAR, REPLACE(VL_ISS,'.',','))".
                ' Because of the final append, the rule is expected to end with an @ field. Each
                ' field is shown with a comma decimal separator.
                Ds_Mensagem_Formatada = Replace(Ds_Mensagem_Formatada, "]+@", " ' + CONVERT(VARCHAR, REPLACE(")
                Ds_Mensagem_Formatada = Replace(Ds_Mensagem_Formatada, "+[", ",'.',',')) + ' ")
                Ds_Mensagem_Formatada = Replace(Ds_Mensagem_Formatada, "[", "'")
                Ds_Mensagem_Formatada = Ds_Mensagem_Formatada & ",'.',','))"
                frm_Principal.st_Status.Text = "Aguarde... Buscando Dados das Observações."
                Application.DoEvents()
                ' When txt_OBS has text, the column is first overwritten with that text plus a
                ' trailing space. The rule output is then appended to it. When txt_OBS is empty,
                ' the rule output is appended to whatever the column already holds.
                If Not Trim(txt_OBS.Text) = "" Then
                    frm_Principal.st_Status.Text = "Aguarde... Limpando Observações do Serviço."
                    Application.DoEvents()
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET DS_INFO_ADICIONAL_NFE = '" & txt_OBS.Text.Trim.Replace("'", "''") & " '" &
                                    " WHERE (CD_LANCAMENTO = " & Funcoes.ToLong(Dados_Cabecalho.Cod_Lancamento.Text, False) & ")" &
                                    " AND (CD_ITEM = " & Funcoes.ToLong(ed_Item.Text, False) & ")")
                End If
                ' This inner Try catches SQL that an invalid rule produces. It shows a message
                ' pointing the user to the service registration instead of the generic handler.
                ' The earlier overwrite stays in place.
                Try
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações de Acordo com a Regra Configurada."
                    Application.DoEvents()
                    Substituir_Dados(Ds_Mensagem_Formatada)
                    ' The rule expression is placed into the UPDATE without quoting. Its bare
                    ' column names are therefore evaluated against the item's own row in
                    ' TBL_NOTAS_FATURAMENTO_SERVICOS.
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET DS_INFO_ADICIONAL_NFE = ISNULL(DS_INFO_ADICIONAL_NFE,'') + " & Ds_Mensagem_Formatada.Trim &
                                    " WHERE (CD_LANCAMENTO = " & Funcoes.ToLong(Dados_Cabecalho.Cod_Lancamento.Text, False) & ")" &
                                    " AND (CD_ITEM = " & Funcoes.ToLong(ed_Item.Text, False) & ")")
                Catch ex As Exception
                    MsgBox("Falha ao Atualizar Observações do Serviço!" & vbNewLine &
                           "Regra de Atualização das Observações do Serviço Inválida. Verifique o Cadastro de Serviços." & vbNewLine &
                           "[Menu / Estoque / Cadastros / Serviços].", MsgBoxStyle.Critical, My.Application.Info.Title)
                End Try
            Else
                Try
                    ' Without a material rule, the text comes from Get_Regra_OBS_NF_Servico. The
                    ' user is asked only when that text is non-empty and not already inside
                    ' txt_OBS, so a repeated call does not prompt again for text that is already
                    ' present.
                    Dim Texto_Regra_OBS As String = Funcoes.Get_Regra_OBS_NF_Servico(ed_Lancamento.Text, ed_Item.Text, txt_OBS.Text.Trim)
                    If Not Trim(Texto_Regra_OBS) = "" AndAlso txt_OBS.Text.IndexOf(Texto_Regra_OBS) < 0 Then
                        ' vbDefaultButton2 makes No the default answer. Pressing Enter therefore
                        ' leaves the observations untouched.
                        If MsgBox("Atualizar Observações de Acordo com a Regra?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                            Application.DoEvents()
                            ' Unlike the rule path, this UPDATE replaces the column entirely.
                            ' Single quotes are doubled so they survive inside the SQL literal.
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET DS_INFO_ADICIONAL_NFE = '" & Texto_Regra_OBS.Trim.Replace("'", "''") & "' WHERE CD_LANCAMENTO = " & Funcoes.ToLong(ed_Lancamento.Text, False) & " AND CD_ITEM = " & Funcoes.ToLong(ed_Item.Text, False))
                        End If
                    End If
                Catch ex As Exception
                    MsgBox("Falha ao Atualizar Observações Natureza Estoque!" & vbNewLine &
                           "Regra de Atualização das Observações da Natureza Inválida. Verifique o Cadastro de Naturezas." & vbNewLine &
                           "[Menu / Contabilidade / Naturezas do Estoque].", MsgBoxStyle.Critical, My.Application.Info.Title)
                End Try
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Notas_Faturamento_Servicos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The header record's lock is released first. This happens before the recordsets it
            ' depends on are discarded.
            Procedures.Set_Registro_Bloqueado(True, False, TbNotaFaturamentoCabecalho, Me)

            ' Each recordset is closed only when its State is 1 (open), because ADO raises an
            ' error when Close is called on a closed recordset.
            If TbNotaFaturamentoServicos.State = 1 Then TbNotaFaturamentoServicos.Close() 'Itens
            TbNotaFaturamentoServicos = Nothing

            If TbNotaFaturamento_Total.State = 1 Then TbNotaFaturamento_Total.Close()
            TbNotaFaturamento_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Notas_Faturamento_Servicos_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Comparing e.Shift with 0 means each shortcut fires only when Shift is not held.
            ' Handled stays False, so the key keeps its normal processing.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Servico.Enabled Then txt_Servico.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' For Cancelar, focus moves back to txt_Servico before the cancel runs, whereas
                ' for Novo it moves after.
                If txt_Servico.Enabled Then txt_Servico.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_SERVICOS", "SEL_NOTAS_FATURAMENTO_SERVICOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Servicos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is passed to Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_Servicos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Permissions and configuration are loaded before any data. The vendor controls are
            ' enabled from X_Permite_Alterar_Vendedor after those loaders have run.
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Empresa()
            Carrega_Configuracoes_Filial()
            Carrega_Configuracoes_Usuario()
            Cria_TxtFoco(Me)
            txt_Vendedor.Enabled = X_Permite_Alterar_Vendedor
            btn_Vendedor.Enabled = X_Permite_Alterar_Vendedor

            ' The recordsets are bound to CnBanco with client-side cursors before
            ' CarregaRecordNota opens the header. Client-side cursors also make RecordCount
            ' reliable.
            With TbNotaFaturamentoServicos
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With TbNotaFaturamento_Total
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            With TbNotaFaturamentoCabecalho
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Carrega_Dados_Cabecalho runs both before and after Novo(0), around the reset of the
            ' item fields.
            CarregaRecordNota()
            Carrega_Dados_Cabecalho()
            Novo(0)
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            WindowState = FormWindowState.Maximized
            ' When opened from a registration screen with a searched code, that record is located
            ' and the method returns. The status-based load below is skipped in that case.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            ' For preview or FS-DA contingency invoices, Codigo_Pesquisado is forced to 1 before
            ' Localizar is called.
            If {EStatusLancamento.Previa, EStatusLancamento.ContingenciaFSDA}.Contains(Dados_Cabecalho.Cod_Status) Then
                'Carrega Itens do Orçamento
                Codigo_Pesquisado = 1
                Localizar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub CarregaRecordNota()
        ' Nothing happens when the header recordset is Nothing. An open recordset is closed first,
        ' because ADO will not Open an already open one.
        If TbNotaFaturamentoCabecalho Is Nothing = False Then
            If Me.TbNotaFaturamentoCabecalho.State = 1 Then Me.TbNotaFaturamentoCabecalho.Close()
            Loading_Principal(True)
            With TbNotaFaturamentoCabecalho
                ' IIf evaluates both branches, so lbl_Cod is read on both forms. The NFSe form's
                ' value is kept only when frm_Nome names it.
                Dim Cd_Lancamento As String = IIf(frm_Nome.Equals("frm_Notas_Faturamento_NFSe"), frm_Notas_Faturamento_NFSe.lbl_Cod.Text, frm_Notas_Faturamento.lbl_Cod.Text)
                .Open(String.Format("SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {0}", Funcoes.ToLong(Cd_Lancamento, False)), , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Loading_Fim is called here only when no header row is found.
                If .RecordCount = 0 Then
                    Loading_Fim(False)
                End If
            End With
        End If
    End Sub
End Class
