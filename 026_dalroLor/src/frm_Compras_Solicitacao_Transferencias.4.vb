' Loads a purchase transfer request into the form, resets the form for a new entry, formats the
' quantity field, refreshes the item count, duplicates a request with its items, and reads company
' and branch settings. Localizar is driven by the Codigo_Pesquisado field: it opens TbSolicitacao
' for that code and copies the columns into the controls. It then calls Carrega_Totais_NF, which
' counts the items for lbl_Cod and runs Formata_Campos. After that it calls Carrega_Grid_Itens.
' Copiar_Registro puts the new key into Codigo_Pesquisado and reuses Localizar to show the copy.
' Carrega_Configuracoes_Filial sets Numero_Casas_Decimais_Quantidade, which Formata_Campos and the
' grid's quantity column depend on. Every method sends exceptions to Trata_Erros.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports ADODB
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the pending code from Codigo_Pesquisado and sets it back to 0 once the query has run,
    ''' so a second call exits at once unless a caller sets a code again.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A zero code means no lookup is pending.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            If TbSolicitacao Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia()

            With TbSolicitacao
                Dim strSql As String = ""
                ' An ADO State of 1 is adStateOpen, so the shared recordset is closed before it is
                ' reopened with the new query.
                If .State = 1 Then .Close()
                Call Loading_Principal(True)
                ' The second placeholder appends whatever filter
                ' ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios returns.
                ' A request that exists but is excluded by that filter then yields zero rows, the
                ' same as a missing code.
                strSql = String.Format("SELECT * FROM DBO.SEL_COMPRAS_SOLICITACAO WHERE (CD_SOLICITACAO = {0}) {1}", Codigo_Pesquisado, ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios())
                .Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The code is consumed right after the open, so it is cleared even when no row
                ' matches.
                Codigo_Pesquisado = 0
                strSql = String.Empty

                ' With no match, only the loading state and the status text are reset, and the
                ' controls keep what they already showed.
                If .RecordCount <= 0 Then
                    Call Loading_Fim()
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                ' Each column is copied only when it passes its type check, so a NULL leaves the
                ' control's earlier text in place.
                If IsNumeric(.Fields("CD_SOLICITACAO").Value) Then txt_Codigo.Text = .Fields("CD_SOLICITACAO").Value
                If IsNumeric(.Fields("CD_SOLICITACAO").Value) Then lbl_Cod.Text = .Fields("CD_SOLICITACAO").Value
                If IsNumeric(.Fields("CD_FILIAL_ORIGEM").Value) Then txt_Filial.Text = .Fields("CD_FILIAL_ORIGEM").Value
                If IsNumeric(.Fields("CD_FILIAL_DESTINO").Value) Then txt_Filial_Destino.Text = .Fields("CD_FILIAL_DESTINO").Value
                If IsNumeric(.Fields("CD_STATUS").Value) Then ed_Status.Text = .Fields("CD_STATUS").Value
                If Not IsDBNull(.Fields("DS_SOLICITANTE").Value) Then txt_Requisitante.Text = .Fields("DS_SOLICITANTE").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_FINALIZACAO").Value) Then ed_DtFinalizacao.Text = .Fields("DT_FINALIZACAO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                ' For example, CD_ORCAMENTO = 57 gives "Solicitação Referente ao Orçamento: 57". A
                ' NULL blanks the label so no text from a previously loaded request remains; the
                ' same applies to lbl_Outras_NF below.
                If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then lbl_Orcamento.Text = "Solicitação Referente ao Orçamento: " & .Fields("CD_ORCAMENTO").Value Else lbl_Orcamento.Text = ""

                If IsNumeric(.Fields("NR_DOCUMENTO_OUTRAS").Value) Then lbl_Outras_NF.Text = "Solicitação Vinculada na Nota de Transferência Nr: " & .Fields("NR_DOCUMENTO_OUTRAS").Value Else lbl_Outras_NF.Text = ""

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value

                If Not IsDBNull(.Fields("DS_FILIAL_ORIGEM").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL_ORIGEM").Value
                If Not IsDBNull(.Fields("DS_FILIAL_DESTINO").Value) Then lbl_Filial_Destino.Text = .Fields("DS_FILIAL_DESTINO").Value

                Call Loading_Principal(False)
            End With

            Call Loading_Fim()

            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text

            ' Carrega_Totais_NF builds its count query from lbl_Cod, so it must run after lbl_Cod
            ' is filled above.
            Call Carrega_Totais_NF()
            Call Carrega_Grid_Itens()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When Comando is 0 the method returns if btn_Novo is disabled. While btn_Editar is disabled
    ''' it first asks whether to save through Gravar. When Comando is 2 it closes TbSolicitacao. Any
    ''' other value skips both branches and goes straight to the reset.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(Comando)
                    End If
                End If
            End If

            If Comando = 2 Then If TbSolicitacao.State = 1 Then TbSolicitacao.Close()

            Call Type_Cast(Me)

            Call Formata_Campos()

            Call Controla_Botoes_Itens(1)

            Call Controla_Botoes(1)
            Call Set_Informacoes_Extras(Me, -1, New Opcoes_Informacoes_Extras(True))

            Linha_Atual = 0
            Call Carrega_Grid_Itens()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Puts 0 in a non-numeric item count and 1 in a non-numeric quantity. It then reformats the
    ''' quantity with Numero_Casas_Decimais_Quantidade decimals; values outside 0 to 7 leave the
    ''' text unformatted.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(ed_NrItens.Text) Then ed_NrItens.Text = 0

            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1

            ' The extra '#' signs do not change the three-digit grouping. For example, with 3
            ' decimals and an en-US culture, 1234.5 becomes "1,234.500". Separators follow the
            ' current culture.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            ' X_Unidade_Inteira overrides the decimal setting and formats the quantity as a whole
            ' number, so 2.4 becomes "2".
            If X_Unidade_Inteira Then
                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                ' "+{END}" is Shift+End, which selects from the caret to the end of the quantity
                ' box only when that box has focus.
                If ActiveControl IsNot Nothing AndAlso ActiveControl.Name = txt_NrQuantidade.Name Then SendKeys.Send("+{END}")
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the item rows for the code in lbl_Cod and writes the number to ed_NrItens. lbl_Cod is
    ''' concatenated into the SQL, so it must hold a numeric code.
    ''' </summary>
    Private Sub Carrega_Totais_NF()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Solicitação."
            Application.DoEvents()

            Call Loading_Inicia()
            Dim strSql As String

            With TbSolicitacao_Total
                If .State = 1 Then .Close()
                ' COUNT with no GROUP BY always returns one row, 0 when there are no items, so
                ' NR_ITENS can be read without a record check.
                strSql = "SELECT ISNULL(COUNT(CD_SOLICITACAO),0) AS NR_ITENS " &
                         "FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS " &
                         "WHERE (CD_SOLICITACAO = " & lbl_Cod.Text & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, , TbSolicitacao_Total, strSql)

                strSql = String.Empty

            End With

            With TbSolicitacao_Total
                ' Requery runs the count again on the recordset just opened by Abrir_RecordSet
                ' before the value is read.
                .Requery()
                ed_NrItens.Text = .Fields("NR_ITENS").Value
            End With

            Call Formata_Campos()

            Call Loading_Fim()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the copy inside one transaction. The header is cloned by INSERT...SELECT with status 1,
    ''' the current user as creator and updater, new GETDATE stamps and CD_ORIGEM_DADOS 1. Each item
    ''' is then copied under the new key, SP_TOTAL_ORCAMENTOS runs for that key, and after commit
    ''' the copy is loaded on screen.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            ' When no transaction can be started, nothing is written.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            Application.DoEvents()

            CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_SOLICITACAO (CD_FILIAL, CD_EMPRESA, CD_FILIAL_DESTINO, CD_FILIAL_ORIGEM, CD_STATUS," &
                                                            "CD_USUARIO,             CD_USUARIOAT,       DS_SOLICITANTE, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, CD_ORIGEM_DADOS)" &
                                                    "SELECT                                   CD_FILIAL, CD_EMPRESA, CD_FILIAL_DESTINO, CD_FILIAL_ORIGEM, 1,    " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_SOLICITANTE, GETDATE(),   GETDATE(),      DS_OBS, 1 " &
                                                    "FROM DBO.TBL_COMPRAS_SOLICITACAO " &
                                                    "WHERE (CD_SOLICITACAO = " & lbl_Cod.Text & ")")

            ' The new key does two jobs: it is the parent key for the copied items, and it is the
            ' code Localizar opens after the commit.
            Codigo_Pesquisado = Busca_Identity("TBL_COMPRAS_SOLICITACAO")

            Dim TbItens As New ADODB.Recordset
            TbItens.ActiveConnection = CnBanco
            TbItens.CursorLocation = CursorLocationEnum.adUseClient

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            Application.DoEvents()

            With TbItens
                Dim strSql As String
                If .State = 1 Then .Close()
                strSql = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE CD_SOLICITACAO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, , TbItens, strSql)
                strSql = String.Empty
                ' Copies one item per source row, filtered by CD_ITEM, so the original item
                ' numbers are kept. A request without items produces only the header.
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_SOLICITACAO_ITENS (CD_SOLICITACAO,        CD_ITEM,     CD_USUARIO,             CD_USUARIOAT,       CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, CD_ALMOXARIFADO, CD_LOTE, DT_CADASTRO, DT_ATUALIZACAO)" &
                                                        "SELECT                                     " & Codigo_Pesquisado & ", CD_ITEM, " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, CD_ALMOXARIFADO, CD_LOTE, GETDATE(),   GETDATE() " &
                                                        "FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS " &
                                                        "WHERE (CD_SOLICITACAO = " & lbl_Cod.Text & ") " &
                                                        "AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        .MoveNext()
                    Loop
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            Application.DoEvents()

            CnBanco.Execute("SP_TOTAL_ORCAMENTOS " & Codigo_Pesquisado)
            TbItens.Close()
            TbItens = Nothing

            ' When the commit step reports failure, the method returns without the success message
            ' or the reload.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            MsgBox("Cópia Efetuada com Sucesso!", vbInformation, My.Application.Info.Title)

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The rollback has its own Try so that a failure there cannot hide the original error
            ' reported below.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the company row for Codigo_Empresa, but only X_USA_CONTROLE_ALMOXARIFADO is used,
    ''' stored as 1 or 0 in Usa_Controle_por_Almoxarifado. The first row is read without a
    ''' RecordCount check.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim strSql As String = ""

            Dim Tb_Empresa As New ADODB.Recordset
            Tb_Empresa.ActiveConnection = CnBanco
            Tb_Empresa.CursorLocation = CursorLocationEnum.adUseClient

            With Tb_Empresa
                strSql = "SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO, X_USA_TIPO_EMBALAGEM, X_NATUREZA_ESTOQUE_USUARIO " &
                         "FROM DBO.TBL_EMPRESAS " &
                         "WHERE CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, , Tb_Empresa, strSql)

                strSql = String.Empty

                If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                    Usa_Controle_por_Almoxarifado = 1
                Else
                    Usa_Controle_por_Almoxarifado = 0
                End If

                .Close()

            End With

            Tb_Empresa = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the branch row for Codigo_Filial and Codigo_Empresa. With no row, both decimal counts
    ''' fall back to 2. With a row whose value is non-numeric, the earlier value of that field is
    ''' kept.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim strSql As String
            Dim Tb_Filial As New ADODB.Recordset
            Tb_Filial.ActiveConnection = CnBanco
            Tb_Filial.CursorLocation = CursorLocationEnum.adUseClient


            With Tb_Filial
                strSql = "SELECT CD_ALMOXARIFADO_PADRAO, NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA, NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA " &
                         "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                         "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, , Tb_Filial, strSql)
                strSql = String.Empty
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value) Then Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value) Then Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
                ' The default warehouse changes only when a row exists and its value is numeric;
                ' otherwise Cod_Almoxarifado_Padrao keeps its earlier value.
                If .RecordCount > 0 AndAlso IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                ' For example, 3 decimals sets the column format to "n3", so 1234.5 shows as
                ' 1,234.500 in an en-US culture. With 0 decimals the column's existing format is
                ' left unchanged.
                If Numero_Casas_Decimais_Quantidade > 0 Then dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                .Close()
            End With
            Tb_Filial = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
