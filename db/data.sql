-- MiteRio test data: company 0001, staff 9999 (admin) / 0001 / 0002.
-- Fiscal years end in March (KESSAN_MD '0399'); C02.SETL_YMD and MON_SIMYMD_n use the
-- yyyyMM99 month-end form, FROM_YMD/TO_YMD are real dates. Kana columns are half-width katakana.
-- Columns not listed take their '' / 0 defaults.

-- Company, sites, departments, staff, programs, permissions
INSERT INTO M02_KAISYA VALUES ('0001', '株式会社ミテリオ商事', 'ミテリオ');

INSERT INTO M20_JIGYOUSYO VALUES
 ('0001', '01', '本社', '本社'),
 ('0001', '02', '大阪営業所', '大阪');

INSERT INTO M28_BUKA VALUES
 ('0001', 'B001', '営業部', '営業部', '01'),
 ('0001', 'B002', '大阪営業課', '大阪営業', '02');

INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, PASS, MAIL, MAIL_ACCOUNT, MAIL_PASS, SIYO_KBN,
  MIT_FIRST_APPROVAL_FL, MIT_FIRST_APPROVAL_KIN, MIT_FIRST_APPROVER_MAIN, MIT_FIRST_APPROVER_SUB) VALUES
 ('0001', '9999', 'システム管理者', '管理者', '', '', '', '', '', 1, 0, 0, '', ''),
 ('0001', '0001', '山田 太郎', '山田', 'B001', 'yamada', 'yamada@example.jp', 'yamada', '', 1, 1, 100000, '9999', ''),
 ('0001', '0002', '佐藤 花子', '佐藤', 'B002', 'sato', 'sato@example.jp', 'sato', '', 1, 0, 0, '', '');

INSERT INTO C12_PROGRAM VALUES
 ('0001', 'C10', '伝票機能設定', 9, 1, 0, 0, 1),
 ('0001', 'D01', '受注入力', 2, 1, 0, 0, 1),
 ('0001', 'U01', '売上入力', 3, 1, 0, 0, 1),
 ('0001', 'M32', '得意先マスタ登録', 8, 1, 0, 0, 1);

-- KYOKA_KBN bit mask: 1 use, 2 execute, 4 add, 8 edit, 16 delete, 32 export, 64 print, 128 Excel, 256 照会
INSERT INTO M30_KENGEN VALUES
 ('0001', 'C10', '', 257),
 ('0001', 'C10', '0001', 511),
 ('0001', 'D01', '', 511);

INSERT INTO C13_KINSI_PG VALUES ('0001', 'D01', 'C10');

-- Company-wide operating settings (PG_ID '', TAN_CD '')
INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, UNYO_VAL, HENKO_OK, HYOJI_OK) VALUES
 ('0001', '', '', 'KESSAN_MD', '決算月日', '0399', 1, 1),
 ('0001', '', '', 'KAISI_YMD', '運用開始年月日', '20250401', 1, 1),
 ('0001', '', '', 'MST_SEARCH_TOP', 'マスタ検索最大件数', '100', 1, 1),
 ('0001', '', '', 'DEN_SEARCH_TOP', '伝票検索最大件数', '100', 1, 1),
 ('0001', '', '', 'GAIKOKU_RIYO', '外国取引先を利用する', '1', 1, 1),
 ('0001', '', '', 'TANKA_SYOSU_DISP', '単価小数点桁数', '2', 1, 1),
 ('0001', '', '', 'KIKAKU_TITLE', '規格名称', '規格・型番', 1, 1),
 ('0001', '', '', 'HIN_BNR1', '品分類１名称', '大分類', 1, 1),
 ('0001', '', '', 'HIN_BNR2', '品分類２名称', '中分類', 1, 1),
 ('0001', '', '', 'HIN_BNR3', '品分類３名称', '小分類', 1, 1),
 ('0001', '', '', 'HIN_BNR4', '品分類４名称', 'メーカー', 1, 1),
 ('0001', '', '', 'HIN_BNR5', '品分類５名称', '色', 1, 1),
 ('0001', '', '', 'HIN_BNR6', '品分類６名称', 'サイズ', 1, 1),
 ('0001', '', '', 'FAQ_VerNo', 'FAQバージョン', '100', 1, 0),
 ('0001', '', '', 'FAQ_UserId', 'FAQユーザーID', 'U001', 1, 0),
 ('0001', '', '', 'LOGSAVE_MONTH', 'ログ保存月数', '6', 1, 1);

-- Slip function settings shown by C10 (PG_ID 'Kinou'); BIKOU_1 sort key, BIKOU_2 'P-GG' group, BIKOU_3 C11 items
INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, UNYO_VAL, HENKO_OK, HYOJI_OK, BIKOU_1, BIKOU_2, BIKOU_3) VALUES
 ('0001', 'Kinou', '', 'HTU_SYOUNIN', '発注承認を使用する', '1', 1, 1, '01', '1-01', 'SYOUNIN_TAN,SYOUNIN_YMD'),
 ('0001', 'Kinou', '', 'HTU_SYOUNIN_MAIL', '発注承認依頼をメールで通知する', '0', 1, 1, '02', '0-01', ''),
 ('0001', 'Kinou', '', 'HTU_NOUKI', '明細ごとに納期を入力する', '1', 0, 1, '03', '', 'NOUKI'),
 ('0001', 'Kinou', '', 'HTU_CHOKUSO', '発注時に直送先を入力する', '1', 1, 1, '04', '', 'CHOKUSO_CD'),
 ('0001', 'Kinou', '', 'SIR_LOT', '仕入時にロット番号を入力する', '0', 1, 1, '01', '', 'LOT_NO'),
 ('0001', 'Kinou', '', 'SHA_TEGATA', '支払手形の番号と期日を入力する', '1', 1, 1, '01', '', 'TEGATA_NO,TEGATA_KIJITU'),
 ('0001', 'Kinou', '', 'MIT_YUKOKIGEN', '見積有効期限を入力する', '1', 1, 1, '01', '', 'YUKO_KIGEN'),
 ('0001', 'Kinou', '', 'JYU_NOUNYU', '受注時に納入先を入力する', '1', 1, 1, '01', '', 'NOUNYU_CD'),
 ('0001', 'Kinou', '', 'URI_SYUKKA', '売上時に出荷区分を使用する', '0', 1, 1, '01', '', 'SYUKKA_KBN'),
 ('0001', 'Kinou', '', 'NYUKN_TESURYO', '入金時に振込手数料を入力する', '1', 1, 1, '01', '', ''),
 ('0001', 'Kinou', '', 'NYUSYUKO_RIYU', '入出庫理由を入力する', '0', 1, 1, '01', '', ''),
 ('0001', 'Kinou', '', 'PRD_KOUTEI', '生産工程を管理する', '0', 1, 0, '01', '', 'KOUTEI_CD');

INSERT INTO C11_KOUMOKU (KAISYA_CD, DEN_BNR_CD, KOUMOKU, SIYO_KBN) VALUES
 ('0001', '0', 'SYOUNIN_TAN', 1), ('0001', '0', 'SYOUNIN_YMD', 1), ('0001', '0', 'NOUKI', 1),
 ('0001', '0', 'CHOKUSO_CD', 1), ('0001', '1', 'LOT_NO', 0), ('0001', '3', 'TEGATA_NO', 1),
 ('0001', '3', 'TEGATA_KIJITU', 1), ('0001', 'C', 'YUKO_KIGEN', 1), ('0001', '4', 'NOUNYU_CD', 1),
 ('0001', '5', 'SYUKKA_KBN', 0), ('0001', 'A', 'KOUTEI_CD', 0);

-- Fiscal years (KISU 1..3) and numbering
INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, KISU, FROM_YMD, TO_YMD, MON_SIMYMD_1, MON_SIMYMD_2, MON_SIMYMD_3,
  MON_SIMYMD_4, MON_SIMYMD_5, MON_SIMYMD_6, MON_SIMYMD_7, MON_SIMYMD_8, MON_SIMYMD_9, MON_SIMYMD_10,
  MON_SIMYMD_11, MON_SIMYMD_12, INPMAN) VALUES
 ('0001', '20260399', 1, '20250401', '20260331', '20250499', '20250599', '20250699', '20250799', '20250899',
  '20250999', '20251099', '20251199', '20251299', '20260199', '20260299', '20260399', '9999'),
 ('0001', '20270399', 2, '20260401', '20270331', '20260499', '20260599', '20260699', '20260799', '20260899',
  '20260999', '20261099', '20261199', '20261299', '20270199', '20270299', '20270399', '9999'),
 ('0001', '20280399', 3, '20270401', '20280331', '20270499', '20270599', '20270699', '20270799', '20270899',
  '20270999', '20271099', '20271199', '20271299', '20280199', '20280299', '20280399', '9999');

-- SAIBANHOU 1 入力, 2 月次, 3 年次, 4 永久; MAX_NO 0 = no upper limit
INSERT INTO C03_SAIBANOYA (KAISYA_CD, DEN_BNR_CD, DEN_BNR_NM, SAIBANHOU, DATA_NO, EIQ_NO, MIN_NO, MAX_NO, INPMAN) VALUES
 ('0001', '0', '発注', 3, 330, 0, 1, 999999, '9999'),
 ('0001', '4', '受注', 2, 190, 0, 1, 9999, '9999'),
 ('0001', '5', '売上', 1, 410, 0, 1, 0, '9999'),
 ('0001', 'C', '見積', 4, 75, 75, 1, 999999, '9999');

INSERT INTO C04_SAIBANKO (KAISYA_CD, DEN_BNR_CD, SETL_YMD, TUKI_NO_1, TUKI_NO_2, TUKI_NO_3, TUKI_NO_4, TUKI_NO_5,
  TUKI_NO_6, TUKI_NO_7, TUKI_NO_8, TUKI_NO_9, TUKI_NO_10, TUKI_NO_11, TUKI_NO_12, NEN_NO, INPMAN) VALUES
 ('0001', '0', '20260399', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 210, '9999'),
 ('0001', '4', '20260399', 8, 9, 7, 10, 9, 8, 11, 9, 12, 8, 7, 10, 0, '9999'),
 ('0001', '5', '20260399', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '9999'),
 ('0001', 'C', '20260399', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '9999'),
 ('0001', '0', '20270399', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 120, '9999'),
 ('0001', '4', '20270399', 9, 8, 10, 7, 9, 11, 8, 10, 4, 0, 0, 0, 0, '9999'),
 ('0001', '5', '20270399', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '9999'),
 ('0001', 'C', '20270399', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '9999'),
 ('0001', '0', '20280399', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '9999'),
 ('0001', '4', '20280399', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '9999'),
 ('0001', '5', '20280399', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '9999'),
 ('0001', 'C', '20280399', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '9999');

INSERT INTO C06_DENKU VALUES
 ('0001', '010', '発注', '0', 1), ('0001', '110', '仕入', '1', 1), ('0001', '310', '振込支払', '3', 1),
 ('0001', '410', '受注', '4', 1), ('0001', '510', '売上', '5', 1), ('0001', '511', '返品', '5', 1),
 ('0001', '512', '値引', '5', 0), ('0001', '610', '振込入金', '6', 1), ('0001', 'C10', '見積', 'C', 1);

-- Customers (T0002 bills to T0001), suppliers (S0002 pays to S0001), destinations
INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_KM, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, JIGYOU_CD, EIG_TNT_CD,
  SEQSK_CD, OYA_FL, SIYO_KBN, GAIKOKU_FL, SIME_TYPE, SIME_YMD1, KAISYU_CD1, SOUSAI_SIRSK_CD, NYUKIN_GRP_KBN) VALUES
 ('0001', 'T0001', 'ﾄｳｷｮｳｼｮｳｼﾞ', '東京商事株式会社', '', '東京商事', '', '0001', 'T0001', 1, 1, 0, 0, 99, '0002', 'S0001', 'A'),
 ('0001', 'T0002', 'ﾄｳｷｮｳｼｮｳｼﾞｵｵｻｶ', '東京商事株式会社', '大阪支店', '東京商事大阪', '02', '0002', 'T0001', 0, 1, 0, 0, 99, '0002', '', 'A');

INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_KM, SIRSK_NM1, SIRSK_NM2, SIRSK_RM, JIGYOU_CD, EIG_TNT_CD,
  SIHSK_CD, OYA_FL, SIYO_KBN, GAIKOKU_FL, SIME_TYPE, SIME_YMD1, KAISYU_CD1, SOUSAI_TOKSK_CD, TEGATA_SITE, KOZA_CD,
  FB_FL, FB_BANK_CD, FB_BANK_NM, FB_BANK_KN, FB_SITEN_CD, FB_SITEN_NM, FB_SITEN_KN, FB_KOZA_NO, FB_KOZA_SYU, FB_KOZA_KN) VALUES
 ('0001', 'S0001', 'ﾔﾏﾀﾞｾｲｻｸｼｮ', '株式会社山田製作所', '', '山田製作所', '', '0001', 'S0001', 1, 1, 0, 0, 99, '0002', 'T0001', 90, '0000002',
  1, '0001', 'みずほ銀行', 'ﾐｽﾞﾎ', '001', '東京営業部', 'ﾄｳｷﾖｳｴｲｷﾞﾖｳﾌﾞ', '1234567', 1, 'ｶ)ﾔﾏﾀﾞｾｲｻｸｼﾖ'),
 ('0001', 'S0002', 'ﾔﾏﾀﾞｾｲｻｸｼｮｵｵｻｶ', '株式会社山田製作所', '大阪工場', '山田製作所大阪', '02', '0002', 'S0001', 0, 1, 0, 0, 99, '0002', '', 0, '',
  0, '', '', '', '', '', '', '', 0, '');

INSERT INTO M33_NOUNYUSAKI VALUES
 ('0001', 'T0001', 'N0001', 'ﾄｳｷｮｳｼｮｳｼﾞｺｳﾄｳｿｳｺ', '東京商事株式会社', '江東倉庫', '東京商事江東倉庫', '135-0001',
  '東京都江東区毛利1-2-3', '', '', '', '03-1234-5678', '03-1234-5679', '', '倉庫担当 様', 1);

INSERT INTO M34_CHOKUSOSAKI VALUES
 ('0001', 'S0001', 'C0001', 'ﾔﾏﾀﾞｾｲｻｸｼｮｶﾜｸﾞﾁ', '株式会社山田製作所', '川口工場', '山田川口工場', '332-0001',
  '埼玉県川口市朝日1-1-1', '', '', '', '048-000-0001', '048-000-0002', '', 1);

INSERT INTO M35_UNSOU VALUES
 ('0001', 'U0001', '東西運輸', 'ﾄｳｻﾞｲｳﾝﾕ', 1),
 ('0001', 'U0002', 'みなと便', 'ﾐﾅﾄﾋﾞﾝ', 1);

INSERT INTO M36_SOUFU VALUES
 ('0001', 'F0001', 'ﾐﾃﾘｵｼｮｳｼﾞﾎﾝｼｬ', '株式会社ミテリオ商事', '本社', '本社', '100-0005', '東京都千代田区丸の内1-1-1', '', '03-0000-0001', 1);

-- Items and warehouses
INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_KM, HIN_NM, HIN_NM2, HIN_RM, MEKAHIN, JIGYOU_CD, JAN_CD, SOUKO_CD,
  HIN_BNR_CD1, HIN_BNR_CD2, TUKA_CD, ZAIKO_YOUHI, HIN_SYU_CD_HTU, HIN_SYU_CD_SIR, HIN_SYU_CD_JYU, HIN_SYU_CD_URI,
  KAZEI_URICD, KAZEI_SIRCD, HGEN_TNK_NUKI, HSIR_TNK_NUKI, HSIR_TNK_KOMI, HURI_TNK_NUKI, HURI_TNK_KOMI,
  URI_TNK1_NUKI, URI_TNK1_KOMI, TANI_NM, SIRSK_CD, HATU_LOTTO, LEAD_TIME, SIYO_KBN) VALUES
 ('0001', 'H0001', 'ﾎﾞｰﾙﾍﾟﾝｸﾛ', 'ボールペン 黒 0.5mm', '黒', 'ボールペン黒', 'BP-05K', '', '4900000000012', '0001',
  '0001', '0001', 'JPY', 1, '001', '001', '001', '001', '001', '101', 60, 60, 66, 100, 110, 100, 110, '本', 'S0001', 10, 3, 1),
 ('0001', 'H0002', 'ｺﾋﾟｰﾖｳｼA4', 'コピー用紙 A4 500枚', 'A4', 'コピー用紙A4', 'CP-A4', '01', '4900000000029', '0002',
  '0002', '0002', 'JPY', 1, '001', '001', '001', '001', '001', '101', 350, 350, 385, 500, 550, 500, 550, '冊', 'S0002', 5, 5, 1);

INSERT INTO M50_SOUKO VALUES
 ('0001', '0001', '本社倉庫', '本社倉庫', '01', '0001', '0001', 1, 1),
 ('0001', '0002', '大阪倉庫', '大阪倉庫', '02', '0001', '0002', 1, 1);

-- Code/name masters
INSERT INTO M27_TIKU VALUES ('0001', '0001', '関東'), ('0001', '0002', '関西');
INSERT INTO M31_TOKSK_BNR VALUES ('0001', '1', '0001', '卸売業'), ('0001', '1', '0002', '小売業'), ('0001', '2', '0001', 'Aランク');
INSERT INTO M41_SIRSK_BNR VALUES ('0001', '1', '0001', '製造業'), ('0001', '1', '0002', '商社');
INSERT INTO M51_HIN_BNR VALUES
 ('0001', '1', '0001', '文具'), ('0001', '1', '0002', '紙製品'), ('0001', '2', '0001', '筆記具'),
 ('0001', '2', '0002', 'コピー用紙'), ('0001', '3', '0001', '汎用'), ('0001', '4', '0001', 'ミテリオ'),
 ('0001', '5', '0001', '黒'), ('0001', '6', '0001', '標準');
INSERT INTO M49_SOUKO_BNR VALUES ('0001', '0001', '通常倉庫'), ('0001', '0002', '預り倉庫');
INSERT INTO M23_KAISYU VALUES ('0001', '0001', 1, '現金'), ('0001', '0002', 1, '銀行振込'), ('0001', '0002', 2, '振込手数料先方負担');
INSERT INTO M07_MIT_TEKIYO VALUES ('0001', '001', '見積有効期限：発行日より30日'), ('0001', '002', '納期：ご注文後2週間');
INSERT INTO M08_TEKIYOU VALUES ('0001', '0001', '毎度ありがとう', ''), ('0001', '0002', '端数調整', '値引');
INSERT INTO M24_KOZA VALUES
 ('0001', '0000001', '0001', '001', 1, '1111111', '売上入金口座', 'ﾐｽﾞﾎ', 'ﾄｳｷﾖｳｴｲｷﾞﾖｳﾌﾞ', 'ｶ)ﾐﾃﾘｵｼﾖｳｼﾞ', '', '', '', 1),
 ('0001', '0000002', '0001', '001', 2, '2222222', '支払口座', 'ﾐｽﾞﾎ', 'ﾄｳｷﾖｳｴｲｷﾞﾖｳﾌﾞ', 'ｶ)ﾐﾃﾘｵｼﾖｳｼﾞ', '', '', '', 1);
INSERT INTO M81_BUSYO VALUES ('0001', '0000001', '営業部', 'ｴｲｷﾞｮｳﾌﾞ'), ('0001', '0000002', '総務部', 'ｿｳﾑﾌﾞ');
INSERT INTO M65_TUKA VALUES ('0001', 'JPY', '日本円', '￥', 2, 0), ('0001', 'USD', '米ドル', '$', 4, 2);
INSERT INTO M66_RATE VALUES
 ('0001', 'USD', '202611', 152.1000), ('0001', 'USD', '202612', 150.2500), ('0001', 'USD', '202701', 149.8000),
 ('0001', 'USD', '202702', 148.5000), ('0001', 'USD', '202703', 147.9000);
INSERT INTO M01_KAZEI_HD VALUES
 ('001', '課税売上10%', 1), ('002', '課税売上8%', 1), ('003', '非課税売上', 1),
 ('101', '課税仕入10%', 2), ('102', '課税仕入8%', 2);
INSERT INTO M21_TANI VALUES ('0001', '001', '個'), ('0001', '002', '本'), ('0001', '003', '箱'), ('0001', '004', '冊');
INSERT INTO M22_KEISYO VALUES ('0001', '001', '様'), ('0001', '002', '御中'), ('0001', '003', '殿');
INSERT INTO M62_HIN_SYU VALUES
 ('0001', '001', '通常', 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1),
 ('0001', '002', '値引', 1, 1, 1, 1, 0, 0, 2, 2, 2, 2, 0, 0);
