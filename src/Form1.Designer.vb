Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents Label1A As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label2A As System.Windows.Forms.Label
    Friend WithEvents OpenCloseBtn As System.Windows.Forms.Button
    Friend WithEvents IdNum As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1A = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label2A = New System.Windows.Forms.Label
        Me.IdNum = New System.Windows.Forms.ComboBox
        Me.OpenCloseBtn = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1A
        '
        Me.Label1A.Location = New System.Drawing.Point(72, 88)
        Me.Label1A.Name = "Label1A"
        Me.Label1A.Size = New System.Drawing.Size(40, 40)
        Me.Label1A.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(80, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "In1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(160, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "In2"
        '
        'Label2A
        '
        Me.Label2A.Location = New System.Drawing.Point(152, 88)
        Me.Label2A.Name = "Label2A"
        Me.Label2A.Size = New System.Drawing.Size(40, 40)
        Me.Label2A.TabIndex = 3
        '
        'IdNum
        '
        Me.IdNum.Location = New System.Drawing.Point(16, 152)
        Me.IdNum.Name = "IdNum"
        Me.IdNum.Size = New System.Drawing.Size(64, 20)
        Me.IdNum.TabIndex = 4
        Me.IdNum.Text = "ComboBox1"
        '
        'OpenCloseBtn
        '
        Me.OpenCloseBtn.Location = New System.Drawing.Point(168, 144)
        Me.OpenCloseBtn.Name = "OpenCloseBtn"
        Me.OpenCloseBtn.Size = New System.Drawing.Size(96, 32)
        Me.OpenCloseBtn.TabIndex = 5
        Me.OpenCloseBtn.Text = "DeviceOpen"
        '
        'Timer1
        '
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(292, 198)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.OpenCloseBtn, Me.IdNum, Me.Label2A, Me.Label2, Me.Label1, Me.Label1A})
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub

End Class
