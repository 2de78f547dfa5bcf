Imports System.Reflection
Imports Ninject

Partial Public Module Procedures

    ''' <summary>Valores de ComFocus/SemFocus com nome: decimal_normal mostra só a dica (Comando 0); nao_tem volta o fundo a branco (Tipo 1).</summary>
    Public Enum Tipo_Controle As Byte
        decimal_normal = 0
        nao_tem = 1
    End Enum

    ''' <summary>Comando de ComFocus com nome: Esquerda mostra só a dica (0).</summary>
    Public Enum Alinhamento_Foco_nMivorio As Integer
        Esquerda = 0
    End Enum

    ''' <summary>Tipo de SemFocus com nome: Direita_Zeros volta o fundo a branco (1).</summary>
    Public Enum Justifica As Byte
        Direita_Zeros = 1
    End Enum

    ''' <summary>Nome com que as rotinas deste módulo aparecem no registro de erros (Abrir_RecordSet, Trata_Erros).</summary>
    Private Const CAMINHO_PROCEDURES As String = "Procedures"

    ''' <summary>Comandos de Busca_DataHora_Servidor com nome: Datas dá dd/MM/yyyy (1), Horas dá HH:mm (2).</summary>
    Public Enum DataHora As Byte
        Datas = 1
        Horas = 2
    End Enum

#Region "CONTROLE DOS REGISTROS"

    ''' <summary>
    ''' Regrava os resumos MD5 das linhas de Tabela que atendem ao Filtro: cada coluna DS_MD5_X recebe
    ''' Get_MD5_Texto do valor da coluna X (número como CStr(CDbl(valor)), como as telas gravam).
    ''' Com Ds_Campo só DS_MD5_ de Ds_Campo é regravado. Tabela sem colunas DS_MD5_ fica como está.
    ''' </summary>
    Public Sub GravarMD5(ByVal Filtro As String, ByVal Tabela As String, Optional ByVal Ds_Campo As String = "")
        Try
            If Trim(Filtro) = "" OrElse Trim(Tabela) = "" Then Exit Sub

            Dim Tb As New ADODB.Recordset
            With Tb
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .Open("SELECT * FROM DBO." & Replace(Tabela, "DBO.", "") & " WHERE " & Filtro, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                Dim Colunas As New List(Of String)
                Dim Nomes As New List(Of String)
                For i As Integer = 0 To .Fields.Count - 1
                    Nomes.Add(UCase(.Fields(i).Name))
                Next
                For Each Nome As String In Nomes
                    If Nome.StartsWith("DS_MD5_") AndAlso Nomes.Contains(Mid(Nome, 8)) AndAlso (Trim(Ds_Campo) = "" OrElse Mid(Nome, 8) = UCase(Trim(Ds_Campo))) Then Colunas.Add(Nome)
                Next

                If Colunas.Count > 0 Then
                    While Not .EOF
                        For Each Coluna As String In Colunas
                            Dim Valor As Object = .Fields(Mid(Coluna, 8)).Value
                            Dim Texto As String = If(IsDBNull(Valor), "", If(IsNumeric(Valor) AndAlso Not TypeOf Valor Is String, CStr(CDbl(Valor)), CStr(Valor)))
                            .Fields(Coluna).Value = Get_MD5_Texto(Texto)
                        Next
                        .Update()
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Aplica a configuração dos campos da tela (TBL_CONFIGURACOES_CAMPOS, por tela e empresa): os
    ''' controles com a Tag de um rótulo marcado X_ENABLE = 0 ficam desabilitados. Rótulos com Tag
    ''' "tag_..." que a tabela ainda não tem são cadastrados habilitados, para a tela de configuração.
    ''' </summary>
    Public Sub Configura_Campos(ByVal Formulario As Form)
        Try
            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT DS_TAG_CAMPO, X_ENABLE FROM DBO.TBL_CONFIGURACOES_CAMPOS WHERE DS_FORM_PESQUISA = ? AND CD_EMPRESA = ?", Formulario.Name, Codigo_Empresa)
            Dim Configurados As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
            While Not Tb.EOF
                Configurados(CStr(Tb.Fields("DS_TAG_CAMPO").Value)) = IsDBNull(Tb.Fields("X_ENABLE").Value) OrElse CBool(Tb.Fields("X_ENABLE").Value)
                Tb.MoveNext()
            End While
            Tb.Close()

            Dim Controles As New List(Of Control)
            Lista_Controles(Formulario, Controles)

            For Each Campo As Control In Controles
                Dim Tag As String = CStr(If(Campo.Tag, ""))
                If Not Tag.StartsWith("tag_", StringComparison.OrdinalIgnoreCase) Then Continue For
                If Configurados.ContainsKey(Tag) Then
                    If Not Configurados(Tag) Then Campo.Enabled = False
                ElseIf TypeOf Campo Is Label Then
                    Executar_Consulta("INSERT INTO DBO.TBL_CONFIGURACOES_CAMPOS (DS_FORM_PESQUISA, DS_TIPO_CAMPO, DS_CAMPO_TEXT, DS_TAG_CAMPO, X_ENABLE, CD_EMPRESA) VALUES (?, 'Label', ?, ?, 1, ?)",
                                        Formulario.Name, Campo.Text, Tag, Codigo_Empresa)
                    Configurados(Tag) = True
                End If
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, ex)
        End Try
    End Sub

    Private Sub Lista_Controles(ByVal Pai As Control, ByVal Controles As List(Of Control))
        For Each Campo As Control In Pai.Controls
            Controles.Add(Campo)
            If Campo.HasChildren Then Lista_Controles(Campo, Controles)
        Next
    End Sub

    ''' <summary>
    ''' Confere o prazo para alterar o registro: NR_DIAS_ALTERAR_DADOS da permissão do usuário (ou do
    ''' grupo) na tela. Com prazo maior que 0 e data do registro mais antiga que ele, avisa e devolve
    ''' False; sem prazo, sem permissão cadastrada ou sem data válida devolve True.
    ''' </summary>
    Public Function Verifica_Dias_Alterar_Dados(ByVal Formulario As Form, ByVal Data_Registro As String) As Boolean
        Try
            If Not IsDate(Data_Registro) Then Return True

            Dim TbPermissoes As ADODB.Recordset = Nothing
            Get_Permissao_Usuario(TbPermissoes, Formulario)

            Dim Nr_Dias As Long = 0
            If TbPermissoes.RecordCount > 0 AndAlso IsNumeric(TbPermissoes.Fields("NR_DIAS_ALTERAR_DADOS").Value) Then Nr_Dias = CLng(TbPermissoes.Fields("NR_DIAS_ALTERAR_DADOS").Value)
            TbPermissoes.Close()
            frm_Principal.st_Status.Text = "Pronto."

            If Nr_Dias <= 0 Then Return True

            If DateDiff(DateInterval.Day, CDate(Data_Registro).Date, Busca_DataHora_Servidor(0).Date) > Nr_Dias Then
                MsgBox("USUÁRIO SEM PERMISSÃO PARA ALTERAR REGISTROS COM MAIS DE " & Nr_Dias & " DIAS." & vbNewLine &
                       "Data do Registro: " & Format(CDate(Data_Registro), "dd/MM/yyyy"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If
            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, ex)
            Return False
        End Try
    End Function

#End Region

#Region "TELAS PADRÃO"

    ''' <summary>
    ''' Abre a tela padrão do cadastro: 0 entidades (frm_Clientes), 1 orçamentos (NR_TELA_ORCAMENTO_ABRIR
    ''' da filial: 1 balcão, senão normal), 2 notas fiscais (NR_TELA_NOTA_FISCAL_ABRIR da empresa e
    ''' filial: 1 simplificada, senão normal). frm_Nome e Codigo_Pesquisado ficam para a tela aberta.
    ''' </summary>
    Public Sub Get_Tela_Padrao(ByVal Nr_Tela As Integer)
        Try
            Select Case Nr_Tela
                Case 0
                    CentraMDIFilho(frm_Principal, frm_Clientes, 1)
                Case 1
                    Dim Tela As Object = Busca_Valor_Parametros("SELECT NR_TELA_ORCAMENTO_ABRIR FROM DBO.TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_FILIAL = ?", Codigo_Filial)
                    If IsNumeric(Tela) AndAlso CInt(Tela) = 1 Then
                        CentraMDIFilho(frm_Principal, frm_Orcamentos_Balcao, 1)
                    Else
                        CentraMDIFilho(frm_Principal, frm_Orcamentos, 1)
                    End If
                Case 2
                    Dim Tela As Object = Busca_Valor_Parametros("SELECT NR_TELA_NOTA_FISCAL_ABRIR FROM DBO.TBL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE CD_EMPRESA = ? AND CD_FILIAL = ?", Codigo_Empresa, Codigo_Filial)
                    If IsNumeric(Tela) AndAlso CInt(Tela) = 1 Then
                        CentraMDIFilho(frm_Principal, frm_Notas_Faturamento_Simplificado, 1)
                    Else
                        CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 1)
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

#End Region

#Region "PESQUISAS E GRADES"

    ''' <summary>
    ''' Junta ao filtro da pesquisa os filtros múltiplos digitados no painel da tela (caixas
    ''' "txt_" + nome da coluna da grade): número igual nas colunas numéricas, LIKE nas demais.
    ''' </summary>
    Public Function Filtro_Binding_Source_Pesquisa(ByVal Filtro As String) As String
        Try
            If pnl_Filtros_Pesquisa Is Nothing OrElse pnl_Filtros_Pesquisa.IsDisposed OrElse dgv_Pesquisa Is Nothing Then Return Filtro

            For Each Campo As Control In pnl_Filtros_Pesquisa.Controls
                If Not Campo.Name.StartsWith("txt_") OrElse Trim(Campo.Text) = "" Then Continue For
                Dim Coluna As String = Mid(Campo.Name, 5)
                If Not dgv_Pesquisa.Columns.Contains(Coluna) Then Continue For

                Dim Tipo As Type = dgv_Pesquisa.Columns(Coluna).ValueType
                Dim Numerica As Boolean = Tipo IsNot Nothing AndAlso (Tipo Is GetType(Integer) OrElse Tipo Is GetType(Long) OrElse Tipo Is GetType(Short) OrElse
                                                                     Tipo Is GetType(Decimal) OrElse Tipo Is GetType(Double) OrElse Tipo Is GetType(Byte))
                Dim Condicao As String
                If Numerica AndAlso IsNumeric(Campo.Text) Then
                    Condicao = "(" & Coluna & " = " & Replace(CStr(CDbl(Campo.Text)), ",", ".") & ")"
                Else
                    Condicao = "(" & Coluna & " LIKE '%" & Replace(Trim(Campo.Text), "'", "''") & "%')"
                End If
                Filtro = If(Trim(Filtro) = "", Condicao, Filtro & " AND " & Condicao)
            Next
            Return Filtro
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return Filtro
        End Try
    End Function

    ''' <summary>Editor de célula numérica com vírgula decimal (as teclas passam por NumerosD_Grid).</summary>
    Sub Grid_Numeros_Decimal(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosD_Grid(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>Registra a exceção como Trata_Erros, com o método e a tela onde ocorreu.</summary>
    Public Sub TratarException(ByVal ex As Exception, Optional ByVal Ds_Metodo As String = "", Optional ByVal Ds_Formulario As String = "")
        Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Ds_Metodo, Ds_Formulario, ex)
    End Sub

#End Region

#Region "RAMO DE ATIVIDADE"

    ''' <summary>
    ''' A mensagem com os termos do ramo de atividade da empresa logada (no setor público "Ordem de
    ''' Compra" vira "Nota de Empenho" etc.), pela AdequacaoRamoAtividadeServico.
    ''' </summary>
    Public Function CorrigirMensagemConformeRamoAtividade(ByVal Mensagem As String) As String
        Try
            Dim Contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()
            Return New Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade.AdequacaoRamoAtividadeServico(Contexto, CInt(Codigo_Empresa)).FormatarMensagemRamoAtividade(Mensagem)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return Mensagem
        End Try
    End Function

#End Region

#Region "CONEXÃO E PRAZOS"

    ''' <summary>Texto de conexão ADO.NET do banco da empresa, para os serviços que abrem a própria conexão.</summary>
    Public Function GetConnectionString() As String
        Return ConexaoEmpresarial()
    End Function

    ''' <summary>
    ''' Prazo do usuário para alterar lançamentos (Nr_Dias_Alterar, da configuração do usuário): com
    ''' prazo maior que 0 e data de cadastro mais antiga que ele avisa e devolve False.
    ''' </summary>
    Public Function Verificar_Alterar(ByVal Data_Cadastro As String) As Boolean
        Try
            If Nr_Dias_Alterar <= 0 OrElse Not IsDate(Data_Cadastro) Then Return True

            If DateDiff(DateInterval.Day, CDate(Data_Cadastro).Date, Busca_DataHora_Servidor(0).Date) > Nr_Dias_Alterar Then
                MsgBox("USUÁRIO SEM PERMISSÃO PARA ALTERAR LANÇAMENTOS CADASTRADOS HÁ MAIS DE " & Nr_Dias_Alterar & " DIAS.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If
            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return False
        End Try
    End Function

#End Region

#Region "STATUS"

    ''' <summary>Mostra a mensagem na barra de status da tela principal (Atualizar_Menu_Status).</summary>
    Public Sub AtualizarStatusProcessamento(ByVal Mensagem As String)
        Atualizar_Menu_Status(Mensagem)
    End Sub

#End Region

#Region "TELAS CONFORME O RAMO DE ATIVIDADE"

    ''' <summary>
    ''' Troca nos textos da tela os termos do ramo de atividade da empresa logada (setor público:
    ''' "Ordem de Compra" vira "Nota de Empenho" etc.): título, controles, itens de listas, menus,
    ''' barras de ferramentas e cabeçalhos de grades. Sem adequação para o ramo nada muda.
    ''' </summary>
    Public Sub AlterarTelasConformeRamoAtividade(ByVal Formulario As Form)
        Try
            Dim Contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()
            Dim Adequacao As New Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade.AdequacaoRamoAtividadeServico(Contexto, CInt(Codigo_Empresa))
            If Not Adequacao.ExisteAdequacao() Then Exit Sub

            Formulario.Text = Adequacao.FormatarMensagemRamoAtividade(Formulario.Text)
            Adequar_Controles_Ramo_Atividade(Formulario, Adequacao)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, ex)
        End Try
    End Sub

    Private Sub Adequar_Controles_Ramo_Atividade(ByVal Pai As Control, ByVal Adequacao As Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade.AdequacaoRamoAtividadeServico)
        For Each Campo As Control In Pai.Controls
            If TypeOf Campo Is ToolStrip Then
                Adequar_Itens_Ramo_Atividade(CType(Campo, ToolStrip).Items, Adequacao)
            ElseIf TypeOf Campo Is ComboBox Then
                Dim Lista As ComboBox = CType(Campo, ComboBox)
                For i As Integer = 0 To Lista.Items.Count - 1
                    If TypeOf Lista.Items(i) Is String Then Lista.Items(i) = Adequacao.FormatarMensagemRamoAtividade(CStr(Lista.Items(i)))
                Next
            ElseIf TypeOf Campo Is DataGridView Then
                For Each Coluna As DataGridViewColumn In CType(Campo, DataGridView).Columns
                    Coluna.HeaderText = Adequacao.FormatarMensagemRamoAtividade(Coluna.HeaderText)
                Next
            ElseIf Not TypeOf Campo Is TextBoxBase Then
                Campo.Text = Adequacao.FormatarMensagemRamoAtividade(Campo.Text)
            End If
            If Campo.HasChildren Then Adequar_Controles_Ramo_Atividade(Campo, Adequacao)
        Next
    End Sub

    Private Sub Adequar_Itens_Ramo_Atividade(ByVal Itens As ToolStripItemCollection, ByVal Adequacao As Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade.AdequacaoRamoAtividadeServico)
        For Each Item As ToolStripItem In Itens
            Item.Text = Adequacao.FormatarMensagemRamoAtividade(Item.Text)
            Item.ToolTipText = Adequacao.FormatarMensagemRamoAtividade(Item.ToolTipText)
            If TypeOf Item Is ToolStripDropDownItem Then Adequar_Itens_Ramo_Atividade(CType(Item, ToolStripDropDownItem).DropDownItems, Adequacao)
        Next
    End Sub

#End Region

End Module
