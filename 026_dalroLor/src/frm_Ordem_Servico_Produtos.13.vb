' Handles field-level events for a service-order item form: input filtering, lookup validation and
' buttons that open search, detail and registration forms. Validators skip their work when the
' field text equals Variaveis.txt_DescCampo. They look up codes through ADO recordsets, fill
' description labels and set or clear messages on frm_Principal.ErrorProvider, and an unknown code
' cancels validation. Modal child forms are told who called them through Variaveis.frm_Nome,
' frm_Chamou and Codigo_Pesquisado, which are set before each form opens. After a child form
' closes, the caller reads back what changed and, where needed, calls the matching validator
' directly.
Imports System.ComponentModel

Partial Public Class frm_Ordem_Servico_Produtos
    Inherits Form

    ''' <summary>
    ''' Keeps the discount value within the service total and derives the discount percentage from
    ''' it. For example, a total of 200 and a discount of 30 gives 30 / 200 * 100 = 15 in
    ''' txt_PrDesconto.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating

        ' The early exit leaves both fields untouched when the text matches the shared comparison
        ' value, so a recalculation happens only when the text differs from it.
        If txt_VlDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub

        'Ok Normaliza o campo numérico antes de fazer a validação
        Formata_Campos()

        'Ok Verifica se o desconto não é maior que o valor total do servico
        If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
            MsgBox("Valor do Desconto não pode ser Maior que o Valor Total",
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ' The percentage is reset together with the value, so the two fields never disagree
            ' after a rejected discount.
            txt_VlDesconto.Text = 0
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Focus()

            'Ok Normaliza o campos númericos
            Formata_Campos()
            Exit Sub
        End If

        'Ok Calcula o Percentual de Desconto
        txt_PrDesconto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100)

        'Ok Normaliza o campos númericos
        Formata_Campos()

    End Sub

    Private Sub txt_PrComissao_GotFocus(sender As Object, e As EventArgs) Handles txt_PrComissao.GotFocus

        ComFocus(Me, Me.txt_PrComissao, "Percentual de Comissão.", 0)

    End Sub

    Private Sub txt_PrComissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrComissao.KeyPress

        ' Replaces the typed character with the code that NumerosD returns. Unlike the Numeros
        ' filter used on the code fields, NumerosD also receives the active control's current
        ' text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrComissao_LostFocus(sender As Object, e As EventArgs) Handles txt_PrComissao.LostFocus

        SemFocus(Me, Me.txt_PrComissao, 1)

    End Sub

    ''' <summary>
    ''' Only normalizes the commission text. No range check is made here, and any exception goes to
    ''' Trata_Erros with this method's name.
    ''' </summary>
    Private Sub txt_PrComissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrComissao.Validating
        Try

            If txt_PrComissao.Text = Variaveis.txt_DescCampo Then Exit Sub

            'Ok Normaliza o conteúdo do campo númerico.
            Formata_Campos()


        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the price-table search for the current product. If that search changed the unit price,
    ''' it re-runs the unit-price validator while keeping the chosen price-table code. This method
    ''' exits at once when txt_Produto is not numeric.
    ''' </summary>
    Private Sub btn_TabelaPreco_Click(sender As Object, e As EventArgs)
        Try

            'Ok Conteúdo atual do campo valor unitário, caso o conteúdo mude com a procura da tabela de preço
            'entao disparo a trigger.
            Dim txt_Vl_Unitario As String = Me.txt_VlUnitario.Text

            'Ok Não tem código de matéria em preenchida
            If Not IsNumeric(Me.txt_Produto.Text) Then Exit Sub

            'Ok Centraliza o form de pesquisa do filho
            Variaveis.frm_Nome = Me.Name
            ' The caller tag is the item form's own caller name plus "_TabelaPreco", so the search
            ' form can tell this request apart from others made by the same caller.
            Variaveis.frm_Chamou = Me.frm_Chamou_Item & "_TabelaPreco"
            ' The comparison that follows relies on this call returning after the search form has
            ' finished writing into txt_VlUnitario.
            Centra_Pesquisa(frm_PesqTabela_Precos_Itens, Variaveis.frm_Chamou, False, True)

            'Ok Se o valor unitário foi alterado entao, dispara o trigger.
            If txt_Vl_Unitario <> Me.txt_VlUnitario.Text Then
                'Ok Temporariamente joga o valor da tabela de preço para uma variável, para preservar
                'o valor após a trigger
                Dim lbl_Cod_Tabela_Preco As String = ""
                ' Only a numeric label is saved. Otherwise the saved value stays empty, IsNumeric
                ' fails, and the restore step below is skipped.
                If IsNumeric(Me.lbl_Tabela_Preco.Text) Then
                    lbl_Cod_Tabela_Preco = Me.lbl_Tabela_Preco.Text
                End If

                'Ok joga o conteúdo atual de desconto no banco de dados para a variável de trigger
                Variaveis.txt_DescCampo = txt_Vl_Unitario

                'Ok Dispara o trigger de change para o campo de valor unitário
                Call txt_VlUnitario_Validating(Me, New System.ComponentModel.CancelEventArgs())

                'Ok Recoloca o valor da tabela de preço na variavel de memória.
                If IsNumeric(lbl_Cod_Tabela_Preco) Then
                    'Ok Recoloca o valor da tabela de preço
                    Me.lbl_Tabela_Preco.Text = lbl_Cod_Tabela_Preco
                    ' The restored code is copied into Cod_Tabela_Preco_Validar as well as the
                    ' label, so whatever the validator did to either one is undone.
                    Me.Cod_Tabela_Preco_Validar = lbl_Cod_Tabela_Preco
                End If

            End If

            'Ok Normaliza o conteúdo do campo númerico.
            Formata_Campos()

        Catch EX As Exception
            ' Exceptions from the search form or the re-run validator end here, and Formata_Campos
            ' is skipped for that click.
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motivo_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.GotFocus

        ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)

    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.LostFocus

        SemFocus(Me, txt_Motivo_VlUnitario, 1)

    End Sub

    ''' <summary>
    ''' Text made only of spaces counts as empty and shows the required-field message. Validation is
    ''' not cancelled, so the user can leave the field while the icon is shown.
    ''' </summary>
    Private Sub txt_Motivo_VlUnitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating

        If txt_Motivo_VlUnitario.Text = Variaveis.txt_DescCampo Then Exit Sub

        If Trim(txt_Motivo_VlUnitario.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario,
                          "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    ''' <summary>
    ''' Runs only for an item that already has a numeric lbl_ID. It opens the additional-data form
    ''' and may then rewrite the item's observations from the order rule in Ds_Regra_OS. Afterwards
    ''' it refreshes the MD5 marker and reloads the item.
    ''' </summary>
    Private Sub btn_Detalhamento_Informacao_Adicional_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Informacao_Adicional.Click
        Try

            If Not IsNumeric(Me.lbl_ID.Text) Then Exit Sub

            Centra_Detalhamento(frm_Ordem_Servico_Produtos_Dados_Adicionais, 1)

            If Trim(Ds_Regra_OS) <> "" Then
                ' The current observation text goes into Get_Regra_OBS_Ordem_Itens, and the
                ' returned text becomes the whole new DS_OBS value if the user accepts.
                Dim Obs_Item_Regra As String = Get_Regra_OBS_Ordem_Itens(ed_Ordem.Text, ed_Item.Text, txt_OBS.Text, Ds_Regra_OS)

                If Trim(Obs_Item_Regra) <> "" Then
                    ' The prompt appears only when the rule text is not already a substring of the
                    ' observations, so an item whose observations already contain it is not asked
                    ' again.
                    If txt_OBS.Text.IndexOf(Obs_Item_Regra) < 0 Then

                        ' DefaultButton2 makes No the default answer, so pressing Enter leaves the
                        ' database unchanged.
                        If MsgBox("Atualizar Observações de Acordo com a Regra?",
                                  MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                                  My.Application.Info.Title) = MsgBoxResult.Yes Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                            ' DoEvents lets the status text paint before the blocking UPDATE runs.
                            Application.DoEvents()
                            ' Single quotes are doubled so the rule text can sit inside the SQL
                            ' string literal. For example, O'K is written as 'O''K'.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO_ITENS SET DS_OBS = '" & Replace(Obs_Item_Regra, "'", "''") & "' WHERE CD_ORDEM = " & ed_Ordem.Text & " AND CD_ITEM = " & ed_Item.Text)

                            'Ok Faz o Update na TBL_INTERFACE de Dynamics 365 para Integracao Sob Consulta
                            Atualiza_Registro_D4(ed_Ordem.Text, ed_Item.Text, "ORDEM_SERVICO_ITEM", True, 1)
                        End If
                    End If
                End If
            End If


            'Ok coloc MD5 para forçar zerar o cache de comparação qdo alterar o registro
            Call GravarMD5("CD_ORDEM = " & ed_Ordem.Text, "TBL_ORDEM_SERVICO_ITENS", "")

            ' This is reached on every click past the lbl_ID check, whether or not observations
            ' were rewritten, so the MD5 write and the reload always happen.
            Variaveis.Codigo_Pesquisado = Me.ed_Item.Text

            Call Localizar()

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the brand registration form modally with the current code and saved error text. When
    ''' it closes, either the old error is put back or the new code is validated.
    ''' </summary>
    Private Sub lkb_Marca_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Marca.LinkClicked

        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        ' When the field is not numeric, Codigo_Pesquisado keeps whatever value it held before.
        If IsNumeric(Me.txt_Marca.Text) Then Variaveis.Codigo_Pesquisado = CLng(Me.txt_Marca.Text)

        ' The current error text is saved so the branch below can reapply it when the code comes
        ' back unchanged.
        Variaveis.txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Marca))

        CentraMDIFilho_Modal(frm_Materiais_Marca)

        If txt_Marca.Text = Variaveis.txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, Variaveis.txt_Provider, ErrorIconAlignment.MiddleLeft)
        Else
            ' A numeric code that differs from the comparison value is validated straight away, so
            ' its label and error state match the brand chosen in the registration form.
            If IsNumeric(txt_Marca.Text) Then
                Call txt_Marca_Validating(Me, New System.ComponentModel.CancelEventArgs())
                txt_Marca.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors lkb_Marca_LinkClicked for the model field, frm_Materiais_Modelo and
    ''' txt_Modelo_Validating.
    ''' </summary>
    Private Sub lkb_Modelo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Modelo.LinkClicked

        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        If IsNumeric(Me.txt_Modelo.Text) Then Variaveis.Codigo_Pesquisado = CLng(Me.txt_Modelo.Text)

        Variaveis.txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Modelo))

        CentraMDIFilho_Modal(frm_Materiais_Modelo)

        If txt_Modelo.Text = Variaveis.txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, Variaveis.txt_Provider, ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(txt_Modelo.Text) Then
                Call txt_Modelo_Validating(Me, New System.ComponentModel.CancelEventArgs())
                txt_Modelo.Focus()
            End If
        End If

    End Sub

    Private Sub txt_Departamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Departamento.GotFocus

        ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)

    End Sub

    Private Sub txt_Departamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Departamento.KeyDown
        Try

            ' The key stored in Cd_Campo_Pesq opens the department search, just as the button
            ' does.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Departamento_Click(sender, e)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Departamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Departamento.KeyPress

        ' Numeros receives only the key code, not the current text, for whole-number code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Departamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Departamento.LostFocus

        SemFocus(Me, txt_Departamento, 1)

    End Sub

    ''' <summary>
    ''' A numeric code must exist in TBL_DEPARTAMENTOS, or validation is cancelled and focus stays.
    ''' Non-numeric text, including empty, clears the label and error, so a blank department is
    ''' accepted.
    ''' </summary>
    Private Sub txt_Departamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Departamento.Validating
        Try

            If txt_Departamento.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Departamento.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
                Application.DoEvents()

                Dim Rst_Pesquisa As New ADODB.Recordset()

                Dim Sql As String = ""

                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A CursorLocation of 3 is ADO's client-side cursor, which gives a real
                    ' RecordCount for the zero-row test below rather than -1.
                    .CursorLocation = 3
                End With

                'Ok Pesquisa Registro
                Sql = "SELECT DS_DEPARTAMENTO FROM DBO.TBL_DEPARTAMENTOS WHERE CD_DEPARTAMENTO = " & txt_Departamento.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Sql)
                Sql = String.Empty

                If Rst_Pesquisa.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    'Ok Tem Registro na Tabela Auxiliar
                    lbl_Departamento.Text = Rst_Pesquisa.Fields("DS_DEPARTAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Pesquisa.Close()
                Rst_Pesquisa = Nothing
            Else
                lbl_Departamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Not bound with Handles; it runs through the KeyDown handler. It tags frm_Nome with this
    ''' form's name plus "_Departamento" before opening the shared frm_PesqPadrao for
    ''' "frm_Departamentos".
    ''' </summary>
    Private Sub btn_Departamento_Click(sender As Object, e As EventArgs)
        Try

            'Ok Conexão com a Tabela de Departamentos
            Variaveis.frm_Nome = Me.Name & "_Departamento"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubDepartamento_GotFocus(sender As Object, e As EventArgs) Handles txt_SubDepartamento.GotFocus

        ComFocus(Me, txt_SubDepartamento, "Código do Sub-Departamento.", 0)

    End Sub

    Private Sub txt_SubDepartamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubDepartamento.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then Call btn_SubDepartamento_Click(sender, e)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubDepartamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubDepartamento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_SubDepartamento_LostFocus(sender As Object, e As EventArgs) Handles txt_SubDepartamento.LostFocus

        SemFocus(Me, txt_SubDepartamento, 1)

    End Sub

    ''' <summary>
    ''' One lookup in SEL_SUBDEPARTAMENTOS fills the department code, the department label and the
    ''' sub-department label, so choosing a sub-department also sets its department.
    ''' </summary>
    Private Sub txt_SubDepartamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubDepartamento.Validating
        Try

            If txt_SubDepartamento.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubDepartamento.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Sub-Departamento."
                Application.DoEvents()

                Dim Rst_Pesquisa As New ADODB.Recordset()

                Dim Sql As String = ""

                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                'Ok Pesquisa Registro
                Sql = "SELECT CD_DEPARTAMENTO, DS_DEPARTAMENTO, DS_SUBDEPARTAMENTO FROM DBO.SEL_SUBDEPARTAMENTOS WHERE CD_SUBDEPARTAMENTO = " & txt_SubDepartamento.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Sql)
                Sql = String.Empty

                If Rst_Pesquisa.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    'Ok Tem Registro na Tabela Auxiliar

                    'Ok Popula o campo de Departamento
                    txt_Departamento.Text = Rst_Pesquisa.Fields("CD_DEPARTAMENTO").Value
                    'Ok Descricao do Departamento
                    lbl_Departamento.Text = Rst_Pesquisa.Fields("DS_DEPARTAMENTO").Value
                    'Ok Descricao do Sub-Departamento
                    lbl_SubDepartamento.Text = Rst_Pesquisa.Fields("DS_SUBDEPARTAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Pesquisa.Close()
                Rst_Pesquisa = Nothing
            Else
                ' A non-numeric sub-department clears only its own label and leaves the department
                ' fields as they were.
                lbl_SubDepartamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubDepartamento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubDepartamento_Click(sender As Object, e As EventArgs)
        Try

            'Ok Conexão com a Tabela de Sub-Departamentos
            Variaveis.frm_Nome = Me.Name & "_SubDepartamento"
            ' Unlike the department search, this opens a dedicated search form and passes an empty
            ' name.
            Centra_Pesquisa(frm_PesqSubDepartamentos, "", False, False)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try

            ' Braces make SendKeys send the named key that Busca_Descricao_Tecla returns for
            ' Cd_Excluir, so deletion goes through the form's own keyboard handling.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try

            'Ok Chavea a Tela de Exclusão Múltipla com o Nome
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            'Ok Atualiza o Grid Após o Fechamento da Exclusão Múltipla
            Call Carrega_Grid_Itens()

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Requires a numeric lbl_ID. The caller tag gets a "_Simplificado" suffix only when the item
    ''' form was opened from frm_Ordem_Servico_Simplificado.
    ''' </summary>
    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click

        If Not IsNumeric(Me.lbl_ID.Text) Then Exit Sub

        Dim txt_Chamou As String = Me.frm_Chamou_Item
        Select Case txt_Chamou
            Case "frm_Ordem_Servico_Simplificado"
                Variaveis.frm_Chamou = Me.Name & "_Simplificado"

            Case Else
                Variaveis.frm_Chamou = Me.Name
        End Select

        '23/08/2013 - chamar a for com valor 0 sem a tabela de itens para conseguir editar o custo variavel 
        Centra_Detalhamento(frm_Custos_Desdobramentos, 0)

    End Sub

    Private Sub txt_obra_GotFocus(sender As Object, e As EventArgs) Handles txt_obra.GotFocus
        ComFocus(Me, Me.txt_obra, "Código da Obra.", 0)
    End Sub

    Private Sub txt_obra_LostFocus(sender As Object, e As EventArgs) Handles txt_obra.LostFocus
        SemFocus(Me, Me.txt_obra, 1)
    End Sub

    Private Sub txt_obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_obra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_obra_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the department validator's rules for TBL_OBRAS. Here the recordset is declared
    ''' outside the Try, so Fechar_Recordset in Finally receives it on every path, including
    ''' exceptions.
    ''' </summary>
    Private Sub txt_obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_obra.Validating
        Dim Rst_Pesquisa As ADODB.Recordset = Nothing
        Try

            If txt_obra.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_obra.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Rst_Pesquisa = New ADODB.Recordset
                With Rst_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                Dim strSql As String = "SELECT DS_OBRA FROM TBL_OBRAS WHERE CD_OBRA = " & txt_obra.Text & " "
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, strSql)
                strSql = String.Empty

                If Rst_Pesquisa.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    'Ok Carrega descricao da Obra
                    Me.lbl_obra.Text = Rst_Pesquisa.Fields("DS_OBRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Pesquisa.Close()
                Rst_Pesquisa = Nothing
            Else
                Me.lbl_obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_obra, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(Rst_Pesquisa)
        End Try
    End Sub

    ''' <summary>
    ''' Tags frm_Nome with this form's name plus "_Obras" and opens the shared frm_PesqPadrao for
    ''' "frm_Obras", the same pattern as the department search.
    ''' </summary>
    Private Sub btn_obra_Click(sender As Object, e As EventArgs) Handles btn_obra.Click
        Try

            Variaveis.frm_Nome = Me.Name & "_Obras"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the average cost of the material in txt_Produto for the current Codigo_Filial and
    ''' Codigo_Empresa. It returns 0 when no stock row exists or when an exception is reported
    ''' through Trata_Erros.
    ''' </summary>
    Private Function Busca_Valor_Custo_Medio() As Decimal

        Busca_Valor_Custo_Medio = 0

        'Ok Tabela Itens de Pedido
        Dim Rst_Itens_Custo As New ADODB.RecordsetClass

        Try

            Dim Sql As String = String.Empty
            With Rst_Itens_Custo
                .CursorLocation = 3
            End With

            Sql = "SELECT VL_CUSTO_MEDIO FROM TBL_MATERIAIS_ESTOQUE " &
                  "WHERE CD_MATERIAL = ? AND " &
                  "CD_FILIAL = " & Codigo_Filial & " AND " &
                  "CD_EMPRESA = " & Codigo_Empresa & "" & ""

            Dim Cmd_Custo As New ADODB.Command
            Cmd_Custo.ActiveConnection = ConexaoBd.CnBanco
            Cmd_Custo.CommandText = Sql
            ' The material code is bound as a parameter, while branch and company are concatenated
            ' into the text. The adVarChar size follows the text length, with a floor of 1, so
            ' "12345" gets size 5 and an empty product still gets a valid size.
            Cmd_Custo.Parameters.Append(Cmd_Custo.CreateParameter("CD_MATERIAL", ADODB.DataTypeEnum.adVarChar,
                                                                  ADODB.ParameterDirectionEnum.adParamInput,
                                                                  Math.Max(1, Len(Me.txt_Produto.Text)), Me.txt_Produto.Text))

            ' The client cursor set earlier makes RecordCount usable. If several rows match, the
            ' value from the first row is returned.
            Rst_Itens_Custo.Open(Cmd_Custo, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Sql = String.Empty

            If Rst_Itens_Custo.RecordCount > 0 Then
                Busca_Valor_Custo_Medio = Rst_Itens_Custo.Fields("VL_CUSTO_MEDIO").Value
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(Rst_Itens_Custo)
        End Try

    End Function

End Class
