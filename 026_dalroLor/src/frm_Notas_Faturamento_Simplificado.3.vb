' Part of a form class that lazily builds its integration object and exposes properties that keep
' backing fields and on-screen text boxes in step. Carrega_Imagens takes the menu bar's image list
' and each button's icon from the main form's shared menu image list, by fixed position.
Partial Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created lazily on first read, and only when _utilizaTalroLix is True. While it is False
    ''' this returns Nothing on every read, so callers must check for Nothing. A read after the flag
    ''' turns True builds the instance then.
    ''' </summary>
    Private Property _integracaoTalroLix As Mivorio.Empresarial.IntegracaoTalroLix.IntegracaoTalroLix
        Get
            If __integracaoTalroLix Is Nothing Then
                If _utilizaTalroLix Then
                    ' The new instance is cached in the backing field, so later reads reuse it and
                    ' ObterCertificado runs only on the read that builds it.
                    __integracaoTalroLix = New Mivorio.Empresarial.IntegracaoTalroLix.IntegracaoTalroLix(CInt(Codigo_Empresa), CInt(Codigo_Filial), CInt(Codigo_Usuario), ObterCertificado())
                End If
            End If
            Return __integracaoTalroLix
        End Get
        Set(value As Mivorio.Empresarial.IntegracaoTalroLix.IntegracaoTalroLix)
            ' Writes the backing field directly with no flag check; assigning Nothing lets the
            ' next read rebuild the instance if _utilizaTalroLix is True.
            __integracaoTalroLix = value
        End Set
    End Property

    Public Property frmConferenciaProdutosNotaFiscalAtualizar As frmConferenciaProdutosNotaFiscal
        Get
            Return _frmConferenciaProdutosNotaFiscal
        End Get
        Set
            _frmConferenciaProdutosNotaFiscal = Value
        End Set
    End Property
    Public Property SaldoCota As Decimal
        Get
            Return _saldoCota
        End Get
        Set(value As Decimal)
            _saldoCota = value
            ' Always formats with en-US currency, whatever the current culture, so 1234.5 shows as
            ' "$1,234.50". The getter returns the field, never the text box contents.
            txtSaldoCota.Text = value.ToString("C", System.Globalization.CultureInfo.GetCultureInfo("en-US"))
        End Set
    End Property
    Public Property VolumeSaldoCota As Decimal
        Get
            Return _volumeSaldoCota
        End Get
        Set(value As Decimal)
            _volumeSaldoCota = value
            ' "N2" uses the current thread culture, so separators can differ from the en-US
            ' currency box above; under en-US, 1234.5 shows as "1,234.50".
            txtVolumeSaldoCota.Text = value.ToString("N2")
        End Set
    End Property

    Private Sub Carrega_Imagens()
        Try
            ' Every index below is a position in frm_Principal.img_Menus, and the list must hold
            ' at least 176 images because index 175 is used. An index out of range throws; buttons
            ' assigned before it keep their new image and later ones are skipped.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus ' define qual é o repositórios de imagens da barra de menu
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            Me.btn_Nota.Image = frm_Principal.img_Menus.Images(21)
            Me.btn_CancelaNF.Image = frm_Principal.img_Menus.Images(22)
            Me.btn_NFE.Image = frm_Principal.img_Menus.Images(24)
            Me.btn_ConsultaNFE.Image = frm_Principal.img_Menus.Images(27)
            Me.btn_Nfe_Detalhes.Image = frm_Principal.img_Menus.Images(30)
            Me.btn_Boleto.Image = frm_Principal.img_Menus.Images(40)
            Me.btn_Visualiza.Image = frm_Principal.img_Menus.Images(61)
            Me.btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            Me.btn_Importar_Dados.Image = frm_Principal.img_Menus.Images(71)
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btnCalc.Image = frm_Principal.img_Menus.Images(28)
            Me.btnEnviarEDoc.Image = frm_Principal.img_Menus.Images(175)
            Me.btnConferirProdutos.Image = frm_Principal.img_Menus.Images(176)
        Catch ex As Exception
            ' Any failure is passed to Trata_Erros with this method's name appended, and loading
            ' continues without rethrowing.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
