' Decides, for a posting grouping, a slip category and a slip code, whether the debit and credit
' subsidiary entries are enabled and which counterparty kinds each side may use. The judgment is a
' pure function of its three arguments and keeps no shared state. It reads the DenBnrIdx and
' genmTenkiKbn enums declared in MDL_Main. Each call builds a fresh result, so the lists are owned
' by the caller.
Imports LornefenCmnHB.CLS_Excel_Ctrl
Imports FarPoint.Win.Spread
Imports JournalMaster.JournalEntry

Friend Module BugyoTaxJudge
  '補助・取引先区分の有効判定結果
  Public Structure gtypYukoJudge
    '借方補助有効
    Public KariHjoFl As Boolean
    '貸方補助有効
    Public KasiHjoFl As Boolean
    '借方科目債務債権有効
    Public KariToriskKbnLst As List(Of FKDef.genmBubyoIToriskKbn)
    '貸方科目債務債権有効
    Public KasiToriskKbnLst As List(Of FKDef.genmBubyoIToriskKbn)

    ''' <summary>判定結果Struct初期化ルーチン</summary>
    ''' <remarks>Recordを初期化するルーチン</remarks>
    Public Sub Initialize()
      KariHjoFl = False
      KasiHjoFl = False
      KariToriskKbnLst = New List(Of FKDef.genmBubyoIToriskKbn)
      KariToriskKbnLst.Clear()
      KasiToriskKbnLst = New List(Of FKDef.genmBubyoIToriskKbn)
      KasiToriskKbnLst.Clear()
    End Sub
  End Structure

  Public Function JudgeYuko_HjoFl_And_ToriskKbn(
            ByVal PI_TenkiKbn As genmTenkiKbn,
            ByVal PI_DenBnrIdx As DenBnrIdx,
            ByVal PI_DenkuCd As String) As gtypYukoJudge

    Dim typRetYukoJudge As gtypYukoJudge =
        New gtypYukoJudge
    ' A New structure leaves both lists Nothing, so Initialize must run before any Add or AddRange
    ' below, or those calls would throw.
    typRetYukoJudge.Initialize()

    '電区によって補助の有効を決める
    Select Case PI_DenkuCd.Trim
      ' The subsidiary flags are set before and apart from the grouping check, so they hold even
      ' for DayGrp or Total. Any code outside these two groups leaves both flags False. Trim lets
      ' a padded code such as " 610 " match.
      Case "610", "611", "613", "614",
           "680", "681", "683", "684",
           "61D", "61F", "61W", "61X"
        typRetYukoJudge.KariHjoFl = True
        typRetYukoJudge.KasiHjoFl = True
      ' This group sets the same two flags as the group above.
      Case "310", "311", "313", "314",
           "380", "381", "383", "384"
        typRetYukoJudge.KariHjoFl = True
        typRetYukoJudge.KasiHjoFl = True
    End Select
    ' Denpyo and ToriskGrp follow the per-category rules below. DayGrp, Total and any other value
    ' fall to Case Else.
    Select Case PI_TenkiKbn
      Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
        '伝票分類によって決める
        Select Case PI_DenBnrIdx
          Case DenBnrIdx.Uri
            '伝票分類＝売上
            Select Case PI_DenkuCd.Trim
              ' For these six codes the debit side accepts None or Toksk and the credit side only
              ' Toksk. Every other sales code gets the mirror image.
              Case "511", "512",
                   "521", "522",
                   "531", "532"
                typRetYukoJudge.KariToriskKbnLst.AddRange({FKDef.genmBubyoIToriskKbn.None, FKDef.genmBubyoIToriskKbn.Toksk})
                typRetYukoJudge.KasiToriskKbnLst.Add(FKDef.genmBubyoIToriskKbn.Toksk)
              Case Else
                typRetYukoJudge.KariToriskKbnLst.Add(FKDef.genmBubyoIToriskKbn.Toksk)
                typRetYukoJudge.KasiToriskKbnLst.AddRange({FKDef.genmBubyoIToriskKbn.None, FKDef.genmBubyoIToriskKbn.Toksk})
            End Select
          Case DenBnrIdx.Purchase
            '伝票分類＝仕入
            Select Case PI_DenkuCd.Trim
              ' For these six codes the debit side needs Sirsk and the credit side accepts None,
              ' Sirsk or JyuToksk. Other purchase codes swap the two sides.
              Case "111", "112",
                   "121", "122",
                   "131", "132"
                typRetYukoJudge.KariToriskKbnLst.Add(FKDef.genmBubyoIToriskKbn.Sirsk)
                typRetYukoJudge.KasiToriskKbnLst.AddRange({FKDef.genmBubyoIToriskKbn.None,
                                                        FKDef.genmBubyoIToriskKbn.Sirsk, FKDef.genmBubyoIToriskKbn.JyuToksk})
              Case Else
                typRetYukoJudge.KariToriskKbnLst.AddRange({FKDef.genmBubyoIToriskKbn.None,
                                                        FKDef.genmBubyoIToriskKbn.Sirsk, FKDef.genmBubyoIToriskKbn.JyuToksk})
                typRetYukoJudge.KasiToriskKbnLst.Add(FKDef.genmBubyoIToriskKbn.Sirsk)
            End Select
          Case DenBnrIdx.Receipt
            '伝票分類＝入金
            Select Case PI_DenkuCd.Trim
              ' Only "618" adds Sirsk to the debit choices. Any other receipt code allows None or
              ' Toksk on both sides.
              Case "618"
                typRetYukoJudge.KariToriskKbnLst.AddRange({FKDef.genmBubyoIToriskKbn.None,
                                                        FKDef.genmBubyoIToriskKbn.Toksk, FKDef.genmBubyoIToriskKbn.Sirsk})
                typRetYukoJudge.KasiToriskKbnLst.AddRange({FKDef.genmBubyoIToriskKbn.None,
                                                        FKDef.genmBubyoIToriskKbn.Toksk})
              Case Else
                '上記以外
                typRetYukoJudge.KariToriskKbnLst.AddRange({FKDef.genmBubyoIToriskKbn.None,
                                                        FKDef.genmBubyoIToriskKbn.Toksk})
                typRetYukoJudge.KasiToriskKbnLst.AddRange({FKDef.genmBubyoIToriskKbn.None,
                                                        FKDef.genmBubyoIToriskKbn.Toksk})
            End Select
          Case DenBnrIdx.Payment
            '伝票分類＝支払
            Select Case PI_DenkuCd.Trim
              ' This is the only branch, so every payment code gets None and Sirsk on both sides
              ' whatever its value.
              Case Else
                '全ての支払電区
                typRetYukoJudge.KariToriskKbnLst.AddRange(
                      {FKDef.genmBubyoIToriskKbn.None,
                      FKDef.genmBubyoIToriskKbn.Sirsk})
                typRetYukoJudge.KasiToriskKbnLst.AddRange(
                      {FKDef.genmBubyoIToriskKbn.None,
                      FKDef.genmBubyoIToriskKbn.Sirsk})
            End Select
          ' Unlike the other categories, automatic slips have no Case Else. A code outside these
          ' three groups, for example "999", returns both lists empty and both flags False.
          Case DenBnrIdx.Automatic
            '伝票分類＝自動
            Select Case PI_DenkuCd.Trim
              Case "961", "991",
                   "971",
                   "981",
                   "992"
                typRetYukoJudge.KariToriskKbnLst.Add(FKDef.genmBubyoIToriskKbn.Toksk)
                typRetYukoJudge.KasiToriskKbnLst.AddRange({FKDef.genmBubyoIToriskKbn.None,
                                                        FKDef.genmBubyoIToriskKbn.Toksk})
              Case "965", "975",
                   "985"
                typRetYukoJudge.KariToriskKbnLst.AddRange(
                                              {FKDef.genmBubyoIToriskKbn.None,
                                              FKDef.genmBubyoIToriskKbn.Sirsk, FKDef.genmBubyoIToriskKbn.JyuToksk})
                typRetYukoJudge.KasiToriskKbnLst.Add(FKDef.genmBubyoIToriskKbn.Sirsk)
              Case "995", "997",
                   "996"
                typRetYukoJudge.KariToriskKbnLst.AddRange(
                                              {FKDef.genmBubyoIToriskKbn.None,
                                              FKDef.genmBubyoIToriskKbn.Sirsk})
                typRetYukoJudge.KasiToriskKbnLst.Add(FKDef.genmBubyoIToriskKbn.Sirsk)
            End Select
        End Select
      ' Only None is allowed on each side, whatever the category. For example, Total with code
      ' "610" yields lists {None} and {None} while both subsidiary flags stay True from the first
      ' Select.
      Case Else
        '合計表示、1日集計表示
        typRetYukoJudge.KariToriskKbnLst.Add(FKDef.genmBubyoIToriskKbn.None)
        typRetYukoJudge.KasiToriskKbnLst.Add(FKDef.genmBubyoIToriskKbn.None)
    End Select

    Return typRetYukoJudge
  End Function
End Module
