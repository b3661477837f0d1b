Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' Drives the program's forms in tests: answers its dialogs and message boxes, pumps messages and
''' reaches its private members.
''' </summary>
<CollectionDefinition("ui")>
Public Class UiCollection
    Implements ICollectionFixture(Of TestUi.Cleanup)
End Class

Friend Module TestUi
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Replies As New Queue(Of DialogResult)
    Private ReadOnly Handlers As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly Seen As New HashSet(Of Form)
    Private Poll As System.Windows.Forms.Timer
    Private Busy As Integer
    Private Failure As Exception

    ''' <summary>The answers to the next message boxes, in order; an unexpected one gets OK.</summary>
    Sub Reply(ByVal ParamArray results() As DialogResult)
        For Each r As DialogResult In results
            Replies.Enqueue(r)
        Next
    End Sub

    ''' <summary>Runs the handler on the next form of type T that opens.</summary>
    Sub OnForm(Of T As Form)(ByVal handler As Action(Of T))
        Handlers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) handler(CType(f, T))))
    End Sub

    ''' <summary>Types the text into the next input box and presses OK.</summary>
    Sub AnswerInputBox(ByVal text As String)
        OnForm(Of Form)(Sub(box)
                            box.Controls.OfType(Of TextBox)().First().Text = text
                            box.DialogResult = DialogResult.OK
                        End Sub)
    End Sub

    Sub Pump(ByVal until As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until until()
            If Failure IsNot Nothing Then Throw New Exception("a dialog's handler failed", Failure)
            If Now > limit Then Throw New TimeoutException("the program did not reach the expected state")
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>Pumps until every queued dialog handler and reply has been used.</summary>
    Sub Settle()
        Pump(Function() Handlers.Count = 0 AndAlso Replies.Count = 0 AndAlso Busy = 0)
        Application.DoEvents()
    End Sub

    Private Sub Poll_Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Seen.Contains(f) OrElse Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Seen.Add(f)
                Messages.Add(CStr(Member(f, "msgbox_text")))
                f.DialogResult = If(Replies.Count > 0, Replies.Dequeue(), DialogResult.OK)
            Else
                For Each h As KeyValuePair(Of Type, Action(Of Form)) In Handlers.ToList()
                    If f.GetType() Is h.Key Then
                        Seen.Add(f)
                        Handlers.Remove(h)
                        ' Run after this tick, so that the timer ticks again in the dialogs that the handler opens.
                        Busy += 1
                        f.BeginInvoke(Sub()
                                          Try
                                              h.Value.Invoke(f)
                                          Catch ex As Exception
                                              Failure = ex
                                              f.Close()
                                          End Try
                                          Busy -= 1
                                      End Sub)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>Closes what the tests left open, so that nothing of Windows Forms is left to finalize.</summary>
    Public Class Cleanup
        Implements IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
            CloseAll()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Sub
    End Class

    ''' <summary>A private field or property of the object.</summary>
    Function Member(ByVal obj As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim fi As FieldInfo = obj.GetType().GetField(name, flags)
        If fi IsNot Nothing Then Return fi.GetValue(obj)
        Return obj.GetType().GetProperty(name, flags).GetValue(obj)
    End Function

    Function Run(ByVal obj As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return obj.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(obj, args)
    End Function

    ''' <summary>A new, empty data folder and registry key, with no user signed in.</summary>
    ''' <summary>Closes the open forms and disposes the dialogs that were shown.</summary>
    Private Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Concat(Seen).ToList()
            f.Dispose()
        Next
        Seen.Clear()
        If Poll IsNot Nothing Then Poll.Dispose()
    End Sub

    Sub NewDataFolder()
        CloseAll()
        Poll = New System.Windows.Forms.Timer With {.Interval = 30}
        AddHandler Poll.Tick, AddressOf Poll_Tick
        Poll.Start()
        strDBPath = Path.Combine(Path.GetTempPath(), "wc-test-" & Guid.NewGuid().ToString("N"))
        oledbCon = New SQLConnection
        strUserID = ""
        blnLoginOk = False
        ReDim msUsers(0)
        Registry.CurrentUser.DeleteSubKeyTree("Software\WomenCalendar", False)
        Messages.Clear()
        Replies.Clear()
        Handlers.Clear()
        Busy = 0
        Failure = Nothing
    End Sub

    ''' <summary>Opens the main window and signs in (creating the user when asked) through the sign-in dialog.</summary>
    Function StartCalendar(ByVal user As String, ByVal password As String, Optional ByVal newUser As Boolean = False) As frmCalendar
        OnForm(Of frmUserLogin)(Sub(f)
                                    f.cmbUserName1.Text = user
                                    f.txtPassword1.Text = password
                                    f.btnOk.PerformClick()
                                End Sub)
        If newUser Then Reply(DialogResult.Yes)
        Return Start()
    End Function

    ''' <summary>Opens the main window and cancels the sign-in dialog.</summary>
    Function StartSignedOut() As frmCalendar
        OnForm(Of frmUserLogin)(Sub(f) f.btnCancel.PerformClick())
        Return Start()
    End Function

    ''' <summary>Opens the main window; the sign-in dialog must be answered beforehand.</summary>
    Function Start() As frmCalendar
        Dim frm As New frmCalendar
        frm.Show()
        Pump(Function() Not CBool(Member(frm, "blnFirstLoad")))
        Settle()
        Return frm
    End Function

    ''' <summary>The shown cell of the day, its grid and the point of its middle in the grid.</summary>
    Function DayCell(ByVal frm As frmCalendar, ByVal day As Date, Optional ByRef grid As Xceed.Grid.GridControl = Nothing, Optional ByRef pt As Point = Nothing) As Xceed.Grid.Cell
        For Each c As clsCellGridInfo In CType(Member(frm, "m_Cells"), clsCellGridInfo())
            If c IsNot Nothing AndAlso c.intCellValue > 0 AndAlso c.dtCellDate = day Then
                grid = CType(Member(frm, "m_grid"), Xceed.Grid.GridControl())(c.intParentGridIndex)
                pt = New Point(c.intCellIndexCol * 38 + 19, 40 + c.intCellIndexRow * 32 + 16)
                Return grid.DataRows(c.intCellIndexRow).Cells(c.intCellIndexCol)
            End If
        Next
        Throw New ArgumentException("the day is not shown: " & day)
    End Function

    ''' <summary>Clicks the day's cell with the button, as the mouse does.</summary>
    Sub ClickDay(ByVal frm As frmCalendar, ByVal day As Date, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Dim grid As Xceed.Grid.GridControl = Nothing, pt As Point
        DayCell(frm, day, grid, pt)
        Run(grid, "OnMouseDown", New MouseEventArgs(button, 1, pt.X, pt.Y, 0))
        Settle()
    End Sub

    ''' <summary>Moves the pointer off the window, then onto the day's cell, and lets it rest there half a second.</summary>
    Sub HoverDay(ByVal frm As frmCalendar, ByVal day As Date)
        Dim grid As Xceed.Grid.GridControl = Nothing, pt As Point
        DayCell(frm, day, grid, pt)
        RestPointer(Point.Empty)
        RestPointer(grid.PointToScreen(pt))
    End Sub

    ''' <summary>Moves the real pointer to the point of the screen and lets it rest there half a second.</summary>
    Sub RestPointer(ByVal p As Point)
        Cursor.Position = p
        Dim rested As Date = Now.AddSeconds(0.5)
        Pump(Function() Now > rested)
    End Sub

    ''' <summary>The window in which the form's hint controller shows its text.</summary>
    Function HintWindow(ByVal frm As frmCalendar) As Control
        Return CType(GetType(ToolTip).GetField("tooltip_window", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm.ToolTipController1), Control)
    End Function

    ''' <summary>Marks the days as first days of a cycle, answering Yes.</summary>
    Sub MarkDays(ByVal frm As frmCalendar, ByVal ParamArray days() As Date)
        For Each d As Date In days
            Reply(DialogResult.Yes)
            ClickDay(frm, d)
        Next
    End Sub

    ''' <summary>Shows the months from the month of the day on.</summary>
    Sub ShowFrom(ByVal frm As frmCalendar, ByVal day As Date)
        frm.nmudYears.Value = day.Year
        frm.cmbMonth.SelectedIndex = day.Month - 1
        Application.DoEvents()
    End Sub

    Sub PressKey(ByVal frm As frmCalendar, ByVal key As Keys)
        Run(frm, "OnKeyDown", New KeyEventArgs(key))
        Settle()
    End Sub

    Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Return oledbCon.Command(sql, values).ExecuteScalar()
    End Function
End Module
