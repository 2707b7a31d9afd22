-- WebReport database MiteRioWR (C15_UNYO WR_DB_NAME): base data in its plainest working form.
-- The contract 001 (= C15_UNYO WR_KEIYAKU_ID; three characters, as the code's numbering takes it: CHOBO_ID is
-- KEIYAKU_ID + T_KBN + 9 digits, WebReport user names KEIYAKU_ID + 7 digits) with its contract-holder row (UserRole 1; KEIYAKU_SIZE, the quota in GiB its new file share gets), its mail settings
-- (SMTP on this machine) and the file-share settings row UNYO_ID 1 (account name and a local stand-in key).

-- 契約者
INSERT INTO ApplicationWRUsers (ID, USERNAME, USERROLE, KEIYAKU_ID, KEIYAKU_NM, KEIYAKU_SIZE, KEIYAKU_SIYO_KBN, KEIYAKU_KBN, KEIYAKU_KF_USERNAME, KEIYAKU_KF_TOKSK_CD, TK_YMD_S, TK_YMD_1, TK_YMD_2, KY_YMD_S, KY_YMD_1, KY_YMD_2, USERMAIL, TOKSK_SIYO_KBN, TOKSK_RM, TOKSK_MAIL_FL, TOKSK_USER_MAIL_1, TOKSK_USER_MAIL_2, TOKSK_USER_MAIL_3, PASSWORD, CONFIRMPASSWORD, TRK_YMD, MNT_YMD) VALUES ('0001', '0001', '1', '001', N'サンプル商事株式会社', '10', '1', '', '', '', '', '', '', '', '', '', '', '1', '', '0', '', '', '', '', '', '2026-04-01 00:00:00', '2026-04-01 00:00:00');
GO

-- ファイル共有の設定 (ローカルの代役)
INSERT INTO App_WR01_UNYO (UNYO_ID, ST_USER, ST_KEY) VALUES ('1', 'miterio', 'bWl0ZXJpby1sb2NhbC1maWxlLXNoYXJlLXN0YW5kLWlu');
GO

-- 契約者のメール設定 and the initial password new WebReport users get (037 F92 sends INIT_PASS in the mail and
-- stores HASH_PASS as the user's PASSWORD; no code here hashes or checks it: HASH_PASS is SHA-256 of INIT_PASS, hex)
INSERT INTO App_WR01_UNYO_K (KEIYAKU_ID_K, MAIL, MAIL_ACCOUNT, MAIL_PASS, SMTP_SERVER, MAIL_PORT, MAIL_SECURITY, INIT_PASS, HASH_PASS) VALUES ('001', 'miterio@localhost', 'miterio@localhost', 'smtp-standin', '127.0.0.1', 2525, 0, 'miterio-init', '76c0690f63aa064d8ba8288632e05640ef351735452a57293d5fce6f991f285f');
GO
-- The mail texts (件名, 本文, 署名) of the contract 001 that 037 (01_UserCreate: a new WebReport user) and 039
-- (04_ChoboKokai: a document published) read by Title
INSERT INTO App_WR03_MSG (ID, KEIYAKU_ID, TITLE, SETUMEI, KENMEI, DESCRIPTION, SYOMEI, IMAGE, ISACTIVE, POSTEDBY, SYORI_YMD) VALUES ('1', '001', '01_UserCreate', N'利用者登録', N'WebReport 利用者登録のお知らせ', N'WebReport の利用者に登録しました。', N'サンプル商事株式会社', '', 1, '9999', '20260401');
INSERT INTO App_WR03_MSG (ID, KEIYAKU_ID, TITLE, SETUMEI, KENMEI, DESCRIPTION, SYOMEI, IMAGE, ISACTIVE, POSTEDBY, SYORI_YMD) VALUES ('2', '001', '04_ChoboKokai', N'帳票公開', N'帳票公開のお知らせ', N'WebReport に帳票を公開しました。', N'サンプル商事株式会社', '', 1, '9999', '20260401');
