-- Rows the tests put into their own database talretia_test (made from db/schema.sql).
INSERT INTO kt (kt_code, kt_myung) VALUES ('1101', '일반'), ('1102', '산재');
INSERT INTO doctor (doctor_code, doctor_myung, doctor_kwamok, doctor_saup, doctor_ymd, doctor_jungji) VALUES
 ('01', '김내과', '01', '01', '20200101', ''), ('02', '이외과', '02', '01', '20200101', ''),
 ('81', '박한방', '80', '01', '20200101', '');
INSERT INTO bsbase (bsb_index, bsb_station, bsb_stationname, bsb_ward) VALUES
 ('0', '101', '본관', ''), ('0', '201', '별관', ''),
 ('2', '101', '', '0201'), ('2', '101', '', '0202'), ('2', '201', '', '0301');
INSERT INTO besikcode (bc_index, bc_yanghan, bc_yuhyung, bc_gubun, bc_secode, bc_semyung, bc_calory, bc_startymd, bc_endymd) VALUES
 ('0', '1', '01', '01', '0', '일반식', '', '20200101', '99999999'),
 ('0', '1', '01', '02', '1', '치료식', '', '20200101', '99999999'),
 ('0', '1', '01', '07', '0', '보호자식', '', '20200101', '99999999'),
 ('0', '1', '02', '01', '0', '일반식', '', '20200101', '99999999'),
 ('1', '1', '', '01', '01', '일반밥', '600', '20200101', '99999999'),
 ('1', '1', '', '01', '02', '죽', '400', '20200101', '99999999'),
 ('1', '1', '', '02', '05', '당뇨식', '500', '20200101', '99999999'),
 ('1', '1', '', '07', '01', '보호자밥', '700', '20200101', '99999999');
INSERT INTO userlist (us_id, us_name, us_bu, us_jinchal, us_aprint) VALUES
 ('u1', '간호사', '', '00', '1'), ('w1', '병동간호사', '11', '101', '0');
INSERT INTO ipwon (iw_chart, iw_suname, iw_sex, iw_nai, iw_yuhyung, iw_bscode, iw_ibymd, iw_toymd, iw_doctor, iw_saup) VALUES
 ('1001', '김환자', 'M', '60', '01', '1010201', '20200101', '', '01', '01'),
 ('1002', '이환자', 'F', '45', '01', '1010202', '20200101', '', '02', '01'),
 ('1003', '박환자', 'M', '30', '02', '2010301', '20200101', '', '01', '01'),
 ('1004', '퇴원자', 'F', '50', '01', '1010201', '20200101', '20200105', '01', '01');
INSERT INTO br (br_code, br_myung) VALUES ('2001', '저염');
