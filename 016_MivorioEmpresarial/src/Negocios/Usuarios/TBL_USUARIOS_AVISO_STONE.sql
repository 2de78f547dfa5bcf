-- Column read and written by UsuarioServico.VisualizouAvisoStone: set once the user opened the commercial notice.
ALTER TABLE TBL_USUARIOS ADD X_VISUALIZOU_AVISO_STONE BIT NOT NULL DEFAULT 0;
