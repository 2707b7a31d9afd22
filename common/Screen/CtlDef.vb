' Holds the shared colours for locked, focused and memo-button states, and registers keyboard
' shortcuts on a form's GcShortcut. SetShortcuts walks the control tree. It sends each input
' control to SetShortcuts_Control and recurses into other containers. SetShortcuts_Control and
' SetShortcuts_Combo read back the keys already bound to a control through GetBoundShortcuts, drop
' the keys they are about to define, append their own, and register the merged set.
' SetShortcuts_Combo calls SetShortcuts_Control first, so its Space key is merged on top of the
' Enter handling. GetCustomControlIsDroppedDown reports whether one of the custom input controls
' has its drop-down open.
Option Strict On

Imports GrapeCity.Win.Editors

''' <summary>
''' 画面コントロール共通定義：色とキーボードショートカットの設定。
''' </summary>
Public Module CtlDef

    ''' <summary>入力不可（ロック）の背景色</summary>
    Public ReadOnly lockedBackColor As Color = Color.FromArgb(219, 255, 150)
    ''' <summary>入力不可（ロック）の文字色</summary>
    Public ReadOnly lockedForeColor As Color = Color.Black
    ''' <summary>フォーカスを持つ入力欄の背景色</summary>
    Public ReadOnly focusBackColor As Color = Color.FromArgb(255, 255, 192)
    ''' <summary>メモボタンの色（メモ有）</summary>
    Public ReadOnly btnColorMemoOn As Color = Color.FromArgb(51, 153, 153)
    ''' <summary>メモボタンの色（メモ無）</summary>
    Public ReadOnly btnColorMemoOff As Color = Color.FromArgb(153, 153, 153)

    ''' <summary>
    ''' フォーム（またはコンテナ）の中の入力コントロールすべてにショートカットを設定する。
    ''' PI_ExceptCtlNm に名前があるコントロール（とその中）は飛ばす（個別に SetShortcuts_Control で設定するもの）。
    ''' </summary>
    ''' <param name="PI_Parent">フォーム</param>
    ''' <param name="PI_Shortcut">フォームの GcShortcut</param>
    ''' <param name="PI_ExceptCtlNm">対象外にするコントロール名（Nothing 可）</param>
    ''' <param name="PI_EnterMove">True = Enter で次、Shift+Enter で前のコントロールへ移る</param>
    Public Sub SetShortcuts(ByVal PI_Parent As Control, ByVal PI_Shortcut As GcShortcut,
                            Optional ByVal PI_ExceptCtlNm() As String = Nothing,
                            Optional ByVal PI_EnterMove As Boolean = True)
        ' If either argument is Nothing, nothing happens, so callers need not check before wiring
        ' a form.
        If PI_Parent Is Nothing OrElse PI_Shortcut Is Nothing Then Exit Sub
        For Each ctl As Control In PI_Parent.Controls
            ' The skip list matches by Name and is checked before the type test, so an excluded
            ' container is not entered and its children are left alone.
            If PI_ExceptCtlNm IsNot Nothing AndAlso Array.IndexOf(PI_ExceptCtlNm, ctl.Name) >= 0 Then Continue For
            ' Input controls are treated as leaves even if they have children. The skip list is
            ' not passed on because a leaf has no children to filter.
            If IsInputControl(ctl) Then
                SetShortcuts_Control(ctl, PI_Shortcut, Nothing, PI_EnterMove)
            ElseIf ctl.HasChildren Then
                ' Containers that are not input controls are recursed into with the same skip list
                ' and Enter setting, so exclusions apply at any depth.
                SetShortcuts(ctl, PI_Shortcut, PI_ExceptCtlNm, PI_EnterMove)
            End If
        Next
    End Sub

    ''' <summary>
    ''' コントロール１つにショートカットを設定する。デザイナで設定済みのキーは残し、
    ''' PI_EnterMove が True なら Enter / Shift+Enter でのフォーカス移動を加える
    ''' （False なら Enter はコントロールの KeyDown に任せる）。
    ''' </summary>
    ''' <param name="PI_Ctl">コントロール</param>
    ''' <param name="PI_Shortcut">フォームの GcShortcut</param>
    ''' <param name="PI_ExceptCtlNm">コントロールがコンテナのとき、対象外にする子の名前（Nothing 可）</param>
    ''' <param name="PI_EnterMove">True = Enter で次、Shift+Enter で前のコントロールへ移る</param>
    Public Sub SetShortcuts_Control(ByVal PI_Ctl As Control, ByVal PI_Shortcut As GcShortcut,
                                    Optional ByVal PI_ExceptCtlNm() As String = Nothing,
                                    Optional ByVal PI_EnterMove As Boolean = True)
        If PI_Ctl Is Nothing OrElse PI_Shortcut Is Nothing Then Exit Sub
        ' A container passed here is handed back to SetShortcuts, so callers can pass a panel and
        ' still reach every input inside it.
        If Not IsInputControl(PI_Ctl) AndAlso PI_Ctl.HasChildren Then
            SetShortcuts(PI_Ctl, PI_Shortcut, PI_ExceptCtlNm, PI_EnterMove)
            Exit Sub
        End If

        ' These three lists are kept in step index by index. They become the key, target and
        ' action arrays that the ShortcutCollection constructor takes.
        Dim keys As New List(Of Keys)
        Dim targets As New List(Of Object)
        Dim actions As New List(Of String)

        ' Existing bindings, such as those set in the designer, are copied first so registering
        ' again keeps them. Enter and Shift+Enter are dropped so that repeated calls do not add
        ' the movement keys twice.
        For Each e As Tuple(Of Keys, Object, String) In GetBoundShortcuts(PI_Shortcut, PI_Ctl)
            If e.Item1 = Windows.Forms.Keys.Enter OrElse e.Item1 = (Windows.Forms.Keys.Shift Or Windows.Forms.Keys.Enter) Then Continue For
            keys.Add(e.Item1)
            targets.Add(e.Item2)
            actions.Add(e.Item3)
        Next

        ' Both movement entries target the GcShortcut itself, with the action names NextControl
        ' and PreviousControl.
        If PI_EnterMove Then
            keys.Add(Windows.Forms.Keys.Enter)
            targets.Add(PI_Shortcut)
            actions.Add("NextControl")
            keys.Add(Windows.Forms.Keys.Shift Or Windows.Forms.Keys.Enter)
            targets.Add(PI_Shortcut)
            actions.Add("PreviousControl")
        End If
        ' With no keys at all, no registration call is made and any binding the control already
        ' has is left as it was.
        If keys.Count = 0 Then Exit Sub

        ' All keys are registered in one call, which is why the existing entries had to be read
        ' back and merged first.
        PI_Shortcut.SetShortcuts(PI_Ctl, New ShortcutCollection(keys.ToArray, targets.ToArray, actions.ToArray))
    End Sub

    ''' <summary>
    ''' コンボボックスにショートカットを設定する（SetShortcuts_Control に加えて Space でリストを開閉する）。
    ''' </summary>
    Public Sub SetShortcuts_Combo(ByVal PI_Combo As Control, ByVal PI_Shortcut As GcShortcut,
                                  Optional ByVal PI_ExceptCtlNm() As String = Nothing,
                                  Optional ByVal PI_EnterMove As Boolean = True)
        If PI_Combo Is Nothing OrElse PI_Shortcut Is Nothing Then Exit Sub
        ' Enter handling is registered first. GetBoundShortcuts below then reads that binding
        ' back, so the Space entry is added alongside it.
        SetShortcuts_Control(PI_Combo, PI_Shortcut, PI_ExceptCtlNm, PI_EnterMove)

        Dim keys As New List(Of Keys)
        Dim targets As New List(Of Object)
        Dim actions As New List(Of String)
        For Each e As Tuple(Of Keys, Object, String) In GetBoundShortcuts(PI_Shortcut, PI_Combo)
            ' A Space entry already present is removed, so repeated calls keep exactly one.
            If e.Item1 = Windows.Forms.Keys.Space Then Continue For
            keys.Add(e.Item1)
            targets.Add(e.Item2)
            actions.Add(e.Item3)
        Next
        keys.Add(Windows.Forms.Keys.Space)
        ' Space targets the combo itself with SwitchDropDown, so each press opens or closes its
        ' list.
        targets.Add(PI_Combo)
        actions.Add("SwitchDropDown")
        PI_Shortcut.SetShortcuts(PI_Combo, New ShortcutCollection(keys.ToArray, targets.ToArray, actions.ToArray))
    End Sub

    ''' <summary>
    ''' 入力用カスタムコントロールがドロップダウンを開いているか（開いている間は画面のファンクションキーを効かせない）。
    ''' </summary>
    ''' <param name="sender">コントロール（Nothing 可）</param>
    Public Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean
        ' Nothing and any type not listed give False, so callers can pass any event sender.
        If sender Is Nothing Then Return False
        If TypeOf sender Is Ctl_GcColorText Then Return DirectCast(sender, Ctl_GcColorText).DroppedDown
        If TypeOf sender Is Ctl_GcColorDate Then Return DirectCast(sender, Ctl_GcColorDate).DroppedDown
        If TypeOf sender Is Ctl_GcColorNum Then Return DirectCast(sender, Ctl_GcColorNum).DroppedDown
        If TypeOf sender Is Ctl_GcColorCombo Then Return DirectCast(sender, Ctl_GcColorCombo).DroppedDown
        Return False
    End Function

    ''' <summary>
    ''' コントロールに今設定されているショートカット（デザイナで設定したもの）。
    ''' GcShortcut はそれを読む口を持たないので、その中の表から読む。
    ''' </summary>
    Private Function GetBoundShortcuts(ByVal PI_Shortcut As GcShortcut, ByVal PI_Ctl As Control) As List(Of Tuple(Of Keys, Object, String))
        Dim lst As New List(Of Tuple(Of Keys, Object, String))
        Const flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
        ' The binding table is read from a field located by name. Public is included in the flags
        ' so the lookup works whether or not the field is public.
        Dim fBind As Reflection.FieldInfo = GetType(GcShortcut).GetField("_bindings", flags)
        Dim fEntries As Reflection.FieldInfo = GetType(ShortcutCollection).GetField("Entries", flags)
        ' If either field cannot be found, the result is an empty list and callers register only
        ' their own keys.
        If fBind Is Nothing OrElse fEntries Is Nothing Then Return lst
        ' TryCast yields Nothing if the field holds another type; that case returns an empty list,
        ' as a control with no binding does.
        Dim bindings As Dictionary(Of Control, ShortcutCollection) = TryCast(fBind.GetValue(PI_Shortcut), Dictionary(Of Control, ShortcutCollection))
        Dim sc As ShortcutCollection = Nothing
        If bindings Is Nothing OrElse Not bindings.TryGetValue(PI_Ctl, sc) Then Return lst
        Dim entries As List(Of Tuple(Of Keys, Object, String)) = TryCast(fEntries.GetValue(sc), List(Of Tuple(Of Keys, Object, String)))
        ' Entries are copied into a new list, so callers can add to the returned list without
        ' changing the collection's own entry list.
        If entries IsNot Nothing Then lst.AddRange(entries)
        Return lst
    End Function

    ''' <summary>ショートカットの対象になる入力コントロールか</summary>
    Private Function IsInputControl(ByVal ctl As Control) As Boolean
        Return TypeOf ctl Is EditBase _
            OrElse TypeOf ctl Is TextBoxBase _
            OrElse TypeOf ctl Is CheckBox _
            OrElse TypeOf ctl Is RadioButton _
            OrElse TypeOf ctl Is ComboBox _
            OrElse TypeOf ctl Is ListBox _
            OrElse TypeOf ctl Is DateTimePicker _
            OrElse TypeOf ctl Is NumericUpDown
    End Function

End Module
