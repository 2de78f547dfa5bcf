' Company register screen logic: it loads a TBL_EMPRESAS row into the controls, resets the screen
' for a new entry, picks a logo image and checks how many companies the licence allows. Localizar
' and Novo share the form's TbEmpresa recordset and the global Codigo_Pesquisado, which Localizar
' consumes and resets to 0. Indice and Item_Iniciado map stored values back to combo selections,
' Indice by list position and Item_Iniciado by leading code. The routines that have a Try report
' failures through Trata_Erros with the method name, and the longer ones show their progress in
' frm_Principal's status bar.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Empresa

    ''' <summary>
    ''' Novo(0): the New button clears the screen for a new company, first offering to save an edit
    ''' in progress; Novo(2), after a delete, also closes TbEmpresa so the next save inserts.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status text paint before the rest of the work runs on the same
            ' thread.
            Application.DoEvents()

            If Comando = 0 Then
                ' Comando 0 respects btn_Novo: while the button is disabled the call returns
                ' before anything on the screen changes.
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    ' Yes saves through Gravar(0) before the screen is reset below, and No lets
                    ' the typed values be discarded.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' State 1 is adStateOpen. Only Comando 2 closes the recordset; Comando 0 leaves it
            ' open on the last loaded row.
            If Comando = 2 AndAlso TbEmpresa IsNot Nothing AndAlso TbEmpresa.State = 1 Then TbEmpresa.Close()

            Call Type_Cast(Me)
            lbl_CaminhoImagem.Text = ""
            ' Button state 1 is used here for a new entry, against state 4 after Localizar has
            ' loaded a record.
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On failure the status bar keeps the "Aguarde..." text, because the line that sets
            ' "Pronto." is skipped.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the company in Codigo_Pesquisado (TBL_EMPRESAS, the row Gravar updates) into the screen:
    ''' the reverse of Gravar's fields, the CNPJ through the same Cryptografia, the logo from
    ''' DS_LOGOMARCA, and the descriptions of the linked codes through their Validating routines.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' 0 means no record was chosen, so the call returns and leaves the screen untouched.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' TbEmpresa is reused across searches. An open recordset is closed first because ADO
            ' refuses to Open a recordset that is already open.
            If TbEmpresa Is Nothing Then TbEmpresa = New Recordset
            With TbEmpresa
                If .State = 1 Then .Close()
                .ActiveConnection = CnBanco
                ' A client-side cursor gives a real RecordCount for the test below, whereas a
                ' server-side dynamic cursor can report -1.
                .CursorLocation = CursorLocationEnum.adUseClient
                .Open("SELECT * FROM DBO.TBL_EMPRESAS WHERE (CD_EMPRESA = " & CLng(Codigo_Pesquisado) & ")", , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' This is cleared right after the query, whether or not a row was found, so a
                ' later call without a new search returns at the first check.
                Codigo_Pesquisado = 0
                If .RecordCount <= 0 Then
                    ' When no row is found, the buttons go to state 4 and the loading indicator
                    ' ends, with the fields left as Type_Cast set them.
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                Dim Cry As New Cryptografia
                lbl_Cod.Text = .Fields("CD_EMPRESA").Value
                txt_Codigo.Text = lbl_Cod.Text
                ' The IsNumeric, IsDBNull and IsDate guards leave a control as it is when its
                ' column is null, so a Null value never reaches a Text property.
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then txt_Empresa.Text = .Fields("DS_EMPRESA").Value
                If Not IsDBNull(.Fields("NR_CNPJCPF").Value) Then txt_NrCNPJ.Text = Cry.clsCrypto(CStr(.Fields("NR_CNPJCPF").Value), False)
                ' CD_TRIBUTACAO is one-based and the combo is zero-based, so a stored 3 selects
                ' index 2.
                If IsNumeric(.Fields("CD_TRIBUTACAO").Value) Then Indice(cmb_Tributacao, CInt(.Fields("CD_TRIBUTACAO").Value) - 1)
                ' Flags and options are stored as list positions. Indice turns True/False into 1/0
                ' and ignores any position outside the list.
                Indice(cmb_Ativa, .Fields("X_ATIVA").Value)
                Indice(cmb_Conta_Ctb_Automatica, .Fields("X_GERA_CONTA_CTB_AUTOMATICA").Value)
                Indice(cmb_Usa_Controle_Por_Lote, .Fields("X_USA_CONTROLE_LOTES").Value)
                Indice(cmb_Usa_Controle_Por_Almoxarifado, .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value)
                Indice(cmb_VolumeAuto, .Fields("X_CAL_VOL_AUTOMATICO").Value)
                Indice(cmb_Natureza_Estoque, .Fields("X_NATUREZA_ESTOQUE_USUARIO").Value)
                Indice(cmb_Tipo_Embalagem, .Fields("X_USA_TIPO_EMBALAGEM").Value)
                ' These two columns hold a code that leads the item text, so they are matched by
                ' prefix rather than by position.
                Item_Iniciado(cmb_Tipo_Empresa, .Fields("NR_TIPO_EMPRESA").Value)
                Item_Iniciado(cmb_Regime_Tributacao, .Fields("NR_REGIME_TRIBUTACAO").Value)
                Indice(cmb_CodProduto_NFE, .Fields("NR_CODIGO_PRODUTO_NFE").Value)
                Indice(cmb_Gera_ConsumoOP, .Fields("X_GERA_MSG_CONSUMO_OP").Value)
                Indice(cmb_Forma_Rateio_NF_Entrada, .Fields("NR_FORMA_RATEIO_FRETE_NF_ENTRADA").Value)
                Indice(cmb_Divide_Comissao_Vendedores, .Fields("X_DIVIDE_COMISSAO_VENDEDOR").Value)
                Indice(cmb_Usa_Conta_CTB_Matriz_Filial, .Fields("X_USA_CONTA_CTB_MATRIZ_FILIAL").Value)
                Indice(cmb_Conta_Adto_Cliente, .Fields("X_GERAR_CONTA_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value)
                Indice(cmb_Conta_Adto_Fornecedor, .Fields("X_GERAR_CONTA_ADIANTAMENTO_FORNECEDOR_AUTOMATICO").Value)
                Indice(cmb_Saldos_Custos_Orcados_Realizados, .Fields("X_CONTROLAR_SALDO_ORCADO_REALIZADO").Value)
                Indice(cmb_Lei_Transparencia, .Fields("NR_PADRAO_LEI_TRANSPARENCIA").Value)
                Indice(cmb_Metodo_Gerar_LeiTransparencia, .Fields("NR_METODO_GERAR_OBS_LEI_TRANSPARENCIA").Value)
                Indice(cmb_Observacao_Servico_Retido, .Fields("NR_METODO_GERAR_OBSERVACAO_IMPOSTO_SERVICO").Value)
                If IsNumeric(.Fields("PR_DESPESAS_VENDA").Value) Then txt_Despesas_Venda.Text = .Fields("PR_DESPESAS_VENDA").Value
                If IsNumeric(.Fields("PR_DESPESAS_ADMINISTRATIVAS").Value) Then txt_Despesas_Administrativas.Text = .Fields("PR_DESPESAS_ADMINISTRATIVAS").Value
                If IsNumeric(.Fields("PR_DESPESAS_FINANCEIRAS").Value) Then txt_Despesas_Financeiras.Text = .Fields("PR_DESPESAS_FINANCEIRAS").Value
                If IsNumeric(.Fields("PR_DESPESAS_GERAIS").Value) Then txt_Despesas_Gerais.Text = .Fields("PR_DESPESAS_GERAIS").Value
                If IsNumeric(.Fields("PR_PROVISAO_CSLL").Value) Then txt_Provisao_CSLL.Text = .Fields("PR_PROVISAO_CSLL").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value) Then txt_Conta_CTB_Adto_Cliente.Text = .Fields("CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR_AUTOMATICO").Value) Then txt_Conta_CTB_Adto_Fornecedor.Text = .Fields("CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR_AUTOMATICO").Value
                If IsNumeric(.Fields("NR_DIAS_LIBERAR_VENDAS").Value) Then txt_NrDiasLibera_Venda.Text = .Fields("NR_DIAS_LIBERAR_VENDAS").Value
                If IsNumeric(.Fields("CD_CONTA_CORRENTE_TARIFA_TEF").Value) Then txt_Conta_Corrente_Tarifa_TEF.Text = .Fields("CD_CONTA_CORRENTE_TARIFA_TEF").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_TARIFA_TEF").Value) Then txt_Conta_Contabil_Tarifa_TEF.Text = .Fields("CD_CONTA_CTB_TARIFA_TEF").Value
                If IsNumeric(.Fields("CD_HISTORICO_TARIFA_TEF").Value) Then txt_Historico_Tarifa_TEF.Text = .Fields("CD_HISTORICO_TARIFA_TEF").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO_TARIFA_TEF").Value) Then txtCentroCusto.Text = .Fields("CD_CENTRO_CUSTO_TARIFA_TEF").Value
                If IsNumeric(.Fields("NR_PREFIXO_EAN").Value) Then txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Text = .Fields("NR_PREFIXO_EAN").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL_TARIFA_TEF").Value) Then txt_ContaGerencial.Text = .Fields("CD_CONTA_GERENCIAL_TARIFA_TEF").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                ' Logins are looked up by user code in TBL_USUARIOS, once for the creating user
                ' and once for the last-updating user.
                If IsNumeric(.Fields("CD_USUARIO").Value) Then lbl_Usuario.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LOGIN", "DBO.TBL_USUARIOS", "CD_CODUSUARIO = " & .Fields("CD_USUARIO").Value)
                If IsNumeric(.Fields("CD_USUARIOAT").Value) Then lbl_UsuarioAt.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LOGIN", "DBO.TBL_USUARIOS", "CD_CODUSUARIO = " & .Fields("CD_USUARIOAT").Value)

                ' Both are cleared first, so a company without a logo does not keep the previous
                ' company's image, and the path stays empty because no file has been picked for
                ' this record.
                img_Foto.Image = Nothing
                lbl_CaminhoImagem.Text = ""
                If Not IsDBNull(.Fields("DS_LOGOMARCA").Value) Then
                    Dim Logomarca As Byte() = .Fields("DS_LOGOMARCA").Value
                    If Logomarca IsNot Nothing AndAlso Logomarca.Length > 0 Then
                        Using Fluxo As New MemoryStream(Logomarca)
                            ' Copying into a new Bitmap detaches the image from the stream, which
                            ' is disposed at End Using. An image read from a stream needs that
                            ' stream for as long as it is in use.
                            img_Foto.Image = New Bitmap(Image.FromStream(Fluxo))
                        End Using
                    End If
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()
            ' The Validating handlers are called directly to fill the description labels of the
            ' loaded codes. Their CancelEventArgs are thrown away, so a code that no longer exists
            ' does not stop the load.
            txt_Entidade_Validating(txt_Entidade, New CancelEventArgs)
            txt_Conta_CTB_Adto_Cliente_Validating(txt_Conta_CTB_Adto_Cliente, New CancelEventArgs)
            txt_Conta_CTB_Adto_Fornecedor_Validating(txt_Conta_CTB_Adto_Fornecedor, New CancelEventArgs)
            txt_Conta_Corrente_Tarifa_TEF_Validating(txt_Conta_Corrente_Tarifa_TEF, New CancelEventArgs)
            txt_Conta_Contabil_Tarifa_TEF_Validating(txt_Conta_Contabil_Tarifa_TEF, New CancelEventArgs)
            txt_Historico_Tarifa_TEF_Validating(txt_Historico_Tarifa_TEF, New CancelEventArgs)
            txtCentroCusto_Validating(txtCentroCusto, New CancelEventArgs)
            txt_ContaGerencial_Validating(txt_ContaGerencial, New CancelEventArgs)

            Call Controla_Botoes(4)
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The loading indicator is ended on failure too, so it does not stay on screen.
            Call Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The combo's item at the stored index (Gravar stores SelectedIndex); nothing for an index out of the list.</summary>
    Private Shared Sub Indice(ByVal Combo As ComboBox, ByVal Valor As Object)
        If IsDBNull(Valor) OrElse Valor Is Nothing Then Exit Sub
        ' True gives 1 and False gives 0. Anything else goes through Val, so "2" gives 2 and a
        ' non-numeric text gives 0, which selects the first item.
        Dim Posicao As Integer = If(TypeOf Valor Is Boolean, If(CBool(Valor), 1, 0), CInt(Val(Convert.ToString(Valor))))
        ' A position out of range, such as -1 or one past the last item, leaves the current
        ' selection as it was.
        If Posicao >= 0 AndAlso Posicao < Combo.Items.Count Then Combo.SelectedIndex = Posicao
    End Sub

    ''' <summary>The combo's item whose text starts with the stored code ("1 - Comércio" for 1, as Gravar keeps the code of the text).</summary>
    Private Shared Sub Item_Iniciado(ByVal Combo As ComboBox, ByVal Valor As Object)
        If IsDBNull(Valor) OrElse Valor Is Nothing Then Exit Sub
        Dim Codigo As String = Trim(Convert.ToString(Valor))
        For i As Integer = 0 To Combo.Items.Count - 1
            Dim Texto As String = Convert.ToString(Combo.Items(i))
            ' The text must start with the code, and the character after it must not be a digit.
            ' Code 1 matches "1 - Comércio" but not "10 - ...", whose second character is 0. The
            ' appended space supplies a character to test when the text is exactly the code.
            If Trim(Mid(Texto, 1, Len(Codigo))) = Codigo AndAlso Not Char.IsDigit(Mid(Texto & " ", Len(Codigo) + 1, 1)(0)) Then
                Combo.SelectedIndex = i
                ' The first matching item wins; if nothing matches, the selection stays unchanged.
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>Picks the company logo in a file; Gravar stores it (DS_LOGOMARCA) from lbl_CaminhoImagem.</summary>
    Private Sub Carrega_Foto()
        Try
            Using Dialogo As New OpenFileDialog With {.Title = "Selecione a Imagem",
                                                      .Filter = "Imagens (*.jpg;*.jpeg;*.png;*.bmp;*.gif)|*.jpg;*.jpeg;*.png;*.bmp;*.gif"}
                ' A cancelled dialog keeps the current image and path.
                If Dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
                Using Original As Image = Image.FromFile(Dialogo.FileName)
                    ' Image.FromFile keeps the file locked until the image is disposed. Making a
                    ' copy lets Using release the file at once.
                    img_Foto.Image = New Bitmap(Original)
                End Using
                ' The path is set only after the image has loaded, so a file that fails to load
                ' leaves the previous path in place.
                lbl_CaminhoImagem.Text = Dialogo.FileName
            End Using
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The licence's number of companies (NR_EMPRESAS_LIBERADAS of TBL_CONFIGURACOES_PERSONALIZACAO,
    ''' read through Cryptografia as the company selection reads it: its first three digits) must be
    ''' above the companies already registered for one more to be added. No licence row, or a value
    ''' that does not read as a number, refuses.
    ''' </summary>
    Private Function Verifica_Numero_Empresas() As Boolean
        Try
            Dim Liberadas As Object = Busca_Valor_Parametros("SELECT TOP 1 NR_EMPRESAS_LIBERADAS FROM DBO.TBL_CONFIGURACOES_PERSONALIZACAO WHERE NR_EMPRESAS_LIBERADAS IS NOT NULL")
            If Liberadas Is Nothing Then Return False
            Dim Cry As New Cryptografia
            ' Only the first three characters of the decrypted value count. A value that starts
            ' with 005 allows 5 companies.
            Dim Quantidade As String = Mid(Cry.clsCrypto(CStr(Liberadas), False), 1, 3)
            If Not IsNumeric(Quantidade) Then Return False
            ' Only companies with a code above 0 are counted; the 0 is passed as the query's
            ' parameter.
            Dim Cadastradas As Object = Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA > ?", 0L)
            ' A null count is taken as 0. With 5 allowed and 5 registered, 5 < 5 is False, so the
            ' new company is refused.
            Return CLng(If(Cadastradas, 0)) < CLng(Quantidade)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' Any error also refuses, so a failed check never allows another company.
            Return False
        End Try
    End Function

End Class
