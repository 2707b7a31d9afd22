Partial Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "Windows フォーム デザイナーで必要です。"

#End Region

End Class
