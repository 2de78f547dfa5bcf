' Computes a quantity from a rule expression, fills default payment fields, cleans up when the
' form closes, and routes keyboard shortcuts for frm_Ordem_Servico_Simplificado. Toolbar buttons
' don't act directly: each sends its configured shortcut key with SendKeys, so clicks and
' keystrokes both pass through the KeyDown dispatcher, which calls Novo, Gravar, Alterar, Excluir,
' Cancelar or Localizar. Save, edit and search share state through variables such as
' Codigo_Pesquisado, frm_Nome and frm_Chamou, which the search form and the Shown handler read to
' decide which record to load. Database access uses ADODB recordsets on ConexaoBd.CnBanco, and
' every handler reports errors through Procedures.Trata_Erros instead of throwing.
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.UI
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

#Region " Declara Tabelas "

#End Region

#Region " Declara Funções "

    ''' <summary>
    ''' Returns Nr_Quantidade unchanged unless a rule expression can be evaluated. It reads the
    ''' material's dimensions, substitutes them for the @ placeholders in Ds_Regra, and lets the
    ''' database evaluate the resulting arithmetic. On any exception the original quantity comes
    ''' back too, so callers always get a string.
    ''' </summary>
    Private Function Get_Regra_Consumo_Sem_Tabela(Cod_Material As String, Ds_Regra As String, Nr_Quantidade As String) As String

        ' Fallback result, overwritten only when the evaluation query returns a row.
        Dim Param_Quantidade As String = Nr_Quantidade
        Dim TbMateriais As New ADODB.Recordset
        Dim TbDetTabelaConsumoFichaTecnica As ADODB.Recordset = Nothing

        Try

            ' Each value starts as "0", so a missing material still leaves a valid number in the
            ' expression.
            Dim Nr_Largura_Produto As String = "0"
            Dim Nr_Altura_Produto As String = "0"
            Dim Nr_Indice_Produto_Peso As String = "0"
            Dim Nr_Comprimento As String = "0"
            Dim Nr_Densidade As String = "0"
            Dim Nr_Espessura As String = "0"
            Dim Nr_Indice_Conversao As String = "0"
            Dim Nr_Quantidade_Tabela As String = "0"
            Dim Nr_Altura_Item As String = "0"
            Dim Nr_Largura_Item As String = "0"

            Dim sCmd As String = String.Empty

            ' A non-numeric code becomes the SQL literal NULL. Under standard NULL comparison,
            ' CD_MATERIAL = NULL matches no row, so every product value stays "0".
            If Not IsNumeric(Cod_Material) Then Cod_Material = "NULL"

            With TbMateriais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sCmd = "SELECT NR_LARGURA, " &
                       "       NR_ALTURA, " &
                       "       NR_INDICE_CALCULO_QUANTIDADE_PESO, " &
                       "       NR_COMPRIMENTO, " &
                       "       NR_DENSIDADE, " &
                       "       NR_ESPESSURA, " &
                       "       NR_INDICE " &
                       "  FROM DBO.SEL_MATERIAIS " &
                       " WHERE (CD_MATERIAL = " & Cod_Material & ")"

                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMateriais, sCmd)
                sCmd = String.Empty

                ' Only the first row is read. Fields are assigned to String, so numbers arrive in
                ' their locale text form, for example "1,5".
                If .RecordCount > 0 Then

                    Nr_Largura_Produto = .Fields("NR_LARGURA").Value
                    Nr_Altura_Produto = .Fields("NR_ALTURA").Value
                    Nr_Indice_Produto_Peso = .Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value
                    Nr_Comprimento = .Fields("NR_COMPRIMENTO").Value
                    Nr_Densidade = .Fields("NR_DENSIDADE").Value
                    Nr_Espessura = .Fields("NR_ESPESSURA").Value
                    Nr_Indice_Conversao = .Fields("NR_INDICE").Value

                End If
                .Close()
                TbMateriais = Nothing
            End With

            '***************************************************************************
            'TBL_MATERIAIS_TABELA_CONSUMO_ITENS   @Nr_Quantidade_Tabela
            'TBL_MATERIAIS_COMPOSICAO_ITENS    -     @Nr_Quantidade_Composicao
            'TBL_MATERIAIS_TABELA_CONSUMO_FICHA_TECNICA_ITENS  -   Referencia item Estrutura
            'FRMFTA 801  F6   @Exp_Limites   @Nr_Quantidade_Tabela
            '                 @Exp_Calculo_Item_Estrutura

            Ds_Regra = Replace(Ds_Regra, "@NR_QUANTIDADE_TABELA", Nr_Quantidade_Tabela)
            ' Nr_Quantidade_Tabela, Nr_Altura_Item and Nr_Largura_Item are never assigned in this
            ' method, so these three placeholders are always replaced by "0".
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_ITEM", Nr_Altura_Item)
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_ITEM", Nr_Largura_Item)

            ' Replace uses binary comparison by default, so placeholders in the rule must match
            ' this upper-case spelling exactly. Every occurrence of each placeholder is replaced.
            Ds_Regra = Replace(Ds_Regra, "@NR_LARGURA_PRODUTO", Nr_Largura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_ALTURA_PRODUTO", Nr_Altura_Produto)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PESO_PRODUTO", Nr_Indice_Produto_Peso)
            Ds_Regra = Replace(Ds_Regra, "@NR_COMPRIMENTO_PRODUTO", Nr_Comprimento)
            Ds_Regra = Replace(Ds_Regra, "@NR_DENSIDADE_PRODUTO", Nr_Densidade)
            Ds_Regra = Replace(Ds_Regra, "@NR_ESPESSURA_PRODUTO", Nr_Espessura)
            Ds_Regra = Replace(Ds_Regra, "@NR_INDICE_PRODUTO", Nr_Indice_Conversao)
            '***************************************************************************

            frm_Principal.st_Status.Text = "Aguarde... Calculando Tabela Consumo Ficha Técnica."
            ' DoEvents lets the status-bar text repaint before the evaluation query runs on the UI
            ' thread.
            Application.DoEvents()

            TbDetTabelaConsumoFichaTecnica = New ADODB.Recordset
            With TbDetTabelaConsumoFichaTecnica
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Commas become dots so that locale decimals are valid SQL numbers. Example: the
                ' rule "@NR_LARGURA_PRODUTO * @NR_ALTURA_PRODUTO" with width "1,2" and height
                ' "0,5" becomes "1,2 * 0,5", and then "SELECT 1.2 * 0.5 AS NR_CALCULO". Every
                ' comma in the rule text is replaced, not only those that came from substituted
                ' values.
                sCmd = "SELECT " & Replace(Ds_Regra, ",", ".") & " AS NR_CALCULO"

                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbDetTabelaConsumoFichaTecnica, sCmd)
                sCmd = String.Empty

                If .RecordCount > 0 Then

                    ' The computed value replaces the fallback quantity after conversion of the
                    ' field value to String.
                    Param_Quantidade = .Fields("NR_CALCULO").Value
                End If

                .Close()
                TbDetTabelaConsumoFichaTecnica = Nothing
            End With

            ' Assigning to the function name sets the return value, which the Catch branch also
            ' does with the fallback.
            Get_Regra_Consumo_Sem_Tabela = Param_Quantidade

        Catch ex As Exception
            ' If the error came from the second query, TbMateriais has already been closed and set
            ' to Nothing.
            Fechar_Recordset(TbMateriais)
            Fechar_Recordset(TbDetTabelaConsumoFichaTecnica)
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Get_Regra_Consumo_Sem_Tabela = Param_Quantidade
        End Try

    End Function

    ''' <summary>
    ''' Fills the default carteira, payment form and atendimento type only when all three boxes are
    ''' blank, so a partly filled order is left as it is. Each default is applied only if it is
    ''' numeric. The field's Validating handler is then called directly, so the same lookup runs as
    ''' for manual entry.
    ''' </summary>
    Sub Busca_Forma_Carteira_Padrao()

        Try

            If Trim(txt_Carteira.Text) = "" And Trim(txt_FrPagto.Text) = "" And Trim(txt_Tipo_Atendimento.Text) = "" Then

                ' One CancelEventArgs instance is passed to all three Validating calls.
                Dim evento As New CancelEventArgs

                If IsNumeric(Cd_Carteira_Padrao) Then

                    txt_Carteira.Text = Cd_Carteira_Padrao
                    Call txt_Carteira_Validating(Me, evento)

                End If

                If IsNumeric(Cd_FrPagto_Padrao) Then

                    txt_FrPagto.Text = Cd_FrPagto_Padrao
                    Call txt_FrPagto_Validating(Me, evento)

                End If

                If IsNumeric(Cod_Tipo_Atendimento) Then

                    txt_Tipo_Atendimento.Text = Cod_Tipo_Atendimento
                    Call txt_Tipo_Atendimento_Validating(Me, evento)

                End If
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Ações diversas "

    ''' <summary>
    ''' Unlocks the current record and closes the form's recordsets before the form is released.
    ''' State = 1 is the ADODB open state, so Close runs only on an open recordset.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Simplificado_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            ' Runs first, while TbOrdem_Servico still refers to the recordset that identifies the
            ' record.
            Call Set_Registro_Bloqueado(True, 0, TbOrdem_Servico, Me)

            If TbOrdem_Servico.State = 1 Then TbOrdem_Servico.Close()
            TbOrdem_Servico = Nothing

            If TbOrdem_Servico_Total.State = 1 Then TbOrdem_Servico_Total.Close()
            TbOrdem_Servico_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Central shortcut dispatcher. Keys are compared against codes configured in Variaveis, and
    ''' with Shift held every branch does nothing. e.Handled is set to False, which leaves the key
    ''' available for further processing.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Simplificado_KeyDown(ByVal sender As Object,
                                                       ByVal e As KeyEventArgs)

        Try

            Dim Cod_Cupom_Fiscal As String = ""

            Select Case e.KeyCode

                Case Variaveis.Cd_Novo

                    If e.Shift = True Then

                    Else

                        e.Handled = False
                        Call Novo(0)

                        If txt_Codigo.Enabled Then
                            txt_Codigo.Focus()
                        End If

                    End If

                Case Variaveis.Cd_Salvar

                    If e.Shift = True Then

                    Else

                        e.Handled = False

                        If IsNumeric(lbl_Cod.Text) Then
                            ' Looks up a fiscal receipt number in TBL_PDV linked to this order.
                            ' Cod_Cupom_Fiscal stays "" when the label holds no code, so IsNumeric
                            ' fails and saving proceeds.
                            Cod_Cupom_Fiscal = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV_OS = " & lbl_Cod.Text, "", "")
                        End If

                        If IsNumeric(Cod_Cupom_Fiscal) Then

                            ' When a receipt is linked, the order is reloaded from the database
                            ' through Localizar, discarding the screen contents, and Gravar is
                            ' never reached.
                            Call MsgBox("Existe Cupom Fiscal Vinculado a Ordem Atual! Impossível Alterar." & vbNewLine &
                            "Cupom Fiscal Nr.: " & Cod_Cupom_Fiscal, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            If IsNumeric(lbl_Cod.Text) Then
                                Codigo_Pesquisado = lbl_Cod.Text
                                Call Localizar()
                            End If

                            Exit Sub

                        Else

                            Call Gravar(0)

                        End If

                    End If

                Case Variaveis.Cd_Pesquisar

                    If e.Shift = True Then

                    Else

                        e.Handled = False

                        ' The save prompt appears only when the status is not "7", the user has
                        ' the X_ALTERAR permission, btn_Editar is disabled and Verifica_Localizar
                        ' confirms. Yes calls Gravar; No clears the error marks. DefaultButton2
                        ' makes No the default answer.
                        If ed_Status.Text <> "7" Then

                            If TbPermissoes.Fields("X_ALTERAR").Value = True Then 'LEIA PERMISSÕES

                                If btn_Editar.Enabled = False Then

                                    If Verifica_Localizar(lbl_Cod.Text, "TBL_ORDEM_SERVICO", "CD_ORDEM", 0) Then

                                        Dim Mens As String = "Salvar Registro?"
                                        Dim But As MsgBoxStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2
                                        Dim Tit As String = My.Application.Info.Title
                                        Dim Res As MsgBoxResult = MsgBox(Mens, But, Tit)

                                        If Res = MsgBoxResult.Yes Then
                                            Call Gravar(0)
                                        Else
                                            frm_Principal.ErrorProvider.Clear()
                                        End If

                                    End If
                                End If
                            End If
                        End If

                        ' Any error still flagged by the ErrorProvider, for example one left by
                        ' Gravar, cancels the search.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                            Exit Sub

                        Else

                            ' frm_Nome tells the search form which form opened it. After the
                            ' search form returns, Localizar loads the record.
                            frm_Nome = Me.Name
                            Call Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico_Simplificado", False, False)
                            Call Localizar()

                        End If

                    End If

                Case Variaveis.Cd_Editar

                    If e.Shift = True Then

                    Else

                        e.Handled = False

                        ' Same fiscal-receipt check as for saving: only orders without a linked
                        ' receipt reach Alterar.
                        If IsNumeric(lbl_Cod.Text) Then
                            Cod_Cupom_Fiscal = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV_OS = " & lbl_Cod.Text, "", "")
                        End If

                        If IsNumeric(Cod_Cupom_Fiscal) Then

                            Call MsgBox("Existe Cupom Fiscal Vinculado a Ordem Atual! Impossível Alterar." & vbNewLine &
                            "Cupom Fiscal Nr.: " & Cod_Cupom_Fiscal, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            If IsNumeric(lbl_Cod.Text) Then
                                Codigo_Pesquisado = lbl_Cod.Text
                                Call Localizar()
                            End If

                            Exit Sub

                        Else

                            Call Alterar()

                        End If

                    End If

                Case Variaveis.Cd_Excluir

                    If e.Shift = True Then

                    Else
                        e.Handled = False
                        Call Excluir()
                    End If

                Case Variaveis.Cd_Cancelar

                    If e.Shift = True Then

                    Else

                        e.Handled = False

                        If txt_Codigo.Enabled Then
                            txt_Codigo.Focus()
                        End If

                        Call Cancelar()

                    End If

                Case Variaveis.Cd_InfoTab

                    If e.Shift = True Then

                    Else
                        e.Handled = False
                        ' Informacao_Tabelas receives both the table name and the SEL_ view name.
                        Call Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO", "SEL_ORDEM_SERVICO")
                    End If

                Case Variaveis.Cd_Sair

                    If e.Shift = True Then

                    Else
                        e.Handled = False
                        ' Closing raises FormClosed, which unlocks the record and frees the
                        ' recordsets.
                        Me.Close()
                    End If

            End Select

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Ordem_Servico_Simplificado_KeyPress(ByVal sender As Object,
                                                        ByVal e As KeyPressEventArgs)

        Try

            ' Every key press on the form is passed to Enter_Tab together with the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Like the other toolbar buttons, this sends the configured shortcut key so the KeyDown
    ''' dispatcher does the work. Busca_Descricao_Tecla supplies the key name, which is wrapped in
    ''' braces for SendKeys.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object,
                               ByVal e As EventArgs)

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object,
                                 ByVal e As EventArgs)

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object,
                                  ByVal e As EventArgs)

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object,
                                    ByVal e As EventArgs)

        Try

            ' frm_Chamou is set before the key is sent, so the search flow can see that this form
            ' started it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object,
                                 ByVal e As EventArgs)

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object,
                                ByVal e As EventArgs)
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object,
                                     ByVal e As EventArgs)

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object,
                               ByVal e As EventArgs)

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When the marker "CHAMOU_CADASTRO" is in frm_Chamou or frm_Nome and Codigo_Pesquisado is
    ''' positive, the record is loaded as soon as the form is shown. Each matching check calls
    ''' Localizar.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Simplificado_Shown(sender As Object,
                                                     e As EventArgs)
        Try


            If frm_Chamou = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then

                Call Localizar()

            End If

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then

                        Call Localizar()

                    End If

            End Select

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
