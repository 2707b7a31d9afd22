' Writes the display text for one key/value setting row into a FarPoint Spread sheet. The caller
' passes the sheet, the setting key, its stored string value and the target row, and a Select Case
' on the key picks how the value is turned into text. Some keys go through Com06.Com06_DayFmt,
' many are mapped through MstDef.GetValListNm with a list held in MDL_C15_Main, and the rest are
' copied as given. Only column index 3 of the given row is ever written. Any exception is caught
' inside the method and shown in a message box from the Finally block, so it never reaches the
' caller.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class OperationSettingsForm
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------
    '　メソッド名　：運用設定画面表示値設定
    '　機能　　　　：運用設定画面表示値設定
    '　                
    '　戻り値　　　：
    '--------------------------------------------------------------------------------------------------
    Private Sub SetUnyoValHyoji(ByRef PI_Sheet As FarPoint.Win.Spread.SheetView,
                                ByVal PI_UnyoKey As String,
                                ByVal PI_UnyoVal As String,
                                ByVal PI_Row As Integer)

        'ローカル変数
        Dim LC_ErrMsg As String

        ' Cleared first so that the Finally block shows a message only when the Catch block has
        ' filled this in.
        LC_ErrMsg = ""

        ' Every branch below assigns Cells(PI_Row, 3).Text, so a PI_Row outside the sheet's rows
        ' fails on that assignment and ends up in the Catch block.
        Try

            ' Keys are matched exactly, with case and spelling as written. For example,
            ' "CHECK_ZAIKO" with PI_Row 5 sets Cells(5, 3).Text to GetValListNm(m_listCheck3Type,
            ' PI_UnyoVal).
            Select Case PI_UnyoKey

                ' The value is not written raw but passed through Com06_DayFmt, the same route
                ' used for the other date-named keys further down.
                Case "KAISI_YMD"
                    '開始日
                    PI_Sheet.Cells(PI_Row, 3).Text = Com06.Com06_DayFmt(PI_UnyoVal)

                ' Copied unchanged into the cell, with no formatting or list lookup.
                Case "KESSAN_MD"
                    '決算月
                    PI_Sheet.Cells(PI_Row, 3).Text = PI_UnyoVal

                ' Both keys share one branch, so they always get the same formatted text for the
                ' same stored value.
                Case "INP_MIN_YMD",
                     "INP_MIN_YMD_JYUHTU"
                    '入力可能日付(最小)
                    PI_Sheet.Cells(PI_Row, 3).Text = Com06.Com06_DayFmt(PI_UnyoVal)

                ' Handled the same way as the minimum pair above, with one shared branch for both
                ' keys.
                Case "INP_MAX_YMD",
                     "INP_MAX_YMD_JYUHTU"
                    '入力可能日付(最大)
                    PI_Sheet.Cells(PI_Row, 3).Text = Com06.Com06_DayFmt(PI_UnyoVal)

                ' From here on, most coded settings map through GetValListNm. Each key has its own
                ' list in MDL_C15_Main, so adding such a key needs both a Case and a matching
                ' list.
                Case "ZEI_SANSYUTU"
                    '消費税算出方式
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listZeiSansyutu, PI_UnyoVal)

                Case "ZEI_KEISAN"
                    '消費税計算方法
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listZeiKeisan, PI_UnyoVal)

                ' A plain pass-through, unlike the neighbouring tax-code keys, which are looked up
                ' in lists.
                Case "TAX_LAST_LINE_NO"
                    '消費税明細行(最終行)
                    PI_Sheet.Cells(PI_Row, 3).Text = PI_UnyoVal

                Case "KAZEI_URI_CD"
                    '課税売上の消費税コード
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listKazeiUriCd, PI_UnyoVal)

                Case "KAZEI_SIR_CD"
                    '課税仕入の消費税コード
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listKazeiSirCd, PI_UnyoVal)

                Case "HIKZI_URI_CD"
                    '非課税売上の消費税コード
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listHikazeiUriCd, PI_UnyoVal)

                Case "HIKZI_SIR_CD"
                    '非課税仕入の消費税コード
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listHikazeiSirCd, PI_UnyoVal)

                Case "INP_TAN_KBN"
                    '入力担当１カラム
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listInpTanKbn, PI_UnyoVal)

                Case "YUKOUZAIKO_KBN"
                    '有効在庫
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listYukoZaikoKbn, PI_UnyoVal)

                Case "TOKHIN_TANKA_KBN"
                    '得意先品別単価
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listTokhinTankaKbn, PI_UnyoVal)

                Case "SIRHIN_TANKA_KBN"
                    '仕入先品別単価
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listSirhinTankaKbn, PI_UnyoVal)

                Case "TANA_SUR_KBN"
                    '棚卸での数量計算
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listTanaSurKbn, PI_UnyoVal)

                Case "TANA_HOU"
                    '棚卸の品名出力方法
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listTanaHou, PI_UnyoVal)

                Case "CALC_LAST_SIR_TNK"
                    '計算上の最終仕入単価
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listCalcLastSirTnk, PI_UnyoVal)

                Case "GENKA_HOU"
                    '原価方法
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listGenkaHou, PI_UnyoVal)

                Case "ZAIKO_KJN"
                    '在庫基準
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listZaikoKjn, PI_UnyoVal)

                Case "KNSK_INIT_JIGYOU"
                    '検索初期値(事業所）
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listKnskInitJigyou, PI_UnyoVal)

                Case "KNSK_INIT_URI_NOUNYU"
                    '検索初期値（売上納入先)
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listKnskInitUriNounyu, PI_UnyoVal)

                Case "KNSK_INIT_URI_HIN"
                    '検索初期値（売上品目)
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listKnskInitUriHin, PI_UnyoVal)

                Case "KNSK_INIT_SIR_CHOKUSO"
                    '検索初期値（仕入直送先分）
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listKnskInitSirChokuso, PI_UnyoVal)

                Case "KNSK_INIT_SIR_HIN"
                    '検索初期値（仕入品目)
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listKnskInitSirHin, PI_UnyoVal)

                ' Uses the same shared m_listSuruSinai list as the large group of flag keys below,
                ' not a list of its own.
                Case "DENPYO_KENSAKU_INIT_ON"
                    '伝票区分の検索初期ON
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listSuruSinai, PI_UnyoVal)

                ' All of these keys share m_listSuruSinai, so a change to that list changes the
                ' display text of every key in this group at once.
                Case "USE_SOUKO",
                     "USE_IRISU_CASE",
                     "USE_KENMEI",
                     "USE_RELAY_SOUKO_HENKO",
                     "USE_NYUKN_KESI",
                     "USE_SHA_KESI",
                     "SIHAKYOKA_KBN",
                     "JYU_YOSHIN_CHECK",
                     "JYU_PRIORITY_YUKOZAIKO",
                     "URI_PRIORITY_YUKOZAIKO",
                     "HYOJI_SETTEI_TANTO",
                     "JYU_USE_MITGENKA",
                     "JYU_USE_DOJIHTU",
                     "URI_HISSU_JYUNO",
                     "URI_USE_JYUGENKA",
                     "HTU_HISSU_JYUNO",
                     "SIR_HISSU_HTUNO",
                     "USE_ZEIDENPYU",
                     "USE_GENKA_TO_TANKA"
                    '「する/しない」に対応するリスト取得
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listSuruSinai, PI_UnyoVal)

                ' These three keys share the m_listCheck3Type list.
                Case "CHECK_GENKAWARE",
                     "CHECK_ZAIKO",
                     "CHECK_YOSINGAKU"
                    '3checkboxに対応するリスト取得
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listCheck3Type, PI_UnyoVal)

                ' The three display-digit keys share m_listSyosuKeta, so the same stored value
                ' shows the same text for each of them.
                Case "TANKA_SYOSU_DISP",
                     "SUR_SYOSU_DISP",
                     "JUR_SYOSU_DISP"
                    '小数桁数のリスト取得
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listSyosuKeta, PI_UnyoVal)

                ' All twenty-two keys in this group are copied unchanged into the cell. The
                ' assignment is identical to the SMTP_SERVER, PORT and NISSU_LOT_DISP branches
                ' below.
                Case "TOKSK_KBN1",
                     "TOKSK_KBN2",
                     "TOKSK_KBN3",
                     "TOKSK_KBN4",
                     "TOKSK_KBN5",
                     "SIRSK_KBN1",
                     "SIRSK_KBN2",
                     "SIRSK_KBN3",
                     "SIRSK_KBN4",
                     "SIRSK_KBN5",
                     "HIN_KBN1",
                     "HIN_KBN2",
                     "HIN_KBN3",
                     "HIN_KBN4",
                     "HIN_KBN5",
                     "HIN_BNR1",
                     "HIN_BNR2",
                     "HIN_BNR3",
                     "HIN_BNR4",
                     "HIN_BNR5",
                     "HIN_BNR6",
                     "KIKAKU_TITLE"
                    '条件設定（マスタ区分）
                    PI_Sheet.Cells(PI_Row, 3).Text = PI_UnyoVal

                ' Copied as given into the cell.
                Case "SMTP_SERVER"
                    'SMTPサーバ値
                    PI_Sheet.Cells(PI_Row, 3).Text = PI_UnyoVal

                ' Looked up in m_listMailSecurity.
                Case "MAIL_SECURITY"
                    'メールセキュリティ
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listMailSecurity, PI_UnyoVal)

                ' A plain copy. Nothing here checks that the value is numeric.
                Case "PORT"
                    'ポート値
                    PI_Sheet.Cells(PI_Row, 3).Text = PI_UnyoVal

                Case "NISSU_LOT_DISP"
                    '日数(ロット)
                    PI_Sheet.Cells(PI_Row, 3).Text = PI_UnyoVal

                ' Formatted through Com06_DayFmt like the other date-named keys.
                Case "ZAIKO_KAISI_YMD"
                    '在庫開始日
                    PI_Sheet.Cells(PI_Row, 3).Text = Com06.Com06_DayFmt(PI_UnyoVal)

                ' Mapped through m_listPrdKaisoCount rather than shown as the raw number.
                Case "PRD_KAISO_COUNT"
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listPrdKaisoCount, PI_UnyoVal)

                ' These four keys share the Com06_DayFmt route with KAISI_YMD and the
                ' INP_MIN/INP_MAX keys.
                Case "SEIQ_SIM_YMD",
                     "SHA_SIM_YMD",
                     "DLT_LOG_YMD",
                     "DLT_SETL_YMD"
                    PI_Sheet.Cells(PI_Row, 3).Text = Com06.Com06_DayFmt(PI_UnyoVal)

                ' Both keys are copied unchanged.
                Case "MST_SEARCH_TOP",
                     "DEN_SEARCH_TOP"
                    PI_Sheet.Cells(PI_Row, 3).Text = PI_UnyoVal

                ' The FB_NYUKIN keys mix three routes: two list lookups, a flag lookup on
                ' m_listSuruSinai, and two raw copies.
                Case "FB_NYUKIN_FORMAT"
                    'フォーマット
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listFbNyukinFormat, PI_UnyoVal)

                Case "FB_NYUKIN_SEARCH_SEQSK"
                    '検索順
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listFbNyukinSearch, PI_UnyoVal)

                Case "FB_NYUKIN_TESURYO_AUTO"
                    '手数料(自動設定)
                    PI_Sheet.Cells(PI_Row, 3).Text = MstDef.GetValListNm(MDL_C15_Main.m_listSuruSinai, PI_UnyoVal)

                ' The minimum and maximum values are copied as given.
                Case "FB_NYUKIN_TESURYO_MIN",
                     "FB_NYUKIN_TESURYO_MAX"
                    '手数料(境目)
                    PI_Sheet.Cells(PI_Row, 3).Text = PI_UnyoVal

                ' Any key not listed leaves the cell as it was, with no error and no message.
                Case Else
            End Select

        Catch ex As Exception
            ' StackTrace(0) skips no frames, so frame 0 is this method itself.
            Dim CL_ST As New StackTrace(0)
            ' The message joins the exception text, the reflecting type of this method and its
            ' name. Because it always contains vbNewLine, it can never come out empty, and the
            ' Finally check below always fires after a caught exception.
            LC_ErrMsg = ex.Message & vbNewLine & vbNewLine &
            CL_ST.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine &
            CL_ST.GetFrame(0).GetMethod.Name
            ' Exit Sub inside the Catch block still runs the Finally block, so the message is
            ' shown before the method returns.
            Exit Sub

        Finally

            ' This is reached both on normal completion and after the Catch block. Only the Catch
            ' path leaves LC_ErrMsg non-empty.
            If LC_ErrMsg <> "" Then
                ' The error is reported to the user here and then swallowed. The caller gets no
                ' return value or exception, so it cannot tell that the cell was left unset.
                MessageBox.Show(LC_ErrMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


End Class
