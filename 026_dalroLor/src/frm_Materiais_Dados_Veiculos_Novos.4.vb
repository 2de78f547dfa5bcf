' Loads and shows the vehicle data held for one material, read from the material form that opens
' this one. On load it sets up permissions, the shared recordset and the company type, then counts
' the material's rows and either calls Localizar or starts a new entry with Novo(0). Localizar
' queries the view by Codigo_Pesquisado and copies each column into a text box, combo box or
' label. Every toolbar button only sends its action's key, so all actions are dispatched through
' the KeyDown handler. Closing the form closes and releases both recordsets.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.DBO
Imports tbMateriais = Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialDadosVeiculosNovos

Partial Public Class frm_Materiais_Dados_Veiculos_Novos
    Inherits System.Windows.Forms.Form

#Region "Pesquisa"

    ''' <summary>
    ''' Searches for the material in Codigo_Pesquisado, so the caller must set that field first;
    ''' Load sets it to Cod_Material just before calling. DoEvents lets the status bar repaint
    ''' before the query blocks the UI thread.
    ''' </summary>
    Private Sub Localizar()
        Try
            '--------------------------------------------------
            Type_Cast(Me)
            '--------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            With Tb_DadosAdicionais
                Dim Sql As String = ""

                ' The same Tb_DadosAdicionais recordset is reused for every search, and ADODB
                ' raises an error when Open is called on a recordset that is already open, so it
                ' is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' CLng raises on a non-numeric code, which lands in the Catch below. For code 1520
                ' the text becomes WHERE (CD_MATERIAL = 1520).
                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_VEICULOS_NOVOS WHERE (CD_MATERIAL = " & CLng(Codigo_Pesquisado) & ")"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Cleared right after the query, so a later call that does not set a new code
                ' searches for material 0.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' RecordCount is reliable here because Load sets a client-side cursor. With no
                ' row, the labels take the code and description read from the parent form and
                ' Formata_Campos sets the numeric boxes to zero. The method then returns without
                ' calling Controla_Botoes(4).
                If .RecordCount <= 0 Then
                    Loading_Fim(False)

                    lbl_Cod.Text = Cod_Material
                    lbl_Material.Text = Desc_Entidade

                    Formata_Campos()

                    Exit Sub
                End If

                ' Numeric columns are tested with IsNumeric and text columns only for DBNull.
                ' Either way, a NULL column leaves its control holding whatever it already showed.
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then lbl_Cod.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("NR_POTENCIA").Value) Then txt_NrPotencia_Motor.Text = .Fields("NR_POTENCIA").Value
                If IsNumeric(.Fields("NR_CILINDRADAS").Value) Then txt_NrCilindradas.Text = .Fields("NR_CILINDRADAS").Value
                If IsNumeric(.Fields("NR_PESO_LIQUIDO").Value) Then txt_NrPeso_Liquido.Text = .Fields("NR_PESO_LIQUIDO").Value
                If IsNumeric(.Fields("NR_PESO_BRUTO").Value) Then txt_NrPeso_Bruto.Text = .Fields("NR_PESO_BRUTO").Value
                If IsNumeric(.Fields("NR_CAPACIDADE_TRACAO").Value) Then txt_NrCapacidade_Tracao.Text = .Fields("NR_CAPACIDADE_TRACAO").Value
                If IsNumeric(.Fields("NR_CAPACIDADE_LOTACAO").Value) Then txt_NrCapacidade_Lotacao.Text = .Fields("NR_CAPACIDADE_LOTACAO").Value
                If Not IsDBNull(.Fields("NR_COR").Value) Then txt_NrCor.Text = .Fields("NR_COR").Value
                If Not IsDBNull(.Fields("DS_CHASSI").Value) Then txt_NrChassi.Text = .Fields("DS_CHASSI").Value
                If Not IsDBNull(.Fields("DS_COR").Value) Then txt_Cor.Text = .Fields("DS_COR").Value
                If Not IsDBNull(.Fields("NR_MOTOR").Value) Then txt_NrMotor.Text = .Fields("NR_MOTOR").Value
                If Not IsDBNull(.Fields("NR_SERIE").Value) Then txt_Serie.Text = .Fields("NR_SERIE").Value
                If Not IsDBNull(.Fields("NR_DISTANCIA_EIXOS").Value) Then txt_Distancia_Eixos.Text = .Fields("NR_DISTANCIA_EIXOS").Value
                If Not IsDBNull(.Fields("NR_ANO_MODELO").Value) Then txt_NrAno_Modelo_Fabricacao.Text = .Fields("NR_ANO_MODELO").Value
                If Not IsDBNull(.Fields("NR_ANO_FABRICACAO").Value) Then txt_NrAno_Fabricacao.Text = .Fields("NR_ANO_FABRICACAO").Value
                If Not IsDBNull(.Fields("NR_TIPO_PINTURA").Value) Then txt_Tipo_Pintura.Text = .Fields("NR_TIPO_PINTURA").Value
                If Not IsDBNull(.Fields("NR_CODIGO_MARCA").Value) Then txt_Codigo_Marca.Text = .Fields("NR_CODIGO_MARCA").Value
                ' Each combo is matched by prefix: FindString returns the first item whose text
                ' starts with the first 1 or 2 characters of the stored value. For a stored "5"
                ' that is the first item beginning with "5". With no match FindString returns -1,
                ' which clears the selection. The fuel, vehicle type and colour code combos use 2
                ' characters; the others use 1.
                If Not IsDBNull(.Fields("NR_TIPO_OPERACAO").Value) Then cmb_Tipo_Operacao.SelectedIndex = cmb_Tipo_Operacao.FindString(Mid(.Fields("NR_TIPO_OPERACAO").Value, 1, 1))
                If Not IsDBNull(.Fields("NR_TIPO_COMBUSTIVEL").Value) Then cmb_Tipo_Combustivel.SelectedIndex = cmb_Tipo_Combustivel.FindString(Mid(.Fields("NR_TIPO_COMBUSTIVEL").Value, 1, 2))
                If Not IsDBNull(.Fields("NR_TIPO_VEICULO").Value) Then cmb_Tipo_Veiculo.SelectedIndex = cmb_Tipo_Veiculo.FindString(Mid(.Fields("NR_TIPO_VEICULO").Value, 1, 2))
                If Not IsDBNull(.Fields("NR_ESPECIE_VEICULO").Value) Then cmb_Especie_Veiculo.SelectedIndex = cmb_Especie_Veiculo.FindString(Mid(.Fields("NR_ESPECIE_VEICULO").Value, 1, 1))
                If Not IsDBNull(.Fields("NR_CONDICAO_CHASSI").Value) Then cmb_Condicao_Chassi.SelectedIndex = cmb_Condicao_Chassi.FindString(Mid(.Fields("NR_CONDICAO_CHASSI").Value, 1, 1))
                If Not IsDBNull(.Fields("NR_CONDICAO_VEICULO").Value) Then cmb_Condicao_Veiculo.SelectedIndex = cmb_Condicao_Veiculo.FindString(Mid(.Fields("NR_CONDICAO_VEICULO").Value, 1, 1))
                If Not IsDBNull(.Fields("NR_CODIGO_COR").Value) Then cmb_Codigo_Cor.SelectedIndex = cmb_Codigo_Cor.FindString(Mid(.Fields("NR_CODIGO_COR").Value, 1, 2))
                If Not IsDBNull(.Fields("DS_RESTRICAO").Value) Then cmb_Restricoes.SelectedIndex = cmb_Restricoes.FindString(Mid(.Fields("DS_RESTRICAO").Value, 1, 1))

                ' The dates are only shown when the column holds a valid date; the label gets the
                ' value's default string conversion.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                ' The login labels and the material description come from the same row, so the
                ' description shown is the view's, not the parent form's.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Material.Text = .Fields("DS_MATERIAL").Value

            End With

            Loading_Fim(False)

            ' Reached only when a record was found; the no-record branch returned earlier without
            ' this button state.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Any error in the steps above is reported with the method name appended, and the
            ' remaining steps are skipped.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Formatação"

    ''' <summary>
    ''' Works in two passes. The first replaces empty or non-numeric text with 0, so every box holds
    ''' a number before the "Standard" named format adds group separators and two decimals. Lotação
    ''' is not among the boxes handled here.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(txt_NrCilindradas.Text) Then txt_NrCilindradas.Text = 0
            If Not IsNumeric(txt_NrPotencia_Motor.Text) Then txt_NrPotencia_Motor.Text = 0
            If Not IsNumeric(txt_NrCapacidade_Tracao.Text) Then txt_NrCapacidade_Tracao.Text = 0
            If Not IsNumeric(txt_NrPeso_Bruto.Text) Then txt_NrPeso_Bruto.Text = 0
            If Not IsNumeric(txt_NrPeso_Liquido.Text) Then txt_NrPeso_Liquido.Text = 0

            txt_NrCilindradas.Text = Format(txt_NrCilindradas.Text, "Standard")
            txt_NrPotencia_Motor.Text = Format(txt_NrPotencia_Motor.Text, "Standard")
            txt_NrCapacidade_Tracao.Text = Format(txt_NrCapacidade_Tracao.Text, "Standard")
            txt_NrPeso_Bruto.Text = Format(txt_NrPeso_Bruto.Text, "Standard")
            txt_NrPeso_Liquido.Text = Format(txt_NrPeso_Liquido.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botões"

    ''' <summary>
    ''' Each recordset is closed before its reference is dropped. State = 1 is the numeric value of
    ''' adStateOpen, the same test used for Tb_DadosAdicionais. Libera_Form runs last, after both
    ''' are released.
    ''' </summary>
    Private Sub frm_Materiais_Dados_Veiculos_Novos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Tb_DadosAdicionais.State = ADODB.ObjectStateEnum.adStateOpen Then Tb_DadosAdicionais.Close()
            Tb_DadosAdicionais = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The single dispatcher for every action, reached both by real keys and by the keys the
    ''' buttons send. Each branch requires Shift to be up, so Shift+key falls through untouched.
    ''' Handled stays False, so the key continues to other handlers.
    ''' </summary>
    Private Sub frm_Materiais_Dados_Veiculos_Novos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the brand code box before Cancelar runs, and only when that box
                ' is enabled, because focusing a disabled control has no effect.
                If txt_Codigo_Marca.Enabled Then txt_Codigo_Marca.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes the table name and the view name; the view is the same one Localizar
                ' queries.
                Informacao_Tabelas(Me, "TBL_MATERIAIS_VEICULOS_NOVOS", "SEL_MATERIAIS_VEICULOS_NOVOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Closing here raises FormClosed, which performs the recordset cleanup.
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press is passed to Enter_Tab along with the event arguments.
    ''' </summary>
    Private Sub frm_Materiais_Dados_Veiculos_Novos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Busca_Descricao_Tecla turns the action's key code into a SendKeys name, and the braces mark
    ''' it as a special key, e.g. a description "F5" is sent as "{F5}". SendKeys queues the key to
    ''' the active window, so the work is done by the KeyDown handler after the click returns, not
    ''' here.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Exit follows the same key route, so closing by button or by key both end in KeyDown's
    ''' Me.Close.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The recordset connection, the company type and the combo items must all
    ''' be in place before Localizar or Novo runs at the end.
    ''' </summary>
    Private Sub frm_Materiais_Dados_Veiculos_Novos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            repositorio = New RepositorioBase(Of tbMateriais)()

            ' Permissions are loaded into TbPermissoes, which FormClosed later closes.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' The connection and a client-side cursor are set before any Open. The client cursor
            ' is what gives Localizar a real RecordCount.
            Tb_DadosAdicionais.ActiveConnection = ConexaoBd.CnBanco
            Tb_DadosAdicionais.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim Ds_Configuracoes_Empresa As New DataSet

            Ds_Configuracoes_Empresa = Get_Configuracoes_Empresa()

            ' The nested checks leave Nr_Tipo_Empresa unchanged when the configuration query
            ' returns no table or no row. A NULL NR_TIPO_EMPRESA becomes an empty string through
            ' ToString.
            If Ds_Configuracoes_Empresa.Tables.Count > 0 Then
                If Ds_Configuracoes_Empresa.Tables(0).Rows.Count > 0 Then
                    Nr_Tipo_Empresa = Ds_Configuracoes_Empresa.Tables(0).Rows(0).Item("NR_TIPO_EMPRESA").ToString
                End If
            End If

            ' Reads the code and description straight from frm_Materiais's text boxes, so that
            ' form must already show the material. Localizar also falls back to these values when
            ' no row exists.
            Cod_Material = frm_Materiais.txt_Codigo.Text
            Desc_Entidade = frm_Materiais.txt_Material.Text

            ' The two combos are filled before Localizar so that its FindString calls have items
            ' to match.
            PopularComboBoxTipoVeiculo()
            PopularComboBoxEspecieVeiculo()

            ' The count decides between editing and creating. With code 1520 the filter is
            ' CD_MATERIAL = 1520, and a count above zero loads the row. An empty or non-numeric
            ' code makes CLng raise, which is reported by the Catch, and neither Localizar nor
            ' Novo runs.
            If Busca_Count("TBL_MATERIAIS_VEICULOS_NOVOS", "CD_MATERIAL = " & CLng(Cod_Material)) > 0 Then
                Codigo_Pesquisado = Cod_Material
                Localizar()
            Else
                Novo(0)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
