Imports Mivorio.Empresarial.BD

''' <summary>
''' Foreign-trade data of the service note open in frm_Notas_Faturamento_NFSe (TBL_NOTAS_FATURAMENTO):
''' the service mode and party link and the support mechanisms copied from the customer, and the
''' movement of goods, category and object copied from the service. Shown to be checked and corrected
''' before the NFS-e is sent; the lists are those of frm_Clientes and frm_Servicos, stored the same way.
''' </summary>
Public Class frmDetalhamentoInformacaoExterior
    Inherits System.Windows.Forms.Form

    Private ReadOnly _contexto As BancoContexto
    Private _notaFiscal As Mivorio.Empresarial.BD.Tabelas.NotaFiscal

    Friend WithEvents cmbModoPrestacao As ComboBox
    Friend WithEvents cmbVinculoPrestacao As ComboBox
    Friend WithEvents cmbTipoFomentoPrestador As ComboBox
    Friend WithEvents cmbTipoFomentoTomador As ComboBox
    Friend WithEvents cmbTipoMovimentacaoBens As ComboBox
    Friend WithEvents cmbCategoriaServico As ComboBox
    Friend WithEvents cmbTipoObjeto As ComboBox
    Friend WithEvents lay_Campos As TableLayoutPanel
    Friend WithEvents btn_Gravar As Button

    Public Sub New(contexto As BancoContexto)
        _contexto = contexto
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lay_Campos = New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 8, .Padding = New Padding(8)}
        Me.lay_Campos.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 220))
        Me.lay_Campos.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Me.cmbModoPrestacao = Me.AdicionarCampo("Modo de Prestação", 0)
        Me.cmbModoPrestacao.Items.AddRange(New Object() {"0 - Desconhecido (tipo não informado na nota de origem)", "1 - Transfronteiriço", "2 - Consumo no Brasil", "3 - Presença Comercial no Exterior", "4 - Movimento Temporário de Pessoas Físicas"})
        Me.cmbVinculoPrestacao = Me.AdicionarCampo("Vínculo entre as Partes", 1)
        Me.cmbVinculoPrestacao.Items.AddRange(New Object() {"0 - Sem vínculo com o tomador/Prestador", "1 - Controlada", "2 - Controladora", "3 - Coligada", "4 - Matriz", "5 - Filial ou sucursal", "6 - Outro vínculo"})
        Me.cmbTipoFomentoPrestador = Me.AdicionarCampo("Fomento do Prestador", 2)
        Me.cmbTipoFomentoPrestador.Items.AddRange(New Object() {"00 - Desconhecido (tipo não informado na nota de origem)", "01 - Nenhum", "02 - ACC - Adiantamento sobre Contrato de Câmbio – Redução a Zero do IR e do IOF", "03 - ACE – Adiantamento sobre Cambiais Entregues - Redução a Zero do IR e do IOF", "04 - BNDES-Exim Pós-Embarque – Serviços", "05 - BNDES-Exim Pré-Embarque - Serviços", "06 - FGE - Fundo de Garantia à Exportação", "07 - PROEX - EQUALIZAÇÃO", "08 - PROEX - Financiamento"})
        Me.cmbTipoFomentoTomador = Me.AdicionarCampo("Fomento do Tomador", 3)
        Me.cmbTipoFomentoTomador.Items.AddRange(New Object() {"00 - Desconhecido (tipo não informado na nota de origem)", "01 - Nenhum", "02 - Adm. Pública e Repr. Internacional", "03 - Alugueis e Arrend. Mercantil de maquinas, equip., embarc. e aeronaves", "04 - Arrendamento Mercantil de aeronave para empresa de transporte aéreo público", "05 - Comissão a agentes externos na exportação", "06 - Despesas de armazenagem, mov. e transporte de carga no exterior", "07 - Eventos FIFA (subsidiária)", "08 - Eventos FIFA", "09 - Fretes, arrendamentos de embarcações ou aeronaves e outros", "10 - Material Aeronáutico", "11 - Promoção de Bens no Exterior", "12 - Promoção de Dest. Turísticos Brasileiros", "13 - Promoção do Brasil no Exterior", "14 - Promoção Serviços no Exterior", "15 - RECINE", "16 - RECOPA", "17 - Registro e Manutenção de marcas, patentes e cultivares", "18 - REICOMP", "19 - REIDI", "20 - REPENEC", "21 - REPES", "22 - RETAERO", "23 - RETID", "24 - Royalties, Assistência Técnica, Científica e Assemelhados", "25 - Serviços de avaliação da conformidade vinculados aos Acordos da OMC", "26 - ZPE"})
        Me.cmbTipoMovimentacaoBens = Me.AdicionarCampo("Movimentação Temporária de Bens", 4)
        Me.cmbTipoMovimentacaoBens.Items.AddRange(New Object() {"", "1 - Não", "2 - Vinculada - Declaração de Importação", "3 - Vinculada - Declaração de Exportação"})
        Me.cmbCategoriaServico = Me.AdicionarCampo("Categoria do Serviço", 5)
        Me.cmbCategoriaServico.Items.AddRange(New Object() {"", "1 - Locação", "2 - Sublocação", "3 - Arrendamento", "4 - Direito de passagem", "5 - Permissão de uso"})
        Me.cmbTipoObjeto = Me.AdicionarCampo("Tipo do Objeto", 6)
        Me.cmbTipoObjeto.Items.AddRange(New Object() {"", "1 - Ferrovia", "2 - Rodovia", "3 - Postes", "4 - Cabos", "5 - Dutos", "6 - Condutos de qualquer natureza"})
        Me.btn_Gravar = New Button With {.Name = "btn_Gravar", .Text = "Gravar", .Width = 120, .Anchor = AnchorStyles.Right}
        Me.lay_Campos.Controls.Add(Me.btn_Gravar, 1, 7)
        Me.Controls.Add(Me.lay_Campos)
        Me.Name = "frmDetalhamentoInformacaoExterior"
        Me.Text = "Detalhamento de Informações Exterior"
        Me.ClientSize = New Size(760, 300)
    End Sub

    Private Function AdicionarCampo(ByVal Rotulo As String, ByVal Linha As Integer) As ComboBox
        Me.lay_Campos.Controls.Add(New Label With {.Text = Rotulo, .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, Linha)
        Dim Combo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}
        Me.lay_Campos.Controls.Add(Combo, 1, Linha)
        Return Combo
    End Function

    Private Sub frmDetalhamentoInformacaoExterior_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim Codigo As Integer = CInt(frm_Notas_Faturamento_NFSe.lbl_Cod.Text)
            _notaFiscal = _contexto.BuscarUmRegistro(Of Mivorio.Empresarial.BD.Tabelas.NotaFiscal)(Function(x) x.Codigo = Codigo)
            If _notaFiscal Is Nothing Then
                btn_Gravar.Enabled = False
                Exit Sub
            End If

            With _notaFiscal
                If .NumeroModoPrestacao.HasValue Then cmbModoPrestacao.SelectedIndex = cmbModoPrestacao.FindString(.NumeroModoPrestacao.Value & " - ")
                If .NumeroVinculoPrestacao.HasValue Then cmbVinculoPrestacao.SelectedIndex = cmbVinculoPrestacao.FindString(.NumeroVinculoPrestacao.Value & " - ")
                If Not String.IsNullOrEmpty(.NumeroTipoFomentoPrestador) Then cmbTipoFomentoPrestador.SelectedIndex = cmbTipoFomentoPrestador.FindString(.NumeroTipoFomentoPrestador & " - ")
                If Not String.IsNullOrEmpty(.NumeroTipoFomentoTomador) Then cmbTipoFomentoTomador.SelectedIndex = cmbTipoFomentoTomador.FindString(.NumeroTipoFomentoTomador & " - ")
                If .NumeroTipoMovimentacaoBens < cmbTipoMovimentacaoBens.Items.Count Then cmbTipoMovimentacaoBens.SelectedIndex = .NumeroTipoMovimentacaoBens
                If .NumeroCategoriaServico < cmbCategoriaServico.Items.Count Then cmbCategoriaServico.SelectedIndex = .NumeroCategoriaServico
                If .NumeroTipoObjeto < cmbTipoObjeto.Items.Count Then cmbTipoObjeto.SelectedIndex = .NumeroTipoObjeto
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Gravar_Click(sender As Object, e As EventArgs) Handles btn_Gravar.Click
        Try
            With _notaFiscal
                If cmbModoPrestacao.SelectedIndex >= 0 Then .NumeroModoPrestacao = CInt(cmbModoPrestacao.SelectedItem.ToString().Split(" "c)(0))
                If cmbVinculoPrestacao.SelectedIndex >= 0 Then .NumeroVinculoPrestacao = CInt(cmbVinculoPrestacao.SelectedItem.ToString().Split(" "c)(0))
                If cmbTipoFomentoPrestador.SelectedIndex >= 0 Then .NumeroTipoFomentoPrestador = cmbTipoFomentoPrestador.SelectedItem.ToString().Split(" "c)(0)
                If cmbTipoFomentoTomador.SelectedIndex >= 0 Then .NumeroTipoFomentoTomador = cmbTipoFomentoTomador.SelectedItem.ToString().Split(" "c)(0)
                .NumeroTipoMovimentacaoBens = Math.Max(cmbTipoMovimentacaoBens.SelectedIndex, 0)
                .NumeroCategoriaServico = Math.Max(cmbCategoriaServico.SelectedIndex, 0)
                .NumeroTipoObjeto = Math.Max(cmbTipoObjeto.SelectedIndex, 0)
            End With
            _contexto.Atualizar(_notaFiscal)
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
