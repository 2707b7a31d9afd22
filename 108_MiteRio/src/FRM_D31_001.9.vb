Imports FarPoint.Win.Spread

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "スプレッドの項目定義"

    '参照スタイル名定義

    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        Dim lngFuncResult As Integer = -255

        Try
            PO_ErrMsg = ""

            With m_SpdInfo
                '=================================================================
                '基本的に修正が必要なプロパティはここから ------------------------
                .DanSuu = 2 '段数。
                .ColCnt_Dsp = 0 '初期値として0をセット
                .ColCnt_All = 0 '初期値として0をセット
                .FldCnt_Dsp = 32 '表示項目の数
                .FldCnt_All = 65 '全項目の数
                ReDim .Fld(.FldCnt_All - 1) '列数でサイズ設定

                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                Dim i As Integer
                For i = 0 To FRM_D31_001.fldId.Tsuki_Nai_Total
                    With m_SpdInfo.Fld(i)
                        .Initialize()
                        .Nm = CType(i, FRM_D31_001.fldId).ToString()
                        .IsDisp = True
                        .IsSkip = False
                        .CanEditAsNewRow = False

                        Select Case i
                            Case FRM_D31_001.fldId.Deliver 'チェックボックス
                                .Retu = 0
                                .Dan = 0
                                .RowSpan = 2
                                .IsSkip = True

                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False

                            Case FRM_D31_001.fldId.Row_Num '行No
                                .Retu = 1
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Tyoubo_Num '帳簿番号 '修正9
                                .Retu = 1
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.Syoribi '処理日
                                .Retu = 2
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case FRM_D31_001.fldId.Denpyou_No '伝票番号
                                .Retu = 3
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case FRM_D31_001.fldId.Denpyou_Kubun '伝票区分
                                .Retu = 3
                                .Dan = 1
                                .ColSpan = 2
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Nyuukou_Kubun '入庫区分
                                .Retu = 4
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Syuka_Kubun '出荷区分
                                .Retu = 5
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Kurasu_Name '蔵主名
                                .Retu = 5
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Idou_Kubun '移動区分
                                .Retu = 6
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Idou_Name '移動先 移動元
                                .Retu = 6
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Torihikisaki_Code '取引先
                                .Retu = 7
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Torihikisaki_Name
                                .Retu = 8
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Nyuuko_Iriko
                                .Retu = 9
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Syuko_Iriko
                                .Retu = 9
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Jur '数量
                                .Retu = 10
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_JUR
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Sur_Anbun '数量
                                .Retu = 11
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Sur '数量
                                .Retu = 10
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Sur_Anbun2 '数量
                                .Retu = 11
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Gai_Tanka '外貨単価 '130E
                                .Retu = 12
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_GAI_TANKA '130E
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Gai_Kin '外貨金額 '130E
                                .Retu = 12
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_GAI_KIN '130E
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Haifu_Tanka
                                .Retu = 13
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_HAIFU_TANKA
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Tanka
                                .Retu = 13
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Kin '金額
                                .Retu = 14
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Group 'アイテムグループ
                                .Retu = 15
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case FRM_D31_001.fldId.Group_Name 'アイテムグループ
                                .Retu = 15
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True

                            Case FRM_D31_001.fldId.Item_Num 'アイテム
                                .Retu = 16
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Sireban 'アイテム
                                .Retu = 16
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.Genka_Tanka_Inp_Flg 'チェックボックス
                                .Retu = 17
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                .CanEditAsNewRow = True

                            Case FRM_D31_001.fldId.Biko '備考
                                .Retu = 17
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Sagaku_Kin '差額
                                .Retu = 18
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Tsuki_Nai_Total '積上
                                .Retu = 18
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine &
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Try
                        End Select

                        '全表示列数は、初期設定時に使用されるので、ここで計算して随時設定しておきます。
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If

                    End With
                Next

                Dim wColIdx As Integer
                Dim wDanIdx As Integer
                wColIdx = m_SpdInfo.ColCnt_Dsp
                wDanIdx = -1
                'スプレッドの属性に使用する項目（非表示項目）の設定
                For i = FRM_D31_001.fldId.biDenpyou_Denpyou_Kbn To FRM_D31_001.fldId.Old_Zaiko_Kin
                    wDanIdx += 1
                    If wDanIdx > 1 Then
                        wDanIdx = 0
                        wColIdx += 1
                    End If
                    With m_SpdInfo.Fld(i)
                        .Initialize()
                        .Nm = CType(i, FRM_D31_001.fldId).ToString()
                        .Retu = wColIdx
                        .Dan = wDanIdx
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        Select Case i
                            Case FRM_D31_001.fldId.biDenpyou_Denpyou_Kbn
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.biDenpyou_Denpyou_No
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.biDenpyou_need_Inp_Sagaku
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = -1

                            Case FRM_D31_001.fldId.biDenpyou_Kbn2
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.biDenpyou_Denpyou_Date
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.biCode_Kbn1
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.biCode_Code
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.biCode_Name
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.biCode_Name_Kana
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Zaiko_Tani_Kbn
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.Nyuuko_Sagaku_Kin
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Syuko_Sagaku_Kin
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Souko_Code
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Souko_Name
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Lot_No
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Tanaoroshi_Kbn
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.Genka_Kbn
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = FKDef.genmLotFl.Normal

                            Case FRM_D31_001.fldId.Nyuuko_Iriko_Sagaku_Kin
                                .CellStyleNm = C_STYLENAME_JUR
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Syuko_Iriko_Sagaku_Kin
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Zaiko_Youhi_Kbn
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = FKDef.genmZaikoYouhi.NotNeed

                            Case FRM_D31_001.fldId.Himoduke_Kbn
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.Cab_Syori_Kbn
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.Cab_Syori_Seq
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.Cab_Syori_Name
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Cab_Syori_Section_No
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = FKDef.genmNyuukaFl.Mi

                            Case FRM_D31_001.fldId.Tougai_Zaiko_Siyou
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case FRM_D31_001.fldId.biSire_Zaiko_Su_Kbn
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.biSire_Zaiko_Jur_Kbn
                                .CellStyleNm = C_STYLENAME_JUR
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.biSire_Zaiko_Kin_Kbn

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.biDenpyou_Hako_Date
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""

                            Case FRM_D31_001.fldId.Old_Zaiko_Su
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Old_Zaiko_Jur
                                .CellStyleNm = C_STYLENAME_JUR
                                .ValueAsNewRow = 0D

                            Case FRM_D31_001.fldId.Old_Zaiko_Kin
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine &
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Try
                        End Select
                    End With

                    ' 最大「列数」を設定
                    If m_SpdInfo.Fld(i).Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = m_SpdInfo.Fld(i).Retu + 1
                    End If

                    '次の明細列へ
                Next

            End With

            lngFuncResult = 0

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & frame.GetMethod().ReflectedType.ToString & vbNewLine & frame.GetMethod().Name
        End Try

        Return lngFuncResult

    End Function

    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        Dim lngFuncResult As Integer = -255
        Dim listCtlNm As New List(Of String)

        Try
            PO_ErrMsg = ""
            listCtlNm.Clear()
            listCtlNm.Add("cboEditor_Bikou")

            Call SetShortcuts(Me, GcShortcut1, listCtlNm.ToArray, False)

            lngFuncResult = 0

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & frame.GetMethod().ReflectedType.ToString & vbNewLine & frame.GetMethod().Name
        End Try

        Return lngFuncResult

    End Function

#End Region


    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        Dim lngFuncResult As Integer = -255

        Try
            PO_ErrMsg = ""

            '枝番タイトルの設定
            With m_SpdInfo.Fld(fldId.Nyuukou_Kubun)
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = gstrKIKAKU_TITLE
            End With

            If gunyUSE_SOUKO <> genmKyokaKbn.Ari Then  '0:あり 1:なし
                '倉庫使用なしの場合

                With m_SpdInfo.Fld(fldId.Kurasu_Name)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                m_SpdInfo.Fld(fldId.Syuka_Kubun).IsYuko = False
                m_SpdInfo.Fld(fldId.biCode_Name).IsYuko = False
            End If

            If gunyUSE_IRISU_CASE <> genmKyokaKbn.Ari Then   '0:あり 1:なし
                '入り数(ケース)使用なしの場合
                With m_SpdInfo.Fld(fldId.Nyuuko_Iriko)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                With m_SpdInfo.Fld(fldId.Syuko_Iriko)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            m_sZaikoSurFormat = gstrFmtSurSyosuDisp

            lngFuncResult = 0

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & frame.GetMethod().ReflectedType.ToString & vbNewLine & frame.GetMethod().Name

        End Try

        Return lngFuncResult
    End Function

End Class
