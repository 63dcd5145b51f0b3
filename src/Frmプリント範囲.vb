Imports System.Data.OracleClient

Namespace Frmプリント範囲

    ''' <summary>
    ''' The range form: lays out the condition boxes and the status check boxes from the screen
    ''' definition, and raises its events to the program that shows it. An enabled function key, by
    ''' keyboard (F1-F12, Shift +12) or by a click on its button, raises Frmプリント範囲_Out.
    ''' </summary>
    Public Class Frmプリント範囲
        Inherits Form

        ''' <summary>
        ''' Raised from OnShown after the base Shown handlers have run, so the form is already on
        ''' screen when its handlers start.
        ''' </summary>
        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        ''' <summary>
        ''' Carries the key number: 1 to 12 for F1 to F12 or their buttons, 13 to 24 for Shift+F1 to
        ''' Shift+F12.
        ''' </summary>
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        ''' <summary>
        ''' Carries 1, 2 or 3 for chk1_1, chk1_2 or chk1_3.
        ''' </summary>
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)

        Public mstr画面定義_File As String
        Public gudtCommandData() As udtCommandData
        Public gudt項目Data() As udt項目Data
        Public gudtチェックボックス項目Data() As udtボックス項目Data
        Public gudtラジオボックス項目Data() As udtボックス項目Data
        ''' <summary>
        ''' Indexed by key number 1 to 24 and all False at first, so no key raises Frmプリント範囲_Out
        ''' until the caller enables it here.
        ''' </summary>
        Public Fkey(24) As Boolean
        Public mblnChk_Cancel As Boolean
        Public gblnSNAME_Home_get As Boolean
        Public mcnnMate As OracleConnection
        Public gobjCommDB As clsCommDB.clsCommDB
        Public glngIni担当者 As Long
        ''' <summary>True while a shown box holds text that is not a number or a From above its To.</summary>
        Public mblnERR_On As Boolean

        Public ReadOnly CntHP As New CntHP
        Public ReadOnly CntFP As New CntFP
        Public ReadOnly lbl年月 As New Label
        Private ReadOnly gbx1 As New GroupBox
        Public ReadOnly chk1_1 As New CheckBox, chk1_2 As New CheckBox, chk1_3 As New CheckBox
        Public ReadOnly txt店舗From As New NnsTextBox.NnsTextBox, txt店舗To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt年月From As New NnsTextBox.NnsTextBox, txt年月To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt日付From As New NnsTextBox.NnsTextBox, txt日付To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt大分類From As New NnsTextBox.NnsTextBox, txt大分類To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt分類From As New NnsTextBox.NnsTextBox, txt分類To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt部門From As New NnsTextBox.NnsTextBox, txt部門To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt仕入先From As New NnsTextBox.NnsTextBox, txt仕入先To As New NnsTextBox.NnsTextBox
        Public ReadOnly txtメーカーFrom As New NnsTextBox.NnsTextBox, txtメーカーTo As New NnsTextBox.NnsTextBox
        Public ReadOnly txt商品From As New NnsTextBox.NnsTextBox, txt商品To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt得意先From As New NnsTextBox.NnsTextBox, txt得意先To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt担当者From As New NnsTextBox.NnsTextBox, txt担当者To As New NnsTextBox.NnsTextBox
        Public ReadOnly txtクラスFrom As New NnsTextBox.NnsTextBox, txtクラスTo As New NnsTextBox.NnsTextBox
        Public ReadOnly txt委託From As New NnsTextBox.NnsTextBox, txt委託To As New NnsTextBox.NnsTextBox
        Public ReadOnly txtレポートFrom As New NnsTextBox.NnsTextBox, txtレポートTo As New NnsTextBox.NnsTextBox
        Public ReadOnly txtレジFrom As New NnsTextBox.NnsTextBox, txtレジTo As New NnsTextBox.NnsTextBox
        Public ReadOnly txt品番From As New NnsTextBox.NnsTextBox, txt品番To As New NnsTextBox.NnsTextBox
        Public ReadOnly txtカラーFrom As New NnsTextBox.NnsTextBox, txtカラーTo As New NnsTextBox.NnsTextBox
        Public ReadOnly txtサイズFrom As New NnsTextBox.NnsTextBox, txtサイズTo As New NnsTextBox.NnsTextBox
        Public ReadOnly txt季節From As New NnsTextBox.NnsTextBox, txt季節To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt年月日From As New NnsTextBox.NnsTextBox, txt年月日To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt年月日２From As New NnsTextBox.NnsTextBox, txt年月日２To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt年月日３From As New NnsTextBox.NnsTextBox, txt年月日３To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt年月日４From As New NnsTextBox.NnsTextBox, txt年月日４To As New NnsTextBox.NnsTextBox
        Public ReadOnly txt店舗１From As New NnsTextBox.NnsTextBox, txt店舗１To As New NnsTextBox.NnsTextBox
        Public ReadOnly txtテンダーFrom As New NnsTextBox.NnsTextBox, txtテンダーTo As New NnsTextBox.NnsTextBox

        ' The boxes by item number of gudt項目Data; 24 to 26 have none.
        Private ReadOnly mtxtFrom() As NnsTextBox.NnsTextBox = {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From, _
            txt部門From, txt仕入先From, txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom, txt委託From, txtレポートFrom, _
            txtレジFrom, txt品番From, txtカラーFrom, txtサイズFrom, txt季節From, txt年月日From, txt年月日２From, txt年月日３From, txt年月日４From, _
            Nothing, Nothing, Nothing, txt店舗１From, txtテンダーFrom}
        ''' <summary>
        ''' Uses the same item numbers as mtxtFrom. Field initializers run in declaration order, so
        ''' both arrays must stay below the box fields, or they would capture Nothing.
        ''' </summary>
        Private ReadOnly mtxtTo() As NnsTextBox.NnsTextBox = {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To, _
            txt部門To, txt仕入先To, txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo, txt委託To, txtレポートTo, _
            txtレジTo, txt品番To, txtカラーTo, txtサイズTo, txt季節To, txt年月日To, txt年月日２To, txt年月日３To, txt年月日４To, _
            Nothing, Nothing, Nothing, txt店舗１To, txtテンダーTo}
        ''' <summary>
        ''' Item 16 is the one item handled as text: it takes its start values from mstrInitFrom and
        ''' mstrInitTo, and subERR_Chk checks only its order, not whether it is a number.
        ''' </summary>
        Private Const C_品番 As Integer = 16

        Public Sub New()
            Text = "Frmプリント範囲"
            ClientSize = New Size(1000, 700)
            StartPosition = FormStartPosition.CenterScreen
            ' Lets OnKeyDown see the function keys even while a text box has focus.
            KeyPreview = True
            Controls.Add(CntHP)
            Controls.Add(CntFP)
            Controls.Add(gbx1)
            Dim chk() As CheckBox = {chk1_1, chk1_2, chk1_3}
            For i As Integer = 0 To 2
                ' A VB For variable is shared by all iterations, so the box number is copied here;
                ' otherwise every handler would see the value left after the loop.
                Dim intBox As Integer = i + 1
                chk(i).AutoSize = True
                gbx1.Controls.Add(chk(i))
                AddHandler chk(i).CheckedChanged, Sub() RaiseEvent Frmプリント範囲_Chk1Chg(intBox)
            Next
            For i As Integer = 1 To 28
                If mtxtFrom(i) Is Nothing Then Continue For
                ' Copied for the same reason as intBox, so each box pair reports its own item
                ' number.
                Dim intItem As Integer = i
                For Each txt In {mtxtFrom(i), mtxtTo(i)}
                    txt.Visible = False
                    Controls.Add(txt)
                    ' The From and To boxes of an item raise the same number, so handlers cannot
                    ' tell which of the pair raised it.
                    AddHandler txt.Enter, Sub() RaiseEvent Frmプリント範囲_Got(intItem)
                    AddHandler txt.Leave, Sub() RaiseEvent Frmプリント範囲_Lost(intItem)
                    ' The check runs before the event, so Frmプリント範囲_Txtchg handlers already read
                    ' the updated mblnERR_On.
                    AddHandler txt.TextChanged, Sub()
                                                    subERR_Chk()
                                                    RaiseEvent Frmプリント範囲_Txtchg(intItem)
                                                End Sub
                    AddHandler txt.KeyDown, Sub(sender As Object, e As KeyEventArgs)
                                                ' Enter is not marked handled, so the box still gets
                                                ' the key after Frmプリント範囲_TxtIn.
                                                If e.KeyCode = Keys.Enter Then RaiseEvent Frmプリント範囲_TxtIn(intItem)
                                            End Sub
                Next
            Next
            ' Button clicks go through the same Fkey check as the keyboard.
            AddHandler CntFP.FP_Click, AddressOf subKey
        End Sub

        ''' <summary>Places and shows the items whose Flag is 1, and the status boxes, from the definition.</summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' Takes the value from modSY0763 on each load, so that value must be set before the
            ' form is shown.
            glngIni担当者 = modSY0763.glngIni担当者
            For i As Integer = 1 To 28
                If mtxtFrom(i) Is Nothing Then Continue For
                ' gudt項目Data must be filled up to index 28, and gudtチェックボックス項目Data(1) must be set,
                ' before the form loads.
                With gudt項目Data(i)
                    ' Item 2 uses the shared lbl年月, so its visibility can be read from outside the
                    ' form. Every other item gets a new label.
                    Dim lbl As Label = If(i = 2, lbl年月, New Label)
                    lbl.Text = .mstrName
                    ' The label ends 5 px before the From box. With PosX 300 it covers 150 to 295.
                    lbl.SetBounds(.mintPosX - 150, .mintPosY, 145, 20)
                    lbl.Visible = .mintFlag = 1
                    Controls.Add(lbl)
                    mtxtFrom(i).SetBounds(.mintPosX, .mintPosY, 150, 20)
                    ' Starts 30 px after the 150-wide From box. With PosX 300, From covers 300 to
                    ' 450 and To covers 480 to 630.
                    mtxtTo(i).SetBounds(.mintPosX + 180, .mintPosY, 150, 20)
                    ' Tab goes From, then To, in mintIndex order. mintIndex 3 gives 6 and 7.
                    mtxtFrom(i).TabIndex = .mintIndex * 2
                    mtxtTo(i).TabIndex = .mintIndex * 2 + 1
                    ' Setting Text fires TextChanged whenever the text changes. subERR_Chk and
                    ' Frmプリント範囲_Txtchg therefore run during load, before Frmプリント範囲_ShownGo. A
                    ' numeric start of 0 shows as "0".
                    mtxtFrom(i).Text = If(i = C_品番, .mstrInitFrom, CStr(.mlngInitFrom))
                    mtxtTo(i).Text = If(i = C_品番, .mstrInitTo, CStr(.mlngInitTo))
                    mtxtFrom(i).Visible = .mintFlag = 1
                    ' The To box shows only when the item is shown and mintToTxtFlag is 1.
                    mtxtTo(i).Visible = .mintFlag = 1 And .mintToTxtFlag = 1
                End With
            Next
            ' The group box always takes its entry from index 1.
            With gudtチェックボックス項目Data(1)
                gbx1.Text = .mstrGbxNm.Trim
                gbx1.SetBounds(.mintLocationX, .mintLocationY, .mintSizeWidth, .mintSizeHeight)
                chk1_1.Text = .mstrchkNm1
                chk1_1.Location = New Point(.mintchkNm1_X, .mintchkNm1_Y)
                chk1_1.Visible = .mblnchkNm1Flag
                ' A change to Checked raises Frmプリント範囲_Chk1Chg during load.
                chk1_1.Checked = .mblnchkNm1_Chk
                chk1_2.Text = .mstrchkNm2
                chk1_2.Location = New Point(.mintchkNm2_X, .mintchkNm2_Y)
                chk1_2.Visible = .mblnchkNm2Flag
                chk1_2.Checked = .mblnchkNm2_Chk
                chk1_3.Text = .mstrchkNm3
                chk1_3.Location = New Point(.mintchkNm3_X, .mintchkNm3_Y)
                chk1_3.Visible = .mblnchkNm3Flag
                chk1_3.Checked = .mblnchkNm3_Chk
            End With
            ' Called last, so Load handlers see the placed controls.
            MyBase.OnLoad(e)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            RaiseEvent Frmプリント範囲_ShownGo()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
                e.Handled = True
                ' F1 to F12 are consecutive Keys values, and Shift adds 12. Shift+F3 gives 3 + 12
                ' = 15.
                subKey(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
            End If
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>Raises Frmプリント範囲_Out for an enabled key, then Frmプリント範囲_Disp_New_Go while the form stays open.</summary>
        Private Sub subKey(ByVal intKey As Integer)
            If Not Fkey(intKey) Then Return
            RaiseEvent Frmプリント範囲_Out(intKey)
            ' If a Frmプリント範囲_Out handler hid or closed the form, no redisplay event follows.
            If Visible Then RaiseEvent Frmプリント範囲_Disp_New_Go()
        End Sub

        ''' <summary>Shows Fkey on the key panel.</summary>
        Public Sub subFkey_Function()
            ' Keys 13 to 24 have no buttons. cntsubFP_Disp(1) also sets Enabled, from
            ' mcntFPintF_FUNC, so whichever runs last decides.
            For i As Integer = 1 To 12
                CntFP.mbtnKey(i).Enabled = Fkey(i)
            Next
        End Sub

        ''' <summary>Sets mblnERR_On from the shown boxes; the slashes of dates are left out, 品番 is text.</summary>
        Private Sub subERR_Chk()
            ' Reset on every call and set again from all shown items, so a single bad item is
            ' enough to raise it.
            mblnERR_On = False
            ' TextChanged can fire before the definition arrays are given.
            If gudt項目Data Is Nothing Then Return
            For i As Integer = 1 To 28
                If mtxtFrom(i) Is Nothing OrElse gudt項目Data(i).mintFlag <> 1 Then Continue For
                ' Slashes are removed so that a date such as "12/31" is checked as the digits
                ' "1231".
                Dim strFrom As String = mtxtFrom(i).Text.Replace("/", "")
                Dim strTo As String = mtxtTo(i).Text.Replace("/", "")
                Dim blnTo As Boolean = gudt項目Data(i).mintToTxtFlag = 1
                If i = C_品番 Then
                    ' Empty text is allowed here. Order is by character code, so "9" against "10"
                    ' counts as reversed.
                    If blnTo And String.CompareOrdinal(strFrom, strTo) > 0 Then mblnERR_On = True
                ElseIf Not fnc数値(strFrom) OrElse (blnTo AndAlso (Not fnc数値(strTo) OrElse CDec(strFrom) > CDec(strTo))) Then
                    mblnERR_On = True
                End If
            Next
        End Sub

        Private Function fnc数値(ByVal strData As String) As Boolean
            ' Any character outside 0 to 9 makes it false, so signs and decimal points are
            ' rejected.
            Return strData <> "" And Not strData Like "*[!0-9]*"
        End Function

    End Class

    ''' <summary>The header panel: mcntHP_NAME(0 to 11) shown in a row.</summary>
    Public Class CntHP
        Inherits FlowLayoutPanel

        Public mcntHP_NAME(11) As String
        Private ReadOnly mlbl(11) As Label

        Public Sub New()
            Dock = DockStyle.Top
            Height = 30
            For i As Integer = 0 To 11
                mlbl(i) = New Label With {.AutoSize = True, .Margin = New Padding(6)}
                Controls.Add(mlbl(i))
            Next
        End Sub

        Public Sub mcntHP_Init()
            ' The names become Nothing, but the labels keep their old text until mcntHP_Disp runs.
            ReDim mcntHP_NAME(11)
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 11
                ' A Nothing name shows as an empty label.
                mlbl(i).Text = mcntHP_NAME(i)
            Next
        End Sub
    End Class

    ''' <summary>The function key panel: the buttons of keys 1 to 12, a message line and a progress bar.</summary>
    Public Class CntFP
        Inherits Panel

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String
        ''' <summary>0: the progress bar's maximum, 1: its value.</summary>
        Public mcntFPintPbar(1) As Integer
        ''' <summary>
        ''' Index 0 is unused, and the buttons use 1 to 12.
        ''' </summary>
        Public ReadOnly mbtnKey(12) As Button
        Private ReadOnly mlblMsg As New Label With {.Location = New Point(4, 52), .Size = New Size(700, 20)}
        Private ReadOnly mpbrBar As New ProgressBar With {.Location = New Point(720, 52), .Size = New Size(270, 18)}
        Public Event FP_Click(ByVal intKey As Integer)

        Public Sub New()
            Dock = DockStyle.Bottom
            Height = 76
            Controls.Add(mlblMsg)
            Controls.Add(mpbrBar)
            For i As Integer = 1 To 12
                Dim intKey As Integer = i
                ' Buttons are 80 px wide and 83 px apart, so key 3 sits at x = 170. They start
                ' disabled.
                mbtnKey(i) = New Button With {.Location = New Point(4 + (i - 1) * 83, 4), .Size = New Size(80, 44), .Enabled = False}
                AddHandler mbtnKey(i).Click, Sub() RaiseEvent FP_Click(intKey)
                Controls.Add(mbtnKey(i))
            Next
        End Sub

        Public Sub mcntFP_Init()
            ' Resets every key to False, Nothing and Color.Empty. Nothing reaches the buttons
            ' until cntsubFP_Disp(1) runs.
            ReDim mcntFPintF_FUNC(24), mcntFPstrL_NAME(24), mcntFPstrB_NAME(24), mcntFPcolBColor(24), mcntFPcolFColor(24)
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>1: the keys, 5: the message, 6: the progress bar.</summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1
                    For i As Integer = 1 To 12
                        ' The two names go on two lines of the button.
                        mbtnKey(i).Text = mcntFPstrL_NAME(i) & vbCrLf & mcntFPstrB_NAME(i)
                        mbtnKey(i).BackColor = mcntFPcolBColor(i)
                        mbtnKey(i).ForeColor = mcntFPcolFColor(i)
                        mbtnKey(i).Enabled = mcntFPintF_FUNC(i)
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpbrBar.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    ' The progress bar accepts only values from 0 to its maximum, so the value is
                    ' clamped. With a maximum of 50, a value of 60 shows as 50 and -3 shows as 0.
                    mpbrBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpbrBar.Maximum)
            End Select
        End Sub
    End Class

End Namespace
