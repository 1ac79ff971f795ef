-- The 学生管理システム database: the 14 tables the programs use. Dates are text 'yyyy年MM月dd日'.
-- m_class and m_risyuu are read by many programs and written by none: they get their rows here.
CREATE TABLE m_gakka      (gakkaid nvarchar(2) COLLATE Japanese_CI_AS NOT NULL PRIMARY KEY, g_name nvarchar(20) NULL);
CREATE TABLE m_course     (gakkaid nvarchar(2) COLLATE Japanese_CI_AS NOT NULL, courseid nvarchar(2) COLLATE Japanese_CI_AS NOT NULL,
                           co_name nvarchar(20) NULL, PRIMARY KEY (gakkaid, courseid));
CREATE TABLE m_class      (classid nvarchar(10) COLLATE Japanese_CI_AS NOT NULL PRIMARY KEY, c_name nvarchar(20) NULL);
CREATE TABLE m_todoufuken (todoufukenid nvarchar(2) COLLATE Japanese_CI_AS NOT NULL PRIMARY KEY, to_name nvarchar(5) NULL);
CREATE TABLE m_koukou     (koukouid nvarchar(6) COLLATE Japanese_CI_AS NOT NULL PRIMARY KEY, todoufukenid nvarchar(2) NULL,
                           ko_name nvarchar(24) NULL);
CREATE TABLE m_kamoku     (kamokuid nvarchar(5) COLLATE Japanese_CI_AS NOT NULL PRIMARY KEY, k_name nvarchar(20) NULL);
CREATE TABLE m_risyuu     (risyu_p_id nvarchar(10) COLLATE Japanese_CI_AS NOT NULL PRIMARY KEY, r_name nvarchar(30) NULL);
CREATE TABLE t_risyuu     (risyu_p_id nvarchar(10) COLLATE Japanese_CI_AS NOT NULL, kamokuid nvarchar(5) COLLATE Japanese_CI_AS NOT NULL,
                           r_gakunen int NULL, r_kubun nvarchar(1) NULL, PRIMARY KEY (risyu_p_id, kamokuid));
CREATE TABLE m_gakusei (
    gakuid     nvarchar(10) COLLATE Japanese_CI_AS NOT NULL PRIMARY KEY,
    nendo      int          NULL,
    gakkaid    nvarchar(2)  NULL,
    courseid   nvarchar(2)  NULL,
    gakunen    int          NULL,
    classid    nvarchar(10) NULL,
    syu_no     int          NULL,
    name       nvarchar(10) NULL,
    furigana   nvarchar(20) NULL,
    seinen     nvarchar(20) NULL,
    nyudate    nvarchar(20) NULL,
    sotsudate  nvarchar(20) NULL,
    seibetsu   nvarchar(1)  NULL,
    sotsuid    int          NOT NULL DEFAULT 0,
    jyoutai    int          NOT NULL DEFAULT 0,
    koukouid   nvarchar(6)  COLLATE Japanese_CI_AS NULL,
    risyu_p_id nvarchar(10) NULL
);
CREATE TABLE m_add (
    gakuid nvarchar(10) COLLATE Japanese_CI_AS NOT NULL, add_id int NOT NULL,
    atesaki nvarchar(16) NULL, zip nvarchar(8) NULL,
    add1 nvarchar(20) NULL, add2 nvarchar(20) NULL, add3 nvarchar(20) NULL,
    tel1 nvarchar(20) NULL, tel2 nvarchar(20) NULL, mailadd nvarchar(50) NULL,
    PRIMARY KEY (gakuid, add_id)
);
CREATE TABLE m_seiseki (
    gakuid nvarchar(10) COLLATE Japanese_CI_AS NOT NULL, kamokuid nvarchar(5) COLLATE Japanese_CI_AS NOT NULL,
    r_kubun nvarchar(1) NULL, r_gakunen int NOT NULL, tensu int NOT NULL,
    PRIMARY KEY (gakuid, kamokuid)
);
CREATE TABLE m_syoumei (
    syomeiid int NOT NULL PRIMARY KEY,
    school nvarchar(30) NULL, yakusyoku nvarchar(8) NULL, ha_name nvarchar(10) NULL,
    mei_name nvarchar(8) NULL, syomeigp nvarchar(10) NULL
);
CREATE TABLE m_syoumei_ri (
    syoumeiid int NOT NULL, syoumeino int NOT NULL, syoumeigp nvarchar(10) NULL,
    syoumeidate nvarchar(20) NULL, gakuid nvarchar(10) NULL
);
CREATE TABLE m_zaiseki (
    gakuid nvarchar(10) COLLATE Japanese_CI_AS NOT NULL, jyoutai int NOT NULL, j_no int NOT NULL,
    kaishi nvarchar(20) NULL, syuryou nvarchar(20) NULL, jiyuu nvarchar(30) NULL,
    PRIMARY KEY (gakuid, jyoutai, j_no)
);
GO
INSERT INTO m_class (classid, c_name) VALUES (N'01', N'1組'), (N'02', N'2組'), (N'03', N'3組');
INSERT INTO m_risyuu (risyu_p_id, r_name) VALUES (N'01', N'履修パターン1'), (N'02', N'履修パターン2');
