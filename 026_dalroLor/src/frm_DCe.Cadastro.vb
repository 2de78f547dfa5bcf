' Handles the life of a DC-e entry in TBL_DCE: blank screen, lookup, save, edit, cancel, delete,
' copy, and the numbering and totals set before transmission. Controla_Botoes enables fields and
' buttons from the TbPermissoes flags and the loaded statuses. The save, cancel, delete and copy
' paths end in Novo or Localizar, which call it with state 1 or 4. Localizar takes the code to
' open from the shared Codigo_Pesquisado and resets it, so each caller sets it just before the
' call. The two Vetor_Dados arrays hold screen snapshots from state 4, and change history is
' written only once an earlier snapshot exists.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_DCe
    Inherits System.Windows.Forms.Form

    ' Registro do lançamento aberto em TBL_DCE (vazio para um novo) e as cópias dos campos para o
    ' histórico de alterações.
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Both start with one element, and Controla_Botoes(1) resets them to that size, which state 4
    ''' reads as no earlier snapshot.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

#Region " Cadastro "

    Private Sub GetPermissaoUser()
        ' Controla_Botoes reads X_INCLUIR, X_ALTERAR and X_EXCLUIR from TbPermissoes, the
        ' recordset handed to Get_Permissao_Usuario here, so it has to be loaded before
        ' Controla_Botoes is called.
        Get_Permissao_Usuario(TbPermissoes, Me)
    End Sub

    ' Imagens da barra (índices de frm_Principal.img_Menus, como nas outras telas).
    Private Sub CarregaImagens()
        Try
            ' Index 7 of img_Menus is not used by this toolbar.
            btnNovo.Image = frm_Principal.img_Menus.Images(0)
            btnEditar.Image = frm_Principal.img_Menus.Images(1)
            btnExcluir.Image = frm_Principal.img_Menus.Images(2)
            btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
            btnImprimir.Image = frm_Principal.img_Menus.Images(4)
            btnSalvar.Image = frm_Principal.img_Menus.Images(5)
            btnCancelar.Image = frm_Principal.img_Menus.Images(6)
            btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Estado da tela: 1 novo, 3 edição, 4 lançamento localizado ou gravado. Sem permissão nenhuma a
    ''' tela é só de consulta; um lançamento autorizado ou cancelado não é mais editado.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        ' With all three rights off the form stays read-only, whatever Comando asks.
        If TbPermissoes.Fields("X_INCLUIR").Value = False AndAlso TbPermissoes.Fields("X_EXCLUIR").Value = False AndAlso TbPermissoes.Fields("X_ALTERAR").Value = False Then
            Habilita_Campo(2, Me)
            btnNovo.Enabled = False
            btnSalvar.Enabled = False
            btnEditar.Enabled = False
            btnExcluir.Enabled = False
            Exit Sub
        End If

        Select Case Comando
            Case 1
                ' Mode 1 of Habilita_Campo is the one used for editing and mode 2 for read-only.
                ' btnExcluir follows the insert right because, for an unsaved entry, Excluir only
                ' offers to discard the screen.
                Habilita_Campo(If(TbPermissoes.Fields("X_INCLUIR").Value = True, 1, 2), Me)
                btnSalvar.Enabled = TbPermissoes.Fields("X_INCLUIR").Value = True
                btnExcluir.Enabled = TbPermissoes.Fields("X_INCLUIR").Value = True
                btnNovo.Enabled = False
                btnEditar.Enabled = False
                btnCancelar.Enabled = True
                ' Cleared snapshots mean the first load after a new entry writes no history.
                ReDim Vetor_Dados_Atual(0)
                ReDim Vetor_Dados_Anterior(0)
                frm_Principal.ErrorProvider.Clear()
            Case 3
                ' Without the change right, state 3 changes nothing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    Habilita_Campo(1, Me)
                    btnSalvar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = TbPermissoes.Fields("X_EXCLUIR").Value = True
                    btnCancelar.Enabled = True
                End If
            Case 4
                Habilita_Campo(2, Me)
                ' Authorised and cancelled entries can still be shown, but never edited.
                Dim Fechado As Boolean = _statusLancamento = EStatusLancamento.Autorizada OrElse _statusLancamento = EStatusLancamento.Cancelado
                btnNovo.Enabled = TbPermissoes.Fields("X_INCLUIR").Value = True
                btnSalvar.Enabled = False
                btnEditar.Enabled = TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not Fechado
                btnExcluir.Enabled = False
                btnCancelar.Enabled = False
                frm_Principal.ErrorProvider.Clear()

                ' The snapshot is taken from the loaded fields. When an earlier one exists (more
                ' than one element), both go to Grava_Vetor_Dados_Tela for TBL_DCE, and the
                ' current one becomes the base for the next save. For example, Novo followed by
                ' Gravar writes no history, while a later Alterar and Gravar does.
                Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                If Vetor_Dados_Anterior.Length > 1 Then
                    Grava_Vetor_Dados_Tela(Me, "TBL_DCE", lblCod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                End If
                Vetor_Dados_Anterior = Vetor_Dados_Atual
        End Select
    End Sub

    ''' <summary>
    ''' Tela em branco para um novo lançamento (emissão hoje). Comando 0 (tecla/botão Novo) oferece
    ''' salvar o lançamento em edição.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Only Comando 0, the Novo key or button, is guarded: with a loaded entry and Novo
            ' disabled it does nothing, and an entry under edit (Editar off, Salvar on) may be
            ' saved first. Cancelar and Excluir pass 2 and skip both.
            If Comando = 0 Then
                If Not btnNovo.Enabled AndAlso IsNumeric(lblCod.Text) Then Exit Sub
                If IsNumeric(lblCod.Text) AndAlso Not btnEditar.Enabled AndAlso btnSalvar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar()
                End If
            End If

            Type_Cast(Me)
            ' Resetting the statuses lets Controla_Botoes and Excluir treat the blank screen as an
            ' entry never sent.
            _statusLancamento = EStatusLancamento.Indefinido
            _statusDce = EStatusNfe.NaoEnviada
            txtDtEmissao.Text = Format(CDate(Busca_DataHora_Servidor(4)), "dd/MM/yyyy")
            If cmbTipoTransporte.Items.Count > 0 Then cmbTipoTransporte.SelectedIndex = 0
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Carrega o lançamento de código Codigo_Pesquisado (SEL_DCE da empresa).</summary>
    Private Sub Localizar()
        Try
            ' The code is consumed and set back to 0, so a second call without setting it again
            ' does nothing.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Dim Codigo As Long = CLng(Codigo_Pesquisado)
            Codigo_Pesquisado = 0

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Dim Rs As Recordset = Executar_Consulta("SELECT * FROM DBO.SEL_DCE WHERE CD_LANCAMENTO = ? AND CD_EMPRESA = ?", Codigo, CLng(Codigo_Empresa))
            ' An unknown code leaves the screen and buttons untouched.
            If Rs.EOF Then
                Rs.Close()
                Exit Sub
            End If

            Type_Cast(Me)
            lblCod.Text = Texto(Rs, "CD_LANCAMENTO")
            txtCodigo.Text = lblCod.Text
            txtCliente.Text = Texto(Rs, "CD_CLIENTE")
            lblCliente.Text = Texto(Rs, "DS_CLIENTE")
            txtTransportador.Text = Texto(Rs, "CD_TRANSPORTADOR")
            lblTransportador.Text = Texto(Rs, "DS_TRANSPORTADOR")
            txtSerieDCe.Text = Texto(Rs, "CD_SERIE")
            txtDocumento.Text = Texto(Rs, "NR_DOCUMENTO")
            txtChaveDce.Text = Texto(Rs, "NR_CHAVE_DCE")
            If IsDate(Rs.Fields("DT_EMISSAO").Value) Then txtDtEmissao.Text = Format(CDate(Rs.Fields("DT_EMISSAO").Value), "dd/MM/yyyy")
            txtOBS.Text = Texto(Rs, "DS_OBS")
            ' The stored number is the combo index itself, as Gravar saves SelectedIndex.
            If IsNumeric(Rs.Fields("NR_TIPO_TRANSPORTE").Value) Then cmbTipoTransporte.SelectedIndex = CInt(Rs.Fields("NR_TIPO_TRANSPORTE").Value)
            ' The total is shown in the "Standard" format, with two decimals and group separators.
            edVlTotalDCe.Text = Format(Val(Texto(Rs, "VL_TOTAL")), "Standard")
            edNrItens.Text = Texto(Rs, "NR_ITENS")
            txtStatusDCE.Text = Texto(Rs, "DS_STATUS_DCE_RETORNO")
            ' Non-numeric statuses fall back to NaoEnviada and Indefinido, the same values Novo
            ' sets.
            _statusDce = If(IsNumeric(Rs.Fields("CD_STATUS_DCE_RETORNO").Value), CType(CInt(Rs.Fields("CD_STATUS_DCE_RETORNO").Value), EStatusNfe), EStatusNfe.NaoEnviada)
            _statusLancamento = If(IsNumeric(Rs.Fields("CD_STATUS").Value), CType(CInt(Rs.Fields("CD_STATUS").Value), EStatusLancamento), EStatusLancamento.Indefinido)
            Rs.Close()

            edStatus.Text = CStr(CInt(_statusLancamento))
            ' These fields are filled by code, so their Validating handlers are called directly to
            ' run the checks that typing would trigger.
            edStatus_Validating(edStatus, New System.ComponentModel.CancelEventArgs)
            txtSerieDCe_Validating(txtSerieDCe, New System.ComponentModel.CancelEventArgs)

            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' Controla_Botoes(4) comes last so its snapshot holds the loaded values and statuses.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing and DBNull both read as an empty string, so empty columns clear the text boxes.
    ''' </summary>
    Private Shared Function Texto(ByVal Rs As Recordset, ByVal Campo As String) As String
        Dim Valor As Object = Rs.Fields(Campo).Value
        Return If(Valor Is Nothing OrElse IsDBNull(Valor), "", CStr(Valor))
    End Function

    ''' <summary>
    ''' Grava o lançamento em TBL_DCE (inclui quando não há código) e o relê. Cliente, série e
    ''' emissão são obrigatórios.
    ''' </summary>
    Private Sub Gravar()
        Dim Tb As New Recordset
        Try
            If Not btnSalvar.Enabled Then Exit Sub

            If Not IsNumeric(txtCliente.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtCliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txtSerieDCe.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtSerieDCe, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txtDtEmissao.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtDtEmissao, "A Data de Emissão é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' Without a numeric code the query runs with 0, only to give AddNew its recordset.
            Dim Novo As Boolean = Not IsNumeric(lblCod.Text)
            Dim Consulta As New Command With {.ActiveConnection = ConexaoBd.CnBanco, .CommandType = CommandTypeEnum.adCmdText,
                                              .CommandText = "SELECT * FROM DBO.TBL_DCE WHERE CD_LANCAMENTO = ?"}
            Consulta.Parameters.Append(Consulta.CreateParameter("", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, If(Novo, 0L, CLng(lblCod.Text))))
            Tb.CursorLocation = CursorLocationEnum.adUseClient
            Tb.Open(Consulta, Nothing, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            If Novo Then
                Tb.AddNew()
                Tb.Fields("CD_USUARIO").Value = Codigo_Usuario
                Tb.Fields("CD_EMPRESA").Value = Codigo_Empresa
                Tb.Fields("CD_FILIAL").Value = Codigo_Filial
                ' Creation fields and status Normal are set once on insert; later saves change
                ' only the fields below.
                Tb.Fields("CD_STATUS").Value = CInt(EStatusLancamento.Normal)
                Tb.Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
            ElseIf Tb.EOF Then
                Tb.Close()
                Exit Sub
            End If

            Tb.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            Tb.Fields("CD_CLIENTE").Value = CLng(txtCliente.Text)
            Tb.Fields("CD_TRANSPORTADOR").Value = If(IsNumeric(txtTransportador.Text), CObj(CLng(txtTransportador.Text)), DBNull.Value)
            Tb.Fields("CD_SERIE").Value = CLng(txtSerieDCe.Text)
            Tb.Fields("DT_EMISSAO").Value = CDate(txtDtEmissao.Text)
            ' SelectedIndex -1, meaning nothing chosen, is saved as 0.
            Tb.Fields("NR_TIPO_TRANSPORTE").Value = Math.Max(cmbTipoTransporte.SelectedIndex, 0)
            Tb.Fields("DS_OBS").Value = If(Trim(txtOBS.Text) = "", CObj(DBNull.Value), Trim(txtOBS.Text))
            Tb.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            Tb.Update()
            Tb.Close()

            ' The identity is read after Update and Close, and the final code also builds the
            ' WHERE clause for GravarMD5.
            If Novo Then lblCod.Text = Busca_Identity("TBL_DCE")
            GravarMD5(String.Format("CD_LANCAMENTO = {0}", CLng(lblCod.Text)), "TBL_DCE", "")

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloading reaches Controla_Botoes(4), which writes the history of this save.
            Variaveis.Codigo_Pesquisado = CLng(lblCod.Text)
            Localizar()
        Catch ex As Exception
            If Tb.State = ObjectStateEnum.adStateOpen Then Tb.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        ' btnEditar is on only in state 4, with the change right and an entry neither authorised
        ' nor cancelled.
        If Not btnEditar.Enabled Then Exit Sub
        Controla_Botoes(3)
        If txtCliente.Enabled Then txtCliente.Focus()
    End Sub

    ''' <summary>Um lançamento gravado é relido (desfaz a edição); um novo volta a ficar em branco.</summary>
    Private Sub Cancelar()
        ' A saved entry is reread, dropping unsaved edits; an unsaved one is cleared by Novo(2)
        ' with no save prompt.
        If IsNumeric(lblCod.Text) Then
            Variaveis.Codigo_Pesquisado = CLng(lblCod.Text)
            Localizar()
        Else
            Novo(2)
        End If
    End Sub

    ''' <summary>Exclui um lançamento ainda não transmitido (com os itens e as pessoas autorizadas).</summary>
    Private Sub Excluir()
        Try
            If Not btnExcluir.Enabled Then Exit Sub

            If IsNumeric(lblCod.Text) Then
                ' Only the DC-e return status Autorizada blocks deletion; the entry status is not
                ' checked here.
                If _statusDce = EStatusNfe.Autorizada Then
                    MsgBox("DC-e Autorizada não pode ser Excluída.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                If MsgBox("Confirma Exclusão do Lançamento: " & lblCod.Text & "?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                ' Items and authorised people are deleted before the header they belong to.
                Executar_Consulta("DELETE FROM DBO.TBL_DCE_ITENS WHERE CD_LANCAMENTO = ?", CLng(lblCod.Text))
                Executar_Consulta("DELETE FROM DBO.TBL_DCE_ENTIDADES_AUTORIZADAS WHERE CD_LANCAMENTO = ?", CLng(lblCod.Text))
                Executar_Consulta("DELETE FROM DBO.TBL_DCE WHERE CD_LANCAMENTO = ?", CLng(lblCod.Text))
            ElseIf MsgBox("Cancelar Cadastro?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            Novo(2)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Cria um novo lançamento com os dados e os itens do atual (sem número, chave, protocolo e
    ''' status da DC-e) e o abre.
    ''' </summary>
    Private Sub CopiarRegistro()
        Try
            If Not IsNumeric(lblCod.Text) Then Exit Sub
            If MsgBox("Confirma Cópia do Lançamento: " & lblCod.Text & "?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            ' INSERT ... SELECT copies the header with emission, creation and update times from
            ' GETDATE(), status Normal and the current user. Document number, key and DC-e status
            ' are not copied, so the copy starts unnumbered.
            Executar_Consulta("INSERT INTO DBO.TBL_DCE (CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_TRANSPORTADOR, CD_SERIE, NR_TIPO_TRANSPORTE, DS_OBS, DT_EMISSAO, CD_STATUS, " &
                              "CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) " &
                              "SELECT CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_TRANSPORTADOR, CD_SERIE, NR_TIPO_TRANSPORTE, DS_OBS, GETDATE(), ?, ?, ?, GETDATE(), GETDATE() " &
                              "FROM DBO.TBL_DCE WHERE CD_LANCAMENTO = ?",
                              CLng(EStatusLancamento.Normal), CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(lblCod.Text))
            ' Busca_Identity gives the new code, which is used to attach the copied items.
            Dim Novo_Codigo As Long = Busca_Identity("TBL_DCE")
            Executar_Consulta("INSERT INTO DBO.TBL_DCE_ITENS (CD_LANCAMENTO, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL) " &
                              "SELECT ?, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.TBL_DCE_ITENS WHERE CD_LANCAMENTO = ?",
                              Novo_Codigo, CLng(lblCod.Text))

            Variaveis.Codigo_Pesquisado = Novo_Codigo
            Localizar()
            MsgBox("Lançamento Copiado: " & Novo_Codigo & ".", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Antes da transmissão: numera o lançamento na série (próximo número da série da filial,
    ''' quando ainda não tem) e totaliza os itens, e marca o lançamento como finalizado.
    ''' </summary>
    Private Sub DocumentoFatura()
        ' The entry comes from Variaveis.Codigo_Pesquisado, not lblCod, and is not reset here;
        ' with no Try, errors reach the caller.
        Dim Codigo As Long = CLng(Variaveis.Codigo_Pesquisado)

        ' A number is given only while NR_DOCUMENTO is not numeric, so a repeated call keeps the
        ' first one.
        If Not IsNumeric(Busca_Valor_Parametros("SELECT NR_DOCUMENTO FROM DBO.TBL_DCE WHERE CD_LANCAMENTO = ?", Codigo)) Then
            Dim Ultimo As Object = Busca_Valor_Parametros("SELECT MAX(NR_DOCUMENTO) FROM DBO.TBL_DCE WHERE CD_EMPRESA = ? AND CD_FILIAL = ? AND CD_SERIE = ?",
                                                          CLng(Codigo_Empresa), CLng(Codigo_Filial), CLng(Val(txtSerieDCe.Text)))
            ' The next number is the highest in the same company, branch and series plus one; a
            ' highest of 57 gives 58.
            Executar_Consulta("UPDATE DBO.TBL_DCE SET NR_DOCUMENTO = ? WHERE CD_LANCAMENTO = ?", CLng(Val(Ultimo)) + 1, Codigo)
        End If

        ' Totals are recomputed from the items each time, and the status becomes Finalizado in the
        ' same statement. ISNULL turns no items into 0, and items of 100 and 50 give VL_TOTAL 150
        ' and NR_ITENS 2.
        Executar_Consulta("UPDATE DBO.TBL_DCE SET VL_TOTAL = (SELECT ISNULL(SUM(VL_TOTAL), 0) FROM DBO.TBL_DCE_ITENS WHERE CD_LANCAMENTO = ?), " &
                          "NR_ITENS = (SELECT COUNT(*) FROM DBO.TBL_DCE_ITENS WHERE CD_LANCAMENTO = ?), CD_STATUS = ? WHERE CD_LANCAMENTO = ?",
                          Codigo, Codigo, CLng(EStatusLancamento.Finalizado), Codigo)
        GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo), "TBL_DCE", "")
    End Sub

#End Region

End Class
