/*
 * Declares the nested types of FRM_DR41_001's inbound/outbound history screen: a screen-mode enum,
 * an enum whose ordinal values index the grid's fields, a callback delegate signature, and two
 * structs. The header struct keeps one version of a slip and carries its lines in a List of the
 * line struct, so one header value holds a whole slip version with all its lines. Only
 * declarations appear here, with no logic.
 */
using System.Collections.Generic;

namespace MiteRio
{
    // 入出庫更新履歴照会: 画面の状態と、履歴1件分(ヘッダ＋明細)の構造体
    public partial class FRM_DR41_001
    {
        /// <summary>画面モード</summary>
        public enum MyMode
        {
            /// <summary>
            /// The values are numbered explicitly, so code that stores or compares the mode as an
            /// int sees 0 to 3 in this order.
            /// </summary>
            InitErr = 0,
            KeyInp = 1,
            RirekiDsp = 2,      // 履歴で参照中
            QuickDsp = 3
        }

        /// <summary>スプレッド項目（SetSpdInfo の登録順。SPDIDX は非表示のインデックス列）</summary>
        public enum fldId
        {
            /// <summary>
            /// The members take 0, 1, 2 and upward in declaration order, so inserting or moving one
            /// shifts every later value and with it each field or column they index.
            /// </summary>
            high_col = 0,       // 伝区
            low_col,            // 商品コード
            lblLotNo_Title,     // 品名
            lblCarCd_Title,     // 型番・規格
            lblCarNm,           // 倉庫コード
            lblKikakuRm,        // 倉庫略名
            lblOrderNo_Title,   // LOTNo
            lblOrderNo,         // LOT連番
            lblRiYmd_Title,     // 賞味期限
            lblDenKu_Title,     // 原単価区分
            lblGenkaKin_Title,  // 入数
            lblGenkaKin,        // ケース
            lblJuryo_Title,     // 重量
            lblPcs_Title,       // 重量単位
            lblSurPcs_Title,    // 数量
            lblPcs,             // 単位
            lblTanka,           // 単価
            lblKin,             // 金額
            lblBikou1_Title,    // 備考１
            lblBikou1,          // 備考２
            lblKakuteiCd,       // マーク
            /// <summary>
            /// SPDIDX is the last member, value 21, so it equals the count of the members above it.
            /// </summary>
            SPDIDX              // スプレッド・インデックス
        }

        /// <summary>別スレッドの処理が終わったことを知らせる</summary>
        public delegate void AfterBgwKickEventHandler(ref object sender);

        /// <summary>入出庫データヘッダ(D41_NYUSYU_HD / DR41_NYUSYU_HD_LOG の1件)</summary>
        public struct typHd
        {
            public string KAISYA_CD;
            public int DATA_NO;
            public string SETL_YMD;
            public string MON_SIMYMD;
            public string DEN_YMD;
            public string OUT_YMD;
            public string IN_YMD;
            public int DEN_NO;
            public string DENKU_CD;
            public string DENKU_RM;
            public string NYUSOUKO_CD;
            public string NYUSOUKO_RM;
            public string SYUSOUKO_CD;
            public string SYUSOUKO_RM;
            public string IDOSOUKO_CD;
            public string IDOSOUKO_RM;
            public string TAN_CD;
            public string TAN_RM;
            public string BUKA_CD;
            public string JIGYOU_CD;
            public string JIGYOU_RM;
            public string TEKI_CD;
            public string TEKI_NM1;
            public string TEKI_NM2;
            public int DENH_FL;
            /// <summary>
            /// LOG_FL holds the log kind as an FKDef.genmLogKbn value rather than a raw int.
            /// </summary>
            public FKDef.genmLogKbn LOG_FL;
            public string MNT_PG_ID;
            public string MNT_PC_NM;
            public string MNT_YMD;
            public string INPMAN;
            public string INPMAN_RM;
            public int CNTER;
            /// <summary>
            /// GokeiSur is a decimal kept with the header next to the DB-style fields; nothing in
            /// this declaration fills it.
            /// </summary>
            public decimal GokeiSur;    // 合計数量
            /// <summary>
            /// Bd is a reference-type list inside a struct, so copying a typHd copies the reference
            /// and both copies share one line list; it is null until something assigns it.
            /// </summary>
            public List<typBd> Bd;      // ボディ
        }

        /// <summary>入出庫データ明細(D42_NYUSYU_BD / DR42_NYUSYU_BD_LOG の1行)</summary>
        public struct typBd
        {
            public int LINE_NO;
            public string DENKU_CD;
            public string DENKU_RM;
            public string HIN_CD;
            public string SOUKO_CD;
            public string SOUKO_RM;
            public int LOT_RENBAN;
            public string LOT_NO;
            public string SELL_BY_YMD;
            public string G_TANKA_FL;
            /// <summary>
            /// The quantities, weight, unit price and amount of a line are decimal, while the line
            /// number, lot sequence number and check mark are int.
            /// </summary>
            public decimal IRI_SUR;
            public decimal CASE_SUR;
            public string HIN_NM1;
            public string KIKAKU;
            public decimal JUR;
            public decimal SUR;
            public string TANI_NM;
            public decimal TANKA;
            public decimal KIN;
            public string BIKOU;
            public string BIKOU2;
            /// <summary>
            /// CHECK_MK is an int flag rather than a bool.
            /// </summary>
            public int CHECK_MK;
            public string Hin_JUR_TANI_NM;
        }
    }
}
