-- WebReport database MiteRioWR (C15_UNYO WR_DB_NAME): schema
-- One CREATE TABLE per table the code uses; columns and types from the SQL the code sends.
-- Text columns default to '' and number columns to 0, so rows the code inserts without a column read back
-- as the code expects; ApplicationWRUsers.TOKSK_MAIL_FL has none (NULL, which 039 F93 reads as mail needed,
-- as 114's InsertWRTokskUser leaves it out). Dates are char(8) yyyyMMdd; TRK_YMD/MNT_YMD/CHG_YMD/OPE_DATE are datetime.

CREATE TABLE App_WR01_UNYO (
    UNYO_ID nvarchar(50) NULL DEFAULT '',
    ST_KEY nvarchar(50) NULL DEFAULT '',
    ST_USER nvarchar(400) NULL DEFAULT ''
)
GO

CREATE TABLE App_WR01_UNYO_K (
    HASH_PASS nvarchar(400) NULL DEFAULT '',
    INIT_PASS nvarchar(400) NULL DEFAULT '',
    KEIYAKU_ID_K nvarchar(400) NULL DEFAULT '',
    MAIL nvarchar(400) NULL DEFAULT '',
    MAIL_ACCOUNT nvarchar(400) NULL DEFAULT '',
    MAIL_PASS nvarchar(400) NULL DEFAULT '',
    MAIL_PORT int NULL DEFAULT 0,
    MAIL_SECURITY int NULL DEFAULT 0,
    SMTP_SERVER nvarchar(400) NULL DEFAULT ''
)
GO

CREATE TABLE App_WR03_MSG (
    TITLE nvarchar(400) NULL DEFAULT '',
    KEIYAKU_ID nvarchar(50) NULL DEFAULT '',
    DESCRIPTION nvarchar(4000) NULL DEFAULT '',
    ID nvarchar(50) NULL DEFAULT '',
    ISACTIVE int NULL DEFAULT 0,
    KENMEI nvarchar(400) NULL DEFAULT '',
    POSTEDBY nvarchar(400) NULL DEFAULT '',
    POSTEDON datetime NULL,
    SETUMEI nvarchar(4000) NULL DEFAULT '',
    SYOMEI nvarchar(400) NULL DEFAULT '',
    IMAGE nvarchar(4000) NULL DEFAULT '',
    SYORI_YMD char(8) NULL DEFAULT ''
)
GO

CREATE TABLE App_WR11_CHOBO (
    CHOBO_ID nvarchar(50) NULL DEFAULT '',
    T_KBN nvarchar(50) NULL DEFAULT '',
    KEIYAKU_ID nvarchar(50) NULL DEFAULT '',
    DATA_NO nvarchar(50) NULL DEFAULT '',
    PG_ID nvarchar(50) NULL DEFAULT '',
    PG_NM nvarchar(400) NULL DEFAULT '',
    KOKAI_KBN nvarchar(50) NULL DEFAULT '',
    T_KIN nvarchar(400) NULL DEFAULT '',
    USER_NAME nvarchar(400) NULL DEFAULT '',
    STATUS nvarchar(400) NULL DEFAULT '',
    DEN_NO int NULL DEFAULT 0,
    DW_FILE_NM nvarchar(400) NULL DEFAULT '',
    H_YMD char(8) NULL DEFAULT '',
    OYA_CHOBO_ID nvarchar(50) NULL DEFAULT '',
    T_CD nvarchar(50) NULL DEFAULT '',
    T_YMD char(8) NULL DEFAULT '',
    T_NM1 nvarchar(400) NULL DEFAULT '',
    T_NM2 nvarchar(400) NULL DEFAULT '',
    DL_HMS nvarchar(400) NULL DEFAULT '',
    DL_YMD char(8) NULL DEFAULT '',
    H_HMS nvarchar(400) NULL DEFAULT '',
    UP_FILE_NM nvarchar(400) NULL DEFAULT '',
    T_YYYY nvarchar(400) NULL DEFAULT '',
    CNTER int NOT NULL DEFAULT 0,
    INPMAN nvarchar(50) NULL DEFAULT '',
    TRK_YMD datetime NULL,
    MNT_YMD datetime NULL
)
GO

CREATE TABLE ApplicationWRUsers (
    KEIYAKU_ID nvarchar(50) NULL DEFAULT '',
    ID nvarchar(50) NULL DEFAULT '',
    USERNAME nvarchar(400) NULL DEFAULT '',
    TOKSK_SIYO_KBN nvarchar(50) NULL DEFAULT '',
    USERROLE nvarchar(400) NULL DEFAULT '',
    TOKSK_USER_MAIL_1 nvarchar(400) NULL DEFAULT '',
    TOKSK_USER_MAIL_2 nvarchar(400) NULL DEFAULT '',
    TOKSK_USER_MAIL_3 nvarchar(400) NULL DEFAULT '',
    USERMAIL nvarchar(400) NULL DEFAULT '',
    KEIYAKU_KBN nvarchar(50) NULL DEFAULT '',
    KEIYAKU_KF_TOKSK_CD nvarchar(50) NULL DEFAULT '',
    KEIYAKU_KF_USERNAME nvarchar(400) NULL DEFAULT '',
    KEIYAKU_NM nvarchar(400) NULL DEFAULT '',
    KEIYAKU_SIYO_KBN nvarchar(50) NULL DEFAULT '',
    KEIYAKU_SIZE nvarchar(400) NULL DEFAULT '',
    KY_YMD_1 nvarchar(400) NULL DEFAULT '',
    KY_YMD_2 nvarchar(400) NULL DEFAULT '',
    KY_YMD_S nvarchar(400) NULL DEFAULT '',
    TK_YMD_1 nvarchar(400) NULL DEFAULT '',
    TK_YMD_2 nvarchar(400) NULL DEFAULT '',
    TK_YMD_S nvarchar(400) NULL DEFAULT '',
    TOKSK_RM nvarchar(400) NULL DEFAULT '',
    CONFIRMPASSWORD nvarchar(400) NULL DEFAULT '',
    PASSWORD nvarchar(400) NULL DEFAULT '',
    TOKSK_MAIL_FL nvarchar(50) NULL,
    TRK_YMD datetime NULL,
    MNT_YMD datetime NULL
)
GO
