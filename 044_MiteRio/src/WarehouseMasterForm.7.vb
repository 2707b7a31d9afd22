Partial Public Class WarehouseMasterForm
    Inherits FRM_COM01_001

    Private Enum MyMode As Integer
        ''' <summary>
        ''' Values run from 0 to 6 in declaration order, so adding a member in the middle shifts
        ''' every later value.
        ''' </summary>
        InitErr
        ItiranInit
        ItiranChanged
        KobetuInit
        KobetuAdd
        KobetuEdit
        KobetuEditChanged
    End Enum

    ''' <summary>
    ''' 区分
    ''' </summary>
    Public Enum enmTaisyo As Integer
        ''' <summary>
        ''' Values are explicit, so these stay 0 and 1 even if the members are reordered.
        ''' </summary>
        Itiran = 0          '一覧
        Individual = 1      '個別
    End Enum

    ''' <summary>
    ''' グリッドのカラム
    ''' コンボボックスは表示項目とコード項目の２種類持つ
    ''' </summary>
    Public Enum enmCol As Integer
        ''' <summary>
        ''' Members take implicit values in declaration order, from 0 for HenkoFlg to 25 for Cnter,
        ''' so inserting or moving one renumbers every member after it.
        ''' </summary>
        HenkoFlg        '変更フラグ
        DelBtn          '削除ボタン
        Code            'コード
        Name            '名称
        Remarks         '略称
        Kana            'カナ
        PostNo          '郵便番号
        Address1        '住所1
        Address2        '住所2
        Telno           '電話番号
        Fax             'FAX番号
        Mail            'メールアドレス
        ''' <summary>
        ''' From here each code column is directly followed by its name column, the display and code
        ''' pair described in the summary above.
        ''' </summary>
        SoukoBnrCd      '倉庫分析コード
        WarehouseBranchName      '倉庫分析名称
        BusinessCode    '事業所コード
        BusinessRemarks '事業所名称
        ManagerCode     '営業担当コード
        ManagerRemarks  '営業担当名称
        SoukoKbn        '倉庫区分コード
        WarehouseTypeName        '倉庫区分名称
        UsageType       '使用区分コード
        UsageTypeName   '使用区分名称
        RegisteredDate  '登録年月日
        UpdatedDate     '修正年月日
        Inpman          '入力者コード
        Cnter           '入力者名称

    End Enum

End Class
