' Imports the form, data and service namespaces for the NF-e import screen, whose methods here
' fill two grids from the staging tables TMP_NFE_IMPORTAR (documents) and TMP_NFE_IMPORTAR_ITENS
' (items), filtered by the logged-in user code. Each grid follows the same chain, from a DataSet
' filled by Set_Data_Pesquisa to a BindingSource to a DataGridView, so the grids share these form
' fields with the rest of the class. The item load also checks each linked material's lot-control
' flag and switches the lot inputs on and enables btn_Executar. The branch defaults set
' txt_Almoxarifado and the shared fields Cod_Almoxarifado_Padrao and Ds_Almoxarifado_Padrao. The
' Ajuda, Informação and Sair buttons replay their configured key through SendKeys, so those
' actions run in the form's KeyDown handler.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports ADODB
Imports System.Data.SqlClient
Imports System.Windows
Imports Newtonsoft.Json
Imports Mivorio.MercosMobile
Imports Mivorio.MercosMobile.Enumeradores
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports calviFen.IntegracaoContabil
Imports System.Linq
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresaria.DBO


Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the user's staged documents into dgv_Pesquisa. ROW_NUMBER numbers rows by NR_DOCUMENTO
    ''' ascending, but the result is ordered descending, so the counter runs backwards on screen:
    ''' documents 10, 20, 30 get counters 1, 2, 3 and are shown as 30 (3), 20 (2), 10 (1).
    ''' </summary>
    Private Sub Carrega_Grid()
        Try
            Dim Condicao As String = ""
            Dim Cx_Pesquisa As String                                       'CS2011190003
            ' The user code is concatenated straight into the SQL, so only rows staged under
            ' Variaveis.Codigo_Usuario are read.
            Condicao = "(CD_USUARIO = " & Variaveis.Codigo_Usuario & ")"
            Dim strsql As String = "SELECT " _
                   & "ROW_NUMBER() OVER(ORDER BY NR_DOCUMENTO ASC) AS CD_CONTADOR_PESQUISA, *" _
                   & " FROM DBO.TMP_NFE_IMPORTAR" _
                   & " WHERE (" & Condicao & ")" _
                   & " ORDER BY NR_DOCUMENTO DESC"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."       'CS2011190003
            Loading_Inicia(False)                                           'CS2011190003
            ' Clearing first stops rows from an earlier load piling up in the same DataSet when
            ' the grid is refreshed.
            Me.Ds_Pesquisa.Clear()                                          'CS2011190003
            Set_Data_Pesquisa(strsql, Me.Ds_Pesquisa, "TMP_NFE_IMPORTAR", 0)   'CS2011190003
            Me.Bs_Pesquisa.DataSource = Me.Ds_Pesquisa                      'CS2011190003
            ' DataMember is read from the table by name, so if the fill left no TMP_NFE_IMPORTAR
            ' table this line throws and control goes to the handler before the grid is rebound.
            Me.Bs_Pesquisa.DataMember = Me.Ds_Pesquisa.Tables("TMP_NFE_IMPORTAR").TableName 'CS2011190003
            Me.dgv_Pesquisa.DataSource = Me.Bs_Pesquisa                     'CS2011190003
            ' An empty result still runs to Loading_Fim below, so the Loading_Inicia/Loading_Fim
            ' pair stays matched whether or not rows came back.
            If Me.dgv_Pesquisa.RowCount = 0 Then                         'CS2011190003
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()                                     'CS2011190003
            End If
            Loading_Fim(False)                                 'CS2011190003
            ' Puts the BindingSource on the first displayed row, which is the highest document
            ' number because of the descending order.
            Me.Bs_Pesquisa.MoveFirst()                                  'CS2011190003
            Condicao = String.Empty                                     'CS2011190003
            Cx_Pesquisa = String.Empty                                  'CS2011190003
            frm_Principal.st_Status.Text = "Pronto."            'CS2011190003
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Normalises the ICMS percentage box: any text IsNumeric rejects, blank included, becomes 0
    ''' before the Standard named format is applied, so the box never keeps free text after this
    ''' runs.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos." 'CS2011190003
            ' Lets the status bar repaint the waiting message before the formatting work runs.
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(txt_PrICMS_DUF.Text) = False Then
                txt_PrICMS_DUF.Text = 0
            End If
            txt_PrICMS_DUF.Text = Format(txt_PrICMS_DUF.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."            'CSXXXXXXXXXX
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the staged items into dgv_Produtos, then checks each linked material for lot control
    ''' to decide whether the lot inputs are enabled.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Condicao As String
            Dim Ordenacao As String                                 'CS2011260005
            Dim strsql_Itens As String                              'CS2011260005
            ' Index 0 gives ascending, and any other index gives descending, including -1 when
            ' nothing is selected.
            If cmbOrdenacaoXml.SelectedIndex = 0 Then                        'CS2011260005
                Ordenacao = "ASC"                                   'CS2011260005
            Else                                                                'CS2011260005
                Ordenacao = "DESC"                                  'CS2011260005
            End If                                                  'CS2011260005
            Condicao = "(CD_USUARIO = " & Variaveis.Codigo_Usuario & ")"
            ' ROW_NUMBER is always by CD_ITEM ascending, whatever the display direction, so the
            ' counter stays tied to the item: items 1, 2, 3 shown DESC carry counters 3, 2, 1.
            ' BTN_PESQ_LOTE is a constant '...' column for the grid's lot-search cell.
            strsql_Itens = String.Format("SELECT ROW_NUMBER() OVER(ORDER BY CD_ITEM ASC) AS CD_CONTADOR_PRODUTOS, *" _
                                           & " , '...' AS BTN_PESQ_LOTE" _
                                           & " FROM DBO.TMP_NFE_IMPORTAR_ITENS" _
                                           & " WHERE ( {0} )" _
                                           & " ORDER BY CD_ITEM {1}", Condicao, Ordenacao)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."       'CS2011190003
            Me.Ds_Pesquisa_Item.Clear()                                     'CS2011260005
            Set_Data_Pesquisa(strsql_Itens, Me.Ds_Pesquisa_Item, "TMP_NFE_IMPORTAR_ITENS", 0) 'CS2011260005
            ' Unlike Carrega_Grid, Loading_Inicia is called here after the fill, so it does not
            ' span the query.
            Loading_Inicia(False)
            Me.Bs_Pesquisa_Item.DataSource = Me.Ds_Pesquisa_Item            'CS2011260005
            Me.Bs_Pesquisa_Item.DataMember = Me.Ds_Pesquisa_Item.Tables("TMP_NFE_IMPORTAR_ITENS").TableName             'CS2011260005
            Me.dgv_Produtos.DataSource = Me.Bs_Pesquisa_Item                'CS2011260005
            If Me.dgv_Produtos.RowCount = 0 Then                            'CS2011260005
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else                                                            'CS2011260005
                dgv_Produtos.Focus()                                        'CS2011260005
            End If                                                          'CS2011260005
            Loading_Fim(False)
            Me.Bs_Pesquisa_Item.MoveFirst()                                 'CS2011260005
            strsql_Itens = String.Empty

            ' Scans the rows in grid order and stops at the first linked material whose
            ' lot-control flag is True; rows without a link are skipped.
            For i As Integer = 0 To Me.dgv_Produtos.Rows.Count - 1
                ' Or evaluates both tests; a DBNull value's ToString is empty, so a null cell
                ' passes both without throwing and lands in the empty branch.
                If IsDBNull(Me.dgv_Produtos.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value) Or dgv_Produtos.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value.ToString = "" Then
                Else
                    ' Implicit conversion to Integer; a value that cannot be converted raises an
                    ' error, which ends the scan in the Catch.
                    Dim codigoMaterialVinculado As Integer = dgv_Produtos.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value

                    ' A new client-side Recordset is opened per linked row and closed on both
                    ' exits below, so no recordset stays open across iterations.
                    Dim rsMateriais As New Recordset
                    With rsMateriais
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        strsql_Itens = String.Format("SELECT * FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}", codigoMaterialVinculado)
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsMateriais, strsql_Itens)

                        ' Reading Fields assumes the lookup returned a row; if it did not, the
                        ' error goes to the handler and btn_Executar below is not enabled on this
                        ' run.
                        If .Fields("X_CONTROLE_ESTOQUE_LOTE").Value = True Then
                            ' The lot controls are only ever switched on here, so a reload with no
                            ' lot-controlled material leaves them as they already were.
                            lkb_Lote.Enabled = True
                            txt_Lote.Enabled = True
                            btn_Lote.Enabled = True
                            lbl_Lote.Enabled = True

                            ' Closed before Exit For, because the Close at the end of the With
                            ' block is skipped on this path.
                            .Close()
                            Exit For
                        End If
                        .Close()
                    End With
                End If
            Next

            frm_Principal.st_Status.Text = "Pronto."
            ' Reached only when the whole load and scan finish without an exception.
            btn_Executar.Enabled = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Aligns header cells by column name, with codes and units centred, descriptive text left and
    ''' quantities and values right. A missing column name throws and stops the lines that follow,
    ''' including the AutoGenerateColumns settings.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_Pesquisa.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft                    'CS2011190003
            Me.dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter               'CS2011190003
            Me.dgv_Pesquisa.Columns("DS_FORNECEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft            'CS2011190003
            Me.dgv_Pesquisa.Columns("NR_CHAVE_NFE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft          'CS2011190003
            Me.dgv_Pesquisa.Columns("NR_ITENS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter                  'CS2011190003
            Me.dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight                   'CS2011190003
            Me.dgv_Produtos.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter               'CS2011190003
            Me.dgv_Produtos.Columns("CD_MATERIAL_VINCULADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter     'CS2011190003
            Me.dgv_Produtos.Columns("CD_CME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter               'CS2011190003
            Me.dgv_Produtos.Columns("DS_CFOP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter          'CS2011260005
            Me.dgv_Produtos.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter               'CS2011260005
            Me.dgv_Produtos.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight                   'CS2011190003
            Me.dgv_Produtos.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight                   'CS2011260005
            Me.dgv_Produtos.Columns("VL_TOTAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight                   'CS2011190003
            Me.dgv_Produtos.Columns("CD_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter               'CS2011190003
            Me.dgv_Produtos.Columns("CD_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter               'CS2011190003
            Me.dgv_Produtos.Columns("DS_MATERIAL_SISTEMA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter     'CS2011190003
            ' With AutoGenerateColumns off, later rebinding adds no columns beyond those the grid
            ' already has.
            Me.dgv_Pesquisa.AutoGenerateColumns = False
            Me.dgv_Produtos.AutoGenerateColumns = False                     'CS2011260005
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the default warehouse for the current company and branch and copies it to the screen
    ''' and to the class fields used as defaults elsewhere.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial." 'CS2011190003
            System.Windows.Forms.Application.DoEvents()                                               'CS2011190003
            Dim Rst As New Recordset                                    'CS2011190003
            Dim str As String = ""                                      'CS2011190003
            With Rst                                                    'CS2011190003
                .ActiveConnection = CnBanco                             'CS2011190003
                .CursorLocation = CursorLocationEnum.adUseClient        'CS2011190003
                str = "SELECT CD_ALMOXARIFADO_PADRAO" _
                    & ", DS_ALMOXARIFADO_PADRAO" _
                    & " FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA" _
                    & " WHERE CD_FILIAL = " & Variaveis.Codigo_Filial _
                    & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, str)
                str = String.Empty
                ' With a client-side cursor RecordCount is a real count, so zero means no branch
                ' row and every target is left unchanged.
                If .RecordCount > 0 Then 'KB  77309
                    ' Code and description are copied only when the code is numeric, so a null or
                    ' non-numeric default also leaves the previous values in place.
                    If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) = True Then 'KB  77309//REV01
                        txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO_PADRAO").Value 'CS2011190003
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO_PADRAO").Value 'CS2011190003
                        Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value 'CS2011190003
                        Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value 'CS2011190003
                    End If
                End If
                .Close()                                            'CS2011190003
                Rst = Nothing                                       'CS2011190003
            End With                                                'CS2011190003
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_NotaFiscal_Entrada_Importar_NFe_FormClosed(ByVal sender As System.Object,
                                                               ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Call Libera_Form(Me)                                                      'CS2011190003
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Routes the form's shortcut keys: the info key shows details of both staging tables, the
    ''' search key starts Importar_XML, and the exit key closes the form. e.Shift = 0 compares the
    ''' Boolean with zero, so each action fires only without Shift held.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Importar_NFe_KeyDown(ByVal sender As System.Object,
                                                            ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                ' Handled stays False, so the key event is not marked as handled after the action
                ' runs.
                e.Handled = False
                Call Informacao_Tabelas(Me, "TMP_NFE_IMPORTAR, TMP_NFE_IMPORTAR_ITENS", "")                 'CS2011260005
            Else
                If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then        'CS2011190003
                    e.Handled = False                                       'CS2011190003
                    Call Importar_XML()                                     'CS2011190003
                End If
                If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                    e.Handled = False
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab together with the form.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Importar_NFe_KeyPress(ByVal sender As System.Object _
                                                             , ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)                                           'CS2011190003
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object,
               ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Wraps the key name returned by Busca_Descricao_Tecla in braces, the SendKeys syntax
            ' for named keys. A lookup returning F1 would send {F1}, so the click takes the same
            ' path as pressing the help key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Replays the info key, so the click reaches the Cd_InfoTab branch of the KeyDown
            ' handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")                                     'CSXXXXXXXXXX
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Replays the exit key, so closing through this button goes through the KeyDown
            ' handler's Me.Close.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")                                       'CSXXXXXXXXXX
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds _compraServico for the current company and branch, with a BancoContexto resolved from
    ''' the Ninject kernel in IoC.Kernel.
    ''' </summary>
    Private Sub Instancias()
        Try
            _compraServico = New CompraServico(Ninject.ResolutionExtensions.Get(Of BancoContexto)(IoC.Kernel), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
        Catch ex As Exception
            ' Any failure is rethrown as a new exception with a fixed message and no inner
            ' exception, so the caller sees only "Erro ao inicializar Instancias".
            Throw New Exception("Erro ao inicializar Instancias")
        End Try
    End Sub
End Class
