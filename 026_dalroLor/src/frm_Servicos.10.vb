' Implements part of the services form: a password-protected routine that turns each service into
' a material, plus input handlers for the type, genre, ISS reduction, NFS-e tax code and minimum
' ISS retention fields. The merge reads every row of TBL_SERVICOS. For each service not yet linked
' to a material, it inserts a copy into TBL_MATERIAIS and repoints seven movement tables from the
' old service code to the new material code. The field handlers share one pattern: GotFocus and
' LostFocus call ComFocus and SemFocus, KeyPress filters keystrokes, and Validating either looks
' the code up in its table or reformats the form through Formata_Campos.
Imports ADODB
Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in this order: confirm, check the password, read all services, disable three triggers,
    ''' migrate service by service, re-enable the triggers, then report. Errors anywhere go to
    ''' Trata_Erros, and the recordset is closed in the outer Finally.
    ''' </summary>
    Private Sub btn_Unificar_Cadastro_Click(sender As Object, e As EventArgs) Handles btn_Unificar_Cadastro.Click
        ' Declared outside the Try so that the outer Finally can still reach it when an exception
        ' is thrown.
        Dim Ds As New ADODB.Recordset
        Try
            If MsgBox("Confirma Unificar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' A senha da unificação vem das appSettings do programa (chave "Servicos.SenhaUnificar"); sem ela nenhuma serve.
            Dim Senha_Unificar As String = Configuracao_Programa("Servicos.SenhaUnificar")
            ' Both conditions must hold, so an empty or missing setting rejects every entry,
            ' including an empty one. Any other outcome falls through to the invalid-password
            ' message near the end.
            If InputBox("Digite a Senha : ", "Senha", "") = Senha_Unificar AndAlso Senha_Unificar <> "" Then
                Dim Sql As String
                ' Counts the services actually migrated; it is used only for the final summary
                ' message.
                Dim Itens As Long = 0
                Dim Cd_Material As String = ""
                ' Collects one "code: description" line for each service skipped because it
                ' already has a material.
                Dim Ds_Existe As String = ""
                Dim Sql_Mov As String = ""
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Serviços."
                ' DoEvents lets the status bar repaint before the blocking query runs; the same
                ' pairing repeats before each slow step below.
                Application.DoEvents()
                With Ds
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' check below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT * FROM DBO.TBL_SERVICOS"
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Ds, Sql)
                    Sql = ""
                    ' When the table has no services, no trigger is touched and only the "nothing
                    ' to import" message is shown.
                    If .RecordCount > 0 Then
                        .MoveFirst()
                        Try
                        ' These triggers on the tables rewritten below are disabled before the
                        ' loop. The Finally block turns them back on whether or not the loop
                        ' finishes.
                        ConexaoBd.CnBanco.Execute("ALTER TABLE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS DISABLE TRIGGER TBL_NOTAS_FATURAMENTO_SERVICOS_REGINSERIR")
                        ConexaoBd.CnBanco.Execute("ALTER TABLE DBO.TBL_ORDEM_SERVICO_SERVICOS DISABLE TRIGGER TRG_TBL_ORDEM_SERVICO_SERVICOS_REGATUALIZAR")
                        ConexaoBd.CnBanco.Execute("ALTER TABLE DBO.TBL_REQUISICAO_SERVICOS DISABLE TRIGGER TRG_TBL_REQUISICAO_SERVICOS_REGATUALIZAR")

                        Do While Not .EOF
                            ' The skip test makes the routine safe to rerun. A service whose code
                            ' already appears in TBL_MATERIAIS.CD_SERVICO_ANTIGO is listed in
                            ' Ds_Existe instead of being inserted a second time.
                            If Busca_Count("TBL_MATERIAIS", "CD_SERVICO_ANTIGO = " & .Fields("CD_SERVICO").Value) <= 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Buscando Último Item Materiais."
                                Application.DoEvents()
                                ' Busca_MaxItem is called again for every service, just before its
                                ' insert. Each new material therefore uses a value read after the
                                ' previous service's row was written.
                                Cd_Material = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gravando Cadastro do Serviço."
                                Application.DoEvents()
                                ' Copies the service row into TBL_MATERIAIS with INSERT ... SELECT
                                ' filtered on the current service code. Columns without a
                                ' counterpart take fixed literals, and DS_OBS records the old
                                ' service code so the origin stays traceable. CD_SERVICO_ANTIGO is
                                ' what the skip test above checks.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS(CD_MATERIAL,      CD_SERVICO_ANTIGO, CD_UNIDADE,     CD_USUARIO,             CD_USUARIOAT,        CD_SUBGRUPO,  CD_TIPO_ITEM, DT_CADASTRO, DT_ATUALIZACAO, CD_APURACAO_DACON, CD_MARCA, DS_MATERIAL, DS_MATERIAL_NF, VL_VENDA, VL_MINIMO_VENDA, X_ATIVO, X_RETEM_IRRF, X_RETEM_INSS, X_RETEM_COFINS, X_RETEM_PIS, X_RETEM_CSSL, X_ISENTO_PIS, X_ISENTO_COFINS, AL_ISS,  DS_OBS,                                                                                          NR_SITTRIBUTARIA_ECF, X_SERVICO)" _
                                                & "SELECT                    " & Cd_Material & ", CD_SERVICO,        1,          " & Codigo_Usuario & ", " & Codigo_Usuario & ",  CD_SUBGRUPO, '09',          GETDATE(),   GETDATE(),      42,                CD_MARCA, DS_SERVICO,  DS_SERVICO,     VL_VENDA, VL_MINIMO_VENDA, 1,       X_RETEM_IRRF, X_RETEM_INSS, X_RETEM_COFINS, X_RETEM_PIS, X_RETEM_CSSL, X_ISENTO_PIS, X_ISENTO_COFINS, AL_ISS, 'Serviço Cadastrado por Função de Unificar. Codigo Antigo: " & .Fields("CD_SERVICO").Value & "', 'S',                   1 FROM DBO.TBL_SERVICOS WHERE CD_SERVICO = " & .Fields("CD_SERVICO").Value)

                                ' Builds seven UPDATEs that move every reference from the old
                                ' service code to the new material code. For example, service 5
                                ' migrated as material 120 turns every row with CD_SERVICO = 5
                                ' into CD_SERVICO = 120 in each listed table.
                                Sql_Mov = Sql_Mov & vbNewLine & "UPDATE DBO.TBL_NOTAS_EMITIDAS_SERVICOS       SET CD_SERVICO = " & Cd_Material & " WHERE CD_SERVICO = " & .Fields("CD_SERVICO").Value
                                Sql_Mov = Sql_Mov & vbNewLine & "UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS    SET CD_SERVICO = " & Cd_Material & " WHERE CD_SERVICO = " & .Fields("CD_SERVICO").Value
                                Sql_Mov = Sql_Mov & vbNewLine & "UPDATE DBO.TBL_ORDEM_SERVICO_SERVICOS        SET CD_SERVICO = " & Cd_Material & " WHERE CD_SERVICO = " & .Fields("CD_SERVICO").Value
                                Sql_Mov = Sql_Mov & vbNewLine & "UPDATE DBO.TBL_REQUISICAO_SERVICOS           SET CD_SERVICO = " & Cd_Material & " WHERE CD_SERVICO = " & .Fields("CD_SERVICO").Value
                                Sql_Mov = Sql_Mov & vbNewLine & "UPDATE DBO.TBL_ORCAMENTOS_SERVICOS           SET CD_SERVICO = " & Cd_Material & " WHERE CD_SERVICO = " & .Fields("CD_SERVICO").Value
                                Sql_Mov = Sql_Mov & vbNewLine & "UPDATE DBO.TBL_FINANCEIRO_PROJECOES_PARCELAS SET CD_SERVICO = " & Cd_Material & " WHERE CD_SERVICO = " & .Fields("CD_SERVICO").Value
                                Sql_Mov = Sql_Mov & vbNewLine & "UPDATE DBO.TBL_SERVICOS_ALIQUOTA_ISS         SET CD_SERVICO = " & Cd_Material & " WHERE CD_SERVICO = " & .Fields("CD_SERVICO").Value
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Código do Serviço na Movimentações."
                                Application.DoEvents()
                                ' All seven UPDATEs for this service go to the server as a single
                                ' batch.
                                ConexaoBd.CnBanco.Execute(Sql_Mov)
                                Itens = Itens + 1
                                ' Cleared so the next service's batch does not run these
                                ' statements again.
                                Sql_Mov = ""
                                ' GravarMD5 is called once for each rewritten table, filtered by
                                ' the new code, and finally for the new material row itself.
                                Procedures.GravarMD5(String.Format("CD_SERVICO = {0}", Cd_Material), "TBL_NOTAS_EMITIDAS_SERVICOS", "")
                                Procedures.GravarMD5(String.Format("CD_SERVICO = {0}", Cd_Material), "TBL_NOTAS_FATURAMENTO_SERVICOS", "")
                                Procedures.GravarMD5(String.Format("CD_SERVICO = {0}", Cd_Material), "TBL_ORDEM_SERVICO_SERVICOS", "")
                                Procedures.GravarMD5(String.Format("CD_SERVICO = {0}", Cd_Material), "TBL_REQUISICAO_SERVICOS", "")
                                Procedures.GravarMD5(String.Format("CD_SERVICO = {0}", Cd_Material), "TBL_ORCAMENTOS_SERVICOS", "")
                                Procedures.GravarMD5(String.Format("CD_SERVICO = {0}", Cd_Material), "TBL_FINANCEIRO_PROJECOES_PARCELAS", "")
                                Procedures.GravarMD5(String.Format("CD_SERVICO = {0}", Cd_Material), "TBL_SERVICOS_ALIQUOTA_ISS", "")
                                Procedures.GravarMD5(String.Format("CD_MATERIAL = {0}", Cd_Material), "TBL_MATERIAIS", "")
                                frm_Principal.st_Status.Text = "Pronto."
                            Else
                                ' For example, service 7 "Mão de obra" that already has a material
                                ' adds the line "7: Mão de obra" and is left untouched.
                                Ds_Existe = Ds_Existe & .Fields("CD_SERVICO").Value & ": " & .Fields("DS_SERVICO").Value & vbNewLine
                            End If

                            ' Both branches reach this MoveNext, so skipped and migrated services
                            ' advance the loop alike.
                            .MoveNext()
                        Loop

                        Finally
                        ' Runs even when the loop throws, so the triggers come back before the
                        ' exception reaches the outer Catch. If the loop does throw, the summary
                        ' messages below are skipped.
                        ConexaoBd.CnBanco.Execute("ALTER TABLE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS ENABLE TRIGGER TBL_NOTAS_FATURAMENTO_SERVICOS_REGINSERIR")
                        ConexaoBd.CnBanco.Execute("ALTER TABLE DBO.TBL_ORDEM_SERVICO_SERVICOS ENABLE TRIGGER TRG_TBL_ORDEM_SERVICO_SERVICOS_REGATUALIZAR")
                        ConexaoBd.CnBanco.Execute("ALTER TABLE DBO.TBL_REQUISICAO_SERVICOS ENABLE TRIGGER TRG_TBL_REQUISICAO_SERVICOS_REGATUALIZAR")
                        End Try

                        ' Reports the migrated count. For example, with services 5 and 7 where
                        ' only 7 already existed, the count shown is 1.
                        If Itens > 0 Then
                            MsgBox("Unificação Concluída com Sucesso." & vbNewLine & "Número de Serviços Importados: " & Itens, vbInformation, My.Application.Info.Title)
                        Else
                            MsgBox("Nenhum Serviço foi Importado.", vbInformation, My.Application.Info.Title)
                        End If

                        ' Shown in addition to the summary, listing every service that was
                        ' skipped.
                        If Ds_Existe <> "" Then
                            MsgBox("Os Seguintes Serviços já Possuiam Cadastro por isso não foram Importados!" & vbNewLine & vbNewLine & Ds_Existe, vbExclamation, My.Application.Info.Title)
                        End If
                    Else
                        MsgBox("Nenhum Serviço a Importar.", vbInformation, My.Application.Info.Title)
                    End If
                    .Close()
                End With
                Ds = Nothing
            Else
                MsgBox("Senha Inválida! Contate o Administrador do Sistema.", vbCritical, My.Application.Info.Title)
            End If
            ' Runs after both the migration path and the wrong-password path, leaving the status
            ' bar at "Pronto.".
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Closes the recordset on every exit path, including after an exception.
            Fechar_Recordset(Ds)
        End Try
    End Sub

#Region " Tipo "

    ''' <summary>
    ''' Passes the hint text shown while the type code field has focus.
    ''' </summary>
    Private Sub txt_Tipo_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo.GotFocus
        Call Procedures.ComFocus(Me, txt_Tipo, "Código do Tipo do Material.", 0)
    End Sub

    Private Sub txt_Tipo_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo.LostFocus
        Call Procedures.SemFocus(Me, txt_Tipo, 1)
    End Sub

    Private Sub txt_Tipo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same lookup as the search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo.KeyPress
        ' Each keystroke is replaced by what Numeros returns for its character code, which filters
        ' what can be typed into this code field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty input shows an error but does not cancel, so focus can still leave. An unknown code
    ''' sets e.Cancel and keeps focus in the box. A non-numeric value clears the label and shows an
    ''' error without cancelling.
    ''' </summary>
    Private Sub txt_Tipo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo.Validating
        Try
            If txt_Tipo.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Código do Tipo do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' When the box still holds the txt_DescCampo value, the lookup is skipped
                ' entirely.
                If txt_Tipo.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txt_Tipo.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Serviço."
                    Application.DoEvents()
                    Dim Ds As New ADODB.Recordset, Sql As String
                    With Ds
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' The typed text is compared as a quoted string against CD_TIPOITEM.
                        Sql = "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = '" & txt_Tipo.Text & "'"
                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Ds, Sql)
                        Sql = ""
                        If .RecordCount = 0 Then
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhum Tipo com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Puts the type's description in the label next to the box and clears
                            ' the error icon by passing an empty message.
                            lbl_Tipo.Text = .Fields("DS_TIPOITEM").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    Ds = Nothing
                Else
                    lbl_Tipo.Text = ""
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Código do Tipo do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_Click(sender As Object, e As EventArgs) Handles btn_Tipo.Click
        Try
            ' frm_Nome is set to this form's name before the search form opens.
            frm_Nome = Me.Name
            ' Opens the item type search through Centra_Pesquisa.
            Call Procedures.Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Genero "

    Private Sub txt_Genero_GotFocus(sender As Object, e As EventArgs) Handles txt_Genero.GotFocus
        Call Procedures.ComFocus(Me, txt_Genero, "Código do Genero do Material.", 0)
    End Sub

    Private Sub txt_Genero_LostFocus(sender As Object, e As EventArgs) Handles txt_Genero.LostFocus
        Call Procedures.SemFocus(Me, txt_Genero, 1)
    End Sub

    Private Sub txt_Genero_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Genero.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Genero_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Genero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Genero.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same rules as the type validation, except that an empty code also clears the
    ''' label.
    ''' </summary>
    Private Sub txt_Genero_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Genero.Validating
        Try
            If txt_Genero.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "Código do Gênero do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Genero.Text = ""
            Else
                If txt_Genero.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txt_Genero.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gênero."
                    Application.DoEvents()
                    Dim Ds As New ADODB.Recordset, Sql As String
                    With Ds
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' The genre code is matched as a quoted string in TBL_MATERIAIS_GENERO.
                        Sql = "SELECT DS_GENERO FROM DBO.TBL_MATERIAIS_GENERO WHERE (CD_GENERO = '" & txt_Genero.Text & "')"
                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Ds, Sql)
                        Sql = ""
                        If .RecordCount = 0 Then
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "Nenhum Genero com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling keeps focus here until a code that exists is entered.
                            e.Cancel = True
                        Else
                            lbl_Genero.Text = .Fields("DS_GENERO").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    Ds = Nothing
                Else
                    lbl_Genero.Text = ""
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "Código do Gênero do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Genero_Click(sender As Object, e As EventArgs) Handles btn_Genero.Click
        Try
            ' Unlike btn_Tipo_Click, this call adds a "_Genero" suffix, so frm_Nome holds a
            ' different value for the two lookups.
            frm_Nome = Me.Name & "_Genero"
            ' Opens the generic search form frm_PesqPadrao for the genre table.
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Genero", False, False)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Does nothing unless the code box holds a number.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_NaturezasDeEstoquePorEmpresa_Click(sender As Object, e As EventArgs) Handles btn_NaturezasDeEstoquePorEmpresa.Click
        If IsNumeric(txt_Codigo.Text) Then
            ' Opens the per-company detail only for a numeric code that already exists as a
            ' material in TBL_MATERIAIS.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                frm_Nome = Me.Name
                Call Procedures.Centra_Detalhamento(frm_Materiais_CME_Empresa, 3)
            End If
        End If
    End Sub

#Region " Perc. Red ISS"

    Private Sub txt_PrRed_ISS_GotFocus(sender As Object, e As EventArgs) Handles txt_PrRed_ISS.GotFocus
        Call Procedures.ComFocus(Me, txt_PrRed_ISS, "Percentual Redução Base ISS.", 0)
    End Sub

    Private Sub txt_PrRed_ISS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrRed_ISS.KeyPress
        ' Passes the current text of the focused control, which is this box during its own key
        ' press, so NumerosD can judge the keystroke against what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrRed_ISS_LostFocus(sender As Object, e As EventArgs) Handles txt_PrRed_ISS.LostFocus
        Call Procedures.SemFocus(Me, txt_PrRed_ISS, 1)
    End Sub

    Private Sub txt_PrRed_ISS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrRed_ISS.Validating
        Try
            ' Skips reformatting while the box still holds the txt_DescCampo value.
            If txt_PrRed_ISS.Text = txt_DescCampo Then Exit Sub
            ' Formata_Campos reformats the form's fields once the value has been accepted.
            Call Formata_Campos()
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Cod. Trib. NFSe "

    Private Sub txt_Codigo_Tributacao_NFSe_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Tributacao_NFSe.GotFocus
        Call Procedures.ComFocus(Me, txt_Codigo_Tributacao_NFSe, "Código da Tributação NFS-e.", 0)
    End Sub

    Private Sub txt_Codigo_Tributacao_NFSe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo_Tributacao_NFSe.KeyPress
        ' Letras replaces each keystroke; False is its second argument, as passed here.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Codigo_Tributacao_NFSe_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Tributacao_NFSe.LostFocus
        Call Procedures.SemFocus(Me, txt_Codigo_Tributacao_NFSe, 1)
    End Sub

#End Region

#Region " Val Min. Ret. ISS "

    Private Sub txt_Vl_Minimo_Ret_ISS_GotFocus(sender As Object, e As EventArgs) Handles txt_Vl_Minimo_Ret_ISS.GotFocus
        Call Procedures.ComFocus(Me, txt_Vl_Minimo_Ret_ISS, "Valor Minimo Retenção de ISS PJ.", 0)
    End Sub

    Private Sub txt_Vl_Minimo_Ret_ISS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vl_Minimo_Ret_ISS.KeyPress
        ' Uses the same NumerosD filtering as the ISS reduction field, based on the text already
        ' typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Vl_Minimo_Ret_ISS_LostFocus(sender As Object, e As EventArgs) Handles txt_Vl_Minimo_Ret_ISS.LostFocus
        Call Procedures.SemFocus(Me, txt_Vl_Minimo_Ret_ISS, 1)
    End Sub

    Private Sub txt_Vl_Minimo_Ret_ISS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Minimo_Ret_ISS.Validating
        Try
            ' Same rule as the reduction field: when the box holds the txt_DescCampo value, no
            ' reformatting takes place.
            If txt_Vl_Minimo_Ret_ISS.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Handles the individual-customer minimum ISS retention field, which, as shown, has only a
    ''' focus handler.
    ''' </summary>
    Private Sub txt_Vl_Minimo_Ret_ISS_PF_GotFocus(sender As Object, e As EventArgs) Handles txt_Vl_Minimo_Ret_ISS_PF.GotFocus
        ' The hint text distinguishes this box from the company minimum field above.
        Call Procedures.ComFocus(Me, txt_Vl_Minimo_Ret_ISS_PF, "Valor Minimo Retenção de ISS PF.", 0)

    End Sub

End Class
