<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCounter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCounter))
        Me.g = New sg_Controls.sg_Grid
        Me.btnF4 = New System.Windows.Forms.Button
        Me.btnESC = New System.Windows.Forms.Button
        Me.btnF11 = New System.Windows.Forms.Button
        Me.btnF1 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.g, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'g
        '
        Me.g.aaColNotNull = ""
        Me.g.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.g.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.g.ColumnInfo = resources.GetString("g.ColumnInfo")
        Me.g.ExtendLastCol = True
        Me.g.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.g.Location = New System.Drawing.Point(7, 28)
        Me.g.Name = "g"
        Me.g.Rows.DefaultSize = 20
        Me.g.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.g.Size = New System.Drawing.Size(776, 495)
        Me.g.StyleInfo = resources.GetString("g.StyleInfo")
        Me.g.TabIndex = 0
        '
        'btnF4
        '
        Me.btnF4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnF4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF4.Image = CType(resources.GetObject("btnF4.Image"), System.Drawing.Image)
        Me.btnF4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF4.Location = New System.Drawing.Point(56, 532)
        Me.btnF4.Margin = New System.Windows.Forms.Padding(4)
        Me.btnF4.Name = "btnF4"
        Me.btnF4.Size = New System.Drawing.Size(64, 25)
        Me.btnF4.TabIndex = 66
        Me.btnF4.Text = "Lưu"
        Me.btnF4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnF4, "F4 - Lưu")
        Me.btnF4.UseVisualStyleBackColor = True
        '
        'btnESC
        '
        Me.btnESC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnESC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnESC.Image = CType(resources.GetObject("btnESC.Image"), System.Drawing.Image)
        Me.btnESC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnESC.Location = New System.Drawing.Point(719, 532)
        Me.btnESC.Margin = New System.Windows.Forms.Padding(4)
        Me.btnESC.Name = "btnESC"
        Me.btnESC.Size = New System.Drawing.Size(64, 25)
        Me.btnESC.TabIndex = 69
        Me.btnESC.Text = "Ðóng"
        Me.btnESC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnESC, "ESC - Đóng")
        Me.btnESC.UseVisualStyleBackColor = True
        '
        'btnF11
        '
        Me.btnF11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF11.Image = CType(resources.GetObject("btnF11.Image"), System.Drawing.Image)
        Me.btnF11.Location = New System.Drawing.Point(746, 0)
        Me.btnF11.Name = "btnF11"
        Me.btnF11.Size = New System.Drawing.Size(22, 22)
        Me.btnF11.TabIndex = 71
        Me.btnF11.Tag = "S,L"
        Me.ToolTip1.SetToolTip(Me.btnF11, "F11 - Ngôn ngữ")
        Me.btnF11.UseVisualStyleBackColor = True
        Me.btnF11.Visible = False
        '
        'btnF1
        '
        Me.btnF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF1.Image = CType(resources.GetObject("btnF1.Image"), System.Drawing.Image)
        Me.btnF1.Location = New System.Drawing.Point(769, 0)
        Me.btnF1.Name = "btnF1"
        Me.btnF1.Size = New System.Drawing.Size(22, 22)
        Me.btnF1.TabIndex = 70
        Me.btnF1.Tag = "S,L"
        Me.ToolTip1.SetToolTip(Me.btnF1, "F1 - Trợ giúp")
        Me.btnF1.UseVisualStyleBackColor = True
        '
        'fCounter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.btnF11)
        Me.Controls.Add(Me.btnF1)
        Me.Controls.Add(Me.btnESC)
        Me.Controls.Add(Me.btnF4)
        Me.Controls.Add(Me.g)
        Me.KeyPreview = True
        Me.Name = "fCounter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "THIET LAP BO DEM TU TANG"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.g, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents g As sg_Controls.sg_Grid
    Public WithEvents btnF4 As System.Windows.Forms.Button
    Public WithEvents btnESC As System.Windows.Forms.Button
    Public WithEvents btnF11 As System.Windows.Forms.Button
    Public WithEvents btnF1 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
