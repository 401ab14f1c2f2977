-- Test data: staff of company 1 (codes 1-312 by name, 1001-1040 for a second report page) and
-- one of company 2.
DELETE FROM TANTO;
INSERT INTO TANTO (KAISYA, CD, NM, KANA, TENPO, ANSYO, OPNFLG, URIFLG, LEVELNO, TAISYOKU, SALARY) VALUES
 (1,   1, '山田太郎', 'ﾔﾏﾀﾞﾀﾛｳ',   1, 1111, 1, 1, 9, 0,        250000),
 (1,   2, '鈴木花子', 'ｽｽﾞｷﾊﾅｺ',   1, 2222, 1, 0, 5, 0,        230000),
 (1,   3, '佐藤一郎', 'ｻﾄｳｲﾁﾛｳ',   2, 3333, 0, 1, 3, 20251231, 210000),
 (1,  12, '山本次郎', 'ﾔﾏﾓﾄｼﾞﾛｳ',  2, 1212, 0, 0, 1, 0,        200000),
 (1, 120, '田中三郎', 'ﾀﾅｶｻﾌﾞﾛｳ',  3,  120, 1, 1, 2, 0,        190000),
 (1, 312, '高橋山子', 'ﾀｶﾊｼﾔﾏｺ',   3,  312, 1, 1, 2, 0,        180000),
 (2,   1, '他社担当', 'ﾀｼｬﾀﾝﾄｳ',   1,    1, 1, 1, 1, 0,        100000);
INSERT INTO TANTO (KAISYA, CD, NM, KANA, TENPO)
 SELECT 1, n, 'テスト' || n, 'ﾃｽﾄ' || n, 9 FROM generate_series(1001, 1040) AS n;
