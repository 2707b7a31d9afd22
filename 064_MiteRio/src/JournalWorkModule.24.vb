' Post-processes journal record arrays and sets flags on their source headers in the database. The
' two run-merging functions fold consecutive rows of the same slip and account into one row per
' side. Reset_ZeiFl sets the tax flag and tax account on every side whose tax amount is zero.
' MakeSiwakeByKessan distributes the rows of four module-level source arrays into
' g_SiwakeByKessan, one bucket per closing date, and calls GetKessanIdx to find or append each
' bucket and give it an output path. The Update functions each run one UPDATE ... FROM statement
' through gcnnMain and advance the shared m_Step_UpdateDb progress counter. Every function returns
' 0 on success and -255 with PO_ErrMsg filled on failure, and arrays are read from index 1 with
' slot 0 left unused.
Option Strict Off
Option Explicit On

Partial Module JournalWorkModule

   ' 処理中メッセージの定義


#Region "●4-4-1 副問い"
   ''' <summary>
   ''' ●4-4-1 副問い
   ''' </summary>
   ''' <param name="PI_SiwakeRec"></param>
   ''' <param name="PO_ErrMsg"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function Fukugou_KariKmk(ByRef PI_SiwakeRec() As gtypSiwakeRec, _
                                          ByRef PO_ErrMsg As String) As Integer

      ' Collapses each run of consecutive rows that share DENPYO_NO and KARI_KMK into the run's
      ' first row. That row receives the summed KARI_GAK and KARI_ZEI, and the later rows of the
      ' run have their debit account, sub-account, tax account fields and amounts blanked or
      ' zeroed. Only adjacent rows merge, so equal slip and account pairs combine fully only when
      ' the array is already ordered by them.
      Const THIS_PROC_NAME As String = "Fukugou_KariKmk"

      ' Stays -255 if an exception escapes; 0 is set only after the final run has been written
      ' back.
      Fukugou_KariKmk = -255

      Try

         PO_ErrMsg = ""

         Dim strKariKmk As String
         Dim nIdx As Integer
         Dim decKariGak As Decimal
         Dim decKariZei As Decimal

         Dim nDenNo As Integer
         ' Start values make the row at index 1 take the break branch unless it carries both this
         ' slip number and this account; nIdx stays -1 until that first break.
         nDenNo = -32768
         strKariKmk = "*---Dummy---*"
         nIdx = -1
         decKariGak = 0
         decKariZei = 0

         ' Walks from index 1 to the last element; with Length 0 or 1 the body never runs and the
         ' function returns 0 without changes. Example: rows 1 to 3 on slip 10 with account 1111
         ' and amounts 100, 200 and 300, then row 4 on slip 11. Row 1 ends with 600, rows 2 and 3
         ' end with 0 and blank accounts, and row 4 starts a new run.
         For idx As Integer = 1 To PI_SiwakeRec.Length - 1
            If PI_SiwakeRec(idx).DENPYO_NO <> nDenNo Or _
                  PI_SiwakeRec(idx).KARI_KMK <> strKariKmk Then
               'ブレークした場合

               If strKariKmk <> "*---Dummy---*" Then
                  'ダミー科目でない場合は、AMOUNTの参照が必要になる。
                  PI_SiwakeRec(nIdx).KARI_GAK = decKariGak
                  PI_SiwakeRec(nIdx).KARI_ZEI = decKariZei
               End If

               ' The previous run's total has already been written back above. Only now are the
               ' slip, account, head index and running totals reset to this row, whose own amounts
               ' seed the new sums; doing this first would lose the previous total.
               nDenNo = PI_SiwakeRec(idx).DENPYO_NO
               strKariKmk = PI_SiwakeRec(idx).KARI_KMK
               nIdx = idx
               decKariGak = PI_SiwakeRec(idx).KARI_GAK
               decKariZei = PI_SiwakeRec(idx).KARI_ZEI

               With PI_SiwakeRec(idx)
                  ' The head row of a run gets its tax flag set to Exclude: the debit flag on a
                  ' normal row, the credit flag on a reversed row (GyakuSiwakeFlg True).
                  If .GyakuSiwakeFlg = False Then
                     '借方行なら
                     .KARI_ZEI_FL = JournalTaxFlag.Exclude
                  Else
                     .KASI_ZEI_FL = JournalTaxFlag.Exclude
                  End If
               End With
            Else
               '同じ科目が連続している場合

               With PI_SiwakeRec(idx)
                  ' Rows after the head only add to the running totals. The head row keeps its
                  ' original amounts until the run ends.
                  decKariGak = decKariGak + .KARI_GAK
                  decKariZei = decKariZei + .KARI_ZEI

               End With

               With PI_SiwakeRec(idx)
                  ' Blanks are four spaces, not empty strings. The amounts are zeroed so the
                  ' merged total is not counted twice. A reversed row gets both tax flags set to
                  ' Exclude, a normal row only the debit one.
                  .KARI_KMK = Space(4)
                  .KARI_HJO = Space(4)
                  .KARI_ZEI_KMK = Space(4)
                  .KARI_ZEI_HJO = Space(4)
                  .KARI_GAK = 0
                  .KARI_ZEI = 0
                  If .GyakuSiwakeFlg = False Then
                     '借方行なら
                     .KARI_ZEI_FL = JournalTaxFlag.Exclude
                  Else
                     .KARI_ZEI_FL = JournalTaxFlag.Exclude
                     .KASI_ZEI_FL = JournalTaxFlag.Exclude
                  End If
               End With

            End If
         Next

         ' Flushes the last run, which no later break would write. When no row was processed, the
         ' dummy account is still in place and nIdx is -1, so the write is skipped.
         If strKariKmk <> "*---Dummy---*" Then
            'ダミー科目でない場合は、AMOUNTの参照が必要になる。
            PI_SiwakeRec(nIdx).KARI_GAK = decKariGak
            PI_SiwakeRec(nIdx).KARI_ZEI = decKariZei
         End If

         Fukugou_KariKmk = 0

      Catch oExcept As Exception
         ' GetFrame(0) of a new stack trace is this method, so the message is the exception text
         ' followed by the module type and the method name; the return value stays -255.
         Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                     objStackFrame.GetMethod().Name

      End Try

   End Function
#End Region

#Region "●4-4-1 副問い"
   ''' <summary>
   ''' ●4-4-1 副問い
   ''' </summary>
   ''' <param name="PI_SiwakeRec"></param>
   ''' <param name="PO_ErrMsg"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function Fukugou_KasiKmk(ByRef PI_SiwakeRec() As gtypSiwakeRec, _
                                    ByRef PO_ErrMsg As String) As Integer

      ' Applies the same run merging to the credit side. Runs are keyed on DENPYO_NO and KASI_KMK,
      ' and KASI_GAK and KASI_ZEI are summed into each run's first row. Because the break looks
      ' only at the credit account, a run here can span rows whose debit accounts differ.
      Const THIS_PROC_NAME As String = "Fukugou_KasiKmk"

      Fukugou_KasiKmk = -255

      Try

         PO_ErrMsg = ""

         Dim nDenNo As Integer
         Dim strKasiKmk As String
         Dim nIdx As Integer
         Dim decKasiGak As Decimal
         Dim decKasiZei As Decimal

         ' Sentinel start values make the first row break, as in the debit version. nIdx -1 is
         ' never used as an index because each write-back is guarded by the dummy account check.
         nDenNo = -32768
         strKasiKmk = "*---Dummy---*"
         nIdx = -1
         decKasiGak = 0
         decKasiZei = 0

         For idx As Integer = 1 To PI_SiwakeRec.Length - 1
            If PI_SiwakeRec(idx).DENPYO_NO <> nDenNo Or _
                  PI_SiwakeRec(idx).KASI_KMK <> strKasiKmk Then
               'ブレークした場合

               If strKasiKmk <> "*---Dummy---*" Then
                  'ダミー科目でない場合は、AMOUNTの参照が必要になる。
                  PI_SiwakeRec(nIdx).KASI_GAK = decKasiGak
                  PI_SiwakeRec(nIdx).KASI_ZEI = decKasiZei
               End If

               nDenNo = PI_SiwakeRec(idx).DENPYO_NO
               strKasiKmk = PI_SiwakeRec(idx).KASI_KMK
               nIdx = idx
               decKasiGak = PI_SiwakeRec(idx).KASI_GAK
               decKasiZei = PI_SiwakeRec(idx).KASI_ZEI

               With PI_SiwakeRec(idx)
                  ' The tax flag choice mirrors the debit version: a normal head row gets
                  ' KASI_ZEI_FL set to Exclude, a reversed one KARI_ZEI_FL.
                  If .GyakuSiwakeFlg = False Then
                     '借方行なら
                     .KASI_ZEI_FL = JournalTaxFlag.Exclude
                  Else
                     .KARI_ZEI_FL = JournalTaxFlag.Exclude
                  End If
               End With
            Else
               '同じ科目が連続している場合

               With PI_SiwakeRec(idx)
                  ' Adds this row's credit amounts to the run total before the row's own fields
                  ' are cleared below.
                  decKasiGak = decKasiGak + .KASI_GAK
                  decKasiZei = decKasiZei + .KASI_ZEI

               End With

               With PI_SiwakeRec(idx)
                  ' Continuation rows lose their credit account, sub-account, tax account fields
                  ' and amounts. For reversed rows both tax flags become Exclude, as in the debit
                  ' version.
                  .KASI_KMK = Space(4)
                  .KASI_HJO = Space(4)
                  .KASI_ZEI_KMK = Space(4)
                  .KASI_ZEI_HJO = Space(4)
                  .KASI_GAK = 0
                  .KASI_ZEI = 0
                  If .GyakuSiwakeFlg = False Then
                     '借方行なら
                     .KASI_ZEI_FL = JournalTaxFlag.Exclude
                  Else
                     .KARI_ZEI_FL = JournalTaxFlag.Exclude
                     .KASI_ZEI_FL = JournalTaxFlag.Exclude
                  End If
               End With

            End If
         Next

         ' Writes the final credit run back to its head row; this is skipped when no row was read.
         If strKasiKmk <> "*---Dummy---*" Then
            'ダミー科目でない場合は、AMOUNTの参照が必要になる。
            PI_SiwakeRec(nIdx).KASI_GAK = decKasiGak
            PI_SiwakeRec(nIdx).KASI_ZEI = decKasiZei
         End If

         Fukugou_KasiKmk = 0

      Catch oExcept As Exception
         Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                     objStackFrame.GetMethod().Name

      End Try

   End Function
#End Region


   ''' <summary>
   ''' 仮払及び仮受消費税課税区分をすべてクリア
   ''' </summary>
   ''' <param name="PI_SiwakeRec"></param>
   ''' <param name="PO_ErrMsg"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function Reset_ZeiFl(ByRef PI_SiwakeRec() As gtypSiwakeRec, _
                                ByRef PO_ErrMsg As String) As Integer

      ' For every row from index 1, each side with a zero tax amount gets its tax flag set to None
      ' and its tax account and sub-account copied from an account field. A normal row copies from
      ' the same side. A reversed row copies crosswise: the debit tax fields come from the credit
      ' account and the credit tax fields from the debit account. Sides with a nonzero tax amount
      ' are left unchanged.
      Const THIS_PROC_NAME As String = "Reset_ZeiFl"

      Reset_ZeiFl = -255

      Try

         PO_ErrMsg = ""

         For idx As Integer = 1 To PI_SiwakeRec.Length - 1
            With PI_SiwakeRec(idx)
               ' Debit and credit are tested independently, so one side can be reset while the
               ' other is kept. A row blanked by the merge functions has zero tax, so here its
               ' flag becomes None and its four-space account is copied into the tax fields.
               If .KARI_ZEI = 0 Then
                  .KARI_ZEI_FL = JournalTaxFlag.None
                  If .GyakuSiwakeFlg = False Then
                     .KARI_ZEI_KMK = .KARI_KMK
                     .KARI_ZEI_HJO = .KARI_HJO
                  Else
                     .KARI_ZEI_KMK = .KASI_KMK
                     .KARI_ZEI_HJO = .KASI_HJO
                  End If
               End If
               If .KASI_ZEI = 0 Then
                  .KASI_ZEI_FL = JournalTaxFlag.None
                  If .GyakuSiwakeFlg = False Then
                     .KASI_ZEI_KMK = .KASI_KMK
                     .KASI_ZEI_HJO = .KASI_HJO
                  Else
                     .KASI_ZEI_KMK = .KARI_KMK
                     .KASI_ZEI_HJO = .KARI_HJO
                  End If
               End If
            End With
         Next

         Reset_ZeiFl = 0

      Catch oExcept As Exception
         Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                     objStackFrame.GetMethod().Name

      End Try

   End Function
#Region "●4-7-2 取得した仕訳を決算ID毎に分類"
   ''' <summary>
   ''' ●4-7-2 取得した仕訳を決算ID毎に分類
   ''' </summary>
   ''' <param name="PO_ErrMsg"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function MakeSiwakeByKessan(ByRef PO_ErrMsg As String) As Integer

      ' Rebuilds g_SiwakeByKessan from scratch. Each row of each enabled source array goes into
      ' the bucket for the closing date that FK01_CalcKessanYmd derives from its DENPYO_YMD. On
      ' the first failure the function exits with -255 and a message, leaving the buckets filled
      ' only up to that row.
      Const THIS_PROC_NAME As String = "MakeSiwakeByKessan"

      MakeSiwakeByKessan = -255

      Dim strKessanYmd As String = ""
      Dim nKessanIdx As Integer = 0

      Try

         PO_ErrMsg = ""

         ' Resets the array to a single unused slot 0, so buckets start at index 1 and buckets
         ' from any earlier call are discarded.
         ReDim g_SiwakeByKessan(0)

#Region "４－７－２－１　取得した仕訳を決算ID毎に分類（売上）"

         ' Sources are added in the order sales, receipts, payments, in-house, so rows keep that
         ' order inside each period. A source is skipped when its kubun is None.
         If g_nUriTenkiKbn <> genmTenkiKbn.None Then

            For idx As Integer = 1 To g_UriSiwake.Length - 1
               ' A nonzero result from the date calculation aborts the whole distribution. The
               ' message quotes the slip date that failed.
               If FK01_CalcKessanYmd(g_UriSiwake(idx).DENPYO_YMD, strKessanYmd) <> 0 Then
                  PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_UriSiwake(idx).DENPYO_YMD & "）"
                  Exit Function
               End If

               ' GetKessanIdx fills PO_ErrMsg itself on failure, so no message is added here.
               If GetKessanIdx(strKessanYmd, nKessanIdx, PO_ErrMsg) <> 0 Then
                  Exit Function
               End If

               With g_SiwakeByKessan(nKessanIdx)

                  Dim nNext As Integer
                  ' Each new bucket is created with Siwake(0), so an empty bucket has Length 1 and
                  ' its first row lands at index 1. Example: the third row of a period gives nNext
                  ' 3 and ReDim Preserve .Siwake(3).
                  nNext = .Siwake.Length
                  ReDim Preserve .Siwake(nNext)

                  .Siwake(nNext) = g_UriSiwake(idx)
               End With
            Next
         End If

#End Region

#Region "４－７－２－２　取得した仕訳を決算ID毎に分類（入金）"

         If g_nNykTenkiKbn <> genmTenkiKbn.None Then

            ' Rows from different sources that fall on the same closing date share one bucket, and
            ' therefore one output path.
            For idx As Integer = 1 To g_NykSiwake.Length - 1
               If FK01_CalcKessanYmd(g_NykSiwake(idx).DENPYO_YMD, strKessanYmd) <> 0 Then
                  PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_NykSiwake(idx).DENPYO_YMD & "）"
                  Exit Function
               End If

               If GetKessanIdx(strKessanYmd, nKessanIdx, PO_ErrMsg) <> 0 Then
                  Exit Function
               End If

               With g_SiwakeByKessan(nKessanIdx)

                  Dim nNext As Integer
                  nNext = .Siwake.Length
                  ReDim Preserve .Siwake(nNext)

                  .Siwake(nNext) = g_NykSiwake(idx)
               End With
            Next
         End If

#End Region

#Region "４－７－２－３　取得した仕訳を決算ID毎に分類（支払い）"

         If g_nSirTenkiKbn <> genmTenkiKbn.None Then

            ' A new period's slot number depends on when its first row appears across all four
            ' sources, not on its date.
            For idx As Integer = 1 To g_SirSiwake.Length - 1
               If FK01_CalcKessanYmd(g_SirSiwake(idx).DENPYO_YMD, strKessanYmd) <> 0 Then
                  PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_SirSiwake(idx).DENPYO_YMD & "）"
                  Exit Function
               End If

               If GetKessanIdx(strKessanYmd, nKessanIdx, PO_ErrMsg) <> 0 Then
                  Exit Function
               End If

               With g_SiwakeByKessan(nKessanIdx)

                  Dim nNext As Integer
                  nNext = .Siwake.Length
                  ReDim Preserve .Siwake(nNext)

                  .Siwake(nNext) = g_SirSiwake(idx)
               End With
            Next

         End If

#End Region

#Region "４－７－２－４　取得した仕訳を決算ID毎に分類（社内）"

         If g_nShaTenkiKbn <> genmTenkiKbn.None Then

            ' In-house rows come last, so a closing date first seen here gets the highest new slot
            ' number.
            For idx As Integer = 1 To g_ShaSiwake.Length - 1
               If FK01_CalcKessanYmd(g_ShaSiwake(idx).DENPYO_YMD, strKessanYmd) <> 0 Then
                  PO_ErrMsg = "決算年月日を算出できませんでした。（伝票日付＝" & g_ShaSiwake(idx).DENPYO_YMD & "）"
                  Exit Function
               End If

               If GetKessanIdx(strKessanYmd, nKessanIdx, PO_ErrMsg) <> 0 Then
                  Exit Function
               End If

               With g_SiwakeByKessan(nKessanIdx)

                  Dim nNext As Integer
                  nNext = .Siwake.Length
                  ReDim Preserve .Siwake(nNext)

                  .Siwake(nNext) = g_ShaSiwake(idx)
               End With

            Next
         End If

#End Region

         ' 0 is returned only after every enabled source has been fully distributed.
         MakeSiwakeByKessan = 0

      Catch oExcept As Exception
         Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                     objStackFrame.GetMethod().Name

      End Try
   End Function
#End Region

#Region "●4-7-2-x 決算IDの索引を取得"
   ''' <summary>
   ''' ●4-7-2-x 決算IDの索引を取得
   ''' </summary>
   ''' <param name="PI_KessanYmd"></param>
   ''' <param name="PO_KessanIdx"></param>
   ''' <param name="PO_ErrMsg"></param>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function GetKessanIdx(ByVal PI_KessanYmd As String, _
                                 ByRef PO_KessanIdx As Integer, _
                                 ByRef PO_ErrMsg As String) As Integer

      ' Returns the slot whose KessanYmd equals PI_KessanYmd, adding a new slot at the end when
      ' none matches. A new slot gets an empty Siwake(0) and an output path. Slot 1 uses
      ' g_sSiwakeTxt_FullPath unchanged; later slots get an underscore and their slot number
      ' inserted before the file extension.
      Const THIS_PROC_NAME As String = "GetKessanIdx"

      GetKessanIdx = -255

      Try

         ' 0 means not found, since real slots start at 1 and the search below skips slot 0.
         PO_KessanIdx = 0
         PO_ErrMsg = ""

         Dim idx As Integer
         ' Linear search with exact string comparison. Duplicate dates cannot arise because a slot
         ' is added only when no match exists.
         For idx = 1 To g_SiwakeByKessan.Length - 1
            If g_SiwakeByKessan(idx).KessanYmd = PI_KessanYmd Then

               PO_KessanIdx = idx
               Exit For

            End If
         Next

         If PO_KessanIdx < 1 Then
            ' The current Length is the next free index. Example: with slots 0 and 1 in use,
            ' Length is 2, so the new period becomes slot 2 and the array grows to 0..2.
            PO_KessanIdx = g_SiwakeByKessan.Length

            ReDim Preserve g_SiwakeByKessan(PO_KessanIdx)

            With g_SiwakeByKessan(PO_KessanIdx)
               .KessanYmd = PI_KessanYmd
               ReDim .Siwake(0)

               ' Slot 1 keeps the base path set here; only later slots overwrite it below.
               .FullPath = g_sSiwakeTxt_FullPath

               If PO_KessanIdx > 1 Then
                  Dim strPath As String = ""
                  Dim strFile As String = ""
                  Dim intDotPos As Integer = 0

                  ' On a split failure the new slot already exists with the base path, and the
                  ' function returns -255.
                  If Com05_PathSeparate(g_sSiwakeTxt_FullPath, strPath, strFile) <> 0 Then
                     PO_ErrMsg = "フルパス文字列の分割に失敗しました。" & vbCrLf & _
                                 "（フルパス＝" & g_sSiwakeTxt_FullPath & "）"
                     Exit Function
                  End If

                  ' InStrRev finds the last dot in strFile only, so only the final extension
                  ' follows the suffix; it returns 0 when there is no dot.
                  intDotPos = InStrRev(strFile, ".")

                  If intDotPos = 0 Then 'ファイル名にドットが無かった場合
                     ' Without an extension the suffix is appended to the whole path; for example,
                     ' a path ending in SIWAKE becomes SIWAKE_2 for slot 2.
                     g_SiwakeByKessan(PO_KessanIdx).FullPath = g_sSiwakeTxt_FullPath & "_" & PO_KessanIdx
                  Else

                     ' Splits at the last dot and inserts the suffix. Example: strFile SIWAKE.TXT
                     ' has its dot at 7, and the slot is 2. Left gives SIWAKE, and Right takes 10
                     ' − 7 + 1 = 4 characters, .TXT. SIWAKE_2.TXT is passed with strPath to
                     ' Com05_PathBuild, with the slot's FullPath as the third argument.
                     Com05_PathBuild(strPath, Left(strFile, intDotPos - 1) & "_" & PO_KessanIdx & Right(strFile, strFile.Length - intDotPos + 1), g_SiwakeByKessan(PO_KessanIdx).FullPath)

                  End If
               End If

            End With
         End If

         GetKessanIdx = 0

      Catch oExcept As Exception
         Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                     objStackFrame.GetMethod().Name

      End Try
   End Function
#End Region

#Region "●4-7-6-3-3 売上仕訳伝票の送信フラグを全て更新"
   ''' <summary>
   ''' ●4-7-6-3-3 売上仕訳伝票の送信フラグを全て更新
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function Update_D11_URI_HD_All(ByRef PI_frmSyori As FRM_COM09_001, _
                                          ByRef PO_ErrMsg As String) As Integer

      ' Updates sales headers in one set-based statement. Every D11_URI_HD row of the current
      ' company that joins a WF24_SIWAKE_URI row on DATA_NO and MNT_YMD gets TENSO_FL 1 and CNTER
      ' plus one. The work row must be real data, have TENSO_FL Mi or Henko, and have KEIJO_FL 1.
      Const THIS_PROC_NAME As String = "Update_D11_URI_HD_All"

      Update_D11_URI_HD_All = -255

      Try
         PO_ErrMsg = ""

         Dim strSql As String = ""

         strSql = strSql & "UPDATE D11_URI_HD "
         strSql = strSql & "SET "
         strSql = strSql & " TENSO_FL = 1, "
         strSql = strSql & " CNTER = CNTER + 1 "
         strSql = strSql & "FROM "
         strSql = strSql & " D11_URI_HD AS UH "
         strSql = strSql & " INNER JOIN WF24_SIWAKE_URI AS SW ON "
         ' The company code is embedded as a literal with its single quotes doubled, so a quote
         ' inside it cannot end the string. It is filtered both in the join and in WHERE.
         strSql = strSql & "  (UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
         strSql = strSql & "   UH.DATA_NO = SW.DATA_NO AND "
         strSql = strSql & "   UH.MNT_YMD = SW.MNT_YMD) "
         strSql = strSql & "WHERE"
         ' Enum values are concatenated into the SQL as their numeric values.
         strSql = strSql & " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
         strSql = strSql & " SW.TENSO_FL IN (" & genmTensoFl.Mi & ", " & genmTensoFl.Henko & ") AND "
         strSql = strSql & " SW.KEIJO_FL = 1 AND "
         strSql = strSql & " UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

         Dim nCount As Integer = 0
         ' Only the RunSql status decides the outcome. Ok falls through to success, LockErr gets a
         ' message about processing on this or another terminal, and any other status gets a
         ' generic update-failure message.
         Select Case gcnnMain.RunSql(strSql, nCount)
            Case Com01Def.Com01Err.Ok

            Case Com01Def.Com01Err.LockErr
               PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                           "(売上データヘッダ)"
               Exit Function

            Case Else
               PO_ErrMsg = "売上データヘッダの更新に失敗しました。"
               Exit Function
         End Select

         Update_D11_URI_HD_All = 0

      Catch oExcept As Exception
         Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                     objStackFrame.GetMethod().Name

      Finally

         ' Runs on every exit path, including the Exit Function branches and exceptions, so each
         ' call adds 100 to the shared progress value, whatever the outcome, before redrawing the
         ' form's bar.
         With m_Step_UpdateDb
            .PbrVal = .PbrVal + 100
         End With

         PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

      End Try
   End Function
#End Region

#Region "●4-7-6-3-4売上履歴仕訳伝票の送信フラグを全て更新"
   ''' <summary>
   ''' ●4-7-6-3-4 売上履歴仕訳伝票の送信フラグを全て更新
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function Update_DR11_URI_HD_LOG_All(ByRef PI_frmSyori As FRM_COM09_001, _
                               ByRef PO_ErrMsg As String) As Integer

      ' Applies the same flagging to history headers in DR11_URI_HD_LOG. Here the join uses
      ' DATA_NO only, without MNT_YMD, and WHERE has no DATA_KBN condition. A history row
      ' therefore matches any work row with the same data number that is Mi or Henko with KEIJO_FL
      ' 1.
      Const THIS_PROC_NAME As String = "Update_DR11_URI_HD_LOG_All"

      Update_DR11_URI_HD_LOG_All = -255

      Try
         PO_ErrMsg = ""

         Dim strSql As String = ""

         strSql = strSql & "UPDATE DR11_URI_HD_LOG "
         strSql = strSql & "SET "
         strSql = strSql & " TENSO_FL = 1, "
         strSql = strSql & " CNTER = CNTER + 1 "
         strSql = strSql & "FROM "
         strSql = strSql & " DR11_URI_HD_LOG AS UHL "
         strSql = strSql & " INNER JOIN WF24_SIWAKE_URI AS SW ON "
         strSql = strSql & "  (UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
         strSql = strSql & "   UHL.DATA_NO = SW.DATA_NO) "
         strSql = strSql & "WHERE "
         strSql = strSql & " SW.TENSO_FL IN (" & genmTensoFl.Mi & ", " & genmTensoFl.Henko & ") AND "
         strSql = strSql & " SW.KEIJO_FL = 1 AND "
         strSql = strSql & " UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

         Dim nCount As Integer = 0
         Select Case gcnnMain.RunSql(strSql, nCount)
            Case Com01Def.Com01Err.Ok

            Case Com01Def.Com01Err.LockErr
               PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                           "(売上履歴データヘッダ)"
               Exit Function

            Case Else
               PO_ErrMsg = "売上履歴データヘッダの更新に失敗しました。"
               Exit Function

         End Select

         Update_DR11_URI_HD_LOG_All = 0

      Catch oExcept As Exception
         Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                     objStackFrame.GetMethod().Name

      Finally

         ' Adds 100 to the same counter as the other update functions, so calls made in sequence
         ' accumulate on one bar.
         With m_Step_UpdateDb
            .PbrVal = .PbrVal + 100
         End With

         PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

      End Try
   End Function
#End Region


#Region "●4-7-6-3a-4-1 売上仕訳伝票の送信フラグを全てOFFに更新"
    ''' <summary>
    ''' ●4-7-6-3a-4-1 売上仕訳伝票の送信フラグを全てOFFに更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
   Private Function Update_D11_URI_HD_All_Off(ByRef PI_frmSyori As FRM_COM09_001, _
                                       ByRef PO_ErrMsg As String) As Integer

      ' Turns the flag off. It uses the same join on DATA_NO and MNT_YMD and the same real-data
      ' filter as Update_D11_URI_HD_All, but different TENSO_FL and KEIJO_FL conditions.
      Const THIS_PROC_NAME As String = "Update_D11_URI_HD_All_Off"

      Update_D11_URI_HD_All_Off = -255

      Try
         PO_ErrMsg = ""

         Dim strSql As String = ""

         ' Sets TENSO_FL back to 0 only for headers whose work row is in Henko with KEIJO_FL
         ' Mi. CNTER is still incremented.
         strSql = strSql & "UPDATE D11_URI_HD "
         strSql = strSql & "SET "
         strSql = strSql & " TENSO_FL = 0, "
         strSql = strSql & " CNTER = CNTER + 1 "
         strSql = strSql & "FROM "
         strSql = strSql & " D11_URI_HD AS UH "
         strSql = strSql & " INNER JOIN WF24_SIWAKE_URI AS SW ON "
         strSql = strSql & "  (UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
         strSql = strSql & "   UH.DATA_NO = SW.DATA_NO AND "
         strSql = strSql & "   UH.MNT_YMD = SW.MNT_YMD) "
         strSql = strSql & "WHERE"
         strSql = strSql & " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
         ' Unlike the setting functions, KEIJO_FL is compared with the genmKeijoFl.Mi value rather
         ' than the literal 1.
         strSql = strSql & " SW.TENSO_FL = " & genmTensoFl.Henko & " AND "
         strSql = strSql & " SW.KEIJO_FL = " & genmKeijoFl.Mi & " AND "
         strSql = strSql & " UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

         Dim nCount As Integer = 0
         Select Case gcnnMain.RunSql(strSql, nCount)
            Case Com01Def.Com01Err.Ok

            Case Com01Def.Com01Err.LockErr
               PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                           "(売上データヘッダ)"
               Exit Function

            Case Else
               PO_ErrMsg = "売上データヘッダの更新に失敗しました。"
               Exit Function
         End Select

         Update_D11_URI_HD_All_Off = 0

      Catch oExcept As Exception
         Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                     objStackFrame.GetMethod().Name

      Finally

         ' Advances progress by 100 on every outcome, like the other update functions.
         With m_Step_UpdateDb
            .PbrVal = .PbrVal + 100
         End With

         PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

      End Try
   End Function
#End Region

#Region "●4-7-6-4-3 仕訳伝票の送信フラグを全て更新 <-- ●4-7-6-3-3"
   ''' <summary>
   ''' ●4-7-6-4-3 仕訳伝票の送信フラグを全て更新
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Private Function Update_D71_NYUKN_HD_All(ByRef PI_frmSyori As FRM_COM09_001, _
                               ByRef PO_ErrMsg As String) As Integer

      ' Sets TENSO_FL 1 and increments CNTER on receipt headers in D71_NYUKN_HD that join
      ' WF24_SIWAKE_NYK on DATA_NO and MNT_YMD. The work rows must be real data with TENSO_FL Mi
      ' or Henko. Unlike the sales version, there is no KEIJO_FL condition.
      Const THIS_PROC_NAME As String = "Update_D71_NYUKN_HD_All"

      Update_D71_NYUKN_HD_All = -255

      Try
         PO_ErrMsg = ""

         Dim strSql As String = ""

         strSql = strSql & "UPDATE D71_NYUKN_HD "
         strSql = strSql & "SET "
         strSql = strSql & " TENSO_FL = 1, "
         strSql = strSql & " CNTER = CNTER + 1 "
         strSql = strSql & "FROM "
         strSql = strSql & " D71_NYUKN_HD AS NH "
         strSql = strSql & " INNER JOIN WF24_SIWAKE_NYK AS SW ON "
         strSql = strSql & "  (NH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
         strSql = strSql & "   NH.DATA_NO = SW.DATA_NO AND "
         strSql = strSql & "   NH.MNT_YMD = SW.MNT_YMD) "
         strSql = strSql & "WHERE"
         strSql = strSql & " SW.DATA_KBN = " & enmDataKbn.Real & " AND "
         strSql = strSql & " SW.TENSO_FL IN (" & genmTensoFl.Mi & ", " & genmTensoFl.Henko & ") AND "
         strSql = strSql & " NH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

         Dim nCount As Integer = 0
         ' LockErr and other failures leave the return at -255, with a message naming the receipt
         ' headers.
         Select Case gcnnMain.RunSql(strSql, nCount)
            Case Com01Def.Com01Err.Ok

            Case Com01Def.Com01Err.LockErr
               PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                           "(入金データヘッダ)"
               Exit Function

            Case Else
               PO_ErrMsg = "入金データヘッダの更新に失敗しました。"
               Exit Function
         End Select

         Update_D71_NYUKN_HD_All = 0

      Catch oExcept As Exception
         Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
         PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString & vbCrLf & _
                     objStackFrame.GetMethod().Name

      Finally

         ' Progress moves by 100 even when the update fails or throws.
         With m_Step_UpdateDb
            .PbrVal = .PbrVal + 100
         End With

         PI_frmSyori.ShowProgress(m_Step_UpdateDb.StepNo, m_Step_UpdateDb.PbrVal, m_Step_UpdateDb.PbrMax)

      End Try
   End Function
#End Region

End Module
