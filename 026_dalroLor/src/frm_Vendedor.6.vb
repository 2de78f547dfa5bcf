' Looks up one entity row by code in the DBO.SEL_VENDEDORES view and copies its columns into the
' form's text boxes, labels and combo boxes, or resets the form for a new entry. Localizar reads
' the shared Codigo_Pesquisado, which is set outside this code, and clears it once the query is
' open. Both methods use the TbClientes recordset: Localizar reopens it on each search, and Novo
' closes it when called with command 2. Both clear the form with Type_Cast first, set the button
' state with Controla_Botoes last, and report progress in frm_Principal's status bar.
Imports ADODB


Partial Public Class frm_Vendedor
    Inherits Form

    ''' <summary>
    ''' Fills the form from the record whose code is in Codigo_Pesquisado, and does nothing when
    ''' that code is 0.
    ''' </summary>
    Private Sub Localizar()
        Try

            'Pesquisar o código digitado
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' Clears the form before loading, so a field whose column fails its check below keeps
            ' the cleared value rather than the previous record's value.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Call Loading_Inicia(False)
            '''Localiza Recordsets

            With TbClientes
                Dim sql As String = ""
                ' A recordset cannot be reopened while open (State 1 is adStateOpen), so any
                ' earlier search result is closed first.
                If .State = 1 Then .Close()
                ' The text from Get_Filtro_Entidade_Filial is appended straight after the closing
                ' parenthesis, so the final WHERE clause is the code match plus that filter.
                sql = "SELECT * FROM DBO.SEL_VENDEDORES WHERE (CD_ENTIDADE = " & Codigo_Pesquisado & ")" & Get_Filtro_Entidade_Filial(Me)
                .Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The code is cleared as soon as the query is issued, so a later call without a
                ' new search code exits at the first check.
                Codigo_Pesquisado = 0

                sql = String.Empty

                If .RecordCount > 0 Then
                    ' Numeric columns are copied only when IsNumeric accepts them, which also
                    ' skips DBNull. Date columns below use IsDate, and text columns use IsDBNull.
                    If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Codigo.Text = .Fields("CD_ENTIDADE").Value
                    If IsNumeric(.Fields("CD_ENTIDADE").Value) Then lbl_Cod.Text = .Fields("CD_ENTIDADE").Value
                    If IsNumeric(.Fields("CD_CIDADE").Value) Then txt_Cidade.Text = .Fields("CD_CIDADE").Value
                    If IsNumeric(.Fields("NR_NUMERO").Value) Then txt_Numero.Text = .Fields("NR_NUMERO").Value
                    If IsNumeric(.Fields("CD_REGIAO").Value) Then txt_Regiao.Text = .Fields("CD_REGIAO").Value
                    If IsNumeric(.Fields("CD_ORIGEM").Value) Then txt_Origem.Text = .Fields("CD_ORIGEM").Value
                    If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                    If IsNumeric(.Fields("PR_COMISSAO").Value) Then txt_PrProdutos.Text = .Fields("PR_COMISSAO").Value
                    If IsNumeric(.Fields("PR_COMISSAO_SERV").Value) Then txt_PrServicos.Text = .Fields("PR_COMISSAO_SERV").Value
                    If IsNumeric(.Fields("PR_COMISSAO_VENDEDOR_INDICADOR").Value) Then txt_PrRecebimento_Comissao.Text = .Fields("PR_COMISSAO_VENDEDOR_INDICADOR").Value
                    If IsNumeric(.Fields("CD_ATIVIDADE_FEDERAL").Value) Then txt_Atividade.Text = .Fields("CD_ATIVIDADE_FEDERAL").Value
                    If IsNumeric(.Fields("PR_MAXIMO_DESCONTO_AVISTA").Value) Then txt_PrMaximo_Desconto_AVista.Text = .Fields("PR_MAXIMO_DESCONTO_AVISTA").Value
                    If IsNumeric(.Fields("PR_MAXIMO_DESCONTO_APRAZO").Value) Then txt_PrMaximo_Desconto_APrazo.Text = .Fields("PR_MAXIMO_DESCONTO_APRAZO").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    If IsDate(.Fields("DT_ANIVERSARIO").Value) Then txt_DtAniversario.Text = .Fields("DT_ANIVERSARIO").Value

                    ' Text columns are copied whenever they are not DBNull, so an empty string
                    ' from the database still overwrites the field.
                    If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then txt_Entidade.Text = .Fields("DS_ENTIDADE").Value
                    If Not IsDBNull(.Fields("NR_IE").Value) Then txt_IE.Text = .Fields("NR_IE").Value
                    If Not IsDBNull(.Fields("NR_CPFCNPJ").Value) Then txt_NrCNPJ.Text = .Fields("NR_CPFCNPJ").Value
                    If Not IsDBNull(.Fields("DS_FANTASIA").Value) Then txt_Fantasia.Text = .Fields("DS_FANTASIA").Value
                    If Not IsDBNull(.Fields("NR_CEP").Value) Then txt_CEP.Text = .Fields("NR_CEP").Value
                    If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then txt_Endereco.Text = .Fields("DS_ENDERECO").Value
                    If Not IsDBNull(.Fields("NR_CAIXAPOSTAL").Value) Then txt_CxPostal.Text = .Fields("NR_CAIXAPOSTAL").Value
                    If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then txt_Complemento.Text = .Fields("DS_COMPLEMENTO").Value
                    If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then txt_Bairro.Text = .Fields("DS_BAIRRO").Value
                    If Not IsDBNull(.Fields("DS_LETRA").Value) Then txt_Letra.Text = .Fields("DS_LETRA").Value
                    If Not IsDBNull(.Fields("NR_INSCMUNICIPAL").Value) Then txt_InscMunicipal.Text = .Fields("NR_INSCMUNICIPAL").Value
                    If Not IsDBNull(.Fields("NR_RG").Value) Then txt_RG.Text = .Fields("NR_RG").Value
                    If Not IsDBNull(.Fields("NR_DDD").Value) Then txt_DDD.Text = .Fields("NR_DDD").Value
                    If Not IsDBNull(.Fields("NR_TELEFONE").Value) Then txt_Telefone.Text = .Fields("NR_TELEFONE").Value
                    If Not IsDBNull(.Fields("NR_FAX").Value) Then txt_Fax.Text = .Fields("NR_FAX").Value
                    If Not IsDBNull(.Fields("NR_CELULAR").Value) Then txt_Celular.Text = .Fields("NR_CELULAR").Value
                    If Not IsDBNull(.Fields("DS_HOME_PAGE").Value) Then txt_Site.Text = .Fields("DS_HOME_PAGE").Value
                    If Not IsDBNull(.Fields("DS_EMAIL").Value) Then txt_Email.Text = .Fields("DS_EMAIL").Value
                    If Not IsDBNull(.Fields("DS_PAI").Value) Then txt_Pai.Text = .Fields("DS_PAI").Value
                    If Not IsDBNull(.Fields("DS_MAE").Value) Then txt_Mae.Text = .Fields("DS_MAE").Value
                    If Not IsDBNull(.Fields("DS_CONJUGUE").Value) Then txt_Conjuge.Text = .Fields("DS_CONJUGUE").Value
                    If Not IsDBNull(.Fields("DS_EMPRESAANT").Value) Then txt_EmpresaTrabalho.Text = .Fields("DS_EMPRESAANT").Value
                    If Not IsDBNull(.Fields("DS_ESCOLARIDADE").Value) Then txt_Escolaridade.Text = .Fields("DS_ESCOLARIDADE").Value
                    If Not IsDBNull(.Fields("DS_NATURALIDADE").Value) Then txt_Naturalidade.Text = .Fields("DS_NATURALIDADE").Value
                    If Not IsDBNull(.Fields("DS_PROFISSAO").Value) Then txt_Profissao.Text = .Fields("DS_PROFISSAO").Value
                    If Not IsDBNull(.Fields("DS_FILIAIS_ACESSO").Value) Then txt_Filiais_Acesso.Text = .Fields("DS_FILIAIS_ACESSO").Value
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                    If Not IsDBNull(.Fields("CD_ALMOXARIFADO").Value) Then txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                    If Not IsDBNull(.Fields("DS_ALMOXARIFADO").Value) Then lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                    If Not IsDBNull(.Fields("CD_OPERADORA").Value) Then txt_Operadora_Celular.Text = .Fields("CD_OPERADORA").Value
                    If Not IsDBNull(.Fields("DS_FILIAL_ENTIDADE").Value) Then txt_Filiais.Text = .Fields("DS_FILIAL_ENTIDADE").Value
                    ' The 0/1 flag is used directly as the list position. For example, X_ATIVO = 1
                    ' selects the second item of cmb_Ativo. The flag has no null check, so a
                    ' DBNull here raises an exception that goes to the Catch.
                    cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                    cmbBloquearNFVenda.SelectedIndex = Convert.ToInt32(.Fields("X_BLOQUEAR_NF_VENDA").Value)

                    '''Localiza Relacionamentos
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    ' Only DS_CIDADE is checked. For example, DS_CIDADE "Curitiba" and DS_UF "PR"
                    ' display as "Curitiba/PR".
                    If Not IsDBNull(.Fields("DS_CIDADE").Value) Then lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                    ' The state abbreviation is kept in the form-level Ds_UF as well as shown in
                    ' the city label.
                    If Not IsDBNull(.Fields("DS_UF").Value) Then Ds_UF = .Fields("DS_UF").Value
                    If Not IsDBNull(.Fields("DS_REGIAO").Value) Then lbl_Regiao.Text = .Fields("DS_REGIAO").Value
                    If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                    If Not IsDBNull(.Fields("DS_ORIGEM").Value) Then lbl_Origem.Text = .Fields("DS_ORIGEM").Value
                    If Not IsDBNull(.Fields("DS_ATIVIDADE_FEDERAL").Value) Then lbl_Atividade.Text = .Fields("DS_ATIVIDADE_FEDERAL").Value
                    If Not IsDBNull(.Fields("DS_OPERADORA").Value) Then lbl_Operadora_Celular.Text = .Fields("DS_OPERADORA").Value

                Else
                    ' When no row matches, the fields stay as Type_Cast left them, the button
                    ' state is still set and the status is reset before leaving.
                    Call Controla_Botoes(4)
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If
            End With

            If Me.ActiveControl IsNot Nothing Then
                ' Captures the focused control's text after the fields are filled, so
                ' txt_DescCampo holds the loaded value rather than the cleared one.
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' The same button state as the not-found branch, applied after a successful load.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
            Exit Sub

        Catch ex As Exception
            ' Every failure above, including conversion errors from the field copies, is passed to
            ' Trata_Erros with the method name and the form name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando selects the entry path: 0 checks the buttons and may save first, 2 closes the shared
    ''' recordset, and any other value goes straight to clearing the form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()


            If Comando = 0 Then
                ' With btn_Novo disabled, the method returns without clearing the form, and the
                ' status bar keeps the "Aguarde" text.
                If btn_Novo.Enabled = False Then
                    Exit Sub
                Else


                    ' The save prompt appears only when btn_Editar is disabled. Answering No
                    ' discards the current input, because Type_Cast clears the form below.
                    If btn_Editar.Enabled = False Then
                        Dim Resposta As Integer = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                        If Resposta = vbYes Then
                            ' Gravar runs before the form is cleared, so it still sees the typed
                            ' values.
                            Call Gravar(0)
                        End If
                    End If

                End If
            End If


            ' Closing TbClientes here means the next Localizar starts from a closed recordset.
            If Comando = 2 Then
                If TbClientes.State = 1 Then TbClientes.Close()
            End If

            ' Clears the fields, then Formata_Campos applies the field formatting, before the
            ' buttons are switched with Controla_Botoes(1).
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
