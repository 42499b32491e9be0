-- The example's rows, for the README's commands: load after ./run-tests.sh (which starts MariaDB
-- and loads src/schema.sql) with `mariadb < example/rows.sql`. Empties the tables it fills first,
-- so it can be loaded again after a test run.
TRUNCATE rede.alimentador; TRUNCATE rede.conjunto_eletrico; TRUNCATE rede.un_transformador;
TRUNCATE rede.pat; TRUNCATE rede.pat_det; TRUNCATE rede.tmp_saldo; TRUNCATE rede.segmento_condutor;
TRUNCATE rede.segmento_baixa_tensao_dmv; TRUNCATE rede.segmento_media_tensao_dmv; TRUNCATE rede.ramal_ligacao_dmv;
TRUNCATE rede.eq_transformador_dmv; TRUNCATE rede.ponto_notavel_dmv; TRUNCATE rede.eq_medidor_dmv; TRUNCATE rede.eq_seccionador_dmv;
TRUNCATE almox.saida; TRUNCATE almox.saida_det; TRUNCATE almox.entrada; TRUNCATE almox.entrada_det;
TRUNCATE almox.laudo; TRUNCATE almox.laudo_det; TRUNCATE almox.colaborador;
TRUNCATE vida.ordem; TRUNCATE vida.material_mov; TRUNCATE vida.material_mov_det;
-- The load table job creates this one; dropped so that its example creates it again.
DROP TABLE IF EXISTS rede.ger_carga_transformador;

-- Cadastre listings: un_transformador has 25 rows, two pages.
INSERT INTO rede.alimentador (sigla, descricao) VALUES ('AL-01', 'Alimentador Norte'), ('AL-02', 'Alimentador Sul'), ('AL-03', 'Alimentador Centro');
INSERT INTO rede.conjunto_eletrico (sigla, descricao) VALUES ('CE-01', 'Conjunto Leste'), ('CE-02', 'Conjunto Oeste');
INSERT INTO rede.un_transformador (sigla, descricao) VALUES
  ('UT-01', 'Trafo 01'), ('UT-02', 'Trafo 02'), ('UT-03', 'Trafo 03'), ('UT-04', 'Trafo 04'), ('UT-05', 'Trafo 05'),
  ('UT-06', 'Trafo 06'), ('UT-07', 'Trafo 07'), ('UT-08', 'Trafo 08'), ('UT-09', 'Trafo 09'), ('UT-10', 'Trafo 10'),
  ('UT-11', 'Trafo 11'), ('UT-12', 'Trafo 12'), ('UT-13', 'Trafo 13'), ('UT-14', 'Trafo 14'), ('UT-15', 'Trafo 15'),
  ('UT-16', 'Trafo 16'), ('UT-17', 'Trafo 17'), ('UT-18', 'Trafo 18'), ('UT-19', 'Trafo 19'), ('UT-20', 'Trafo 20'),
  ('UT-21', 'Trafo 21'), ('UT-22', 'Trafo 22'), ('UT-23', 'Trafo 23'), ('UT-24', 'Trafo 24'), ('UT-25', 'Trafo 25');

-- Pat 1 with an ODI and an ODD order, pat 2 with one order.
INSERT INTO vida.ordem (id, modelo, cod_ordem, sub_ordem, beneficiado, descricao) VALUES
  (10, 'ODI', 'OR-10', 'S-ODI-1', 'Bairro A', 'Extensão de rede'), (11, 'ODD', 'OR-11', 'S-ODD-1', 'Bairro A', 'Retirada de medidores'),
  (12, 'ODI', 'OR-12', 'S-ODI-2', 'Bairro B', 'Novo ramal');
INSERT INTO rede.pat (id, ds_pat, dt_inicio, dt_termino) VALUES (1, 'Obra Centro', '2026-11-03', '2026-12-18'), (2, 'Obra Norte', '2026-11-10', '2026-11-30');
INSERT INTO rede.pat_det (id, id_pat, id_ordem_bd_vida, modelo_ordem_bd_vida, cod_ordem_bd_vida, sub_ordem_bd_vida, beneficiado_bd_vida, descricao_bd_vida) VALUES
  (1, 1, 10, 'ODI', 'OR-10', 'S-ODI-1', 'Bairro A', 'Extensão de rede'), (2, 1, 11, 'ODD', 'OR-11', 'S-ODD-1', 'Bairro A', 'Retirada de medidores'),
  (3, 2, 12, 'ODI', 'OR-12', 'S-ODI-2', 'Bairro B', 'Novo ramal');

-- Pat 1's warehouse: issued 100 m of 500 (20 returned), 2 of 600, 40 kg of 700 (0,5 kg a metre);
-- 3 of 800 decommissioned by inspection report line 1; by hand in Vida, 1 more of 600 issued.
INSERT INTO almox.saida (id, natureza, subordem, data_saida) VALUES (1, 'Normal', 'S-ODI-1', '2026-11-05');
INSERT INTO almox.saida_det (id_saida, id_material, descricao, unidade, quantidade_saida) VALUES
  (1, 500, 'Cabo 1/0', 'M', 100), (1, 600, 'Transformador', 'UN', 2), (1, 700, 'Cabo nu', 'KG', 40);
INSERT INTO almox.entrada (id, natureza, subordem, data_entrada, id_laudo) VALUES (1, 'Devolução', 'S-ODI-1', '2026-11-09', NULL), (2, 'Desativação', 'S-ODD-1', '2026-11-06', 1);
INSERT INTO almox.entrada_det (id_entrada, id_material, descricao, unidade, quantidade) VALUES (1, 500, 'Cabo 1/0', 'M', 20);
INSERT INTO rede.segmento_condutor (id_material_almox_fase, vl_fator_conversao_fase) VALUES (700, 0.5);
INSERT INTO vida.material_mov (id, data, sub_ordem, lancto_manual) VALUES (1, '2026-11-12', 'S-ODI-1', 1);
INSERT INTO vida.material_mov_det (id_material_mov, id_material, descricao, unidade, tipo, qtdade) VALUES (1, 600, 'Transformador', 'UN', 'S', 1);

-- Pat 1's field records: 80 m of 500 and of 700 and three 800 removed agree; one 600 against 3 does not.
INSERT INTO rede.segmento_baixa_tensao_dmv (id_pat, id_pat_det, modelo, sub_ordem, id_material_almox_fase, ds_material_almox_fase, vl_total_comprimento) VALUES
  (1, 1, 'ODI', 'S-ODI-1', 500, 'Cabo 1/0', 50), (1, 1, 'ODI', 'S-ODI-1', 500, 'Cabo 1/0', 30);
INSERT INTO rede.segmento_media_tensao_dmv (id_pat, id_pat_det, modelo, sub_ordem, id_material_almox_fase, ds_material_almox_fase, vl_total_comprimento) VALUES
  (1, 1, 'ODI', 'S-ODI-1', 700, 'Cabo nu', 80);
INSERT INTO rede.eq_transformador_dmv (id_pat, id_pat_det, modelo, sub_ordem, id_material_almox, ds_material_almox) VALUES (1, 1, 'ODI', 'S-ODI-1', 600, 'Transformador');
INSERT INTO rede.eq_medidor_dmv (id_pat, id_pat_det, modelo, sub_ordem, id_material_almox, ds_material_almox) VALUES
  (1, 2, 'ODD', 'S-ODD-1', 800, 'Medidor'), (1, 2, 'ODD', 'S-ODD-1', 800, 'Medidor'), (1, 2, 'ODD', 'S-ODD-1', 800, 'Medidor');

-- Inspection reports: in November 2026 two stopped (ctrl_par = 1) and one not; one more in December.
INSERT INTO almox.colaborador (id, nome) VALUES (1, 'Maria Técnica'), (2, 'João Eletricista');
INSERT INTO almox.laudo (id, dt_laudo, ctrl_par, id_colaborador, ds_laudo) VALUES
  (1, '2026-11-05', 1, 1, 'Medidores queimados'), (2, '2026-11-20', 1, 2, 'Transformador avariado'),
  (3, '2026-11-12', 0, 1, 'Poste inclinado'), (4, '2026-12-02', 1, 2, 'Chave danificada');
INSERT INTO almox.laudo_det (id, id_laudo, id_material_origem, descr_material_origem, unidade_origem, quantidade_origem) VALUES
  (1, 1, 800, 'Medidor', 'UN', 3), (2, 2, 600, 'Transformador', 'UN', 1), (3, 4, 950, 'Chave fusível', 'UN', 2);
