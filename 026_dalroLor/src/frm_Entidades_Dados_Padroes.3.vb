' Holds the persistence and lookup routines of a form that keeps one default-values row per
' company for an entity taken from the customer form: seller, carrier, wallet, payment method,
' price table, freight and currency codes. Gravar validates, writes through the shared ADODB
' recordset TbEntidades_Dependentes and then calls Localizar, which reopens that same recordset on
' the SEL_ENTIDADES_DADOS_PADROES view by Codigo_Pesquisado and fills the boxes and description
' labels. Both then reach Carrega_Totais_Itens, which reloads the grid with every row of the
' entity. lbl_ID holding a number is the shared signal that an existing row is being edited rather
' than a new one inserted.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileSystem
Imports System.Data
Imports Newtonsoft.Json
Imports ADODB
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

Partial Public Class frm_Entidades_Dados_Padroes
    Inherits System.Windows.Forms.Form

#Region "Metodos Privados..."

    ''' <summary>
    ''' Saves the current row, inserting when lbl_ID is not numeric and updating otherwise, then
    ''' reloads it through Localizar so the labels show the view's descriptions.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab keystroke to move focus off the control being typed in before the
            ' values are checked.
            SendKeys.Send("{TAB}")

            Formata_Campos()
            'VALIDA OS CAMPOS OPRIGATORIOS...
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A missing company code is only flagged on the error provider here; the save is
            ' stopped further down by the Verifica_ErrorProvider check.
            If IsNumeric(txt_Empresa.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' The duplicate check runs only for new rows, so editing an existing configuration is
            ' not blocked by finding itself; it matches on the CD_EMPRESA and CD_ENTIDADE pair.
            If IsNumeric(txt_Empresa.Text) = True AndAlso IsNumeric(lbl_ID.Text) = False Then
                If Busca_Count("TBL_ENTIDADES_DADOS_PADROES", "CD_EMPRESA = " & CLng(txt_Empresa.Text) & " AND CD_ENTIDADE = " & CLng(ed_Entidade.Text)) > 0 Then
                    MsgBox("Já Existe Configuração para a Empresa Informada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Já Existe Configuração para a Empresa Informada.", ErrorIconAlignment.MiddleLeft)
                    txt_Empresa.Focus()
                    Exit Sub
                End If
            End If

            'VALIDAÇÕES
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Reached when the error-provider check reports pending errors; focus is then
                ' moved to a control that has one.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'GRAVA A CAPA DO DOCUMENTO...
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Dim Consulta_Sql As String
            With TbEntidades_Dependentes
                ' A State of 0 means the recordset is closed; opening it on CD_ID = 0 returns no
                ' rows, giving an empty updatable recordset with the table's columns ready for
                ' AddNew.
                If .State = 0 Then
                    Consulta_Sql = "SELECT * FROM DBO.TBL_ENTIDADES_DADOS_PADROES WHERE (CD_ID = 0)"
                    .Open(Consulta_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Consulta_Sql = String.Empty
                Else
                    ' When the recordset is already open and the row is new, it is reopened empty
                    ' in the same way. When editing, it is left as Localizar opened it, still
                    ' positioned on the loaded row, so the field writes below update that row.
                    If IsNumeric(lbl_ID.Text) = False Then
                        .Close()
                        Consulta_Sql = "SELECT * FROM DBO.TBL_ENTIDADES_DADOS_PADROES WHERE (CD_ID = 0)"
                        .Open(Consulta_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Consulta_Sql = String.Empty
                    End If
                End If

                If IsNumeric(lbl_ID.Text) = False Then
                    ' CD_USUARIO is written only on insert, keeping the creator, while
                    ' CD_USUARIOAT is overwritten on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                ' Optional codes are stored as DBNull when the box is not numeric, so an empty box
                ' clears the column. IIf evaluates both branches, which is harmless here since
                ' neither has side effects.
                .Fields("CD_VENDEDOR").Value = IIf(IsNumeric(txt_Vendedor.Text) = True, txt_Vendedor.Text, System.DBNull.Value)
                .Fields("CD_TRANSPORTADOR").Value = IIf(IsNumeric(txt_Transportador.Text) = True, txt_Transportador.Text, System.DBNull.Value)
                .Fields("CD_CARTEIRA").Value = IIf(IsNumeric(txt_Carteira.Text) = True, txt_Carteira.Text, System.DBNull.Value)
                .Fields("CD_FORMA_PAGAMENTO").Value = IIf(IsNumeric(txt_Forma_Pagamento.Text) = True, txt_Forma_Pagamento.Text, System.DBNull.Value)
                .Fields("CD_TABELA_PRECO").Value = IIf(IsNumeric(txt_Tabela_Preco.Text) = True, txt_Tabela_Preco.Text, System.DBNull.Value)
                .Fields("CD_FRETE").Value = IIf(IsNumeric(txt_Frete.Text) = True, txt_Frete.Text, System.DBNull.Value)
                .Fields("CD_MOEDA").Value = IIf(IsNumeric(txt_Moeda.Text) = True, txt_Moeda.Text, System.DBNull.Value)
                ' The update timestamp comes from Busca_DataHora_Servidor rather than the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If IsNumeric(lbl_ID.Text) = False Then
                ' After Update the recordset still sits on the new row, so its generated CD_ID can
                ' be read back and becomes the key Localizar searches for.
                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            'Controla Inclusão de Novo Item
            If Variaveis.X_Novo_Registro_Item = True Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Discards the pending edit only when the recordset is open and on a real row, so a
            ' failed Update does not leave it in edit mode.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row whose CD_ID is in Codigo_Pesquisado into the form; it does nothing when that
    ''' value is 0.
    ''' </summary>
    Private Sub Localizar()
        Try

            'SE NÃO TIVER UM CODIGO DE PESQUISA... SAI FORA...
            If Codigo_Pesquisado = 0 Then Exit Sub

            'LIMPA O FORMULARIO PARA NÃO CONTAMINA-LO COM INFORMAÇÕES DO ANTIGO...!!
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            'INICIA A BARRA DE CARREGAMENTO...
            Call Loading_Inicia(False)
            Dim Consulta_Sql As String
            With TbEntidades_Dependentes
                ' A State of 1 means open; the recordset must be closed before it is reopened on
                ' the view.
                If .State = 1 Then .Close()
                'MONTA O COMANDO SELECT...
                Consulta_Sql = "SELECT * " & _
                               "FROM DBO.SEL_ENTIDADES_DADOS_PADROES " & _
                               "WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                ' The view is opened rather than the table so that the DS_ description and login
                ' columns are available for the labels.
                .Open(Consulta_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0 'Depois que Localizar o Registro já Zero a Variavel para não Ficar Pesquisando Sempre o Mesmo Registro...!!
                Consulta_Sql = String.Empty
                'FAZ OS RELACIONAMENTOS DA TABELA COM OS EDITS NO FORMULARIO...
                If IsNumeric(.Fields("CD_ID").Value) = True Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) = True Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) = True Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) = True Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                If IsNumeric(.Fields("CD_CARTEIRA").Value) = True Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) = True Then txt_Forma_Pagamento.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(.Fields("CD_TABELA_PRECO").Value) = True Then txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                If IsNumeric(.Fields("CD_FRETE").Value) = True Then txt_Frete.Text = .Fields("CD_FRETE").Value
                If IsNumeric(.Fields("CD_MOEDA").Value) = True Then txt_Moeda.Text = .Fields("CD_MOEDA").Value

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_CARTEIRA").Value) = False Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                If IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) = False Then lbl_Forma_Pagamento.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                If IsDBNull(.Fields("DS_TABELA_PRECO").Value) = False Then lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                If IsDBNull(.Fields("DS_FRETE").Value) = False Then lbl_Frete.Text = .Fields("DS_FRETE").Value
                If IsDBNull(.Fields("DS_MOEDA").Value) = False Then lbl_Moeda.Text = .Fields("DS_MOEDA").Value

                If IsDBNull(.Fields("DS_VENDEDOR").Value) = False Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                If IsDBNull(.Fields("DS_TRANSPORTADOR").Value) = False Then lbl_Transportador.Text = .Fields("DS_TRANSPORTADOR").Value
                If IsDBNull(.Fields("DS_EMPRESA").Value) = False Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
            End With

            ' Records the active control's text, presumably so later change detection has a
            ' starting value.
            If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            ' The entity header is refreshed from the customer form before the grid reload,
            ' because Carrega_Grid_Itens filters on ed_Entidade.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            ' Button state 4 is applied after a successful load; Novo uses state 1.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the form for a new row. Comando 0 is the interactive path and first offers to save
    ''' pending changes; Comando 2 also closes the shared recordset so the next save opens it empty.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            'VERIFICA SE EXISTE ALGUMA ALTERAÇÃO PENDENTE...
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Editar button is taken to mean the form is already in edit mode, so
                ' the user is asked whether to save before the fields are cleared.
                If btn_Editar.Enabled = False Then If MsgBox("Salvar Registro?", MsgBoxStyle.DefaultButton1 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
            End If
            If Comando = 2 Then
                If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            End If
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the entity code, name and CNPJ from the customer form. ed_Entidade is both the
    ''' CD_ENTIDADE written by Gravar and the grid's filter.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
            lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text
            ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid first, then runs Formata_Campos.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only sets the status bar to a waiting message and then back to "Pronto."; it is called
    ''' before validation in Gravar and after each grid reload.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills dgv_Detalhamento with every configuration row of the current entity, one per company,
    ''' through a BindingSource over a new DataSet.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As New DataSet
            Dim bs As New BindingSource

            Dim Sql As String
            Dim Nm_Tabela_Grid As String = String.Empty

            ' CLng raises an error when ed_Entidade is empty or not numeric; the Catch below then
            ' reports it, and the grid keeps its previous source.
            Sql = "SELECT * " & _
                  "FROM DBO.SEL_ENTIDADES_DADOS_PADROES " & _
                  "WHERE (CD_ENTIDADE = " & CLng(ed_Entidade.Text) & ")"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            ' The table name passed here must match the one used for DataMember, otherwise
            ' ds.Tables returns Nothing.
            Call Set_Data_Pesquisa(Sql, ds, "SEL_ENTIDADES_DADOS_PADROES", 0)

            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_ENTIDADES_DADOS_PADROES").TableName

            dgv_Detalhamento.DataSource = bs


            ' This is where the loading indicator started by Gravar or Localizar is closed,
            ' because both paths reach this method through Carrega_Totais_Itens.
            Call Loading_Fim(False)
            Nm_Tabela_Grid = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers CD_ITEM to a gap-free sequence for the entity. For example, items 2, 5 and 9
    ''' become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim rs As Recordset = New RecordsetClass
        Try
            'SISTEMA PARA REORGANIZAR A SEQUENCIA DOS ITENS
            With rs
                .ActiveConnection = CnBanco
                ' A client-side cursor is set so that RecordCount returns the real row count used
                ' by the check below.
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Consulta_Sql As String
                Dim Cd_Entidade As Long = CLng(ed_Entidade.Text)
                Consulta_Sql = "SELECT * FROM DBO.TBL_ENTIDADES_DADOS_PADROES WHERE (CD_ENTIDADE = " & Cd_Entidade & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, Consulta_Sql)
                Consulta_Sql = String.Empty

                If .RecordCount > 0 Then
                    Dim I As Integer = 1
                    .MoveFirst()
                    Do While .EOF = False
                        CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_DADOS_PADROES SET CD_ITEM = " & I & " WHERE (CD_ENTIDADE = " & Cd_Entidade & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")")
                        I += 1
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With
            ' Only the normal path releases the object here; the Catch releases it through
            ' Fechar_Recordset.
            rs = Nothing

        Catch ex As Exception
            Call Fechar_Recordset(rs)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Centers the headers of five code columns by name, which requires the grid to already have
    ''' columns with those names.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_TRANSPORTADOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_VENDEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Stops later DataSource changes from generating extra columns beyond those already
            ' present.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
