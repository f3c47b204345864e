-- Stand-in schema (PostgreSQL) for the suite's Oracle tables used by MT0230.
SET client_encoding = 'UTF8';
SET client_min_messages = warning;

CREATE TABLE IF NOT EXISTS systm (kaisya int PRIMARY KEY, hajime int, sime int, nm varchar, addr1 varchar, addr2 varchar, tel varchar);
CREATE TABLE IF NOT EXISTS sname (kaisya int, main int, sub bigint, value1 numeric, PRIMARY KEY (kaisya, main, sub));
CREATE TABLE IF NOT EXISTS tenpo (cd int PRIMARY KEY, nm varchar);
CREATE TABLE IF NOT EXISTS bumon (cd int PRIMARY KEY, nm varchar);
CREATE TABLE IF NOT EXISTS siire (cd int PRIMARY KEY, nm varchar);
CREATE TABLE IF NOT EXISTS tanto (kaisya int, cd bigint, nm varchar, PRIMARY KEY (kaisya, cd));
CREATE TABLE IF NOT EXISTS syohn (kaisya int, tenpo int, cd bigint, nm varchar, hinban varchar, siire int, bumon int, PRIMARY KEY (kaisya, tenpo, cd));
CREATE TABLE IF NOT EXISTS hacyu (hdate int, ndate int, denno bigint, tenpo int, dbnri int, bunri int, bumon int, siire int, maker bigint, class int, jan bigint, tanto bigint, tokui bigint, tokubai int, kosu numeric, ukin numeric);
CREATE TABLE IF NOT EXISTS msg (no int PRIMARY KEY, msg1 varchar);

INSERT INTO systm VALUES (1, 4, 31, '株式会社テスト商事', '東京都千代田区1-1', '丸の内ビル', '03-1234-5678') ON CONFLICT DO NOTHING;

INSERT INTO msg VALUES
 (15, '該当データがありません。'),
 (17, '入力エラーがあります。'),
 (20, 'エラーが発生しました。'),
 (21, 'キャンセルしました。'),
 (22, 'ＣＳＶファイル名が正しくありません。'),
 (23, 'ＰＤＦファイル名が正しくありません。'),
 (24, '印刷中です。'),
 (25, '印刷しました。'),
 (26, 'ＣＳＶ書出し中です。'),
 (27, 'ＣＳＶ書出しが完了しました。'),
 (28, 'ＰＤＦ作成中です。'),
 (29, 'ＰＤＦファイルを作成します。'),
 (37, 'データ作成中です。'),
 (90, '画面定義ファイルが読めません。')
ON CONFLICT DO NOTHING;
