-- Tables that the library's SQL reads: the network database (the connection's default, BD_Falcon),
-- the warehouse database (BD_Almox) and the Vida database (BD_Vida). No rows.
CREATE DATABASE IF NOT EXISTS `rede` DEFAULT CHARACTER SET utf8mb4;
CREATE DATABASE IF NOT EXISTS `almox` DEFAULT CHARACTER SET utf8mb4;
CREATE DATABASE IF NOT EXISTS `vida` DEFAULT CHARACTER SET utf8mb4;

USE `rede`;

CREATE TABLE IF NOT EXISTS `pat` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `ds_pat` varchar(100) NOT NULL DEFAULT '',
  `dt_inicio` date NULL,
  `dt_termino` date NULL,
  `id_regiao` bigint NOT NULL DEFAULT 0,
  `sg_regiao` varchar(10) NOT NULL DEFAULT '',
  `ds_regiao` varchar(100) NOT NULL DEFAULT '',
  PRIMARY KEY (`id`)
) COMMENT='Cadastro de Patrimônio';

CREATE TABLE IF NOT EXISTS `pat_det` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `id_pat` bigint NOT NULL DEFAULT 0,
  `id_ordem_bd_vida` bigint NOT NULL DEFAULT 0,
  `modelo_ordem_bd_vida` varchar(10) NOT NULL DEFAULT '',
  `cod_ordem_bd_vida` varchar(20) NOT NULL DEFAULT '',
  `sub_ordem_bd_vida` varchar(20) NOT NULL DEFAULT '',
  `id_orcamento_string_bd_vida` varchar(20) NOT NULL DEFAULT '',
  `acoc_dt_emissao_bd_vida` date NULL,
  `beneficiado_bd_vida` varchar(100) NOT NULL DEFAULT '',
  `motivo_bd_vida` varchar(100) NOT NULL DEFAULT '',
  `descricao_bd_vida` varchar(200) NOT NULL DEFAULT '',
  PRIMARY KEY (`id`)
);

CREATE TABLE IF NOT EXISTS `tmp_saldo` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `id_material_almox` bigint NOT NULL DEFAULT 0,
  `descricao` varchar(200) NULL,
  `sub_ordem_odi` varchar(20) NULL,
  `sub_ordem_odd` varchar(20) NULL,
  `instalacao` double NOT NULL DEFAULT 0,
  `instalacao_almox` double NOT NULL DEFAULT 0,
  `retirada` double NOT NULL DEFAULT 0,
  `retirada_almox` double NOT NULL DEFAULT 0,
  `retirada_almox_devolucao` double NOT NULL DEFAULT 0,
  `fator_conversao` double NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
);

CREATE TABLE IF NOT EXISTS `segmento_baixa_tensao_dmv` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `id_pat` bigint NOT NULL DEFAULT 0,
  `id_pat_det` bigint NOT NULL DEFAULT 0,
  `id_tipo_situacao_dmv` int NOT NULL DEFAULT 1,
  `modelo` varchar(10) NULL,
  `sub_ordem` varchar(20) NULL,
  `id_material_almox_fase` bigint NULL,
  `ds_material_almox_fase` varchar(200) NULL,
  `id_material_almox_neutro` bigint NULL,
  `ds_material_almox_neutro` varchar(200) NULL,
  `vl_total_comprimento` double NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
);
CREATE TABLE IF NOT EXISTS `segmento_media_tensao_dmv` LIKE `segmento_baixa_tensao_dmv`;
CREATE TABLE IF NOT EXISTS `ramal_ligacao_dmv` LIKE `segmento_baixa_tensao_dmv`;

CREATE TABLE IF NOT EXISTS `eq_transformador_dmv` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `id_pat` bigint NOT NULL DEFAULT 0,
  `id_pat_det` bigint NOT NULL DEFAULT 0,
  `id_tipo_situacao_dmv` int NOT NULL DEFAULT 1,
  `modelo` varchar(10) NULL,
  `sub_ordem` varchar(20) NULL,
  `id_material_almox` bigint NULL,
  `ds_material_almox` varchar(200) NULL,
  PRIMARY KEY (`id`)
);
CREATE TABLE IF NOT EXISTS `ponto_notavel_dmv` LIKE `eq_transformador_dmv`;
CREATE TABLE IF NOT EXISTS `eq_medidor_dmv` LIKE `eq_transformador_dmv`;
CREATE TABLE IF NOT EXISTS `eq_seccionador_dmv` LIKE `eq_transformador_dmv`;

CREATE TABLE IF NOT EXISTS `segmento_condutor` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `id_material_almox_fase` bigint NULL,
  `vl_fator_conversao_fase` double NULL,
  `id_material_almox_neutro` bigint NULL,
  `vl_fator_conversao_neutro` double NULL,
  PRIMARY KEY (`id`)
);

CREATE TABLE IF NOT EXISTS `alimentador` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `sigla` varchar(20) NOT NULL DEFAULT '',
  `descricao` varchar(100) NOT NULL DEFAULT '',
  PRIMARY KEY (`id`)
) COMMENT='Cadastro de Alimentadores';
CREATE TABLE IF NOT EXISTS `conjunto_eletrico` LIKE `alimentador`;
ALTER TABLE `conjunto_eletrico` COMMENT='Cadastro de Conjuntos Elétricos';
CREATE TABLE IF NOT EXISTS `un_transformador` LIKE `alimentador`;
ALTER TABLE `un_transformador` COMMENT='Cadastro de Unidades Transformadoras';

USE `almox`;

CREATE TABLE IF NOT EXISTS `saida` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `natureza` varchar(20) NOT NULL DEFAULT 'Normal',
  `subordem` varchar(20) NOT NULL DEFAULT '',
  `uc` int NOT NULL DEFAULT 1,
  `data_saida` date NULL,
  `data_cancelamento` date NULL,
  PRIMARY KEY (`id`)
);
CREATE TABLE IF NOT EXISTS `saida_det` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `id_saida` bigint NOT NULL DEFAULT 0,
  `id_material` bigint NOT NULL DEFAULT 0,
  `descricao` varchar(200) NOT NULL DEFAULT '',
  `unidade` varchar(10) NOT NULL DEFAULT '',
  `quantidade_saida` double NOT NULL DEFAULT 0,
  `quantidade_devolvida` double NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
);
CREATE TABLE IF NOT EXISTS `entrada` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `natureza` varchar(20) NOT NULL DEFAULT '',
  `subordem` varchar(20) NOT NULL DEFAULT '',
  `uc` int NOT NULL DEFAULT 1,
  `id_laudo` bigint NULL,
  `data_entrada` date NULL,
  `data_cancelamento` date NULL,
  PRIMARY KEY (`id`)
);
CREATE TABLE IF NOT EXISTS `entrada_det` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `id_entrada` bigint NOT NULL DEFAULT 0,
  `id_material` bigint NOT NULL DEFAULT 0,
  `descricao` varchar(200) NOT NULL DEFAULT '',
  `unidade` varchar(10) NOT NULL DEFAULT '',
  `quantidade` double NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
);
CREATE TABLE IF NOT EXISTS `laudo` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `dt_laudo` date NULL,
  `ctrl_par` int NOT NULL DEFAULT 0,
  `id_colaborador` bigint NULL,
  `ds_laudo` varchar(200) NOT NULL DEFAULT '',
  PRIMARY KEY (`id`)
) COMMENT='Cadastro de Laudos';
CREATE TABLE IF NOT EXISTS `laudo_det` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `id_laudo` bigint NOT NULL DEFAULT 0,
  `id_material_origem` bigint NOT NULL DEFAULT 0,
  `descr_material_origem` varchar(200) NOT NULL DEFAULT '',
  `unidade_origem` varchar(10) NOT NULL DEFAULT '',
  `quantidade_origem` double NOT NULL DEFAULT 0,
  `uc_origem` int NOT NULL DEFAULT 1,
  PRIMARY KEY (`id`)
);
CREATE TABLE IF NOT EXISTS `colaborador` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `nome` varchar(100) NOT NULL DEFAULT '',
  PRIMARY KEY (`id`)
);

USE `vida`;

CREATE TABLE IF NOT EXISTS `material_mov` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `data` date NULL,
  `sub_ordem` varchar(20) NOT NULL DEFAULT '',
  `lancto_manual` int NOT NULL DEFAULT 0,
  `uc` int NOT NULL DEFAULT 1,
  PRIMARY KEY (`id`)
);
CREATE TABLE IF NOT EXISTS `material_mov_det` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `id_material_mov` bigint NOT NULL DEFAULT 0,
  `id_material` bigint NOT NULL DEFAULT 0,
  `descricao` varchar(200) NOT NULL DEFAULT '',
  `unidade` varchar(10) NOT NULL DEFAULT '',
  `tipo` char(1) NOT NULL DEFAULT 'S',
  `qtdade` double NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`)
);
CREATE TABLE IF NOT EXISTS `ordem` (
  `id` bigint NOT NULL AUTO_INCREMENT,
  `modelo` varchar(10) NOT NULL DEFAULT '',
  `cod_ordem` varchar(20) NOT NULL DEFAULT '',
  `sub_ordem` varchar(20) NOT NULL DEFAULT '',
  `id_orcamento_string` varchar(20) NOT NULL DEFAULT '',
  `acoc_dt_emissao` date NULL,
  `beneficiado` varchar(100) NOT NULL DEFAULT '',
  `motivo` varchar(100) NOT NULL DEFAULT '',
  `descricao` varchar(200) NOT NULL DEFAULT '',
  PRIMARY KEY (`id`)
);
