-- 식이일괄등록 (talreTia) database: every table the program's SQL uses. MariaDB, InnoDB, utf8mb4.
-- Dates are yyyyMMdd text and times yyyyMMddHHmmss text, as the SQL compares them.

CREATE TABLE IF NOT EXISTS besiklist (
  bl_auto INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  bl_yh VARCHAR(1) NOT NULL DEFAULT '', bl_saup VARCHAR(2) NOT NULL DEFAULT '',
  bl_chart VARCHAR(10) NOT NULL DEFAULT '', bl_ymd CHAR(8) NOT NULL DEFAULT '',
  bl_bscode VARCHAR(7) NOT NULL DEFAULT '', bl_suname VARCHAR(30) NOT NULL DEFAULT '',
  bl_sex VARCHAR(1) NOT NULL DEFAULT '', bl_nai VARCHAR(3) NOT NULL DEFAULT '',
  bl_b_chk VARCHAR(1) NOT NULL DEFAULT '0', bl_b_gubun VARCHAR(10) NOT NULL DEFAULT '', bl_b_name VARCHAR(50) NOT NULL DEFAULT '',
  bl_b_bgubun VARCHAR(10) NOT NULL DEFAULT '', bl_b_bname VARCHAR(50) NOT NULL DEFAULT '', bl_b_calory VARCHAR(10) NOT NULL DEFAULT '',
  bl_b_inuser VARCHAR(20) NOT NULL DEFAULT '', bl_b_indate VARCHAR(14) NOT NULL DEFAULT '', bl_b_upuser VARCHAR(20) NOT NULL DEFAULT '',
  bl_b_update VARCHAR(14) NOT NULL DEFAULT '', bl_b_user VARCHAR(20) NOT NULL DEFAULT '', bl_b_date VARCHAR(14) NOT NULL DEFAULT '',
  bl_b_cancel VARCHAR(1) NOT NULL DEFAULT '0', bl_b_causer VARCHAR(20) NOT NULL DEFAULT '', bl_b_cadate VARCHAR(14) NOT NULL DEFAULT '',
  bl_b_memo VARCHAR(200) NOT NULL DEFAULT '',
  bl_l_chk VARCHAR(1) NOT NULL DEFAULT '0', bl_l_gubun VARCHAR(10) NOT NULL DEFAULT '', bl_l_name VARCHAR(50) NOT NULL DEFAULT '',
  bl_l_bgubun VARCHAR(10) NOT NULL DEFAULT '', bl_l_bname VARCHAR(50) NOT NULL DEFAULT '', bl_l_calory VARCHAR(10) NOT NULL DEFAULT '',
  bl_l_inuser VARCHAR(20) NOT NULL DEFAULT '', bl_l_indate VARCHAR(14) NOT NULL DEFAULT '', bl_l_upuser VARCHAR(20) NOT NULL DEFAULT '',
  bl_l_update VARCHAR(14) NOT NULL DEFAULT '', bl_l_user VARCHAR(20) NOT NULL DEFAULT '', bl_l_date VARCHAR(14) NOT NULL DEFAULT '',
  bl_l_cancel VARCHAR(1) NOT NULL DEFAULT '0', bl_l_causer VARCHAR(20) NOT NULL DEFAULT '', bl_l_cadate VARCHAR(14) NOT NULL DEFAULT '',
  bl_l_memo VARCHAR(200) NOT NULL DEFAULT '',
  bl_d_chk VARCHAR(1) NOT NULL DEFAULT '0', bl_d_gubun VARCHAR(10) NOT NULL DEFAULT '', bl_d_name VARCHAR(50) NOT NULL DEFAULT '',
  bl_d_bgubun VARCHAR(10) NOT NULL DEFAULT '', bl_d_bname VARCHAR(50) NOT NULL DEFAULT '', bl_d_calory VARCHAR(10) NOT NULL DEFAULT '',
  bl_d_inuser VARCHAR(20) NOT NULL DEFAULT '', bl_d_indate VARCHAR(14) NOT NULL DEFAULT '', bl_d_upuser VARCHAR(20) NOT NULL DEFAULT '',
  bl_d_update VARCHAR(14) NOT NULL DEFAULT '', bl_d_user VARCHAR(20) NOT NULL DEFAULT '', bl_d_date VARCHAR(14) NOT NULL DEFAULT '',
  bl_d_cancel VARCHAR(1) NOT NULL DEFAULT '0', bl_d_causer VARCHAR(20) NOT NULL DEFAULT '', bl_d_cadate VARCHAR(14) NOT NULL DEFAULT '',
  bl_d_memo VARCHAR(200) NOT NULL DEFAULT '',
  bl_k_chk VARCHAR(1) NOT NULL DEFAULT '0', bl_k_gubun VARCHAR(10) NOT NULL DEFAULT '', bl_k_name VARCHAR(50) NOT NULL DEFAULT '',
  bl_k_bgubun VARCHAR(10) NOT NULL DEFAULT '', bl_k_bname VARCHAR(50) NOT NULL DEFAULT '', bl_k_calory VARCHAR(10) NOT NULL DEFAULT '',
  bl_k_inuser VARCHAR(20) NOT NULL DEFAULT '', bl_k_indate VARCHAR(14) NOT NULL DEFAULT '', bl_k_upuser VARCHAR(20) NOT NULL DEFAULT '',
  bl_k_update VARCHAR(14) NOT NULL DEFAULT '', bl_k_user VARCHAR(20) NOT NULL DEFAULT '', bl_k_date VARCHAR(14) NOT NULL DEFAULT '',
  bl_k_cancel VARCHAR(1) NOT NULL DEFAULT '0', bl_k_causer VARCHAR(20) NOT NULL DEFAULT '', bl_k_cadate VARCHAR(14) NOT NULL DEFAULT '',
  bl_k_memo VARCHAR(200) NOT NULL DEFAULT '',
  bl_etc1 VARCHAR(1) NOT NULL DEFAULT '', bl_etc2 VARCHAR(1) NOT NULL DEFAULT '', bl_etc3 VARCHAR(1) NOT NULL DEFAULT '', bl_etc4 VARCHAR(1) NOT NULL DEFAULT '',
  bl_etc5 VARCHAR(400) NOT NULL DEFAULT '', bl_etc6 VARCHAR(400) NOT NULL DEFAULT '', bl_etc7 VARCHAR(400) NOT NULL DEFAULT '', bl_etc8 VARCHAR(400) NOT NULL DEFAULT '',
  bl_etc9 VARCHAR(50) NOT NULL DEFAULT '', bl_etc10 VARCHAR(1) NOT NULL DEFAULT '',
  bl_ycheck VARCHAR(1) NOT NULL DEFAULT '0', bl_ymemo VARCHAR(200) NOT NULL DEFAULT '', bl_yuser VARCHAR(20) NOT NULL DEFAULT '',
  KEY ix_besiklist_chart (bl_chart, bl_ymd)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Diet codes. Index '0': a gubun (diet group) of one patient type, bc_secode = selection flag ('1': only its codes
-- are chosen), bc_semyung = the group's name. Index '1': a code of that gubun with its name and calorie.
CREATE TABLE IF NOT EXISTS besikcode (
  bc_auto INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  bc_index CHAR(1) NOT NULL DEFAULT '0', bc_yanghan CHAR(1) NOT NULL DEFAULT '1',
  bc_yuhyung VARCHAR(2) NOT NULL DEFAULT '', bc_gubun VARCHAR(2) NOT NULL DEFAULT '',
  bc_secode VARCHAR(2) NOT NULL DEFAULT '', bc_semyung VARCHAR(50) NOT NULL DEFAULT '',
  bc_calory VARCHAR(10) NOT NULL DEFAULT '',
  bc_startymd CHAR(8) NOT NULL DEFAULT '00000000', bc_endymd CHAR(8) NOT NULL DEFAULT '99999999'
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Common codes: group (2) + code (2). 11xx 유형 (patient type), 16xx 과목, 2020 식이 참고사항, 27xx 식사시간, 48xx 한방.
CREATE TABLE IF NOT EXISTS kt (
  kt_code VARCHAR(10) NOT NULL PRIMARY KEY, kt_myung VARCHAR(50) NOT NULL DEFAULT '',
  kt_kita VARCHAR(50) NOT NULL DEFAULT '', kt_username VARCHAR(20) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Notes; br_code '20xx' are the diet memos (식이 참고사항).
CREATE TABLE IF NOT EXISTS br (
  br_code VARCHAR(10) NOT NULL PRIMARY KEY, br_myung VARCHAR(200) NOT NULL DEFAULT ''
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Doctors (진료실): doctor_kwamok below '80' western medicine, '80' and up Hanbang; doctor_jungji = stop date or ''.
CREATE TABLE IF NOT EXISTS doctor (
  doctor_code VARCHAR(2) NOT NULL, doctor_myung VARCHAR(30) NOT NULL DEFAULT '',
  doctor_kwamok VARCHAR(2) NOT NULL DEFAULT '', doctor_saup VARCHAR(2) NOT NULL DEFAULT '01',
  doctor_ymd CHAR(8) NOT NULL DEFAULT '', doctor_jungji CHAR(8) NOT NULL DEFAULT '',
  PRIMARY KEY (doctor_code, doctor_ymd)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Wards: index 0 = a station (3 characters) and its name; index 2 = a room (4 characters) of a station.
CREATE TABLE IF NOT EXISTS bsbase (
  bsb_index CHAR(1) NOT NULL, bsb_station VARCHAR(3) NOT NULL, bsb_stationname VARCHAR(30) NOT NULL DEFAULT '',
  bsb_ward VARCHAR(4) NOT NULL DEFAULT '',
  PRIMARY KEY (bsb_index, bsb_station, bsb_ward)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Inpatient admissions: iw_bscode = station (3) + room (4); iw_toymd = discharge date, '' while admitted.
CREATE TABLE IF NOT EXISTS ipwon (
  iw_auto INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  iw_chart VARCHAR(10) NOT NULL, iw_suname VARCHAR(30) NOT NULL DEFAULT '', iw_sex VARCHAR(1) NOT NULL DEFAULT '',
  iw_nai VARCHAR(3) NOT NULL DEFAULT '', iw_yuhyung VARCHAR(2) NOT NULL DEFAULT '', iw_bscode VARCHAR(7) NOT NULL DEFAULT '',
  iw_ibymd CHAR(8) NOT NULL, iw_toymd VARCHAR(8) NOT NULL DEFAULT '', iw_doctor VARCHAR(2) NOT NULL DEFAULT '',
  iw_saup VARCHAR(2) NOT NULL DEFAULT '01'
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Users of the program: us_bu '11' = ward staff, us_jinchal = their ward (station, '00' all), us_aprint '1' = may print.
CREATE TABLE IF NOT EXISTS userlist (
  us_id VARCHAR(20) NOT NULL PRIMARY KEY, us_name VARCHAR(30) NOT NULL DEFAULT '',
  us_bu VARCHAR(2) NOT NULL DEFAULT '', us_jinchal VARCHAR(3) NOT NULL DEFAULT '', us_aprint CHAR(1) NOT NULL DEFAULT '0'
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Change log written by CsLog.Save.
CREATE TABLE IF NOT EXISTS cslog (
  cl_auto INT NOT NULL AUTO_INCREMENT PRIMARY KEY, cl_table VARCHAR(50) NOT NULL DEFAULT '',
  cl_kind VARCHAR(20) NOT NULL DEFAULT '', cl_user VARCHAR(20) NOT NULL DEFAULT '',
  cl_time CHAR(14) NOT NULL DEFAULT '', cl_data TEXT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
