' All tests are in one class, so xunit runs them one at a time: Windows Forms state is per process.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test class instance gets its own empty folder, because of the new GUID. Plug writes one
    ''' file per board into it, named by the board's list entry.
    ''' </summary>
    Private ReadOnly Boards As String = IO.Path.Combine(IO.Path.GetTempPath(), "tusbsin-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Forms As New List(Of Form)
    ''' <summary>
    ''' Created on the first call to Shown with a 50 ms interval. It ticks only while Pump runs the
    ''' message loop.
    ''' </summary>
    Private WithEvents Watcher As Timer
    Private Boxes As Integer

    Public Sub New()
        IO.Directory.CreateDirectory(Boards)
        ' Set before any form is created, so every form made in this test sees this test's folder.
        Environment.SetEnvironmentVariable("TUSBSIN_DIR", Boards)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Forms the test already closed are closed again here. The folder is deleted only after
        ' every form has been closed.
        For Each f In Forms
            f.Close()
        Next
        If Watcher IsNot Nothing Then Watcher.Dispose()
        IO.Directory.Delete(Boards, True)
    End Sub

    <Fact>
    Public Sub StartListsBoardsWithZeroSelectedAndGreyLamps()
        Dim f = Shown()
        Assert.Equal({"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"}, List(f).Items.Cast(Of String)())
        Assert.Equal("0", List(f).Text)
        Assert.Equal("DeviceOpen", Caption(f))
        Assert.Equal(Color.LightGray.ToArgb(), Lamp(f, "Label1A"))
        Assert.Equal(Color.LightGray.ToArgb(), Lamp(f, "Label2A"))
    End Sub

    <Fact>
    Public Sub OpenLocksTheListAndAnAbsentBoardShowsABox()
        Plug("C", "0 0")
        Dim f = Shown()
        ' Index 12 in the list "0" through "F" is "C", the board just plugged in. Index 4 below is
        ' "4", which has no file.
        List(f).SelectedIndex = 12
        Click(f)
        Assert.Equal(0, Boxes)
        Assert.Equal("DeviceClose", Caption(f))
        Assert.False(List(f).Enabled)

        Dim absent = Shown()
        List(absent).SelectedIndex = 4
        Click(absent)
        Assert.Equal(1, Boxes)
        Assert.Equal("DeviceOpen", Caption(absent))
        Assert.True(List(absent).Enabled)
    End Sub

    <Fact>
    Public Sub LampsFollowTheInputs()
        Plug("0", "1 0")
        Dim f = Shown()
        Click(f)
        ' 300 ms lets the form's timer tick several times so the lamps take the new levels.
        Pump(300)
        Assert.Equal(Color.Red.ToArgb(), Lamp(f, "Label1A"))
        Assert.Equal(Color.LightGray.ToArgb(), Lamp(f, "Label2A"))
        Plug("0", "0 1")
        Pump(300)
        Assert.Equal(Color.LightGray.ToArgb(), Lamp(f, "Label1A"))
        Assert.Equal(Color.Red.ToArgb(), Lamp(f, "Label2A"))
    End Sub

    <Fact>
    Public Sub ReadErrorShowsABoxAndClosesTheBoard()
        Plug("0", "0 0")
        Dim f = Shown()
        Click(f)
        ' The open board's file disappears, so the form's next read of it fails.
        IO.File.Delete(IO.Path.Combine(Boards, "0"))
        Pump(300)
        Assert.Equal(1, Boxes)
        Assert.Equal("DeviceOpen", Caption(f))
        Assert.True(List(f).Enabled)
        Plug("0", "0 0")
        Click(f)
        Assert.Equal("DeviceClose", Caption(f))
    End Sub

    <Fact>
    Public Sub DeviceCloseClosesTheBoard()
        Plug("0", "0 0")
        Dim f = Shown()
        Click(f)
        Click(f)
        Assert.Equal("DeviceOpen", Caption(f))
        Assert.True(List(f).Enabled)
        Click(f)
        Assert.Equal(0, Boxes)
        Assert.Equal("DeviceClose", Caption(f))
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesTheBoard()
        Plug("0", "0 0")
        Dim f = Shown()
        Click(f)
        ' Reopening the same board in a new window without a box shows the first window released
        ' it when closing.
        f.Close()
        Dim again = Shown()
        Click(again)
        Assert.Equal(0, Boxes)
        Assert.Equal("DeviceClose", Caption(again))
    End Sub

    Private Sub Plug(board As String, levels As String)
        IO.File.WriteAllText(IO.Path.Combine(Boards, board), levels)
    End Sub

    Private Function Shown() As Form
        If Watcher Is Nothing Then
            Watcher = New Timer With {.Interval = 50}
            Watcher.Start()
        End If
        Dim f As New WindowsApplication1.Form1
        Forms.Add(f)
        f.Show()
        Pump(50)
        Return f
    End Function

    ' A message box that opens is closed here and counted.
    Private Sub Watcher_Tick(sender As Object, e As EventArgs) Handles Watcher.Tick
        ' Any open form that Shown did not create is treated as a message box. ToList copies the
        ' set first, because closing a form changes Application.OpenForms while it is being
        ' enumerated.
        For Each box In Application.OpenForms.Cast(Of Form)().Except(Forms).ToList()
            Boxes += 1
            box.Close()
        Next
    End Sub

    ' Runs the message loop, so that Timer1 ticks.
    Private Shared Sub Pump(ms As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            ' Sleeping keeps the loop from spinning, and the Do...Loop While runs at least once
            ' even for a zero wait.
            Threading.Thread.Sleep(10)
        Loop While Date.Now < until
    End Sub

    Private Shared Sub Click(f As Form)
        CType(f.Controls("OpenCloseBtn"), Button).PerformClick()
        ' Pumping lets any message box or timer work started by the click happen before the test
        ' checks the result.
        Pump(50)
    End Sub

    ' The colour at the middle of the lamp, as its label draws itself.
    Private Shared Function Lamp(f As Form, name As String) As Integer
        Dim label = f.Controls(name)
        Using bmp As New Bitmap(label.Width, label.Height)
            label.DrawToBitmap(bmp, New Rectangle(0, 0, label.Width, label.Height))
            ' Integer division picks the centre pixel, so a 40 by 20 label is sampled at (20, 10).
            Return bmp.GetPixel(label.Width \ 2, label.Height \ 2).ToArgb()
        End Using
    End Function

    Private Shared Function Caption(f As Form) As String
        Return f.Controls("OpenCloseBtn").Text
    End Function

    Private Shared Function List(f As Form) As ComboBox
        Return CType(f.Controls("IdNum"), ComboBox)
    End Function
End Class
