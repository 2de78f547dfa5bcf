' Saves the bank accounts, references and partners of the entity under credit analysis, and
' handles focus, keystrokes and validation for the consultation-date and partner-name boxes. Each
' save handler first fills blank boxes with placeholder text. If the ID label for that record
' holds a number, it updates that row through an ADODB recordset; otherwise it inserts a new row
' with SQL built from the box texts on the shared ConexaoBd.CnBanco connection. The entity code is
' taken from lbl_Cod and the user from Codigo_Usuario. Each handler then reloads its grid, and any
' exception goes to Trata_Erros with the handler's name.
Imports ADODB
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Tools.ConvertObjects
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Web.WebView2
Imports Microsoft.Web.WebView2.WinForms
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.BD.Tabelas

Partial Public Class frm_Analise_Credito

    ''' <summary>
    ''' Saves one bank account of the entity in lbl_Cod. It checks the required fields, fills
    ''' defaults, and may clear the default-account flag on the entity's other accounts. It then
    ''' updates or inserts the row and refreshes the accounts grid.
    ''' </summary>
    Private Sub btn_Salvar_Conta_Click(sender As Object, e As EventArgs) Handles btn_Salvar_Conta.Click

        Try

            ' The bank code and opening date are the only required fields here. They are flagged
            ' on the main form's ErrorProvider, and the Verifica_ErrorProvider check further down
            ' stops the save.
            If Not IsNumeric(txt_Bacen.Text) Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Código do Banco é Obrigatório.")

            End If

            ' Blank boxes are filled before the later IsNumeric tests. So a blank branch DV,
            ' agency DV or payment modality becomes "0" and is stored as 0, while text such as "X"
            ' fails IsNumeric and is stored as NULL.
            If Trim(txt_Gerente_Conta.Text) = "" Then

                txt_Gerente_Conta.Text = "NÃO INFORMADO"

            End If

            If Trim(txt_Agencia_Conta.Text) = "" Then

                txt_Agencia_Conta.Text = "0"

            End If

            If Trim(txt_Conta.Text) = "" Then

                txt_Conta.Text = "0"

            End If

            If Trim(txt_Telefone_Conta.Text) = "" Then

                txt_Telefone_Conta.Text = "0"

            End If

            If Trim(txt_Nr_DV.Text) = "" Then

                txt_Nr_DV.Text = "0"

            End If

            If Trim(txtAgenciaDv.Text) = "" Then

                txtAgenciaDv.Text = "0"

            End If

            If Trim(txt_Modalidade_Pagamento.Text) = "" Then

                txt_Modalidade_Pagamento.Text = "0"

            End If

            If Not IsDate(txt_DtAbertura_Conta.Text) Then

                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtAbertura_Conta, "Data de Abertura é Obrigatório.")

            End If

            ' If the provider reports errors, the user is warned and focus moves to the flagged
            ' field. Nothing is written to the database.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Contas Bancárias."
            ' DoEvents lets the status bar repaint before the database calls block the UI thread.
            Application.DoEvents()

            ' Index 1 of cmbContaPadrao marks this account as the default. Every account of the
            ' entity currently flagged ContaPadrao is first set to False through _contexto. The
            ' row saved below is then written with X_CONTA_PADRAO = 1. Example: if account A is
            ' the default and B is saved as default, A is cleared and B ends up the only one
            ' flagged.
            If cmbContaPadrao.SelectedIndex = 1 Then

                _contexto.BuscarTodosRegistros(Of AnaliseCreditoContas _ 
           )(Function(x) x.CodigoEntidade = lbl_Cod.Text.ToDouble And x.ContaPadrao = True).
           ToList().
           Select(Function(x)
                      x.ContaPadrao = False
                      Return x
                  End Function).
           ToList().
           ForEach(Sub(y) _contexto.Atualizar(y))

            End If

            ' A numeric lbl_IDConta means an existing row is being edited. Any other text sends
            ' the save to the INSERT branch.
            If IsNumeric(lbl_IDConta.Text) Then

                Dim Conta As New ADODB.Recordset
                Dim Sql As String

                Try
                With Conta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                    Sql = "SELECT * FROM DBO.TBL_ANALISE_CREDITO_CONTAS WHERE (CD_ID = " & lbl_IDConta.Text & ")"
                    ' A server-side dynamic cursor with optimistic locking is opened so that field
                    ' assignments followed by Update write straight back to the selected row.
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    Sql = String.Empty

                    ' If no row matches CD_ID, nothing is written, and the grid is still reloaded
                    ' afterwards.
                    If .RecordCount > 0 Then

                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        .Fields("CD_BACEN").Value = txt_Bacen.Text
                        .Fields("DS_GERENTE").Value = txt_Gerente_Conta.Text
                        .Fields("NR_AGENCIA").Value = txt_Agencia_Conta.Text
                        .Fields("NR_CONTA").Value = txt_Conta.Text
                        ' The IsNumeric guards give NULL for non-numeric text. Blanks never reach
                        ' them, because they were set to "0" above.
                        If IsNumeric(txtAgenciaDv.Text) Then
                            .Fields("NR_AGENCIA_DV").Value = txtAgenciaDv.Text
                        Else
                            .Fields("NR_AGENCIA_DV").Value = DBNull.Value
                        End If

                        If IsNumeric(txt_Nr_DV.Text) Then
                            .Fields("NR_DV").Value = txt_Nr_DV.Text
                        Else
                            .Fields("NR_DV").Value = DBNull.Value
                        End If

                        If IsNumeric(txt_Modalidade_Pagamento.Text) Then
                            .Fields("NR_MODALIDADE_PAGAMENTO").Value = txt_Modalidade_Pagamento.Text
                        Else
                            .Fields("NR_MODALIDADE_PAGAMENTO").Value = DBNull.Value
                        End If
                        .Fields("NR_TELEFONE").Value = txt_Telefone_Conta.Text
                        .Fields("DT_ABERTURA").Value = txt_DtAbertura_Conta.Text
                        ' The update stamp comes from the server clock through
                        ' Busca_DataHora_Servidor rather than the local machine.
                        .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                        If Trim(txt_OBS_Conta.Text) <> "" Then
                            .Fields("DS_OBS").Value = txt_OBS_Conta.Text
                        Else
                            .Fields("DS_OBS").Value = DBNull.Value
                        End If
                        ' The combo SelectedIndex values are stored directly as the flag columns,
                        ' so item order in each combo decides the stored value.
                        .Fields("X_UTILIZA_DDA").Value = cmb_Utiliza_DDA.SelectedIndex
                        .Fields("X_CONTA_POUPANCA").Value = cmbContaPoupanca.SelectedIndex
                        .Fields("X_CONTA_PADRAO").Value = cmbContaPadrao.SelectedIndex

                        If IsNumeric(txtEntidadeFavorecido.Text) Then
                            Conta.Fields("CD_ENTIDADE_FAVORECIDO").Value = txtEntidadeFavorecido.Text
                        Else
                            Conta.Fields("CD_ENTIDADE_FAVORECIDO").Value = DBNull.Value
                        End If

                        .Update()

                    End If

                End With
                Finally
                    ' If an exception left a field edit pending before Update ran, the edit is
                    ' cancelled before the recordset is closed. This keeps a half-edited row from
                    ' being written.
                    If Conta.State = ObjectStateEnum.adStateOpen AndAlso Conta.EditMode <> EditModeEnum.adEditNone Then Conta.CancelUpdate()
                    Fechar_Recordset(Conta)
                End Try

            Else

                With ConexaoBd.CnBanco

                    ' Text values are quoted with embedded apostrophes doubled, so a manager named
                    ' O'Neil becomes 'O''Neil'. Numeric boxes go in unquoted, and non-numeric DV,
                    ' agency DV, modality and beneficiary values become NULL. The opening date is
                    ' sent as yyyyMMdd, so 05/03/2024 becomes '20240305'. Unlike the update
                    ' branch, this insert writes no DS_OBS or DT_ATUALIZACAO.
                    .Execute("INSERT INTO DBO.TBL_ANALISE_CREDITO_CONTAS (" &
                    "    CD_ENTIDADE, " &
                    "    CD_USUARIO, " &
                    "    CD_USUARIOAT, " &
                    "    CD_BACEN, " &
                    "    DS_GERENTE, " &
                    "    NR_AGENCIA, " &
                    "    NR_CONTA, " &
                    "    NR_DV, " &
                    "    NR_AGENCIA_DV, " &
                    "    NR_MODALIDADE_PAGAMENTO, " &
                    "    NR_TELEFONE, " &
                    "    DT_ABERTURA, " &
                    "    X_UTILIZA_DDA, X_CONTA_POUPANCA, X_CONTA_PADRAO, CD_ENTIDADE_FAVORECIDO)" &
                    "VALUES " &
                    "(" & lbl_Cod.Text & ", " &
                    Codigo_Usuario & ", " &
                    Codigo_Usuario & ", " &
                    txt_Bacen.Text & ", " &
                    "'" & Replace(txt_Gerente_Conta.Text, "'", "''") & "', " &
                    "'" & Replace(txt_Agencia_Conta.Text, "'", "''") & "', " &
                    "'" & Replace(txt_Conta.Text, "'", "''") & "', " &
                    IIf(IsNumeric(txt_Nr_DV.Text), txt_Nr_DV.Text, "NULL") & ", " & _
                    IIf(IsNumeric(txtAgenciaDv.Text), txtAgenciaDv.Text, "NULL") & ", " & _
                   IIf(IsNumeric(txt_Modalidade_Pagamento.Text), txt_Modalidade_Pagamento.Text, "NULL") & ", '" & _
                   Replace(txt_Telefone_Conta.Text, "'", "''") & "', '" & _
                   Format(CDate(txt_DtAbertura_Conta.Text), "yyyyMMdd") & "', " & cmb_Utiliza_DDA.SelectedIndex & ", " & _
                    "        " & cmbContaPoupanca.SelectedIndex & "," & cmbContaPadrao.SelectedIndex & ", " &
                    IIf(IsNumeric(txtEntidadeFavorecido.Text), txtEntidadeFavorecido.Text, "NULL") &
                    ")")

                End With

            End If

            ' Reloads the accounts grid so the saved row and any cleared default flags show up.
            Carrega_Grid_Contas()

        Catch ex As Exception
            ' The handler name is appended so the error report shows which save failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Saves one commercial reference for the entity in lbl_Cod. It updates the row in
    ''' lbl_IDReferencia when that label is numeric, otherwise it inserts a new row, then reloads
    ''' the references grid.
    ''' </summary>
    Private Sub btn_Salvar_Referencia_Click(sender As Object, e As EventArgs) Handles btn_Salvar_Referencia.Click

        Try

            ' No field here is mandatory. Every blank box gets a placeholder, so neither branch
            ' writes an empty name, company, phone or note.
            If Trim(txt_Nome_Referencia.Text) = "" Then

                txt_Nome_Referencia.Text = "NÃO INFORMADO"

            End If

            If Trim(txt_Empresa_Referencia.Text) = "" Then

                txt_Empresa_Referencia.Text = "NÃO INFORMADO"

            End If

            If Trim(txt_Telefone_Referencia.Text) = "" Then

                txt_Telefone_Referencia.Text = "0"

            End If

            If Trim(txt_OBS_Referencia.Text) = "" Then

                txt_OBS_Referencia.Text = "Nenhuma Observacao"

            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Referências."
            Application.DoEvents()

            If IsNumeric(lbl_IDReferencia.Text) Then

                Dim Referencia As New ADODB.Recordset
                Dim Sql As String

                Try
                With Referencia
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                    Sql = "SELECT * FROM DBO.TBL_ANALISE_CREDITO_REFERENCIAS WHERE (CD_ID = " & lbl_IDReferencia.Text & ")"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    Sql = String.Empty

                    ' A missing CD_ID leaves the table unchanged without any message.
                    If .RecordCount > 0 Then

                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        .Fields("DS_NOME").Value = txt_Nome_Referencia.Text
                        .Fields("DS_EMPRESA").Value = txt_Empresa_Referencia.Text
                        .Fields("NR_TELEFONE").Value = txt_Telefone_Referencia.Text
                        .Fields("DS_OBS").Value = txt_OBS_Referencia.Text
                        .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                        .Update()

                    End If

                End With
                Finally
                    ' Cancels an edit that was still pending if an exception came before Update,
                    ' then closes the recordset.
                    If Referencia.State = ObjectStateEnum.adStateOpen AndAlso Referencia.EditMode <> EditModeEnum.adEditNone Then Referencia.CancelUpdate()
                    Fechar_Recordset(Referencia)
                End Try

            Else

                With ConexaoBd.CnBanco

                    ' All four text values are quoted with apostrophes doubled, and the entity and
                    ' user codes go in as bare numbers.
                    Dim Sql As String = "INSERT INTO DBO.TBL_ANALISE_CREDITO_REFERENCIAS (" &
                    "    CD_ENTIDADE, " &
                    "    CD_USUARIO, " &
                    "    CD_USUARIOAT, " &
                    "    DS_NOME, " &
                    "    DS_EMPRESA, " &
                    "    NR_TELEFONE, " &
                    "    DS_OBS)" &
                    "VALUES " &
                    "(" & lbl_Cod.Text & ", " &
                    Codigo_Usuario & ", " &
                    Codigo_Usuario & ", " &
                    "'" & Replace(txt_Nome_Referencia.Text, "'", "''") & "', " &
                    "'" & Replace(txt_Empresa_Referencia.Text, "'", "''") & "', " &
                    "'" & Replace(txt_Telefone_Referencia.Text, "'", "''") & "', " &
                    "'" & Replace(txt_OBS_Referencia.Text, "'", "''") & "'" &
                        ")"

                    .Execute(Sql)

                End With

            End If

            ' Refreshes the references grid from the database after either branch.
            Carrega_Grid_Referencias()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Saves one partner for the entity in lbl_Cod. It fills placeholders for blank boxes, updates
    ''' or inserts the partner row, and reloads the partners grid.
    ''' </summary>
    Private Sub btn_Salva_Socio_Click(sender As Object, e As EventArgs) Handles btn_Salva_Socio.Click

        Try

            If Trim(txt_Nome_Socio.Text) = "" Then

                txt_Nome_Socio.Text = "NÃO INFORMADO"

            End If

            If Trim(txt_Cargo_Socio.Text) = "" Then

                txt_Cargo_Socio.Text = "NÃO INFORMADO"

            End If

            If Trim(txt_CNPJ_Socio.Text) = "" Then

                txt_CNPJ_Socio.Text = "000.000.000-00"

            End If

            If Trim(txt_Cotas_Socio.Text) = "" Then

                txt_Cotas_Socio.Text = "0"

            End If

            ' A blank partnership date takes the server's date from Busca_DataHora_Servidor(1).
            ' The CDate call in the insert branch then has a value to convert.
            If Trim(txt_DtSociedade_Socio.Text) = "" Then

                txt_DtSociedade_Socio.Text = Busca_DataHora_Servidor(1)

            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Sócios."
            Application.DoEvents()

            If IsNumeric(lbl_IDSocio.Text) Then

                Dim Socio As New ADODB.Recordset
                Dim Sql As String

                Try
                With Socio
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                    Sql = "SELECT * FROM DBO.TBL_ANALISE_CREDITO_SOCIOS WHERE (CD_ID = " & lbl_IDSocio.Text & ")"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    Sql = String.Empty

                    ' Without a matching CD_ID row, no field is assigned and no update is made.
                    If .RecordCount > 0 Then

                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                        .Fields("DS_SOCIO").Value = txt_Nome_Socio.Text
                        .Fields("DS_CARGO").Value = txt_Cargo_Socio.Text
                        .Fields("NR_CPFCNPJ").Value = txt_CNPJ_Socio.Text
                        ' CDbl runs on the quota text, which was set to "0" when blank.
                        ' Non-numeric text raises an exception here, which the outer Catch
                        ' reports.
                        .Fields("NR_COTAS").Value = CDbl(txt_Cotas_Socio.Text)

                        ' An unreadable date is stored as NULL on update. The insert branch has no
                        ' such guard, and there CDate raises an exception instead.
                        If IsDate(txt_DtSociedade_Socio.Text) Then
                            .Fields("DT_SOCIEDADE").Value = txt_DtSociedade_Socio.Text
                        Else
                            .Fields("DT_SOCIEDADE").Value = DBNull.Value
                        End If
                        If Trim(txt_OBS_Socio.Text) <> "" Then
                            .Fields("DS_OBS").Value = txt_OBS_Socio.Text
                        Else
                            .Fields("DS_OBS").Value = DBNull.Value
                        End If

                        .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                        .Update()

                    End If

                End With
                Finally
                    ' Any pending edit is cancelled before closing, so a failure partway through
                    ' the field assignments writes nothing.
                    If Socio.State = ObjectStateEnum.adStateOpen AndAlso Socio.EditMode <> EditModeEnum.adEditNone Then Socio.CancelUpdate()
                    Fechar_Recordset(Socio)
                End Try

            Else

                With ConexaoBd.CnBanco

                    ' The date goes through CONVERT with style 102 from a yyyyMMdd string. Quotas
                    ' are converted with CDbl and turned back into text, then decimal commas are
                    ' swapped for dots. Example: under a comma-decimal culture "12,5" gives 12.5,
                    ' which becomes "12,5" again and is sent as 12.5.
                    Dim Sql As String = "INSERT INTO DBO.TBL_ANALISE_CREDITO_SOCIOS (" &
                    "    CD_ENTIDADE, " &
                    "    CD_USUARIO, " &
                    "    CD_USUARIOAT, " &
                    "    DS_SOCIO, " &
                    "    DS_CARGO, " &
                    "    DS_OBS, " &
                    "    DT_SOCIEDADE, " &
                    "    NR_CPFCNPJ, " &
                    "    NR_COTAS)" &
                    "VALUES " &
                    "(" & lbl_Cod.Text & ", " &
                    Codigo_Usuario & ", " &
                    Codigo_Usuario & ", " &
                    "'" & Replace(txt_Nome_Socio.Text, "'", "''") & "', " &
                    "'" & Replace(txt_Cargo_Socio.Text, "'", "''") & "', " &
                    "'" & Replace(txt_OBS_Socio.Text, "'", "''") & "', " &
                    "CONVERT(DATETIME, '" & Format(CDate(txt_DtSociedade_Socio.Text), "yyyyMMdd") & "',102)," &
                    "'" & Replace(txt_CNPJ_Socio.Text, "'", "''") & "', " &
                    Replace(CDbl(txt_Cotas_Socio.Text), ",", ".") & ")"

                    .Execute(Sql)

                End With

            End If

            ' Reloads the partners grid so the new or changed partner is listed.
            Carrega_Grid_Socios()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtConsulta_GotFocus(sender As Object, e As EventArgs) Handles txt_DtConsulta.GotFocus
        ' Shows the field hint for the consultation date while the box has focus.
        Procedures.ComFocus(Me, txt_DtConsulta, "Data de Consulta.", 0)
    End Sub

    Private Sub txt_DtConsulta_LostFocus(sender As Object, e As EventArgs) Handles txt_DtConsulta.LostFocus
        Procedures.SemFocus(Me, txt_DtConsulta, 1)
    End Sub

    Private Sub txt_DtConsulta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtConsulta.KeyPress
        ' Each typed character is passed through Funcoes.Numeros by its character code, and the
        ' result replaces the key the box receives.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty consultation date is accepted as is. Any other text must pass Format_Data,
    ''' otherwise Cancel keeps focus in the box until it does.
    ''' </summary>
    Private Sub txt_DtConsulta_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtConsulta.Validating
        Try
            If Trim(txt_DtConsulta.Text) <> "" Then
                If Not Funcoes.Format_Data(txt_DtConsulta, txt_DtConsulta.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the hint text for the partner name while the box has focus. The LostFocus handler
    ''' below undoes it through SemFocus.
    ''' </summary>
    Private Sub txt_Nome_Socio_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_Socio.GotFocus
        Procedures.ComFocus(Me, txt_Nome_Socio, "Nome do Sócio.", 0)
    End Sub

    Private Sub txt_Nome_Socio_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_Socio.LostFocus
        Procedures.SemFocus(Me, txt_Nome_Socio, 1)
    End Sub

End Class
