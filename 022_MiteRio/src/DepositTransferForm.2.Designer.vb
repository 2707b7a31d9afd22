Partial Class DepositTransferForm
    Inherits FRM_COM01_001

    '''<summary>
    '''Ani_ProgressRev1 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev

    '''<summary>
    '''grpKey コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox

    '''<summary>
    '''pnlKey コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents pnlKey As System.Windows.Forms.Panel

    '''<summary>
    '''lblDenNo_Title コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label

    '''<summary>
    '''txtDenNo コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents txtDenNo As Ctl_GcColorText

    '''<summary>
    '''lblToksk_Title コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblToksk_Title As System.Windows.Forms.Label

    '''<summary>
    '''lblTokskNm コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblTokskNm As System.Windows.Forms.Label

    '''<summary>
    '''pnlSetumei コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel

    '''<summary>
    '''lblSetumei コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblSetumei As System.Windows.Forms.Label

    '''<summary>
    '''BodyGroup コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents BodyGroup As System.Windows.Forms.GroupBox

    '''<summary>
    '''pnlBd_Hd コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents pnlBd_Hd As System.Windows.Forms.Panel

    '''<summary>
    '''bgwKousin コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker

    '''<summary>
    '''mnuSpd コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents mnuSpd As System.Windows.Forms.ContextMenuStrip

    '''<summary>
    '''pnlBd_Spd コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel

    '''<summary>
    '''txtEditorStr_Cd コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents txtEditorStr_Cd As Ctl_GcColorText

    '''<summary>
    '''cboEditor_Denku コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents cboEditor_Denku As Ctl_GcColorCombo

    '''<summary>
    '''txtEditorYmd コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate

    '''<summary>
    '''txtEditorNum コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents txtEditorNum As Ctl_GcColorNum

    '''<summary>
    '''txtEditorStr_Nm コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText

    '''<summary>
    '''EntrySpread コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents EntrySpread As FarPoint.Win.Spread.FpSpread

    '''<summary>
    '''spd1_Main コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView

    '''<summary>
    '''BillingDateEditor コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents BillingDateEditor As Ctl_GcColorDate

    '''<summary>
    '''lblSeiqYmd_Title コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblSeiqYmd_Title As System.Windows.Forms.Label

    '''<summary>
    '''cboEditor_Koza コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents cboEditor_Koza As Ctl_GcColorCombo

    '''<summary>
    '''btnSetAllFurikaeKin コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents btnSetAllFurikaeKin As System.Windows.Forms.Button

    '''<summary>
    '''DropDownButton5 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents DropDownButton5 As GrapeCity.Win.Editors.DropDownButton

    '''<summary>
    '''DropDownButton7 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton

    '''<summary>
    '''DropDownButton6 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents DropDownButton6 As GrapeCity.Win.Editors.DropDownButton

    '''<summary>
    '''DropDownButton1 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton

    '''<summary>
    '''GcShortcut1 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut

    '''<summary>
    '''bgwKick_NoWait コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker

    '''<summary>
    '''lblKin コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblKin As System.Windows.Forms.Label

    '''<summary>
    '''lblNyukinGrpKbn コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblNyukinGrpKbn As System.Windows.Forms.Label

    '''<summary>
    '''lblTokskCd コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblTokskCd As System.Windows.Forms.Label

    '''<summary>
    '''Label1 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents Label1 As System.Windows.Forms.Label

    '''<summary>
    '''Label5 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents Label5 As System.Windows.Forms.Label

    '''<summary>
    '''pnlBd_Total コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel

    '''<summary>
    '''lblTotalSeiqKin コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblTotalSeiqKin As System.Windows.Forms.Label

    '''<summary>
    '''Label8 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents Label8 As System.Windows.Forms.Label

    '''<summary>
    '''lblTotalMotoSeiqKin コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblTotalMotoSeiqKin As System.Windows.Forms.Label

    '''<summary>
    '''lblTotalFurikaeKin コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents lblTotalFurikaeKin As System.Windows.Forms.Label

    '''<summary>
    '''Label11 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents Label11 As System.Windows.Forms.Label

    '''<summary>
    '''Label9 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents Label9 As System.Windows.Forms.Label

    '''<summary>
    '''Label12 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents Label12 As System.Windows.Forms.Label

    '''<summary>
    '''Label10 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents Label10 As System.Windows.Forms.Label

    '''<summary>
    '''Label7 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents Label7 As System.Windows.Forms.Label

    '''<summary>
    '''Label6 コントロール
    '''</summary>
    '''<remarks>自動生成されたフィールドです。
    '''変更するには、フィールドの宣言をデザイナー ファイルから code-behind ファイルに移動します。</remarks>
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
