' Stages the selected CT-e (transport documents) in per-user temporary tables and validates the
' import form before anything is written. Importar_Dados first clears the current user's rows from
' the three temporary tables. Then, for each entry in Nota, it finds or creates the supplier,
' writes one header row, and writes one item row for each entry in Documentos that has the same
' key. The CME box handlers look up the stock nature code, and the result enables or disables the
' accounting account and history controls. btn_Importar_Click runs ValidarCamposImportacao first,
' and only when it returns True does it collect the checked keys and pass them to
' Importar_Nota_Compra.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.IntegracaoTalroLix.Modelos.Entrada

Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each CT-e is saved as it is processed. If a later CT-e fails, the rows already written for
    ''' earlier ones stay in the temporary tables until the next run clears them.
    ''' </summary>
    Private Sub Importar_Dados()

        Try
            Dim CD_FORNECEDOR As String = ""

            Dim campo As String

            Dim CD_ITEM As Int64 = 0

            Dim rsTem As ADODB.Recordset

            Dim rsTemItens As ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()

            ' Each delete is filtered by CD_USUARIO, so only this user's staged data is reset. The
            ' installments table is cleared here even though this method writes no installment
            ' rows.
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_CTE_IMPORTAR           WHERE CD_USUARIO = {0}", Codigo_Usuario))
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_CTE_IMPORTAR_ITENS     WHERE CD_USUARIO = {0}", Codigo_Usuario))
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_CTE_IMPORTAR_PARCELAS  WHERE CD_USUARIO = {0}", Codigo_Usuario))

            ' Both recordsets are created once and reused for every row in the loops. Each row
            ' closes and reopens them.
            rsTem = New Recordset With {.ActiveConnection = CnBanco, .CursorLocation = CursorLocationEnum.adUseClientBatch}
            rsTemItens = New Recordset With {.ActiveConnection = CnBanco, .CursorLocation = CursorLocationEnum.adUseClientBatch}

            For Each ht In Nota

                frm_Principal.st_Status.Text = "Aguarde... Buscando Entidade."
                System.Windows.Forms.Application.DoEvents()
                ' The stored CNPJ is normalized with LIMPAR_CNPJ_ALFANUMERICO before it is
                ' compared, and only entities flagged X_FORNECEDOR = 1 match. Doubling the
                ' apostrophes keeps the emitter's CNPJ inside a single SQL literal. A non-numeric
                ' result means no supplier was found.
                CD_FORNECEDOR = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                        "CD_ENTIDADE",
                        "TBL_ENTIDADES",
                        "DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & Replace(ht.Emitente.CNPJ, "'", "''") & "' AND X_FORNECEDOR = 1", "", "")

                If Not IsNumeric(CD_FORNECEDOR) Then

                    ' When no supplier is found, Gravar_Fornecedor is tried with the emitter data.
                    ' If it returns False, the method returns at once, skipping Loading_Fim and
                    ' the remaining CT-e.
                    If Not (Gravar_Fornecedor(CD_FORNECEDOR, ht.Emitente)) Then

                        MsgBox("Entidade da CT-e não foi Localizado!", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title)

                        Return

                    End If

                End If

                frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Cabeçalho CT-e."

                System.Windows.Forms.Application.DoEvents()

                campo = ""
                ' ADO raises an error when Open is called on a recordset that is already open, so
                ' it is closed first.
                If rsTem.State = ObjectStateEnum.adStateOpen Then rsTem.Close()

                campo = ("SELECT *  FROM DBO.TMP_CTE_IMPORTAR WHERE (CD_ID = 0)")

                ' The CD_ID = 0 filter is expected to match no rows. It yields an empty recordset
                ' with the table's columns, so AddNew can append a new row without loading
                ' existing data.
                rsTem.Open(campo, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                campo = String.Empty

                rsTem.AddNew()

                rsTem.Fields("CD_USUARIO").Value = Codigo_Usuario

                rsTem.Fields("CD_FORNECEDOR").Value = CD_FORNECEDOR
                rsTem.Fields("DS_FORNECEDOR").Value = ht.Emitente.xNome
                rsTem.Fields("NR_CPFCNPJ_FORNECEDOR").Value = ht.Emitente.CNPJ
                ' The emission date is parsed with the current culture and stored as yyyy/MM/dd
                ' text.
                rsTem.Fields("DT_EMISSAO").Value = System.DateTime.Parse(ht.dEmi).ToString("yyyy/MM/dd")
                ' The entry date falls back to the emission date when dSaiEnt is Nothing. Unlike
                ' DT_EMISSAO, both values are stored as received, without being reformatted.
                If ht.dSaiEnt IsNot Nothing Then
                    rsTem.Fields("DT_ENTRADA").Value = ht.dSaiEnt
                Else
                    rsTem.Fields("DT_ENTRADA").Value = ht.dEmi
                End If
                ' These three header codes are always set to 1 here. The form's carteira and forma
                ' de pagamento boxes are not read.
                rsTem.Fields("CD_FRETE").Value = 1
                rsTem.Fields("CD_CARTEIRA").Value = 1
                rsTem.Fields("CD_FORMA_PAGAMENTO").Value = 1
                rsTem.Fields("DS_SERIE").Value = ht.serie
                rsTem.Fields("DS_OBS").Value = ""
                rsTem.Fields("NR_DOCUMENTO").Value = ht.nNF
                rsTem.Fields("NR_CHAVE_CTE").Value = ht.nChave
                rsTem.Fields("DS_MODELO").Value = ht.cMod

                ' Municipality codes from the CT-e are matched against CD_RAIS. ToInteger gives 0
                ' for text it cannot convert, and the query's default of 0 covers a missing row.
                ' Only positive codes are written, so an unmatched city leaves its column
                ' unassigned.
                Dim codigoCidadeOrigem As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CIDADE FROM TBL_ENDERECO_CIDADES WHERE CD_RAIS = {Funcoes.ToInteger(ht.cMunIni, 0)}", 0, False)
                Dim codigoCidadeDestino As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_CIDADE FROM TBL_ENDERECO_CIDADES WHERE CD_RAIS = {Funcoes.ToInteger(ht.cMunFim, 0)}", 0, False)

                If codigoCidadeOrigem > 0 Then
                    rsTem.Fields("CD_CIDADE_ORIGEM").Value = codigoCidadeOrigem
                End If

                If codigoCidadeDestino > 0 Then
                    rsTem.Fields("CD_CIDADE_DESTINO").Value = codigoCidadeDestino
                End If

                ' All commas become dots, then all dots become commas, so both "1234.56" and
                ' "1234,56" end up as "1234,56" before Convert.ToDecimal. That conversion uses the
                ' current culture.
                rsTem.Fields("VL_TOTAL").Value = Convert.ToDecimal(ht.Total.vTPrest.Replace(",", ".").Replace(".", ","))
                rsTem.Update()

                ' Selects the document entries linked to this header by an exact key match. A
                ' header with no match gets no item rows.
                Dim c As IEnumerable(Of _Importar_CTe.nDocumentos) = From p As _Importar_CTe.nDocumentos In Documentos
                                                                     Where p.nChave.Equals(ht.nChave)
                                                                     Select p

                ' Resetting the counter makes item numbering restart at 1 for each CT-e.
                CD_ITEM = 0

                For Each d In c

                    If rsTemItens.State = ObjectStateEnum.adStateOpen Then rsTemItens.Close()

                    campo = ("SELECT *  FROM DBO.TMP_CTE_IMPORTAR_ITENS WHERE (CD_ID = 0)")

                    rsTemItens.Open(campo, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    campo = String.Empty

                    rsTemItens.AddNew()

                    CD_ITEM += 1

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Dados Produtos CT-e."

                    System.Windows.Forms.Application.DoEvents()

                    rsTemItens.Fields("CD_USUARIO").Value = Codigo_Usuario
                    rsTemItens.Fields("CD_ITEM").Value = CD_ITEM
                    rsTemItens.Fields("NR_DOCUMENTO").Value = d.nDoc
                    rsTemItens.Fields("NR_CHAVE_CTE").Value = d.nChave
                    ' The value is converted from dot to comma, parsed with CDbl under the current
                    ' culture, and turned back into text with a dot. For example, "150.75" becomes
                    ' "150,75", then 150.75, then "150.75", which is stored as a string.
                    rsTemItens.Fields("VL_TOTAL").Value = Replace(CDbl(Replace(d.nDocFisc, ".", ",")), ",", ".")

                    rsTemItens.Fields("TIPO_DOCUMENTO").Value = d.nTpDoc
                    rsTemItens.Fields("NR_CHAVE_NFE").Value = d.nChaveNFE

                    ' The NF emission date is written only when it is present, otherwise the
                    ' column is left unassigned.
                    If d.ndEmi IsNot Nothing Then
                        rsTemItens.Fields("DT_EMISSAO_NF").Value = System.DateTime.Parse(d.ndEmi).ToString("yyyy/MM/dd")
                    End If

                    rsTemItens.Update()

                Next

            Next

            ' This line is reached only after every CT-e has been written. The early Return and
            ' the Catch path both skip it.
            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_CME_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME.GotFocus
        Call ComFocus(Me, txt_CME, "Código da Natureza do Estoque.", 0)
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME.LostFocus
        Call SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        ' Each keystroke is passed to Numeros by its character code, and the code it returns
        ' replaces the typed character, so Numeros decides which keys this field accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating
        Try
            ' Empty text sets an error but does not cancel, so focus may still leave the box. Text
            ' equal to txt_DescCampo changes nothing, and only numeric text reaches the database.
            If txt_CME.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_CME.Text = ""
            ElseIf txt_CME.Text = txt_DescCampo Then
            ElseIf IsNumeric(txt_CME.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                System.Windows.Forms.Application.DoEvents()
                Dim rs As New ADODB.Recordset

                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                    ' The lookup is limited to transaction 1 and the current company. The text is
                    ' concatenated directly, and this branch runs only after IsNumeric has
                    ' accepted it.
                    sql = "SELECT DS_CME, X_INFORMAR_CONTA_CTB_ENTRADAS FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME.Text & ") AND (CD_TRANSACAO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, sql)
                    sql = String.Empty
                    ' An unknown code cancels validation, which keeps focus in the box, and
                    ' disables both the accounting account and history groups.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                        lab_Conta_Contabil.Enabled = False
                        txt_Conta_Contabil.Enabled = False
                        lbl_Conta_Contabil.Enabled = False
                        btn_Conta_Contabil.Enabled = False

                        lab_Historico.Enabled = False
                        txt_Historico.Enabled = False
                        lbl_Historico.Enabled = False
                        btn_Historico.Enabled = False
                    Else
                        lbl_CME.Text = .Fields("DS_CME").Value
                        ' Passing an empty message clears any error set by an earlier failed
                        ' lookup.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)

                        ' The X_INFORMAR_CONTA_CTB_ENTRADAS flag on the chosen code decides
                        ' whether the user may fill in the accounting account and history. Both
                        ' groups are always switched together.
                        If .Fields("X_INFORMAR_CONTA_CTB_ENTRADAS").Value = True Then

                            lab_Conta_Contabil.Enabled = True
                            txt_Conta_Contabil.Enabled = True
                            lbl_Conta_Contabil.Enabled = True
                            btn_Conta_Contabil.Enabled = True

                            lab_Historico.Enabled = True
                            txt_Historico.Enabled = True
                            lbl_Historico.Enabled = True
                            btn_Historico.Enabled = True

                        Else

                            lab_Conta_Contabil.Enabled = False
                            txt_Conta_Contabil.Enabled = False
                            lbl_Conta_Contabil.Enabled = False
                            btn_Conta_Contabil.Enabled = False

                            lab_Historico.Enabled = False
                            txt_Historico.Enabled = False
                            lbl_Historico.Enabled = False
                            btn_Historico.Enabled = False

                        End If

                    End If
                    ' The recordset is closed and released in both outcomes of the lookup.
                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_CME.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome is set to this form's name before Centra_Pesquisa opens the CME search
            ' form.
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Click(sender As Object, e As EventArgs) Handles btn_Importar.Click

        Try

            ' Validation returns False on any missing field or declined prompt, so no keys are
            ' collected in those cases.
            If Not ValidarCamposImportacao() Then Return

            Dim chaves As New List(Of String)

            For Each row As DataGridViewRow In dgv_Pesquisa.Rows
                If row.Cells("Importar").Value Then
                    ' Each checked row's key is wrapped in quotes, with apostrophes doubled, so
                    ' Importar_Nota_Compra receives them ready to use as SQL literals.
                    chaves.Add($"'{Replace(Convert.ToString(row.Cells("NR_CHAVE_CTE").Value), "'", "''")}'")
                End If
            Next

            Importar_Nota_Compra(chaves)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' With no As clause, the function returns Object. Its normal path returns True only when the
    ''' user confirms the final prompt.
    ''' </summary>
    Private Function ValidarCamposImportacao()

        Try

            ' An empty grid returns False without showing any message.
            If dgv_Pesquisa.RowCount <= 0 Then Return False

            Dim selecionouCTe As Boolean = False

            For Each row As DataGridViewRow In dgv_Pesquisa.Rows
                If row.Cells("Importar").Value Then
                    selecionouCTe = True
                    Exit For
                End If
            Next

            If Not selecionouCTe Then
                MsgBox("Nenhum CTe foi selecionado para importação.", MsgBoxStyle.Information, My.Application.Info.Title)
                Return False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' None of these checks returns early, so every missing field is flagged in one pass.
            ' Verifica_ErrorProvider then checks the whole form, which also catches errors left by
            ' earlier events such as txt_CME_Validating.
            If Not IsNumeric(txt_Produto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.")
            If Not IsNumeric(txt_Carteira.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.")
            If Not IsNumeric(txt_FrPagto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.")
            If Not IsNumeric(txt_CME.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.")
            If (txt_Almoxarifado.Enabled) AndAlso Not IsNumeric(txt_Almoxarifado.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.")
            ' When _configuracoesPadraoSistema is Nothing, the null-conditional comparison is not
            ' True, so the field is treated as optional.
            If _configuracoesPadraoSistema?.ContaGerencialObrigatoria = True AndAlso String.IsNullOrWhiteSpace(txt_Conta_Gerencial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Código da Conta Gerencial é Obrigatória.")
            If _configuracoesPadraoSistema?.DesdobramentoCustoObrigatorio = True AndAlso String.IsNullOrWhiteSpace(txt_Centro_Custo.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.")
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Return False
            End If

            ' A missing lot only shows a warning and does not stop the import.
            If txt_Lote.Enabled And Trim(txt_Lote.Text) = "" Then
                MsgBox("Atenção! O Lote não foi informado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            ' Only the single CTe.CTe object is checked, not each selected row. Any tomador other
            ' than "3" asks for confirmation, and answering No cancels the import.
            If CTe.CTe.tomador <> "3" Then
                If MsgBox("Tomador diferente do destinatário, tem certeza que deseja importar?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Return False
                End If
            End If

            Return MsgBox("Confirma importar CT-e(s) selecionado(s)?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Function

End Class
