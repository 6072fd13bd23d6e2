-- ラベルコントロールマスタ（LBCNT）
CREATE TABLE IF NOT EXISTS LBCNT (
    KAISYA   NUMERIC(4)   NOT NULL,   -- 会社コード
    CD       NUMERIC(4)   NOT NULL,   -- ラベルコード
    NM       VARCHAR(40),             -- ラベル名
    FUGO0    VARCHAR(2),              -- 符号0～9
    FUGO1    VARCHAR(2),
    FUGO2    VARCHAR(2),
    FUGO3    VARCHAR(2),
    FUGO4    VARCHAR(2),
    FUGO5    VARCHAR(2),
    FUGO6    VARCHAR(2),
    FUGO7    VARCHAR(2),
    FUGO8    VARCHAR(2),
    FUGO9    VARCHAR(2),
    LFLG1    NUMERIC(2),              -- フラグ1～3
    LFLG2    NUMERIC(2),
    LFLG3    NUMERIC(2),
    LSIZE    NUMERIC(3),              -- ラベルサイズ
    LKIJYUN  NUMERIC(4),              -- 基準位置
    LSYU1    NUMERIC(1),              -- 用紙情報①～③
    LSYU2    NUMERIC(1),
    LSYU3    NUMERIC(1),
    LCAT     NUMERIC(1),              -- 排出カット
    LFILDNO  NUMERIC(2)   NOT NULL,   -- フィールド番号
    LMOJI    NUMERIC(3),              -- 文字種
    LTATE    NUMERIC(4),              -- 縦位置
    LYOKO    NUMERIC(3),              -- 横位置
    LKAITEN  NUMERIC(1),              -- 回転
    LMOJIKAN NUMERIC(2),              -- 文字間
    LTATEBAI NUMERIC(1),              -- 縦倍数
    LYOKOBAI NUMERIC(1),              -- 横倍数
    LBAR     NUMERIC(3),              -- バーコード高
    LCHECK   NUMERIC(1),              -- チェックコード
    LDATNO   NUMERIC(2),              -- データ番号
    LDATA    VARCHAR(40),             -- データ
    PRIMARY KEY (KAISYA, CD, LFILDNO)
);
