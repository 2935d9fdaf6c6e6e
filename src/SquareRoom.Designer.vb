<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SquareRoom
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Square = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.pn_Resize = New System.Windows.Forms.Panel
        Me.lbl_RoomName = New System.Windows.Forms.Label
        Me.timer_StillSelected = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Square})
        Me.ShapeContainer1.Size = New System.Drawing.Size(150, 150)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'Square
        '
        Me.Square.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Square.BackColor = System.Drawing.Color.Yellow
        Me.Square.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.Square.FillColor = System.Drawing.Color.Yellow
        Me.Square.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.Square.Location = New System.Drawing.Point(0, 0)
        Me.Square.Name = "Square"
        Me.Square.SelectionColor = System.Drawing.Color.Transparent
        Me.Square.Size = New System.Drawing.Size(149, 149)
        '
        'pn_Resize
        '
        Me.pn_Resize.BackColor = System.Drawing.Color.White
        Me.pn_Resize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pn_Resize.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.pn_Resize.Location = New System.Drawing.Point(104, 96)
        Me.pn_Resize.Name = "pn_Resize"
        Me.pn_Resize.Size = New System.Drawing.Size(8, 8)
        Me.pn_Resize.TabIndex = 6
        '
        'lbl_RoomName
        '
        Me.lbl_RoomName.AutoSize = True
        Me.lbl_RoomName.BackColor = System.Drawing.Color.White
        Me.lbl_RoomName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_RoomName.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RoomName.Location = New System.Drawing.Point(43, 45)
        Me.lbl_RoomName.Name = "lbl_RoomName"
        Me.lbl_RoomName.Size = New System.Drawing.Size(2, 13)
        Me.lbl_RoomName.TabIndex = 5
        Me.lbl_RoomName.UseCompatibleTextRendering = True
        Me.lbl_RoomName.Visible = False
        '
        'timer_StillSelected
        '
        Me.timer_StillSelected.Enabled = True
        Me.timer_StillSelected.Interval = 10
        '
        'SquareRoom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lbl_RoomName)
        Me.Controls.Add(Me.pn_Resize)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.DoubleBuffered = True
        Me.MinimumSize = New System.Drawing.Size(16, 16)
        Me.Name = "SquareRoom"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Square As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents pn_Resize As System.Windows.Forms.Panel
    Friend WithEvents lbl_RoomName As System.Windows.Forms.Label
    Friend WithEvents timer_StillSelected As System.Windows.Forms.Timer
End Class
