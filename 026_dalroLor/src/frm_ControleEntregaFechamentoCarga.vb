' Records the closing of a delivery load. The user enters driver codes, a vehicle, an expected
' delivery date and a note, and the grid dgv_Itens holds the items. On save, btn_Salvar_Click
' writes one TBL_CARGA header and one TBL_CARGA_ITENS row per grid row, and moves each item's
' quantity into transit in TBL_ENTREGA_ITENS. GravarStatusEntrega then rolls those item statuses
' up into TBL_ENTREGAS for each distinct launch code. Load must run first, because it binds the
' shared recordsets to CnBanco. The menu items print the load report and the DANFE of each launch
' in the grid.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports ADODB
Public Class frm_ControleEntregaFechamentoCarga
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load and not read again in this form.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Header recordset. Save opens it on an empty query, adds a new row, updates it and closes it,
    ''' so each successful save starts from the closed state.
    ''' </summary>
    Dim TbCarga As New ADODB.Recordset
    Dim TbEntrega As New ADODB.Recordset
    ''' <summary>
    ''' Reused for every grid row during save, and closed at the end of each row. FormClosed closes
    ''' it again only if it is still open.
    ''' </summary>
    Dim TbCargaItens As New ADODB.Recordset

    ''' <summary>
    ''' Created with the form. FormClosing runs its Pesquisar when its dgv_Pesquisa has rows.
    ''' </summary>
    Public frmMontagemCarga As New frm_ControleEntregaMontagemCarga

    Private Sub Carrega_Imagens()
        '-------------------------------------------------------------------------------------------
        'PROCEDIMENTO PARA CARREGAR OS ICONES DOS MENUS                                             '
        '-------------------------------------------------------------------------------------------
        Try

            ' The image indexes point into frm_Principal.img_Menus. An index that does not exist
            ' raises an exception, which is reported through Trata_Erros, and the images that
            ' follow are not set.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)

            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alinha_Header()
        Try
            ' Keeps only the designer columns, because save and print read cells by those names
            ' (colCD_ITEM, colCD_LANCAMENTO, colOrigem and the others).
            dgv_Itens.AutoGenerateColumns = False
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Handles this form's own FormClosed even though the handler has a different form's name.
    ''' State 1 is the open state in ADO, so Close is called only on an open recordset before the
    ''' form is released.
    ''' </summary>
    Private Sub frm_Comissao_Manutencao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbCargaItens.State = 1 Then TbCargaItens.Close()

            TbCargaItens = Nothing


            Call Libera_Form(Me)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Comissao_Manutencao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' e.Shift = 0 means the Shift key is not held. The Exit Sub keeps the same key from
            ' also reaching the exit check below.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CARGA_ITENS, TBL_CARGA", "")
                Exit Sub
            End If

            ' The toolbar Exit button arrives here through SendKeys, so both the keyboard and the
            ' button close the form on this path.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Comissao_Manutencao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes to Enter_Tab, so the shared Enter-key handling
            ' applies to all fields.
            Call Enter_Tab(Me, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            ' The braces make SendKeys read the looked-up key description as a named key rather
            ' than as literal characters, so the click acts like pressing the configured help key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            ' Sends the configured exit key, which KeyDown above turns into Me.Close.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the setup in order: permissions, menu hints, images, form settings, the focus helper
    ''' and grid setup. Only after that does it bind the recordsets and fill the default field
    ''' values.
    ''' </summary>
    Private Sub frm_Comissao_Manutencao_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The manager gets this form in its constructor and is not kept in a field.
        Dim New_TabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)


        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)


            Call Alinha_Header()


            ' A client-side cursor gives an exact RecordCount after Open. Save relies on
            ' RecordCount < 1 to decide between AddNew and editing an existing row.
            With TbCarga
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbCargaItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEntrega
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The expected delivery date defaults to today. Its Validating handler can reformat
            ' it.
            Me.txt_PrevisaoEntrega.Text = Now.Date
            ' This code is only shown to the user. Save fetches a new CD_CARGA from Busca_MaxItem
            ' when it adds the row, and then writes the stored value back here.
            Me.txt_Codigo.Text = Busca_MaxItem("CD_CARGA", "TBL_CARGA", "")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts one or more driver codes separated by ";". For "12", a match puts the driver name in
    ''' lbl_Motorista. For "12;30", each found code sets the label to "SELEÇÃO MULTIPLA". Any code
    ''' that is not found flags the field and cancels validation. A piece that is not numeric, such
    ''' as the single empty piece of a blank box, clears the label and raises no error.
    ''' </summary>
    Private Sub txt_Motorista_Validating(sender As Object, e As CancelEventArgs) Handles txt_Motorista.Validating
        Try

            ' Clears any earlier error first, so the field is judged only on its current text.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "", ErrorIconAlignment.MiddleLeft)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Motorista."
            ' Lets the status text repaint before the database lookups run.
            Application.DoEvents()

            Dim Cds_Motorista() As String = Me.txt_Motorista.Text.Split(";")

            For Each Cd_Motorista As String In Cds_Motorista
                If IsNumeric(Cd_Motorista) Then
                    Application.DoEvents()

                    Dim Localizar As New ADODB.Recordset
                    Dim Ds_Consulta As String
                    With Localizar
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Only entities with X_FUNCIONARIO = 1 count as drivers, so another entity
                        ' with the same code is reported as not found.
                        Ds_Consulta = String.Format("SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = {0} AND X_FUNCIONARIO = 1", Cd_Motorista)
                        Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Localizar, Ds_Consulta)
                        Ds_Consulta = String.Empty
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motorista, "Nenhum motorista com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        ElseIf Cds_Motorista.Count > 1 Then
                            Me.lbl_Motorista.Text = "SELEÇÃO MULTIPLA"
                            ' The guard keeps an error that an earlier missing code set in the
                            ' same list. A later valid code does not clear it.
                            If Not e.Cancel Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motorista, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            Me.lbl_Motorista.Text = .Fields("DS_ENTIDADE").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Motorista, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        ' A new recordset is opened and closed for each code, so nothing carries
                        ' over from one lookup to the next.
                        .Close()
                        Localizar = Nothing
                    End With
                Else
                    Me.lbl_Motorista.Text = ""
                End If
            Next
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motorista_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Motorista.KeyPress
        ' The filter result replaces the typed character. This field uses NumerosP, while the
        ' vehicle and date fields use Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Veiculo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same ";"-separated lookup as the driver field, but against
    ''' TBL_ENTIDADES_VEICULOS and with no employee filter.
    ''' </summary>
    Private Sub txt_Veiculo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Veiculo.Validating
        Try

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
            Application.DoEvents()

            Dim Cds_Veiculo() As String = Me.txt_Veiculo.Text.Split(";")

            For Each Cd_Veiculo As String In Cds_Veiculo
                If IsNumeric(Cd_Veiculo) Then
                    Application.DoEvents()

                    Dim Localizar As New ADODB.Recordset
                    Dim Ds_Consulta As String
                    With Localizar
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' CD_VEICULO is matched alone, so a code that is numeric but missing from
                        ' the table flags the field and cancels.
                        Ds_Consulta = String.Format("SELECT DS_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = {0}", Cd_Veiculo)
                        Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Localizar, Ds_Consulta)
                        Ds_Consulta = String.Empty
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Veiculo, "Nenhum Veículo com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        ElseIf Cds_Veiculo.Count > 1 Then
                            Me.lbl_Veiculo.Text = "SELEÇÃO MULTIPLA"
                            If Not e.Cancel Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                        Else
                            Me.lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                        Localizar = Nothing
                    End With
                Else
                    Me.lbl_Veiculo.Text = ""
                End If
            Next
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrevisaoEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrevisaoEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date is allowed here. Save flags it later, because IsDate fails on blank text. A
    ''' date that Format_Data rejects keeps the focus in the field.
    ''' </summary>
    Private Sub txt_PrevisaoEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrevisaoEntrega.Validating
        Try

            If Trim(txt_PrevisaoEntrega.Text) <> "" Then
                If Not Format_Data(txt_PrevisaoEntrega, txt_PrevisaoEntrega.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Motorista_Click(sender As Object, e As EventArgs) Handles btn_Motorista.Click
        Try
            ' frm_Nome is set to this form's name before the search opens, and the search form
            ' gets this instance through frmFechamentoEntrega.
            frm_Nome = Me.Name

            Dim Frm_PesqEntidade As New frm_PesqEntidades
            Frm_PesqEntidade.frmFechamentoEntrega = Me
            Call Centra_Pesquisa(Frm_PesqEntidade, "frm_Clientes", False, False)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Veiculo_Click(sender As Object, e As EventArgs) Handles btn_Veiculo.Click
        Try
            frm_Nome = Me.Name

            ' Opened the same way as the driver search, with this form passed through
            ' frmFechamentoEntrega.
            Dim Frm_PesqVeiculo As New frm_PesqTransportador_Veiculos
            Frm_PesqVeiculo.frmFechamentoEntrega = Me
            Call Centra_Pesquisa(Frm_PesqVeiculo, "frm_Transportador_Veiculos", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, asks for confirmation, writes the header, then for each grid row writes the load
    ''' item and updates the delivery item. It then rolls up delivery statuses and locks the form
    ''' against a second save.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            ' A guard for when the button is disabled. A successful save disables it at the end.
            If Not btn_Salvar.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' These checks only flag fields. Verifica_ErrorProvider then looks at all flags,
            ' including those left by the Validating handlers. A multi-driver entry such as
            ' "12;30" fails IsNumeric here, so it cannot be saved.
            If Not IsDate(txt_PrevisaoEntrega.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrevisaoEntrega, "Data de previsão de entrga obrigatória.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Motorista.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motorista, "Código do Transportador é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Veiculo.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nome do Veículo é Obrigatório.", ErrorIconAlignment.MiddleLeft)


            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            If MessageBox.Show("Deseja Realizar o Fechamento da Carga?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Ds_Consulta As String = ""

            With TbCarga

                ' CD_CARGA = 0 is used to open an empty, editable set. RecordCount is then 0, so a
                ' new header row is always added, with its code from Busca_MaxItem.
                If .State = 0 Then
                    Ds_Consulta = "SELECT * FROM DBO.TBL_CARGA WHERE (CD_CARGA = 0)"
                    .Open(Ds_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Ds_Consulta = String.Empty
                End If
                If .RecordCount < 1 Then
                    .AddNew()
                    TbCarga.Fields("CD_CARGA").Value = Busca_MaxItem("CD_CARGA", "TBL_CARGA", "")
                End If


                ' The text values are assigned as strings, and ADO converts them to the column
                ' types when Update runs.
                TbCarga.Fields("CD_MOTORISTA").Value = txt_Motorista.Text
                TbCarga.Fields("CD_VEICULO").Value = txt_Veiculo.Text
                TbCarga.Fields("DT_PREVISAO_ENTREGA").Value = txt_PrevisaoEntrega.Text
                TbCarga.Fields("DS_OBS").Value = txt_Observacao.Text

                TbCarga.Fields("CD_USUARIO").Value = Codigo_Usuario
                TbCarga.Fields("CD_USUARIO_AT").Value = Codigo_Usuario
                TbCarga.Fields("CD_EMPRESA").Value = Codigo_Empresa
                TbCarga.Fields("CD_FILIAL").Value = Codigo_Filial

                ' Every header saved here starts with STATUS_CARGA "Pendente".
                TbCarga.Fields("STATUS_CARGA").Value = "Pendente"


                .Update()

                ' Shows the code that was actually stored, which the print menu uses in its report
                ' formula.
                txt_Codigo.Text = .Fields("CD_CARGA").Value

            End With
            For i = 0 To dgv_Itens.Rows.Count - 1

                ' Doubling single quotes lets the origin sit inside a SQL string literal. For
                ' example, O'BRIEN becomes O''BRIEN. The same escaped value is used in both
                ' queries below.
                Dim Ds_Origem As String = Convert.ToString(dgv_Itens.Rows(i).Cells("colOrigem").Value).Replace("'", "''")

                With TbCargaItens
                    ' Both branches run the same keyed query, and the second closes the open
                    ' recordset first. Because the recordset is closed at the end of each row, the
                    ' first branch is the normal one.
                    If .State = 0 Then
                        Ds_Consulta = "SELECT * FROM DBO.TBL_CARGA_ITENS WHERE (CD_CARGA = " & TbCarga.Fields("CD_CARGA").Value & ")
                                AND (CD_ITEM = " & dgv_Itens.Rows(i).Cells("colCD_ITEM").Value & ")
                                AND (CD_LANCAMENTO = " & dgv_Itens.Rows(i).Cells("colCD_LANCAMENTO").Value & ")
                                AND ( DS_ORIGEM = '" & Ds_Origem & "')"
                        .Open(Ds_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Ds_Consulta = String.Empty
                    ElseIf .State = 1 Then
                        .Close()
                        Ds_Consulta = "SELECT * FROM DBO.TBL_CARGA_ITENS WHERE (CD_CARGA = " & TbCarga.Fields("CD_CARGA").Value & ") 
                                   AND (CD_ITEM = " & dgv_Itens.Rows(i).Cells("colCD_ITEM").Value & ")
                                   AND (CD_LANCAMENTO = " & dgv_Itens.Rows(i).Cells("colCD_LANCAMENTO").Value & ")
                                   AND ( DS_ORIGEM = '" & Ds_Origem & "')"
                        .Open(Ds_Consulta, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Ds_Consulta = String.Empty
                    End If

                    ' No existing row for this load, item, launch and origin means a new row, with
                    ' CD_ID taken from Busca_MaxItem. Otherwise the existing row is overwritten.
                    If .RecordCount < 1 Then
                        .AddNew()
                        .Fields("CD_ID").Value = Busca_MaxItem("CD_ID", "TBL_CARGA_ITENS", "")
                    End If

                    .Fields("CD_ITEM").Value = dgv_Itens.Rows(i).Cells("colCD_ITEM").Value
                    .Fields("CD_CARGA").Value = TbCarga.Fields("CD_CARGA").Value
                    .Fields("CD_LANCAMENTO").Value = dgv_Itens.Rows(i).Cells("colCD_LANCAMENTO").Value
                    .Fields("NR_DOCUMENTO").Value = dgv_Itens.Rows(i).Cells("colNR_DOCUMENTO").Value
                    .Fields("CD_MATERIAL").Value = dgv_Itens.Rows(i).Cells("colCD_MATERIAL").Value
                    .Fields("DS_OBS_ITEM").Value = dgv_Itens.Rows(i).Cells("colOBS_MATERIAL").Value
                    ' The quantity is stored as Decimal. The delivery update below reads it back
                    ' from this recordset, not from the grid.
                    .Fields("NR_QUANTIDADE").Value = CType(dgv_Itens.Rows(i).Cells("colNR_QUANTIDADE").Value, Decimal)

                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                    .Fields("CD_FILIAL").Value = Codigo_Filial
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_USUARIO_AT").Value = Codigo_Usuario

                    ' The raw cell value is stored here, while the WHERE clauses use the escaped
                    ' copy in Ds_Origem.
                    .Fields("DS_ORIGEM").Value = dgv_Itens.Rows(i).Cells("colOrigem").Value

                    .Update()
                End With

                Dim Status_Entrega As String = ""

                ' Uses the ordered quantity Q, delivered D and in transit T. For Q=10, D=4 and
                ' T=0, 10-4-0=6 > 0, so the status is "Entrega em Trânsito". For Q=10, D=7 and
                ' T=3, the remainder is 0 but T > 0, which gives the same status. For Q=10, D=10
                ' and T=0, it is "Entrega Finalizada". When Q <= 0 the status stays empty and is
                ' left out of the update.
                If dgv_Itens.Rows(i).Cells("colNR_QUANTIDADE").Value > 0 Then
                    If (dgv_Itens.Rows(i).Cells("colNR_QUANTIDADE").Value - dgv_Itens.Rows(i).Cells("colQUANTIDADE_ENTREGUE").Value - dgv_Itens.Rows(i).Cells("colQUANTIDADE_TRANSITO").Value) > 0 Then
                        Status_Entrega = "Entrega em Trânsito"
                    ElseIf dgv_Itens.Rows(i).Cells("colQUANTIDADE_TRANSITO").Value > 0 Then
                        Status_Entrega = "Entrega em Trânsito"
                    Else
                        Status_Entrega = "Entrega Finalizada"
                    End If
                End If

                Dim ds_sql As New System.Text.StringBuilder

                ' Adds this load's quantity to the delivery item's in-transit total, and further
                ' down subtracts the same amount from what is still available for loading.
                ds_sql.AppendLine("UPDATE DBO.TBL_ENTREGA_ITENS SET NR_QUANTIDADE_TRANSITO =  NR_QUANTIDADE_TRANSITO + ")
                ' ToString follows the current culture, so a value of 2.5 can print as "2,5". The
                ' replace gives the "2.5" form that SQL needs.
                ds_sql.AppendLine(TbCargaItens.Fields("NR_QUANTIDADE").Value.ToString.Replace(",", "."))
                ds_sql.AppendLine(", CD_USUARIO_AT = " & Codigo_Usuario)

                If Status_Entrega <> "" Then
                    ds_sql.AppendLine(", STATUS_ENTREGA_ITEM = '" & Status_Entrega & "'")
                End If
                ds_sql.AppendLine(", NR_QUANTIDADE_DISPONIVEL_CARGA = ")
                ds_sql.AppendLine("NR_QUANTIDADE_DISPONIVEL_CARGA - " & TbCargaItens.Fields("NR_QUANTIDADE").Value.ToString.Replace(",", "."))
                ' The UPDATE ... FROM join with TBL_ENTREGAS limits the update to items whose
                ' CD_ENTREGA exists there. The match is by item, launch and origin.
                ds_sql.AppendLine("FROM TBL_ENTREGA_ITENS ")
                ds_sql.AppendLine("JOIN TBL_ENTREGAS ON TBL_ENTREGA_ITENS.CD_ENTREGA = TBL_ENTREGAS.CD_ENTREGA")
                ds_sql.AppendLine(" WHERE CD_ITEM = " & TbCargaItens.Fields("CD_ITEM").Value)
                ds_sql.AppendLine(" AND CD_LANCAMENTO = " & TbCargaItens.Fields("CD_LANCAMENTO").Value)
                ds_sql.AppendLine(" AND DS_ORIGEM = '" & Ds_Origem & "'")
                CnBanco.Execute(ds_sql.ToString)

                ' Closing here sends the next row down the State = 0 branch above.
                TbCargaItens.Close()
            Next

            TbCarga.Close()

            Call Loading_Fim(False)

            Application.DoEvents()

            ' Runs only after every row has been written, so the status rollup sees the item
            ' statuses just updated.
            Call GravarStatusEntrega()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            frm_Principal.st_Status.Text = "Pronto."
            ' Disabling the inputs keeps a second click from adding another header row.
            btn_Salvar.Enabled = False
            Panel1.Enabled = False
            gb_ItensCarga.Enabled = False


        Catch ex As Exception

            ' Only a pending edit on the current record is dropped. Rows already saved by Update
            ' and statements already run through CnBanco.Execute stay in the database.
            If TbCarga.State = 1 AndAlso Not TbCarga.BOF AndAlso Not TbCarga.EOF Then TbCarga.CancelUpdate()
            If TbCargaItens.State = 1 AndAlso Not TbCargaItens.BOF AndAlso Not TbCargaItens.EOF Then TbCargaItens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For each distinct launch code in the grid, reads its delivery items from SEL_ENTREGA_ITENS
    ''' and sets TBL_ENTREGAS.STATUS_ENTREGA. Any item already "Entrega em Trânsito (Parcial)" makes
    ''' the launch partial. All items in transit make it "Entrega em Trânsito", and some in transit
    ''' make it partial.
    ''' </summary>
    Private Sub GravarStatusEntrega()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando status das entregas."
            Application.DoEvents()

            Dim Ds_Sql As String = ""

            ' Builds the list of distinct launch codes by checking each new value against those
            ' already kept. An empty grid leaves the list empty, so nothing is updated.
            Dim Cds_Lançamento As New List(Of Integer)
            For index As Integer = 0 To dgv_Itens.Rows.Count - 1
                If index = 0 Then
                    Cds_Lançamento.Add(dgv_Itens.Rows(index).Cells("colCD_LANCAMENTO").Value)
                Else
                    Dim NãoExistir As Boolean = False
                    For Each it In Cds_Lançamento
                        If dgv_Itens.Rows(index).Cells("colCD_LANCAMENTO").Value = it Then
                            NãoExistir = True
                        End If
                    Next
                    If Not NãoExistir Then
                        Cds_Lançamento.Add(dgv_Itens.Rows(index).Cells("colCD_LANCAMENTO").Value)
                    End If

                End If
            Next

            Dim Contador_Itens As Integer = 0
            Dim Status_Entrega As String = ""
            For i = 0 To Cds_Lançamento.Count - 1
                Contador_Itens = 0
                Status_Entrega = ""
                Dim TbEntregas As New ADODB.Recordset
                With TbEntregas
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Application.DoEvents()

                    ' Items are read per launch from the view. The ORDER BY only sets the scan
                    ' order, which matters only for how soon a partial item stops the loop.
                    Ds_Sql = "SELECT DISTINCT * FROM SEL_ENTREGA_ITENS 
                            WHERE CD_LANCAMENTO = (" & Cds_Lançamento(i) & ")  ORDER BY CD_ITEM"

                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbEntregas, Ds_Sql)
                    If .RecordCount > 0 Then
                        Do While Not .EOF
                            If TbEntregas.Fields("STATUS_ENTREGA_ITEM").Value = "Entrega em Trânsito" Then
                                Contador_Itens = Contador_Itens + 1
                            ElseIf TbEntregas.Fields("STATUS_ENTREGA_ITEM").Value = "Entrega em Trânsito (Parcial)" Then
                                Status_Entrega = "Entrega em Trânsito (Parcial)"
                                Exit Do
                            End If
                            .MoveNext()
                        Loop
                        ' For example, with 3 items of which 2 are in transit, 2 < 3 gives
                        ' "Entrega em Trânsito (Parcial)". With 3 of 3 it gives "Entrega em
                        ' Trânsito". With 0 in transit and no partial item, the status stays
                        ' empty.
                        If Contador_Itens = .RecordCount And Contador_Itens > 0 Then
                            Status_Entrega = "Entrega em Trânsito"
                        ElseIf Contador_Itens < .RecordCount And Contador_Itens > 0 Then
                            Status_Entrega = "Entrega em Trânsito (Parcial)"
                        End If

                        Dim ds_SqlUpdate As New System.Text.StringBuilder
                        ' Only the two transit statuses are written, so a launch whose items are
                        ' all finished keeps its current STATUS_ENTREGA.
                        If Status_Entrega = "Entrega em Trânsito (Parcial)" Or Status_Entrega = "Entrega em Trânsito" Then
                            ds_SqlUpdate.AppendLine("UPDATE DBO.TBL_ENTREGAS SET ")
                            ds_SqlUpdate.AppendLine("STATUS_ENTREGA = '" & Status_Entrega & "'")
                            ds_SqlUpdate.AppendLine("FROM TBL_ENTREGAS")
                            ds_SqlUpdate.AppendLine(" WHERE CD_LANCAMENTO = " & Cds_Lançamento(i))
                            CnBanco.Execute(ds_SqlUpdate.ToString)

                        End If
                    End If
                    .Close()
                    TbEntregas = Nothing
                End With
            Next

        Catch ex As System.Exception
            If TbEntrega.State = 1 AndAlso Not TbEntrega.BOF AndAlso Not TbEntrega.EOF Then TbEntrega.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before FormClosed and refreshes the assembly form's search only when its grid already
    ''' shows rows.
    ''' </summary>
    Private Sub frm_ControleEntregaFechamentoCarga_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If frmMontagemCarga IsNot Nothing Then
            If frmMontagemCarga.dgv_Pesquisa.Rows.Count > 0 Then
                frmMontagemCarga.Pesquisar()
            End If
        End If
    End Sub

    Private Sub ImprimirCargaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirCargaToolStripMenuItem.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' frm_Chamou tells the print settings form which form called it. Its settings are
            ' taken before the report is opened.
            frm_Chamou = Me.Name
            Call dalroLor.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered to the code in txt_Codigo. Before a save, that code is only
            ' the preview from Busca_MaxItem.
            Ds_Formula_Relatorio = "{SEL_CARGA.CD_CARGA} = " & txt_Codigo.Text

            Call Centra_Relatorio("rel_Carga.lay", "DADOS DA CARGA.", "Relatório de Cargas", Nothing, "", 0)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the DANFE once for each distinct launch code in the grid. Answering anything other
    ''' than No continues.
    ''' </summary>
    Private Sub ImprimirNotasDaCargaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirNotasDaCargaToolStripMenuItem.Click
        If MessageBox.Show("Deseja imprimir as Notas Fiscais relacionadas à esta Entrega?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.No Then
            Try
                Dim Cds_Itens As New List(Of Integer)
                For index As Integer = 0 To Me.dgv_Itens.Rows.Count - 1
                    If Cds_Itens.Count = 0 Then
                        Cds_Itens.Add(Me.dgv_Itens.Rows(index).Cells("colCD_LANCAMENTO").Value)
                    Else
                        ' Contains removes duplicates, so several grid rows from one launch
                        ' produce a single DANFE.
                        If Not Cds_Itens.Contains(Me.dgv_Itens.Rows(index).Cells("colCD_LANCAMENTO").Value) Then
                            Cds_Itens.Add(Me.dgv_Itens.Rows(index).Cells("colCD_LANCAMENTO").Value)
                        End If
                    End If
                Next
                For Each r In Cds_Itens

                    Call Funcoes.GerarDadosDanfe(r, True) 'agora para o NFe usar o mesmo principio, pois, para o caso da montagem de carga tambem entra Ped. Saida

                    ' Launches with no NFe key are skipped with nothing printed. The DANFE data
                    ' was still generated by the call above.
                    Dim chave = retornarValorConsulta(Of String)("SELECT NR_CHAVE_NFE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & r, Nothing, False)

                    If chave IsNot Nothing AndAlso chave.ToString <> "" Then
                        'Chave de acesso do nfe
                        Dim objNF As New nfe
                        ' The barcode image file is named after Sessao_ID, and each launch
                        ' overwrites it before its report is shown.
                        Call objNF.Gera_Codigo_BarraNFE(chave, My.Application.Info.DirectoryPath & "\NFe\Imagens\Barras_" & Sessao_ID & ".jpeg")

                        'apresenta o relatório da Danfe
                        frm_Chamou = Me.Name & "_Danfe"
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                        ' Limits the temporary DANFE rows to this launch and to the current user's
                        ' CD_USUARIO.
                        Ds_Formula_Relatorio = "{TMP_NFE_DANFE.CD_LANCAMENTO} = " & r & " And {TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario

                        Call Centra_Relatorio("rel_DanfeRetrato.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)
                        Application.DoEvents()
                    End If

                Next

                ' Resets the wait cursor once all the reports have been requested.
                Windows.Forms.Cursor.Current = Cursors.Default
            Catch ex As System.Exception
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try

        End If

    End Sub
End Class
