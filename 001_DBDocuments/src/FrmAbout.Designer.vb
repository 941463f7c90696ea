Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAbout
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


    Private LblDesc As DevExpress.XtraEditors.LabelControl
    Private ReflectionImage1 As DevComponents.DotNetBar.Controls.ReflectionImage
    Private TxtData As DevExpress.XtraEditors.MemoEdit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAbout))
        Me.ReflectionImage1 = New DevComponents.DotNetBar.Controls.ReflectionImage()
        Me.LblDesc = New DevExpress.XtraEditors.LabelControl()
        Me.TxtData = New DevExpress.XtraEditors.MemoEdit()
        Me.LblCopyright = New DevExpress.XtraEditors.LabelControl()
        Me.LblCompany = New DevExpress.XtraEditors.LabelControl()
        Me.LblVersion = New DevExpress.XtraEditors.LabelControl()
        Me.LblProduct = New DevExpress.XtraEditors.LabelControl()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        DirectCast(Me.TxtData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ReflectionImage1
        '
        Me.ReflectionImage1.BackColor = System.Drawing.Color.Transparent
        Me.ReflectionImage1.Image = CType(resources.GetObject("ReflectionImage1.Image"), System.Drawing.Image)
        Me.ReflectionImage1.Location = New System.Drawing.Point(5, 6)
        Me.ReflectionImage1.Name = "ReflectionImage1"
        Me.ReflectionImage1.Size = New System.Drawing.Size(88, 92)
        Me.ReflectionImage1.TabIndex = 4
        '
        'LblDesc
        '
        Me.LblDesc.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LblDesc.LineVisible = True
        Me.LblDesc.Location = New System.Drawing.Point(417, 58)
        Me.LblDesc.Name = "LblDesc"
        Me.LblDesc.Size = New System.Drawing.Size(291, 63)
        Me.LblDesc.TabIndex = 10
        '
        'TxtData
        '
        Me.TxtData.Location = New System.Drawing.Point(5, 130)
        Me.TxtData.Name = "TxtData"
        Me.TxtData.Properties.AutoHeight = False
        Me.TxtData.Properties.ReadOnly = True
        Me.TxtData.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtData.Properties.WordWrap = False
        Me.TxtData.Size = New System.Drawing.Size(702, 180)
        Me.TxtData.TabIndex = 13
        '
        'LblCopyright
        '
        Me.LblCopyright.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LblCopyright.LineVisible = True
        Me.LblCopyright.Location = New System.Drawing.Point(417, 14)
        Me.LblCopyright.Name = "LblCopyright"
        Me.LblCopyright.Size = New System.Drawing.Size(290, 15)
        Me.LblCopyright.TabIndex = 14
        '
        'LblCompany
        '
        Me.LblCompany.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LblCompany.LineVisible = True
        Me.LblCompany.Location = New System.Drawing.Point(417, 37)
        Me.LblCompany.Name = "LblCompany"
        Me.LblCompany.Size = New System.Drawing.Size(290, 15)
        Me.LblCompany.TabIndex = 15
        '
        'LblVersion
        '
        Me.LblVersion.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LblVersion.LineVisible = True
        Me.LblVersion.Location = New System.Drawing.Point(417, 129)
        Me.LblVersion.Name = "LblVersion"
        Me.LblVersion.Size = New System.Drawing.Size(290, 15)
        Me.LblVersion.TabIndex = 16
        '
        'LblProduct
        '
        Me.LblProduct.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LblProduct.LineVisible = True
        Me.LblProduct.Location = New System.Drawing.Point(417, 106)
        Me.LblProduct.Name = "LblProduct"
        Me.LblProduct.Size = New System.Drawing.Size(290, 15)
        Me.LblProduct.TabIndex = 17
        '
        'pictureBox1
        '
        Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Image)
        Me.pictureBox1.Location = New System.Drawing.Point(103, 7)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(300, 98)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBox1.TabIndex = 18
        Me.pictureBox1.TabStop = False
        '
        'FrmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0F, 96.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Nothing
        Me.ClientSize = New System.Drawing.Size(712, 318)
        Me.Controls.Add(Me.pictureBox1)
        Me.Controls.Add(Me.LblProduct)
        Me.Controls.Add(Me.LblVersion)
        Me.Controls.Add(Me.LblCompany)
        Me.Controls.Add(Me.LblCopyright)
        Me.Controls.Add(Me.TxtData)
        Me.Controls.Add(Me.LblDesc)
        Me.Controls.Add(Me.ReflectionImage1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.TxtData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private LblCopyright As DevExpress.XtraEditors.LabelControl
    Private LblCompany As DevExpress.XtraEditors.LabelControl
    Private LblVersion As DevExpress.XtraEditors.LabelControl
    Private LblProduct As DevExpress.XtraEditors.LabelControl
    Private pictureBox1 As System.Windows.Forms.PictureBox
End Class
