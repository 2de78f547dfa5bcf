-- Column of Usuario.AceitarAvisoReformaTributaria: read at login (026 IntegracaoLogin) and set when the user
-- accepts the tax-reform notice (Mivorio.Empresarial.Design ReformaTributariaInformacaoViewModel.Aceitar).
ALTER TABLE TBL_USUARIOS ADD X_ACEITAR_AVISO_REFORMA_TRIBUTARIA BIT NOT NULL DEFAULT 0;
