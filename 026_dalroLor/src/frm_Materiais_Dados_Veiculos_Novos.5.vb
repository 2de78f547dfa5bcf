' Drives the vehicle-detail screen. It fills the vehicle type combo from the vehicles table,
' keeping only rows valid on today's date, and rebuilds the species combo each time the type
' selection changes, using the numeric code at the start of the type text as a filter. Each text
' box follows the same pattern: GotFocus shows a hint through ComFocus, LostFocus restores it
' through SemFocus, KeyPress passes each key through Numeros, NumerosD or Letras, and Validating
' may reformat through Formata_Campos. On closing, a user with edit permission who is still
' editing is asked whether to save. The close is held back while the error provider still reports
' problems.
Imports System.ComponentModel
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Dominio.Entidades

Partial Public Class frm_Materiais_Dados_Veiculos_Novos
    Inherits System.Windows.Forms.Form

    ' Modes passed to ComFocus (S: plain hint) and SemFocus (N: white back colour).
    Private Enum TeclasDeSeta
        S = 0
        N = 1
    End Enum

    ''' <summary>
    ''' Loads the distinct type code and description pairs that are in force today. It binds them to
    ''' the type combo, which triggers the first rebuild of the species combo.
    ''' </summary>
    Private Sub PopularComboBoxTipoVeiculo()
        ' A row counts as in force when its start date is null or not after today, and its end
        ' date is null or not before today. Today's date is turned into text with CStr, so its
        ' format follows the current culture, and the database must read it in that format.
        Dim Query As String = "SELECT DISTINCT CD_TIPO_VEICULO, DS_TIPO_VEICULO " &
                              "FROM TBL_MATERIAIS_VEICULOS_NOVOS_VEICULO " &
                              "WHERE CD_TIPO_VEICULO IS NOT NULL " &
                              "AND (('" & CStr(Now.Date) & "' >= DT_INICIO_VIGENCIA OR DT_INICIO_VIGENCIA IS NULL) " &
                              "AND ('" & CStr(Now.Date) & "' <= DT_FIM_VIGENCIA OR DT_FIM_VIGENCIA IS NULL))"

        ' The query text is run as is through the shared repository instance, and each row maps
        ' onto a MaterialVeiculosNovosVeiculo whose dsTipoVeiculo and cdTipoVeiculo properties
        ' feed the combo.
        Dim resultado = (RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of MaterialVeiculosNovosVeiculo)(Query.ToString))
        ' Wrapping the result in a BindingList gives the combo a list it can bind to by property
        ' name.
        Dim lista As New BindingList(Of MaterialVeiculosNovosVeiculo)(resultado.ToList)

        ' In Windows Forms, assigning DataSource raises SelectedIndexChanged, so the species list
        ' is rebuilt here, after the display and value members are set.
        cmb_Tipo_Veiculo.DisplayMember = "dsTipoVeiculo"
        cmb_Tipo_Veiculo.ValueMember = "cdTipoVeiculo"
        cmb_Tipo_Veiculo.DataSource = lista
    End Sub

    ''' <summary>
    ''' Rebuilds the species list from the type combo's current text rather than its SelectedValue,
    ''' so it relies on the display text starting with the numeric type code.
    ''' </summary>
    Private Sub PopularComboBoxEspecieVeiculo()
        Dim Query As String = ""

        ' Mid(…, 1, 2) takes the first two characters of the type text. For a text such as "03
        ' Passenger", this gives "03", which passes IsNumeric.
        If IsNumeric(Mid(cmb_Tipo_Veiculo.Text, 1, 2)) Then
            ' Continuing that example, CDbl("03") is 3, which is greater than 0, so the query
            ' below adds "CD_TIPO_VEICULO = 03" and lists only the species of that type.
            If CDbl(Mid(cmb_Tipo_Veiculo.Text, 1, 2)) > 0 Then
                Query = "SELECT DISTINCT CD_ESPECIE_VEICULO, DS_ESPECIE_VEICULO " &
                        "FROM TBL_MATERIAIS_VEICULOS_NOVOS_VEICULO " &
                        "WHERE CD_ESPECIE_VEICULO IS NOT NULL " &
                        "AND (( '" & CStr(Now.Date) & "' >= DT_INICIO_VIGENCIA OR DT_INICIO_VIGENCIA IS NULL) " &
                        "AND ('" & CStr(Now.Date) & "' <= DT_FIM_VIGENCIA OR DT_FIM_VIGENCIA IS NULL)) " &
                        "AND CD_TIPO_VEICULO =  " & Mid(cmb_Tipo_Veiculo.Text, 1, 2)
            Else
                ' A leading code of zero or less drops the type filter, so every species in force
                ' today is listed.
                Query = "SELECT DISTINCT CD_ESPECIE_VEICULO, DS_ESPECIE_VEICULO " &
                        "FROM TBL_MATERIAIS_VEICULOS_NOVOS_VEICULO " &
                        "WHERE CD_ESPECIE_VEICULO IS NOT NULL " &
                        "AND (( '" & CStr(Now.Date) & "' >= DT_INICIO_VIGENCIA OR DT_INICIO_VIGENCIA IS NULL) " &
                        "AND ('" & CStr(Now.Date) & "' <= DT_FIM_VIGENCIA OR DT_FIM_VIGENCIA IS NULL))"
            End If
        End If

        ' Runs whichever query text was built above, against the same table and entity type as the
        ' type combo.
        Dim resultado = (RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of MaterialVeiculosNovosVeiculo)(Query.ToString))
        Dim lista As New BindingList(Of MaterialVeiculosNovosVeiculo)(resultado.ToList)

        Dim fonteDados = New BindingSource(lista, Nothing)

        ' Binds the species combo to the new list, replacing its previous contents. Display and
        ' value members are set by property name: dsEspecieVeiculo is shown and cdEspecieVeiculo
        ' is the value.
        cmb_Especie_Veiculo.DataSource = lista
        cmb_Especie_Veiculo.DisplayMember = "dsEspecieVeiculo"
        cmb_Especie_Veiculo.ValueMember = "cdEspecieVeiculo"
    End Sub

    ''' <summary>
    ''' Acts only when the permission table allows changes. Other users close the form without a
    ''' prompt or error check.
    ''' </summary>
    Private Sub frm_Materiais_Dados_Veiculos_Novos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' TbPermissoes is read as a recordset-style object, and its field value is compared
            ' with True.
            If (TbPermissoes.Fields("X_Alterar").Value = True) Then
                ' Se estiver em Modo de Edição de Dados
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button, so pressing Enter keeps the form open. The
                    ' prompt title comes from the application's assembly title.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            ' Saves with argument 0. Afterwards the code still falls through to
                            ' the error check below, so a save that leaves errors on the provider
                            ' keeps the form open.
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, choosing No disposes this form
                            ' directly instead of waiting for the normal close.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            ' Exit Sub skips the error check below, so the form stays open with
                            ' its edits and error marks intact.
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Clearing the error provider first means Verifica_ErrorProvider decides the close
                ' only from errors set again during that check. Its result becomes e.Cancel, so
                ' True keeps the form open. Any exception is reported through Trata_Erros with the
                ' method name, and the close then goes ahead unless Cancel was already set.
                frm_Principal.ErrorProvider.Clear()
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the change-log search only when lbl_Cod holds a number, meaning a record code is
    ''' shown.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_Cod.Text) Then
            ' The shared frm_Nome is set before the search opens so the log form can tell which
            ' screen called it.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub txt_NrAno_Modelo_Fabricacao_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAno_Modelo_Fabricacao.GotFocus
        ComFocus(Me, txt_NrAno_Modelo_Fabricacao, "Medida da Aba.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_NrAno_Modelo_Fabricacao_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAno_Modelo_Fabricacao.LostFocus
        SemFocus(Me, txt_NrAno_Modelo_Fabricacao, TeclasDeSeta.N)
    End Sub

    Private Sub txt_NrAno_Modelo_Fabricacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAno_Modelo_Fabricacao.KeyPress
        ' The key's character code goes through Numeros, and the code it returns replaces the
        ' typed character. The fields handled this way (year, seats, colour, paint type, brand
        ' code) take whatever that filter allows.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' For the year fields, Validating does nothing beyond comparing the text with txt_DescCampo.
    ''' No Formata_Campos call follows, unlike the measurement fields below.
    ''' </summary>
    Private Sub txt_NrAno_Modelo_Fabricacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrAno_Modelo_Fabricacao.Validating
        Try
            If txt_NrAno_Modelo_Fabricacao.Text = txt_DescCampo Then Exit Sub
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrAno_Fabricacao_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAno_Fabricacao.GotFocus
        ComFocus(Me, txt_NrAno_Fabricacao, "Medida de Costura.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_NrAno_Fabricacao_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAno_Fabricacao.LostFocus
        SemFocus(Me, txt_NrAno_Fabricacao, TeclasDeSeta.N)
    End Sub

    Private Sub txt_NrAno_Fabricacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAno_Fabricacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrAno_Fabricacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrAno_Fabricacao.Validating
        Try
            If txt_NrAno_Fabricacao.Text = txt_DescCampo Then Exit Sub
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Dados_Veiculos_Novos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Formatar o Formulário para cobrir a área ocupada pelo MDI
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub txt_NrPotencia_Motor_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPotencia_Motor.GotFocus
        ComFocus(Me, txt_NrPotencia_Motor, "Potência Motor (CV).", TeclasDeSeta.S)
    End Sub

    Private Sub txt_NrPotencia_Motor_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPotencia_Motor.LostFocus
        SemFocus(Me, txt_NrPotencia_Motor, TeclasDeSeta.N)
    End Sub

    Private Sub txt_NrPotencia_Motor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPotencia_Motor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrPotencia_Motor_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPotencia_Motor.Validating
        Try
            If txt_NrPotencia_Motor.Text = txt_DescCampo Then Exit Sub
            ' Reformats the form's fields after the engine power leaves focus. It is skipped when
            ' the text equals txt_DescCampo.
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCilindradas_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCilindradas.GotFocus
        ComFocus(Me, txt_NrCilindradas, "Cilindradas.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_NrCilindradas_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCilindradas.LostFocus
        SemFocus(Me, txt_NrCilindradas, TeclasDeSeta.N)
    End Sub

    Private Sub txt_NrCilindradas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCilindradas.KeyPress
        ' NumerosD also receives the text already in the focused box. This lets it take the
        ' current contents into account when it filters the key, unlike Numeros, which only sees
        ' the key. The same call is used for the weight and traction fields.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrCilindradas_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCilindradas.Validating
        Try
            If txt_NrCilindradas.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrPeso_Liquido_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Liquido.GotFocus
        ComFocus(Me, txt_NrPeso_Liquido, "Peso Liquido do Veículo.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_NrPeso_Liquido_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Liquido.LostFocus
        SemFocus(Me, txt_NrPeso_Liquido, TeclasDeSeta.N)
    End Sub

    Private Sub txt_NrPeso_Liquido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Liquido.KeyPress
        ' Me.ActiveControl is the net-weight box while it is receiving keys, so its own text is
        ' what NumerosD inspects.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrPeso_Liquido_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Liquido.Validating
        Try
            If txt_NrPeso_Liquido.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrPeso_Bruto_GotFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Bruto.GotFocus
        ComFocus(Me, txt_NrPeso_Bruto, "Peso Bruto do Veículo.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_NrPeso_Bruto_LostFocus(sender As Object, e As EventArgs) Handles txt_NrPeso_Bruto.LostFocus
        SemFocus(Me, txt_NrPeso_Bruto, TeclasDeSeta.N)
    End Sub

    Private Sub txt_NrPeso_Bruto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrPeso_Bruto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrPeso_Bruto_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrPeso_Bruto.Validating
        Try
            If txt_NrPeso_Bruto.Text = txt_DescCampo Then Exit Sub
            ' Gross weight is reformatted like the other decimal measurements when it is left with
            ' a real value.
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCapacidade_Tracao_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCapacidade_Tracao.GotFocus
        ComFocus(Me, txt_NrCapacidade_Tracao, "Capacidade Tração.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_NrCapacidade_Tracao_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCapacidade_Tracao.LostFocus
        SemFocus(Me, txt_NrCapacidade_Tracao, TeclasDeSeta.N)
    End Sub

    Private Sub txt_NrCapacidade_Tracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCapacidade_Tracao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrCapacidade_Tracao_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCapacidade_Tracao.Validating
        Try
            If txt_NrCapacidade_Tracao.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie.GotFocus
        ComFocus(Me, txt_Serie, "Série.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_Serie_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie.LostFocus
        SemFocus(Me, txt_Serie, TeclasDeSeta.N)
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' Series and engine number pass the character itself to Letras with False, instead of a
        ' numeric code, so they follow its letter rules rather than the digit filters.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Motor_GotFocus(sender As Object, e As EventArgs) Handles txt_NrMotor.GotFocus
        ComFocus(Me, txt_NrMotor, "Motor.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_Motor_LostFocus(sender As Object, e As EventArgs) Handles txt_NrMotor.LostFocus
        SemFocus(Me, txt_NrMotor, TeclasDeSeta.N)
    End Sub

    Private Sub txt_NrMotor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrMotor.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrCapacidade_Lotacao_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCapacidade_Lotacao.GotFocus
        ComFocus(Me, txt_NrCapacidade_Lotacao, "Capacidade Lotação.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_NrCapacidade_Lotacao_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCapacidade_Lotacao.LostFocus
        SemFocus(Me, txt_NrCapacidade_Lotacao, TeclasDeSeta.N)
    End Sub

    Private Sub txt_NrCapacidade_Lotacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCapacidade_Lotacao.KeyPress
        ' Seat capacity uses the plain Numeros filter, not NumerosD, so it does not receive the
        ' box's current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrCor_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCor.GotFocus
        ComFocus(Me, txt_NrCor, "Cor Específica Montadora.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_NrCor_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCor.LostFocus
        SemFocus(Me, txt_NrCor, TeclasDeSeta.N)
    End Sub

    Private Sub txt_NrCor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Pintura_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Pintura.GotFocus
        ComFocus(Me, txt_Tipo_Pintura, "Código Tipo de Pintura.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_Tipo_Pintura_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Pintura.LostFocus
        SemFocus(Me, txt_Tipo_Pintura, TeclasDeSeta.N)
    End Sub

    Private Sub txt_Tipo_Pintura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Pintura.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_Marca_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Marca.GotFocus
        ' The hint tells the user that the brand code comes from the Renavam table. As a numeric
        ' field, it uses the Numeros filter below.
        ComFocus(Me, txt_Codigo_Marca, "Código da Marca - Tabela Renavam.", TeclasDeSeta.S)
    End Sub

    Private Sub txt_Codigo_Marca_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Marca.LostFocus
        SemFocus(Me, txt_Codigo_Marca, TeclasDeSeta.N)
    End Sub

    Private Sub txt_Codigo_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo_Marca.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Runs on each type selection change, including the one raised when PopularComboBoxTipoVeiculo
    ''' assigns its DataSource. The species list therefore always follows the current type text.
    ''' </summary>
    Private Sub cmb_Tipo_Veiculo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Tipo_Veiculo.SelectedIndexChanged
        Call PopularComboBoxEspecieVeiculo()
    End Sub
End Class
