' Loads, creates and copies financial projection records in this form, keeping the form-level
' TbProjecao recordset and the shared Codigo_Pesquisado key as shared state. Localizar reads one
' row of SEL_FINANCEIRO_PROJECOES by that key and pushes its columns into text boxes and labels.
' Copiar_Registro duplicates the loaded header row and its installments with INSERT...SELECT, puts
' the new identity into Codigo_Pesquisado and calls Localizar so the copy is shown. Novo resets
' the fields through Formata_Campos, and FormClosed closes the recordsets. Each method shows
' progress in frm_Principal's status bar and sends exceptions to Trata_Erros.
Imports ADODB
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas.LinguagemPHP
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Financeiro_Projecoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Consumes Codigo_Pesquisado: it is reset to 0 right after the query opens, so a second call
    ''' without a new key returns at once and leaves the form as it is.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            ConfigurarCamposStatus()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)
            With TbProjecao
                Dim Sql As String = ""
                ' State 1 is adStateOpen; the recordset must be closed before Open can be called
                ' on the same object again.
                If .State = 1 Then .Close()
                Loading_Principal(True)
                Sql = "SELECT CD_CONTRATO,CD_FORMA_PAGAMENTO_CONTRATO,* FROM DBO.SEL_FINANCEIRO_PROJECOES WHERE (CD_LANCAMENTO = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' With no matching row the loading indicator is ended and no field is filled.
                If .RecordCount <= 0 Then Loading_Fim(False) : Exit Sub

                ' Each column is copied only when it holds the expected kind of value (numeric,
                ' non-null or date), so a NULL column leaves the control's current text unchanged.
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then txt_Codigo.Text = .Fields("CD_LANCAMENTO").Value
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("CD_DEPARTAMENTO").Value) Then txt_Departamento.Text = .Fields("CD_DEPARTAMENTO").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_REFERENTE").Value) Then txt_Referente.Text = .Fields("DS_REFERENTE").Value
                If Not IsDBNull(.Fields("DS_ESPECIE").Value) Then txt_Especie.Text = .Fields("DS_ESPECIE").Value
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
                If IsDate(.Fields("DT_INICIO_CONTRATO").Value) Then txt_DtInicioContrato.Text = .Fields("DT_INICIO_CONTRATO").Value
                If IsDate(.Fields("DT_REAJUSTE_CONTRATO").Value) Then txt_DtReajusteContrato.Text = .Fields("DT_REAJUSTE_CONTRATO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsNumeric(.Fields("VL_LANCAMENTO").Value) Then txt_VlTitulo.Text = .Fields("VL_LANCAMENTO").Value

                ' CD_TIPO is 1-based and the combo index is 0-based, so CD_TIPO 2 selects index 1;
                ' a NULL type makes Convert.ToInt32 throw, which lands in the Catch.
                cmb_Tipo.SelectedIndex = Convert.ToInt32(.Fields("CD_TIPO").Value) - 1

                ' A status of 0 or less leaves txt_DsStatus untouched; a positive code is cast to
                ' EStatusProjecoesFinanceiras and shown as that enum's description.
                If .Fields("CD_STATUS").Value > 0 Then txt_DsStatus.Text = UtilitarioEnumerador.BuscarDescricaoEnumerador(CType(.Fields("CD_STATUS").Value, EStatusProjecoesFinanceiras))

                Call Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                If IsNumeric(.Fields("CD_STATUS_AUTORIZACAO").Value) Then lbl_St_Autorizacao.Text = .Fields("CD_STATUS_AUTORIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If Not IsDBNull(.Fields("DS_DEPARTAMENTO").Value) Then lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value

                ' Reads back the label set from CD_STATUS_AUTORIZACAO: value 2 shows the rejection
                ' user and date, any other value shows the authorization ones and hides the
                ' rejection controls. Non-numeric label text makes CDbl throw into the Catch.
                If CDbl(lbl_St_Autorizacao.Text) = 2 Then
                    If Not IsDBNull(.Fields("DS_LOGIN_REPROVACAO").Value) Then lbl_Usuario_Reprovacao.Text = .Fields("DS_LOGIN_REPROVACAO").Value
                    If IsDate(.Fields("DT_REPROVACAO").Value) Then lbl_DtReprovacao.Text = .Fields("DT_REPROVACAO").Value
                    ed_Usuario_Reprovacao.Visible = True
                    lbl_Usuario_Reprovacao.Visible = True
                    ed_DtReprovacao.Visible = True
                    lbl_DtReprovacao.Visible = True
                Else
                    If Not IsDBNull(.Fields("DS_LOGIN_AUTORIZACAO").Value) Then lbl_Usuario_Autorizacao.Text = .Fields("DS_LOGIN_AUTORIZACAO").Value
                    If IsDate(.Fields("DT_AUTORIZACAO").Value) Then lbl_DtAutorizacao.Text = .Fields("DT_AUTORIZACAO").Value
                    ed_Usuario_Reprovacao.Visible = False
                    lbl_Usuario_Reprovacao.Visible = False
                    ed_DtReprovacao.Visible = False
                    lbl_DtReprovacao.Visible = False
                End If

                Loading_Principal(False)
            End With

            ' Both comparisons use And, so both are evaluated; the active control's text is stored
            ' only when neither frm_Chamou nor frm_Nome equals "CHAMOU_CADASTRO".
            If (frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO") Then
                If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            End If

            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 checks the buttons and may save first, Comando 2 closes TbProjecao before the
    ''' reset, and any other value goes straight to the reset steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' A disabled New button makes Comando 0 a no-op, although the status text has
                ' already been set.
                If btn_Novo.Enabled = False Then Exit Sub
                ' While the Edit button is disabled, the user is asked whether to save, and
                ' Gravar(0) runs on Yes before the fields are reset.
                If btn_Editar.Enabled = False Then If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
            End If
            If Comando = 2 Then If TbProjecao.State = 1 Then TbProjecao.Close()
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies in two phases: the header row first, to obtain a new CD_LANCAMENTO, then each
    ''' installment row pointed at that new key.
    ''' </summary>
    Private Sub Copiar_Registro()
        Dim TbProjecoes_Parc As Recordset = Nothing
        Try
            ' A numeric lbl_Cod is the sign that a record is loaded; it also supplies the source
            ' key for both phases.
            If Not IsNumeric(lbl_Cod.Text) Then MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title) : Exit Sub
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()
            ' User columns are replaced with Codigo_Usuario and CD_ORIGEM_DADOS and CD_STATUS are
            ' forced to 1; every other listed column, the dates included, is copied from the
            ' source row.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_PROJECOES (CD_ENTIDADE, CD_FILIAL, CD_TIPO, CD_FORMA_PAGAMENTO, " & _
            "    CD_USUARIO,             CD_USUARIOAT,       DT_LANCAMENTO, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, DS_REFERENTE, VL_LANCAMENTO, DT_INICIO_CONTRATO, DT_REAJUSTE_CONTRATO, CD_VENDEDOR, CD_EMPRESA, CD_ORDEM_COMPRA, CD_CARTEIRA, CD_ORIGEM_DADOS, CD_STATUS)" & _
            "SELECT                                    CD_ENTIDADE, CD_FILIAL, CD_TIPO, CD_FORMA_PAGAMENTO, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DT_LANCAMENTO, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, DS_REFERENTE, VL_LANCAMENTO, DT_INICIO_CONTRATO, DT_REAJUSTE_CONTRATO, CD_VENDEDOR, CD_EMPRESA, CD_ORDEM_COMPRA, CD_CARTEIRA, 1,               1 FROM DBO.TBL_FINANCEIRO_PROJECOES WHERE (CD_LANCAMENTO = " & CLng(lbl_Cod.Text) & ")")
            ' The new identity serves both as the installments' CD_LANCAMENTO and as the key
            ' Localizar loads at the end.
            Codigo_Pesquisado = Busca_Identity("TBL_FINANCEIRO_PROJECOES")

            Dim Sql As String
            TbProjecoes_Parc = New Recordset
            TbProjecoes_Parc.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor gives RecordCount a real count, which the check below relies
            ' on.
            TbProjecoes_Parc.CursorLocation = CursorLocationEnum.adUseClientBatch

            frm_Principal.st_Status.Text = "Aguarde... Vericando Parcelas."
            Application.DoEvents()
            With TbProjecoes_Parc
                If .State = 1 Then .Close()
                ' lbl_Cod still holds the original key here because Localizar has not run yet.
                Sql = "SELECT CD_ID FROM DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbProjecoes_Parc, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Do Until .EOF
                        frm_Principal.st_Status.Text = "Aguarde... Copiando Parcelas."
                        Application.DoEvents()
                        ' One INSERT...SELECT per installment, filtered by its CD_ID; NR_PARCELA,
                        ' due and payment dates and all amounts are copied unchanged, only the
                        ' parent key and user columns differ.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS (CD_LANCAMENTO,         NR_PARCELA,     CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO, DT_PAGAMENTO, DT_CADASTRO, DT_ATUALIZACAO, NR_ATRASO, VL_PARCELA, VL_SALDO, VL_PAGAMENTO, CD_CONTA_GERENCIAL, NR_PR_REPASSE, CD_SERVICO)" & _
                        "SELECT                                         " & Codigo_Pesquisado & ", NR_PARCELA, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DT_VENCIMENTO, DT_PAGAMENTO, DT_CADASTRO, DT_ATUALIZACAO, NR_ATRASO, VL_PARCELA, VL_SALDO, VL_PAGAMENTO, CD_CONTA_GERENCIAL, NR_PR_REPASSE, CD_SERVICO FROM DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS WHERE (CD_ID = " & .Fields("CD_ID").Value & ")")
                        .MoveNext()
                    Loop
                End If
            End With
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
            ' Reloads the form with the copy, since Codigo_Pesquisado now holds the new key.
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs on success and on error, so the installment recordset is closed either way.
            Fechar_Recordset(TbProjecoes_Parc)
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric text such as "" becomes 0, then "Standard" adds grouping and two decimals per
    ''' the current culture, e.g. "1234.5" becomes "1,234.50" under en-US.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If Not IsNumeric(txt_VlTitulo.Text) Then txt_VlTitulo.Text = 0
            txt_VlTitulo.Text = Format(txt_VlTitulo.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each of the three form-level recordsets is closed only if open (State 1) and then released
    ''' before Libera_Form runs.
    ''' </summary>
    Private Sub frm_Financeiro_Projecoes_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbProjecao.State = 1 Then TbProjecao.Close()
            TbProjecao = Nothing
            If TbProjecao_Total.State = 1 Then TbProjecao_Total.Close()
            TbProjecao_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
