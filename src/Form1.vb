' Opens a device by ID through the DLL wrappers, polls its two inputs every 100 ms and shows each
' as a red or light gray ellipse painted on a label. The button's text serves as the open/closed
' state. Opening starts the timer and locks the ID list, and closing reverses both. Each tick
' stores the new colors in Color1 and Color2, and the refresh makes the Paint handlers draw them.
' A read failure or closing the form releases the device.
Option Explicit On 

Public Class Form1

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Dim Color1 As System.Drawing.Color
    Dim Color2 As System.Drawing.Color
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the ID list with "0" to "F", so SelectedIndex equals the device ID, e.g. "A" is
        ' index 10.
        For z As Integer = 0 To 15
            IdNum.Items.Add(Hex(z))
        Next
        IdNum.SelectedIndex = 0
        Color1 = System.Drawing.Color.LightGray
        Color2 = System.Drawing.Color.LightGray

    End Sub

    Private Sub Label1A_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label1A.Paint
        Dim cr As New SolidBrush(Color1)
        '塗りつぶす
        e.Graphics.FillEllipse(cr, 0, 0, Label1A.Width, Label1A.Height)
        cr.Dispose()

    End Sub
    Private Sub Label2A_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label2A.Paint
        Dim cr As New SolidBrush(Color2)
        '塗りつぶす
        e.Graphics.FillEllipse(cr, 0, 0, Label2A.Width, Label2A.Height)
        cr.Dispose()
    End Sub

    Private Sub OpenCloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenCloseBtn.Click
        If OpenCloseBtn.Text = "DeviceOpen" Then
            ' A nonzero return means failure, so the timer stays off and the text stays
            ' "DeviceOpen".
            If Tusbs02in_Device_Open(CShort(IdNum.SelectedIndex)) <> 0 Then
                MsgBox("オープンできません")
            Else
                Timer1.Interval = 100
                Timer1.Enabled = True
                IdNum.Enabled = False
                OpenCloseBtn.Text = "DeviceClose"
            End If
        Else
            Timer1.Enabled = False
            Tusbs02in_Device_Close(CShort(IdNum.SelectedIndex))
            IdNum.Enabled = True
            OpenCloseBtn.Text = "DeviceOpen"
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim in1 As Byte
        Dim in2 As Byte

        If Tusbs02in_Read(CShort(IdNum.SelectedIndex), in1, in2) <> 0 Then
            Timer1.Enabled = False
            ' The text is still "DeviceClose" here, so this takes the close branch before the
            ' message box appears.
            OpenCloseBtn_Click(OpenCloseBtn, New EventArgs)
            MsgBox("通信エラー")
            Exit Sub
        End If
        ' Any nonzero byte counts as on, e.g. in1 = 1 paints red.
        If (in1) Then
            Color1 = Color.Red
        Else
            Color1 = Color.LightGray
        End If
        If (in2) Then
            Color2 = Color.Red
        Else
            Color2 = Color.LightGray
        End If
        ' Forces the labels to repaint with the colors just set.
        Me.Refresh()

    End Sub

    Private Sub Form1_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Closes only if the button text shows the device is open.
        If OpenCloseBtn.Text = "DeviceClose" Then
            Timer1.Enabled = False
            Tusbs02in_Device_Close(CShort(IdNum.SelectedIndex))
        End If
    End Sub
End Class
