-- A small 理正 project's rows, loaded into a database made from stubs/理正.sql.
INSERT INTO version VALUES ('9.0');
INSERT INTO z_zuankong (gcsy, zkbh, zkbg, zkx, zky, zksdlx) VALUES
  (1, 'ZK1', 101.2, 1000, 2000, '控制孔'), (1, 'ZK2', 100.6, 1030, 2000, '一般孔'), (1, 'ZK3', 100.9, 1060, 2010, '一般孔');
INSERT INTO z_g_tuceng (zkbh, tczcbh, tcycbh, tccycbh, tcmc, tccdsd) VALUES
  ('ZK1', 1, 0, 0, '素填土', 1.2), ('ZK1', 2, 0, 0, '粉质黏土', 4.5), ('ZK1', 3, 0, 0, '中砂', 8.0), ('ZK1', 4, 1, 0, '泥岩', 12),
  ('ZK2', 1, 0, 0, '素填土', 0.8), ('ZK2', 2, 0, 0, '粉质黏土', 3.9), ('ZK2', 3, 0, 0, '中砂', 9),
  ('ZK3', 1, 0, 0, '素填土', 1.5), ('ZK3', 2, 0, 0, '粉质黏土', 4.2), ('ZK3', 3, 0, 0, '中砂', 7.6), ('ZK3', 4, 1, 0, '泥岩', 10);
INSERT INTO z_g_shuiwei (zkbh, swsd) VALUES ('ZK1', 3.4), ('ZK2', 3.0), ('ZK3', 3.2);
INSERT INTO z_y_biaoguan (zkbh, bgdsd, bggc, bgjs, bgxzjs) VALUES
  ('ZK1', 3.3, 3.5, 8, 7.8), ('ZK1', 6.3, 6.5, 14, 12.8), ('ZK1', 9.3, 9.5, 22, 18.9),
  ('ZK2', 2.3, 2.5, 7, 7), ('ZK2', 5.3, 5.5, 15, 13.9), ('ZK3', 3.3, 3.5, 9, 8.7), ('ZK3', 6.3, 6.5, 16, 14.7);
INSERT INTO z_y_dongtan (zkbh, dtdsd, dtgc, dtjs, dtxzjs) VALUES
  ('ZK2', 4.1, 5, 12, 11.2), ('ZK2', 4.2, 5, 14, 13), ('ZK2', 4.3, 5, 13, 12.1), ('ZK2', 4.4, 5, 15, 13.9), ('ZK2', 4.5, 5, 16, 14.8);
UPDATE z_y_dongtan SET dtlx = 2;
INSERT INTO z_y_jingtan (zkbh, jtdsd, jtlx, jtztzl, jtcmz) VALUES ('ZK3', 0.1, 2, 1.2, 30), ('ZK3', 0.2, 2, 1.4, 32);
INSERT INTO z_c_quyang (zkbh, qybh, qylx, qysd) VALUES ('ZK1', 1, 0, 2.0), ('ZK1', 2, 0, 5.0), ('ZK2', 3, 1, 2.5), ('ZK3', 4, 0, 3.0);
INSERT INTO t_yanshi (zkbh, qybh, qysdtop, qycd) VALUES ('ZK1', 5, 10.0, 0.3);
INSERT INTO p_pouxian (pxbh, pxkh) VALUES ('1-1', 'ZK1,ZK2,ZK3');
