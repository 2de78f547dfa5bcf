Partial Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

End Class
