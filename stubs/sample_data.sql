-- Sample data for a first run. It stands in for the masters (stores, operators, products)
-- that other programs of the store system keep, and for one existing mix.
TRUNCATE m_tenpo, m_tanto, m_syohn, m_mixmt, t_send;
INSERT INTO m_tenpo (kaisya, cd, nm) VALUES
    (1, 1, '本店'),
    (1, 2, '駅前店');
INSERT INTO m_tanto (kaisya, cd, nm, level, password) VALUES
    (1, 1, '山田 太郎', 5, 0),
    (1, 2, '鈴木 花子', 9, 1234),
    (1, 3, '佐藤 次郎', 1, 0);
INSERT INTO m_syohn (kaisya, tenpo, cd, nm, bumon, dkins, ukins, mix) VALUES
    (1, 1, 4901234567894, '緑茶 500ml',     10,  70, 120, 1),
    (1, 1, 4901234567801, 'ほうじ茶 500ml', 10,  70, 120, 1),
    (1, 1, 4901234567818, '麦茶 2L',        10, 120, 198, 0),
    (1, 1, 4901234567825, 'ポテトチップス', 20,  60, 100, 0),
    (1, 1, 4901234567832, 'チョコレート',   20,  80, 128, 0),
    (1, 1, 4901234567849, 'カップ麺',       30,  95, 158, 0),
    (1, 2, 4901234567894, '緑茶 500ml',     10,  70, 118, 0),
    (1, 2, 4901234567818, '麦茶 2L',        10, 120, 198, 0),
    (1, 2, 4901234567856, 'おにぎり 鮭',    40,  70, 130, 0),
    (1, 2, 4901234567863, 'サンドイッチ',   40, 150, 250, 0);
INSERT INTO m_mixmt (kaisya, tenpo, cd, nm, strdate, strtime, enddate, endtime,
                     kosu1, kin1, kosu2, kin2, kosu3, kin3, tnmtno, pgmid, tanto) VALUES
    (1, 1, 1, 'お茶よりどり', 20261201, 90000, 20261231, 210059, 2, 200, 3, 280, 0, 0, 1, 'MT1218', 1);
