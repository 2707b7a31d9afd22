' Reads and writes a tax-category master held as a header table (M01_KAZEI_HD) with dated rate
' rows in a body table (M01_KAZEI_BD), and looks up the rate in force on a given date. Reads build
' SQL text in MakeSqlRead, run it through the Com01 object given to the constructor, and copy each
' row into the nested gtypKazeiHd/gtypKazeiBd structures through SetToStructHd and SetToStructBd.
' Writes go the other way: WriteFromList routes each header by its KousinSiji flag to
' InsertOneMst, UpdateOneMst or DeleteOneMst, and those call the single-table SQL functions in the
' lower section. Updates and deletes first take an update lock on the header row and compare its
' CNTER with the value read earlier, so a row changed or removed by someone else is refused with
' -100 or -150. The data-access functions catch every exception and report through an integer
' status and a message in PO_ErrMsg instead of throwing.
Option Strict On
Option Explicit On

Imports System.Diagnostics

Public Class CLS_M01_Kazei
  Private Const C_CLASS_NAME As String = "CLS_M01_Kazei"

  ''' <summary>
  ''' Database access object used by every query and statement in the class. When a method is called
  ''' with PI_CanCommit False it opens no transaction of its own, so its statements run in whatever
  ''' transaction state the caller left on this object.
  ''' </summary>
  Private m_Com01 As Com01
  '----------------------------------------------------------------------------------------------------------------
  '　新規作成時処理
  '----------------------------------------------------------------------------------------------------------------
  Public Sub New(ByRef PI_Com01 As Com01)
    ' A missing connection object is rejected with an exception here, so the later methods use
    ' m_Com01 without checking it for Nothing.
    If (PI_Com01 Is Nothing) Then
      Throw New Exception("CLS_M01_Kazei初期化エラー  PI_Com01がNothingです")
    Else
      m_Com01 = PI_Com01
    End If
  End Sub

  '----------------------------------------------------------------------------------------------------------------
  '　定義体：課税区分マスタヘッダボディー
  '----------------------------------------------------------------------------------------------------------------
  ' 区分の値
  Public Enum enmKouSiji
    ''' <summary>
    ''' Per-record write instruction. WriteFromList reads it on headers, and InsertOneMst and
    ''' UpdateOneMst read it on bodies. Skip is what both Initialize methods set, so a record filled
    ''' by the read methods does nothing on write unless the caller changes the flag.
    ''' </summary>
    Del = -1         '削除
    Skip = 0         '処理しない
    Add = 1          '追加
    Upd = 2          '更新
  End Enum


  ' 課税区分マスタボディ構造体
  Public Structure gtypKazeiBd
    ''' <summary>
    ''' One dated rate row of the body table. SEKOU, together with the header code, selects the row
    ''' in the body UPDATE and DELETE statements, and GetZeirit picks the row by SEKOU.
    ''' </summary>
    Dim DelChk As Boolean     ' 削除チェック
    Dim SEKOU As String     ' 施行日
    Dim ZEIRIT As Integer     ' 税率
    Dim TIHOURT As Integer     '  地方税率
    Dim TRK_YMD As String     ' 登録年月日
    Dim MNT_YMD As String     ' 最終更新年月日
    Dim INPMAN As String     ' 入力者
    Dim CNTER As Integer     ' 更新カウンタ
    ''' <summary>
    ''' InsertOneMst writes only bodies flagged Add. UpdateOneMst first deletes all bodies of the
    ''' code, then re-inserts those flagged Add or Upd, so a body with any other flag is dropped.
    ''' </summary>
    Dim KousinSiji As enmKouSiji    ' 更新時追加、更新、削除等区別

    ''' <summary>
    ''' Resets every field before SetToStructBd fills the structure. CNTER starts at -1 and the flag
    ''' at Skip, so a body built here and not re-flagged is ignored by the write methods.
    ''' </summary>
    Public Sub Initialize()
      DelChk = False
      SEKOU = ""
      ZEIRIT = 0
      TIHOURT = 0
      TRK_YMD = ""
      MNT_YMD = ""
      INPMAN = ""
      CNTER = -1
      KousinSiji = enmKouSiji.Skip
    End Sub
  End Structure

  ' 課税区分マスタヘッダ構造体
  Public Structure gtypKazeiHd
    ''' <summary>
    ''' One header row plus its body rows in Bd. When filled by the read methods, Bd is in SEKOU
    ''' ascending order from the query's ORDER BY.
    ''' </summary>
    Dim KAZEI As String                 ' 課税区分ｺｰﾄﾞ
    Dim ZEIBUN As Integer               ' 税分
    Dim KAZEI_NM As String              ' 課税区分名称
    Dim KAZEI_RM As String              ' 課税区分略名
    Dim HUKBN As FKDef.genmHukbn             ' 2:不課税計算区分(0:通常 1:不課税対象明細含む 2:不課税対象明細のみ))
    Dim ZEIRIT_KBN As FKDef.genmZeiRitKbn        ' 税率区分(0:軽減税率対象 1:10%対象)
    Dim SIYO_KBN As FKDef.genmSiyoKbn            ' 使用区分(0:選択可 1:選択不可)
    ''' <summary>
    ''' Filled from the MIN(SEKOU) subquery in MakeSqlRead, or empty when only headers are read. No
    ''' write statement in this class stores it.
    ''' </summary>
    Dim MinSEKOU As String              ' 最古施行日（ダミー含まず）
    Dim BUGYO_I_ZEIKBN As String        ' 部課長影響税額反映区分(0:低税率 1:標準税率)
    Dim DAIJIN_ZEIKBN As String         ' 代金計算税額区分 
    Dim BIKOU As String                 ' 備考
    Dim TRK_YMD As String               ' 登録年月日
    Dim MNT_YMD As String               ' 更新年月日
    Dim INPMAN As String                ' 入力者
    Dim CNTER As Integer                ' 更新カウンタ
    ''' <summary>
    ''' A reference inside a value type: copying the structure shares the same list until Initialize
    ''' assigns a fresh one. GetMstLst relies on that when it reuses one work variable for several
    ''' headers.
    ''' </summary>
    Dim Bd As List(Of gtypKazeiBd)      ' 課税区分マスタボディ

    ''' <summary>
    ''' WriteFromList uses this to send the header to InsertOneMst, UpdateOneMst or DeleteOneMst.
    ''' Headers flagged Skip are passed over.
    ''' </summary>
    Dim KousinSiji As enmKouSiji        ' 更新時追加、更新、削除等区別

    ''' <summary>
    ''' Needed before Bd is used, since a new structure's Bd is Nothing. SetToStructHd and
    ''' CopyHdStruct call it first, which also discards any bodies the target held. CNTER = -1
    ''' matches the "no counter check" default of Lock_M01_KAZEI_HD.
    ''' </summary>
    Public Sub Initialize()
      KAZEI = ""                        ' 課税区分ｺｰﾄﾞ
      ZEIBUN = 0                        ' 税分
      KAZEI_NM = ""                     ' 課税区分名称
      KAZEI_RM = ""                     ' 課税区分略名
      HUKBN = FKDef.genmHukbn.Common    ' 2:不課税計算区分(0:通常 1:不課税対象明細含む 2:不課税対象明細のみ))
      ZEIRIT_KBN = FKDef.genmZeiRitKbn.Common        ' 税率区分(0:軽減税率対象 1:10%対象)
      SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn            ' 使用区分(0:選択可 1:選択不可)
      MinSEKOU = ""                     ' 最古施行日（ダミー含まず）
      BUGYO_I_ZEIKBN = ""               ' 部課長影響税額反映区分(0:低税率 1:標準税率)
      DAIJIN_ZEIKBN = ""                ' 代金計算税額区分
      BIKOU = ""                        ' 備考
      TRK_YMD = ""                      ' 登録年月日
      MNT_YMD = ""                      ' 更新年月日
      INPMAN = ""                       ' 入力者
      CNTER = -1                        ' 更新カウンタ
      Bd = New List(Of gtypKazeiBd)     ' 課税区分マスタボディ
      Bd.Clear()
      KousinSiji = enmKouSiji.Skip
    End Sub
  End Structure

  '----------------------------------------------------------------------------------------------------------------
  '　１課税区分マスタデータを読み込む
  '　[引数]															
  '		 PI_KazeiCd		：検索する課税区分コード
  '		 PO_Struct		：読み込んだ値の設定先
  ' PI_ZenHyoji   : True:全表示 False:表示のみ
  '		 PO_ErrMsg		：エラー発生時のエラーメッセージの設定先
  '　[戻り値]															
  '		 0					：正常終了
  '		 15					：該当なし
  '		 上記以外の負数等	：異常終了
  '----------------------------------------------------------------------------------------------------------------
  Public Function GetOneMst(PI_KazeiCd As String, ByRef PO_Struct As gtypKazeiHd,
                         PI_ZenHyoji As Boolean, ByRef PO_ErrMsg As String,
                         Optional PI_GetHdOnly As Boolean = False) As Integer

    ' Stays -255 on every failure path. Only success sets 0, and only the Inv result sets 15.
    Dim lst_Status As Integer = -255

    Dim udt_Com01Err As Com01Def.Com01Err
    Dim wstrSql As String
    Dim lds_KaziMst As DataSet = Nothing

    Try

      PO_ErrMsg = ""

      '=============================
      '課税区分マスタの読み込み
      '=============================
      wstrSql = MakeSqlRead(PI_KazeiCd, PI_ZenHyoji, PI_GetHdOnly)
      lds_KaziMst = New DataSet
      ' ExecuteAdapter fills the DataSet. An Inv result is reported as status 15, the header's "no
      ' match" code, and any other non-Ok result is reported as a read failure.
      udt_Com01Err = m_Com01.ExecuteAdapter(wstrSql, lds_KaziMst, "")
      If (udt_Com01Err = Com01Def.Com01Err.Inv) Then
        '追加可
        lst_Status = 15
        Exit Try
      ElseIf (udt_Com01Err <> Com01Def.Com01Err.Ok) Then
        PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
        Exit Try
      End If

      Dim ldt_KaziMst As DataTable = lds_KaziMst.Tables(0)
      Dim ldr_KaziMst As DataRow
      ' With bodies, the query joins header to body, so every row repeats the same header columns
      ' and row 0 alone supplies the header. PI_KazeiCd is expected to be non-empty: with an empty
      ' code MakeSqlRead drops the code filter, and the loop below would gather the bodies of
      ' every code into this one header.
      ldr_KaziMst = ldt_KaziMst.Rows(0)

      SetToStructHd(ldr_KaziMst, PO_Struct)

      If Not PI_GetHdOnly Then
        ' Adds one body per row, in SEKOU ascending order. Example: rows (01, D1) and (01, D2)
        ' give a header built from row 0 and Bd = [D1, D2]. With PI_GetHdOnly True this loop is
        ' skipped and Bd stays empty.
        For lin_Idx As Integer = 0 To ldt_KaziMst.Rows.Count - 1
          ldr_KaziMst = ldt_KaziMst.Rows(lin_Idx)
          SetToStructBd(ldr_KaziMst, PO_Struct)

        Next
      End If

      ldt_KaziMst = Nothing

      lst_Status = 0

    Catch ee As Exception
      ' Frame 0 of a new StackTrace is the current method, so the message ends with the class and
      ' method name. Every catch in the class builds its message the same way.
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    Finally
      Try
        ' Disposal errors are swallowed so they cannot replace the status already decided.
        If Not (lds_KaziMst Is Nothing) Then
          lds_KaziMst.Dispose()
          lds_KaziMst = Nothing
        End If

      Catch ee As Exception

      End Try
    End Try

    Return lst_Status

  End Function

  '----------------------------------------------------------------------------------------------------------------
  '　複数課税区分マスタデータを読み込む
  '　[引数]															
  '		 PO_DataList		：読み込んだ値のの設定先
  '   PI_ZenHyoji   : True:全表示 False:表示のみ
  '		 PO_ErrMsg		：エラー発生時のエラーメッセージの設定先
  '　[戻り値]															
  '		 0					：正常終了
  '		 15					：該当なし
  '		 上記以外の負数等	：異常終了
  '----------------------------------------------------------------------------------------------------------------
  Public Function GetMstLst(ByRef PO_DataList As List(Of gtypKazeiHd),
                            PI_ZenHyoji As Boolean,
                            ByRef PO_ErrMsg As String,
                            Optional PI_GetHdOnly As Boolean = False) As Integer
    Dim lst_Status As Integer = -255

    Dim udt_Com01Err As Com01Def.Com01Err
    Dim wstrSql As String
    Dim lds_KaziMst As DataSet = Nothing
    ' Work variable for the header being assembled. It is appended to PO_DataList each time the
    ' code changes and once more after the loop.
    Dim lst_KaziHdTra As New gtypKazeiHd  '一時退避用

    Try

      PO_ErrMsg = ""

      ' A Nothing list is refused with status -255 and this message. An existing list is cleared,
      ' so earlier contents never mix with the result.
      If (PO_DataList Is Nothing) Then
        PO_ErrMsg = "課税区分マスタを設定するリストがNothingです"
        Exit Try
      End If

      PO_DataList.Clear()

      '課税区分マスタの読み込み
      wstrSql = MakeSqlRead("", PI_ZenHyoji, PI_GetHdOnly)
      lds_KaziMst = New Data.DataSet
      ' Same query as GetOneMst without a code filter, so rows arrive sorted by KAZEI and then
      ' SEKOU. The grouping loop below depends on that order.
      udt_Com01Err = m_Com01.ExecuteAdapter(wstrSql, lds_KaziMst, "")
      If (udt_Com01Err = Com01Def.Com01Err.Inv) Then
        lst_Status = 15
        Exit Try
      ElseIf (udt_Com01Err <> Com01Def.Com01Err.Ok) Then
        PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
        Exit Try
      End If

      Dim ldt_KaziMst As DataTable = lds_KaziMst.Tables(0)
      Dim ldr_KaziMst As DataRow

      ' 読み込んだ課税区分マスタヘッダ、ボディの構造体への設定
      ldr_KaziMst = ldt_KaziMst.Rows(0)
      ' Seeds the work header from row 0, so the first row does not count as a code change.
      SetToStructHd(ldr_KaziMst, lst_KaziHdTra)

      With ldt_KaziMst

        ' Trace for rows (01, D1), (01, D2), (02, D3): rows 0 and 1 add D1 and D2 to header 01;
        ' row 2 differs, so 01 is added to the list and the work variable is refilled as 02 with
        ' D3; after the loop 02 is added.
        For lin_KaziMst As Integer = 0 To ldt_KaziMst.Rows.Count - 1
          ' The row's code is trimmed to match the trimmed KAZEI that SetToStructHd stores. On a
          ' change, Add copies the structure, and SetToStructHd's Initialize then gives the work
          ' variable a new Bd list, so the copy already in PO_DataList keeps its own bodies.
          If CStr(.Rows(lin_KaziMst).Item("KAZEI")).Trim <> lst_KaziHdTra.KAZEI Then
            PO_DataList.Add(lst_KaziHdTra)
            ldr_KaziMst = .Rows(lin_KaziMst)
            SetToStructHd(ldr_KaziMst, lst_KaziHdTra)
          End If

          ' In header-only mode there is no body join, so each row is its own header and each new
          ' code triggers the add above.
          If Not PI_GetHdOnly Then
            ldr_KaziMst = .Rows(lin_KaziMst)
            SetToStructBd(ldr_KaziMst, lst_KaziHdTra)
          End If
        Next

        ' The last header is never followed by a code change, so it is added here. Status 0 always
        ' yields at least one header, because row 0 was read.
        PO_DataList.Add(lst_KaziHdTra)

      End With

      ldt_KaziMst = Nothing
      lst_Status = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    Finally
      Try
        If Not (lds_KaziMst Is Nothing) Then
          lds_KaziMst.Dispose()
          lds_KaziMst = Nothing
        End If

      Catch ee As Exception

      End Try
    End Try

    Return lst_Status
  End Function

  '----------------------------------------------------------------------------------------------------------------
  ' 課税区分、前方一致・読込みSQL文作成
  ' PI_KazeiCd :  "":指定無し
  '              設定時：該当課税区分コードのみ
  ' PI_ZenHyoji   :  True:全表示 False:表示のみ
  ' Return :sql文
  '----------------------------------------------------------------------------------------------------------------
  Private Function MakeSqlRead(PI_KazeiCd As String, PI_ZenHyoji As Boolean,
                          Optional PI_GetHdOnly As Boolean = False) As String

    ' Builds one SELECT for both read methods. With bodies, it inner-joins header to body, so a
    ' header with no body rows returns nothing, and it left-joins a per-code MIN(SEKOU). In
    ' header-only mode the body columns are left out and MinSEKOU becomes an empty literal, so
    ' SetToStructHd can read the same column names either way.
    Dim FTN_RTN As String = ""

    FTN_RTN = ""

    FTN_RTN += "SELECT "

    If Not PI_GetHdOnly Then
      ' Body audit columns are aliased with Bd_ because the header has columns of the same names.
      ' SetToStructBd reads them by these aliases.
      FTN_RTN += " KB.SEKOU, "
      FTN_RTN += " KB.ZEIRIT, "
      FTN_RTN += " KB.TIHOURT, "     '地方税率
      FTN_RTN += " KB.TRK_YMD AS Bd_TRK_YMD, "    ' 登録年月日
      FTN_RTN += " KB.MNT_YMD AS Bd_MNT_YMD, "    ' 最終更新年月日
      FTN_RTN += " KB.INPMAN AS Bd_INPMAN, "     ' 入力者
      FTN_RTN += " KB.CNTER AS Bd_CNTER, "     ' 更新カウンタ
    End If

    FTN_RTN += " KH.KAZEI, "              ' 課税区分ｺｰﾄﾞ
    FTN_RTN += " KH.ZEIBUN, "             ' 税分
    FTN_RTN += " KH.KAZEI_NM, "           ' 課税区分名称
    FTN_RTN += " KH.KAZEI_RM, "           ' 課税区分略名
    FTN_RTN += " KH.HUKBN, "            ' 2:不課税計算区分(0:通常 1:不課税対象明細含む 2:不課税対象明細のみ))
    FTN_RTN += " KH.BUGYO_I_ZEIKBN, "    ' 部課長影響税額反映区分(0:低税率 1:標準税率)
    FTN_RTN += " KH.DAIJIN_ZEIKBN, "     ' 代金計算税額区分
    FTN_RTN += " KH.ZEIRIT_KBN, "         ' 税率区分(0:軽減税率対象 1:10%対象)
    FTN_RTN += " KH.SIYO_KBN, "           ' 使用区分(0:選択可 1:選択不可)
    FTN_RTN += " KH.BIKOU, "              ' 備考
    FTN_RTN += " KH.TRK_YMD, "            ' 登録年月日
    FTN_RTN += " KH.MNT_YMD, "            ' 最終更新年月日
    FTN_RTN += " KH.INPMAN, "             ' 入力者
    FTN_RTN += " KH.CNTER "             ' 更新カウンタ

    If Not PI_GetHdOnly Then
      FTN_RTN += ", bdSum.MinSEKOU "
    Else
      FTN_RTN += ", '' AS MinSEKOU "
    End If

    FTN_RTN += "FROM "
    FTN_RTN += " M01_KAZEI_HD AS KH "
    ' The inner join is added only when bodies are wanted. The body column list above and the
    ' ORDER BY on KB.SEKOU below follow the same flag, so the three must change together.
    If Not PI_GetHdOnly Then
      FTN_RTN += " INNER JOIN M01_KAZEI_BD AS KB ON "
      FTN_RTN += "  (KH.KAZEI = KB.KAZEI) "
    End If

    If Not PI_GetHdOnly Then
      FTN_RTN += "LEFT JOIN (SELECT "
      FTN_RTN += "  KAZEI, "
      FTN_RTN += "  MIN(SEKOU) AS MinSEKOU "
      FTN_RTN += " FROM "
      FTN_RTN += "  M01_KAZEI_BD "
      FTN_RTN += " GROUP BY "
      FTN_RTN += " KAZEI) AS bdSum ON "
      FTN_RTN += "KH.KAZEI = bdSum.KAZEI "
    End If

    FTN_RTN += "WHERE "

    ' The code filter uses the trimmed value with single quotes doubled, and an empty or blank
    ' code adds no filter. The IS NOT NULL condition always follows, so the WHERE clause is never
    ' empty and the optional filter can end in AND.
    If Trim(PI_KazeiCd) <> "" Then
      FTN_RTN += " KH.KAZEI = '" + Replace(Trim(PI_KazeiCd), "'", "''") + "' AND "
    End If

    FTN_RTN += " KH.KAZEI IS NOT NULL "

    ' When PI_ZenHyoji is False, only headers whose SIYO_KBN is '1' are returned.
    If Not PI_ZenHyoji Then
      FTN_RTN += " AND KH.SIYO_KBN = '1' "
    End If

    FTN_RTN += "ORDER BY "
    FTN_RTN += " KH.KAZEI ASC "

    ' Sorting by SEKOU within each code gives Bd its ascending order, and sorting by KAZEI first
    ' keeps each code's rows together for GetMstLst.
    If Not PI_GetHdOnly Then
      FTN_RTN += " , KB.SEKOU ASC "
    End If

    Return FTN_RTN

  End Function

  '------------------------------------------------------------------------------------------------
  '　Read後のヘッダの設定
  '　[引数]
  '		 PI_dr		 		：読み込んだDataRow
  ' PO_Struct     : 値を設定する構造体
  '------------------------------------------------------------------------------------------------
  Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypKazeiHd)

    ' Initialize runs first, so Bd is emptied and any field not taken from the row keeps its
    ' default. A DBNull in any column read here fails the cast, and the caller's catch returns
    ' -255.
    PO_Struct.Initialize()

    PO_Struct.KAZEI = CType(PI_dr.Item("KAZEI"), String).Trim()         ' 課税区分ｺｰﾄﾞ
    PO_Struct.ZEIBUN = CInt(PI_dr.Item("ZEIBUN"))                ' 税分
    PO_Struct.KAZEI_NM = CType(PI_dr.Item("KAZEI_NM"), String).Trim()       '  課税区分名称
    PO_Struct.KAZEI_RM = CType(PI_dr.Item("KAZEI_RM"), String).Trim()       '  課税区分略名
    ' The enum columns are converted with CType into the FKDef enums, so the column must hold a
    ' value convertible to the enum's number.
    PO_Struct.HUKBN = CType(PI_dr.Item("HUKBN"), FKDef.genmHukbn)          '  2:不課税計算区分(0:通常 1:不課税対象明細含む 2:不課税対象明細のみ))
    ' BUGYO_I_ZEIKBN, DAIJIN_ZEIKBN and MinSEKOU are kept untrimmed, while the other text columns
    ' are trimmed.
    PO_Struct.BUGYO_I_ZEIKBN = CType(PI_dr.Item("BUGYO_I_ZEIKBN"), String)              '  部課長影響税額反映区分(0:低税率 1:標準税率)
    PO_Struct.DAIJIN_ZEIKBN = CType(PI_dr.Item("DAIJIN_ZEIKBN"), String)               ' 代金計算税額区分
    PO_Struct.ZEIRIT_KBN = CType(PI_dr.Item("ZEIRIT_KBN"), FKDef.genmZeiRitKbn)             '  税率区分(0:軽減税率対象 1:10%対象)
    PO_Struct.SIYO_KBN = CType(PI_dr.Item("SIYO_KBN"), FKDef.genmSiyoKbn)               '  使用区分(0:選択可 1:選択不可)
    PO_Struct.MinSEKOU = CType(PI_dr.Item("MinSEKOU"), String)               '  最古施行日
    PO_Struct.BIKOU = CType(PI_dr.Item("BIKOU"), String).Trim()          ' 備考
    ' Dates are stored as text in the invariant "yyyy/MM/dd HH:mm:ss" form. The insert statements
    ' write this text back as given when it is non-blank, so the original registration time
    ' survives a body rewrite in UpdateOneMst.
    PO_Struct.TRK_YMD = CDate(PI_dr.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)    ' 登録年月日
    PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) ' 最終更新年月日

    PO_Struct.INPMAN = CType(PI_dr.Item("INPMAN"), String).Trim()              ' 入力者
    PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))               ' 更新カウンタ

  End Sub

  '------------------------------------------------------------------------------------------------
  '　Read後のボディ値の設定
  '　[引数]
  '		 PI_dr		 		：読み込んだDataRow
  ' PO_Struct    :  値を設定する構造体
  '------------------------------------------------------------------------------------------------
  Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypKazeiHd)

    ' Builds a fresh body, flagged Skip by Initialize, and appends it. PO_Struct.Bd must already
    ' exist, which the preceding SetToStructHd call ensures in both read methods.
    Dim wstrStruct As New gtypKazeiBd

    wstrStruct.Initialize()

    wstrStruct.SEKOU = CType(PI_dr.Item("SEKOU"), String).Trim()           ' 施行日
    wstrStruct.ZEIRIT = CInt(PI_dr.Item("ZEIRIT"))             ' 税率
    wstrStruct.TIHOURT = CInt(PI_dr.Item("TIHOURT"))            '  地方税率
    wstrStruct.TRK_YMD = CDate(PI_dr.Item("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) ' 登録年月日
    wstrStruct.MNT_YMD = CDate(PI_dr.Item("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)     ' 最終更新年月日
    wstrStruct.INPMAN = CType(PI_dr.Item("Bd_INPMAN"), String).Trim()            ' 入力者
    wstrStruct.CNTER = CInt(PI_dr.Item("Bd_CNTER"))           ' 更新カウンタ

    PO_Struct.Bd.Add(wstrStruct)

  End Sub
  '------------------------------------------------------------------------------------------------
  '　構造体の中身のコピー
  '　[引数]
  '		 PI_HdStruct1		 		：コピー元構造体
  '		 PO_HdStruct2		 		：コピー先構造体
  '		 PO_ErrMsg	：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0					：正常終了
  '		 負の数等		：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function CopyHdStruct(ByRef PI_HdStruct1 As gtypKazeiHd, ByRef PO_HdStruct2 As gtypKazeiHd, ByRef PO_ErrMsg As String) As Integer

    ' Returns -255 only if an exception occurs, with the message in PO_ErrMsg; otherwise it
    ' returns 0.
    Dim lngRtn As Integer = -255

    Try

      PO_ErrMsg = ""

      ' Initialize gives the target a new Bd list. Adding each body copies the structure, so later
      ' edits to either copy's list or bodies do not reach the other. MinSEKOU is not copied and
      ' stays empty.
      PO_HdStruct2.Initialize()

      PO_HdStruct2.KAZEI = PI_HdStruct1.KAZEI
      PO_HdStruct2.ZEIBUN = PI_HdStruct1.ZEIBUN
      PO_HdStruct2.KAZEI_NM = PI_HdStruct1.KAZEI_NM
      PO_HdStruct2.KAZEI_RM = PI_HdStruct1.KAZEI_RM
      PO_HdStruct2.HUKBN = PI_HdStruct1.HUKBN
      PO_HdStruct2.BUGYO_I_ZEIKBN = PI_HdStruct1.BUGYO_I_ZEIKBN
      PO_HdStruct2.DAIJIN_ZEIKBN = PI_HdStruct1.DAIJIN_ZEIKBN
      PO_HdStruct2.ZEIRIT_KBN = PI_HdStruct1.ZEIRIT_KBN
      PO_HdStruct2.SIYO_KBN = PI_HdStruct1.SIYO_KBN
      PO_HdStruct2.BIKOU = PI_HdStruct1.BIKOU
      PO_HdStruct2.TRK_YMD = PI_HdStruct1.TRK_YMD
      PO_HdStruct2.MNT_YMD = PI_HdStruct1.MNT_YMD
      PO_HdStruct2.INPMAN = PI_HdStruct1.INPMAN
      PO_HdStruct2.CNTER = PI_HdStruct1.CNTER

      ' Bodies keep their order and their KousinSiji flags, so the copy writes the same way the
      ' source would.
      For lint_Idx As Integer = 0 To PI_HdStruct1.Bd.Count - 1
        PO_HdStruct2.Bd.Add(PI_HdStruct1.Bd(lint_Idx))
      Next

      PO_HdStruct2.KousinSiji = PI_HdStruct1.KousinSiji

      lngRtn = 0

    Catch ex As Exception

      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

    End Try

    Return lngRtn

  End Function
  '------------------------------------------------------------------------------------------------
  '　課税区分マスタから対象の課税区分、基準日が該当する税率を取得する
  '　[引数]
  '	   PI_KazeiCd 		：課税区分ｺｰﾄﾞ
  '		 PI_KjnYmd 		：基準年月日  yyyy/mm/dd
  '	 	 PO_Zeirit		：取得した税率の設定先
  '		 PO_ErrMsg		：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0					：取得成功
  '		 15					：該当無し
  '		 上記以外の負数等		：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function GetZeirit(ByRef PI_KazeiCd As String, ByRef PI_KjnYmd As String,
                            ByRef PO_Zeirit As Integer, ByRef PO_ErrMsg As String) As Integer

    Dim lng_Status As Integer = -255

    Dim udt_Com01Err As Com01Def.Com01Err
    Dim wstrSql As String
    Dim lds_KazeiMst As DataSet = Nothing

    Try
      ' Outputs are reset first, so PO_Zeirit is 0 on every failure or no-match return.
      PO_Zeirit = 0
      PO_ErrMsg = ""

      ' These checks compare the raw values, while the SQL below uses the trimmed values.
      If PI_KazeiCd = "" Then
        PO_ErrMsg = "課税区分が指定されていません"
        Exit Try
      End If

      If PI_KjnYmd = "" Then
        PO_ErrMsg = "税率基準日が指定されていません"
        Exit Try
      End If

      '=============================
      '課税区分マスタの読み込み
      '=============================
      wstrSql = ""
      wstrSql += "SELECT "
      wstrSql += " KB.ZEIRIT "
      wstrSql += "FROM "
      wstrSql += " M01_KAZEI_HD AS KH "
      wstrSql += " INNER JOIN M01_KAZEI_BD AS KB ON "
      wstrSql += "  (KH.KAZEI = KB.KAZEI) "
      wstrSql += "WHERE "
      ' Only bodies in force on or before the base date qualify, newest first, so row 0 holds the
      ' rate in effect on that date. Example: with SEKOU D1 at rate 5 and D2 at rate 8, where D1 <
      ' D2, a base date between them gives 5, one on or after D2 gives 8, and one before D1
      ' matches no body.
      wstrSql += " KB.SEKOU <= '" + Replace(Trim(PI_KjnYmd), "'", "''") + "' AND "
      wstrSql += " KH.KAZEI = '" + Replace(Trim(PI_KazeiCd), "'", "''") + "' "
      wstrSql += "ORDER BY "
      wstrSql += " KB.SEKOU DESC "

      lds_KazeiMst = New DataSet
      udt_Com01Err = m_Com01.ExecuteAdapter(wstrSql, lds_KazeiMst, "")
      ' No qualifying body, or an unknown code, reaches here as Inv and is reported as status 15.
      If (udt_Com01Err = Com01Def.Com01Err.Inv) Then
        '追加可
        lng_Status = 15
        Exit Try
      ElseIf (udt_Com01Err <> Com01Def.Com01Err.Ok) Then
        PO_ErrMsg = "課税区分マスタの読み込みに失敗しました。"
        Exit Try
      End If

      ' Only the first row is used. Any older rates returned after it are ignored.
      PO_Zeirit = CInt(lds_KazeiMst.Tables(0).Rows(0).Item("ZEIRIT"))

      lng_Status = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    Finally
      Try
        If Not (lds_KazeiMst Is Nothing) Then
          lds_KazeiMst.Dispose()
          lds_KazeiMst = Nothing
        End If

      Catch ee As Exception

      End Try

    End Try

    Return lng_Status

  End Function

  '------------------------------------------------------------------------------------------------
  '　複数のリストに対して書き込み
  '　[引数]
  '		 PI_HdList     ： 書込む課税マスタのリスト
  ' PI_CanCommit  : True:コミットあり False:コミット無し
  '		 PO_ErrMsg		：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0					：正常終了
  '		 負の数等		：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function WriteFromList(ByRef PI_HdList As List(Of gtypKazeiHd),
                                PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

    ' The function name is the result variable. It stays -255 unless a branch below sets it.
    WriteFromList = -255

    Dim lngStatus As Integer
    Dim lcl_blnBegin As Boolean = False

    Try

      PO_ErrMsg = ""

      ' A Nothing or empty list counts as success, with no database work and no transaction.
      If PI_HdList Is Nothing Then
        WriteFromList = 0
        Exit Try
      End If

      If PI_HdList.Count = 0 Then
        WriteFromList = 0
        Exit Try
      End If

      ' One transaction spans the whole list. Each per-header call below gets False, so it opens
      ' no transaction of its own, and any failure leaves the open transaction to the rollback in
      ' Finally.
      If PI_CanCommit Then
        If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Try
        End If
        lcl_blnBegin = True
      End If

      For lint_Idx As Integer = 0 To PI_HdList.Count - 1
        ' Headers flagged Skip match no Case and are left untouched.
        Select Case PI_HdList.Item(lint_Idx).KousinSiji
          Case CLS_M01_Kazei.enmKouSiji.Add
            '追加の場合
            lngStatus = InsertOneMst(PI_HdList.Item(lint_Idx), False, PO_ErrMsg)
            If lngStatus <> 0 Then
              Exit Try
            End If
          Case CLS_M01_Kazei.enmKouSiji.Upd
            '更新の場合
            lngStatus = UpdateOneMst(PI_HdList.Item(lint_Idx), False, PO_ErrMsg)
            ' -100 (counter mismatch) and -150 (row already deleted) are passed through, so the
            ' caller can tell a concurrent change apart. Any other failure returns -255 with the
            ' message from the failing call.
            If (lngStatus = -100) Or (lngStatus = -150) Then
              WriteFromList = lngStatus
              Exit Try
            ElseIf lngStatus <> 0 Then
              Exit Try
            End If
          Case CLS_M01_Kazei.enmKouSiji.Del
            '削除の場合
            lngStatus = DeleteOneMst(PI_HdList.Item(lint_Idx).KAZEI, False, PO_ErrMsg, PI_HdList.Item(lint_Idx).CNTER)
            If (lngStatus = -100) Or (lngStatus = -150) Then
              WriteFromList = lngStatus
              Exit Try
            ElseIf lngStatus <> 0 Then
              Exit Try
            End If
        End Select

      Next

      ' Clearing the flag after Commit is what stops Finally from rolling back.
      If PI_CanCommit Then
        m_Com01.Commit()
        lcl_blnBegin = False
      End If

      WriteFromList = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    Finally
      ' Runs on every exit. After an Exit Try or an exception the flag is still True, so the open
      ' transaction is rolled back.
      If PI_CanCommit Then
        If lcl_blnBegin Then
          m_Com01.RollBack()
          lcl_blnBegin = False
        End If
      End If
    End Try

  End Function

  '------------------------------------------------------------------------------------------------
  '　１行追加処理
  '　[引数]
  '	   PI_HdStruct 		：１行データ
  '		 PI_CanCommit : True:コミットあり、False:コミットなし
  '		 PO_ErrMsg	：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0					：正常終了
  '		 負の数等		：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function InsertOneMst(ByRef PI_HdStruct As gtypKazeiHd,
                               PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

    Dim lngStatus As Integer

    Dim lcl_blnBegin As Boolean = False
    InsertOneMst = -255

    Try

      PO_ErrMsg = ""

      If PI_CanCommit Then
        If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Try
        End If
        lcl_blnBegin = True
      End If

      ' The header goes in first, then the bodies. Only bodies flagged Add are inserted, so bodies
      ' of a new header flagged Skip, Upd or Del are not stored.
      lngStatus = Insert_M01_KAZEI_HD(PI_HdStruct, PO_ErrMsg)
      If lngStatus <> 0 Then
        Exit Try
      End If

      For lint_Idx As Integer = 0 To PI_HdStruct.Bd.Count - 1
        Select Case PI_HdStruct.Bd(lint_Idx).KousinSiji
          Case enmKouSiji.Add
            lngStatus = Insert_M01_KAZEI_BD(PI_HdStruct.KAZEI, PI_HdStruct.Bd(lint_Idx), PO_ErrMsg)
            If lngStatus <> 0 Then
              Exit Try
            End If
        End Select
      Next

      If PI_CanCommit Then
        m_Com01.Commit()
        lcl_blnBegin = False
      End If

      InsertOneMst = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    Finally
      If PI_CanCommit Then
        If lcl_blnBegin Then
          m_Com01.RollBack()
          lcl_blnBegin = False
        End If
      End If
    End Try

  End Function

  '------------------------------------------------------------------------------------------------
  '　１行更新処理
  '　[引数]
  '	   PI_HdStruct 		：１行データ
  '		 PI_CanCommit : True:コミットあり、False:コミットなし
  '		 PO_ErrMsg	：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0					：正常終了
  '		 負の数等		：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function UpdateOneMst(ByRef PI_HdStruct As gtypKazeiHd,
                               PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

    Dim lngStatus As Integer
    Dim lcl_blnBegin As Boolean = False
    UpdateOneMst = -255

    Try

      PO_ErrMsg = ""

      If PI_CanCommit Then
        If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Try
        End If
        lcl_blnBegin = True
      End If

      ' The header row is update-locked and its CNTER compared with the one read earlier.
      ' Update_M01_KAZEI_HD then raises CNTER by one, so a second writer holding the old value
      ' gets -100. Example: two users read CNTER 3; the first update makes it 4, and the second
      ' user's lock sees 4 ≠ 3 and stops.
      lngStatus = Lock_M01_KAZEI_HD(PI_HdStruct.KAZEI, PO_ErrMsg, PI_HdStruct.CNTER)
      If lngStatus = -100 Or lngStatus = -150 Then
        UpdateOneMst = lngStatus
        Exit Try
      ElseIf lngStatus <> 0 Then
        Exit Try
      End If

      lngStatus = Update_M01_KAZEI_HD(PI_HdStruct, PO_ErrMsg)
      If lngStatus <> 0 Then
        Exit Try
      End If

      'ボディ更新は一度Deleteして改めてInsertする
      '(施行日が主キーのため)
      lngStatus = Delete_M01_KAZEI_BD(PI_HdStruct.KAZEI, PO_ErrMsg)
      If lngStatus <> 0 Then
        Exit Try
      End If

      ' Bodies flagged Add or Upd are re-inserted with CNTER 0. Every other body, including
      ' unchanged ones still flagged Skip as the read methods leave them, is not re-inserted, so
      ' it disappears from the table.
      For lint_Idx As Integer = 0 To PI_HdStruct.Bd.Count - 1
        Select Case PI_HdStruct.Bd.Item(lint_Idx).KousinSiji
          Case enmKouSiji.Add, enmKouSiji.Upd
            lngStatus = Insert_M01_KAZEI_BD(PI_HdStruct.KAZEI, PI_HdStruct.Bd(lint_Idx), PO_ErrMsg)
            If lngStatus <> 0 Then
              Exit Try
            End If
        End Select
      Next

      If PI_CanCommit Then
        m_Com01.Commit()
        lcl_blnBegin = False
      End If

      UpdateOneMst = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    Finally
      If PI_CanCommit Then
        If lcl_blnBegin Then
          m_Com01.RollBack()
          lcl_blnBegin = False
        End If
      End If
    End Try

  End Function

  '------------------------------------------------------------------------------------------------
  '　１行削除処理
  '　[引数]
  '		 PI_KazeiCd 		：削除する行の課税区分ｺｰﾄﾞ
  '   PI_OldCnter : 更新前に読込んだカウンタをセット
  '	 PI_CanCommit		：コミット有りで更新処理を行う場合、True
  '	 PO_ErrMsg		：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0					：正常終了
  '		 負の数等		：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function DeleteOneMst(ByRef PI_KazeiCd As String, PI_CanCommit As Boolean,
                               ByRef PO_ErrMsg As String, Optional PI_OldCnter As Integer = -1) As Integer

    Dim lngStatus As Integer
    Dim lcl_blnBegin As Boolean = False
    DeleteOneMst = -255

    Try

      PO_ErrMsg = ""

      ' The usage check runs before the transaction and the lock. A failure here returns -255,
      ' and "in use" -105, with the message from FncDeleteCheck.
      lngStatus = FncDeleteCheck(PI_KazeiCd, PO_ErrMsg)
      If lngStatus < 0 Then
        Exit Try
      ElseIf lngStatus = 15 Then
        DeleteOneMst = -105
        Exit Try
      End If

      If PI_CanCommit Then
        If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Try
        End If
        lcl_blnBegin = True
      End If

      ' PI_OldCnter defaults to -1. That skips the counter comparison, but the header is still
      ' locked, and -150 is still returned if the header is gone.
      lngStatus = Lock_M01_KAZEI_HD(PI_KazeiCd, PO_ErrMsg, PI_OldCnter)
      If lngStatus = -100 Or lngStatus = -150 Then
        DeleteOneMst = lngStatus
        Exit Try
      ElseIf lngStatus <> 0 Then
        Exit Try
      End If

      ' The header is deleted before its bodies. When PI_CanCommit is True both deletes share one
      ' transaction, so a body failure also rolls back the header delete.
      lngStatus = Delete_M01_KAZEI_HD(PI_KazeiCd, PO_ErrMsg)
      If lngStatus <> 0 Then
        Exit Try
      End If

      lngStatus = Delete_M01_KAZEI_BD(PI_KazeiCd, PO_ErrMsg)
      If lngStatus <> 0 Then
        Exit Try
      End If

      If PI_CanCommit Then
        m_Com01.Commit()
        lcl_blnBegin = False
      End If

      DeleteOneMst = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    Finally
      If PI_CanCommit Then
        If lcl_blnBegin Then
          m_Com01.RollBack()
          lcl_blnBegin = False
        End If
      End If
    End Try

  End Function

  '================================================================================================
  'Begin SQL Access
  '================================================================================================

  '------------------------------------------------------------------------------------------------
  '　１行の課税区分ロック処理
  '　[引数]
  '		 PI_KazeiCd		：読込む課税区分コード
  '	 PO_ErrMsg		：エラー発生時のエラーメッセージの設定先
  '   PI_OldCnter       : 更新前に読込んだカウンタ
  '	[戻り値]													
  '		 0						：正常終了
  '		 負の数等				：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function Lock_M01_KAZEI_HD(PI_KazeiCd As String,
                                 ByRef PO_ErrMsg As String, Optional PI_OldCnter As Integer = -1) As Integer

    Dim lngStatus As Integer = -255

    Dim udt_Com01Err As Com01Def.Com01Err
    Dim wstrSql As String
    Dim lds_KazeiHd As DataSet = Nothing

    Try

      PO_ErrMsg = ""

      wstrSql = ""
      ' WITH (UPDLOCK) is a SQL Server hint. The lock lasts until the surrounding transaction
      ' ends, so it holds the row only when this runs inside one.
      wstrSql += "SELECT CNTER FROM M01_KAZEI_HD WITH (UPDLOCK) "
      wstrSql += "WHERE "
      wstrSql += " KAZEI = '" + Replace(PI_KazeiCd, "'", "''") + "' "

      lds_KazeiHd = New Data.DataSet
      udt_Com01Err = m_Com01.ExecuteAdapter(wstrSql, lds_KazeiHd, "")
      Select Case udt_Com01Err
        ' A lock conflict keeps the result at -255, with a message naming the code.
        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_KazeiCd & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok
          ' -1 means the caller has no counter to compare. Otherwise the current CNTER must equal
          ' the value read earlier, or the result is -100.
          If (PI_OldCnter <> -1) Then
            If CInt(lds_KazeiHd.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
              lngStatus = -100
              PO_ErrMsg = "対象の課税区分マスタに対して他端末もしくは自端末から更新処理が行われています。"
              PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_KazeiCd & "])"
              Exit Try
            End If

          End If
        ' No header row for the code gives -150.
        Case Com01Def.Com01Err.Inv
          lngStatus = -150
          PO_ErrMsg = "対象の課税区分マスタは他端末もしくは自端末により削除されています。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_KazeiCd & "])"
          Exit Try
        Case Else
          PO_ErrMsg = "対象の課税区分マスタのロックに失敗しました。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_KazeiCd & "])"
          Exit Try
      End Select

      lngStatus = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    Finally
      Try
        If Not (lds_KazeiHd Is Nothing) Then
          lds_KazeiHd.Dispose()
          lds_KazeiHd = Nothing
        End If

      Catch ee As Exception

      End Try
    End Try

    Lock_M01_KAZEI_HD = lngStatus

  End Function

  '------------------------------------------------------------------------------------------------
  '　課税区分登録処理
  '　[引数]
  '		 PI_HdStruct	：登録する課税区分ヘッダの値を持つ構造体
  '		 PO_ErrMsg	：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0				 ：正常終了
  '		 負の数等    ：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function Insert_M01_KAZEI_HD(ByRef PI_HdStruct As gtypKazeiHd, ByRef PO_ErrMsg As String) As Integer

    Dim lng_Status As Integer = -255

    Try

      '----------------
      'sql文設定
      '----------------
      PO_ErrMsg = ""

      Dim udt_Com01Err As Com01Def.Com01Err
      Dim wstrSql As String
      Dim lngCntRtn As Integer

      wstrSql = ""
      wstrSql += "INSERT INTO M01_KAZEI_HD ("
      wstrSql += " KAZEI, "
      wstrSql += " ZEIBUN, "
      wstrSql += " KAZEI_NM, "
      wstrSql += " KAZEI_RM, "
      wstrSql += " HUKBN, "
      wstrSql += " BUGYO_I_ZEIKBN, "
      wstrSql += " DAIJIN_ZEIKBN, "
      wstrSql += " ZEIRIT_KBN, "
      wstrSql += " SIYO_KBN, "
      wstrSql += " BIKOU, "
      wstrSql += " TRK_YMD, "
      wstrSql += " MNT_YMD, "
      wstrSql += " INPMAN, "
      wstrSql += " CNTER "
      wstrSql += ") VALUES ("
      ' KAZEI is written as held, without trimming here. Name, remark and the two tax-class text
      ' fields go through Com06.Com06_ForSql, while the code, dates and INPMAN go through Replace,
      ' which doubles single quotes. Numeric and enum fields are written unquoted.
      wstrSql += " '" & Replace(PI_HdStruct.KAZEI, "'", "''") & "', "
      wstrSql += " " & PI_HdStruct.ZEIBUN & ", "
      wstrSql += " '" & Com06.Com06_ForSql(PI_HdStruct.KAZEI_NM, False) & "', "
      wstrSql += " '" & Com06.Com06_ForSql(PI_HdStruct.KAZEI_RM, False) & "', "
      wstrSql += " " & PI_HdStruct.HUKBN & ", "
      wstrSql += " '" & Com06.Com06_ForSql(PI_HdStruct.BUGYO_I_ZEIKBN, False) & "', "
      wstrSql += " '" & Com06.Com06_ForSql(PI_HdStruct.DAIJIN_ZEIKBN, False) & "', "
      wstrSql += " " & PI_HdStruct.ZEIRIT_KBN & ", "
      wstrSql += " " & PI_HdStruct.SIYO_KBN & ", "
      wstrSql += " '" & Com06.Com06_ForSql(PI_HdStruct.BIKOU, False) & "', "

      ' A blank timestamp falls back to the server time from FK01.gcnnMain.GetSvrTime, so a new
      ' header gets both dates even when the structure carries none.
      If Trim(PI_HdStruct.TRK_YMD) <> "" Then
        wstrSql += " '" & Replace(PI_HdStruct.TRK_YMD, "'", "''") & "', "
      Else
        wstrSql += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
      End If

      If Trim(PI_HdStruct.MNT_YMD) <> "" Then
        wstrSql += " '" & Replace(PI_HdStruct.MNT_YMD, "'", "''") & "', "
      Else
        wstrSql += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
      End If

      wstrSql += " '" & Replace(PI_HdStruct.INPMAN, "'", "''") & "', "
      ' CNTER always starts at 0 on insert, and the update statements raise it from there.
      wstrSql += " 0 "
      wstrSql += ") "

      '-----------------------------------
      '　課税区分　追加処理
      '------------------------------------
      udt_Com01Err = m_Com01.RunSql(wstrSql, lngCntRtn)

      ' A duplicate key (PrKeyErr) or a lock conflict keeps the result at -255, with a message
      ' naming the code.
      Select Case udt_Com01Err
        Case Com01Def.Com01Err.PrKeyErr
          PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_HdStruct.KAZEI & "])"
          Exit Try
        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_HdStruct.KAZEI & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok

        Case Else
          PO_ErrMsg = "課税区分マスタヘッダの追加に失敗しました。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_HdStruct.KAZEI & "])"
          Exit Try
      End Select

      lng_Status = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    End Try

    Insert_M01_KAZEI_HD = lng_Status

  End Function

  '------------------------------------------------------------------------------------------------
  '　１行の課税区分更新処理
  '　[引数]
  '		 PI_HdStruct	：登録する課税区分ヘッダの値を持つ構造体
  '	 PO_ErrMsg		：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0				 ：正常終了
  '		 負の数等     ：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function Update_M01_KAZEI_HD(ByRef PI_HdStruct As gtypKazeiHd, ByRef PO_ErrMsg As String) As Integer

    Dim lng_Status As Integer = -255
    Try

      PO_ErrMsg = ""

      Dim udt_Com01Err As Com01Def.Com01Err
      Dim wstrSql As String
      Dim lngCntRtn As Integer

      wstrSql = ""
      ' KAZEI only selects the row, and TRK_YMD is not changed.
      wstrSql += "UPDATE M01_KAZEI_HD SET "
      wstrSql += " ZEIBUN = " & PI_HdStruct.ZEIBUN & ", "
      wstrSql += " KAZEI_NM = '" & Com06.Com06_ForSql(PI_HdStruct.KAZEI_NM, False) & "', "
      wstrSql += " KAZEI_RM = '" & Com06.Com06_ForSql(PI_HdStruct.KAZEI_RM, False) & "', "
      wstrSql += " HUKBN = " & PI_HdStruct.HUKBN & ", "
      wstrSql += " BUGYO_I_ZEIKBN = '" & Com06.Com06_ForSql(PI_HdStruct.BUGYO_I_ZEIKBN, False) & "', "
      wstrSql += " DAIJIN_ZEIKBN = '" & Com06.Com06_ForSql(PI_HdStruct.DAIJIN_ZEIKBN, False) & "', "
      wstrSql += " ZEIRIT_KBN = " & PI_HdStruct.ZEIRIT_KBN & ", "
      wstrSql += " SIYO_KBN = " & PI_HdStruct.SIYO_KBN & ", "
      wstrSql += " BIKOU = '" & Com06.Com06_ForSql(PI_HdStruct.BIKOU, False) & "', "

      If Trim(PI_HdStruct.MNT_YMD) <> "" Then
        wstrSql += " MNT_YMD = '" & Replace(PI_HdStruct.MNT_YMD, "'", "''") & "', "
      Else
        wstrSql += " MNT_YMD =  '" & FK01.gcnnMain.GetSvrTime(False) & "',"
      End If
      wstrSql += " INPMAN = '" & Replace(PI_HdStruct.INPMAN, "'", "''") & "', "

      ' CNTER is raised in the database itself rather than taken from the structure. After a
      ' successful update, the caller's CNTER is one behind the stored value.
      wstrSql += " CNTER = (CNTER + 1) "
      wstrSql += "WHERE "
      wstrSql += " KAZEI = '" & Replace(PI_HdStruct.KAZEI, "'", "''") & "' "

      '----------------
      '　課税更新処理
      '---------------
      udt_Com01Err = m_Com01.RunSql(wstrSql, lngCntRtn)

      Select Case udt_Com01Err
        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_HdStruct.KAZEI & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok
          ' Zero affected rows is a failure here. Delete_M01_KAZEI_HD, by contrast, does not check
          ' the affected count.
          If lngCntRtn = 0 Then
            PO_ErrMsg = "更新データがありませんでした。"
            PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_HdStruct.KAZEI & "])"
            Exit Try
          End If
        Case Else
          PO_ErrMsg = "課税区分マスタヘッダの更新に失敗しました。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_HdStruct.KAZEI & "])"
          Exit Try
      End Select

      lng_Status = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    End Try

    Update_M01_KAZEI_HD = lng_Status

  End Function

  '------------------------------------------------------------------------------------------------
  '　１行の課税区分削除処理
  '　[引数]
  '		 PI_KazeiCd		：削除する行の課税区分ｺｰﾄﾞ
  '		 PO_ErrMsg		：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0						：正常終了
  '		 負の数等			：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function Delete_M01_KAZEI_HD(ByVal PI_KazeiCd As String, ByRef PO_ErrMsg As String) As Integer

    Dim lng_Status As Integer = -255
    Try

      PO_ErrMsg = ""

      Dim udt_Com01Err As Com01Def.Com01Err
      Dim wstrSql As String
      Dim lngCntRtn As Integer

      wstrSql = ""
      wstrSql += "DELETE FROM M01_KAZEI_HD "
      wstrSql += "WHERE "
      wstrSql += " KAZEI = '" & Replace(PI_KazeiCd, "'", "''") & "' "

      '----------------
      '　課税区分削除処理
      '----------------
      udt_Com01Err = m_Com01.RunSql(wstrSql, lngCntRtn)

      ' Only the statement's status is checked, so a code that matches no row still returns 0.
      Select Case udt_Com01Err
        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_KazeiCd & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok

        Case Else
          PO_ErrMsg = "課税区分マスタヘッダの更新に失敗しました。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタヘッダ　課税区分[" & PI_KazeiCd & "])"
          Exit Try
      End Select

      lng_Status = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    End Try

    Delete_M01_KAZEI_HD = lng_Status

  End Function

  '------------------------------------------------------------------------------------------------
  '　課税区分ボディ登録処理
  '　[引数]
  ' PI_KazeiCd      ：課税区分コード
  '		 PI_BdStruct	：登録する課税区分ボディの値を持つ構造体
  '		 PO_ErrMsg	：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0				 ：正常終了
  '		 負の数等    ：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function Insert_M01_KAZEI_BD(ByVal PI_KazeiCd As String, ByRef PI_BdStruct As gtypKazeiBd, ByRef PO_ErrMsg As String) As Integer

    Dim lng_Status As Integer = -255
    Try

      PO_ErrMsg = ""

      Dim udt_Com01Err As Com01Def.Com01Err
      Dim wstrSql As String
      Dim lngCntRtn As Integer

      wstrSql = ""
      wstrSql += "INSERT INTO M01_KAZEI_BD ("
      wstrSql += " KAZEI, "
      wstrSql += " SEKOU, "
      wstrSql += " ZEIRIT, "
      wstrSql += " TIHOURT, "
      wstrSql += " TRK_YMD, "
      wstrSql += " MNT_YMD, "
      wstrSql += " INPMAN, "
      wstrSql += " CNTER "
      wstrSql += ") VALUES ("
      ' The body gets the header's code from the parameter, since the body structure has no code
      ' field. CNTER starts at 0, and empty dates fall back to server time as in
      ' Insert_M01_KAZEI_HD.
      wstrSql += " '" & Replace(PI_KazeiCd, "'", "''") & "', "
      wstrSql += " '" & Replace(PI_BdStruct.SEKOU, "'", "''") & "', "
      wstrSql += " " & PI_BdStruct.ZEIRIT & ", "
      wstrSql += " " & PI_BdStruct.TIHOURT & ", "

      If Trim(PI_BdStruct.TRK_YMD) <> "" Then
        wstrSql += " '" & Replace(PI_BdStruct.TRK_YMD, "'", "''") & "', "
      Else
        wstrSql += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
      End If

      If Trim(PI_BdStruct.MNT_YMD) <> "" Then
        wstrSql += " '" & Replace(PI_BdStruct.MNT_YMD, "'", "''") & "', "
      Else
        wstrSql += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
      End If

      wstrSql += " '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', "
      wstrSql += " 0 "
      wstrSql += ") "

      '-----------------------------------
      '　課税区分ボディ追加処理
      '------------------------------------
      udt_Com01Err = m_Com01.RunSql(wstrSql, lngCntRtn)

      ' PrKeyErr is reported with both the code and SEKOU. In InsertOneMst and UpdateOneMst, any
      ' failure here stops the body loop and returns -255.
      Select Case udt_Com01Err
        Case Com01Def.Com01Err.PrKeyErr
          PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタボディ　課税区分[" & PI_KazeiCd & "]　施行日[" & PI_BdStruct.SEKOU & "])"
          Exit Try
        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタボディ　課税区分[" & PI_KazeiCd & "]　施行日[" & PI_BdStruct.SEKOU & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok

        Case Else
          PO_ErrMsg = "課税区分マスタボディの追加に失敗しました。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタボディ　課税区分[" & PI_KazeiCd & "]　施行日[" & PI_BdStruct.SEKOU & "])"
          Exit Try
      End Select

      lng_Status = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    End Try

    Insert_M01_KAZEI_BD = lng_Status

  End Function

  '------------------------------------------------------------------------------------------------
  '　課税区分マスタボディ更新処理
  '　[引数]
  '		 PI_KazeiCd			 	：更新する課税区分コード
  ' PI_BdStruct   : 更新する課税区分の値を持つ構造体
  '	 PO_ErrMsg		：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0						：正常終了
  '		 負の数等			：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function Update_M01_KAZEI_BD(ByVal PI_KazeiCd As String, ByRef PI_BdStruct As gtypKazeiBd, ByRef PO_ErrMsg As String) As Integer

    Dim lng_Status As Integer = -255
    Try

      PO_ErrMsg = ""

      Dim udt_Com01Err As Com01Def.Com01Err
      Dim wstrSql As String
      Dim lngCntRtn As Integer

      wstrSql = ""
      ' Changes the rates and audit fields of one body found by SEKOU and code, and raises its
      ' CNTER. SEKOU is used only to find the row and is not itself updated.
      wstrSql += "UPDATE M01_KAZEI_BD SET "
      wstrSql += " ZEIRIT = " & PI_BdStruct.ZEIRIT & ", "
      wstrSql += " TIHOURT = " & PI_BdStruct.TIHOURT & ", "

      If Trim(PI_BdStruct.MNT_YMD) <> "" Then
        wstrSql += " MNT_YMD = '" & Replace(PI_BdStruct.MNT_YMD, "'", "''") & "', "
      Else
        wstrSql += " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
      End If
      wstrSql += " INPMAN = '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', "

      wstrSql += " CNTER = (CNTER + 1) "
      wstrSql += "WHERE "
      wstrSql += " SEKOU = '" & Replace(PI_BdStruct.SEKOU, "'", "''") & "' AND "
      wstrSql += " KAZEI = '" & Replace(PI_KazeiCd, "'", "''") & "' "

      '----------------
      '　課税区分更新処理
      '---------------
      udt_Com01Err = m_Com01.RunSql(wstrSql, lngCntRtn)

      Select Case udt_Com01Err
        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタボディ　課税区分[" & PI_KazeiCd & "]　施行日[" & PI_BdStruct.SEKOU & "])"
          Exit Try
        Case Com01Def.Com01Err.Ok
          ' No body with this code and SEKOU counts as a failure, with the result left at -255.
          If lngCntRtn = 0 Then
            PO_ErrMsg = "更新データがありませんでした。"
            PO_ErrMsg += vbCrLf & "(課税区分マスタボディ　課税区分[" & PI_KazeiCd & "]　施行日[" & PI_BdStruct.SEKOU & "])"
            Exit Try
          End If
        Case Else
          PO_ErrMsg = "課税区分マスタボディの更新に失敗しました。"
          PO_ErrMsg += vbCrLf & "(課税区分マスタボディ　課税区分[" & PI_KazeiCd & "]　施行日[" & PI_BdStruct.SEKOU & "])"
          Exit Try
      End Select

      lng_Status = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    End Try

    Update_M01_KAZEI_BD = lng_Status

  End Function

  '------------------------------------------------------------------------------------------------
  '　課税区分ボディ削除処理
  '　[引数]
  '		 PI_KazeiCd	：削除する行の課税区分ｺｰﾄﾞ
  ' PI_Sekou     :　施行日（"":指定なし）
  '		 PO_ErrMsg		：エラー発生時のエラーメッセージの設定先
  '	[戻り値]													
  '		 0					：正常終了
  '		 負の数等		：異常終了
  '------------------------------------------------------------------------------------------------
  Public Function Delete_M01_KAZEI_BD(ByVal PI_KazeiCd As String, ByRef PO_ErrMsg As String, Optional PI_Sekou As String = "") As Integer

    Dim lng_Status As Integer = -255
    Try

      PO_ErrMsg = ""

      Dim udt_Com01Err As Com01Def.Com01Err
      Dim wstrSql As String
      Dim lngCntRtn As Integer

      wstrSql = ""
      wstrSql += "DELETE FROM M01_KAZEI_BD "
      wstrSql += "WHERE "
      ' An empty PI_Sekou drops the SEKOU condition and deletes every body of the code, as
      ' UpdateOneMst and DeleteOneMst use it. A code with no bodies still returns 0.
      If Not (PI_Sekou = "") Then
        wstrSql += " SEKOU = '" & Replace(PI_Sekou, "'", "''") & "' AND "
      End If
      wstrSql += " KAZEI = '" & Replace(PI_KazeiCd, "'", "''") & "' "

      '----------------
      '　課税区分削除処理
      '----------------
      udt_Com01Err = m_Com01.RunSql(wstrSql, lngCntRtn)

      Select Case udt_Com01Err
        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
          If Not (PI_Sekou = "") Then
            PO_ErrMsg += vbCrLf & "(課税区分マスタボディ　課税区分[" & PI_KazeiCd & "]　施行日[" & PI_Sekou & "])"
          Else
            PO_ErrMsg += vbCrLf & "(課税区分マスタボディ　課税区分[" & PI_KazeiCd & "])"
          End If
          Exit Try
        Case Com01Def.Com01Err.Ok

        Case Else
          PO_ErrMsg = "課税区分マスタボディの更新に失敗しました。"
          If Not (PI_Sekou = "") Then
            PO_ErrMsg += vbCrLf & "(課税区分マスタボディ　課税区分[" & PI_KazeiCd & "]　施行日[" & PI_Sekou & "])"
          Else
            PO_ErrMsg += vbCrLf & "(課税区分マスタボディ　課税区分[" & PI_KazeiCd & "])"
          End If
          Exit Try
      End Select

      lng_Status = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    End Try

    Delete_M01_KAZEI_BD = lng_Status

  End Function

  '-------------------------------------------------------------------------------
  '機能：選択した課税区分が他で使用されている場合、エラーメッセージを返す
  '引数：
  '  PI_DelCd   ：課税区分ｺｰﾄﾞ
  '  PO_ErrMsg     ：エラー時のエラーメッセージの設定先
  '戻値：
  ' 0        ：正常終了
  ' 15       ：他で使用されている
  '         負の数等	：異常終了
  '-------------------------------------------------------------------------------
  Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer

    Dim udt_Com01Err As Com01Def.Com01Err

    Dim lds_KaziMst As DataSet = Nothing
    Dim strSql As String = ""
    Dim strCodeColumn As String = ""
    Dim strTableName As String = ""
    Dim strErrTblName As String = ""

    Dim int_I As Integer

    ' The function name is the result variable. Every failure path leaves it at -255.
    FncDeleteCheck = -255

    Try

      PO_ErrMsg = ""

      strTableName = ""
      strErrTblName = ""

      ' Each pass sets one table, column and display name, then asks whether any row of that table
      ' for the current company holds the code. The check stops at the first table that uses it.
      For int_I = 0 To 7
        Select Case int_I
          Case 0
            strCodeColumn = "KAZEI_URICD"
            strTableName = "M52_HIN"
            strErrTblName = "商品登録の課税区分売上"
          Case 1
            strCodeColumn = "KAZEI_SIRCD"
            strTableName = "M52_HIN"
            strErrTblName = "商品登録の課税区分仕入"
          Case 2
            strCodeColumn = "KAZEI_CD"
            strTableName = "D07_JYU_BD"
            strErrTblName = "受注データ"
          Case 3
            strCodeColumn = "KAZEI_CD"
            strTableName = "D12_URI_BD"
            strErrTblName = "売上データ"
          Case 4
            strCodeColumn = "KAZEI_CD"
            strTableName = "D22_HTU_BD"
            strErrTblName = "発注データ"
          Case 5
            strCodeColumn = "KAZEI_CD"
            strTableName = "D32_SIR_BD"
            strErrTblName = "仕入データ"
          Case 6
            strCodeColumn = "KAZEI_CD"
            strTableName = "D72_NYUKN_BD"
            strErrTblName = "入金データ"
          Case 7
            strCodeColumn = "KAZEI_CD"
            strTableName = "D82_SHA_BD"
            strErrTblName = "支払データ"
          Case Else
            Exit For
        End Select

        '項目設定
        strSql = ""
        strSql = "SELECT " & strCodeColumn
        strSql += " FROM " & strTableName
        strSql += " WHERE " & strCodeColumn & " = '" & Replace(PI_DelCd, "'", "''") & "' "
        ' Restricts the usage check to the company code in FK01.gstrKaiCd, so rows of other
        ' companies do not block the delete.
        strSql += " AND KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

        lds_KaziMst = New Data.DataSet
        udt_Com01Err = m_Com01.ExecuteAdapter(strSql, lds_KaziMst, "")
        ' Ok means at least one referencing row was found and Inv means none. The check stops with
        ' 15 at the first table that uses the code.
        If udt_Com01Err = Com01Def.Com01Err.Ok Then
          PO_ErrMsg = "この課税区分は" & strErrTblName & "で使用されているため削除できません(課税区分コード[" & PI_DelCd & "])"
          FncDeleteCheck = 15
          Exit Try
        ElseIf udt_Com01Err <> Com01Def.Com01Err.Inv Then
          PO_ErrMsg = strErrTblName & "での使用チェックに失敗しました(課税区分コード[" & PI_DelCd & "])"
          Exit Try
        End If

        lds_KaziMst.Dispose()
      Next int_I

      ' 運用マスタ使用チェック
      For lint_Idx As Integer = 0 To 1

        ' Second stage: the code must also not be set as the default sales or purchase code in
        ' C15_UNYO, looked up by fixed key and by value.
        Dim strUnyoKey As String
        Dim strEmessage As String

        Select Case lint_Idx
          Case 0
            strUnyoKey = "KAZEI_URI_CD"
            strEmessage = "標準課税売上ｺｰﾄﾞ"
          Case 1
            strUnyoKey = "KAZEI_SIR_CD"
            strEmessage = "標準課税仕入ｺｰﾄﾞ"
          Case Else
            Exit For
        End Select

        'SQL文の作成
        strSql = ""
        strSql = "SELECT UNYO_KEY, UNYO_VAL FROM C15_UNYO "
        strSql += " WHERE UNYO_KEY = '" & strUnyoKey & "' AND UNYO_VAL =  '" & Replace(PI_DelCd, "'", "''") & "'"

        lds_KaziMst = New DataSet
        udt_Com01Err = m_Com01.ExecuteAdapter(strSql, lds_KaziMst, "")

        ' Ok and Inv have the same meaning as in the first stage: a match returns 15 with a
        ' message naming the setting, and any other result returns -255.
        If udt_Com01Err = Com01Def.Com01Err.Ok Then
          ' エラーメッセージの設定
          PO_ErrMsg = "この課税区分は運用設定で" & strEmessage & "に指定されているため削除できません" & "(課税区分コード[" & PI_DelCd & "])"
          FncDeleteCheck = 15
          Exit Try
        ElseIf udt_Com01Err <> Com01Def.Com01Err.Inv Then
          ' エラーメッセージの設定
          PO_ErrMsg = "運用設定使用チェックに失敗しました" & "(課税区分コード[" & PI_DelCd & "])"
          Exit Try
        End If

        lds_KaziMst.Dispose()

      Next lint_Idx

      ' Only 0, 15 (in use) or -255 is returned.
      FncDeleteCheck = 0

    Catch ee As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ee.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
    End Try

  End Function

End Class
