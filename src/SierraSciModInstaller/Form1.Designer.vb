<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.picSierraLogo = New System.Windows.Forms.PictureBox()
        Me.btnExtract = New System.Windows.Forms.Button()
        Me.btnBrowseDestination = New System.Windows.Forms.Button()
        Me.btnBrowseSource = New System.Windows.Forms.Button()
        Me.lblDestinationFolder = New System.Windows.Forms.Label()
        Me.txtDestinationFolder = New System.Windows.Forms.TextBox()
        Me.lblOriginalLocation = New System.Windows.Forms.Label()
        Me.txtSourceFolder = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtDisclaimer = New System.Windows.Forms.TextBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        CType(Me.picSierraLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picSierraLogo
        '
        Me.picSierraLogo.BackColor = System.Drawing.Color.Transparent
        Me.picSierraLogo.Dock = System.Windows.Forms.DockStyle.Left
        Me.picSierraLogo.Image = CType(resources.GetObject("picSierraLogo.Image"), System.Drawing.Image)
        Me.picSierraLogo.Location = New System.Drawing.Point(0, 0)
        Me.picSierraLogo.Margin = New System.Windows.Forms.Padding(0)
        Me.picSierraLogo.Name = "picSierraLogo"
        Me.picSierraLogo.Size = New System.Drawing.Size(180, 374)
        Me.picSierraLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picSierraLogo.TabIndex = 12
        Me.picSierraLogo.TabStop = False
        '
        'btnExtract
        '
        Me.btnExtract.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExtract.Enabled = False
        Me.btnExtract.Location = New System.Drawing.Point(508, 52)
        Me.btnExtract.Name = "btnExtract"
        Me.btnExtract.Size = New System.Drawing.Size(87, 23)
        Me.btnExtract.TabIndex = 11
        Me.btnExtract.Text = "Extract"
        Me.btnExtract.UseVisualStyleBackColor = True
        '
        'btnBrowseDestination
        '
        Me.btnBrowseDestination.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseDestination.Image = CType(resources.GetObject("btnBrowseDestination.Image"), System.Drawing.Image)
        Me.btnBrowseDestination.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowseDestination.Location = New System.Drawing.Point(508, 23)
        Me.btnBrowseDestination.Name = "btnBrowseDestination"
        Me.btnBrowseDestination.Size = New System.Drawing.Size(87, 23)
        Me.btnBrowseDestination.TabIndex = 9
        Me.btnBrowseDestination.Text = "Browse ..."
        Me.btnBrowseDestination.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrowseDestination.UseVisualStyleBackColor = True
        '
        'btnBrowseSource
        '
        Me.btnBrowseSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseSource.Image = CType(resources.GetObject("btnBrowseSource.Image"), System.Drawing.Image)
        Me.btnBrowseSource.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowseSource.Location = New System.Drawing.Point(508, 258)
        Me.btnBrowseSource.Name = "btnBrowseSource"
        Me.btnBrowseSource.Size = New System.Drawing.Size(87, 23)
        Me.btnBrowseSource.TabIndex = 10
        Me.btnBrowseSource.Text = "Browse ..."
        Me.btnBrowseSource.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrowseSource.UseVisualStyleBackColor = True
        '
        'lblDestinationFolder
        '
        Me.lblDestinationFolder.AutoSize = True
        Me.lblDestinationFolder.Location = New System.Drawing.Point(183, 5)
        Me.lblDestinationFolder.Name = "lblDestinationFolder"
        Me.lblDestinationFolder.Size = New System.Drawing.Size(194, 15)
        Me.lblDestinationFolder.TabIndex = 7
        Me.lblDestinationFolder.Text = "Destination to save modified game:"
        '
        'txtDestinationFolder
        '
        Me.txtDestinationFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDestinationFolder.Location = New System.Drawing.Point(183, 23)
        Me.txtDestinationFolder.Name = "txtDestinationFolder"
        Me.txtDestinationFolder.Size = New System.Drawing.Size(319, 23)
        Me.txtDestinationFolder.TabIndex = 5
        '
        'lblOriginalLocation
        '
        Me.lblOriginalLocation.AutoSize = True
        Me.lblOriginalLocation.Location = New System.Drawing.Point(183, 240)
        Me.lblOriginalLocation.Name = "lblOriginalLocation"
        Me.lblOriginalLocation.Size = New System.Drawing.Size(146, 15)
        Me.lblOriginalLocation.TabIndex = 8
        Me.lblOriginalLocation.Text = "Location of original game:"
        '
        'txtSourceFolder
        '
        Me.txtSourceFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSourceFolder.Location = New System.Drawing.Point(183, 258)
        Me.txtSourceFolder.Name = "txtSourceFolder"
        Me.txtSourceFolder.Size = New System.Drawing.Size(319, 23)
        Me.txtSourceFolder.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.btnExtract)
        Me.Panel1.Controls.Add(Me.btnBrowseDestination)
        Me.Panel1.Controls.Add(Me.txtDestinationFolder)
        Me.Panel1.Controls.Add(Me.lblDestinationFolder)
        Me.Panel1.Location = New System.Drawing.Point(0, 287)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(607, 87)
        Me.Panel1.TabIndex = 13
        '
        'txtDisclaimer
        '
        Me.txtDisclaimer.Location = New System.Drawing.Point(183, 47)
        Me.txtDisclaimer.Multiline = True
        Me.txtDisclaimer.Name = "txtDisclaimer"
        Me.txtDisclaimer.ReadOnly = True
        Me.txtDisclaimer.Size = New System.Drawing.Size(412, 190)
        Me.txtDisclaimer.TabIndex = 14
        Me.txtDisclaimer.Text = resources.GetString("txtDisclaimer.Text")
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTitle.Location = New System.Drawing.Point(183, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(147, 32)
        Me.lblTitle.TabIndex = 15
        Me.lblTitle.Text = "QFG1Deluxe"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(607, 374)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.txtDisclaimer)
        Me.Controls.Add(Me.picSierraLogo)
        Me.Controls.Add(Me.btnBrowseSource)
        Me.Controls.Add(Me.lblOriginalLocation)
        Me.Controls.Add(Me.txtSourceFolder)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "QFG1Deluxe Installer"
        CType(Me.picSierraLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents picSierraLogo As Windows.Forms.PictureBox
    Friend WithEvents btnExtract As Windows.Forms.Button
    Friend WithEvents btnBrowseDestination As Windows.Forms.Button
    Friend WithEvents btnBrowseSource As Windows.Forms.Button
    Friend WithEvents lblDestinationFolder As Windows.Forms.Label
    Friend WithEvents txtDestinationFolder As Windows.Forms.TextBox
    Friend WithEvents lblOriginalLocation As Windows.Forms.Label
    Friend WithEvents txtSourceFolder As Windows.Forms.TextBox
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents txtDisclaimer As Windows.Forms.TextBox
    Friend WithEvents lblTitle As Windows.Forms.Label
End Class
