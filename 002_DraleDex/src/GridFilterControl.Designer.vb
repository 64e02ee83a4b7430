<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridFilterControl
    Inherits DraleDex.BaseUserControl

    'Form overrides dispose to clean up the component list.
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
        Me.MainSplitContainerControl = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GridFilterSplitContainerControl = New DevExpress.XtraEditors.SplitContainerControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ShowHideOptionsButton = New System.Windows.Forms.Button()
        Me.ClearFilterButton = New System.Windows.Forms.Button()
        Me.FilterLabel = New System.Windows.Forms.Label()
        Me.FilterTextbox = New System.Windows.Forms.TextBox()
        Me.GridControlMain = New DevExpress.XtraGrid.GridControl()
        Me.GridViewMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.InfoFieldHelp = New DraleDex.InfoField()
        CType(Me.MainSplitContainerControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplitContainerControl.SuspendLayout()
        CType(Me.GridFilterSplitContainerControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GridFilterSplitContainerControl.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.GridControlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoFieldHelp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainSplitContainerControl
        '
        Me.MainSplitContainerControl.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel2
        Me.MainSplitContainerControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitContainerControl.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.MainSplitContainerControl.Location = New System.Drawing.Point(0, 0)
        Me.MainSplitContainerControl.Name = "MainSplitContainerControl"
        '
        'MainSplitContainerControl.Panel1
        '
        Me.MainSplitContainerControl.Panel1.Controls.Add(Me.GridFilterSplitContainerControl)
        Me.MainSplitContainerControl.Panel1.Text = "Panel1"
        Me.MainSplitContainerControl.Panel2.Text = "Panel2"
        Me.MainSplitContainerControl.Size = New System.Drawing.Size(792, 528)
        Me.MainSplitContainerControl.SplitterPosition = 228
        Me.MainSplitContainerControl.TabIndex = 0
        Me.MainSplitContainerControl.Text = "SplitContainerControl1"
        '
        'GridFilterSplitContainerControl
        '
        Me.GridFilterSplitContainerControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridFilterSplitContainerControl.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.GridFilterSplitContainerControl.Horizontal = False
        Me.GridFilterSplitContainerControl.Location = New System.Drawing.Point(0, 0)
        Me.GridFilterSplitContainerControl.Name = "GridFilterSplitContainerControl"
        '
        'GridFilterSplitContainerControl.Panel1
        '
        Me.GridFilterSplitContainerControl.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.GridFilterSplitContainerControl.Panel1.Controls.Add(Me.GridControlMain)
        Me.GridFilterSplitContainerControl.Panel1.Text = "Panel1"
        '
        'GridFilterSplitContainerControl.Panel2
        '
        Me.GridFilterSplitContainerControl.Panel2.Controls.Add(Me.InfoFieldHelp)
        Me.GridFilterSplitContainerControl.Panel2.Text = "Panel2"
        Me.GridFilterSplitContainerControl.Size = New System.Drawing.Size(559, 528)
        Me.GridFilterSplitContainerControl.SplitterPosition = 106
        Me.GridFilterSplitContainerControl.TabIndex = 0
        Me.GridFilterSplitContainerControl.Text = "SplitContainerControl1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.ShowHideOptionsButton, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ClearFilterButton, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FilterLabel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FilterTextbox, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(559, 32)
        Me.TableLayoutPanel1.TabIndex = 11
        '
        'ShowHideOptionsButton
        '
        Me.ShowHideOptionsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShowHideOptionsButton.AutoSize = True
        Me.ShowHideOptionsButton.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ShowHideOptionsButton.BackColor = System.Drawing.Color.Transparent
        Me.ShowHideOptionsButton.FlatAppearance.BorderSize = 0
        Me.ShowHideOptionsButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.ShowHideOptionsButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ShowHideOptionsButton.Image = My.Resources.Resources.cheveron_left_blue_16
        Me.ShowHideOptionsButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ShowHideOptionsButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ShowHideOptionsButton.Location = New System.Drawing.Point(462, 5)
        Me.ShowHideOptionsButton.Margin = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.ShowHideOptionsButton.Name = "ShowHideOptionsButton"
        Me.ShowHideOptionsButton.Size = New System.Drawing.Size(97, 23)
        Me.ShowHideOptionsButton.TabIndex = 9
        Me.ShowHideOptionsButton.Text = "Show &options"
        Me.ShowHideOptionsButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ShowHideOptionsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.ShowHideOptionsButton.UseVisualStyleBackColor = False
        '
        'ClearFilterButton
        '
        Me.ClearFilterButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearFilterButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ClearFilterButton.Location = New System.Drawing.Point(357, 2)
        Me.ClearFilterButton.Margin = New System.Windows.Forms.Padding(3, 2, 0, 0)
        Me.ClearFilterButton.Name = "ClearFilterButton"
        Me.ClearFilterButton.Size = New System.Drawing.Size(100, 29)
        Me.ClearFilterButton.TabIndex = 8
        Me.ClearFilterButton.Text = "&Clear filter"
        Me.ClearFilterButton.UseVisualStyleBackColor = True
        '
        'FilterLabel
        '
        Me.FilterLabel.AutoSize = True
        Me.FilterLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FilterLabel.Location = New System.Drawing.Point(0, 8)
        Me.FilterLabel.Margin = New System.Windows.Forms.Padding(0, 8, 3, 0)
        Me.FilterLabel.Name = "FilterLabel"
        Me.FilterLabel.Size = New System.Drawing.Size(31, 13)
        Me.FilterLabel.TabIndex = 6
        Me.FilterLabel.Text = "&Filter"
        '
        'FilterTextbox
        '
        Me.FilterTextbox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterTextbox.Location = New System.Drawing.Point(37, 6)
        Me.FilterTextbox.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.FilterTextbox.Name = "FilterTextbox"
        Me.FilterTextbox.Size = New System.Drawing.Size(314, 21)
        Me.FilterTextbox.TabIndex = 7
        '
        'GridControlMain
        '
        Me.GridControlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControlMain.Location = New System.Drawing.Point(0, 40)
        Me.GridControlMain.MainView = Me.GridViewMain
        Me.GridControlMain.Name = "GridControlMain"
        Me.GridControlMain.Size = New System.Drawing.Size(559, 376)
        Me.GridControlMain.TabIndex = 10
        Me.GridControlMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewMain})
        '
        'GridViewMain
        '
        Me.GridViewMain.GridControl = Me.GridControlMain
        Me.GridViewMain.Name = "GridViewMain"
        '
        'InfoFieldHelp
        '
        Me.InfoFieldHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoFieldHelp.Location = New System.Drawing.Point(0, 0)
        Me.InfoFieldHelp.Name = "InfoFieldHelp"
        Me.InfoFieldHelp.Properties.Appearance.BackColor = System.Drawing.SystemColors.Info
        Me.InfoFieldHelp.Properties.Appearance.Options.UseBackColor = True
        Me.InfoFieldHelp.Properties.ReadOnly = True
        Me.InfoFieldHelp.Size = New System.Drawing.Size(559, 106)
        Me.InfoFieldHelp.TabIndex = 0
        '
        'GridFilterControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainSplitContainerControl)
        Me.Name = "GridFilterControl"
        Me.Size = New System.Drawing.Size(792, 528)
        CType(Me.MainSplitContainerControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplitContainerControl.ResumeLayout(False)
        CType(Me.GridFilterSplitContainerControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridFilterSplitContainerControl.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.GridControlMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoFieldHelp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainSplitContainerControl As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents GridFilterSplitContainerControl As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents InfoFieldHelp As DraleDex.InfoField
    Friend WithEvents ClearFilterButton As System.Windows.Forms.Button
    Friend WithEvents ShowHideOptionsButton As System.Windows.Forms.Button
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Friend WithEvents FilterTextbox As System.Windows.Forms.TextBox
    Friend WithEvents GridControlMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
