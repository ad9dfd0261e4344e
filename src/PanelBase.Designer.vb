<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelBase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PanelBase))
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblInfoNextCtl = New System.Windows.Forms.Label()
        Me.picProcedureImage = New System.Windows.Forms.PictureBox()
        Me.lblInfoCaseBItem2Detail = New System.Windows.Forms.Label()
        Me.lblInfoCaseBItem1Detail = New System.Windows.Forms.Label()
        Me.lblInfoCaseBItem2 = New System.Windows.Forms.Label()
        Me.lblInfoCaseBItem1 = New System.Windows.Forms.Label()
        Me.lblInfoCaseBDetail = New System.Windows.Forms.Label()
        Me.lblInfoCaseADetail = New System.Windows.Forms.Label()
        Me.lblInfoCaseBItem3Detail = New System.Windows.Forms.Label()
        Me.lblInfoCaseBItem3 = New System.Windows.Forms.Label()
        CType(Me.picProcedureImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.Name = "lblInfo"
        '
        'lblInfoNextCtl
        '
        resources.ApplyResources(Me.lblInfoNextCtl, "lblInfoNextCtl")
        Me.lblInfoNextCtl.Name = "lblInfoNextCtl"
        '
        'picProcedureImage
        '
        resources.ApplyResources(Me.picProcedureImage, "picProcedureImage")
        Me.picProcedureImage.Name = "picProcedureImage"
        Me.picProcedureImage.TabStop = False
        '
        'lblInfoCaseBItem2Detail
        '
        resources.ApplyResources(Me.lblInfoCaseBItem2Detail, "lblInfoCaseBItem2Detail")
        Me.lblInfoCaseBItem2Detail.Name = "lblInfoCaseBItem2Detail"
        '
        'lblInfoCaseBItem1Detail
        '
        resources.ApplyResources(Me.lblInfoCaseBItem1Detail, "lblInfoCaseBItem1Detail")
        Me.lblInfoCaseBItem1Detail.Name = "lblInfoCaseBItem1Detail"
        '
        'lblInfoCaseBItem2
        '
        resources.ApplyResources(Me.lblInfoCaseBItem2, "lblInfoCaseBItem2")
        Me.lblInfoCaseBItem2.Name = "lblInfoCaseBItem2"
        '
        'lblInfoCaseBItem1
        '
        resources.ApplyResources(Me.lblInfoCaseBItem1, "lblInfoCaseBItem1")
        Me.lblInfoCaseBItem1.Name = "lblInfoCaseBItem1"
        '
        'lblInfoCaseBDetail
        '
        resources.ApplyResources(Me.lblInfoCaseBDetail, "lblInfoCaseBDetail")
        Me.lblInfoCaseBDetail.Name = "lblInfoCaseBDetail"
        '
        'lblInfoCaseADetail
        '
        resources.ApplyResources(Me.lblInfoCaseADetail, "lblInfoCaseADetail")
        Me.lblInfoCaseADetail.Name = "lblInfoCaseADetail"
        '
        'lblInfoCaseBItem3Detail
        '
        resources.ApplyResources(Me.lblInfoCaseBItem3Detail, "lblInfoCaseBItem3Detail")
        Me.lblInfoCaseBItem3Detail.Name = "lblInfoCaseBItem3Detail"
        '
        'lblInfoCaseBItem3
        '
        resources.ApplyResources(Me.lblInfoCaseBItem3, "lblInfoCaseBItem3")
        Me.lblInfoCaseBItem3.Name = "lblInfoCaseBItem3"
        '
        'PanelBase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblInfoCaseBItem3Detail)
        Me.Controls.Add(Me.lblInfoCaseBItem3)
        Me.Controls.Add(Me.lblInfoCaseBItem2Detail)
        Me.Controls.Add(Me.lblInfoCaseBItem1Detail)
        Me.Controls.Add(Me.lblInfoCaseBItem2)
        Me.Controls.Add(Me.lblInfoCaseBItem1)
        Me.Controls.Add(Me.lblInfoCaseBDetail)
        Me.Controls.Add(Me.lblInfoCaseADetail)
        Me.Controls.Add(Me.picProcedureImage)
        Me.Controls.Add(Me.lblInfoNextCtl)
        Me.Controls.Add(Me.lblInfo)
        resources.ApplyResources(Me, "$this")
        Me.Name = "PanelBase"
        CType(Me.picProcedureImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblInfoNextCtl As System.Windows.Forms.Label
    Friend WithEvents picProcedureImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfoCaseBItem2Detail As System.Windows.Forms.Label
    Friend WithEvents lblInfoCaseBItem1Detail As System.Windows.Forms.Label
    Friend WithEvents lblInfoCaseBItem2 As System.Windows.Forms.Label
    Friend WithEvents lblInfoCaseBItem1 As System.Windows.Forms.Label
    Friend WithEvents lblInfoCaseBDetail As System.Windows.Forms.Label
    Friend WithEvents lblInfoCaseADetail As System.Windows.Forms.Label
    Friend WithEvents lblInfoCaseBItem3Detail As System.Windows.Forms.Label
    Friend WithEvents lblInfoCaseBItem3 As System.Windows.Forms.Label
End Class
