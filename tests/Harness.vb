Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Npgsql

''' <summary>
''' Runs the program on the test's thread as Sub Main joins it, and plays a script of steps on its UI
''' loop: each step waits until its condition holds, then acts; a step that opens a modal window goes on
''' in that window's loop, so the next step answers it. The program reads its files from INI under its
''' startup folder (the test host's), which the tests lay out first.
''' </summary>
Public Class Script
    Public Shared ReadOnly IniDir As String = Path.Combine(Application.StartupPath, "INI")
    Public Shared ReadOnly SettingsFile As String = Path.Combine(IniDir, "初期設定.xml")
    Public Shared ReadOnly DefinitionFile As String = Path.Combine(IniDir, "SY0763_前受情報.xml")

    Private ReadOnly mSteps As New List(Of KeyValuePair(Of Func(Of Boolean), Action))
    Private mError As Exception
    Private mPlayed As Integer
    ''' <summary>The texts of the message boxes answered, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Lays the shipped settings with the given element values (name, value pairs), and no screen definition.</summary>
    Public Shared Sub Settings(ParamArray edits() As String)
        Directory.CreateDirectory(IniDir)
        File.WriteAllText(SettingsFile, SettingsText(edits))
        File.Delete(DefinitionFile)
    End Sub

    Public Shared Function SettingsText(ParamArray edits() As String) As String
        Dim strXml As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "INI", "初期設定.xml"))
        For i As Integer = 0 To edits.Length - 2 Step 2
            strXml = Regex.Replace(strXml, "<" & edits(i) & "( />|>[^<]*</" & edits(i) & ">)", "<" & edits(i) & ">" & edits(i + 1) & "</" & edits(i) & ">")
        Next
        Return strXml
    End Function

    ''' <summary>Empties the data tables of the stand-in database, then runs the statements.</summary>
    Public Shared Sub Data(ParamArray statements() As String)
        Using cnn As New NpgsqlConnection("Server=127.0.0.1;Port=5763;User Id=postgres;Database=sy0763")
            cnn.Open()
            For Each strSQL In {"TRUNCATE REQODR, TRTZM, URTZM, TRTZT, URTZT, SYOHN, BUMON, TENPO, TANTO, REGMF, EOSCD, SNAME"}.Concat(statements)
                Using cmd As New NpgsqlCommand(strSQL, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Public Shared ReadOnly Property Range As Frmプリント範囲.Frmプリント範囲
        Get
            Return gFrmプリント範囲
        End Get
    End Property

    Public Shared Function TopForm() As Form
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault()
    End Function

    Public Function [Step](ByVal ready As Func(Of Boolean), ByVal act As Action) As Script
        mSteps.Add(New KeyValuePair(Of Func(Of Boolean), Action)(ready, act))
        Return Me
    End Function

    ''' <summary>Acts on the range form once it is shown with nothing over it.</summary>
    Public Function Act(ByVal action As Action) As Script
        Return [Step](Function() gFrmプリント範囲 IsNot Nothing AndAlso TopForm() Is gFrmプリント範囲 AndAlso gFrmプリント範囲.Visible, action)
    End Function

    ''' <summary>Clicks the button of function key intKey.</summary>
    Public Function Key(ByVal intKey As Integer) As Script
        Return Act(Sub() gFrmプリント範囲.CntFP.mbtnKey(intKey).PerformClick())
    End Function

    ''' <summary>Presses function key intKey through the X server, on the range form focused as a window manager focuses it.</summary>
    Public Function Press(ByVal intKey As Integer) As Script
        Return Act(Sub() EndTests.Xdotool("windowfocus " & gFrmプリント範囲.Handle.ToInt64() & " key F" & intKey))
    End Function

    ''' <summary>Notes the text of the message box that opens and answers it.</summary>
    Public Function Answer() As Script
        Return [Step](Function() TypeOf TopForm() Is Form AndAlso TopForm().GetType.Name = "MessageBoxForm",
                      Sub()
                          Dim frm As Form = TopForm()
                          Messages.Add(CStr(frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)))
                          frm.AcceptButton.PerformClick()
                      End Sub)
    End Function

    ''' <summary>Answers the save dialog with strFile, or cancels it when strFile is Nothing.</summary>
    Public Function Save(ByVal strFile As String) As Script
        Return [Step](Function() TopForm() IsNot Nothing AndAlso TopForm().GetType.Name = "DialogForm",
                      Sub()
                          Dim frm As Form = TopForm()
                          If strFile Is Nothing Then
                              frm.CancelButton.PerformClick()
                          Else
                              frm.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                              frm.AcceptButton.PerformClick()
                          End If
                      End Sub)
    End Function

    ''' <summary>Hands the open report window to act, then closes it.</summary>
    Public Function Report(ByVal act As Action(Of mFrmRptPrint)) As Script
        Return [Step](Function() TypeOf TopForm() Is mFrmRptPrint AndAlso TopForm().Visible,
                      Sub()
                          act(CType(TopForm(), mFrmRptPrint))
                          TopForm().Close()
                      End Sub)
    End Function

    Private Sub Fail(ByVal ex As Exception)
        If mError Is Nothing Then mError = ex
        For Each frm In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            frm.Close()
        Next
    End Sub

    ''' <summary>Runs Sub Main with the steps; fails on an error in a step or in the program, or when a step was not reached in 60 s.</summary>
    Public Sub Run()
        Dim timers = mSteps.Select(Function(s) New Timer With {.Interval = 50}).ToList()
        For k As Integer = 0 To timers.Count - 1
            Dim i As Integer = k
            AddHandler timers(i).Tick, Sub()
                                           If Not mSteps(i).Key()() Then Return
                                           timers(i).Stop()
                                           If i + 1 < timers.Count Then timers(i + 1).Start()
                                           mPlayed = i + 1
                                           Try
                                               mSteps(i).Value()()
                                           Catch ex As Exception
                                               Fail(ex)
                                           End Try
                                       End Sub
        Next
        Dim watchdog As New Timer With {.Interval = 60000}
        AddHandler watchdog.Tick, Sub() Fail(New TimeoutException("step " & (mPlayed + 1) & " not reached"))
        Dim handler As Threading.ThreadExceptionEventHandler = Sub(sender, e) Fail(e.Exception)
        AddHandler Application.ThreadException, handler
        watchdog.Start()
        If timers.Count > 0 Then timers(0).Start()
        Try
            modSY0763.Main()
        Finally
            RemoveHandler Application.ThreadException, handler
            watchdog.Dispose()
            timers.ForEach(Sub(t) t.Dispose())
        End Try
        If mError IsNot Nothing Then Throw New Exception("script failed", mError)
        Assert.Equal(mSteps.Count, mPlayed)
    End Sub
End Class
