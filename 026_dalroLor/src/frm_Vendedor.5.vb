' Saves a salesperson record from this form into the entities table through an ADODB recordset.
' Gravar first flags empty required fields on the shared error provider, and it stops while any
' control on the form still shows an error. It then opens TbClientes on a code-0 query for a new
' record, or edits the row the open recordset is already on, copies every control into that row
' and calls Update. Afterwards it fetches the new identity when needed and reloads the record
' through Localizar. When another form opened this one for lookup, it writes the code into that
' form's seller box and closes.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Vendedor
    Inherits System.Windows.Forms.Form

#Region " Variaveis Locais "

#End Region

#Region " Controles "

#End Region

#Region " Rotinas de Manutencao de Rotinas "

    ''' <summary>
    ''' When Comando is 0, the button state is changed through Controla_Botoes(4) after a successful
    ''' save. Any other value leaves the buttons as they are.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)

        Try

            ' Nothing is validated or written while the save button is disabled.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' A Tab is sent so the focused control loses focus. The DoEvents below lets the queued
            ' key and the status text be processed before the checks read the boxes.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each check only adds an error mark and none of them exits, so every missing field is
            ' flagged in one pass. Verifica_ErrorProvider decides later whether to stop.
            If Trim(txt_Entidade.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Razão Social do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Fantasia.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_NrCNPJ.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ/CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_CEP.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The city is tested with IsNumeric rather than for blank text, so a non-numeric entry
            ' is rejected as well as an empty one.
            If Not IsNumeric(CStr(txt_Cidade.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Endereco.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "Descrição do Endereço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Bairro.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "Descrição do Bairro é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Filial.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The IE validation handler is run directly with a new CancelEventArgs. Its Cancel
            ' flag is never read here; only the error marks it leaves are checked below.
            Dim Contador As New CancelEventArgs

            txt_IE_Validating(Me, Contador)

            ' If any control still carries an error mark, the user is warned, focus is moved to a
            ' flagged control and nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbClientes

                Dim vWhere As String = ""

                ' State 0 means the recordset is closed. The query filters on code 0 only to get
                ' an updatable, pessimistically locked recordset with the table's columns for the
                ' AddNew below.
                If .State = 0 Then

                    vWhere = "SELECT * FROM DBO.TBL_ENTIDADES " +
                             "WHERE (CD_ENTIDADE = 0)"

                    .Open(vWhere, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    vWhere = String.Empty

                ElseIf Not IsNumeric(lbl_Cod.Text) Then

                    ' For a new record, an already open recordset is closed and reopened on the
                    ' code-0 query. The AddNew then starts from a fresh recordset rather than from
                    ' the result of an earlier search.
                    .Close()

                    vWhere = "SELECT * FROM DBO.TBL_ENTIDADES " +
                             "WHERE (CD_ENTIDADE = 0)"

                    .Open(vWhere, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    vWhere = String.Empty

                End If

                ' A non-numeric code label marks a new record. The creating user is set only here,
                ' while CD_USUARIOAT is overwritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("NR_CPFCNPJ").Value = txt_NrCNPJ.Text
                .Fields("DS_ENTIDADE").Value = txt_Entidade.Text
                .Fields("DS_FANTASIA").Value = txt_Fantasia.Text
                .Fields("NR_CEP").Value = txt_CEP.Text
                .Fields("CD_CIDADE").Value = txt_Cidade.Text
                .Fields("DS_ENDERECO").Value = txt_Endereco.Text
                .Fields("NR_CAIXAPOSTAL").Value = txt_CxPostal.Text
                .Fields("DS_BAIRRO").Value = txt_Bairro.Text
                .Fields("NR_INSCMUNICIPAL").Value = txt_InscMunicipal.Text
                .Fields("NR_RG").Value = txt_RG.Text
                .Fields("DS_HOME_PAGE").Value = txt_Site.Text
                .Fields("DS_EMAIL").Value = txt_Email.Text
                .Fields("DT_ANIVERSARIO").Value = txt_DtAniversario.Text
                .Fields("DS_PAI").Value = txt_Pai.Text
                .Fields("DS_MAE").Value = txt_Mae.Text
                .Fields("DS_CONJUGUE").Value = txt_Conjuge.Text
                .Fields("DS_EMPRESAANT").Value = txt_EmpresaTrabalho.Text
                .Fields("DS_ESCOLARIDADE").Value = txt_Escolaridade.Text
                .Fields("DS_NATURALIDADE").Value = txt_Naturalidade.Text
                .Fields("DS_PROFISSAO").Value = txt_Profissao.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                ' CDbl throws on blank or non-numeric percentage text. Control then jumps to the
                ' Catch before Update, so nothing is written.
                .Fields("PR_COMISSAO").Value = CDbl(txt_PrProdutos.Text)
                .Fields("PR_COMISSAO_SERV").Value = CDbl(txt_PrServicos.Text)
                .Fields("PR_COMISSAO_VENDEDOR_INDICADOR").Value = CDbl(txt_PrRecebimento_Comissao.Text)
                .Fields("PR_MAXIMO_DESCONTO_AVISTA").Value = CDbl(txt_PrMaximo_Desconto_AVista.Text)
                .Fields("PR_MAXIMO_DESCONTO_APRAZO").Value = CDbl(txt_PrMaximo_Desconto_APrazo.Text)
                ' X_VENDEDOR is always 1 from this form. Both combos store their SelectedIndex, so
                ' the order of their items decides the stored value; for example, the first item
                ' is saved as 0.
                .Fields("X_VENDEDOR").Value = 1
                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("X_BLOQUEAR_NF_VENDA").Value = cmbBloquearNFVenda.SelectedIndex

                If Not IsDBNull(txt_Letra.Text) Then
                    .Fields("DS_LETRA").Value = txt_Letra.Text
                End If

                ' Optional text fields that are blank or only spaces are stored as DBNull rather
                ' than as an empty string.
                If Trim(txt_Complemento.Text) <> "" Then
                    .Fields("DS_COMPLEMENTO").Value = txt_Complemento.Text
                Else
                    .Fields("DS_COMPLEMENTO").Value = DBNull.Value
                End If

                ' A blank state registration is stored as the literal text "ISENTO".
                If Trim(txt_IE.Text) = "" Then
                    .Fields("NR_IE").Value = "ISENTO"
                Else
                    .Fields("NR_IE").Value = txt_IE.Text
                End If

                If Trim(txt_DDD.Text) <> "" Then
                    .Fields("NR_DDD").Value = txt_DDD.Text
                Else
                    .Fields("NR_DDD").Value = DBNull.Value
                End If

                If Trim(txt_Telefone.Text) <> "" Then
                    .Fields("NR_TELEFONE").Value = txt_Telefone.Text
                Else
                    .Fields("NR_TELEFONE").Value = DBNull.Value
                End If

                If Trim(txt_Fax.Text) <> "" Then
                    .Fields("NR_FAX").Value = txt_Fax.Text
                Else
                    .Fields("NR_FAX").Value = DBNull.Value
                End If

                If Trim(txt_Celular.Text) <> "" Then
                    .Fields("NR_CELULAR").Value = txt_Celular.Text
                Else
                    .Fields("NR_CELULAR").Value = DBNull.Value
                End If

                If Trim(txt_Filiais_Acesso.Text) <> "" Then
                    .Fields("DS_FILIAIS_ACESSO").Value = txt_Filiais_Acesso.Text
                Else
                    .Fields("DS_FILIAIS_ACESSO").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                If Trim(txt_Filiais.Text) <> "" Then
                    .Fields("DS_FILIAL_ENTIDADE").Value = txt_Filiais.Text
                Else
                    .Fields("DS_FILIAL_ENTIDADE").Value = DBNull.Value
                End If

                ' Numeric code fields fall back to DBNull when the text isn't numeric. For
                ' example, "12" is stored, while "" or "abc" becomes NULL instead of raising an
                ' error.
                If IsNumeric(txt_Numero.Text) Then
                    .Fields("NR_NUMERO").Value = txt_Numero.Text
                Else
                    .Fields("NR_NUMERO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Regiao.Text) Then
                    .Fields("CD_REGIAO").Value = txt_Regiao.Text
                Else
                    .Fields("CD_REGIAO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Origem.Text) Then
                    .Fields("CD_ORIGEM").Value = txt_Origem.Text
                Else
                    .Fields("CD_ORIGEM").Value = DBNull.Value
                End If

                If IsNumeric(txt_Atividade.Text) Then
                    .Fields("CD_ATIVIDADE_FEDERAL").Value = txt_Atividade.Text
                Else
                    .Fields("CD_ATIVIDADE_FEDERAL").Value = DBNull.Value
                End If

                If IsNumeric(txt_Almoxarifado.Text) Then
                    .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                Else
                    .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Operadora_Celular.Text) Then
                    .Fields("CD_OPERADORA").Value = txt_Operadora_Celular.Text
                Else
                    .Fields("CD_OPERADORA").Value = DBNull.Value
                End If

                ' Update writes the row. After an AddNew this inserts it; otherwise it changes the
                ' current row.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Comando = 0 Then
                Controla_Botoes(4)
            End If

            ' A new record has no code until after Update, so it is read back with Busca_Identity
            ' on the entities table. The result is copied to both the label and the code box.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES")
                txt_Codigo.Text = lbl_Cod.Text
            End If

            ' Codigo_Pesquisado must be set before Localizar, which uses it to reload and show the
            ' saved record.
            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

            ' A non-empty frm_Detalhamento holds the name of the form that opened this one for
            ' lookup. An unmatched name skips the Select, but the form still resets and closes.
            If frm_Detalhamento <> "" Then

                Select Case frm_Detalhamento

                    Case "frm_Notas_Faturamento_Itens"

                        frm_Notas_Faturamento_Itens.txt_Vendedor.Text = lbl_Cod.Text

                    Case "frm_Notas_Faturamento_Itens_Comissao"

                        frm_Notas_Faturamento_Itens_Comissao.txt_Vendedor.Text = lbl_Cod.Text

                    Case "frm_Notas_Faturamento_Servicos"

                        frm_Notas_Faturamento_Servicos.txt_Vendedor.Text = lbl_Cod.Text

                    Case "frm_Outras_Notas_Itens"

                        frm_Outras_Notas_Itens.txt_Vendedor.Text = lbl_Cod.Text

                    Case "frm_Pedidos_Itens"

                        frm_Pedidos_Itens.txt_Vendedor.Text = lbl_Cod.Text

                    Case "frm_Pedidos_Itens_Comissao"

                        frm_Pedidos_Itens_Comissao.txt_Vendedor.Text = lbl_Cod.Text

                    Case "frm_Vendedor_Comissao"

                        frm_Vendedor_Comissao.txt_Vendedor.Text = lbl_Cod.Text

                End Select

                ' The search state is reset and the record reloaded before closing.
                Codigo_Pesquisado = lbl_Cod.Text
                txt_DescCampo = ""

                Call Localizar()

                ' Closing hands control back to the calling form with its seller box filled. Exit
                ' Sub skips the "Pronto." status.
                Me.Close()

                Exit Sub

            Else

                frm_Principal.st_Status.Text = "Pronto."

            End If

        Catch ex As Exception

            ' The pending edit is cancelled only when the recordset is open (State 1) and on a
            ' record. This keeps half-assigned fields from being carried into the next save. The
            ' error then goes to Trata_Erros with this method's name.
            If TbClientes.State = 1 AndAlso Not TbClientes.BOF AndAlso Not TbClientes.EOF Then TbClientes.CancelUpdate()

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
