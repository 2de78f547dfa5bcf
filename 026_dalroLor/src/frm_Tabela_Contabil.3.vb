' Drives the edit cycle of an accounting-table form, where the enabled state of buttons and fields
' follows a mode code combined with the user's include, delete and alter permission flags. Gravar
' is the central path: it validates, writes the header row through an ADO recordset, then adjusts
' the company, rule and sequence columns of the configuration rows with direct SQL, and finally
' reloads the record through Localizar. Relatorio and Alterar depend on Gravar or Controla_Botoes,
' Cancelar reloads or resets, and Excluir ends in Novo. Most SQL here is built from lbl_Cod.Text,
' so it relies on that label holding the numeric code of a saved record.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Design.Controles

Partial Public Class frm_Tabela_Contabil
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 1 sets up a new record, 3 sets up editing and 4 sets up viewing a saved record; any
    ''' other value only updates the status text. The permission check runs first, so a user without
    ''' any of the three flags gets a locked form whatever mode is requested.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Uses And rather than AndAlso, so all three permission fields are read before
            ' deciding.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinks both snapshot arrays to a single element, so the Length > 1 test
                        ' in mode 4 fails on the first save of a new record and no change log is
                        ' written for it.
                        ReDim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The configuration detail controls stay locked for a new record even when
                        ' Habilita_Campo enabled the rest of the form.
                        txt_Conta_Credito.Enabled = False
                        cmb_Origem_Credito.Enabled = False
                        txt_Conta_Debito.Enabled = False
                        cmb_Origem_Debito.Enabled = False
                        txt_Historico.Enabled = False
                        btn_Conta_Credito.Enabled = False
                        btn_Conta_Debito.Enabled = False
                        btn_Historico.Enabled = False
                        txt_Regra_Contabil.Enabled = False
                        cmb_PermitirUtilizar.Enabled = False
                        btn_Regra_Contabil.Enabled = False

                        cmb_Origem_Credito.SelectedIndex = 1
                        cmb_Origem_Debito.SelectedIndex = 1
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without X_ALTERAR, mode 3 leaves every control as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            ' With no detail rows the configuration fields stay locked, but the
                            ' block below re-enables the rule controls whenever multiple
                            ' accounting is not index 0, even when the grid is empty.
                            If dgv_Detalhamento.RowCount <= 0 Then
                                txt_Conta_Credito.Enabled = False
                                cmb_Origem_Credito.Enabled = False
                                txt_Conta_Debito.Enabled = False
                                cmb_Origem_Debito.Enabled = False
                                txt_Historico.Enabled = False
                                btn_Conta_Credito.Enabled = False
                                btn_Conta_Debito.Enabled = False
                                btn_Historico.Enabled = False
                                txt_Regra_Contabil.Enabled = False
                                btn_Regra_Contabil.Enabled = False
                            End If

                            If cmb_Multipla_Contabilizacao.SelectedIndex = 0 Then
                                txt_Regra_Contabil.Enabled = False
                                btn_Regra_Contabil.Enabled = False
                                cmb_PermitirUtilizar.Enabled = False
                                txt_Regra_Contabil.Enabled = False
                            Else
                                txt_Regra_Contabil.Enabled = True
                                btn_Regra_Contabil.Enabled = True
                                cmb_PermitirUtilizar.Enabled = True
                                txt_Regra_Contabil.Enabled = True
                            End If

                            cmb_Origem_Credito.SelectedIndex = 1
                            cmb_Origem_Debito.SelectedIndex = 1

                            btn_Cancelar.Enabled = True
                            ' Calls the credit-origin handler directly, so the controls that
                            ' depend on it are updated for the index reset just above.
                            cmb_Origem_Credito_SelectedIndexChanged(Me, New CancelEventArgs())

                        End If

                    Case 4
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' Snapshots the screen and logs differences against the previous snapshot
                        ' only when one with more than one element exists, then keeps the current
                        ' one as the baseline for the next save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTABIL_TABELA_CONTABIL", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Every handler in this form reports errors the same way, adding the failing method's
            ' name to the message.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A report needs a saved record. An unsaved one is saved first, and if the code is still not
    ''' numeric afterwards (validation failed or saving was blocked), no report is produced.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' btn_Editar is disabled while editing, so this detects a record in edit mode and
                ' offers to save it before printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, _
                                My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = ""

            Call Centra_Relatorio("rel_Tabela_Contabil.lay", "RELAÇÃO DE TABELAS CONTÁBEIS.", _
                                  "Relatório de Tabelas Contábeis", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True at the first control in gb_Configuracoes that holds a value: a non-empty
    ''' TextBox, or a ComboBox whose index differs from the default. Other control types are
    ''' ignored. The default is 0 for a saved record and 1 for a new one, so for a new record a
    ''' combo left at index 0 counts as a value.
    ''' </summary>
    Private Function VerificarSalvarConfiguracao() As Boolean
        For Each item As Control In gb_Configuracoes.Controls
            If TypeOf item Is TextBox Then
                If item.Text = "" Then
                    Continue For
                End If
            End If

            If TypeOf item Is ComboBox Then
                Dim index As Integer = DirectCast(item, ComboBox).SelectedIndex

                Dim indexDefault As Integer
                If lbl_Cod.Text <> "" Then indexDefault = 0 Else indexDefault = 1

                If index = indexDefault Then
                    Continue For
                End If
            ElseIf TypeOf item IsNot TextBox Then
                Continue For
            End If

            Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Acts only while btn_Editar is enabled. After switching to mode 3 it sets Codigo_Pesquisado
    ''' to the first grid row's CD_ITEM before calling Get_Tabela_Configuracoes, or prepares a new
    ''' configuration when the grid is empty.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)

            If dgv_Detalhamento.Rows.Count > 0 Then
                Codigo_Pesquisado = dgv_Detalhamento.Rows(0).Cells("CD_ITEM").Value
                Get_Tabela_Configuracoes()
            Else
                ConfigurarCamposNovaConfiguracao()
            End If

            If txt_Tabela.Enabled = True Then txt_Tabela.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded through Localizar, which discards unsaved edits. An unsaved one
    ''' is passed to Type_Cast and put back into new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion needs btn_Excluir enabled. A saved record is deleted by its code after a
    ''' confirmation that defaults to No. An unsaved one is only discarded after confirmation. Both
    ''' paths end in Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            ' Excluir registro
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Tabela : " & txt_Tabela.Text & "?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, _
                            My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_CONTABIL_TABELA_CONTABIL", "(CD_TABELA_CONTABIL = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, _
                            My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            Call Novo(2)

            If txt_Tabela.Enabled = True Then txt_Tabela.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when multiple accounting is not index 1, a code exists, and configuration
    ''' rows carry a company other than the current one. Gravar uses it to block a save that would
    ''' run Seta_Nulo_Empresa and wipe those rows' company. The return value starts as False, so an
    ''' exception also yields False.
    ''' </summary>
    Private Function Existe_Cadastro_Outra_Empresa() As Boolean
        Existe_Cadastro_Outra_Empresa = False
        Try
            If cmb_Multipla_Contabilizacao.SelectedIndex = 1 Then Exit Function
            If lbl_Cod.Text = "" Then Exit Function

            Dim Empresa = IIf(CInt(Busca_Count("TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO", "CD_TABELA_CONTABIL = " & lbl_Cod.Text &
                " AND CD_EMPRESA IS NOT NULL AND CD_EMPRESA <> " & Codigo_Empresa)) > 0, True, False)

            Return Empresa
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Saving needs btn_Salvar enabled. The order matters: configuration is saved before the
    ''' company check and the required-field validation, so it is written even when the header save
    ''' is later aborted.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            SendKeys.Send("{TAB}")

            ValidarRegraCustoAgregadoCamposDeOrigem()

            If VerificarSalvarConfiguracao() Then SalvarConfiguracao()

            If Existe_Cadastro_Outra_Empresa() Then
                MsgBox("Alteração de contabilização múltipla não permitida devido cadastro de outra Empresa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Validar Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' The only header field marked as required here. Verify_ErrorProvider below also
            ' catches errors set earlier by other validations on the form.
            If Trim(txt_Tabela.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, _
                                   "Nome da Tabela Contábil é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Iniciar Gravação
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim Trans As String = ""
            With TbTabela
                ' The recordset is opened only when closed, with a filter for code 0 that serves
                ' as an empty set for AddNew. When it is already open, the assignments below go to
                ' its current row.
                If .State = 0 Then
                    Trans = "SELECT * FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE (CD_TABELA_CONTABIL = 0)"
                    .Open(Trans, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Trans = String.Empty
                End If
                ' The creating user is stored only on insert, while CD_USUARIOAT and
                ' DT_ATUALIZACAO are rewritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("X_MULTIPLA_CONTABILIZACAO").Value = Convert.ToInt32(cmb_Multipla_Contabilizacao.SelectedIndex)
                .Fields("NR_METODO_USO_MULTIPLA_CONTABILIZACAO").Value = Convert.ToInt32(cmb_PermitirUtilizar.SelectedIndex)

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_TABELA_CONTABIL").Value = txt_Tabela.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' An empty company box is stored as DBNull instead of an empty string.
                .Fields("CD_EMPRESA").Value = If(txtEmpresa.Text <> "", txtEmpresa.Text, DBNull.Value)
                TbTabela.Fields("X_CONTABILIZAR_APENAS_BAIXA").Value = cbxContabilizarApenasNaBaixa.SelectedIndex
                .Update()
            End With


            ' Leaving multiple accounting (index 0) clears company, rule and sequence on every
            ' configuration row of this table.
            If cmb_Multipla_Contabilizacao.SelectedIndex = 0 And dgv_Detalhamento.RowCount > 0 Then
                Seta_Nulo_Empresa()
            End If

            ' Must run before Corrigir_Sequencia. It gives the current company to every row that
            ' has none, and the renumbering loop only numbers rows that have a company.
            If cmb_Multipla_Contabilizacao.SelectedIndex = 1 And dgv_Detalhamento.RowCount > 0 Then
                Seta_Empresa()
            End If

            ' Renumbers the rows per company once every row has a company.
            If cmb_Multipla_Contabilizacao.SelectedIndex = 1 And dgv_Detalhamento.RowCount > 0 Then
                Corrigir_Sequencia()
            End If

            If cmb_Multipla_Contabilizacao.SelectedIndex = 0 Then
                cmb_PermitirUtilizar.Enabled = False
            End If

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Application.DoEvents()
            ' After an insert the new identity becomes the form's code, so Localizar can reload
            ' the record just written.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_CONTABIL_TABELA_CONTABIL")
                txtCodigo.Text = lbl_Cod.Text
            End If
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending field changes are cancelled only when the recordset is open and positioned
            ' on a row, so a failure before it was opened does not raise a second error.
            If TbTabela.State = 1 AndAlso Not TbTabela.BOF AndAlso Not TbTabela.EOF Then TbTabela.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A single UPDATE covering every configuration row of the current table code.
    ''' </summary>
    Private Sub Seta_Nulo_Empresa()
        CnBanco.Execute("UPDATE DBO.TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO SET " &
                       "CD_EMPRESA = NULL, " &
                       "DS_REGRA = NULL, " &
                       "NR_SEQUENCIA = NULL " &
                       "WHERE CD_TABELA_CONTABIL = " & lbl_Cod.Text)
    End Sub

    ''' <summary>
    ''' Reads only the rows of this table that have no company and gives each one Codigo_Empresa,
    ''' updating by table code and CD_ITEM. For example, rows with items 5 and 7 and a null company
    ''' both receive the current company. The client-side cursor gives a usable RecordCount.
    ''' </summary>
    Private Sub Seta_Empresa()
        Dim Comando As String = String.Empty
        Dim TbDetalhamento As New Recordset
        With TbDetalhamento
            .ActiveConnection = CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
            If .State = 1 Then .Close()
            Comando = "SELECT * FROM DBO.TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO " &
                      "WHERE CD_TABELA_CONTABIL = " & lbl_Cod.Text & " AND CD_EMPRESA IS NULL"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbDetalhamento, Comando)
            If .RecordCount > 0 Then
                Do While Not .EOF
                    CnBanco.Execute("UPDATE DBO.TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO SET " &
                                   "CD_EMPRESA = " & Codigo_Empresa &
                                   " WHERE CD_TABELA_CONTABIL = " & TbDetalhamento.Fields("CD_TABELA_CONTABIL").Value &
                                   " AND CD_ITEM = " & TbDetalhamento.Fields("CD_ITEM").Value)
                    .MoveNext()
                Loop
            End If

            .Close()
            TbDetalhamento = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Numbers the configuration rows 1, 2, 3... within each company. The ORDER BY CD_EMPRESA,
    ''' CD_ITEM keeps each company's rows together, so a single pass with a counter that resets on a
    ''' company change is enough. For example, rows (company 2, item 4), (2, 9), (3, 1) get
    ''' sequences 1, 2, 1.
    ''' </summary>
    Private Sub Corrigir_Sequencia()
        Try
            Dim TbDetalhamento As New Recordset, Comando As String = String.Empty
            With TbDetalhamento
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
                Comando = "SELECT * FROM DBO.TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO " &
                          "WHERE CD_TABELA_CONTABIL = " & lbl_Cod.Text & " ORDER BY CD_EMPRESA, CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbDetalhamento, Comando)
                Comando = String.Empty

                If .RecordCount > 0 Then
                    Dim Sequencia As Integer = 0
                    Dim CodigoEmpresa As Integer = 0
                    Do While Not .EOF
                        ' Rows without a company are skipped and keep their existing NR_SEQUENCIA.
                        If Not IsDBNull(.Fields("CD_EMPRESA").Value) Then

                            ' Zero means that no company has been seen yet, so the first non-null
                            ' company starts the first group without resetting the counter.
                            If CodigoEmpresa = 0 Then CodigoEmpresa = .Fields("CD_EMPRESA").Value

                            If CodigoEmpresa <> .Fields("CD_EMPRESA").Value Then
                                CodigoEmpresa = .Fields("CD_EMPRESA").Value
                                Sequencia = 0
                            End If

                            Sequencia += 1
                            CnBanco.Execute("UPDATE DBO.TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO SET " &
                                           "NR_SEQUENCIA = " & Sequencia &
                                           " WHERE CD_TABELA_CONTABIL = " & lbl_Cod.Text &
                                           " AND CD_ITEM = " & TbDetalhamento.Fields("CD_ITEM").Value)

                        End If
                        .MoveNext()
                    Loop
                End If

                .Close()
                TbDetalhamento = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
