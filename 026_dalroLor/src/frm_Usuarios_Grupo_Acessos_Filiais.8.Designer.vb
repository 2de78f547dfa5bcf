Partial Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

End Class
