-- Stand-in schema of a 理正 project database (an Access file in the real program), as the
-- library reads it: the tables and columns that cls数据库管理器.理正数据库读写.vb's selects and the loaders name.
-- stubs/OleDb.vb opens such a file as SQLite. Numeric columns are DOUBLE and each table has a
-- primary key, so that the command builder can write changed rows back.
CREATE TABLE version (ver TEXT PRIMARY KEY);
CREATE TABLE z_zuankong (gcsy INTEGER, zkbh TEXT PRIMARY KEY, zkbg DOUBLE, zkx DOUBLE, zky DOUBLE,
  zksjsd DOUBLE, zksdlx TEXT, ztsd DOUBLE, zklx TEXT, zkzjlx TEXT, ZKKSRQ TEXT, ZKZZRQ TEXT,
  zklc DOUBLE, zkpil DOUBLE);
CREATE TABLE z_g_tuceng (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, tcxh INTEGER,
  tczcbh INTEGER, tcycbh INTEGER, tccycbh INTEGER, tcmc TEXT, tccdsd DOUBLE, tclm TEXT,
  tcdzsd TEXT, tcdzcy TEXT, tcys TEXT, tcfhcd TEXT, tcmsd TEXT, tcksx TEXT, tcsid TEXT,
  tcysqx DOUBLE, tcysqj DOUBLE, tcms TEXT, tcpj TEXT, swys TEXT, tltidai TEXT);
CREATE TABLE p_pouxian (gcsy INTEGER, pxbh TEXT PRIMARY KEY, pxkh TEXT, PXKJ TEXT);
CREATE TABLE z_y_dongtan (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, dtdsd DOUBLE,
  dtgc DOUBLE, dtjs DOUBLE, dtxzjs DOUBLE, dtlx INTEGER);
CREATE TABLE z_y_biaoguan (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, bgdsd DOUBLE,
  bggc DOUBLE, bgjs DOUBLE, bgxzjs DOUBLE);
CREATE TABLE z_y_jingtan (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, jtdsd DOUBLE,
  jtlx INTEGER, jtkxyl DOUBLE, jtbgrzl DOUBLE, jtztzl DOUBLE, jtcmz DOUBLE, jtmzb DOUBLE);
CREATE TABLE z_g_shuiwei (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, swsd DOUBLE,
  swch INTEGER, swlx INTEGER);
CREATE TABLE z_c_quyang (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, qybh INTEGER,
  qyxz TEXT, qylx INTEGER, qysd DOUBLE, qyhd DOUBLE, qysgd DOUBLE, qyxgd DOUBLE, bhsd DOUBLE,
  cqsj TEXT, qygd DOUBLE, bzd TEXT, bzdx TEXT, cybc TEXT, bzdj TEXT, cydw TEXT, ptype TEXT,
  qyzk TEXT);
CREATE TABLE t_yanshi (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, qybh INTEGER,
  qysdtop DOUBLE, qycd DOUBLE, hsl DOUBLE, trmd DOUBLE, gmd DOUBLE, klmd DOUBLE, xsl DOUBLE,
  bhxsl DOUBLE, DZKYQD_TR DOUBLE, DZKYQD_HG DOUBLE, DZKYQD_BH DOUBLE, KJDQD_NMCJ DOUBLE,
  KJDQD_NJL DOUBLE, KJQJZJ_NMCJ DOUBLE, KJQJZJ_NJL DOUBLE, SBBS_ZBBS DOUBLE, SBBS_HBBS DOUBLE);
CREATE TABLE z_c_zhijian (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, qybh INTEGER,
  zjmj DOUBLE, zjsyff INTEGER, ZJNJL00 DOUBLE, ZJNMJ00 DOUBLE, ZJNJL10 DOUBLE, ZJNMJ10 DOUBLE,
  ZJNJL11 DOUBLE, ZJNMJ11 DOUBLE);
CREATE TABLE z_c_gujie (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, qybh INTEGER,
  GJXS00501 DOUBLE, GJXS0102 DOUBLE, GJXS0203 DOUBLE, GJXS0304 DOUBLE, GJXS0405 DOUBLE,
  GJXS0506 DOUBLE, GJXSP0005 DOUBLE, gjsygd DOUBLE, gjzzp0 DOUBLE);
CREATE TABLE z_y_bosu (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, bssd DOUBLE,
  bshbs DOUBLE, bszbs DOUBLE);
CREATE TABLE z_g_yxrqd (id INTEGER PRIMARY KEY, gcsy INTEGER, zkbh TEXT, yrsd DOUBLE,
  yrcql DOUBLE, yrrqd DOUBLE);
